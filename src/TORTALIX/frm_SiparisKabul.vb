' Records quantities received against order lines as a stock-movement document, and can reopen,
' print or delete a saved one. The flow starts by confirming a customer code. Chosen orders are
' then loaded through frm_SiparisListe into dsListe, or a saved document through
' frm_MalKabulListe. The grid shows dsListe's default view, and the quantity panel writes each
' entered amount into the row held in the form-level dr. Saving turns dsListe into a movement
' table (dsStokHar) and a delivered-total table (dsSip) for SiparisIrsaliyeKaydet, and deleting
' sends a key row plus reset totals to SiparisIrsaliyeSil. Temizle returns the form to its start
' state, while blnSiparisten and blnYeniKayit decide how saving and customer checks behave.
Namespace TORTALIX
Public Class frm_SiparisKabul
    ''' <summary>
    ''' Lines of the document being worked on and the grid's data source. It starts as the empty
    ''' local table from DatasetTabloHazirla and is replaced by the server result when orders or a
    ''' saved document are loaded. StokHarHazirlik also reads BIRIM FIYAT and VERGI, which only the
    ''' server result carries.
    ''' </summary>
    Dim dsListe As DataSet
    ''' <summary>
    ''' Parameter table for saving, rebuilt by StokHarHazirlik on each save with one row per line
    ''' whose quantity is above zero.
    ''' </summary>
    Dim dsStokHar As DataSet
    ''' <summary>
    ''' Single-row key table for deletion, rebuilt by StokHarSilHazirlik before each delete.
    ''' </summary>
    Dim dsStokHarSil As DataSet
    ''' <summary>
    ''' Delivered totals per order line, keyed by REC NO; rebuilt before both saving and deleting.
    ''' </summary>
    Dim dsSip As DataSet
    ''' <summary>
    ''' Reset by Temizle; StokHarHazirlik numbers its movement lines with a local variable of the
    ''' same name instead.
    ''' </summary>
    Dim intSatirNo As Integer = -1
    Dim intEvrakSiraNo As Integer = 0
    Dim intBirimPntr As Integer = 0
    ''' <summary>
    ''' Orders chosen in frm_SiparisListe; SiparistenEvrakGetir reads each value as a series and a
    ''' number separated by a pipe.
    ''' </summary>
    Dim htSiparisEvrak As Hashtable

    ''' <summary>
    ''' Set when a loaded document's FATURA NO is above zero; the document is then shown read-only.
    ''' </summary>
    Dim blnFaturalasmis As Boolean = False
    ''' <summary>
    ''' True when the lines came from orders; after a successful save it decides between locking the
    ''' number on screen and reloading the saved document.
    ''' </summary>
    Dim blnSiparisten As Boolean = True
    ''' <summary>
    ''' True until a save succeeds or a saved document is loaded. While it is set, KayitVarKontrol
    ''' refuses any number that already exists and CariKontrol validates the customer code; once
    ''' cleared, CariKontrol does nothing.
    ''' </summary>
    Dim blnYeniKayit As Boolean = True
    ''' <summary>
    ''' The list row chosen in Button_SatirSec. Button_Tamam writes the entered quantity and batch
    ''' into this row object, so after dsListe is replaced a row has to be chosen again before
    ''' editing.
    ''' </summary>
    Dim dr As DataRow

    Private Sub frm_SiparisKabul_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F3 Then 'çıkış
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' The order of calls matters here. The currency, store and payment combos must be filled
    ''' before Temizle picks their first items, and DatasetTabloHazirla must create the list table
    ''' before Temizle clears its rows. A failed currency lookup closes the form before anything
    ''' else is loaded.
    ''' </summary>
    Private Sub frm_SiparisKabul_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GridKolonHazirla()
        KullaniciParametreAl()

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
    ''' Creates an empty table with the grid's column names and binds its default view, so the grid
    ''' has a matching source before any lines are loaded. Both loaders call this first, which
    ''' discards any previous list.
    ''' </summary>
    Private Sub DatasetTabloHazirla()

        Try
            dsListe = New DataSet
            ' The name must stay IRSALIYE because grdTableStyle is mapped to that table name; the
            ' server results are renamed to it for the same reason.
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

            With dsListe.Tables(0).DefaultView
                ' Rows cannot be removed through the grid. A line is left out of the save by
                ' setting its quantity to zero instead.
                .AllowDelete = False
                grdListe.DataSource = dsListe.Tables(0).DefaultView
            End With

        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirla" & ControlChars.NewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try

    End Sub

    ''' <summary>
    ''' Columns carry the same @-prefixed names this form uses for procedure arguments, and each row
    ''' becomes one movement line for SiparisIrsaliyeKaydet. The two date columns have no default,
    ''' so StokHarHazirlik must fill them.
    ''' </summary>
    Private Sub DatasetTabloHazirlaStokHar()

        Try
            dsStokHar = New DataSet
            dsStokHar.Tables.Add("STOKHAR")
            With dsStokHar.Tables(0)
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
            MsgBox("Hata! Blok:DatasetTabloHazirlaStokHar" & ControlChars.NewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try

    End Sub

    ''' <summary>
    ''' One row per order line: its REC NO and the delivered total to store for it after saving or
    ''' deleting.
    ''' </summary>
    Private Sub DatasetTabloHazirlaSipTeslim()

        Try
            dsSip = New DataSet
            dsSip.Tables.Add("SIPARIS")
            With dsSip.Tables(0)
                .Columns.Add("@RECNO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@MIKTAR", System.Type.GetType("System.Double")).DefaultValue = 0.0
            End With
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirla" & ControlChars.NewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    ''' <summary>
    ''' Holds only the columns that identify a document. StokHarSilHazirlik fills one row with the
    ''' same fixed type values StokHarHazirlik writes, so the delete targets what the save created.
    ''' </summary>
    Private Sub DatasetTabloHazirlaStokHarSil()

        Try
            dsStokHarSil = New DataSet
            dsStokHarSil.Tables.Add("STOKHAR")
            With dsStokHarSil.Tables(0)
                .Columns.Add("@FIRMANO", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@SERI", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@EVRAKNO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@TIP", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@CINS", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@NORMALIADE", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@EVRAKTIP", System.Type.GetType("System.Byte")).DefaultValue = 0
            End With

        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlaStokHarSil" & ControlChars.NewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try

    End Sub

    ''' <summary>
    ''' Builds the read-only grid columns. Visible widths are 30, 20, 23 and 23 percent of the grid
    ''' width, so a 240-pixel grid gives 72, 48, 55 and 55 pixels, with CInt rounding 55.2 down to
    ''' 55. PARTI and LOT get width zero, so they are hidden but still hold positions 4 and 5.
    ''' Button_SatirSec reads cells by these positions, so reordering columns changes what it reads.
    ''' </summary>
    Private Sub GridKolonHazirla()

        Try
            Dim clr As Color = pclrAlternate
            grdTableStyle.GridColumnStyles.Clear()

            'Cells
            Dim grdCol0 As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With grdCol0
                .Owner = grdListe
                .HeaderText = "Kodu"
                .MappingName = "STOK KODU"
                .Width = CInt(grdListe.Width * 30 / 100)
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(grdCol0)

            'Cells
            Dim grdCol1 As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With grdCol1
                .Owner = grdListe
                .HeaderText = "Adı"
                .MappingName = "STOK ADI"
                .Width = CInt(grdListe.Width * 20 / 100)
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(grdCol1)
            'Cells
            Dim grdCol2 As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With grdCol2
                .Owner = grdListe
                .HeaderText = "Miktar"
                ' The header Miktar shows the ordered quantity, not the one received on this
                ' document.
                .MappingName = "SIPARIS MIKTAR"
                .Format = "#,##0.00"
                .Width = CInt(grdListe.Width * 23 / 100)
                .Alignment = HorizontalAlignment.Right
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(grdCol2)
            'Cells
            Dim grdCol3 As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With grdCol3
                .Owner = grdListe
                .HeaderText = "Karşılanan"
                ' The header Karşılanan shows MIKTAR, the quantity entered on this document, and
                ' not the KARSILANAN MIKTAR column; Button_SatirSec reads it as position 3.
                .MappingName = "MIKTAR"
                .Format = "#,##0.00"
                .Width = CInt(grdListe.Width * 23 / 100)
                .Alignment = HorizontalAlignment.Right
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(grdCol3)

            Dim grdCol4 As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With grdCol4
                .Owner = grdListe

                .HeaderText = "Parti"
                .MappingName = "PARTI"
                .Width = 0
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(grdCol4)

            Dim grdCol5 As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With grdCol5
                .Owner = grdListe
                .HeaderText = "Lot"
                .MappingName = "LOT"
                .Width = 0
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(grdCol5)
            ' The style applies only to a bound table with this name, which is why every loaded
            ' table is renamed IRSALIYE.
            grdTableStyle.MappingName = "IRSALIYE"

        Catch ex As Exception
            MsgBox("Hata! Blok:GridKolonHazirla" & ControlChars.NewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try

    End Sub

    Private Sub ComboDepoDoldur()
        Dim ds As DataSet
        Dim strParam As String = "@DEPOLAR"
        Dim oYetki(0) As Object
        oYetki(0) = ""
        cmbDepo.DataSource = Nothing

        Try
            ds = WebServisIslem(0, "sp_EB_DepoSecNodan", strParam, oYetki)
            If Not IsNothing(ds) Then
                cmbDepo.DataSource = ds.Tables(0)
                cmbDepo.DisplayMember = "DEPO ADI"
                cmbDepo.ValueMember = "DEPO NO"
                ' Left unselected here; Temizle picks the first store.
                cmbDepo.SelectedIndex = -1
            End If
        Catch ex As Exception
            MsgBox("Hata! Blok:ComboDepoDoldur" & ControlChars.NewLine & "Mesaj:" & ex.Message)
        End Try

    End Sub

    Private Function ComboDovizDoldur() As Boolean
        Dim ds As DataSet
        Dim strParam As String = "@DNO"
        Dim oYetki(0) As Object
        Dim intCnt As Integer = 0

        For intCnt = 0 To 20 'dövizler 1 den başladığı için 20 ye kadar okusun
            oYetki(0) = intCnt
            ds = WebServisIslem(0, "sp_EB_DovizGetir", strParam, oYetki)
            If Not IsNothing(ds) Then
                If ds.Tables(0).Rows.Count > 0 Then
                    Me.cmbDoviz.Items.Add(ds.Tables(0).Rows(0).Item("Sembol") & " " & ds.Tables(0).Rows(0).Item("Adi"))
                End If
            Else
                cmbDoviz.DataSource = Nothing
                Return False
            End If
        Next
        Return True

    End Function

    ''' <summary>
    ''' Loads the payment plans and puts two fixed entries in front: index 0 is cash with value -1,
    ''' and index 1 is "days" with value 0. Other code depends on these positions: index 0 saves
    ''' ODEME 0, index 1 saves minus the typed days, and any later index saves the plan's NO. Items
    ''' are set by column position, so the result's first column is taken as the value and its third
    ''' as ADI. A Nothing result leaves the combo empty.
    ''' </summary>
    Private Sub ComboOdemePlaniDoldur()
        Dim ds As DataSet
        Dim row As DataRow
        Dim strParam As String = "@KOD"
        Dim oYetki(0) As Object
        oYetki(0) = ""
        cmbOdeme.Items.Clear()

        ds = WebServisIslem(0, "sp_EB_OdemePlaniSec", strParam, oYetki)
        If IsNothing(ds) Then Exit Sub

        row = ds.Tables(0).NewRow()
        row.Item(0) = -1
        row.Item(1) = ""
        row.Item(2) = "PEŞİN"
        ds.Tables(0).Rows.InsertAt(row, 0)

        row = ds.Tables(0).NewRow()
        row.Item(0) = 0
        row.Item(1) = ""
        row.Item(2) = "GÜN"
        ds.Tables(0).Rows.InsertAt(row, 1)

        cmbOdeme.DataSource = ds.Tables(0)
        cmbOdeme.DisplayMember = "ADI"
        cmbOdeme.ValueMember = "NO"
        cmbOdeme.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Resets the form for a new document. It does nothing when VersiyonKontrol fails or
    ''' pblnGuncelle is set, and it closes the form when ServerTarihi gives no date. The date comes
    ''' from the server and is cut to midnight, so the dates saved later carry no time part.
    ''' </summary>
    Private Sub Temizle()
        If Not VersiyonKontrol() Then
            Exit Sub
        End If

        If pblnGuncelle Then
            Exit Sub
        End If

        blnFaturalasmis = False
        blnSiparisten = True
        blnYeniKayit = True
        btnSiparis.Enabled = False
        btnIrsaliye.Enabled = False
        dtpTarih.Enabled = True
        Dim dtTarih As DateTime

        dtTarih = ServerTarihi()
        ' For a DateTime, Nothing means the type's default value, so this comparison catches a
        ' server date that could not be read.
        If dtTarih = Nothing Then
            Me.Close()
            Exit Sub
        Else
            dtTarih = dtTarih.Date
        End If

        intSatirNo = -1
        intEvrakSiraNo = 0
        txtEvrakSeri.Text = ""
        txtEvrakNo.Text = ""
        dtpTarih.Value = dtTarih
        txtCariKodu.Text = ""
        txtCariAdi.Text = ""
        txtBarkod.Text = ""

        ' A combo that failed to load has no items; -1 keeps it unselected, so AlanKontrol stops
        ' the save.
        If cmbDoviz.Items.Count > 0 Then
            Me.cmbDoviz.SelectedIndex = 0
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

        ' dsListe is Nothing before Load builds it and after a failed server load, so it is
        ' checked before its rows are cleared.
        If Not IsNothing(dsListe) Then
            dsListe.Tables(0).Rows.Clear()
        End If

        pnlCari.Enabled = True
        pnlSiparis.Visible = True
        txtEvrakNo.Enabled = True
        txtEvrakSeri.Enabled = True
        pnlEvrakNo.Visible = False
        ' Quantity entry stays disabled until a list is loaded and a row is chosen.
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
    ''' Index -1 means no plan is chosen, and index 1 is the fixed "days" entry, which needs a day
    ''' count. Cash and server plans pass with no further check.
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

    ''' <summary>
    ''' Loads the lines of every chosen order into dsListe. The first query replaces the empty local
    ''' table, because the server result carries extra columns such as BIRIM FIYAT and VERGI that
    ''' saving reads. Each later result is renamed IRSALIYE and merged in, and with no primary key
    ''' the merge appends its rows. Any failed query shows an error and resets the form through
    ''' Temizle. The lines follow the Hashtable's enumeration, which has no fixed order.
    ''' </summary>
    Private Sub SiparistenEvrakGetir()

        DatasetTabloHazirla()

        Dim strSip_Irs As String = ""
        Dim intEvrakNo As Integer = 0

        Dim dsSiparis As New DataSet

        Dim dv As DataView

        Dim strParam As String = ""
        Dim oYetki(3) As Object

        ' The fixed @TIP and @CINS values match the pintTip and pintCins passed to
        ' frm_SiparisListe in Button_SiparisCagir.
        strParam &= "@SERI|@NO|@TIP|@CINS"
        oYetki(2) = 1
        oYetki(3) = 0

        Dim de As DictionaryEntry
        For Each de In htSiparisEvrak
            ' Example: a value of A|125 gives series A and number 125, and the number goes through
            ' an implicit conversion to Integer.
            strSip_Irs = de.Value.ToString.Split("|").GetValue(0)
            intEvrakNo = de.Value.ToString.Split("|").GetValue(1)

            oYetki(0) = strSip_Irs
            oYetki(1) = intEvrakNo

            ' Rows.Count is zero on the first pass because DatasetTabloHazirla has just rebuilt
            ' the table. If an order returns no lines, the next order replaces the table again
            ' instead of merging.
            If dsListe.Tables(0).Rows.Count = 0 Then
                dsListe = WebServisIslem(0, "sp_EB_SiparisSec_3", strParam, oYetki)
                If Not IsNothing(dsListe) Then
                    dsListe.Tables(0).TableName = "IRSALIYE"
                Else
                    System.Windows.Forms.Cursor.Current = Cursors.Default
                    MsgBox("Hata! Blok:EvrakGetir" & ControlChars.NewLine & "Mesaj:Sorgu hatası", MsgBoxStyle.Information, "BİLGİ")
                    Temizle()
                    Exit Sub
                End If
            Else
                dsSiparis = WebServisIslem(0, "sp_EB_SiparisSec_3", strParam, oYetki)
                If Not IsNothing(dsSiparis) Then
                    dsSiparis.Tables(0).TableName = "IRSALIYE"
                    dsListe.Merge(dsSiparis)
                Else
                    System.Windows.Forms.Cursor.Current = Cursors.Default
                    MsgBox("Hata! Blok:EvrakGetir" & ControlChars.NewLine & "Mesaj:Sorgu hatası", MsgBoxStyle.Information, "BİLGİ")
                    Temizle()
                    Exit Sub
                End If
            End If

        Next

        ' Rebinding is needed because dsListe now refers to a different DataSet from the one bound
        ' in DatasetTabloHazirla.
        dv = dsListe.Tables(0).DefaultView
        dv.AllowDelete = False
        grdListe.DataSource = dv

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

        ' The selection is only set when the grid has a current row, which it lacks when no order
        ' returned any lines.
        If grdListe.CurrentRowIndex >= 0 Then
            grdListe.Focus()
            grdListe.Select(grdListe.CurrentRowIndex)
            btnSec.Enabled = True
        End If

    End Sub

    Private Sub btnSiparis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSiparis.Click
        Button_SiparisCagir()
    End Sub

    ''' <summary>
    ''' Opens the order list filtered by the customer code and any barcode, and only an OK result
    ''' loads the chosen orders. The barcode box is cleared either way, so each search starts fresh.
    ''' </summary>
    Private Sub Button_SiparisCagir()

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Using frm As New frm_SiparisListe
            frm.pstrEvrakSeri = ""
            frm.pstrCari = txtCariKodu.Text.Trim
            frm.pintCins = 0
            frm.pintTip = 1
            frm.pstrBarkod = txtBarkod.Text.Trim
            frm.Owner = Me
            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                htSiparisEvrak = frm.phtEvrak
                SiparistenEvrakGetir()
            End If
        End Using

        txtBarkod.Text = ""
        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

    Private Sub btnSec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSec.Click
        Button_SatirSec()
    End Sub

    ''' <summary>
    ''' Copies the current grid row into the quantity panel and keeps the underlying row in dr. The
    ''' grid index is a position in the view, which may be sorted, so DefaultView(index).Row is
    ''' needed to reach the right DataRow. The quantity box starts at the line's current MIXAR at
    ''' position 3, and the batch comes from position 4. With no current row the index is -1, the
    ''' lookup throws, and the Catch reports it.
    ''' </summary>
    Private Sub Button_SatirSec()

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Try
            pnlMiktar.Enabled = True

            Dim intIndex As Integer = grdListe.CurrentRowIndex

            dr = dsListe.Tables(0).DefaultView(intIndex).Row

            txtStokKodu.Text = grdListe.Item(intIndex, 0)
            txtMiktar.Text = grdListe.Item(intIndex, 3)
            txtParti.Text = grdListe.Item(intIndex, 4)

            ' Fills the unit combo, whose index Button_Tamam passes on to MiktarHesapla2.
            StokBirimGetir(txtStokKodu.Text.Trim)
            txtMiktar.Focus()

        Catch ex As Exception
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox("Hata!Blok:SatırSeç" & ControlChars.NewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Exclamation, "UYARI")
        End Try
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Highlights the whole row whenever the current cell moves, and allows it to be chosen.
    ''' </summary>
    Private Sub grdListe_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.CurrentCellChanged
        grdListe.Select(grdListe.CurrentCell.RowNumber)
        btnSec.Enabled = True
    End Sub

    Private Sub btnTamam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTamam.Click
        Button_Tamam()
    End Sub

    Private Sub Button_Tamam()
        'grid e yaz
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Try
            Dim strStokKodu As String = txtStokKodu.Text
            Dim dblMiktar As Double = Convert.ToDouble(txtMiktar.Text)

            Dim dblSipMiktar As Double
            Dim intSatir As Integer

            If dblMiktar > 0 Then
                dblMiktar = FormatNumber(MiktarHesapla2(strStokKodu, cmbBirim.SelectedIndex + 1, dblMiktar, 1), 2)
                ' A positive entry that rounds to 0.00, for example a converted 0.004, is refused
                ' rather than stored as zero.
                If dblMiktar = 0 Then 'Hesaplamada virgülden sonra 6 hane kayabiliyor
                    MsgBox("Miktar sıfır hesaplandı." & ControlChars.NewLine & "Tekrar deneyiniz!", MsgBoxStyle.Exclamation, "UYARI")
                    MiktarTemizle()
                    Exit Sub
                End If
            End If

            If Not IsNothing(dsListe) Then
                '------Sipariş miktarı geçilmesin
                dblSipMiktar = dr("SIPARIS MIKTAR")
                ' The limit is the ordered quantity times pdblParamSipKabul. With an order of 10
                ' and a factor of 1.1, entries up to 11 are accepted and 11.5 is refused. A
                ' refused entry leaves the row unchanged.
                If dblSipMiktar * pdblParamSipKabul >= dblMiktar Then
                    dr("MIKTAR") = dblMiktar
                    dr("PARTI") = Me.txtParti.Text
                Else
                    MsgBox("Girilen miktar sipariş miktarından büyük olamaz!", MsgBoxStyle.Exclamation, "UYARI")
                End If
                MiktarTemizle()
                ' Finds the edited row's position in the view again, so the grid selection returns
                ' to it.
                intSatir = GorunumSatirBul(dsListe.Tables(0).DefaultView, dr)
                grdListe.Focus()
                If grdListe.CurrentRowIndex > -1 Then
                    grdListe.UnSelect(grdListe.CurrentRowIndex)
                    grdListe.Select(intSatir)
                    grdListe.CurrentRowIndex = intSatir
                End If
                System.Windows.Forms.Cursor.Current = Cursors.Default
            Else
                'bu kısıma hiç uğramıyor sanırım
                TabControl1.SelectedIndex = 1
            End If
        Catch ex As Exception
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:BarkodlaListeyiKıyasla" & ControlChars.NewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            MiktarTemizle()
        End Try

    End Sub

    ''' <summary>
    ''' Lists the non-empty BIRIM1 to BIRIM4 values from the first result row, in that order, and
    ''' selects the first. The combo is cleared first, so a failed or empty lookup leaves no unit,
    ''' and Button_Tamam then passes unit position 0.
    ''' </summary>
    Private Sub StokBirimGetir(ByVal strStokKodu As String)

        cmbBirim.Items.Clear()

        Dim dsBirim As DataSet
        Dim strParam As String = "@STOKKODU"
        Dim oYetki(0) As Object
        oYetki(0) = strStokKodu

        dsBirim = WebServisIslem(0, "sp_EB_StokBirimleri", strParam, oYetki)

        If Not IsNothing(dsBirim) Then
            If dsBirim.Tables(0).Rows.Count > 0 Then
                ' This local dr hides the form's dr, so the chosen list row is not overwritten
                ' here.
                Dim dr As DataRow = dsBirim.Tables(0).Rows(0)
                Dim intSatır As Integer
                Dim strBirim As String

                For intSatır = 1 To 4
                    strBirim = dr("BIRIM" & intSatır.ToString)
                    If strBirim <> "" Then
                        cmbBirim.Items.Add(strBirim)
                    End If
                Next
                dr = Nothing

                If cmbBirim.Items.Count > 0 Then
                    cmbBirim.SelectedIndex = 0
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Clears the entry panel, sets the quantity back to 1 and disables the panel until
    ''' Button_SatirSec enables it again.
    ''' </summary>
    Private Sub MiktarTemizle()
        txtStokKodu.Text = ""
        txtParti.Text = ""
        txtMiktar.Text = "1"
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

    ''' <summary>
    ''' RestrictTxtDecimal decides which keys are dropped; a True result marks the key as handled,
    ''' so it never reaches the box.
    ''' </summary>
    Private Sub txtMiktar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMiktar.KeyPress
        e.Handled = RestrictTxtDecimal(Asc(e.KeyChar))
    End Sub

    ''' <summary>
    ''' Selecting the whole text lets the first keystroke replace the default 1.
    ''' </summary>
    Private Sub txtMiktar_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.GotFocus
        txtMiktar.Select(0, txtMiktar.TextLength)
        inputPanel1.Enabled = True
    End Sub

    ''' <summary>
    ''' Normalises the quantity text, with comma as the decimal mark. Each change to .Text inside
    ''' this handler raises the event again, and the rules are set up so the second pass finds
    ''' nothing more to fix. Empty text or a lone comma becomes 1, selected so the next key replaces
    ''' it.
    ''' </summary>
    Private Sub txtMiktar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.TextChanged
        With txtMiktar
            If .TextLength = 0 Or .Text = "," Then
                .Text = "1"
                .Select(0, 1)
            End If

            ' Example: 05 becomes 5 with the caret after it, while 0,5 keeps its zero because it
            ' contains a comma.
            If .Text.IndexOf(",") < 0 And .TextLength = 2 And .Text.StartsWith("0") Then ' Girilen değer 0 ise sil
                ' ve iki hane varsa virgül yoksa 0 silinsin
                .Text = .Text.Substring(1)
                .Select(1, 0)
            End If


            ' A second comma is removed by dropping the last character, so 1,5, becomes 1,5. This
            ' relies on the new comma having been typed at the end.
            If (.Text.IndexOf(",") <> .Text.LastIndexOf(",")) Then
                .Text = .Text.Substring(0, Len(.Text) - 1)
                .Select(.TextLength, 0)
            End If

            ' btnTamam is enabled only when a stock line is loaded and the text parses. A parse
            ' failure is ignored and leaves the button as it was.
            Dim dblMiktar As Double = 0
            If txtStokKodu.Text.Trim = "" Then
                Exit Sub
            End If
            Try
                dblMiktar = Convert.ToDouble(.Text)
                btnTamam.Enabled = True
            Catch ex As Exception
            End Try

        End With
    End Sub

    Private Sub txtMiktar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.LostFocus
        inputPanel1.Enabled = False
    End Sub

    ''' <summary>
    ''' Enter confirms the quantity just as btnTamam does, and Escape toggles the on-screen input
    ''' panel.
    ''' </summary>
    Private Sub txtMiktar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMiktar.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Button_Tamam()
            Case Keys.Escape
                inputPanel1.Enabled = Not inputPanel1.Enabled
        End Select
    End Sub

    ''' <summary>
    ''' The order and document buttons stay disabled until CariKontrol or Button_Cari confirms a
    ''' customer.
    ''' </summary>
    Private Sub txtCariKodu_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCariKodu.GotFocus
        inputPanel1.Enabled = True
        btnSiparis.Enabled = False
        btnIrsaliye.Enabled = False
    End Sub

    ''' <summary>
    ''' Enter only moves focus to txtCariAdi. That box's GotFocus handler then runs CariKontrol,
    ''' which validates the typed code.
    ''' </summary>
    Private Sub txtCariKodu_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCariKodu.KeyDown
        Select Case e.KeyCode
            Case Keys.F2
                Button_Cari()
            Case Keys.Enter
                txtCariAdi.Focus()
            Case Keys.Escape
                inputPanel1.Enabled = False
        End Select
    End Sub

    ''' <summary>
    ''' Opens the customer list with the typed code and copies the chosen customer's code, name,
    ''' payment plan and currency into the form. The plan value is read the same way as a saved
    ''' ODEME: 0 selects cash, a negative value selects days and puts its magnitude in txtOdemeGun
    ''' (-30 shows 30), and a positive value selects that plan by value. Cancelling falls back to
    ''' CariKontrol on the typed code.
    ''' </summary>
    Private Sub Button_Cari()

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Using frm As New frm_CariListe
            frm.pstrKodu = txtCariKodu.Text.Trim
            frm.pstrUnvani = ""
            frm.pintTip = -1 'hepsini getir
            frm.Owner = Me
            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                txtCariKodu.Text = frm.pstrKodu
                txtCariAdi.Text = frm.pstrUnvani
                Select Case frm.pintOdemePlani
                    Case 0
                        cmbOdeme.SelectedIndex = 0
                    Case Is < 0
                        ' Passing through -1 makes SelectedIndexChanged fire even when index 1 was
                        ' already selected, so the days box is shown and focused.
                        cmbOdeme.SelectedIndex = -1
                        cmbOdeme.SelectedIndex = 1
                        txtOdemeGun.Text = -1 * frm.pintOdemePlani
                        txtOdemeGun.Visible = True
                    Case Else
                        cmbOdeme.SelectedValue = frm.pintOdemePlani
                End Select
                ' The customer's currency number is used directly as a combo position.
                cmbDoviz.SelectedIndex = frm.pintDvzCinsi
                btnSiparis.Enabled = True
                btnIrsaliye.Enabled = True
                txtCariAdi.Focus()
            Else
                CariKontrol()
            End If

        End Using
        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Enter on a grid row does the same as btnSec.
    ''' </summary>
    Private Sub grdListe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdListe.KeyDown
        If e.KeyCode = Keys.Enter Then
            If grdListe.CurrentRowIndex > -1 Then
                Button_SatirSec()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Turns the list into the two save tables. Every list row adds one delivered-total row to
    ''' dsSip, but only rows with MIKTAR above zero add a movement row to dsStokHar, numbered from 0
    ''' without gaps. For example, quantities 0, 5 and 3 give movement rows with SATIRNO 0 and 1,
    ''' plus three dsSip rows. Header values are copied into every movement row. The function
    ''' returns False, after a message, when no row has a quantity or when any step throws, such as
    ''' CInt on a non-numeric document number.
    ''' </summary>
    Private Function StokHarHazirlik() As Boolean

        Try
            ' The local dr and intSatirNo hide the form fields of the same names, so building the
            ' tables leaves the chosen row and the form's counter untouched.
            Dim dr As DataRow
            DatasetTabloHazirlaStokHar()
            DatasetTabloHazirlaSipTeslim()

            Dim intSatirNo As Integer = -1
            Dim dblMiktar As Double
            Dim intCnt As Integer
            Dim intLot As Integer
            Dim strStokKodu As String
            Dim strParti As String

            With dsStokHar.Tables(0)

                For intCnt = 0 To dsListe.Tables(0).Rows.Count - 1
                    dblMiktar = 0
                    intLot = 0
                    strStokKodu = ""
                    strParti = ""

                    strStokKodu = dsListe.Tables(0).Rows(intCnt).Item("STOK KODU")
                    dblMiktar = dsListe.Tables(0).Rows(intCnt).Item("MIKTAR")
                    strParti = dsListe.Tables(0).Rows(intCnt).Item("PARTI")

                    If dblMiktar > 0 Then
                        intSatirNo = intSatirNo + 1
                        dr = .NewRow
                        dr("@FIRMANO") = pintFirmaNo
                        dr("@SERI") = txtEvrakSeri.Text.Trim
                        dr("@EVRAKNO") = CInt(txtEvrakNo.Text.Trim)
                        dr("@TIP") = 0
                        dr("@CINS") = 0
                        dr("@NORMALIADE") = 0
                        dr("@EVRAKTIP") = 13
                        dr("@HARTARIH") = dtpTarih.Value.Date
                        dr("@BELGENO") = ""
                        dr("@BELGETARIHI") = dtpTarih.Value.Date
                        ' The same store is written as both source and target.
                        dr("@KAYNAKDEPO") = cmbDepo.SelectedValue
                        dr("@HEDEFDEPO") = cmbDepo.SelectedValue
                        dr("@ISEMRIKOD") = ""
                        dr("@SATIRNO") = intSatirNo
                        dr("@STOKKODU") = strStokKodu
                        dr("@PARTI") = strParti
                        dr("@LOT") = 0
                        dr("@MIKTAR") = dblMiktar
                        ' The amount is quantity times the line's unit price: 3 units at 12.50
                        ' give 37.5.
                        dr("@TUTAR") = dblMiktar * dsListe.Tables(0).Rows(intCnt).Item("BIRIM FIYAT")
                        dr("@USERNO") = pintUserNo
                        dr("@ACIKLAMA") = ""
                        dr("@CARICINS") = 0
                        dr("@CARIKODU") = txtCariKodu.Text.Trim
                        ' The currency is saved as the combo position, matching how it is loaded
                        ' back.
                        dr("@DVZCINSI") = cmbDoviz.SelectedIndex
                        dr("@SIPRECNO") = dsListe.Tables(0).Rows(intCnt).Item("REC NO")
                        dr("@FATRECNO") = 0
                        ' Payment is encoded in one number: 0 for cash, minus the typed days for
                        ' index 1 (30 days gives -30), and otherwise the plan's NO from
                        ' SelectedValue. A non-numeric day count makes CInt throw, and the save
                        ' stops in the Catch.
                        Select Case cmbOdeme.SelectedIndex
                            Case 0 'Peşin
                                dr("@ODEME") = 0
                            Case 1 'Gün
                                dr("@ODEME") = -1 * CInt(txtOdemeGun.Text)
                            Case Else
                                dr("@ODEME") = cmbOdeme.SelectedValue
                        End Select
                        ' VERGI from the server is treated as a per-unit amount and scaled by the
                        ' quantity.
                        dr("@VERGI") = dsListe.Tables(0).Rows(intCnt).Item("VERGI") * dblMiktar
                        .Rows.Add(dr)
                    End If
                    ' Called for every list row, zero-quantity ones included, so every order line
                    ' gets its total written.
                    If Not SipTeslimHazirlik(intCnt, False) Then
                        Return False
                    End If
                Next
                ' A list with no positive quantity would produce an empty document, so it is
                ' refused here.
                If dsStokHar.Tables(0).Rows.Count = 0 Then
                    frmStatusMessage.Hide()
                    MsgBox("Miktar giriniz!", MsgBoxStyle.Information, "BİLGİ")
                    Return False
                End If
            End With

            Return True

        Catch ex As Exception
            frmStatusMessage.Hide()
            MsgBox("Hata! Blok:StokHarHazirlik" & ControlChars.NewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Adds one delivered-total row for list row inti. For a save, the new total is the earlier
    ''' KARSILANAN MIKTAR plus this document's MIKTAR: 4 already delivered plus 3 now gives 7. For a
    ''' delete, the earlier value is written back alone. dsSip must already exist, so
    ''' DatasetTabloHazirlaSipTeslim has to run first.
    ''' </summary>
    Private Function SipTeslimHazirlik(ByVal inti As Integer, ByVal blnSil As Boolean) As Boolean
        Try
            Dim dr As DataRow
            With dsSip.Tables(0)
                dr = .NewRow
                dr("@RECNO") = dsListe.Tables(0).Rows(inti).Item("REC NO")
                If blnSil Then
                    dr("@MIKTAR") = dsListe.Tables(0).Rows(inti).Item("KARSILANAN MIKTAR")
                Else
                    dr("@MIKTAR") = dsListe.Tables(0).Rows(inti).Item("KARSILANAN MIKTAR") + dsListe.Tables(0).Rows(inti).Item("MIKTAR")
                End If
                .Rows.Add(dr)
            End With
            Return True
        Catch ex As Exception
            frmStatusMessage.Hide()
            MsgBox("Hata! Blok:SipTeslimHazirlik" & ControlChars.NewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try
    End Function

    Private Sub btnSakla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSakla.Click
        Button_Sakla()
    End Sub

    ''' <summary>
    ''' Saves the document in four steps and stops at the first that fails: the field checks, the
    ''' existing-document check, building the tables, and the call to SiparisIrsaliyeKaydet. The
    ''' text result is either a message starting with Hata or the saved document number, which
    ''' replaces txtEvrakNo. Early exits return the default False, and btnSakla_Click does not use
    ''' the result.
    ''' </summary>
    Private Function Button_Sakla() As Boolean
        If Not AlanKontrol() Then
            Exit Function
        End If

        'Kayıt varsa kaydetmesin
        If KayitVarKontrol() Then
            Exit Function
        End If

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        If StokHarHazirlik() Then
            Dim strErrorMessage As String = ""
            strErrorMessage = SiparisIrsaliyeKaydet("sp_EB_StokHarMikroEkle_1", dsStokHar, dsSip)

            System.Windows.Forms.Cursor.Current = Cursors.Default
            If Not strErrorMessage.StartsWith("Hata") Then
                txtEvrakNo.Text = strErrorMessage
                EvrakHareketleri(6, 0, "", txtEvrakNo.Text.Trim, txtEvrakSeri.Text.Trim, "")
                MsgBox(txtEvrakSeri.Text & " - " & txtEvrakNo.Text & " no'lu fiş kaydedildi.", MsgBoxStyle.Information, "BİLGİ")
                blnYeniKayit = False
                ' Lines from orders stay on screen with the number locked and delete and print
                ' enabled. A saved document that was edited is read back through
                ' IrsaliyedenEvrakGetir, so the grid shows what the server stored.
                If blnSiparisten Then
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
        Else
            ' After the tables fail to build, the number fields are unlocked so they can be
            ' corrected.
            txtEvrakNo.Enabled = True
            txtEvrakSeri.Enabled = True
            System.Windows.Forms.Cursor.Current = Cursors.Default
            Return False
        End If
    End Function

    Private Sub btnYazdir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYazdir.Click
        Button_Yazdir()
    End Sub

    ''' <summary>
    ''' Prints the current document through RaporCrystal_2. strFormul holds pipe-separated names and
    ''' oKriter holds the values in the same order, eight of each, so a new criterion needs an entry
    ''' in both and a larger array. The fixed type values are the ones used to save and load the
    ''' document. The outcome is recorded through EvrakHareketleri, with one code for success and
    ''' another for failure or an exception.
    ''' </summary>
    Private Sub Button_Yazdir()
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Try
            ' Called again before pstrUserName, pstrFirma and pstrParamCurrentPrinter are read
            ' below.
            KullaniciParametreAl()
            Dim strFormul As String = ""
            Dim oKriter(7) As Object

            strFormul = "KULLANICI"
            oKriter(0) = pstrUserName
            'Kullanılacak tablolar
            strFormul &= "|FIRMAADI"
            oKriter(1) = pstrFirma
            strFormul &= "|@TIP"
            oKriter(2) = 0
            strFormul &= "|@CINS"
            oKriter(3) = 0
            strFormul &= "|@NORMALIADE"
            oKriter(4) = 0
            strFormul &= "|@EVRAKTIP"
            oKriter(5) = 13
            strFormul &= "|@EVRAKSERI"
            oKriter(6) = txtEvrakSeri.Text.Trim
            strFormul &= "|@EVRAKNO"
            oKriter(7) = CInt(txtEvrakNo.Text.Trim)

            If Not RaporCrystal_2("rpt_Irsaliye.rpt", strFormul, pstrParamCurrentPrinter, 1, oKriter) Then
                EvrakHareketleri(6, 7, "", txtEvrakNo.Text, txtEvrakSeri.Text.Trim, "")
                System.Windows.Forms.Cursor.Current = Cursors.Default
            Else
                EvrakHareketleri(6, 6, "", txtEvrakNo.Text, txtEvrakSeri.Text.Trim, "")
                System.Windows.Forms.Cursor.Current = Cursors.Default
                MsgBox("Yazıcıya gönderildi.", MsgBoxStyle.Information, "BİLGİ")
            End If
        Catch ex As Exception
            EvrakHareketleri(6, 7, "", txtEvrakNo.Text, txtEvrakSeri.Text.Trim, "")
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:Yazdır " & ControlChars.NewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    ''' <summary>
    ''' The whole text is selected so that typing replaces the series.
    ''' </summary>
    Private Sub txtEvrakSeri_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEvrakSeri.GotFocus
        txtEvrakSeri.Select(0, txtEvrakSeri.TextLength)
        inputPanel1.Enabled = True
    End Sub

    Private Sub txtEvrakSeri_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEvrakSeri.LostFocus
        inputPanel1.Enabled = False
    End Sub

    ''' <summary>
    ''' RestrictTxtNumeric filters the keys, because the document number is passed through CInt when
    ''' saving, loading, checking and printing.
    ''' </summary>
    Private Sub txtEvrakNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEvrakNo.KeyPress
        e.Handled = RestrictTxtNumeric(Asc(e.KeyChar))
    End Sub

    ''' <summary>
    ''' Checks the header fields in a fixed order and stops at the first problem, switching to the
    ''' first tab and focusing the control to fix. It also refuses an empty list and leaves the
    ''' payment plan to OdemePlaniKontrol.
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

        If Not OdemePlaniKontrol() Then
            Return False
        End If
        Return True
    End Function

    Private Sub btnEvrakSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEvrakSil.Click
        Button_EvrakSil()
    End Sub

    ''' <summary>
    ''' Deletes the shown document after confirmation. FaturalasmisKontrol blocks the delete when
    ''' the document is invoiced or cannot be read. The delete sends the key row plus one dsSip row
    ''' per list line, each carrying KARSILANAN MIKTAR without this document's MIKTAR, so order
    ''' totals go back to that value. A result not starting with Hata is written into txtEvrakNo
    ''' before logging, and the form is then reset.
    ''' </summary>
    Private Sub Button_EvrakSil()
        If MsgBox("Evrağı silmek istediğinize emin misiniz?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "EVRAK SİL") = vbYes Then

            If FaturalasmisKontrol() Then
                Exit Sub
            End If

            If StokHarSilHazirlik() Then
                DatasetTabloHazirlaSipTeslim()
                ' The loop stops at the first row that fails; SipTeslimHazirlik has already shown
                ' the error for it.
                For intCnt As Integer = 0 To dsListe.Tables(0).Rows.Count - 1
                    If Not SipTeslimHazirlik(intCnt, True) Then
                        Exit For
                    End If
                Next

                Dim strErrorMessage As String = ""
                strErrorMessage = SiparisIrsaliyeSil(dsStokHarSil, dsSip)

                System.Windows.Forms.Cursor.Current = Cursors.Default
                If Not strErrorMessage.StartsWith("Hata") Then
                    txtEvrakNo.Text = strErrorMessage
                    EvrakHareketleri(6, 1, "", txtEvrakNo.Text.Trim, txtEvrakSeri.Text.Trim, "")
                    MsgBox("Evrak silindi.", MsgBoxStyle.Information, "BİLGİ")
                    Temizle()
                Else
                    MsgBox("Silme sırasında hata oluştu.", MsgBoxStyle.Critical, "HATA")
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Builds the single key row that identifies the document to delete, using the same fixed
    ''' values StokHarHazirlik writes. CInt on the document number can throw, in which case the
    ''' function returns False after a message.
    ''' </summary>
    Private Function StokHarSilHazirlik() As Boolean
        Try
            Dim dr As DataRow

            DatasetTabloHazirlaStokHarSil()
            With dsStokHarSil
                dr = .Tables(0).NewRow
                dr("@FIRMANO") = pintFirmaNo
                dr("@SERI") = txtEvrakSeri.Text.Trim
                dr("@EVRAKNO") = CInt(txtEvrakNo.Text)
                dr("@TIP") = 0
                dr("@CINS") = 0
                dr("@NORMALIADE") = 0
                dr("@EVRAKTIP") = 13
                .Tables(0).Rows.Add(dr)
            End With
            Return True
        Catch ex As Exception
            frmStatusMessage.Hide()
            MsgBox("Hata! Blok:StokHarSilHazirlik" & ControlChars.NewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try
    End Function

    Private Sub btnIrsaliye_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIrsaliye.Click
        Button_Irsaliye()
    End Sub

    ''' <summary>
    ''' Opens the list of saved documents filtered by customer and barcode. On OK, the chosen
    ''' series, number and customer are copied in and the document is loaded.
    ''' </summary>
    Private Sub Button_Irsaliye()
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Using frm As New frm_MalKabulListe
            frm.pstrEvrakSeri = ""
            frm.pintEvrakNo = 0
            frm.pstrCariKodu = txtCariKodu.Text.Trim
            frm.pstrBarkod = txtBarkod.Text.Trim
            frm.Owner = Me

            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                txtEvrakSeri.Text = frm.pstrEvrakSeri
                txtEvrakNo.Text = frm.pintEvrakNo
                txtCariKodu.Text = frm.pstrCariKodu
                IrsaliyedenEvrakGetir()
            End If
        End Using
        txtBarkod.Text = ""
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Loads a saved document by series and number and fills the header from its first row. A
    ''' FATURA NO above zero on that row makes the form read-only: entry, save, delete and number
    ''' fields are disabled, while printing stays available. A Nothing result shows an error and
    ''' resets the form. An empty result leaves the grid bound to the empty table from
    ''' DatasetTabloHazirla. The view is sorted by STOK KODU, which is why choosing a row maps view
    ''' positions back to rows.
    ''' </summary>
    Private Sub IrsaliyedenEvrakGetir()
        DatasetTabloHazirla()

        Dim strParam As String = ""
        Dim oYetki(5) As Object
        strParam &= "@TIP|@CINS|@NORMALIADE|@EVRAKTIP|@EVRAKSERI|@EVRAKNO"
        oYetki(0) = 0
        oYetki(1) = 0
        oYetki(2) = 0
        oYetki(3) = 13
        oYetki(4) = txtEvrakSeri.Text
        oYetki(5) = CInt(txtEvrakNo.Text)
        dsListe = WebServisIslem(0, "sp_EB_IrsaliyeSec_1", strParam, oYetki)
        If Not IsNothing(dsListe) Then
            With dsListe.Tables(0)
                .TableName = "IRSALIYE"
                ' Assigning PrimaryKey throws if two rows share both of these values.
                Dim pk(1) As DataColumn
                pk(0) = .Columns("STOK KODU")
                pk(1) = .Columns("SATIR NO")
                ' Keyed on STOK KODU with SATIR NO, so the same stock code may appear on two lines.
                .PrimaryKey = pk
            End With
            If dsListe.Tables(0).Rows.Count > 0 Then
                With dsListe.Tables(0)
                    If .Rows(0).Item("FATURA NO") > 0 Then
                        blnFaturalasmis = True
                        MsgBox("Faturalaşmış irsaliye üzerinde değişiklik yapılamaz.", MsgBoxStyle.Exclamation, "UYARI")
                    End If
                    pnlEvrak.Enabled = Not blnFaturalasmis
                    txtEvrakSeri.Enabled = False
                    txtEvrakNo.Enabled = False
                    pnlListeyeEkle.Enabled = True  'grid ekleme kısmını göster
                    pnlMiktar.Visible = Not blnFaturalasmis ' miktar giriş kısmı görünür olacak
                    btnSakla.Enabled = Not blnFaturalasmis
                    btnEvrakSil.Enabled = Not blnFaturalasmis
                    btnYazdir.Enabled = True
                    pnlCari.Enabled = False
                    pnlSiparis.Visible = False
                    pnlEvrakNo.Visible = True
                    pnlEvrakNo.Enabled = Not blnFaturalasmis
                    txtEvrakSeri.Text = .Rows(0).Item("SERI")
                    txtEvrakNo.Text = .Rows(0).Item("EVRAK NO")
                    dtpTarih.Value = .Rows(0).Item("TARIH")
                    txtCariKodu.Text = .Rows(0).Item("CARI KODU")
                    txtCariAdi.Text = .Rows(0).Item("CARI ADI")
                    cmbDepo.SelectedValue = .Rows(0).Item("DEPO")
                    cmbDoviz.SelectedIndex = .Rows(0).Item("DOVIZ")

                    txtOdemeGun.Visible = False
                    ' ODEME uses the same encoding StokHarHazirlik writes: 0 is cash, a negative
                    ' value is days (-45 shows 45 in the days box), and anything else is a plan
                    ' NO.
                    Select Case .Rows(0).Item("ODEME")
                        Case 0 'Peşin
                            cmbOdeme.SelectedIndex = 0
                        Case Is < 0 'Gün
                            cmbOdeme.SelectedIndex = -1
                            cmbOdeme.SelectedIndex = 1
                            txtOdemeGun.Text = -1 * .Rows(0).Item("ODEME")
                            txtOdemeGun.Visible = True
                        Case Else
                            cmbOdeme.SelectedValue = .Rows(0).Item("ODEME")
                    End Select
                End With

                With dsListe.Tables(0).DefaultView
                    .AllowDelete = False
                    .Sort = "STOK KODU"
                    grdListe.DataSource = dsListe.Tables(0).DefaultView
                End With

                ' Marks the document as saved and loaded from the server, so a later save takes
                ' the existing-document path in KayitVarKontrol and reloads afterwards.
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
            MsgBox("Evrak okunamadı!", MsgBoxStyle.Critical, "UYARI")
            Temizle()
        End If

    End Sub

    ''' <summary>
    ''' The days box is shown only for the fixed "days" entry at index 1, and it takes focus so the
    ''' count can be typed.
    ''' </summary>
    Private Sub cmbOdeme_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbOdeme.SelectedIndexChanged
        txtOdemeGun.Visible = (cmbOdeme.SelectedIndex = 1)
        If cmbOdeme.SelectedIndex = 1 Then
            txtOdemeGun.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the save must not go ahead. If no document exists with this number, it
    ''' returns False. An existing document blocks a new record, and blocks an already saved one
    ''' only when it is invoiced; a saved, uninvoiced document returns False so it can be saved
    ''' again. A failed lookup also returns True, without a message. Example: a new record whose
    ''' number 125 already exists gets the message and True.
    ''' </summary>
    Private Function KayitVarKontrol() As Boolean

        Dim ds As DataSet
        Dim strParam As String = ""
        Dim oYetki(5) As Object
        strParam &= "@TIP|@CINS|@NORMALIADE|@EVRAKTIP|@EVRAKSERI|@EVRAKNO"
        oYetki(0) = 0
        oYetki(1) = 0
        oYetki(2) = 0
        oYetki(3) = 13
        oYetki(4) = txtEvrakSeri.Text
        oYetki(5) = CInt(txtEvrakNo.Text.Trim)
        ds = WebServisIslem(0, "sp_EB_IrsaliyeSec_1", strParam, oYetki)

        If Not IsNothing(ds) Then
            If ds.Tables(0).Rows.Count > 0 Then
                If blnYeniKayit Then
                    MsgBox(String.Format("{0} - {1} no'lu irsaliye mevcut.Evrak numarasını kontrol edip yeniden deneyiniz.", txtEvrakSeri.Text, txtEvrakNo.Text), MsgBoxStyle.Exclamation, "UYARI")
                    TabControl1.SelectedIndex = 0
                    txtEvrakNo.Focus()
                ElseIf ds.Tables(0).Rows(0).Item("FATURA NO") > 0 Then
                    MsgBox(String.Format("{0} - {1} no'lu irsaliye faturalaşmış.", txtEvrakSeri.Text, txtEvrakNo.Text), MsgBoxStyle.Exclamation, "UYARI")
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

    ''' <summary>
    ''' Returns True when deletion must stop: the document is invoiced, with a message, or the
    ''' lookup failed, without one. A missing document or an uninvoiced one returns False.
    ''' </summary>
    Private Function FaturalasmisKontrol() As Boolean
        Dim ds As DataSet
        Dim strParam As String = ""
        Dim oYetki(5) As Object
        strParam &= "@TIP|@CINS|@NORMALIADE|@EVRAKTIP|@EVRAKSERI|@EVRAKNO"
        oYetki(0) = 0
        oYetki(1) = 0
        oYetki(2) = 0
        oYetki(3) = 13
        oYetki(4) = txtEvrakSeri.Text
        oYetki(5) = CInt(txtEvrakNo.Text.Trim)
        ds = WebServisIslem(0, "sp_EB_IrsaliyeSec_1", strParam, oYetki)
        If Not IsNothing(ds) Then
            If ds.Tables(0).Rows.Count > 0 Then
                If ds.Tables(0).Rows(0).Item("FATURA NO") > 0 Then
                    MsgBox(String.Format("{0} - {1} no'lu irsaliye faturalaşmış.", txtEvrakSeri.Text, txtEvrakNo.Text), MsgBoxStyle.Exclamation, "UYARI")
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

    Private Sub btnCari_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCari.Click
        Button_Cari()
    End Sub

    Private Sub txtCariKodu_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCariKodu.LostFocus
        inputPanel1.Enabled = False
    End Sub

    ''' <summary>
    ''' Validates the typed customer code while a new record is being built, and does nothing once a
    ''' document has been saved or loaded. Only exactly one match is accepted: its code replaces the
    ''' typed text, its payment plan and currency are applied as in Button_Cari, and the order and
    ''' document buttons are enabled. No match, or several matches, clear the name and send focus
    ''' back to the code. A failed lookup leaves the buttons disabled.
    ''' </summary>
    Private Sub CariKontrol()
        If Not blnYeniKayit Then
            Exit Sub
        End If

        btnSiparis.Enabled = False
        btnIrsaliye.Enabled = False
        If txtCariKodu.Text.Trim = "" Then
            txtCariAdi.Text = ""
            txtCariKodu.Focus()
        Else
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            Dim ds As DataSet
            Dim strParam As String = ""
            Dim oYetki(1) As Object
            strParam &= "@KOD|@TIP"
            oYetki(0) = txtCariKodu.Text
            ' @TIP -1 is the same value passed to frm_CariListe in Button_Cari.
            oYetki(1) = -1
            ds = WebServisIslem(0, "sp_EB_CariSec_1", strParam, oYetki)
            If Not IsNothing(ds) Then
                Select Case ds.Tables(0).Rows.Count
                    Case 0
                        txtCariAdi.Text = ""
                        txtCariKodu.Focus()
                        System.Windows.Forms.Cursor.Current = Cursors.Default
                    Case 1
                        With ds.Tables(0).Rows(0)
                            txtCariKodu.Text = .Item("KODU")
                            txtCariAdi.Text = .Item("ISMI")
                            Select Case .Item("ODEME PLANI")
                                Case 0
                                    cmbOdeme.SelectedIndex = 0
                                Case Is < 0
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
                        System.Windows.Forms.Cursor.Current = Cursors.Default
                    Case Else
                        txtCariAdi.Text = ""
                        txtCariKodu.Focus()
                        System.Windows.Forms.Cursor.Current = Cursors.Default
                End Select
            End If
        End If

    End Sub

    ''' <summary>
    ''' Entering the name box is how a typed code gets checked, since Enter in the code box moves
    ''' focus here.
    ''' </summary>
    Private Sub txtCariAdi_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCariAdi.GotFocus
        CariKontrol()
    End Sub

    ''' <summary>
    ''' Clears the barcode filter used by both list dialogs.
    ''' </summary>
    Private Sub btnBarkodSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBarkodSil.Click
        txtBarkod.Text = ""
    End Sub

End Class
End Namespace
