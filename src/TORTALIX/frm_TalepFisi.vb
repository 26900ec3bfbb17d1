' Builds a stock request slip between two depots on a handheld form: the user picks both depots on
' the first tab, then scans 13-character barcodes and enters quantities on the second tab. Each
' line is written to the server at once through WebServisIslem stored procedures and mirrored into
' the local mdsListe table that the grid shows. The current stock item's fields (mstrStokKodu,
' units, parti and lot, quantities) are filled by BarkoddanStokGetir, used by Button_Ekle and
' ListeyeEkle, and reset by BarkodTemizle. mintFlag holds the slip's status and decides what may
' be edited; mblnDegisiklikVar marks unsent changes so that leaving or starting a new slip offers
' to send first. Sending sets the server flag to 1, and printing sends a report to the source
' depot's printers, trying each fallback in turn.
Namespace TORTALIX
Public Class frm_TalepFisi
    ''' <summary>
    ''' Document number set by the caller before the form loads; the Load handler copies it into
    ''' txtEvrakNo and clears it, so it is used only once.
    ''' </summary>
    Public pstrEvrakNo As String = ""
    ''' <summary>
    ''' Holds table TALEPHAR, the local copy of the slip's lines; the grid is bound to its default
    ''' view.
    ''' </summary>
    Private mdsListe As DataSet
    ''' <summary>
    ''' Holds the units available for the current stock item; bound to cmbBirim and refilled on each
    ''' barcode lookup.
    ''' </summary>
    Private mdsBirim As DataSet
    ''' <summary>
    ''' Quantity sent to the server for the current line, from MiktarHesapla2; when the line already
    ''' exists it becomes the merged total.
    ''' </summary>
    Private mdblStokMiktar As Double = 0
    ''' <summary>
    ''' Quantity from MiktarHesapla, used for the zero check and the depot stock checks.
    ''' </summary>
    Private mdblStokMiktar1 As Double = 0

    Private mstrBarkod As String = ""
    Private mstrStokKodu As String = ""
    Private mstrStokAdi As String = ""
    Private mstrBirim1 As String = ""
    Private mstrBirim As String = ""
    Private mstrPartiKodu As String = ""
    ''' <summary>
    ''' Line number sent to the server: 0 for a new line, or the existing row's SATIR NO when
    ''' quantities are merged.
    ''' </summary>
    Private mintSatirNo As Int32 = -1
    Private mintLotNo As Int32 = 0
    ''' <summary>
    ''' Unit pointer (1 to 4) that the stock record gives as its unit; 0 means none is loaded.
    ''' </summary>
    Private mintBirimPntr As Integer = 0
    Private mblnStokPartiLotTakip As Boolean = False
    Private mblnDegisiklikVar As Boolean = False
    ''' <summary>
    ''' Slip status: 0 unsent, 1 sent, 2 waiting to be prepared, 3 fulfilled, and 4, set only on
    ''' this form, for an unsent slip that another user created. Only status 0 allows selecting grid
    ''' rows for deletion.
    ''' </summary>
    Private mintFlag As Integer = 0
    ''' <summary>
    ''' Printer names read by DepoParametreAl for the source depot; KarsiYaziciyaGonder tries them
    ''' in order 1, 2, 3.
    ''' </summary>
    Private strDepoYazici1 As String = ""
    Private strDepoYazici2 As String = ""
    Private strDepoYazici3 As String = ""
#Region "Gun sonu programında kullanılan kodlar"
    Private Sub frm_TalepFisi_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' F3 leaves the form the same way as the exit button, so the send prompt for unsent
        ' changes still appears.
        If e.KeyCode = Keys.F3 Then
            Button_Cikis()
        End If
    End Sub
#End Region
    Public Sub New()
        '   Windows Form Tasarımcısı tarafından gerekli.
        InitializeComponent()
        '   InitializeComponent() çağırımından sonra başlangıç işlemlerinizi yapın.
        Me.WindowState = intWindowsState
    End Sub
    Private Sub frm_DepoSevk_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The grid columns must be built before the tables are bound. Both DataSets must exist
        ' before Temizle, because BarkodTemizle clears mdsBirim and reads mdsListe's row count.
        KullaniciParametreAl()
        GridKolonHazirla()
        ' If the first depot list cannot be loaded, the form closes at once, because a slip cannot
        ' be built without a depot.
        If ComboDepoDoldur(cmbHedefDepo, pstrParamKaynakDepo) = False Then
            Me.Close()
            Exit Sub
        End If

        ComboDepoDoldur(cmbKaynakDepo, pstrParamHedefDepo)

        DatasetTabloHazirla()
        DatasetTabloHazirlaBirim()
        Temizle()

        ' The caller's document number is consumed here. With a number the slip is opened for
        ' viewing or editing; without one, the user's unsent slip is resumed if the server has
        ' one.
        txtEvrakNo.Text = pstrEvrakNo
        pstrEvrakNo = ""
        If txtEvrakNo.Text <> "" Then
            EvrakGetir()
        Else
            GonderilmeyenKontrol()
        End If
    End Sub

    ''' <summary>
    ''' Loads a saved slip: the header comes from the first returned row and every returned row
    ''' becomes a line in mdsListe. Controls are first set to read-only, and the status then unlocks
    ''' what it allows. It returns True only when rows were loaded. A Nothing result, an empty
    ''' result or any exception while filling ends in Temizle and False, and only the empty case
    ''' shows a message.
    ''' </summary>
    Private Function EvrakGetir() As Boolean
        Dim dsEvrak As DataSet
        dsEvrak = WebServisIslem(0, "sp_EB_DepoTalepEvrakDetaySec", "@EVRAKNO", txtEvrakNo.Text)
        If Not dsEvrak Is Nothing Then
            If dsEvrak.Tables(0).Rows.Count > 0 Then
                Try
                    Dim dr As DataRow

                    lblEvrakNo.Visible = True
                    txtEvrakNo.Visible = True

                    dr = dsEvrak.Tables(0).Rows(0)
                    dtpTarih.Value = dr("TARIH")
                    lblTxtEvrakSeri.Text = dr("SERI")
                    lblTxtEvrakNo.Text = dr("NO")
                    cmbKaynakDepo.SelectedValue = dr("KAYNAK DEPO")
                    cmbHedefDepo.SelectedValue = dr("HEDEF DEPO")
                    mintFlag = dr("FLAG")
                    ' A slip that is still unsent (flag 0) but was created by another user is
                    ' shown as status 4, so no Case below unlocks editing for this user.
                    If dr("OLUSTURAN") <> pintUserNo And mintFlag = 0 Then
                        mintFlag = 4
                    End If

                    btnGonder.Enabled = False
                    pnlEvrak.Enabled = False
                    btnSatirSil.Enabled = False
                    pnlPartiLot.Visible = False

                    pnlMiktar.Visible = False
                    btnYazdir.Enabled = True
                    pnlEvrakSil.Enabled = False
                    pnlBarkod.Visible = False

                    Select Case mintFlag
                        Case 0
                            lblDurum.Text = "Gönderilmeyen evrak"
                            btnGonder.Enabled = True
                            pnlEvrak.Enabled = True
                            btnYazdir.Enabled = False
                            pnlEvrakSil.Enabled = True
                            pnlBarkod.Visible = True
                            pnlMiktar.Visible = True
                        Case 1
                            lblDurum.Text = "Gönderildi"
                            ' A sent slip may be deleted only by the user who created it.
                            If dr("OLUSTURAN") = pintUserNo Then
                                pnlEvrakSil.Enabled = True
                            End If
                        Case 2
                            lblDurum.Text = "Hazırlanması için bekliyor."
                        Case 3
                            lblDurum.Text = "Karşılandı"
                        Case 4
                            lblDurum.Text = "Talep gönderilmedi ancak fiş " + pstrUserName + " kullanıcısına ait değil."
                    End Select
                    dr = Nothing

                    Dim i As Integer
                    ' Rows are added to mdsListe without clearing it first. Callers rely on
                    ' Temizle having emptied it; otherwise a repeated key (barcode, parti, lot)
                    ' would throw and land in the Catch.
                    For i = 0 To dsEvrak.Tables(0).Rows.Count - 1
                        Dim dr1 As DataRow
                        dr1 = mdsListe.Tables(0).NewRow
                        With dr1
                            .Item("ID") = dsEvrak.Tables(0).Rows(i).Item("ID")
                            .Item("SATIR NO") = dsEvrak.Tables(0).Rows(i).Item("SATIR NO")
                            .Item("BARKOD") = dsEvrak.Tables(0).Rows(i).Item("BARKOD")
                            .Item("STOK KODU") = dsEvrak.Tables(0).Rows(i).Item("STOK KODU")
                            .Item("STOK ADI") = dsEvrak.Tables(0).Rows(i).Item("STOK ADI")
                            .Item("PARTI KODU") = dsEvrak.Tables(0).Rows(i).Item("PARTI KODU")
                            .Item("LOT NO") = dsEvrak.Tables(0).Rows(i).Item("LOT NO")
                            .Item("BIRIM") = dsEvrak.Tables(0).Rows(i).Item("BIRIM")
                            .Item("BIRIMPNTR") = dsEvrak.Tables(0).Rows(i).Item("BIRIMPNTR")
                            .Item("MIKTAR") = dsEvrak.Tables(0).Rows(i).Item("MIKTAR")
                        End With
                        mdsListe.Tables(0).Rows.Add(dr1)
                    Next i

                    EvrakGetir = True
                    Exit Function
                Catch ex As Exception
                End Try
            Else
                MsgBox("Evrak bulunamadı!", 48, "UYARI")
            End If
        End If
        Temizle()
        EvrakGetir = False
    End Function
    ''' <summary>
    ''' Deletes the whole slip on the server by passing line number -1 to the same procedure
    ''' SatirSil uses for single lines. It logs movement type 1 and clears the form only if the call
    ''' returned a DataSet.
    ''' </summary>
    Private Sub EvrakSil()
        'Evrak sil ve ekranı temizle
        Dim dsTarih As DataSet

        dsTarih = WebServisIslem(1, "sp_EB_DepoTalepSil", "@EVRAKNO|@SATIRNO", txtEvrakNo.Text, -1)
        If Not dsTarih Is Nothing Then

            EvrakHareketleri(3, 1, txtEvrakNo.Text, 0, "", "")
            Temizle()
        End If
    End Sub
    ''' <summary>
    ''' Creates the TALEPHAR table that backs the grid. The table name must match
    ''' grdTableStyle.MappingName set in GridKolonHazirla, or the custom columns will not apply.
    ''' </summary>
    Private Sub DatasetTabloHazirla()
        Dim dvListe As DataView
        Try
            mdsListe = New DataSet
            mdsListe.Tables.Add("TALEPHAR")
            With mdsListe.Tables("TALEPHAR")
                .Columns.Add("ID", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("SATIR NO", Type.GetType("System.Int32"))
                .Columns.Add("BARKOD", Type.GetType("System.String"))
                .Columns.Add("STOK KODU", Type.GetType("System.String"))
                .Columns.Add("STOK ADI", Type.GetType("System.String"))
                .Columns.Add("PARTI KODU", Type.GetType("System.String"))
                .Columns.Add("LOT NO", Type.GetType("System.Int32"))
                .Columns.Add("BIRIM", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("BIRIMPNTR", Type.GetType("System.Byte")).DefaultValue = 1
                .Columns.Add("MIKTAR", Type.GetType("System.Double")).DefaultValue = 0
                ' The key (BARKOD, PARTI KODU, LOT NO) allows one row per item, parti and lot.
                ' ListeyeEkle and SatirSil look rows up by this key, so items without lot tracking
                ' use "" and 0 for the last two parts. Key columns reject nulls, so every added
                ' row must set them.
                .PrimaryKey = New DataColumn() {.Columns("BARKOD"), .Columns("PARTI KODU"), .Columns("LOT NO")}
            End With
            'grideki datasource'u degistir
            dvListe = mdsListe.Tables(0).DefaultView()
            ' Blocks deleting rows through the grid. Lines are removed only through SatirSil, so
            ' the server and the local table stay matched.
            dvListe.AllowDelete = False
            grdListe.DataSource = dvListe
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirla" & vbCrLf & _
                   "Mesaj:" & ex.Message, 16, "HATA")
        End Try
    End Sub
    ''' <summary>
    ''' Fills a depot combo from sp_EB_DepoSecNodan, filtered by the depot list passed in strParam.
    ''' The combo starts with no selection, which forces the user to choose before
    ''' KontrolEvrakAnaBaslik passes. It returns False and unbinds the combo when the call gives
    ''' Nothing.
    ''' </summary>
    Private Function ComboDepoDoldur(ByVal cmb As ComboBox, ByVal strParam As String) As Boolean
        Dim dsDepo As DataSet
        dsDepo = WebServisIslem(0, "sp_EB_DepoSecNodan", "@DEPOLAR", strParam)
        If Not dsDepo Is Nothing Then
            With cmb
                .DataSource = dsDepo.Tables(0)
                .DisplayMember = "DEPO ADI"
                .ValueMember = "DEPO NO"
                .SelectedIndex = -1
            End With
            ComboDepoDoldur = True
            Exit Function
        End If
        cmb.DataSource = Nothing
        ComboDepoDoldur = False
    End Function
    ''' <summary>
    ''' Creates the empty unit table that cmbBirim shows. Its value is the unit pointer, which
    ''' Button_Ekle reads through cmbBirim.SelectedValue.
    ''' </summary>
    Private Sub DatasetTabloHazirlaBirim()
        mdsBirim = New DataSet
        'DATASET OLUSTUR
        mdsBirim.Tables.Add("BIRIM")
        With mdsBirim.Tables(0)
            .Columns.Add("BIRIMPNTR", Type.GetType("System.Int32")).DefaultValue = 0
            .Columns.Add("BIRIM", Type.GetType("System.String")).DefaultValue = ""
        End With
        'COMBOYA BAGLA
        With cmbBirim
            .DataSource = mdsBirim.Tables(0)
            .DisplayMember = "BIRIM"
            .ValueMember = "BIRIMPNTR"
        End With
    End Sub
    ''' <summary>
    ''' Looks up the scanned barcode and loads the stock item's code, name and available units into
    ''' the form state, then unlocks quantity entry. If the item is not found, the call fails or the
    ''' read throws, BarkodTemizle resets everything, so no partial item stays loaded.
    ''' </summary>
    Private Sub BarkoddanStokGetir()
        mstrStokKodu = ""
        Dim dsStok As DataSet
        dsStok = WebServisIslem(0, "sp_EB_BarkoddanStokSec", "@BARKOD", txtBarkod.Text)
        If Not dsStok Is Nothing Then
            If dsStok.Tables(0).Rows.Count > 0 Then
                Try
                    Dim dr As DataRow
                    Dim i As Integer

                    dr = dsStok.Tables(0).Rows(0)
                    mstrStokKodu = dr("STOK KODU")
                    mstrStokAdi = dr("STOK ADI")

                    mdsBirim.Clear()
                    ' Unit slots BIRIM1 to BIRIM4 are added only when not blank, each with its
                    ' slot number as pointer. For example, if BIRIM1 is "ADET" and BIRIM3 is
                    ' "KOLI" and the others are blank, the combo offers pointers 1 and 3.
                    For i = 1 To 4
                        If dr("BIRIM" & i.ToString).ToString.Trim <> "" Then
                            Dim drBirim As DataRow
                            drBirim = mdsBirim.Tables(0).NewRow
                            drBirim("BIRIMPNTR") = i
                            drBirim("BIRIM") = dr("BIRIM" & i.ToString)
                            mdsBirim.Tables(0).Rows.Add(drBirim)
                        End If
                    Next i
                    mstrBirim1 = dr("BIRIM1")
                    mstrBirim = dr("BIRIM")
                    mintBirimPntr = dr("BIRIM PNTR")
                    ' A stock record with no default unit pointer falls back to unit 1, so the
                    ' combo always has a value to select.
                    If mintBirimPntr = 0 Then mintBirimPntr = 1
                    cmbBirim.SelectedValue = mintBirimPntr

                    pnlMiktar.Enabled = True
                    txtMiktar.Focus()
                    ' The parti and lot panel appears only when lot tracking is on for the whole
                    ' system and this item's DETAY TAKIP is 2. ListeyeEkle reads txtParti and
                    ' txtLot only in that case.
                    If pblnPartiLotTakip Then
                        If dr("DETAY TAKIP") = 2 Then
                            mblnStokPartiLotTakip = True
                            pnlPartiLot.Visible = True
                        Else
                            mblnStokPartiLotTakip = False
                            pnlPartiLot.Visible = False
                        End If
                    Else
                        pnlPartiLot.Visible = False
                    End If

                    dr = Nothing
                    Exit Sub
                Catch ex As Exception
                    MsgBox("Hata! Blok:BarkoddanStokGetir" & vbCrLf & _
                    "Mesaj:" & ex.Message, 16, "HATA")
                End Try
            Else
                MsgBox("Stok bulunamadı!", 48, "UYARI")
            End If
        End If
        BarkodTemizle()
    End Sub
    ''' <summary>
    ''' Asks the server how much of the item, for this parti and lot, is in the depot selected in
    ''' cmbKaynakDepo on the slip date. If the first cell of the result is below mdblStokMiktar1 it
    ''' only warns; for example, 3 on hand against 5 requested shows the message, and the line is
    ''' still added afterwards.
    ''' </summary>
    Private Sub DepodakiPartiliMiktarKontrol()
        Dim dsMiktar As DataSet
        Dim dblMiktar As Double = 0
        dsMiktar = WebServisIslem(0, "sp_EB_StokDepodakiPartiliMiktar", "@STOKKODU|@DEPO|@TARIH|@PARTIKODU|@LOTNO", _
             mstrStokKodu, cmbKaynakDepo.SelectedValue, dtpTarih.Value.Date, txtParti.Text, txtLot.Text)
        If Not dsMiktar Is Nothing Then
            dblMiktar = dsMiktar.Tables(0).Rows(0).Item(0)
            If dblMiktar < mdblStokMiktar1 Then
                Cursor.Current = Cursors.Default
                MsgBox(String.Format("Talep edilen depoda yeterli {0} bulunmuyor!", mstrStokAdi), 64, "BİLGİ")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Resets the form for a new slip: server date, empty header and lines, header tab shown and
    ''' line entry locked until the header is confirmed.
    ''' </summary>
    Private Sub Temizle()
        'Yeni kayit icin alan aciyoruz
        Dim dtTarih As Date
        dtTarih = ServerTarihi()
        ' A default (empty) date means the server date could not be read, so the form closes
        ' instead of starting a slip with a wrong date.
        If dtTarih = #12:00:00 AM# Then
            Me.Close()
            Exit Sub
        Else
            dtTarih = dtTarih.Date
        End If
        dtpTarih.Value = dtTarih
        dtpTarih.Enabled = CType(pblnParamSevkTarihEnabled, Boolean)
        lblDurum.Text = "Yeni Fiş"
        mblnDegisiklikVar = False
        mintSatirNo = -1
        mintFlag = 0
        txtEvrakNo.Text = ""
        lblTxtEvrakNo.Text = ""
        lblTxtEvrakSeri.Text = pstrGnParTalepSeri
        cmbKaynakDepo.SelectedIndex = -1
        cmbKaynakDepo.SelectedIndex = -1
        cmbHedefDepo.SelectedIndex = -1
        cmbHedefDepo.SelectedIndex = -1

        If Not mdsListe Is Nothing Then
            mdsListe.Tables(0).Rows.Clear()
        End If

        ' Line entry stays disabled until TabControl1_SelectedIndexChanged confirms a valid depot
        ' pair.
        pnlListeyeEkle.Enabled = False

        btnYazdir.Enabled = False

        pnlEvrak.Enabled = True
        lblEvrakNo.Visible = False
        txtEvrakNo.Visible = False
        TabControl1.SelectedIndex = 0
        ' This is overridden straight away: BarkodTemizle finds mdsListe empty and disables
        ' btnGonder.
        btnGonder.Enabled = True
        pnlEvrakSil.Enabled = False

        BarkodTemizle()
        If VersiyonKontrol() = False Then
            Exit Sub
        End If
        If pblnGuncelle Then
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Clears the current stock item and the entry fields after each add, delete or failed lookup.
    ''' Quantity goes back to 1, the send button follows whether any lines exist, and focus returns
    ''' to the barcode box for the next scan.
    ''' </summary>
    Private Sub BarkodTemizle()
        'Stok ile ilgili alanlar temizleniyor
        mblnStokPartiLotTakip = False
        pnlBarkod.Visible = True
        pnlMiktar.Visible = True
        pnlPartiLot.Visible = False
        mintBirimPntr = 0
        mdblStokMiktar1 = 0
        mdblStokMiktar = 0
        mstrBarkod = ""
        mstrStokKodu = ""
        mstrStokAdi = ""
        mstrBirim1 = ""
        mstrBirim = ""
        mstrPartiKodu = ""
        mintLotNo = 0
        mdsBirim.Clear()
        txtMiktar.Text = "1"
        txtBarkod.Text = ""
        txtParti.Text = ""
        txtLot.Text = ""

        pnlMiktar.Enabled = False

        If grdListe.CurrentRowIndex >= 0 Then
            grdListe.UnSelect(grdListe.CurrentRowIndex)
        End If
        ' The send button is enabled only while the slip has at least one line.
        If mdsListe.Tables(0).Rows.Count = 0 Then
            btnGonder.Enabled = False
        Else
            btnGonder.Enabled = True
        End If

        btnSatirSil.Enabled = False
        If btnEkle.Text = "Günc." Then
            btnEkle.Text = "Ekle"
        End If
        txtBarkod.Focus()
    End Sub
    ''' <summary>
    ''' Offers to send unsent changes before starting a new slip; if the user agrees and sending
    ''' fails, the current slip is kept and nothing is cleared.
    ''' </summary>
    Private Sub btnYeni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYeni.Click
        If mblnDegisiklikVar Then
            If MsgBox("Evrak gönderilsin mi?", 36, "Yeni Kayıt") = vbYes Then
                If Button_Gonder() = False Then
                    Exit Sub
                End If
            End If
        End If
        Temizle()
    End Sub
    ''' <summary>
    ''' Defines the grid's visible columns. btnSatirSil_Click reads cells by position, so the order
    ''' here matters: 0 SATIR NO, 1 BARKOD, 2 STOK KODU, 3 STOK ADI, 4 BIRIM, 5 MIKTAR, then 6 PARTI
    ''' KODU and 7 LOT NO only with lot tracking on.
    ''' </summary>
    Private Sub GridKolonHazirla()
        Dim clr As Color
        Try
            clr = pclrAlternate
            grdTableStyle.GridColumnStyles.Clear()

            'satır no kolonu
            Dim txtSiraNo As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With txtSiraNo
                .Owner = grdListe
                .HeaderText = "Satir No"
                .MappingName = "SATIR NO"
                ' Width 0 hides line number and barcode from view while keeping them at positions
                ' 0 and 1 for btnSatirSil_Click to read.
                .Width = 0
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(txtSiraNo)
            'barkod    
            Dim txtKK As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With txtKK
                .Owner = grdListe
                .HeaderText = "Barkod"
                .MappingName = "BARKOD"
                .Width = 0
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(txtKK)
            'stok kodu
            Dim txtAdi As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With txtAdi
                .Owner = grdListe
                .HeaderText = "Kodu"
                .MappingName = "STOK KODU"
                ' Widths are fractions of the grid width at build time: 30% code, 20% name, 15%
                ' unit, 25% quantity, plus 20% and 15% for parti and lot when shown.
                .Width = CType(grdListe.Width * 30 / 100, Integer)
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(txtAdi)
            'stok adı
            Dim txtMiktar As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With txtMiktar
                .Owner = grdListe
                .HeaderText = "Adı"
                .MappingName = "STOK ADI"
                .Width = CType(grdListe.Width * 20 / 100, Integer)
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(txtMiktar)
            'Birim 
            Dim txtBirim As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With txtBirim
                .Owner = grdListe
                .HeaderText = "Br."
                .MappingName = "BIRIM"
                .Width = CType(grdListe.Width * 15 / 100, Integer)
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(txtBirim)
            'Miktar
            Dim txtCrpMkt As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With txtCrpMkt
                .Owner = grdListe
                .HeaderText = "Miktar"
                .MappingName = "MIKTAR"
                .Format = "#,##0.00"
                .Width = CType(grdListe.Width * 25 / 100, Integer)
                .Alignment = HorizontalAlignment.Right
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(txtCrpMkt)

            'parti kodu
            If pblnPartiLotTakip Then
                Dim txtParti As New DataGridCustomColumns.DataGridCustomTextBoxColumn
                With txtParti
                    .Owner = grdListe
                    .HeaderText = "Parti"
                    .MappingName = "PARTI KODU"
                    .Width = CType(grdListe.Width * 20 / 100, Integer)
                    .AlternatingBackColor = clr
                    .ReadOnly = True
                End With
                grdTableStyle.GridColumnStyles.Add(txtParti)

                Dim txtLot As New DataGridCustomColumns.DataGridCustomTextBoxColumn
                With txtLot
                    .Owner = grdListe
                    .HeaderText = "Lot"
                    .MappingName = "LOT NO"
                    .Width = CType(grdListe.Width * 15 / 100, Integer)
                    .AlternatingBackColor = clr
                    .ReadOnly = True
                End With
                grdTableStyle.GridColumnStyles.Add(txtLot)
            End If

            grdTableStyle.MappingName = "TALEPHAR"
        Catch ex As Exception
            MsgBox("Hata! Blok:GridKolonHazirla" & vbCrLf & _
                   "Mesaj:" & ex.Message, 16, "HATA")
        End Try
    End Sub
    ''' <summary>
    ''' The header is valid only when both depots are chosen and differ. Only the "same depot" case
    ''' shows a message; a missing choice fails without one.
    ''' </summary>
    Private Function KontrolEvrakAnaBaslik() As Boolean
        'depokontrol
        If cmbKaynakDepo.SelectedIndex = -1 Then
            Return False
        End If
        If cmbHedefDepo.SelectedIndex = -1 Then
            Return False
        End If
        If cmbKaynakDepo.SelectedValue = cmbHedefDepo.SelectedValue Then
            MsgBox("Talep eden depo ile talep edilen depo aynı olamaz!", 48, "UYARI")
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Moving to the lines tab checks the header. A valid header unlocks line entry and locks the
    ''' depot panel, so depots cannot change once lines may exist; an invalid one leaves entry
    ''' locked.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Select Case TabControl1.SelectedIndex
            Case 0
                cmbKaynakDepo.Focus()
            Case 1
                Dim blnSonuc As Boolean

                blnSonuc = KontrolEvrakAnaBaslik()

                pnlListeyeEkle.Enabled = blnSonuc
                pnlEvrak.Enabled = Not blnSonuc
                txtBarkod.Focus()
        End Select
    End Sub
    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Button_Cikis()

    End Sub
    ''' <summary>
    ''' With unsent changes the user may send first. The form closes whether or not sending
    ''' succeeds; only a successful send closes it through the inner branch.
    ''' </summary>
    Private Sub Button_Cikis()
        If mblnDegisiklikVar Then
            If MsgBox("Evrak gönderilsin mi?", 36, "Çıkış") = vbYes Then
                If Button_Gonder() Then
                    Me.Close()
                    Exit Sub
                End If
            End If
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves the current item as a slip line on the server, then updates the local table to match.
    ''' If the same barcode, parti and lot is already listed, quantities are merged into that line.
    ''' It always ends with BarkodTemizle, whatever the outcome, so the entry fields are ready for
    ''' the next scan.
    ''' </summary>
    Private Sub ListeyeEkle()
        'Listeye Ekle ve Barkod ile ilgili tum bilgileri sil - Temizle
        Dim dsTarih As DataSet, dr As DataRow
        Dim blnCekildi As Boolean
        Dim intID As Int32 = 0
        Try
            'barkodu bul
            If mstrStokKodu = "" Then
                Exit Sub
            End If

            If mblnStokPartiLotTakip Then
                mstrPartiKodu = txtParti.Text
                ' txtLot_TextChanged keeps this box at least "0"; non-numeric text throws here and
                ' ends in the Catch message.
                mintLotNo = CInt(txtLot.Text)
            End If
            Dim object2() As Object = {txtBarkod.Text, mstrPartiKodu, mintLotNo}

            ' Example of a merge: the list holds barcode X with no parti and lot 0 at quantity 5
            ' and the user adds 3. The row is found, mdblStokMiktar becomes 8, and its ID and
            ' SATIR NO are sent so the server updates that line instead of adding a new one.
            blnCekildi = mdsListe.Tables(0).Rows.Contains(object2)
            intID = 0
            If blnCekildi = True Then
                dr = mdsListe.Tables(0).Rows.Find(object2)
                mintSatirNo = dr("SATIR NO")
                mdblStokMiktar = mdblStokMiktar + dr("MIKTAR")
                intID = dr("ID")
            Else
                mintSatirNo = 0
            End If

            Dim avnSx As String = "@ID|@NO|@SERI|@FIRMANO|@EVRAKNO|@SATIRNO|@TARIH|@KAYNAKDEPO|@HEDEFDEPO|@BARKOD|@STOKKODU" & _
                "|@PARTIKODU|@LOTNO|@BIRIM|@MIKTAR|@FLAG|@USERNO"
            ' The slip number is 0 while the label is empty, which is the case before the first
            ' line of a new slip. The flag is always sent as 0 here, since lines are added only to
            ' unsent slips.
            Dim avnsY() As Object = {intID, If(lblTxtEvrakNo.Text = "", 0, CInt(lblTxtEvrakNo.Text)), lblTxtEvrakSeri.Text, pintFirmaNo, txtEvrakNo.Text, mintSatirNo, _
                dtpTarih.Value.Date, cmbKaynakDepo.SelectedValue, cmbHedefDepo.SelectedValue, txtBarkod.Text, mstrStokKodu, _
                mstrPartiKodu, mintLotNo, mintBirimPntr, mdblStokMiktar, 0, pintUserNo}
            dsTarih = WebServisIslem(1, "sp_EB_DepoTalepEkle", avnSx, avnsY)

            If Not dsTarih Is Nothing Then
                Dim drNewRow As DataRow = dsTarih.Tables(0).Rows(0)
                ' A first result cell of -1 means the server refused the line; the local table is
                ' then left unchanged.
                If drNewRow(0) <> -1 Then
                    mblnDegisiklikVar = True
                    ' The creation movement (type 0) is logged only for the first line of a new
                    ' slip, before txtEvrakNo receives the number the server assigned.
                    If txtEvrakNo.Text = "" Then EvrakHareketleri(3, 0, drNewRow(0), 0, "", "")
                    txtEvrakNo.Text = drNewRow("EVRAKNO")
                    lblTxtEvrakSeri.Text = drNewRow("SERI")
                    lblTxtEvrakNo.Text = drNewRow("NO")
                    lblEvrakNo.Visible = True
                    txtEvrakNo.Visible = True
                    pnlEvrakSil.Enabled = True

                    If blnCekildi = True Then
                        dr = mdsListe.Tables(0).Rows.Find(object2)
                        ' For a merged line only the quantity changes locally; it takes the total
                        ' that was just sent.
                        dr("MIKTAR") = mdblStokMiktar
                    Else
                        dr = mdsListe.Tables(0).NewRow()
                        With dr
                            .Item("ID") = drNewRow("ID")
                            .Item("SATIR NO") = drNewRow("SATIRNO")
                            .Item("BARKOD") = txtBarkod.Text
                            .Item("STOK KODU") = mstrStokKodu
                            .Item("STOK ADI") = mstrStokAdi
                            .Item("PARTI KODU") = mstrPartiKodu
                            .Item("LOT NO") = mintLotNo
                            .Item("BIRIM") = mstrBirim
                            .Item("BIRIMPNTR") = mintBirimPntr
                            .Item("MIKTAR") = mdblStokMiktar
                        End With
                        mdsListe.Tables(0).Rows.Add(dr)
                    End If
                Else
                    Cursor.Current = Cursors.Default
                    MsgBox("Hata! Blok:ListeyeEkle" & vbCrLf & _
                           "Mesaj: İşlem iptal edildi.", 16, "HATA")
                End If
            End If

        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:ListeyeEkle" & vbCrLf & _
                    "Mesaj:" & ex.Message, 16, "HATA")
        End Try
        BarkodTemizle()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnGonder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGonder.Click
        Button_Gonder()
    End Sub
    ''' <summary>
    ''' Marks the slip as sent by setting its server flag to 1, then locks line entry and enables
    ''' printing. It returns True only when the server's first result cell is 0. btnYeni_Click and
    ''' Button_Cikis rely on this value, and an invalid header or an empty list returns False
    ''' without a message.
    ''' </summary>
    Private Function Button_Gonder() As Boolean

        txtBarkod.Focus()

        'depokontrol

        If KontrolEvrakAnaBaslik() = False Then
            Return False
        End If
        If mdsListe Is Nothing Then
            Return False
        End If
        If mdsListe.Tables(0).Rows.Count = 0 Then
            Return False
        End If
        Cursor.Current = Cursors.WaitCursor
        Dim dsLastInsert As DataSet
        dsLastInsert = WebServisIslem(1, "sp_EB_DepoTalepEvrakFlagGuncelle", "@EVRAKNO|@FLAG|@GOREVLENDIRILEN|@KARSILAYAN|@USERNO", _
             txtEvrakNo.Text, 1, 0, 0, pintUserNo)

        Cursor.Current = Cursors.Default

        If Not dsLastInsert Is Nothing Then
            If dsLastInsert.Tables(0).Rows(0).Item(0) = 0 Then
                btnYazdir.Enabled = True
                btnGonder.Enabled = False

                mblnDegisiklikVar = False
                lblDurum.Text = "Gönderildi"
                pnlEvrakSil.Enabled = True

                pnlBarkod.Visible = False
                pnlMiktar.Visible = False
                btnSatirSil.Enabled = False
                mintFlag = 1

                ' Logs movement type 5 for the sent slip.
                EvrakHareketleri(3, 5, txtEvrakNo.Text, 0, "", "")

                MsgBox(txtEvrakNo.Text & " no'lu fiş gönderildi.", 64, "BİLGİ")
                Return True
            Else
                MsgBox(txtEvrakNo.Text & " no'lu fişte hata oluştu.", 16, "HATA")
                Return False
            End If
        End If
        Return False
    End Function
    Private Sub btnEkle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEkle.Click
        Button_Ekle()
    End Sub
    ''' <summary>
    ''' Reads and converts the entered quantity, checks stock in the depot, then saves the line
    ''' through ListeyeEkle. The stock checks only inform the user; the line is saved whatever they
    ''' report.
    ''' </summary>
    Private Sub Button_Ekle()
        'Barkod okutuldu ve listeye eklerken
        Cursor.Current = Cursors.WaitCursor
        Try
            mdblStokMiktar = Convert.ToDouble(txtMiktar.Text)
            ' Passes the chosen unit (cmbBirim.SelectedValue) and the item's unit pointer to
            ' MiktarHesapla2, then rounds to two decimals through FormatNumber. Text that cannot
            ' be converted ends here with a message, before anything is sent.
            mdblStokMiktar = FormatNumber(MiktarHesapla2(mstrStokKodu, cmbBirim.SelectedValue, mdblStokMiktar, mintBirimPntr), 2)
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hatalı miktar girişi.", 48, "UYARI")
            txtMiktar.Focus()
            Exit Sub
        End Try
        mdblStokMiktar1 = FormatNumber(MiktarHesapla(mstrStokKodu, cmbBirim.SelectedValue, Convert.ToDouble(txtMiktar.Text)), 2)
        ' Only the MiktarHesapla result is tested for zero; a zero result stops the add with a
        ' warning.
        If mdblStokMiktar1 = 0 Then
            Cursor.Current = Cursors.Default
            MsgBox("Miktar sıfır olamaz!", 48, "UYARI")
            Exit Sub
        End If
        'stok miktarını depodaki dbdeki tablosundan al
        'kontrol et, yeterli mi?
        If pblnPartiLotTakip And mblnStokPartiLotTakip Then
            DepodakiPartiliMiktarKontrol()
            ListeyeEkle()
            Exit Sub
        End If
        ' The result of DepodakiMiktarKontrol is not checked, so ListeyeEkle runs either way.
        DepodakiMiktarKontrol(True, False, mstrStokKodu, mstrStokAdi, _
            cmbKaynakDepo.SelectedValue, dtpTarih.Value.Date, dtpTarih.Value.Date, mdblStokMiktar1, 0)
        ListeyeEkle()
        Cursor.Current = Cursors.Default

    End Sub
    Private Sub txtMiktar_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.GotFocus
        ' Selecting all the text lets the next keystroke replace the default quantity.
        txtMiktar.Select(0, txtMiktar.TextLength)
        inputPanel1.Enabled = True
    End Sub

    ''' <summary>
    ''' Keeps the quantity box readable as a decimal with a comma separator, and enables Ekle only
    ''' for a value above zero. Each reassignment of Text raises this handler again, and the rules
    ''' settle after one pass.
    ''' </summary>
    Private Sub txtMiktar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.TextChanged
        'miktar 1 den buyuk olmali
        With txtMiktar
            ' Empty text or a lone comma becomes "1", selected, so typing replaces it.
            If .TextLength = 0 Or .Text = "," Then
                .Text = 1
                .Select(0, 1)
            End If
            ' A two-character entry with a leading zero and no comma drops the zero, for example
            ' "05" becomes "5" with the caret at the end.
            If .Text.IndexOf(",") < 0 And .TextLength = 2 And .Text.StartsWith("0") Then
                .Text = .Text.Substring(1)
                .Select(1, 0)
            End If
            ' A second comma is removed as soon as it is typed: "1,5," has its first comma at
            ' position 1 and its last at 3, so the final character is cut, giving "1,5".
            If .Text.IndexOf(",") <> .Text.LastIndexOf(",") Then
                .Text = .Text.Substring(0, Len(.Text) - 1)
                .Select(.TextLength, 0)
            End If
            Dim dblMiktar As Double = 0
            btnEkle.Enabled = False
            Try
                dblMiktar = Convert.ToDouble(.Text)
                If dblMiktar > 0 Then btnEkle.Enabled = True
            Catch ex As Exception
            End Try
        End With

    End Sub
    Private Sub txtLot_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLot.TextChanged
        ' An empty lot box becomes "0", so the CInt conversion in ListeyeEkle and the lot
        ' parameter sent to the server never get blank text.
        If txtLot.TextLength = 0 Then
            txtLot.Text = 0
        End If
    End Sub
    Private Sub txtBarkod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBarkod.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Only 13-character barcodes trigger a lookup; Enter on any other length is ignored
            ' without a message.
            If txtBarkod.TextLength = 13 Then
                BarkoddanStokGetir()
            End If
        End If
    End Sub
    Private Sub txtMiktar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMiktar.KeyPress

        ' RestrictTxtDecimal decides by character code; a True result blocks the key.
        e.Handled = RestrictTxtDecimal(Asc(e.KeyChar))
    End Sub
    'Yazdır tusu
    Private Sub btnYazdir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYazdir.Click
        Button_Yazdir()
    End Sub

    ''' <summary>
    ''' Printing first loads the source depot's printers, then sends the report. Movement type 6 is
    ''' logged only when both steps succeed; a SOAP error logs type 7 instead. On the early exits
    ''' the called functions have already reset the cursor.
    ''' </summary>
    Private Sub Button_Yazdir()
        Cursor.Current = Cursors.WaitCursor

        Try
            If DepoParametreAl() = False Then
                Exit Sub
            End If

            If KarsiYaziciyaGonder() = False Then Exit Sub


            EvrakHareketleri(3, 6, txtEvrakNo.Text, 0, "", "")
            Cursor.Current = Cursors.Default
        Catch ex As Web.Services.Protocols.SoapException
            EvrakHareketleri(3, 7, txtEvrakNo.Text, 0, "", "")


            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:Yazdır " & vbCrLf & _
                    "Mesaj:" & ex.Message, 16, "HATA")
        End Try
    End Sub
    ''' <summary>
    ''' Sends the rpt_Talep report to printer 1, then to printer 2 and printer 3 in turn, each only
    ''' if the one before failed and this one is named. Each path that runs out of printers logs
    ''' movement type 7 and returns False. Any successful print shows the confirmation and returns
    ''' True.
    ''' </summary>
    Private Function KarsiYaziciyaGonder() As Boolean
        Cursor.Current = Cursors.WaitCursor
        Try


            Dim strFlds As String = ""
            Dim avnY() As Object = New Object(3) {}

            strFlds += "@EVRAKNO"
            avnY(0) = txtEvrakNo.Text
            strFlds += "|EANEVRAK"
            ' The report also gets the slip number in the form produced by EAN13, together with
            ' the user and company names.
            avnY(1) = EAN13(avnY(0))
            strFlds += "|KULLANICI"
            avnY(2) = pstrUserName
            strFlds += "|FIRMAADI"
            avnY(3) = pstrFirma

            If RaporCrystal_2("rpt_Talep.rpt", strFlds, strDepoYazici1, 1, avnY) = False Then
                If strDepoYazici2 <> "" Then
                    If RaporCrystal_2("rpt_Talep.rpt", strFlds, strDepoYazici2, 1, avnY) = False Then
                        If strDepoYazici3 <> "" Then
                            If RaporCrystal_2("rpt_Talep.rpt", strFlds, strDepoYazici3, 1, avnY) = False Then
                                EvrakHareketleri(3, 7, txtEvrakNo.Text, 0, "", "")

                                Cursor.Current = Cursors.Default
                                Return False
                            End If
                        Else
                            EvrakHareketleri(3, 7, txtEvrakNo.Text, 0, "", "")


                            Cursor.Current = Cursors.Default
                            Return False
                        End If
                    End If
                Else
                    EvrakHareketleri(3, 7, txtEvrakNo.Text, 0, "", "")


                    Cursor.Current = Cursors.Default
                    Return False
                End If
            End If
            MsgBox("Karşı yazıcıya gönderildi.", 64, "BİLGİ")
            Return True
        Catch ex As Web.Services.Protocols.SoapException
            EvrakHareketleri(3, 7, txtEvrakNo.Text, 0, "", "")


            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:Yazdır " & vbCrLf & _
                    "Mesaj:" & ex.Message, 16, "HATA")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Enter on the source depot combo moves to the lines tab, but only when the header is valid.
    ''' </summary>
    Private Sub cmbKaynakDepo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbKaynakDepo.KeyDown
        If e.KeyCode = Keys.Enter Then
            If KontrolEvrakAnaBaslik() = True Then
                TabControl1.SelectedIndex = 1
            End If
        End If
    End Sub

    Private Sub cmbHedefDepo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbHedefDepo.KeyDown
        ' Enter on the target depot combo moves focus to the source depot combo, which holds the
        ' Enter handler that advances to the lines tab.
        If e.KeyCode = Keys.Enter Then
            cmbKaynakDepo.Focus()
        End If
    End Sub


    Private Sub cmbHedefDepo_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbHedefDepo.SelectedValueChanged, cmbKaynakDepo.SelectedValueChanged, dtpTarih.ValueChanged


    End Sub
    Private Sub txtMiktar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMiktar.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Button_Ekle()
            Case Keys.Escape
                ' Escape shows or hides the input panel without leaving the quantity box.
                inputPanel1.Enabled = Not inputPanel1.Enabled
        End Select
    End Sub
    Private Sub txtMiktar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.LostFocus
        inputPanel1.Enabled = False
    End Sub
    ''' <summary>
    ''' Deletes the slip after confirmation, but only when it has a number, because an unnumbered
    ''' slip has nothing on the server.
    ''' </summary>
    Private Sub Button_EvrakSil()
        'Varolan bir evrak sil
        If txtEvrakNo.Text.Trim = "" Then
            Exit Sub
        End If
        If MsgBox("Evrağı silmek istediğinize emin misiniz?", 36, "EVRAK SİL") = vbYes Then
            EvrakSil()
        End If
    End Sub
    ''' <summary>
    ''' Reads the selected line's key and line number from the grid by column position, as laid out
    ''' in GridKolonHazirla, then deletes it through SatirSil. The parti and lot columns exist only
    ''' with lot tracking on; otherwise the key uses "" and 0, matching how those lines were stored.
    ''' </summary>
    Private Sub btnSatirSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSatirSil.Click
        Cursor.Current = Cursors.WaitCursor
        Dim intSatir As Integer = grdListe.CurrentRowIndex
        mintSatirNo = grdListe.Item(intSatir, 0)
        mstrBarkod = grdListe.Item(intSatir, 1)
        mstrStokKodu = grdListe.Item(intSatir, 2)
        If pblnPartiLotTakip Then
            mstrPartiKodu = grdListe.Item(intSatir, 6)
            mintLotNo = grdListe.Item(intSatir, 7)
        Else
            mstrPartiKodu = ""
            mintLotNo = 0
        End If

        SatirSil(mintSatirNo)
        If grdListe.CurrentRowIndex >= 0 Then
            grdListe.UnSelect(grdListe.CurrentRowIndex)
        End If
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Deletes one line on the server by line number, then removes the local row found by the key
    ''' (barcode, parti, lot) held in the form state. If the row is missing, Find returns Nothing
    ''' and Delete throws, which shows "Satır bulunamadı!".
    ''' </summary>
    Private Sub SatirSil(ByVal intSatNo As Integer)
        If txtEvrakNo.Text = "" Then Exit Sub

        Dim dsLastInsert As DataSet
        Dim strFlds As String = ""
        Dim avnY() As Object = New Object(1) {}

        strFlds = ""
        strFlds += "@EVRAKNO"
        avnY(0) = CStr(txtEvrakNo.Text)
        strFlds += "|@SATIRNO"
        avnY(1) = CInt(intSatNo)
        dsLastInsert = WebServisIslem(1, "sp_EB_DepoTalepSil", strFlds, avnY)

        If Not dsLastInsert Is Nothing Then
            Try
                Dim avn() As Object = New Object(2) {}
                avn(0) = mstrBarkod
                avn(1) = mstrPartiKodu
                avn(2) = mintLotNo
                ' These rows were added without AcceptChanges, so Delete removes them from the
                ' table at once and the row count below drops.
                mdsListe.Tables(0).Rows.Find(avn).Delete()
                ' When the last line is removed the slip is logged as deleted (type 1) and its
                ' number cleared, so the next added line starts a new slip.
                If mdsListe.Tables(0).Rows.Count = 0 Then
                    EvrakHareketleri(3, 1, txtEvrakNo.Text, 0, "", "")
                    txtEvrakNo.Text = ""
                    mblnDegisiklikVar = False

                End If
                MsgBox(mstrStokKodu & " silindi!", 64, "UYARI")
            Catch ex As Exception
                Cursor.Current = Cursors.Default
                MsgBox("Satır bulunamadı!", 48, "UYARI")
                'satırı kapat
                BarkodTemizle()
                Exit Sub
            End Try
        End If
        BarkodTemizle()
    End Sub
    Private Sub grdListe_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.CurrentCellChanged
        ' Rows can be selected, and the delete button enabled, only on an unsent slip that belongs
        ' to this user.
        If mintFlag = 0 Then
            grdListe.Select(grdListe.CurrentCell.RowNumber)
            btnSatirSil.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Temizle runs again after EvrakSil, so the form is reset even when the server delete returned
    ''' Nothing.
    ''' </summary>
    Private Sub btnEvrakSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEvrakSil.Click
        'Varolan bir evrak sil
        If MsgBox("Evrak silinsin mi?", 36, "Evrak Sil") = vbYes Then
            EvrakSil()
            Temizle()
        End If
    End Sub

    ''' <summary>
    ''' Enter in the unit combo adds the line, the same as Enter in the quantity box.
    ''' </summary>
    Private Sub cmbBirim_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbBirim.KeyDown
        If e.KeyCode = Keys.Enter Then
            Button_Ekle()
        End If
    End Sub
    ''' <summary>
    ''' Resumes this user's unsent slip, if the server returns one: the header comes from the first
    ''' row, the lines are loaded, the lines tab opens, and movement type 2 is logged.
    ''' mblnDegisiklikVar is set so that leaving or starting a new slip offers to send it.
    ''' </summary>
    Private Sub GonderilmeyenKontrol()
        Dim dsEvrak As DataSet
        dsEvrak = WebServisIslem(0, "sp_EB_DepoTalepGonderilmeyenSec", "@USERNO", pintUserNo)
        If Not dsEvrak Is Nothing Then
            If dsEvrak.Tables(0).Rows.Count > 0 Then
                MsgBox("Gönderilmeyen evrağınız var.", 64, "BİLGİ")
                'evrak bilgilerini yerleştir
                Dim i As Integer

                Dim dr As DataRow
                dr = dsEvrak.Tables(0).Rows(0)
                txtEvrakNo.Text = dr("EVRAK NO")
                lblTxtEvrakSeri.Text = dr("SERI")
                lblTxtEvrakNo.Text = dr("NO")
                dtpTarih.Value = dr("TARIH")
                cmbKaynakDepo.SelectedValue = dr("KAYNAK DEPO")
                cmbHedefDepo.SelectedValue = dr("HEDEF DEPO")
                lblDurum.Text = "Gönderilmeyen evrak"
                dr = Nothing

                For i = 0 To dsEvrak.Tables(0).Rows.Count - 1
                    ' Only the leading run of rows with the first row's EVRAK NO is loaded; the
                    ' loop stops at the first row with a different number.
                    If txtEvrakNo.Text <> dsEvrak.Tables(0).Rows(i).Item("EVRAK NO") Then Exit For
                    Dim dr1 As DataRow
                    dr1 = mdsListe.Tables(0).NewRow
                    With dr1
                        .Item("ID") = dsEvrak.Tables(0).Rows(i).Item("ID")
                        .Item("SATIR NO") = dsEvrak.Tables(0).Rows(i).Item("SATIR NO")
                        .Item("BARKOD") = dsEvrak.Tables(0).Rows(i).Item("BARKOD")
                        .Item("STOK KODU") = dsEvrak.Tables(0).Rows(i).Item("STOK KODU")
                        .Item("STOK ADI") = dsEvrak.Tables(0).Rows(i).Item("STOK ADI")
                        .Item("PARTI KODU") = dsEvrak.Tables(0).Rows(i).Item("PARTI KODU")
                        .Item("LOT NO") = dsEvrak.Tables(0).Rows(i).Item("LOT NO")
                        .Item("BIRIM") = dsEvrak.Tables(0).Rows(i).Item("BIRIM")
                        .Item("BIRIMPNTR") = dsEvrak.Tables(0).Rows(i).Item("BIRIMPNTR")
                        .Item("MIKTAR") = dsEvrak.Tables(0).Rows(i).Item("MIKTAR")
                    End With

                    mdsListe.Tables(0).Rows.Add(dr1)
                Next i
                mblnDegisiklikVar = True

                ' If this changes the tab, TabControl1_SelectedIndexChanged validates the restored
                ' depots and unlocks line entry; the depot panel is then locked here anyway.
                TabControl1.SelectedIndex = 1

                btnYazdir.Enabled = False


                btnGonder.Enabled = True
                pnlEvrak.Enabled = False

                pnlEvrakSil.Enabled = True
                pnlPartiLot.Visible = False
                pnlMiktar.Visible = True
                pnlBarkod.Visible = True
                btnSatirSil.Enabled = False
                EvrakHareketleri(3, 2, txtEvrakNo.Text, 0, "", "")

            End If
        End If
    End Sub
    ''' <summary>
    ''' Looks for this user's slip movements of type 7 (print failed). If the first one is type 7
    ''' and the user agrees, it opens that slip through EvrakGetir and returns True. Every other
    ''' case returns False.
    ''' </summary>
    Private Function YazdirilamayanEvrakKontrol() As Boolean
        Dim dsEvrak As DataSet
        dsEvrak = WebServisIslem(0, "sp_EB_EvrakHareketleriSec", "@EVRAKTIPI|@ISLEMTIPI|@USERNO", 3, 7, pintUserNo)
        If Not dsEvrak Is Nothing Then
            If dsEvrak.Tables(0).Rows.Count > 0 Then
                'yazdırılamayan evrağınız var! sorusu sor. eğer yes derse evrağı getir.
                If dsEvrak.Tables(0).Rows(0).Item("ISLEMTIPI") = 7 Then
                    If MsgBox("Yazdırılamayan evrağınız var! Evrağı görmek ister misiniz?", 36, "UYARI") = vbYes Then
                        'evrakı getir
                        txtEvrakNo.Text = dsEvrak.Tables(0).Rows(0).Item("EVRAKNO")
                        If txtEvrakNo.Text <> "" Then
                            EvrakGetir()
                        End If
                        Return True
                    End If
                End If
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Reads the three printer names for the depot selected in cmbKaynakDepo. A missing first
    ''' printer, no row or a failed call shows a warning and returns False, so KarsiYaziciyaGonder
    ''' only runs with at least printer 1 named.
    ''' </summary>
    Private Function DepoParametreAl() As Boolean
        Dim dsDepo As DataSet
        dsDepo = WebServisIslem(0, "sp_EB_DepoParametreSec", _
            "@DEPO", cmbKaynakDepo.SelectedValue)
        If Not dsDepo Is Nothing Then
            If dsDepo.Tables(0).Rows.Count > 0 Then
                strDepoYazici1 = dsDepo.Tables(0).Rows(0).Item("YAZICI1")
                strDepoYazici2 = dsDepo.Tables(0).Rows(0).Item("YAZICI2")
                strDepoYazici3 = dsDepo.Tables(0).Rows(0).Item("YAZICI3")
                If strDepoYazici1 = "" Then
                    Cursor.Current = Cursors.Default

                    MsgBox("Karşı depo yazıcısı tanımlı değil!", 48, "UYARI")
                    Return False
                End If

                Return True
            End If
        End If
        Cursor.Current = Cursors.Default
        MsgBox("Karşı depo yazıcısı okunamadı!", 48, "UYARI")

        Return False
    End Function
End Class
End Namespace
