' Runs one form where the user picks a customer, loads either open order lines or a stored
' document into a grid, enters a received quantity for each line, and then saves, prints or
' deletes the document. Lookups go through WebServisIslem, which hands back a DataSet or Nothing;
' saving and deleting go through SiparisIrsaliyeKaydet and SiparisIrsaliyeSil, whose result string
' starts with "Hata" on failure. The working table dsListe is bound to grdListe: Button_SatirSec
' copies the chosen line into the quantity panel and keeps its row in the field dr, and
' Button_Tamam writes the converted quantity back into that row. Saving turns dsListe into one
' stock row per line with a positive quantity (dsStokHar) plus one order row per line (dsSip);
' deleting sends one identifying row (dsStokHarSil) together with the order rows. The flags
' blnYeniKayit, blnSiparisten and blnFaturalasmis, reset by Temizle, decide which checks run and
' which controls stay enabled.
Namespace TORTALIX
Public Class frm_SiparisKabul2

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' Working table named "IRSALIYE" and bound to the grid. SiparistenEvrakGetir and
    ''' IrsaliyedenEvrakGetir replace it with the service result, so columns read later (BIRIM
    ''' FIYAT, VERGI, FATURA NO, SERI and others) come from the service, not from
    ''' DatasetTabloHazirla.
    ''' </summary>
    Private dsListe As DataSet
    ''' <summary>
    ''' Rebuilt on every save by StokHarHazirlik, with one row for each list line whose MIKTAR is
    ''' above zero.
    ''' </summary>
    Private dsStokHar As DataSet
    ''' <summary>
    ''' Holds a single row that names the document to delete, built by StokHarSilHazirlik.
    ''' </summary>
    Private dsStokHarSil As DataSet
    ''' <summary>
    ''' One row per list line: the line's REC NO and the met quantity to send with a save or a
    ''' delete.
    ''' </summary>
    Private dsSip As DataSet
    ''' <summary>
    ''' Only reset by Temizle; StokHarHazirlik declares a local of the same name for its own
    ''' counting.
    ''' </summary>
    Private intSatirNo As Integer = -1
    Private intEvrakSiraNo As Integer = 0
    Private intBirimPntr As Integer = 0
    ''' <summary>
    ''' Set from frm_SiparisListe.phtEvrak. Each value is a "series|number" string that
    ''' SiparistenEvrakGetir splits on the pipe.
    ''' </summary>
    Private htSiparisEvrak As Hashtable
    ''' <summary>
    ''' Set to True only in IrsaliyedenEvrakGetir, when the loaded document has a FATURA NO above
    ''' zero; Temizle clears it.
    ''' </summary>
    Private blnFaturalasmis As Boolean = False
    ''' <summary>
    ''' True when the list came from orders. After a successful save it decides between locking the
    ''' number fields and reloading the stored document.
    ''' </summary>
    Private blnSiparisten As Boolean = True
    ''' <summary>
    ''' True until a save succeeds or a stored document is loaded. KayitVarKontrol treats a matching
    ''' number as a duplicate only while this is True, and CariKontrol skips its lookup once it is
    ''' False.
    ''' </summary>
    Private blnYeniKayit As Boolean = True
    ''' <summary>
    ''' The list row being edited. It is set by Button_SatirSec and written by Button_Tamam, and it
    ''' stays Nothing until a line has been chosen.
    ''' </summary>
    Private dr As DataRow

    Private Sub frm_SiparisKabul_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' F3 closes the form.
        If e.KeyCode = Keys.F3 Then Me.Close()
    End Sub

    ''' <summary>
    ''' Temizle selects the first entry of the currency, depot and payment combos, so those combos
    ''' are filled before it runs.
    ''' </summary>
    Private Sub frm_SiparisKabul_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GridKolonHazirla()
        KullaniciParametreAl()

        ' If any currency lookup returns Nothing the form closes at once, and the depot and
        ' payment lookups are not made.
        If ComboDovizDoldur() = False Then
            Me.Close()
            Exit Sub
        End If

        ComboDepoDoldur()
        ComboOdemePlaniDoldur()
        DatasetTabloHazirla()
        Temizle()
        txtCariKodu.Focus()
    End Sub

    ''' <summary>
    ''' Builds an empty nine-column IRSALIYE table and binds its default view to the grid with
    ''' deletes turned off. The name must stay "IRSALIYE" because grdTableStyle maps to that name.
    ''' </summary>
    Private Sub DatasetTabloHazirla()
        Try
            dsListe = New DataSet

            dsListe.Tables.Add("IRSALIYE")
            With dsListe.Tables("IRSALIYE")
                .Columns.Add("REC NO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("SATIR NO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("STOK KODU", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("STOK ADI", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("SIPARIS MIKTAR", System.Type.GetType("System.Double")).DefaultValue = 0.0
                .Columns.Add("KARSILANAN MIKTAR", System.Type.GetType("System.Double")).DefaultValue = 0.0
                .Columns.Add("MIKTAR", System.Type.GetType("System.Double")).DefaultValue = 0.0
                .Columns.Add("PARTI", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("LOT", System.Type.GetType("System.Int32")).DefaultValue = 0
            End With

            ' A new view is bound after each rebuild, because the grid keeps pointing at whatever
            ' view it was given last.
            Dim dvListeView As DataView
            dvListeView = dsListe.Tables(0).DefaultView
            dvListeView.AllowDelete = False
            grdListe.DataSource = dvListeView
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirla" & vbCrLf & _
                       "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    Private Sub DatasetTabloHazirlaStokHar()
        Try
            dsStokHar = New DataSet

            dsStokHar.Tables.Add("STOKHAR")
            With dsStokHar.Tables("STOKHAR")
                .Columns.Add("@FIRMANO", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@SERI", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@EVRAKNO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@TIP", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@CINS", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@NORMALIADE", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@EVRAKTIP", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@HARTARIH", System.Type.GetType("System.DateTime"))
                .Columns.Add("@BELGENO", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@BELGETARIHI", System.Type.GetType("System.DateTime"))
                .Columns.Add("@KAYNAKDEPO", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@HEDEFDEPO", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@ISEMRIKOD", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@SATIRNO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@STOKKODU", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@PARTI", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@LOT", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@MIKTAR", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@TUTAR", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@USERNO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@ACIKLAMA", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@CARICINS", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@CARIKODU", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@DVZCINSI", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@SIPRECNO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@FATRECNO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@ODEME", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@VERGI", System.Type.GetType("System.Double")).DefaultValue = 0
            End With
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlaStokHar" & vbCrLf & _
                       "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    ''' <summary>
    ''' Two columns only: the REC NO of an order line and the met quantity sent for it.
    ''' SipTeslimHazirlik fills it and needs it to exist first.
    ''' </summary>
    Private Sub DatasetTabloHazirlaSipTeslim()
        Try
            dsSip = New DataSet

            dsSip.Tables.Add("SIPARIS")
            With dsSip.Tables("SIPARIS")
                .Columns.Add("@RECNO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@MIKTAR", System.Type.GetType("System.Double")).DefaultValue = 0.0
            End With
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirla" & vbCrLf & _
                       "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    ''' <summary>
    ''' Carries only the seven columns that identify a document; no line data is sent for a delete.
    ''' </summary>
    Private Sub DatasetTabloHazirlaStokHarSil()
        Try
            dsStokHarSil = New DataSet

            dsStokHarSil.Tables.Add("STOKHAR")
            With dsStokHarSil.Tables("STOKHAR")
                .Columns.Add("@FIRMANO", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@SERI", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@EVRAKNO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@TIP", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@CINS", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@NORMALIADE", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@EVRAKTIP", System.Type.GetType("System.Byte")).DefaultValue = 0
            End With
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlaStokHarSil" & vbCrLf & _
                       "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    ''' <summary>
    ''' Defines six read-only columns in a fixed order: STOK KODU, STOK ADI, SIPARIS MIKTAR, MIKTAR,
    ''' PARTI, LOT. Button_SatirSec reads cells by position (0, 3 and 4), so reordering these
    ''' columns changes what it copies.
    ''' </summary>
    Private Sub GridKolonHazirla()
        Try
            Dim clrAlternate As Color = pclrAlternate
            grdTableStyle.GridColumnStyles.Clear()


            Dim column01 As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With column01
                .Owner = grdListe
                .HeaderText = "Kodu"
                .MappingName = "STOK KODU"
                ' Widths are percentages of the grid width; a 240-pixel grid gives 72 pixels here
                ' and 48 for the name column. The four visible columns use 96 percent of the
                ' width.
                .Width = (grdListe.Width * 30) / 100
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(column01)

            Dim column05 As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With column05
                .Owner = grdListe
                .HeaderText = "Adı"
                .MappingName = "STOK ADI"
                .Width = (grdListe.Width * 20) / 100
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(column05)

            Dim column02 As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With column02
                .Owner = grdListe
                .HeaderText = "Miktar"
                .MappingName = "SIPARIS MIKTAR"
                .Format = "#,##0.00"
                .Width = (grdListe.Width * 23) / 100
                .Alignment = HorizontalAlignment.Right
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(column02)

            Dim column03 As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With column03
                .Owner = grdListe
                .HeaderText = "Karşılanan"
                .MappingName = "MIKTAR"
                .Format = "#,##0.00"
                .Width = (grdListe.Width * 23) / 100
                .Alignment = HorizontalAlignment.Right
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(column03)

            Dim column06 As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With column06
                .Owner = grdListe
                .HeaderText = "Parti"
                .MappingName = "PARTI"
                ' Zero width hides PARTI in the grid while keeping it bound, so Button_SatirSec
                ' can still read it as cell 4.
                .Width = 0
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(column06)

            Dim column04 As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With column04
                .Owner = grdListe
                .HeaderText = "Lot"
                .MappingName = "LOT"
                .Width = 0
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(column04)

            ' Ties this style to the table name. Tables loaded from the service are renamed to
            ' IRSALIYE so the style keeps applying.
            grdTableStyle.MappingName = "IRSALIYE"

        Catch ex As Exception
            MsgBox("Hata! Blok:GridKolonHazirla" & vbCrLf & _
                   "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    ''' <summary>
    ''' Binds the depot list from sp_EB_DepoSecNodan, with DEPO ADI shown and DEPO NO as the value.
    ''' Clearing the data source first means a Nothing result leaves the combo empty. SelectedIndex
    ''' -1 leaves no depot chosen until Temizle picks the first one.
    ''' </summary>
    Private Sub ComboDepoDoldur()
        Dim ds As DataSet
        Dim pstrProcName As String = "@DEPOLAR"
        Dim pObjParam(0) As Object
        pObjParam(0) = ""

        Me.cmbDepo.DataSource = Nothing
        Try
            ds = WebServisIslem(0, "sp_EB_DepoSecNodan", pstrProcName, pObjParam)
            If IsNothing(ds) = False Then
                Me.cmbDepo.DataSource = ds.Tables(0)
                Me.cmbDepo.DisplayMember = "DEPO ADI"
                Me.cmbDepo.ValueMember = "DEPO NO"
                Me.cmbDepo.SelectedIndex = -1
            End If
        Catch ex As Exception
            MsgBox("Hata! Blok:ComboDepoDoldur" & vbCrLf & _
                   "Mesaj:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Calls sp_EB_DovizGetir once for each number from 0 to 20 (21 calls) and adds "Sembol Adi"
    ''' for every number that returns a row. Returns False on the first Nothing result, keeping
    ''' whatever was already added.
    ''' </summary>
    Private Function ComboDovizDoldur() As Boolean
        Dim ds As DataSet
        Dim pstrProcName As String = "@DNO"
        Dim pObjParam(0) As Object
        Dim i As Integer = 0

        ' Other code uses cmbDoviz.SelectedIndex as the currency number (@DVZCINSI on save, DOVIZ
        ' on load). The two agree only while every number below the chosen one returned a row.
        For i = 0 To 20
            pObjParam(0) = i
            ds = WebServisIslem(0, "sp_EB_DovizGetir", pstrProcName, pObjParam)
            If IsNothing(ds) = False Then
                If ds.Tables(0).Rows.Count > 0 Then
                    Me.cmbDoviz.Items.Add(ds.Tables(0).Rows(0).Item("Sembol") & " " & ds.Tables(0).Rows(0).Item("Adi"))
                End If
            Else
                Me.cmbDoviz.DataSource = Nothing
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Binds the payment list from sp_EB_OdemePlaniSec after inserting two fixed rows at positions
    ''' 0 and 1. Code elsewhere depends on these positions: index 0 stands for a stored plan of 0,
    ''' index 1 for a negative day count taken from txtOdemeGun, and any later index for its NO
    ''' value.
    ''' </summary>
    Private Sub ComboOdemePlaniDoldur()
        Dim row As DataRow
        Dim ds As DataSet
        Dim pstrProcName As String = "@KOD"
        Dim pObjParam(0) As Object
        pObjParam(0) = ""
        Me.cmbOdeme.Items.Clear()

        ds = WebServisIslem(0, "sp_EB_OdemePlaniSec", pstrProcName, pObjParam)
        ' On a Nothing result the combo is left with no items.
        If IsNothing(ds) Then Exit Sub
        row = ds.Tables(0).NewRow
        ' The fixed rows are written by column position, so they appear under NO and ADI only when
        ' the service returns those as columns 0 and 2.
        row(0) = -1
        row(1) = ""
        row(2) = "PEŞİN"
        ds.Tables(0).Rows.InsertAt(row, 0)

        row = ds.Tables(0).NewRow
        row(0) = 0
        row(1) = ""
        row(2) = "GÜN"
        ds.Tables(0).Rows.InsertAt(row, 1)

        Me.cmbOdeme.DataSource = ds.Tables(0)
        Me.cmbOdeme.DisplayMember = "ADI"
        Me.cmbOdeme.ValueMember = "NO"
        Me.cmbOdeme.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Resets the form for a new entry. It does nothing when VersiyonKontrol fails or pblnGuncelle
    ''' is True, and it closes the form when ServerTarihi gives back the default DateTime.
    ''' </summary>
    Private Sub Temizle()
        If VersiyonKontrol() = False Then Exit Sub

        If pblnGuncelle = True Then
            Exit Sub
        End If

        blnFaturalasmis = False
        blnSiparisten = True
        blnYeniKayit = True

        btnSiparis.Enabled = False
        btnIrsaliye.Enabled = False
        dtpTarih.Enabled = True
        Dim dtTempDate As DateTime = ServerTarihi()
        ' Comparing with Nothing tests for DateTime's default value. A good server date has its
        ' time part removed before it is shown.
        If dtTempDate = Nothing Then
            Me.Close()
            Exit Sub
        Else
            dtTempDate = dtTempDate.Date
        End If
        intSatirNo = -1
        intEvrakSiraNo = 0
        txtEvrakSeri.Text = ""
        txtEvrakNo.Text = ""
        dtpTarih.Value = dtTempDate
        txtCariKodu.Text = ""
        txtCariAdi.Text = ""
        txtBarkod.Text = ""
        If cmbDoviz.Items.Count > 0 Then
            cmbDoviz.SelectedIndex = 0
        Else
            cmbDoviz.SelectedIndex = -1
        End If
        If cmbDepo.Items.Count > 0 Then
            cmbDepo.SelectedIndex = 0
        Else
            cmbDepo.SelectedIndex = -1
        End If
        txtOdemeGun.Text = ""
        txtOdemeGun.Visible = False
        If cmbOdeme.Items.Count > 0 Then
            cmbOdeme.SelectedIndex = 0
        Else
            cmbOdeme.SelectedIndex = -1
        End If
        TabControl1.SelectedIndex = 0

        ' Only the rows are cleared, so the grid stays bound to the same table and view.
        If IsNothing(dsListe) = False Then
            dsListe.Tables(0).Rows.Clear()
        End If

        pnlCari.Enabled = True
        pnlSiparis.Visible = True
        txtEvrakNo.Enabled = True
        txtEvrakSeri.Enabled = True

        pnlEvrakNo.Visible = False
        pnlListeyeEkle.Enabled = False
        btnEvrakSil.Enabled = False
        btnYazdir.Enabled = False
        btnSec.Enabled = False
        btnSakla.Enabled = False
        pnlMiktar.Visible = True

        MiktarTemizle()
        txtCariKodu.Focus()
    End Sub

    ''' <summary>
    ''' Index -1 fails, and index 1 fails while the day count is empty; every other index passes. A
    ''' non-numeric day count is not checked here; CInt in StokHarHazirlik throws on it and that
    ''' method's handler reports the error.
    ''' </summary>
    Private Function OdemePlaniKontrol() As Boolean
        Select Case cmbOdeme.SelectedIndex
            Case -1
                MsgBox("Ödeme planı giriniz.", MsgBoxStyle.Exclamation, "UYARI")
                TabControl1.SelectedIndex = 0
                cmbOdeme.Focus()
                Return False
            Case 1
                If txtOdemeGun.Text = "" Then
                    MsgBox("Ödeme günü giriniz.", MsgBoxStyle.Exclamation, "UYARI")
                    TabControl1.SelectedIndex = 0
                    txtOdemeGun.Focus()
                    Return False
                End If
        End Select
        Return True
    End Function

    Private Sub SiparistenEvrakGetir()
        ' Resetting to an empty table makes the first loop pass take the replace branch.
        DatasetTabloHazirla()

        Dim dsTemp As New DataSet
        Dim dvListeView As DataView
        Dim strSeri As String = ""
        Dim intNo As Integer = 0
        Dim pstrProcNames As String = ""
        Dim pObjParam(3) As Object
        pstrProcNames &= "@SERI|@NO|@TIP|@CINS"
        pObjParam(2) = 1
        pObjParam(3) = 0

        ' Hashtable enumeration order is not defined, so the order of lines follows the table's
        ' internal order, not the order in which the orders were picked.
        Dim enm As IDictionaryEnumerator = htSiparisEvrak.GetEnumerator
        Dim entry As DictionaryEntry
        While enm.MoveNext()
            entry = enm.Current
            ' A value such as "A|15" gives series "A" and number 15. The number is converted
            ' implicitly, so a non-numeric part throws, and nothing here catches it.
            strSeri = entry.Value.ToString.Split("|"c).GetValue(0)
            intNo = entry.Value.ToString.Split("|"c).GetValue(1)
            pObjParam(0) = strSeri
            pObjParam(1) = intNo
            ' If the first order comes back with no rows, the next one again takes this branch and
            ' replaces the table.
            If dsListe.Tables(0).Rows.Count = 0 Then
                dsListe = WebServisIslem(0, "sp_EB_SiparisSec_3", pstrProcNames, pObjParam)
                If IsNothing(dsListe) = False Then
                    ' Renaming before the merge lets Merge match the tables by name and keeps the
                    ' grid style mapping.
                    dsListe.Tables(0).TableName = "IRSALIYE"
                Else
                    Windows.Forms.Cursor.Current = Cursors.Default
                    MsgBox("Hata! Blok:EvrakGetir" & vbCrLf & _
                           "Mesaj:Sorgu hatası", _
                           MsgBoxStyle.Information, "BİLGİ")
                    ' Any failed query discards everything loaded so far and resets the form.
                    Temizle()
                    Exit Sub
                End If
            Else
                dsTemp = WebServisIslem(0, "sp_EB_SiparisSec_3", pstrProcNames, pObjParam)
                If IsNothing(dsTemp) = False Then
                    dsTemp.Tables(0).TableName = "IRSALIYE"
                    ' No primary key is set on this table, so Merge adds the incoming rows instead
                    ' of matching them against existing ones.
                    dsListe.Merge(dsTemp)
                Else
                    Windows.Forms.Cursor.Current = Cursors.Default
                    MsgBox("Hata! Blok:EvrakGetir" & vbCrLf & _
                           "Mesaj:Sorgu hatası", _
                           MsgBoxStyle.Information, "BİLGİ")
                    Temizle()
                    Exit Sub
                End If
            End If
        End While

        dvListeView = dsListe.Tables(0).DefaultView
        dvListeView.AllowDelete = False
        grdListe.DataSource = dvListeView
        ' An empty hashtable reaches this point with the empty table from DatasetTabloHazirla.
        blnSiparisten = True
        blnYeniKayit = True

        pnlListeyeEkle.Enabled = True
        btnSakla.Enabled = True
        pnlCari.Enabled = False
        pnlSiparis.Visible = False
        pnlEvrakNo.Visible = True
        pnlEvrakNo.Enabled = True
        txtEvrakNo.Enabled = True
        txtEvrakSeri.Enabled = True
        txtBarkod.Text = ""

        TabControl1.SelectedIndex = 1
        If grdListe.CurrentRowIndex >= 0 Then
            grdListe.Focus()
            grdListe.Select(grdListe.CurrentRowIndex)
            btnSec.Enabled = True
        End If
    End Sub

    Private Sub btnSiparis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSiparis.Click
        Button_SiparisCagir()
    End Sub

    Private Sub Button_SiparisCagir()
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Using frmListe As New frm_SiparisListe
            With frmListe
                .pstrEvrakSeri = ""
                .pstrCari = txtCariKodu.Text.Trim
                .pintCins = 0
                .pintTip = 1
                .pstrBarkod = txtBarkod.Text.Trim
                .Owner = Me
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    htSiparisEvrak = .phtEvrak
                    SiparistenEvrakGetir()
                End If
            End With
        End Using
        txtBarkod.Text = ""
        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnSec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSec.Click
        Button_SatirSec()
    End Sub

    ''' <summary>
    ''' Copies the current grid line into the quantity panel and keeps its DataRow in dr for
    ''' Button_Tamam. A grid with no current row makes the view lookup throw, and the catch reports
    ''' it.
    ''' </summary>
    Private Sub Button_SatirSec()
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Try

            pnlMiktar.Enabled = True
            Dim intRow As Integer = grdListe.CurrentRowIndex
            ' Goes through the DefaultView, so dr is the right row even when the view is sorted,
            ' as it is by STOK KODU after IrsaliyedenEvrakGetir.
            dr = dsListe.Tables(0).DefaultView(intRow).Row
            ' The stock code is set before the quantity, so the TextChanged handler of txtMiktar
            ' sees a stock code and enables btnTamam. The quantity box is given the line's current
            ' MIKTAR, not the ordered amount.
            txtStokKodu.Text = grdListe(intRow, 0)
            txtMiktar.Text = grdListe(intRow, 3)
            txtParti.Text = grdListe(intRow, 4)
            StokBirimGetir(txtStokKodu.Text.Trim)
            txtMiktar.Focus()
        Catch ex As Exception
            Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox("Hata!Blok:SatırSeç" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Exclamation, "UYARI")
        End Try
        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Private Sub grdListe_CurrentCellChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdListe.CurrentCellChanged
        ' Highlights the whole row of the new current cell and allows that row to be chosen.
        grdListe.Select(grdListe.CurrentCell.RowNumber)
        btnSec.Enabled = True
    End Sub

    Private Sub btnTamam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTamam.Click
        Button_Tamam()
    End Sub

    ''' <summary>
    ''' Validates the typed quantity, converts it to the base unit, and writes it and the batch text
    ''' into dr. The grid then returns to the edited row. Any exception, including dr or the
    ''' quantity text being unusable, is reported and the panel is cleared.
    ''' </summary>
    Private Sub Button_Tamam()
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Try
            Dim strStokKodu As String = txtStokKodu.Text
            Dim dblMiktar As Double = System.Convert.ToDouble(txtMiktar.Text)
            ' A quantity of 0 skips the conversion and is written as 0, which StokHarHazirlik then
            ' leaves out of the stock rows.
            If dblMiktar > 0 Then
                ' The unit is passed as a 1-based position (first unit = 1). FormatNumber rounds
                ' the result to two decimals, for example 2.456 becomes 2.46. That position
                ' matches BIRIM1 to BIRIM4 only while no earlier unit was blank, because
                ' StokBirimGetir skips blank units.
                dblMiktar = FormatNumber(MiktarHesapla2(strStokKodu, cmbBirim.SelectedIndex + 1, dblMiktar, 1), 2)
                If dblMiktar = 0 Then
                    MsgBox("Miktar sıfır hesaplandı." & vbCrLf & _
                           "Tekrar deneyiniz!", MsgBoxStyle.Exclamation, "UYARI")
                    MiktarTemizle()
                    Exit Sub
                End If
            End If

            If IsNothing(dsListe) = False Then
                Dim dblEvrakMiktar As Double
                dblEvrakMiktar = dr("SIPARIS MIKTAR")
                ' The limit is SIPARIS MIKTAR scaled by pdblParamSipKabul; with 10 ordered and a
                ' factor of 1.1, anything up to 11 is accepted. KARSILANAN MIKTAR plays no part in
                ' this limit.
                If dblEvrakMiktar * pdblParamSipKabul >= dblMiktar Then
                    dr("MIKTAR") = dblMiktar
                    dr("PARTI") = txtParti.Text
                Else
                    MsgBox("Girilen miktar sipariş miktarından büyük olamaz!", _
                            MsgBoxStyle.Exclamation, "UYARI")
                End If
                ' The panel is cleared whether the quantity was accepted or refused.
                MiktarTemizle()
                ' The edited row is found again in the grid's view so the grid can return to it.
                Dim intIndex As Integer = GorunumSatirBul(dsListe.Tables(0).DefaultView, dr)
                grdListe.Focus()
                If grdListe.CurrentRowIndex > -1 Then
                    grdListe.UnSelect(grdListe.CurrentRowIndex)
                    grdListe.Select(intIndex)
                    grdListe.CurrentRowIndex = intIndex
                End If
                Windows.Forms.Cursor.Current = Cursors.Default
            Else
                TabControl1.SelectedIndex = 1
            End If
        Catch ex As Exception
            Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:BarkodlaListeyiKıyasla" & vbCrLf & _
                    "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            MiktarTemizle()
        End Try
    End Sub

    ''' <summary>
    ''' Fills cmbBirim from the first row of sp_EB_StokBirimleri, columns BIRIM1 to BIRIM4, skipping
    ''' blank ones, and selects the first unit. A DBNull in one of those columns fails the String
    ''' assignment, and the exception goes to the caller's handler.
    ''' </summary>
    Private Sub StokBirimGetir(ByVal strStokKodu As String)
        cmbBirim.Items.Clear()

        Dim ds As DataSet
        Dim pstrProcName As String = "@STOKKODU"
        Dim pObjParam(0) As Object
        pObjParam(0) = strStokKodu

        ds = WebServisIslem(0, "sp_EB_StokBirimleri", pstrProcName, pObjParam)
        If IsNothing(ds) = False Then
            If ds.Tables(0).Rows.Count > 0 Then
                Dim row As DataRow = ds.Tables(0).Rows.Item(0)
                Dim intCounter As Integer
                Dim strBirim As String
                For intCounter = 1 To 4
                    strBirim = row("BIRIM" & intCounter.ToString)
                    If strBirim <> "" Then cmbBirim.Items.Add(strBirim)
                Next
                row = Nothing
                If cmbBirim.Items.Count > 0 Then cmbBirim.SelectedIndex = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resets the quantity panel to its idle state: the stock code is cleared before the quantity
    ''' is set to "1", so the TextChanged handler stops before enabling btnTamam.
    ''' </summary>
    Private Sub MiktarTemizle()
        Me.txtStokKodu.Text = ""
        Me.txtParti.Text = ""
        Me.txtMiktar.Text = "1"
        cmbBirim.Items.Clear()
        pnlMiktar.Enabled = False
    End Sub

    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Me.Close()
    End Sub

    Private Sub btnYeni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYeni.Click
        Temizle()
        txtCariKodu.Focus()
    End Sub

    Private Sub txtMiktar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMiktar.KeyPress
        ' Returning True from RestrictTxtDecimal marks the key as handled, which drops the
        ' character.
        e.Handled = RestrictTxtDecimal(Asc(e.KeyChar))
    End Sub

    Private Sub txtMiktar_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.GotFocus
        ' Selecting all the text lets the next keystroke replace the whole quantity.
        txtMiktar.Select(0, txtMiktar.TextLength)
        inputPanel1.Enabled = True
    End Sub

    ''' <summary>
    ''' Keeps the quantity text in shape: an empty box or a lone comma becomes "1", "05" becomes
    ''' "5", and a second comma is removed from the end, so "1,2," becomes "1,2". Each change of
    ''' Text raises this event again, and the rules settle on a stable value. btnTamam is enabled
    ''' once the text converts and a stock code is present; it is never disabled here.
    ''' </summary>
    Private Sub txtMiktar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.TextChanged
        With txtMiktar
            If .TextLength = 0 Or .Text = "," Then
                .Text = "1"
                .Select(0, 1)
            End If
            If (.Text.IndexOf(",") < 0 And .TextLength = 2 And .Text.StartsWith("0")) Then
                .Text = .Text.Substring(1)
                .Select(1, 0)
            End If
            If .Text.IndexOf(",") <> .Text.LastIndexOf(",") Then
                ' Cutting the last character assumes the extra comma was the one just typed at the
                ' end.
                .Text = .Text.Substring(0, Len(.Text) - 1)
                .Select(.TextLength, 0)
            End If
            Dim dblMiktar As Double = 0
            If txtStokKodu.Text.Trim = "" Then Exit Sub
            Try
                dblMiktar = System.Convert.ToDouble(.Text)
                btnTamam.Enabled = True
            Catch sysex As System.Exception
            End Try
        End With
    End Sub

    Private Sub txtMiktar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.LostFocus
        inputPanel1.Enabled = False
    End Sub

    Private Sub txtMiktar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMiktar.KeyDown
        Select Case e.KeyCode
            ' Enter confirms the quantity just as btnTamam does, and Escape switches inputPanel1
            ' on or off.
            Case 13
                Button_Tamam()
            Case 27
                inputPanel1.Enabled = Not inputPanel1.Enabled
        End Select
    End Sub

    ''' <summary>
    ''' Disables the order and document buttons while the customer code is being edited; Button_Cari
    ''' or CariKontrol enables them again once a code is confirmed.
    ''' </summary>
    Private Sub txtCariKodu_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCariKodu.GotFocus
        inputPanel1.Enabled = True
        btnSiparis.Enabled = False
        btnIrsaliye.Enabled = False
    End Sub

    Private Sub txtCariKodu_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCariKodu.KeyDown
        Select Case e.KeyCode
            ' F2 opens the customer list. Enter moves focus to txtCariAdi, whose GotFocus handler
            ' runs CariKontrol, so Enter also looks up the typed code.
            Case 113
                Button_Cari()
            Case 13
                txtCariAdi.Focus()
            Case 27
                inputPanel1.Enabled = False
        End Select
    End Sub

    Private Sub Button_Cari()
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Using frmListe As New frm_CariListe
            With frmListe
                .pstrKodu = txtCariKodu.Text.Trim
                .pstrUnvani = ""
                .pintTip = -1
                .Owner = Me
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    txtCariKodu.Text = .pstrKodu
                    txtCariAdi.Text = .pstrUnvani
                    ' Plan 0 selects index 0. A negative plan selects index 1 and shows its size
                    ' as the day count, so -30 shows "30". A positive plan is matched on NO.
                    ' StokHarHazirlik writes the same mapping back when saving.
                    Select Case .pintOdemePlani
                        Case 0
                            cmbOdeme.SelectedIndex = 0
                        Case Is < 0
                            ' Going through -1 first makes the move to index 1 raise
                            ' SelectedIndexChanged even when index 1 was already selected.
                            cmbOdeme.SelectedIndex = -1
                            cmbOdeme.SelectedIndex = 1
                            txtOdemeGun.Text = -1 * .pintOdemePlani
                            txtOdemeGun.Visible = True
                        Case Else
                            cmbOdeme.SelectedValue = .pintOdemePlani
                    End Select
                    cmbDoviz.SelectedIndex = .pintDvzCinsi
                    btnSiparis.Enabled = True
                    btnIrsaliye.Enabled = True
                    ' Focusing txtCariAdi runs CariKontrol again on the chosen code.
                    txtCariAdi.Focus()
                Else
                    CariKontrol()
                End If
            End With
        End Using
        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Private Sub grdListe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdListe.KeyDown
        ' Enter on a grid row chooses it, the same as btnSec.
        If e.KeyCode = Keys.Enter AndAlso grdListe.CurrentRowIndex > -1 Then
            Button_SatirSec()
        End If
    End Sub

    ''' <summary>
    ''' Builds dsStokHar and dsSip from dsListe for a save. Each list line whose MIKTAR is above
    ''' zero gives one stock row, and every line, including those at zero, gives one order row.
    ''' Returns False, after hiding frmStatusMessage and showing a message, when no line has a
    ''' quantity or when anything throws, such as CInt on a non-numeric document number or day
    ''' count.
    ''' </summary>
    Private Function StokHarHazirlik() As Boolean
        Try
            DatasetTabloHazirlaStokHar()
            DatasetTabloHazirlaSipTeslim()

            Dim intLot As Integer = -1
            Dim dblMiktar As Double
            Dim intSatirNo As Integer
            Dim strStokKodu As String
            Dim strParti As String
            Dim dt As DataTable
            Dim dr As DataRow
            Dim i As Integer
            For i = 0 To dsListe.Tables(0).Rows.Count - 1
                dblMiktar = 0
                intSatirNo = 0
                strStokKodu = ""
                strParti = ""

                dt = dsStokHar.Tables(0)
                strStokKodu = dsListe.Tables(0).Rows(i)("STOK KODU")
                dblMiktar = dsListe.Tables(0).Rows(i)("MIKTAR")
                strParti = dsListe.Tables(0).Rows(i)("PARTI")
                ' intLot counts the lines that are kept, starting from 0: MIKTAR values 5, 0, 3
                ' give @SATIRNO 0 and 1, while @LOT stays 0 on every row.
                If dblMiktar > 0 Then
                    intLot = intLot + 1
                Else
                    ' Lines with no quantity still reach the order-row step, so dsSip has one row
                    ' for every list line.
                    GoTo SipTeslimHazırlik
                End If
                dr = dt.NewRow

                dr("@FIRMANO") = pintFirmaNo
                dr("@SERI") = txtEvrakSeri.Text.Trim
                dr("@EVRAKNO") = CInt(txtEvrakNo.Text.Trim)
                ' @TIP, @CINS, @NORMALIADE and @EVRAKTIP are the same fixed values used when this
                ' document is read back, checked or deleted.
                dr("@TIP") = 0
                dr("@CINS") = 0
                dr("@NORMALIADE") = 0
                dr("@EVRAKTIP") = 13
                dr("@HARTARIH") = dtpTarih.Value.Date
                dr("@BELGENO") = ""
                dr("@BELGETARIHI") = dtpTarih.Value.Date
                ' The source and target depot are both the depot selected on the form.
                dr("@KAYNAKDEPO") = cmbDepo.SelectedValue
                dr("@HEDEFDEPO") = cmbDepo.SelectedValue
                dr("@ISEMRIKOD") = ""
                dr("@SATIRNO") = intLot
                dr("@STOKKODU") = strStokKodu
                dr("@PARTI") = strParti
                dr("@LOT") = 0
                dr("@MIKTAR") = dblMiktar
                ' BIRIM FIYAT and VERGI come from the service-loaded table; 3 units at a unit
                ' price of 12.5 give a @TUTAR of 37.5.
                dr("@TUTAR") = dblMiktar * dsListe.Tables(0).Rows(i)("BIRIM FIYAT")
                dr("@USERNO") = pintUserNo
                dr("@ACIKLAMA") = ""
                dr("@CARICINS") = 0
                dr("@CARIKODU") = txtCariKodu.Text.Trim
                dr("@DVZCINSI") = cmbDoviz.SelectedIndex
                dr("@SIPRECNO") = dsListe.Tables(0).Rows(i)("REC NO")
                dr("@FATRECNO") = 0
                ' Reverses the payment mapping: index 0 stores 0, index 1 stores the negated day
                ' count ("30" gives -30), and later indexes store their NO value.
                Select Case cmbOdeme.SelectedIndex
                    Case 0
                        dr("@ODEME") = 0
                    Case 1
                        dr("@ODEME") = -1 * CInt(txtOdemeGun.Text)
                    Case Else
                        dr("@ODEME") = cmbOdeme.SelectedValue
                End Select
                dr("@VERGI") = dsListe.Tables(0).Rows(i)("VERGI") * dblMiktar
                dt.Rows.Add(dr)

SipTeslimHazırlik:
                ' A failure while building the order row stops the whole preparation.
                If SipTeslimHazirlik(i, False) = False Then Return False
                dt = Nothing
            Next

            If dsStokHar.Tables(0).Rows.Count = 0 Then
                frmStatusMessage.Hide()
                MsgBox("Miktar giriniz!", MsgBoxStyle.Information, "BİLGİ")
                Return False
            End If

            Return True
        Catch ex As Exception
            frmStatusMessage.Hide()
            MsgBox("Hata! Blok:StokHarHazirlik" & vbCrLf & _
                           "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Adds one dsSip row for list line inti. For a delete it sends KARSILANAN MIKTAR as it stands;
    ''' for a save it sends KARSILANAN MIKTAR plus MIKTAR, so 4 already met plus 3 now sends 7.
    ''' DatasetTabloHazirlaSipTeslim must run first.
    ''' </summary>
    Private Function SipTeslimHazirlik(ByVal inti As Integer, ByVal blnSil As Boolean) As Boolean
        Try
            Dim dt As DataTable
            Dim dr As DataRow

            dt = dsSip.Tables(0)
            dr = dt.NewRow

            dr("@RECNO") = dsListe.Tables(0).Rows(inti)("REC NO")
            If blnSil = True Then
                dr("@MIKTAR") = dsListe.Tables(0).Rows(inti)("KARSILANAN MIKTAR")
            Else
                dr("@MIKTAR") = dsListe.Tables(0).Rows(inti)("KARSILANAN MIKTAR") + dsListe.Tables(0).Rows(inti)("MIKTAR")
            End If
            dt.Rows.Add(dr)
            dt = Nothing

            Return True
        Catch ex As Exception
            frmStatusMessage.Hide()
            MsgBox("Hata! Blok:SipTeslimHazirlik" & vbCrLf & _
                           "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try
    End Function

    Private Sub btnSakla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSakla.Click
        Button_Sakla()
    End Sub

    ''' <summary>
    ''' Runs the checks in order (fields, existing record, data preparation) before calling
    ''' SiparisIrsaliyeKaydet, stopping at the first that fails. The early exits return the Function
    ''' default, False. On success the returned text becomes the document number.
    ''' </summary>
    Private Function Button_Sakla() As Boolean
        If AlanKontrol() = False Then
            Exit Function
        End If
        ' True from KayitVarKontrol means the save must not go ahead, which also happens when the
        ' lookup itself failed.
        If KayitVarKontrol() = True Then Exit Function

        Windows.Forms.Cursor.Current = Cursors.WaitCursor

        If StokHarHazirlik() = False Then
            txtEvrakNo.Enabled = True
            txtEvrakSeri.Enabled = True
            Windows.Forms.Cursor.Current = Cursors.Default
            Exit Function
        End If

        Dim strResult As String = ""
        strResult = SiparisIrsaliyeKaydet("sp_EB_StokHarMikroEkle_1", dsStokHar, dsSip)

        Windows.Forms.Cursor.Current = Cursors.Default
        If strResult.StartsWith("Hata") = False Then
            txtEvrakNo.Text = strResult
            EvrakHareketleri(6, 0, "", txtEvrakNo.Text.Trim, txtEvrakSeri.Text.Trim, "")
            MsgBox(txtEvrakSeri.Text & " - " & txtEvrakNo.Text & " no'lu fiş kaydedildi.", MsgBoxStyle.Information, "BİLGİ")
            blnYeniKayit = False
            ' A save from orders only locks the number fields and enables delete and print. A save
            ' of a stored document reloads it, so the grid shows the stored figures.
            If blnSiparisten = True Then
                txtEvrakNo.Enabled = False
                txtEvrakSeri.Enabled = False
                btnEvrakSil.Enabled = True
                btnYazdir.Enabled = True
            Else
                IrsaliyedenEvrakGetir()
            End If
            Return True
        Else
            MsgBox("Kayıt sırasında hata oluştu.", MsgBoxStyle.Critical, "HATA")
            Return False
        End If
    End Function

    Private Sub btnYazdir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnYazdir.Click
        Button_Yazdir()
    End Sub

    ''' <summary>
    ''' Prints through RaporCrystal_2 with eight name/value pairs: KULLANICI and FIRMAADI first,
    ''' then the @-prefixed values that identify this document. EvrakHareketleri is called with 6, 6
    ''' after a successful print and with 6, 7 after a failure or an exception.
    ''' </summary>
    Private Sub Button_Yazdir()
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Try
            KullaniciParametreAl()
            Dim pstrProcNames As String = ""
            Dim pObjParam(7) As Object

            pstrProcNames = "KULLANICI"
            pObjParam(0) = pstrUserName
            pstrProcNames &= "|FIRMAADI"
            pObjParam(1) = pstrFirma

            pstrProcNames &= "|@TIP"
            pObjParam(2) = 0
            pstrProcNames &= "|@CINS"
            pObjParam(3) = 0
            pstrProcNames &= "|@NORMALIADE"
            pObjParam(4) = 0
            pstrProcNames &= "|@EVRAKTIP"
            pObjParam(5) = 13
            pstrProcNames &= "|@EVRAKSERI"
            pObjParam(6) = txtEvrakSeri.Text.Trim
            pstrProcNames &= "|@EVRAKNO"
            ' An empty or non-numeric document number throws here, and the catch records the
            ' failure.
            pObjParam(7) = CInt(txtEvrakNo.Text.Trim)


            If RaporCrystal_2("rpt_Irsaliye.rpt", pstrProcNames, pstrParamCurrentPrinter, 1, pObjParam) = False Then
                EvrakHareketleri(6, 7, "", txtEvrakNo.Text, txtEvrakSeri.Text.Trim, "")
                Windows.Forms.Cursor.Current = Cursors.Default
                Exit Sub
            End If

            EvrakHareketleri(6, 6, "", txtEvrakNo.Text, txtEvrakSeri.Text.Trim, "")
            Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox("Yazıcıya gönderildi.", MsgBoxStyle.Information, "BİLGİ")
        Catch ex As Exception
            EvrakHareketleri(6, 7, "", txtEvrakNo.Text, txtEvrakSeri.Text.Trim, "")
            Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:Yazdır " & vbCrLf & _
                   "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    Private Sub txtEvrakSeri_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEvrakSeri.GotFocus
        ' Selecting all the text lets typing replace the whole series.
        txtEvrakSeri.Select(0, txtEvrakSeri.TextLength)
        inputPanel1.Enabled = True
    End Sub
    Private Sub txtEvrakSeri_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEvrakSeri.LostFocus
        inputPanel1.Enabled = False
    End Sub

    Private Sub txtEvrakNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEvrakNo.KeyPress
        ' Returning True from RestrictTxtNumeric marks the key as handled, which drops the
        ' character.
        e.Handled = RestrictTxtNumeric(Asc(e.KeyChar))
    End Sub

    ''' <summary>
    ''' Checks the document number, currency, depot, list rows and payment plan, in that order. The
    ''' first failure moves to tab 0, focuses the control and returns False. The series is not
    ''' checked and may be empty.
    ''' </summary>
    Private Function AlanKontrol() As Boolean
        If txtEvrakNo.Text.Trim = "" Then
            MsgBox("Lüften irsaliye numarası giriniz.", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 0
            txtEvrakNo.Focus()
            Return False
        End If
        If cmbDoviz.SelectedIndex = -1 Then
            MsgBox("Lüften döviz seçiniz.", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 0
            cmbDoviz.Focus()
            Return False
        End If
        If cmbDepo.SelectedIndex = -1 Then
            MsgBox("Lüften depo seçiniz.", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 0
            cmbDepo.Focus()
            Return False
        End If
        If dsListe.Tables(0).Rows.Count = 0 Then
            MsgBox("Lüften depo seçiniz.", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 0
            cmbDepo.Focus()
            Return False
        End If
        ' A failed payment check leaves through Exit Function, so the Function default, False, is
        ' returned.
        If OdemePlaniKontrol() = False Then
            Exit Function
        Else
            Return True
        End If
    End Function

    Private Sub btnEvrakSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEvrakSil.Click
        Button_EvrakSil()
    End Sub

    ''' <summary>
    ''' After confirmation, blocks the delete when FaturalasmisKontrol returns True, then builds the
    ''' identifying row and one order row per list line carrying the current KARSILANAN MIKTAR. On
    ''' success it records the event and resets the form with Temizle.
    ''' </summary>
    Private Sub Button_EvrakSil()
        If MsgBox("Evrağı silmek istediğinize emin misiniz?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "EVRAK SİL") = MsgBoxResult.Yes Then

            If FaturalasmisKontrol() = True Then Exit Sub

            If StokHarSilHazirlik() = False Then Exit Sub
            DatasetTabloHazirlaSipTeslim()
            Dim i As Integer
            For i = 0 To dsListe.Tables(0).Rows.Count - 1
                If SipTeslimHazirlik(i, True) = False Then Exit For
            Next
            Dim strResult As String = ""
            strResult = SiparisIrsaliyeSil(dsStokHarSil, dsSip)
            Windows.Forms.Cursor.Current = Cursors.Default
            If strResult.StartsWith("Hata") = False Then
                ' The text returned by SiparisIrsaliyeSil goes into txtEvrakNo before
                ' EvrakHareketleri is called.
                txtEvrakNo.Text = strResult
                EvrakHareketleri(6, 1, "", txtEvrakNo.Text.Trim, txtEvrakSeri.Text.Trim, "")
                MsgBox("Evrak silindi.", MsgBoxStyle.Information, "BİLGİ")
                Temizle()
            Else
                MsgBox("Silme sırasında hata oluştu.", MsgBoxStyle.Critical, "HATA")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the single row that names the document by firm, series, number and the fixed type
    ''' values. A non-numeric number throws in CInt, and the method returns False.
    ''' </summary>
    Private Function StokHarSilHazirlik() As Boolean
        Try
            DatasetTabloHazirlaStokHarSil()
            Dim dt As DataTable = dsStokHarSil.Tables(0)
            Dim dr As DataRow = dt.NewRow
            dr("@FIRMANO") = pintFirmaNo
            dr("@SERI") = txtEvrakSeri.Text.Trim
            dr("@EVRAKNO") = CInt(txtEvrakNo.Text)
            dr("@TIP") = 0
            dr("@CINS") = 0
            dr("@NORMALIADE") = 0
            dr("@EVRAKTIP") = 13
            dt.Rows.Add(dr)
            dt = Nothing

            Return True
        Catch ex As Exception
            frmStatusMessage.Hide()
            MsgBox("Hata! Blok:StokHarSilHazirlik" & vbCrLf & _
                           "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try
    End Function

    Private Sub btnIrsaliye_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnIrsaliye.Click
        Button_Irsaliye()
    End Sub

    ''' <summary>
    ''' Opens the stored-document picker filtered by customer and barcode. On OK it copies the
    ''' series, number and customer and loads that document. The barcode box is cleared either way.
    ''' </summary>
    Private Sub Button_Irsaliye()
        Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Using frmListe As New frm_MalKabulListe
            With frmListe
                .pstrEvrakSeri = ""
                .pintEvrakNo = 0
                .pstrCariKodu = txtCariKodu.Text.Trim
                .pstrBarkod = txtBarkod.Text.Trim
                .Owner = Me
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    txtEvrakSeri.Text = .pstrEvrakSeri
                    txtEvrakNo.Text = .pintEvrakNo
                    txtCariKodu.Text = .pstrCariKodu
                    IrsaliyedenEvrakGetir()
                End If
            End With
        End Using
        txtBarkod.Text = ""
        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Loads a stored document by the fixed type values plus series and number, replacing dsListe.
    ''' It then fills the header from the first row and switches the form to edit mode, or to
    ''' view-only mode when the document already has a FATURA NO.
    ''' </summary>
    Private Sub IrsaliyedenEvrakGetir()
        DatasetTabloHazirla()
        Dim pObjParam(5) As Object
        Dim pstrProcName As String = "@TIP|@CINS|@NORMALIADE|@EVRAKTIP|@EVRAKSERI|@EVRAKNO"
        pObjParam(0) = 0
        pObjParam(1) = 0
        pObjParam(2) = 0
        pObjParam(3) = 13
        pObjParam(4) = txtEvrakSeri.Text
        pObjParam(5) = CInt(txtEvrakNo.Text)

        dsListe = WebServisIslem(0, "sp_EB_IrsaliyeSec_1", pstrProcName, pObjParam)
        If IsNothing(dsListe) = False Then
            With dsListe.Tables(0)
                .TableName = "IRSALIYE"
                ' Keyed on STOK KODU with SATIR NO, so the same stock code may appear on two
                ' lines of one note.
                .PrimaryKey = New DataColumn() {.Columns("STOK KODU"), .Columns("SATIR NO")}
            End With
            ' With no rows, no message appears and the grid stays bound to the empty table made by
            ' DatasetTabloHazirla.
            If dsListe.Tables(0).Rows.Count > 0 Then
                With dsListe.Tables(0)
                    ' With FATURA NO above zero, the entry panels, save, delete and number panel
                    ' are disabled, but printing stays available.
                    If .Rows(0)("FATURA NO") > 0 Then
                        blnFaturalasmis = True
                        MsgBox("Faturalaşmış irsaliye üzerinde değişiklik yapılamaz.", MsgBoxStyle.Exclamation, "UYARI")
                    End If
                    pnlEvrak.Enabled = Not blnFaturalasmis
                    txtEvrakSeri.Enabled = False
                    txtEvrakNo.Enabled = False
                    pnlListeyeEkle.Enabled = True

                    pnlMiktar.Visible = Not blnFaturalasmis

                    btnSakla.Enabled = Not blnFaturalasmis
                    btnEvrakSil.Enabled = Not blnFaturalasmis
                    btnYazdir.Enabled = True
                    pnlCari.Enabled = False
                    pnlSiparis.Visible = False
                    pnlEvrakNo.Visible = True
                    pnlEvrakNo.Enabled = Not blnFaturalasmis
                    txtEvrakSeri.Text = .Rows(0)("SERI")
                    txtEvrakNo.Text = .Rows(0)("EVRAK NO")
                    dtpTarih.Value = .Rows(0)("TARIH")
                    txtCariKodu.Text = .Rows(0)("CARI KODU")
                    txtCariAdi.Text = .Rows(0)("CARI ADI")
                    cmbDepo.SelectedValue = .Rows(0)("DEPO")
                    cmbDoviz.SelectedIndex = .Rows(0)("DOVIZ")
                    txtOdemeGun.Visible = False
                    ' Same payment mapping as in Button_Cari: 0 gives index 0, a negative value
                    ' gives index 1 with the day count shown, and a positive value is matched on
                    ' NO.
                    Select Case .Rows(0)("ODEME")
                        Case 0
                            cmbOdeme.SelectedIndex = 0
                        Case Is < 0
                            cmbOdeme.SelectedIndex = -1
                            cmbOdeme.SelectedIndex = 1
                            txtOdemeGun.Text = -1 * .Rows(0)("ODEME")
                            txtOdemeGun.Visible = True
                        Case Else
                            cmbOdeme.SelectedValue = .Rows(0)("ODEME")
                    End Select
                End With
                Dim dvListeView As DataView
                dvListeView = dsListe.Tables(0).DefaultView
                dvListeView.AllowDelete = False
                ' The view is sorted by stock code, which is why Button_SatirSec reaches rows
                ' through the view.
                dvListeView.Sort = "STOK KODU"
                grdListe.DataSource = dvListeView
                blnSiparisten = False
                blnYeniKayit = False
                txtBarkod.Text = ""

                TabControl1.SelectedIndex = 1
                If grdListe.CurrentRowIndex >= 0 Then
                    grdListe.Focus()
                    grdListe.Select(grdListe.CurrentRowIndex)
                    btnSec.Enabled = True
                End If
            End If
        Else
            ' A failed query resets the whole form.
            MsgBox("Evrak okunamadı!", MsgBoxStyle.Critical, "UYARI")
            Temizle()
        End If
    End Sub

    Private Sub cmbOdeme_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbOdeme.SelectedIndexChanged
        ' Only index 1 shows and focuses the day-count box; other indexes hide it but keep its
        ' text.
        txtOdemeGun.Visible = (cmbOdeme.SelectedIndex = 1)
        If cmbOdeme.SelectedIndex = 1 Then txtOdemeGun.Focus()
    End Sub

    ''' <summary>
    ''' Returns True when the save must stop. A number that already exists blocks a new record; an
    ''' existing record is blocked only when it has a FATURA NO above zero. A failed query also
    ''' returns True, with no message. No matching row returns False.
    ''' </summary>
    Private Function KayitVarKontrol() As Boolean
        Dim ds As DataSet
        Dim pObjParam(5) As Object
        Dim pstrProcName As String = "@TIP|@CINS|@NORMALIADE|@EVRAKTIP|@EVRAKSERI|@EVRAKNO"
        pObjParam(0) = 0
        pObjParam(1) = 0
        pObjParam(2) = 0
        pObjParam(3) = 13
        pObjParam(4) = txtEvrakSeri.Text
        pObjParam(5) = CInt(txtEvrakNo.Text.Trim)

        ds = WebServisIslem(0, "sp_EB_IrsaliyeSec_1", pstrProcName, pObjParam)
        If IsNothing(ds) = False Then
            If ds.Tables(0).Rows.Count > 0 Then
                If blnYeniKayit = True Then
                    MsgBox(txtEvrakSeri.Text & " - " & txtEvrakNo.Text & " no'lu irsaliye mevcut.Evrak numarasını kontrol edip yeniden deneyiniz.", MsgBoxStyle.Exclamation, "UYARI")
                    TabControl1.SelectedIndex = 0
                    txtEvrakNo.Focus()
                Else
                    If ds.Tables(0).Rows(0).Item("FATURA NO") > 0 Then
                        MsgBox(txtEvrakSeri.Text & " - " & txtEvrakNo.Text & " no'lu irsaliye faturalaşmış.", MsgBoxStyle.Exclamation, "UYARI")
                        TabControl1.SelectedIndex = 0
                        txtEvrakNo.Focus()
                    Else
                        Return False
                    End If
                End If
                Return True
            End If
        Else
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns True when the delete must stop: the document has a FATURA NO above zero, or the
    ''' query failed (with no message). No matching row, or a FATURA NO of zero, returns False.
    ''' </summary>
    Private Function FaturalasmisKontrol() As Boolean
        Dim ds As DataSet
        Dim pObjParam(5) As Object
        Dim pstrProcName As String = "@TIP|@CINS|@NORMALIADE|@EVRAKTIP|@EVRAKSERI|@EVRAKNO"
        pObjParam(0) = 0
        pObjParam(1) = 0
        pObjParam(2) = 0
        pObjParam(3) = 13
        pObjParam(4) = txtEvrakSeri.Text
        pObjParam(5) = CInt(txtEvrakNo.Text.Trim)

        ds = WebServisIslem(0, "sp_EB_IrsaliyeSec_1", pstrProcName, pObjParam)
        If IsNothing(ds) = False Then
            If ds.Tables(0).Rows.Count > 0 Then
                If ds.Tables(0).Rows(0).Item("FATURA NO") > 0 Then
                    MsgBox(txtEvrakSeri.Text & " - " & txtEvrakNo.Text & " no'lu irsaliye faturalaşmış.", MsgBoxStyle.Exclamation, "UYARI")
                    TabControl1.SelectedIndex = 0
                    txtEvrakNo.Focus()
                Else
                    Return False
                End If
                Return True
            End If
        Else
            Return True
        End If
        Return False
    End Function

    Private Sub btnCari_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCari.Click
        Button_Cari()
    End Sub

    Private Sub txtCariKodu_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCariKodu.LostFocus
        inputPanel1.Enabled = False
    End Sub

    Private Sub CariKontrol()
        If blnYeniKayit = False Then Exit Sub

        btnSiparis.Enabled = False
        btnIrsaliye.Enabled = False
        If txtCariKodu.Text.Trim = "" Then
            txtCariAdi.Text = ""
            txtCariKodu.Focus()
            Exit Sub
        End If
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Dim ds As DataSet
        Dim pObjParam(1) As Object
        Dim pstrProcName As String = "@KOD|@TIP"
        pObjParam(0) = txtCariKodu.Text
        pObjParam(1) = -1
        ds = WebServisIslem(0, "sp_EB_CariSec_1", pstrProcName, pObjParam)
        If IsNothing(ds) = False Then
            Select Case ds.Tables(0).Rows.Count
                Case 0
                    txtCariAdi.Text = ""
                    txtCariKodu.Focus()
                    Windows.Forms.Cursor.Current = Cursors.Default
                Case 1
                    With ds.Tables(0).Rows(0)
                        txtCariKodu.Text = .Item("KODU")
                        txtCariAdi.Text = .Item("ISMI")
                        Select Case .Item("ODEME PLANI")
                            Case 0
                                cmbOdeme.SelectedIndex = 0
                            Case Is < 0
                                ' Going through -1 makes the move to index 1 raise
                                ' SelectedIndexChanged even when index 1 was already selected.
                                cmbOdeme.SelectedIndex = -1
                                cmbOdeme.SelectedIndex = 1
                                txtOdemeGun.Text = -1 * .Item("ODEME PLANI")
                                txtOdemeGun.Visible = True
                            Case Else
                                cmbOdeme.SelectedValue = .Item("ODEME PLANI")
                        End Select
                        cmbDoviz.SelectedIndex = .Item("DOVIZ")
                    End With
                    btnSiparis.Enabled = True
                    btnIrsaliye.Enabled = True
                    Windows.Forms.Cursor.Current = Cursors.Default
                Case Else
                    txtCariAdi.Text = ""
                    txtCariKodu.Focus()
                    Windows.Forms.Cursor.Current = Cursors.Default
            End Select
        End If
    End Sub

    Private Sub txtCariAdi_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCariAdi.GotFocus
        ' This runs when Enter is pressed in the code box and again after a customer is picked in
        ' Button_Cari.
        CariKontrol()
    End Sub

    Private Sub btnBarkodSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBarkodSil.Click
        txtBarkod.Text = ""
    End Sub
End Class
End Namespace
