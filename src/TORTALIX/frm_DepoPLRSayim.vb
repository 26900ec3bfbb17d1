' Drives a shelf stock-count screen: the user picks a depot and shelf, scans barcodes, enters
' quantities, and each line is posted to the server at once through WebServisIslem
' stored-procedure calls, while a local DataSet mirrors the lines in the grid. Form load builds
' the depot list, grid styles and the two local tables before resetting to a new document, and
' that order matters because the reset clears tables that must already exist. A scan flows from
' BarkodOkundu to BarkoddanStokGetir, then to StokPartiGetir when the stock is lot-tracked, then
' Button_Ekle, MiktarKontrol and ListeyeEkle, and BarkodTemizle resets the per-scan fields after
' each attempt. Finishing calls sp_EB_RafSayimSakla, and an existing count can be reopened by
' number, printed or deleted.
Imports DataGridCustomColumns

Namespace TORTALIX
Public Class frm_DepoPLRSayim

#Region "Degiskenler"

    ''' <summary>
    ''' Document number the caller sets before showing the form; a non-zero value makes Load fetch
    ''' that count instead of starting a new one, and Load sets it back to 0 once it has been read.
    ''' </summary>
    Public pintEvrakNo As Integer = 0
    ''' <summary>
    ''' Copied into mblnDegistir during Load, so it must be set before the form is shown.
    ''' </summary>
    Public pblnDegistir As Boolean = False
    Private mblnDegistir As Boolean = False
    'DATASETLER
    Private mdsListe As DataSet
    ''' <summary>
    ''' Unit choices for the scanned stock, bound to cmbBirim; rebuilt on every barcode lookup and
    ''' emptied by BarkodTemizle.
    ''' </summary>
    Private mdsBirim As DataSet
    'MODULLERDEN IMPORT EDILECEK DEGISKENLER
    Private mdblStokMiktar As Double = 0
    ''' <summary>
    ''' Quantity produced by MiktarHesapla; it is the value checked against depot stock and stored
    ''' in the MIKTAR1 column.
    ''' </summary>
    Private mdblStokMiktar1 As Double = 0
    Private mstrBarkod As String = ""
    Private mstrStokKodu As String = ""
    Private mstrStokAdi As String = ""
    Private mstrBirim1 As String = ""
    Private mstrBirim As String = ""
    Private mstrPartiKodu As String = ""
    Private mintSatirNo As Integer = -1
    Private mintLotNo As Integer = 0
    Private mintBirimPntr As Integer = 0
    Private mblnStokPartiLotTakip As Boolean = False
    ''' <summary>
    ''' Set after any line is posted successfully and cleared on save or reset; Button_Cikis uses it
    ''' to decide whether to offer saving.
    ''' </summary>
    Private mblnDegisiklikVar As Boolean = False
    ''' <summary>
    ''' Mirrors chkMiktar; when on, each scan is added at once with the default quantity "1" instead
    ''' of waiting for quantity entry.
    ''' </summary>
    Private mblnMiktarOtomatik As Boolean = False
    Private dsIndx As Integer = 0
    Private blnFormLoaded As Boolean = False
    Private blnGonderildi As Boolean = False

#End Region

#Region "FORM"

    ''' <summary>
    ''' The window state comes from the shared intWindowsState value rather than from the designer.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        WindowState = intWindowsState
    End Sub

    ''' <summary>
    ''' F3 acts as the exit key, so it follows the same save prompt as the exit button.
    ''' </summary>
    Private Sub frm_DepoSevk_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F3 Then
            Button_Cikis()
        End If
    End Sub

    ''' <summary>
    ''' Parameters are loaded first because later steps read values such as the date-enabled flag
    ''' and shelf tracking from them.
    ''' </summary>
    Private Sub frm_DepoSevk_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mblnDegistir = pblnDegistir
        Call GenelParametreler()
        Call KullaniciParametreAl()


        ' Without a depot list the form cannot build a valid header, so loading stops here after
        ' the message.
        If ComboDepoDoldur() = False Then
            MsgBox("Hata oluştu!")
            Exit Sub
        End If

        ' The grid style, the list table and the unit table must exist before FormDurumu_Yeni
        ' runs, because its call to BarkodTemizle clears mdsBirim and reads the row count of
        ' mdsListe.
        Call GridKolonHazirla()
        Call DatasetTabloHazirla()
        Call DatasetTabloHazirlaBirim()
        Call FormDurumu_Yeni()

        ' The number is written after FormDurumu_Yeni has blanked the label, so EvrakGetir can
        ' read it; for example pintEvrakNo = 57 yields "57", which is not "0", and the stored
        ' count is loaded.
        lblTxtEvrakNo.Text = pintEvrakNo
        pintEvrakNo = 0
        If lblTxtEvrakNo.Text <> "0" Then
            blnFormLoaded = True
            Call EvrakGetir()
            Call FormDurumu_EvrakGetir()
        Else
            blnFormLoaded = True
        End If
    End Sub

    ''' <summary>
    ''' Opening an existing count locks the header and hides the entry panels; selecting tab 1 fires
    ''' TabControl1_SelectedIndexChanged, which can enable pnlEvrak again if header validation
    ''' fails.
    ''' </summary>
    Private Sub FormDurumu_EvrakGetir()
        pnlEvrak.Enabled = False
        pnlMiktar.Visible = False
        pnlBarkod.Visible = False
        pnlPartiLot.Visible = False
        TabControl1.SelectedIndex = 1
    End Sub

    ''' <summary>
    ''' Resets the form to an empty new count; it returns early without touching any state when
    ''' VersiyonKontrol fails or pblnGuncelle is set.
    ''' </summary>
    Private Sub FormDurumu_Yeni()

        If VersiyonKontrol() = False Then
            Exit Sub
        End If

        If pblnGuncelle = True Then
            Exit Sub
        End If

        ' The date comes from the server rather than the device clock; a Date equal to Nothing
        ' (the default value) is treated as an unreachable server, and the form closes.
        dtpTarih.Enabled = pblnParamSevkTarihEnabled
        Dim dtcdate As Date = ServerTarihi()
        If dtcdate = Nothing Then
            Me.Close()
            Exit Sub
        Else
            dtcdate = dtcdate.Date
        End If


        ' All per-scan state goes back to its idle values; mintSatirNo -1 marks that no line is
        ' being edited.
        mblnDegisiklikVar = False
        mintSatirNo = -1
        mdblStokMiktar = 0
        mdblStokMiktar1 = 0
        mintBirimPntr = 0
        mintLotNo = 0
        mintSatirNo = -1
        mstrBarkod = ""
        mstrBirim = ""
        mstrBirim1 = ""
        mstrPartiKodu = ""
        mstrStokAdi = ""
        mstrStokKodu = ""

        ' A new count always uses the series label "RAF", and its number stays blank until the
        ' first posted line returns one from the server.
        lblDurum.Text = "Yeni Fiş"

        dtpTarih.Value = dtcdate
        txtRaf.Text = ""
        lblTxtEvrakSeri.Text = "RAF"
        lblTxtEvrakNo.Text = ""

        cmbKaynakDepo.SelectedIndex = -1
        cmbKaynakDepo.SelectedIndex = -1

        ' mdsListe is Nothing on the first call only if DatasetTabloHazirla failed; otherwise the
        ' existing rows are cleared while the grid binding is kept.
        If mdsListe IsNot Nothing Then
            mdsListe.Tables(0).Rows.Clear()
        End If

        pnlListeyeEkle.Enabled = False
        pnlEvrak.Enabled = True
        btnBitir.Enabled = False
        TabControl1.SelectedIndex = 0

        ' Setting the tab to 0 above runs the tab handler, which focuses the depot combo;
        ' BarkodTemizle then updates btnBitir from the row count, which is zero at this point.
        Call BarkodTemizle()
    End Sub

#End Region

#Region "EVRAK GETIR"

    ''' <summary>
    ''' Loads a stored count: header fields come from the first returned row, and every returned row
    ''' becomes a list line; it returns True on success, while any failure resets the form through
    ''' FormDurumu_Yeni and returns False.
    ''' </summary>
    Private Function EvrakGetir() As Boolean

        ' CInt fails on a non-numeric label, but Load only calls this when the label holds a value
        ' other than "0".
        Dim ds As DataSet = WebServisIslem(0, "sp_EB_RafSayimDetaySec", "@EVRAKNO", CInt(lblTxtEvrakNo.Text.Trim))

        If ds IsNot Nothing Then
            If ds.Tables(0).Rows.Count > 0 Then
                Try
                    Dim dr As DataRow = ds.Tables(0).Rows(0)

                    ' Each detail row repeats the header columns, which is why row 0 alone fills
                    ' the date, number, series, shelf and depot.
                    dtpTarih.Value = dr("TARIH")

                    lblTxtEvrakNo.Text = dr("EVRAKNO SIRA")
                    lblTxtEvrakSeri.Text = dr("EVRAKNO SERI")
                    txtRaf.Text = dr("RAF")
                    ' The second argument, 2, differs from the codes used when a document is
                    ' created (0) or printed (6 and 7).
                    Call EvrakHareketleri(8, 2, lblTxtEvrakNo.Text, lblTxtEvrakNo.Text, lblTxtEvrakSeri.Text, "")


                    cmbKaynakDepo.SelectedValue = dr("DEPO")
                    ' Finishing is allowed only when the server's AKTIFMI value is 0.
                    btnBitir.Enabled = (dr("AKTIFMI") = 0)

                    dr = Nothing
                    Dim kx As Integer
                    Dim dr2 As DataRow
                    ' Rows pass through mdsListe's primary key (barcode, lot code, lot number,
                    ' shelf, type); a duplicate key raises an exception, which is caught below and
                    ' resets the form.
                    For kx = 0 To ds.Tables(0).Rows.Count - 1
                        dr2 = mdsListe.Tables(0).NewRow()
                        With dr2
                            .Item("ID") = ds.Tables(0).Rows(kx)("ID")
                            .Item("SEVK TIPI") = ds.Tables(0).Rows(kx)("SEVK TIPI")
                            .Item("BARKOD") = ds.Tables(0).Rows(kx)("BARKOD")
                            .Item("STOK KODU") = ds.Tables(0).Rows(kx)("STOK KODU")
                            .Item("STOK ADI") = ds.Tables(0).Rows(kx)("STOK ADI")
                            .Item("PARTI KODU") = ds.Tables(0).Rows(kx)("PARTI KODU")
                            .Item("LOT NO") = ds.Tables(0).Rows(kx)("LOT NO")
                            .Item("BIRIM") = ds.Tables(0).Rows(kx)("BIRIM")
                            .Item("BIRIMPNTR") = ds.Tables(0).Rows(kx)("BIRIMPNTR")
                            .Item("MIKTAR") = ds.Tables(0).Rows(kx)("MIKTAR")
                            .Item("MIKTAR1") = ds.Tables(0).Rows(kx)("MIKTAR1")
                            .Item("RAF") = ds.Tables(0).Rows(kx)("RAF")


                        End With
                        mdsListe.Tables(0).Rows.Add(dr2)
                    Next
                    EvrakGetir = True
                Catch ex As Exception
                    MsgBox("Hata! Blok:EvrakGetir" & vbCrLf & "Mesaj:" & ex.Message, 16, "HATA")
                    ' Both a failed load and an empty result reach the evrakyok label, so the user
                    ' never stays on a half-filled document.
                    GoTo evrakyok
                End Try
                Exit Function 'DEFAULT DEGERLER
            Else
                MsgBox("Evrak bulunamadı!", 48, "UYARI")
            End If
        End If
evrakyok:
        Call FormDurumu_Yeni()
        Return False
    End Function

#End Region

#Region "EVRAK SIL"

    ''' <summary>
    ''' Deletes the whole count on the server; the procedure's first result column is 0 on success,
    ''' and on success the form returns to a new document.
    ''' </summary>
    Private Sub EvrakSil()

        Cursor.Current = Cursors.Default

        ' @ID 0 together with the document number asks the procedure to remove the document rather
        ' than one line; the user number is passed along with it.
        Dim ds As DataSet = WebServisIslem(1, "sp_EB_RafSayimEvrakSil", "@ID|@EVRAKNO|@USERNO", 0, _
CInt(lblTxtEvrakNo.Text.Trim), pintUserNo)

        Cursor.Current = Cursors.Default
        If ds IsNot Nothing Then
            With ds.Tables(0).Rows(0)
                If .Item(0) = 0 Then
                    MsgBox("Silindi.", 64, "UYARI")
                    Call FormDurumu_Yeni()
                Else
                    MsgBox("Hata! İşlem iptal edildi." & vbCrLf & "Blok:EvrakSil", 16, "HATA")
                End If
            End With
        End If

    End Sub

#End Region

#Region "DATASET TABLOLARI HAZIRLA"

    ''' <summary>
    ''' Builds the local mirror of the count's lines, named STOKHAR to match
    ''' grdTableStyle.MappingName, and binds the grid to its default view.
    ''' </summary>
    Private Sub DatasetTabloHazirla()
        Dim tx As System.Data.DataTable
        Dim dv As DataView
        Try
            mdsListe = New DataSet
            mdsListe.Tables.Add("STOKHAR")
            With mdsListe.Tables("STOKHAR")
                ' ID defaults to 0, which is the value a line not yet stored on the server
                ' carries.
                .Columns.Add("ID", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("SEVK TIPI", Type.GetType("System.Byte"))
                .Columns.Add("SATIR NO", Type.GetType("System.Int32"))
                .Columns.Add("BARKOD", Type.GetType("System.String"))
                .Columns.Add("STOK KODU", Type.GetType("System.String"))
                .Columns.Add("STOK ADI", Type.GetType("System.String"))
                .Columns.Add("PARTI KODU", Type.GetType("System.String"))
                .Columns.Add("LOT NO", Type.GetType("System.Int32"))
                .Columns.Add("BIRIM", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("BIRIMPNTR", Type.GetType("System.Byte")).DefaultValue = 1
                .Columns.Add("MIKTAR", Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("MIKTAR1", Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("NEDEN", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("RAF", Type.GetType("System.String"))

                tx = mdsListe.Tables("STOKHAR")
                ' The five-part key lets ListeyeEkle find an earlier line for the same barcode,
                ' lot code, lot number and shelf; SEVK TIPI is always 0 in the lines this form
                ' adds.
                tx.PrimaryKey = New DataColumn() {tx.Columns("BARKOD"), tx.Columns("PARTI KODU"), _
                tx.Columns("LOT NO"), tx.Columns("RAF"), tx.Columns("SEVK TIPI")}
            End With
            With mdsListe.Tables(0)
                dv = .DefaultView
                ' Rows cannot be deleted from the grid; lines change only through server calls.
                dv.AllowDelete = False
            End With

            grdListe.DataSource = dv
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirla" & vbCrLf & "Mesaj:" & ex.Message, 16, "HATA")
        End Try
    End Sub

#End Region

#Region "DEPO DOLDUR"

    ''' <summary>
    ''' Fills the depot combo with the depots returned for the current user; a Nothing result is
    ''' reported to Load as failure.
    ''' </summary>
    Private Function ComboDepoDoldur() As Boolean
        Dim ds As DataSet = WebServisIslem(0, "sp_EB_KullaniciRafliDepoSec", "@KULNO", pintUserNo)
        If ds IsNot Nothing Then
            cmbKaynakDepo.DataSource = ds.Tables(0)
            cmbKaynakDepo.DisplayMember = "DEPO ADI"
            cmbKaynakDepo.ValueMember = "DEPO NO"
            ' No depot is preselected, so KontrolEvrakAnaBaslik blocks the list tab until the user
            ' picks one.
            cmbKaynakDepo.SelectedIndex = -1
            Return True
        Else
            cmbKaynakDepo.DataSource = Nothing
            Return False
        End If
    End Function

#End Region

#Region "BIRIM DATASET HAZIRLA"

    ''' <summary>
    ''' Creates the unit table whose BIRIMPNTR values (1 to 4) are the unit slots of the scanned
    ''' stock card.
    ''' </summary>
    Private Sub DatasetTabloHazirlaBirim()
        mdsBirim = New DataSet
        mdsBirim.Tables.Add("BIRIM")
        With mdsBirim.Tables(0)
            .Columns.Add("BIRIMPNTR", Type.GetType("System.Int32")).DefaultValue = 0
            .Columns.Add("BIRIM", Type.GetType("System.String")).DefaultValue = ""
        End With
        cmbBirim.DataSource = mdsBirim.Tables(0)
        cmbBirim.DisplayMember = "BIRIM"
        cmbBirim.ValueMember = "BIRIMPNTR"
    End Sub

#End Region

#Region "BARKODDAN STOK GETIR"

    ''' <summary>
    ''' Looks up the stock for the 13-character barcode in txtBarkod and prepares units, quantity
    ''' and lot entry; a missing stock or a read error clears the scan through BarkodTemizle.
    ''' </summary>
    Private Sub BarkoddanStokGetir()

        mstrStokKodu = ""
        mstrBarkod = ""
        mstrPartiKodu = ""
        mintLotNo = 0

        ' The barcode text is sent as-is; BarkodOkundu has already cut it to its first 13
        ' characters.
        Dim ds As DataSet = WebServisIslem(0, "sp_EB_BarkoddanStokSec", "@BARKOD", txtBarkod.Text)
        If ds IsNot Nothing Then
            If ds.Tables(0).Rows.Count > 0 Then
                Try
                    Dim dr As DataRow = ds.Tables(0).Rows(0)

                    mstrStokKodu = dr("STOK KODU")
                    mstrStokAdi = dr("STOK ADI")
                    mdsBirim.Clear()
                    Dim kx As Integer
                    Dim dr2 As DataRow
                    ' Only non-empty unit slots become choices; for example BIRIM1 "AD", BIRIM2 ""
                    ' and BIRIM3 "KL" give the rows (1, AD) and (3, KL).
                    For kx = 1 To 4
                        If dr("BIRIM" & kx.ToString).ToString.Trim <> "" Then
                            dr2 = mdsBirim.Tables(0).NewRow()
                            dr2("BIRIMPNTR") = kx
                            dr2("BIRIM") = dr("BIRIM" & kx.ToString)
                            mdsBirim.Tables(0).Rows.Add(dr2)
                        End If
                    Next
                    mstrBirim1 = dr("BIRIM1")
                    mstrBirim = dr("BIRIM")
                    mintBirimPntr = dr("BIRIM PNTR")
                    ' A pointer of 0 would match no unit row, so it falls back to slot 1.
                    If mintBirimPntr = 0 Then
                        mintBirimPntr = 1
                    End If
                    cmbBirim.SelectedValue = mintBirimPntr
                    pnlMiktar.Enabled = True

                    ' A DETAY TAKIP value of 2 marks stock that needs a lot code before it can be
                    ' added.
                    mblnStokPartiLotTakip = (dr("DETAY TAKIP") = 2)
                    If mblnStokPartiLotTakip Then
                        pnlPartiLot.Enabled = True
                        txtParti.Focus()
                    Else
                        pnlPartiLot.Enabled = False

                        ' In automatic mode a stock without lot tracking is posted straight away
                        ' with the quantity left in txtMiktar, normally "1".
                        If mblnMiktarOtomatik = True Then
                            Call Button_Ekle()
                        Else
                            txtMiktar.Focus()
                        End If
                    End If

                    dr = Nothing
                Catch ex As Exception
                    MsgBox("Hata! Blok:BarkoddanStokGetir" & vbCrLf & "Mesaj:" & ex.Message, 16, "HATA")
                    GoTo stokbulunamadi
                End Try
                Exit Sub
            Else
                MsgBox("Stok bulunamadı!", 48, "UYARI")
            End If
        End If
stokbulunamadi:
        Call BarkodTemizle()
    End Sub

#End Region

#Region "BARKOD TEMIZLE"

    ''' <summary>
    ''' Returns the entry area to a blank scan: clears all per-scan fields and unit choices, resets
    ''' the quantity to "1", and enables finishing only when the list holds rows.
    ''' </summary>
    Private Sub BarkodTemizle()
        mblnStokPartiLotTakip = False
        pnlBarkod.Visible = True
        ' The quantity panel stays hidden in automatic mode, where the quantity is always the
        ' default.
        pnlMiktar.Visible = Not mblnMiktarOtomatik
        pnlPartiLot.Visible = True
        pnlPartiLot.Enabled = False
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
        ' The fields above must be cleared here, because Button_Ekle uses an empty mstrPartiKodu
        ' to detect that the lot entry was already consumed.
        mdsBirim.Clear()
        txtMiktar.Text = "1"
        txtBarkod.Text = ""
        txtParti.Text = ""
        txtParti.Tag = 0
        pnlMiktar.Enabled = False
        ' Deselects the grid row highlighted by grdListe_CurrentCellChanged, so the next scan does
        ' not appear tied to it.
        If grdListe.CurrentRowIndex >= 0 Then grdListe.UnSelect(grdListe.CurrentRowIndex)
        If mdsListe.Tables(0).Rows.Count = 0 Then
            btnBitir.Enabled = False
        Else
            btnBitir.Enabled = True
        End If
        txtBarkod.Focus()
    End Sub

#End Region

#Region "BUTONLAR"

    Private Sub btnYeni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYeni.Click
        Call FormDurumu_Yeni()
    End Sub

#Region "GRID KOLON HAZIRLA"

    ''' <summary>
    ''' Defines the grid columns: the line number, barcode and name columns have width 0 and are
    ''' hidden, and the others take shares of the grid width; for a 240-pixel grid, code gets 72,
    ''' unit 12, quantity 60, lot code 48, lot 24 and shelf 24.
    ''' </summary>
    Private Sub GridKolonHazirla()

        Dim backcolor As Color
        Dim cstsb0 As DataGridCustomTextBoxColumn
        Dim cstsb1 As DataGridCustomTextBoxColumn
        Dim cstsb2 As DataGridCustomTextBoxColumn
        Dim cstsb3 As DataGridCustomTextBoxColumn
        Dim cstsb4 As DataGridCustomTextBoxColumn
        Dim cstsb5 As DataGridCustomTextBoxColumn
        Dim cstsb6 As DataGridCustomTextBoxColumn
        Dim cstsb7 As DataGridCustomTextBoxColumn
        Dim cstsb8 As DataGridCustomTextBoxColumn

        Try

            ' Alternating row colour comes from the shared parameter pclrAlternate.
            backcolor = pclrAlternate

            grdTableStyle.GridColumnStyles.Clear()

            'Satir No
            cstsb7 = New DataGridCustomTextBoxColumn()
            With cstsb7
                .Owner = grdListe
                .HeaderText = "Satir No"
                .MappingName = "SATIR NO"
                .Width = 0
                .AlternatingBackColor = backcolor
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(cstsb7)

            'Barkod
            cstsb0 = New DataGridCustomTextBoxColumn()
            With cstsb0
                .Owner = grdListe
                .HeaderText = "Barkod"
                .MappingName = "BARKOD"
                .Width = 0
                .AlternatingBackColor = backcolor
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(cstsb0)

            'Stok Adi
            cstsb8 = New DataGridCustomTextBoxColumn()
            With cstsb8
                .Owner = grdListe
                .HeaderText = "Adı"
                .MappingName = "STOK ADI"
                .Width = 0
                .AlternatingBackColor = backcolor
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(cstsb8)

            ' Stok Kodu
            cstsb1 = New DataGridCustomTextBoxColumn()
            With cstsb1
                .Owner = grdListe
                .HeaderText = "Kodu"
                .MappingName = "STOK KODU"
                .Width = grdListe.Width * 30 / 100
                .AlternatingBackColor = backcolor
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(cstsb1)

            ' Birimi 
            cstsb2 = New DataGridCustomTextBoxColumn()
            With cstsb2
                .Owner = grdListe
                .HeaderText = "Br"
                .MappingName = "BIRIM"
                .Width = grdListe.Width * 5 / 100
                .AlternatingBackColor = backcolor
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(cstsb2)

            ' Miktarı
            cstsb3 = New DataGridCustomTextBoxColumn()
            With cstsb3
                .Owner = grdListe
                .HeaderText = "Miktar"
                .MappingName = "MIKTAR"
                .Format = "#,##0.0000"
                .Width = grdListe.Width * 25 / 100
                .Alignment = HorizontalAlignment.Right
                .AlternatingBackColor = backcolor
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(cstsb3)

            'Parti  Kodu
            cstsb4 = New DataGridCustomTextBoxColumn()
            With cstsb4
                .Owner = grdListe
                .HeaderText = "Parti"
                .MappingName = "PARTI KODU"
                .Width = grdListe.Width * 20 / 100
                .AlternatingBackColor = backcolor
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(cstsb4)

            'lot
            cstsb5 = New DataGridCustomTextBoxColumn()
            With cstsb5
                .Owner = grdListe
                .HeaderText = "Lot"
                .MappingName = "LOT NO"
                .Width = grdListe.Width * 10 / 100
                .AlternatingBackColor = backcolor
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(cstsb5)


            'Raf
            If pblnRafTakibi Then
                ' The shelf column is added only when shelf tracking is enabled; without it the
                ' visible columns fill 90% of the width.
                cstsb6 = New DataGridCustomTextBoxColumn()
                With cstsb6
                    .Owner = grdListe
                    .HeaderText = "Raf"
                    .MappingName = "RAF"
                    .Width = grdListe.Width * 10 / 100
                    .AlternatingBackColor = backcolor
                    .ReadOnly = True
                End With
                grdTableStyle.GridColumnStyles.Add(cstsb6)
            End If

            ' This must match the table name created in DatasetTabloHazirla, or the grid ignores
            ' these styles.
            grdTableStyle.MappingName = "STOKHAR"
        Catch ex As Exception
            MsgBox("Hata! Blok:GridKolonHazirla" & vbCrLf & "Mesaj:" & ex.Message, 16, "HATA")
        End Try

    End Sub

#End Region

#Region "BARKOD OKUNDU"

    ''' <summary>
    ''' Scanners finish with Enter, so the lookup runs on that key.
    ''' </summary>
    Private Sub txtBarkod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBarkod.KeyDown
        If e.KeyCode = Keys.Enter Then
            Call BarkodOkundu()
        End If
    End Sub

    ''' <summary>
    ''' Splits a scan into a 13-character stock barcode and an optional lot suffix; for
    ''' "1234567890123AB" the stock part is "1234567890123" and the lot part is "AB", while a scan
    ''' shorter than 13 characters is discarded.
    ''' </summary>
    Private Sub BarkodOkundu()
        Dim stokparti As String
        Dim stokbarkod As String
        Dim partibarkod As String = ""

        stokparti = ""

        If txtBarkod.TextLength >= 13 Then
            partibarkod = txtBarkod.Text.Substring(0, 13)
        Else
            Call BarkodTemizle()
            Exit Sub
        End If

        If txtBarkod.TextLength > 13 Then
            stokparti = txtBarkod.Text.Substring(13)
        End If
        ' The textbox is rewritten with the stock part alone, because both BarkoddanStokGetir and
        ' ListeyeEkle read the barcode from it.
        txtBarkod.Text = partibarkod

        Call BarkoddanStokGetir()

        ' A failed lookup runs BarkodTemizle, which clears the tracking flag, so the suffix is
        ' only used for a stock that was found and is lot-tracked.
        If mblnStokPartiLotTakip = True Then
            txtParti.Text = stokparti
            If stokparti <> "" Then
                Call StokPartiGetir()
            End If
        End If
    End Sub

#End Region

#End Region

#Region "TAB KONTROL"

    ''' <summary>
    ''' Validates the header before lines can be added: the year cannot be earlier than pstrYil, and
    ''' a depot and a shelf are required; a missing depot fails without a message.
    ''' </summary>
    Private Function KontrolEvrakAnaBaslik() As Boolean

        If dtpTarih.Value.Year < CInt(pstrYil) Then
            MsgBox("Geçmiş yıla veri girilemez.", 48, "UYARI")
            TabControl1.SelectedIndex = 0
            dtpTarih.Focus()
            Return False

        End If

        If cmbKaynakDepo.SelectedIndex = -1 Then
            Return False
        End If

        If txtRaf.Text = "" Then
            MsgBox("Raf giriniz.", 48, "UYARI")
            TabControl1.SelectedIndex = 0
            txtRaf.Focus()
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Tab 1 is entered only as far as the header allows: a valid header locks it and opens the
    ''' list panel, and an invalid one keeps the header editable and the list panel closed.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Select Case TabControl1.SelectedIndex
            Case 0
                cmbKaynakDepo.Focus()
            Case 1
                Dim blnKontrol As Boolean = KontrolEvrakAnaBaslik()
                pnlListeyeEkle.Enabled = blnKontrol
                pnlEvrak.Enabled = Not blnKontrol
                txtBarkod.Focus()
        End Select
    End Sub

#End Region

#Region "CIKIS"

    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Call Button_Cikis()
    End Sub

    ''' <summary>
    ''' Shared by the exit button and F3; the form closes whatever the save result, since the return
    ''' value of Button_Bitir is not checked.
    ''' </summary>
    Private Sub Button_Cikis()
        If mblnDegisiklikVar = True Then
            If MsgBox("Evrak kaydedilsin mi?", 36, "Çıkış") = vbYes Then
                Call Button_Bitir()
            End If
        End If
        Me.Close()
    End Sub

#End Region

#Region "LISTEYE EKLE"

    ''' <summary>
    ''' Posts the current scan as one count line through sp_EB_RafSevkEkle and mirrors the result in
    ''' mdsListe; a repeat of an existing key adds to that line instead of creating a new one, and
    ''' the scan is always cleared at the end.
    ''' </summary>
    Private Sub ListeyeEkle()
        Try

            ' Without a resolved stock code there is nothing to post.
            If mstrStokKodu = "" Then
                Exit Sub
            End If

            Dim dr As DataRow
            Dim drSonuc As DataRow
            ' The key order must follow the primary key order set in DatasetTabloHazirla: barcode,
            ' lot code, lot number, shelf, type 0.
            Dim key As Object() = New Object(4) {txtBarkod.Text, mstrPartiKodu, mintLotNo, txtRaf.Text, 0}
            Dim yenikayit As Boolean = (mdsListe.Tables(0).Rows.Contains(key))
            Dim intId As Integer = 0

            ' yenikayit is True when the key already exists; for example a line holding 5 and a
            ' new scan of 2 send 7 with the line's ID and SATIR NO, so the server overwrites the
            ' line rather than adding a second one.
            If yenikayit Then
                dr = mdsListe.Tables(0).Rows.Find(key)
                mintSatirNo = dr.Item("SATIR NO")
                mdblStokMiktar += dr.Item("MIKTAR")
                mdblStokMiktar1 += dr.Item("MIKTAR1")
                intId = dr.Item("ID")
            Else
                mintSatirNo = 0
            End If

            'Evrak baslik bilgisi
            Dim param As String = ""
            ' Nineteen values match the nineteen names joined by "|" in param, one for one and in
            ' the same order.
            Dim values(18) As Object

            param &= "@ID" : values(0) = intId
            param &= "|@FIRMANO" : values(1) = pintFirmaNo
            param &= "|@SERI" : values(2) = lblTxtEvrakSeri.Text
            ' A blank number sends 0, which is how the first line of a new count asks the server
            ' to create the document.
            param &= "|@EVRAKNO" : If lblTxtEvrakNo.Text = "" Then values(3) = 0 Else values(3) = CInt(lblTxtEvrakNo.Text)
            param &= "|@SATIRNO" : values(4) = mintSatirNo
            param &= "|@SEVKTIPI" : values(5) = 0
            param &= "|@TARIH" : values(6) = dtpTarih.Value.Date
            param &= "|@DEPO" : values(7) = cmbKaynakDepo.SelectedValue
            param &= "|@BARKOD" : values(8) = txtBarkod.Text
            param &= "|@STOKKODU" : values(9) = mstrStokKodu
            param &= "|@PARTIKODU" : values(10) = mstrPartiKodu
            param &= "|@LOTNO" : values(11) = mintLotNo
            param &= "|@RAF" : values(12) = txtRaf.Text
            param &= "|@MIKTAR" : values(13) = mdblStokMiktar
            param &= "|@BIRIMPNTR" : values(14) = mintBirimPntr
            param &= "|@ACIKLAMA" : values(15) = ""
            param &= "|@USERNO" : values(16) = pintUserNo
            param &= "|@SAYIMMI" : values(17) = 1
            param &= "|@AKTIFMI" : values(18) = 0

            ' The first column of the result is -1 on failure; otherwise the result carries the
            ' document's SERI and EVRAKNO plus the line's ID, SATIRNO and LOT.
            Dim ds As DataSet = WebServisIslem(1, "sp_EB_RafSevkEkle", param, values)
            If ds IsNot Nothing Then
                drSonuc = ds.Tables(0).Rows(0)

                If drSonuc(0) <> -1 Then
                    mblnDegisiklikVar = True
                    ' The label is still blank only before the first line, so this creation record
                    ' is written once for each new document.
                    If lblTxtEvrakNo.Text = "" Then
                        Call EvrakHareketleri(8, 0, drSonuc("EVRAKNO"), drSonuc("EVRAKNO"), drSonuc("SERI"), "")
                    End If
                    lblTxtEvrakSeri.Text = drSonuc("SERI")
                    lblTxtEvrakNo.Text = drSonuc("EVRAKNO")
                    Call FormDurumu_Ekle_SatirSil_EvrakDuzelt()

                    If yenikayit Then
                        dr = mdsListe.Tables(0).Rows.Find(key)
                        dr.Item("MIKTAR") = mdblStokMiktar
                        dr.Item("MIKTAR1") = mdblStokMiktar1
                    Else
                        dr = mdsListe.Tables(0).NewRow()
                        With dr
                            .Item("ID") = drSonuc("ID")
                            .Item("SEVK TIPI") = 0
                            .Item("SATIR NO") = drSonuc("SATIRNO")
                            .Item("BARKOD") = txtBarkod.Text
                            .Item("STOK KODU") = mstrStokKodu
                            .Item("STOK ADI") = mstrStokAdi
                            .Item("PARTI KODU") = mstrPartiKodu
                            ' The lot number stored in the row is the one the server returns, not
                            ' the mintLotNo used to build the lookup key.
                            .Item("LOT NO") = drSonuc("LOT")
                            .Item("BIRIM") = mstrBirim
                            .Item("BIRIMPNTR") = mintBirimPntr
                            .Item("MIKTAR") = mdblStokMiktar
                            .Item("MIKTAR1") = mdblStokMiktar1
                            .Item("RAF") = txtRaf.Text


                        End With
                        ' A row whose key already exists would throw here, and the Catch below
                        ' reports it.
                        mdsListe.Tables(0).Rows.Add(dr)
                        If lblTxtEvrakNo.Text = "" Then
                            lblTxtEvrakNo.Text = drSonuc("EVRAKNO")

                        End If
                        If lblTxtEvrakSeri.Text = "" Then
                            lblTxtEvrakSeri.Text = drSonuc("SERI")
                        End If
                    End If
                Else
                    Cursor.Current = Cursors.Default
                    MsgBox("Hata! Blok:ListeyeEkle" & vbCrLf & "Mesaj: İşlem iptal edildi.", 16, "HATA")
                End If
            End If
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:ListeyeEkle" & vbCrLf & "Mesaj:" & ex.Message, 16, "HATA")
        End Try
        ' Runs after success, a server refusal and exceptions alike, so no per-scan state survives
        ' into the next scan.
        Call BarkodTemizle()
        Cursor.Current = Cursors.Default
    End Sub

#End Region

#Region "EVRAK SAKLA"

    Private Sub btnSakla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBitir.Click
        Call Button_Bitir()
    End Sub

    ''' <summary>
    ''' Asks the server to finalise the count: result 0 means saved and locks entry, -1 means an
    ''' error, and -2 means the document was not found; any other value shows nothing.
    ''' </summary>
    Private Function Button_Bitir() As Boolean
        Dim sonuc As Boolean
        Dim param As String = "@EVRAKNO|@USERNO"
        Dim values(1) As Object

        ' The document number must be numeric, so this relies on at least one line having been
        ' posted.
        values(0) = CInt(lblTxtEvrakNo.Text.Trim)
        values(1) = pintUserNo

        Dim ds As DataSet = WebServisIslem(1, "sp_EB_RafSayimSakla", param, values)

        If ds IsNot Nothing Then
            Select Case ds.Tables(0).Rows(0)(0)
                Case 0
                    Cursor.Current = Cursors.Default
                    MsgBox(lblTxtEvrakNo.Text & " no'lu raf sayımı kaydedildi.", 64, "BİLGİ")
                    Call FormDurumu_Sakla()
                    mblnDegisiklikVar = False
                Case -1
                    Cursor.Current = Cursors.Default
                    MsgBox(lblTxtEvrakNo.Text & " no'lu fişte hata oluştu.", 16, "HATA")
                Case -2
                    Cursor.Current = Cursors.Default
                    MsgBox(lblTxtEvrakNo.Text & " no'lu fiş bulunamadı. Kontrol ediniz.", 16, "HATA")
            End Select
        End If

        Return sonuc

    End Function

#End Region

#Region "FORM DURUMU"

    ''' <summary>
    ''' After a line is posted the count can be finished and the barcode and quantity panels are
    ''' shown.
    ''' </summary>
    Private Sub FormDurumu_Ekle_SatirSil_EvrakDuzelt()
        btnBitir.Enabled = True
        pnlMiktar.Visible = True
        pnlBarkod.Visible = True
    End Sub

    ''' <summary>
    ''' After saving, finishing and all entry panels are disabled, so the stored count cannot
    ''' receive further scans on this screen.
    ''' </summary>
    Private Sub FormDurumu_Sakla()
        btnBitir.Enabled = False
        pnlMiktar.Visible = False
        pnlBarkod.Visible = False
        pnlPartiLot.Visible = False
    End Sub

#End Region

#Region "EKLE"

    Private Sub btnEkle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEkle.Click
        Call Button_Ekle()
    End Sub

    ''' <summary>
    ''' Checks the entered quantity, resolves the lot when needed, checks depot stock and then calls
    ''' ListeyeEkle; any failed step stops with a message and leaves the scan on screen, except the
    ''' stock check, which clears it.
    ''' </summary>
    Private Sub Button_Ekle()
        Cursor.Current = Cursors.WaitCursor
        Try
            ' Conversion errors from text such as "abc" are caught here and keep focus on the
            ' quantity.
            mdblStokMiktar = Convert.ToDouble(txtMiktar.Text)
            ' The result is rounded to 4 decimals by FormatNumber and assigned back into the
            ' Double.
            mdblStokMiktar = FormatNumber(MiktarHesapla2 _
                (mstrStokKodu, cmbBirim.SelectedValue, mdblStokMiktar, mintBirimPntr), 4)
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hatalı miktar girişi.", 48, "UYARI")
            txtMiktar.Focus()
            Exit Sub
        End Try

        ' This second conversion of the same text is not guarded, but the Try above has already
        ' proved the text converts.
        mdblStokMiktar1 = FormatNumber _
    (MiktarHesapla(mstrStokKodu, cmbBirim.SelectedValue, Convert.ToDouble(txtMiktar.Text)), 4)

        ' Either result being 0 rejects the entry, for example a unit conversion that rounds to 0
        ' at 4 decimals.
        If mdblStokMiktar1 = 0 Or mdblStokMiktar = 0 Then
            Cursor.Current = Cursors.Default
            MsgBox("Miktar sıfır olamaz!", 48, "UYARI")
            txtMiktar.Focus()
            Exit Sub
        End If

        If mblnStokPartiLotTakip = True Then
            ' A lot is looked up again when none is resolved or when the text was edited after the
            ' last lookup, such as a value picked in Button_Parti, which fills txtParti only.
            If mstrPartiKodu = "" OrElse mstrPartiKodu <> txtParti.Text Then
                Call StokPartiGetir()
            End If
            ' In automatic mode StokPartiGetir itself calls Button_Ekle, whose ListeyeEkle ends in
            ' BarkodTemizle; that clears mstrPartiKodu, so this outer call stops here instead of
            ' posting the line a second time.
            If mstrPartiKodu = "" Then
                Cursor.Current = Cursors.Default
                Exit Sub
            End If
        Else
            ' Stock without lot tracking always uses an empty lot code and lot 0 in the line key.
            mstrPartiKodu = ""
            mintLotNo = 0
        End If

        ' The stock check receives only this entry's MiktarHesapla amount; ListeyeEkle adds an
        ' existing line's total later.
        If MiktarKontrol(mdblStokMiktar1) Then
            Call ListeyeEkle()
        Else
            Call BarkodTemizle()
        End If
        Cursor.Current = Cursors.Default
    End Sub

#End Region

#Region "MIKTAR KONTROL"

    ''' <summary>
    ''' Returns True when the server reports at least dblMiktar in stock for this stock code, depot,
    ''' lot code and lot number; a shortage or an unreachable server returns False after a message.
    ''' </summary>
    Private Function MiktarKontrol(ByVal dblMiktar As Double) As Boolean
        Dim values(3) As Object
        values(0) = mstrStokKodu
        values(1) = cmbKaynakDepo.SelectedValue
        values(2) = mstrPartiKodu
        values(3) = mintLotNo

        Dim ds As DataSet = WebServisIslem(0, _
        "sp_EB_StokDepoGuncelMiktarKontrolPLR", "@STOKKODU|@DEPO|@PARTI|@LOT", values)

        If ds IsNot Nothing Then
            ' Equal amounts pass; for example stock 3 and a request of 3 return True, while a
            ' request of 3.5 is refused.
            If ds.Tables(0).Rows(0)("MIKTAR") < dblMiktar Then
                MsgBox("Depoda yeterli miktar yok!", 64, "BİLGİ")
            Else
                Return True
            End If
        Else
            Cursor.Current = Cursors.Default
            MsgBox("Sunucuya ulaşılamadı!" & vbCrLf & _
            mstrStokKodu, 16, "UYARI")
        End If
        Return False
    End Function

#End Region

#Region "MIKTAR"

    ''' <summary>
    ''' The whole value is selected so that typing replaces the default "1".
    ''' </summary>
    Private Sub txtMiktar_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.GotFocus
        txtMiktar.Select(0, txtMiktar.TextLength)
        inputPanel1.Enabled = True
    End Sub

    ''' <summary>
    ''' Keeps the quantity text usable, with comma as the decimal mark: empty or "," becomes "1",
    ''' "05" becomes "5", and a second comma typed at the end is removed, so "1,2," becomes "1,2";
    ''' btnEkle is enabled only for a value above zero.
    ''' </summary>
    Private Sub txtMiktar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.TextChanged
        With txtMiktar
            ' Setting .Text here raises this handler again, but the new text passes these checks,
            ' so the nesting stops after one level.
            If txtMiktar.TextLength = 0 Or .Text = "," Then
                .Text = 1
                .Select(0, 1)
            End If
            If .Text.IndexOf(",") < 0 And .TextLength = 2 And .Text.StartsWith("0") Then
                .Text = .Text.Substring(1)
                .Select(1, 0)
            End If
            If .Text.IndexOf(",") <> .Text.LastIndexOf(",") Then
                .Text = .Text.Substring(0, Len(.Text) - 1)
                .Select(.TextLength, 0)
            End If

            Dim x As Double = 0
            ' The button is disabled first, so text that fails to convert leaves it disabled.
            btnEkle.Enabled = False
            Try
                x = Convert.ToDouble(.Text)

                If x > 0 Then
                    btnEkle.Enabled = True
                End If
            Catch ex As Exception

            End Try
        End With
    End Sub

#End Region

#Region "PARTI"

    Private Sub txtParti_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtParti.GotFocus
        inputPanel1.Enabled = True
    End Sub

    ''' <summary>
    ''' Enter in the lot box resolves the lot, just as a lot suffix in a scan does.
    ''' </summary>
    Private Sub txtParti_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtParti.KeyDown
        If e.KeyCode = Keys.Enter Then
            Call StokPartiGetir()
        End If
    End Sub

    ''' <summary>
    ''' Resolves txtParti against the current stock; a known lot code takes the server's lot number,
    ''' and an unknown code is still accepted with lot 0; an empty entry or a Nothing result leaves
    ''' mstrPartiKodu empty, which Button_Ekle treats as unresolved.
    ''' </summary>
    Private Sub StokPartiGetir()

        mstrPartiKodu = ""
        mintLotNo = 0

        If txtParti.Text.Trim = "" Then
            txtParti.Tag = 0
            Cursor.Current = Cursors.Default
            MsgBox("Lütfen parti giriniz!", 48, "UYARI")
            txtParti.Focus()
            Exit Sub
        End If

        Dim values(1) As Object
        Dim param As String = "@STOKKODU|@PARTIKODU"
        values(0) = mstrStokKodu
        values(1) = txtParti.Text

        ' The lookup uses the stock code and lot code only, not the depot.
        Dim ds As DataSet = WebServisIslem(0, "sp_EB_StokPartiLotGetir", param, values)

        If ds IsNot Nothing Then
            If ds.Tables(0).Rows.Count > 0 Then
                mstrPartiKodu = txtParti.Text
                mintLotNo = ds.Tables(0).Rows(0)("LOT")
                txtParti.Tag = ds.Tables(0).Rows(0)("LOT")
            Else
                ' The lot code is accepted even when no matching row exists.
                mstrPartiKodu = txtParti.Text
                mintLotNo = 0
                txtParti.Tag = 0
            End If
            ' In automatic mode a resolved lot triggers the add immediately; see Button_Ekle for
            ' how that nested call ends.
            If mblnMiktarOtomatik = True Then
                Call Button_Ekle()
            Else
                txtMiktar.Focus()
            End If
        End If

    End Sub

#End Region

#Region "SADECE SAYI"

    ''' <summary>
    ''' The key is discarded when RestrictTxtDecimal returns True.
    ''' </summary>
    Private Sub txtMiktar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMiktar.KeyPress
        e.Handled = RestrictTxtDecimal(Asc(e.KeyChar))
    End Sub

#End Region


#Region "YAZDIR"

    Private Sub btnYazdir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call Button_Yazdir()
    End Sub

    ''' <summary>
    ''' Prints the current count through the rpt_RafSevkEvrak.rpt report on the current printer,
    ''' then records code 6 for success or 7 for failure through EvrakHareketleri.
    ''' </summary>
    Private Sub Button_Yazdir()
        Try
            Cursor.Current = Cursors.WaitCursor

            Call KullaniciParametreAl()

            Dim str As String = ""
            Dim values(2) As Object
            ' The names in str and the entries of values are paired by position, three of each.
            str &= "@EVRAKNO" : values(0) = CInt(lblTxtEvrakNo.Text)
            str &= "|KULLANICI" : values(1) = pstrUserName
            str &= "|FIRMAADI" : values(2) = pstrFirma

            Dim TBtype As String = "rpt_RafSevkEvrak.rpt"

            ' An exception is recorded with the same code 7 as a False return from RaporCrystal_2.
            If RaporCrystal_2(TBtype, str, pstrParamCurrentPrinter, 2, values) = False Then
                Call EvrakHareketleri(8, 7, lblTxtEvrakNo.Text, lblTxtEvrakNo.Text, lblTxtEvrakSeri.Text, "")
                Cursor.Current = Cursors.Default
                Exit Sub
            Else
                Call EvrakHareketleri(8, 6, lblTxtEvrakNo.Text, lblTxtEvrakNo.Text, lblTxtEvrakSeri.Text, "")
                Cursor.Current = Cursors.Default
                MsgBox("Yazıcıya gönderildi.", 64, "BİLGİ")
            End If
        Catch ex As Exception
            Call EvrakHareketleri(8, 7, lblTxtEvrakNo.Text, lblTxtEvrakNo.Text, lblTxtEvrakSeri.Text, "")
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:Yazdır " & vbCrLf & "Mesaj:" & ex.Message, 16, "HATA")
        End Try
    End Sub

#End Region

#Region "DEPO ENTER"

    ''' <summary>
    ''' Enter moves from the depot to the shelf, following the header order.
    ''' </summary>
    Private Sub cmbKaynakDepo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles cmbKaynakDepo.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtRaf.Focus()
        End If
    End Sub

#End Region

#Region "KEY FONKSIYONLARI"

    ''' <summary>
    ''' Enter adds the line; Escape toggles the on-screen keyboard.
    ''' </summary>
    Private Sub txtMiktar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMiktar.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Call Button_Ekle()
            Case Keys.Escape
                inputPanel1.Enabled = Not inputPanel1.Enabled
        End Select
    End Sub

    Private Sub txtMiktar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.LostFocus
        inputPanel1.Enabled = False
    End Sub
#End Region

#Region "SIL"

    ''' <summary>
    ''' Deleting requires a document number, a document date not earlier than the configured limit,
    ''' and user confirmation.
    ''' </summary>
    Private Sub Button_EvrakSil()
        If lblTxtEvrakNo.Text.Trim = "" Then
            Exit Sub
        End If

        ' Parameters are reloaded so the date limit checked next is current.
        Call GenelParametreler()

        If dtpTarih.Value.Date < pdGnParTarihLimit Then
            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", 48, "UYARI")
            Exit Sub
        End If

        If MsgBox("Evrağı silmek istediğinize emin misiniz?", _
        36, "EVRAK SİL") = vbYes Then
            Call EvrakSil()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Moving the current cell highlights the whole row.
    ''' </summary>
    Private Sub grdListe_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.CurrentCellChanged
        grdListe.Select(grdListe.CurrentCell.RowNumber)
    End Sub

    Private Sub btnEvrakSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call Button_EvrakSil()
    End Sub

    ''' <summary>
    ''' Enter on the unit choice adds the line with the selected unit.
    ''' </summary>
    Private Sub cmbBirim_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbBirim.KeyDown
        If e.KeyCode = Keys.Enter Then
            Call Button_Ekle()
        End If
    End Sub

#Region "DEPO RAF"

    Private Function DepodaRafTakibiVar() As Boolean
        Try

            Dim ds As DataSet = WebServisIslem( _
            0, "sp_EB_DepoRafSec", "@DEPO|@RAFKODU", cmbKaynakDepo.SelectedValue, "")

            If ds IsNot Nothing Then
                Return (ds.Tables(0).Rows.Count > 0)
            Else
                Return False
            End If
        Catch ex As Exception
            MsgBox("Hata! Blok:RafTakibiVar" & vbCrLf & "Mesaj:" & ex.Message, 16, "HATA")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Checks that txtRaf names a shelf defined for the selected depot; an unknown shelf or a
    ''' Nothing result clears the box and returns focus to it.
    ''' </summary>
    Private Function RafGetir() As Boolean
        Dim ds As DataSet = WebServisIslem( _
        0, "sp_EB_DepoRafSec", "@DEPO|@RAFKODU", cmbKaynakDepo.SelectedValue, txtRaf.Text)

        If ds IsNot Nothing Then
            If ds.Tables(0).Rows.Count > 0 Then
                Return True
            Else
                MsgBox("Raf sistemde tanımlı değil!", 48, "UYARI")
                txtRaf.Text = ""
                txtRaf.Focus()
            End If
        Else
            txtRaf.Text = ""
            txtRaf.Focus()
        End If
        Return False
    End Function

#End Region

#Region "Parti"

    Private Sub txtParti_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtParti.LostFocus
        inputPanel1.Enabled = False
    End Sub

    Private Sub btnParti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnParti.Click
        Call Button_Parti()
    End Sub

    ''' <summary>
    ''' Opens the lot list for the current stock, depot and date; a chosen lot fills txtParti and
    ''' its Tag but not mstrPartiKodu, so Button_Ekle resolves it again on the next add.
    ''' </summary>
    Private Sub Button_Parti()
        Cursor.Current = Cursors.WaitCursor
        txtParti.Focus()

        Using frm As frm_PartiListe = New frm_PartiListe()
            frm.pstrStok = mstrStokKodu
            frm.pintDepo = cmbKaynakDepo.SelectedValue
            frm.pblnSayimIcin = False
            frm.pdTarih = dtpTarih.Value.Date
            frm.Owner = Me

            ' A cancelled dialog leaves the lot box unchanged.
            If frm.ShowDialog() = DialogResult.OK Then
                txtParti.Text = frm.pstrParti
                txtParti.Tag = frm.pintLot
                txtRaf.Focus()
            End If
        End Using

        Cursor.Current = Cursors.Default
    End Sub

#End Region

#Region "OTO"

    Private Sub chkMiktar_Keydown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles chkMiktar.KeyDown
        If e.KeyCode = Keys.Enter Then
            chkMiktar.Checked = Not chkMiktar.Checked
        End If
    End Sub

    ''' <summary>
    ''' Switching modes resets the quantity to "1", the value automatic mode posts for each scan,
    ''' and the lot panel is enabled only when the current stock is lot-tracked.
    ''' </summary>
    Private Sub chkMiktar_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles chkMiktar.CheckedChanged
        mblnMiktarOtomatik = Me.chkMiktar.Checked
        Me.pnlMiktar.Visible = Not mblnMiktarOtomatik
        Me.pnlPartiLot.Enabled = mblnStokPartiLotTakip
        Me.txtMiktar.Text = "1"
        Me.txtBarkod.Focus()
    End Sub

#End Region

#Region "Raf"

    Private Sub btnRaf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRaf.Click
        Call Button_Raf()
    End Sub

    ''' <summary>
    ''' Opens the shelf list filtered by depot, stock and lot text; only a confirmed choice replaces
    ''' txtRaf.
    ''' </summary>
    Private Sub Button_Raf()
        Cursor.Current = Cursors.WaitCursor
        txtRaf.Focus()

        Using frm As frm_RafListe = New frm_RafListe()
            frm.pintDepo = cmbKaynakDepo.SelectedValue
            frm.pstrStok = mstrStokKodu
            frm.pstrParti = txtParti.Text.Trim
            frm.Owner = Me

            If frm.ShowDialog() = DialogResult.OK Then
                txtRaf.Text = frm.pstrRaf
            End If
        End Using

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' A valid shelf moves to tab 1, whose handler runs the full header check before scanning is
    ''' allowed.
    ''' </summary>
    Private Sub txtRafKodu_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRaf.KeyDown
        If e.KeyCode = Keys.Enter Then
            If RafGetir() Then
                Me.TabControl1.SelectedIndex = 1
                Me.txtBarkod.Focus()
            End If
        End If
    End Sub

#End Region

End Class
End Namespace
