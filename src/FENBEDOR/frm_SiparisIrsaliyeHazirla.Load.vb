' Prepares the form for matching a customer order to a waybill, and checks whether that order
' changed on the server since the waybill was started. Load first builds the grid columns and
' fills the depot and currency combos from stored procedures, then creates the empty in-memory
' tables, then calls Temizle to reset every field. Temizle and BarkodTemizle are the shared reset
' points: one for a whole order, one for a single scanned item. FarkKontrol reads the order
' headers for the scanned order barcode and, if the order changed, either blocks the user, opens a
' difference form, or updates the order and reloads it.
Option Explicit On

Imports DataGridCustomColumns

Namespace FENBEDOR
Partial Public Class frm_SiparisIrsaliyeHazirla
    Inherits System.Windows.Forms.Form

#Region "Form Kodlar"

#Region "Form Kodlar Degiskenler"

#End Region

#Region "Form Kodlar Event Prosedurler"

    ''' <summary>
    ''' F3 goes through the same confirmation prompt as the exit button.
    ''' </summary>
    Private Sub frm_SiparisIrsaliyeHazirla_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F3 Then
            Button_Cikis()
        End If
    End Sub

    ''' <summary>
    ''' Grid columns are styled before DatasetTabloHazirla binds the list, and the combos are filled
    ''' before Temizle sets their SelectedIndex to -1.
    ''' </summary>
    Private Sub frm_SiparisIrsaliyeHazirla_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GridKolonHazirla()
        GenelParametreler()
        ComboDepoDoldur(cmbSipDepo)
        ComboDepoDoldur(cmbIrsDepo)
        ComboDovizDoldur()
        DatasetTabloHazirla()
        DatasetTabloHazirlaBirim()
        DatasetTabloHazirlaSipDurum()
        DatasetTabloHazirlaSipTeslim()
        DatasetTabloHazirlaStokHar()
        DatasetTabloHazirlaStokHarSil()
        Temizle()
        ' Temizle can return early when the version check fails or pblnGuncelle is set, so the
        ' order barcode box is cleared here either way.
        txtSipBarkod.Text = ""
    End Sub

    Private Sub btnCikis_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Button_Cikis()
    End Sub

#End Region

#Region "Form Kodlar Islem Fonksiyonlari"

    Private Sub Button_Cikis()

        ' Only a Yes answer closes the form; No leaves everything as it was.
        If MsgBox("Çıkmak istediğinize emin misiniz?", CType(MsgBoxStyle.Question + MsgBoxStyle.YesNo, MsgBoxStyle), "Çıkış") = CType(MsgBoxResult.Yes, MsgBoxResult) Then
            Close()
        End If

    End Sub

    Private Sub Button_Yeni()

        Temizle()

        txtSipBarkod.Text = ""

    End Sub

    ''' <summary>
    ''' Resets the form to the state it needs before a new order barcode is scanned. It does nothing
    ''' at all when VersiyonKontrol fails or an update is in progress (pblnGuncelle).
    ''' </summary>
    Private Sub Temizle()

        If Not VersiyonKontrol() Then Exit Sub
        If pblnGuncelle Then Exit Sub


        blnIrsTarihGuncelle = True
        strEximKodu = ""

        ' Dropping the header rows makes the next FarkKontrol read them fresh from the server.
        dsBarkod = Nothing

        blnIrsHazir = False '09.07.2008'de eklendi

        blnSiparisKapandi = False

        txtSipCariKodu.Text = ""
        txtSipCariAdi.Text = ""
        txtSipSeri.Text = ""
        txtSipNo.Text = ""
        Dim dteSysOrtak As Date
        ' Dates come from the server clock, not the device clock. A result equal to the default
        ' Date value is treated as a failed read, and the form closes.
        dteSysOrtak = ServerTarihi()
        If dteSysOrtak = #12:00:00 AM# Then
            Close()
            Exit Sub
        Else
            dteSysOrtak = CType(dteSysOrtak.Date, Date)
        End If

        dtpSipTarih.Value = dteSysOrtak.Date
        dtpTeslimTarihi.Value = dteSysOrtak.Date
        cmbSipDepo.SelectedIndex = -1
        cmbSipDoviz.SelectedIndex = -1

        txtIrsCariKodu.Text = ""
        txtIrsCariAdi.Text = ""
        txtIrsSeri.Text = ""
        ' The waybill series starts empty and the waybill number starts as the text "0".
        txtIrsNo.Text = "0"
        dtpIrsTarih.Value = dteSysOrtak.Date
        cmbIrsDoviz.SelectedIndex = -1
        cmbIrsDepo.SelectedIndex = -1

        pnlListeyeEkle.Enabled = False
        blnSec = False

        pnlIslemler.Visible = True
        pnlMiktar.Visible = True
        pnlBarkod.Visible = True
        pnlSipBarkod.Enabled = True

        ' Waybill operations, btnAracDurum and printing stay disabled until an order is loaded.
        pnlIrsaliyeIslemler.Enabled = False
        btnAracDurum.Enabled = False
        btnYazdir.Enabled = False
        lblDurum1.Visible = False
        lblDurum2.Visible = False

        ' Clearing the rows keeps the existing table and its grid binding; the table is only
        ' rebuilt when dsListe does not exist.
        If Not dsListe Is Nothing Then
            dsListe.Tables(0).Rows.Clear()
        Else
            DatasetTabloHazirla()
        End If

        TabControl1.SelectedIndex = 0

        ' BarkodTemizle moves focus to the item barcode box, so the order barcode box must take
        ' focus after it, not before.
        BarkodTemizle()

        txtSipBarkod.Focus()

    End Sub

    ''' <summary>
    ''' Resets the state for a single scanned item: the three quantities, the unit pointer, barcode,
    ''' stock code and name, and the selected grid row. The quantity box goes back to "1". When
    ''' blnMiktarOtomatik is True, the quantity and operation panels are hidden.
    ''' </summary>
    Private Sub BarkodTemizle()

        objSatir = Nothing

        dblIrsaliyeMiktar = 0
        dblKarsilananMiktar = 0
        dblSiparisMiktar = 0

        lblOncekiMiktar.Text = ""
        intBirimPntr = 0
        strBarkod = ""
        strStokKodu = ""
        strStokAdi = ""

        txtMiktar.Text = "1"
        txtBarkod.Text = ""

        pnlMiktar.Enabled = False
        pnlMiktar.Visible = Not blnMiktarOtomatik
        pnlIslemler.Visible = Not blnMiktarOtomatik
        btnEkle.Enabled = False
        btnCikar.Enabled = False
        btnSil.Enabled = False
        blnSec = False

        ' CurrentRowIndex is -1 when no row is current, so UnSelect is only called on a real row.
        If grdListe.CurrentRowIndex > -1 Then grdListe.UnSelect(grdListe.CurrentRowIndex)

        txtBarkod.Focus()

    End Sub

    ''' <summary>
    ''' Returns 0 when no order behind the barcode changed, 1 when work must stop (nothing found, a
    ''' read failed, the user cancelled, or an update failed), and 3 when the order was updated and
    ''' reloaded through Temizle and BarkoddanSiparisGetir.
    ''' </summary>
    Private Function FarkKontrol() As Byte

        Dim blnEvrakDegisti As Boolean
        Dim intTekrar As Integer
        Dim objDS As DataView

        Dim strParamName As String = "@BARKOD"
        Dim objParamValue(0) As Object
        objParamValue(0) = txtSipBarkod.Text.Trim

        ' One barcode can return several header rows. Each row names a separate order document by
        ' series, number, TIP and CINS, and each one is checked.
        dsBarkod = WebServisIslem(0, "sp_EB_FenbedorSiparisBaslik_1_SecBarkoddan", strParamName, objParamValue)

        If dsBarkod Is Nothing Then Return 1

        If dsBarkod.Tables(0).Rows.Count = 0 Then Return 1

        Cursor.Current = Cursors.WaitCursor

        blnEvrakDegisti = False

        strParamName = "@SERI|@NO|@TIP|@CINS"

        ' Preserve keeps slot 0; every slot is overwritten for each header row in the loop.
        ReDim Preserve objParamValue(3)

        For intTekrar = 0 To dsBarkod.Tables(0).Rows.Count - 1

            With dsBarkod.Tables(0).Rows(intTekrar)
                objParamValue(0) = .Item("EVRAKSERI")
                objParamValue(1) = .Item("EVRAKNO")
                objParamValue(2) = .Item("TIP")
                objParamValue(3) = .Item("CINS")
            End With

            Dim ds As DataSet = FenbedorWebService.Kayit_Oku("sp_EB_FenbedorSiparisFarkKontrol", strParamName, objParamValue)

            If ds Is Nothing Then
                Cursor.Current = Cursors.Default
                MsgBox("Kayit okunamadı!" & "Lütfen tekrar deneyin!", MsgBoxStyle.Exclamation, "UYARI")
                Return 1
            End If

            ' DUR True marks a changed order. If DEVAMET is False, the change is still in progress
            ' and the method returns 1 at once. Example with two rows: the first has DUR False,
            ' the second has DUR True and DEVAMET True, so blnEvrakDegisti ends True and checking
            ' continues.
            If ds.Tables(0).Rows.Count > 0 Then
                If ds.Tables(0).Rows(0).Item("DUR") = True Then
                    If ds.Tables(0).Rows(0).Item("DEVAMET") = False Then
                        Cursor.Current = Cursors.Default
                        MsgBox("Sipariş evrağında değişiklik yapılmıştır." & _
                               "Ancak henüz işlem tamamlanmadığı için daha sonra yeniden deneyiniz.", _
                               MsgBoxStyle.Exclamation, "UYARI")
                        Return 1
                    Else
                        blnEvrakDegisti = True
                    End If
                End If
            End If

        Next intTekrar

        ' No order changed, so the caller can carry on with the current data.
        If Not blnEvrakDegisti Then Return 0

        'EVRAK SERÝ VE NO'DAN DEÐÝÞEN DEÐÝÞMEYEN TÜM BÝLGÝLERÝ CEKECEGIZ

        DatasetTabloHazirlaFark()

        For intTekrar = 0 To dsBarkod.Tables(0).Rows.Count - 1

            strParamName = "@SIPSERI|@SIPNO"
            ReDim Preserve objParamValue(1)
            objParamValue(0) = dsBarkod.Tables(0).Rows(intTekrar).Item("EVRAKSERI")
            objParamValue(1) = dsBarkod.Tables(0).Rows(intTekrar).Item("EVRAKNO")

            ' Difference rows for each order are renamed to IRSALIYE so that Merge collects the
            ' rows of every order under one table name.
            Dim dsIrs As DataSet = WebServisIslem(0, "sp_EB_FenbedorSiparisIrsaliyeFark_1_Sec", strParamName, objParamValue)

            If dsIrs Is Nothing Then
                ' A failed read discards the rows already merged from earlier orders.
                dsFark.Tables(0).Rows.Clear()
                Cursor.Current = Cursors.Default
                MsgBox("Kayit okunamadı!" & "Lütfen tekrar deneyin!", MsgBoxStyle.Exclamation, "UYARI")
                Return 1
            Else
                If dsIrs.Tables(0).Rows.Count > 0 Then
                    dsIrs.Tables(0).TableName = "IRSALIYE"
                    dsFark.Merge(dsIrs)
                End If
            End If

        Next intTekrar

        objDS = dsFark.Tables(0).DefaultView
        ' Keeps the lines where the order now asks for less than the waybill already holds.
        ' Example: SIPARIS MIKTAR 5 and IRSALIYE MIKTAR 8 gives a kept line, so the user must
        ' correct the order.
        objDS.RowFilter = "[SIPARIS MIKTAR] < [IRSALIYE MIKTAR]"

        If objDS.Count > 0 Then

            Cursor.Current = Cursors.Default
            MsgBox("Sipariş evrağında değişiklik yapılmıştır. Düzeltmeleri yapınız!", _
                   MsgBoxStyle.Exclamation, "UYARI")

            Cursor.Current = Cursors.WaitCursor
            Dim strSipBarkod As String = txtSipBarkod.Text.Trim

            ' The difference form gets the order barcode, the header rows and the merged
            ' difference rows. Only an OK result resets the form and reloads the order with return
            ' 3; any other result returns 1.
            Dim farkFrm As New frm_SiparisIrsaliyeFark

            farkFrm.strSipBarkod = strSipBarkod
            farkFrm.dsBarkod = dsBarkod
            farkFrm.dsListe = dsFark

            Dim dlgSonuc As DialogResult = farkFrm.ShowDialog()
            farkFrm.Dispose()
            If dlgSonuc = DialogResult.OK Then
                Temizle()
                BarkoddanSiparisGetir()
                Return 3
            Else
                Return 1
            End If

        Else
            ' No line exceeds its order quantity, so each order is updated in turn. A result text
            ' starting with "Hata", or an exception, stops the loop and returns 1.
            Dim strGuncelleme As String = ""
            For intTekrar = 0 To dsBarkod.Tables(0).Rows.Count - 1

                strGuncelleme = ""

                Try
                    strGuncelleme = IrsaliyeSiparisGuncelle(Nothing, Nothing, _
                    CType(dsBarkod.Tables(0).Rows(intTekrar).Item("EVRAKSERI"), String), _
                    CType(dsBarkod.Tables(0).Rows(intTekrar).Item("EVRAKNO"), Integer), pintUserNo)
                Catch exp As Exception
                    MsgBox("error: " & exp.Message, MsgBoxStyle.Information, "HATA")
                    Return 1
                End Try

                If strGuncelleme.StartsWith("Hata") Then
                    Cursor.Current = Cursors.Default
                    MsgBox("Hata! İşlem iptal edildi." & _
                               vbNewLine & "Blok:Fark_Kontrol Sipariş Güncelle" & _
                               vbNewLine & strGuncelleme, MsgBoxStyle.Critical, "HATA")
                    Return 1
                End If

            Next

            Cursor.Current = Cursors.Default
            MsgBox("Sipariş güncellendi!", MsgBoxStyle.Information, "BİLGİ")
            ' After every order is updated, the form is reset and the order is read again by its
            ' barcode.
            Temizle()
            BarkoddanSiparisGetir()
            Return 3
        End If

    End Function

    Private Sub ComboDepoDoldur(ByVal cmb As ComboBox)

        Dim strParamName As String = "@DEPOLAR"
        Dim objParamValue(0) As Object
        objParamValue(0) = ""

        cmb.DataSource = Nothing

        Try
            Dim ds As DataSet = WebServisIslem(0, "sp_EB_DepoSecNodan", strParamName, objParamValue)

            If Not ds Is Nothing Then
                With cmb
                    .DataSource = ds.Tables(0)
                    .DisplayMember = "DEPO ADI"
                    .ValueMember = "DEPO NO"
                    .SelectedIndex = -1
                End With
            End If
        Catch exp As Exception
            MsgBox("Hata! Blok:ComboDepoDoldur" & _
                   vbNewLine & "Mesaj:" & exp.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Both currency combos are bound to the same table, with the same display and value columns
    ''' and no selection.
    ''' </summary>
    Private Sub ComboDovizDoldur()

        cmbSipDoviz.DataSource = Nothing
        cmbIrsDoviz.DataSource = Nothing

        Try

            Dim dsDoviz As DataSet = WebServisIslem(0, "sp_EB_DovizGetir_1", "", Nothing)

            If Not dsDoviz Is Nothing Then
                With cmbSipDoviz
                    .DataSource = dsDoviz.Tables(0)
                    .DisplayMember = "ADI"
                    .ValueMember = "DOVIZNO"
                    .SelectedIndex = -1
                End With

                With cmbIrsDoviz
                    .DataSource = dsDoviz.Tables(0)
                    .DisplayMember = "ADI"
                    .ValueMember = "DOVIZNO"
                    .SelectedIndex = -1
                End With
            End If

        Catch exp As Exception
            MsgBox("Hata! Blok:ComboDovizDoldur" & _
                   vbNewLine & "Mesaj:" & exp.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Creates an empty unit table for cmbBirim; the selected value is BIRIMPNTR and the shown text
    ''' is BIRIM.
    ''' </summary>
    Private Sub DatasetTabloHazirlaBirim()

        dsBirim = New DataSet
        dsBirim.Tables.Add("BIRIM")

        With dsBirim.Tables(0)
            .Columns.Add("BIRIMPNTR", Type.GetType("System.Int32")).DefaultValue = 0
            .Columns.Add("BIRIM", Type.GetType("System.String")).DefaultValue = ""
        End With

        cmbBirim.DataSource = dsBirim.Tables(0)
        cmbBirim.DisplayMember = "BIRIM"
        cmbBirim.ValueMember = "BIRIMPNTR"

    End Sub

    ''' <summary>
    ''' Builds the empty IRSALIYE table behind the grid. SATIR NO defaults to -1 and the other
    ''' numbers default to 0. The names ISKYUZDE2 and ISKYUZDE3 end with a space, so any lookup must
    ''' use the same spelling.
    ''' </summary>
    Private Sub DatasetTabloHazirla()

        Try

            dsListe = New DataSet
            dsListe.Tables.Add("IRSALIYE")
            With dsListe.Tables("IRSALIYE")
                '---------------------------------------------------------
                .Columns.Add("REC NO", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("SATIR NO", Type.GetType("System.Int32")).DefaultValue = -1
                .Columns.Add("BARKOD", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("STOK KODU", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("STOK ADI", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("SIPARIS MIKTAR", Type.GetType("System.Double")).DefaultValue = 0.0
                .Columns.Add("KARSILANAN MIKTAR", Type.GetType("System.Double")).DefaultValue = 0.0
                .Columns.Add("KALAN MIKTAR", Type.GetType("System.Double")).DefaultValue = 0.0
                .Columns.Add("IRSALIYE MIKTAR", Type.GetType("System.Double")).DefaultValue = 0.0
                .Columns.Add("ISKYUZDE1", Type.GetType("System.Double")).DefaultValue = 0.0
                .Columns.Add("ISKYUZDE2 ", Type.GetType("System.Double")).DefaultValue = 0.0
                .Columns.Add("ISKYUZDE3 ", Type.GetType("System.Double")).DefaultValue = 0.0
                '---------------------------------------------------------
            End With

            Dim objDv As DataView

            objDv = dsListe.Tables(0).DefaultView
            ' The grid shows the view, so rows cannot be deleted through it.
            objDv.AllowDelete = False

            ' Rows are shown grouped by stock code, and in REC NO order within each code.
            objDv.Sort = "STOK KODU, REC NO"
            grdListe.DataSource = objDv

        Catch exp As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirla" & _
                   vbNewLine & _
                   "Mesaj:" & _
                   exp.Message, MsgBoxStyle.Critical, "HATA")
        End Try

    End Sub

    ''' <summary>
    ''' Builds the grid column styles. Widths are shares of the grid width at the time of the call:
    ''' 0, 30, 20, 23 and 23 percent. Example: a 240 pixel grid gives 0, 72, 48, 55 and 55, because
    ''' 240*23/100 = 55.2 is converted to 55.
    ''' </summary>
    Private Sub GridKolonHazirla()

        Try

            Dim clrAlternateColor As System.Drawing.Color
            clrAlternateColor = pclrAlternate

            grdTableStyle.GridColumnStyles.Clear()

            'BARKOD
            Dim txtTextBox0 As New DataGridCustomTextBoxColumn
            With txtTextBox0
                .Owner = grdListe
                .HeaderText = "Barkod"
                .MappingName = "BARKOD"
                ' A width of 0 keeps the barcode column bound but not visible.
                .Width = 0
                .AlternatingBackColor = clrAlternateColor
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(txtTextBox0)

            'STOK KODU
            Dim txtTextBox1 As New DataGridCustomTextBoxColumn
            With txtTextBox1
                .Owner = grdListe
                .HeaderText = "Kodu"
                .MappingName = "STOK KODU"
                .Width = CType(grdListe.Width * 30 / 100, Integer)
                .AlternatingBackColor = clrAlternateColor
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(txtTextBox1)

            'STOK ADI
            Dim txtTextBox8 As New DataGridCustomTextBoxColumn
            With txtTextBox8
                .Owner = grdListe
                .HeaderText = "Adı"
                .MappingName = "STOK ADI"
                .Width = CType(grdListe.Width * 20 / 100, Integer)
                .AlternatingBackColor = clrAlternateColor
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(txtTextBox8)


            'KALAN MIKTAR
            Dim txtTextBox6 As New DataGridCustomTextBoxColumn
            With txtTextBox6
                .Owner = grdListe
                .HeaderText = "Kalan"
                .MappingName = "KALAN MIKTAR"
                .Format = ("#,##0.00")
                .Width = CType(grdListe.Width * 23 / 100, Integer)
                .Alignment = HorizontalAlignment.Right
                .AlternatingBackColor = clrAlternateColor
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(txtTextBox6)

            'IRS MIKTAR
            Dim txtTextBox7 As New DataGridCustomTextBoxColumn
            With txtTextBox7
                .Owner = grdListe
                .HeaderText = "Karşılanan"
                ' The column headed "Karşılanan" shows IRSALIYE MIKTAR. SIPARIS MIKTAR and
                ' KARSILANAN MIKTAR have no column in the grid.
                .MappingName = "IRSALIYE MIKTAR"
                .Format = ("#,##0.00")
                .Width = CType(grdListe.Width * 23 / 100, Integer)
                .Alignment = HorizontalAlignment.Right
                .AlternatingBackColor = clrAlternateColor
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(txtTextBox7)

            ' The style only applies to a bound table whose name matches, here the IRSALIYE table
            ' from DatasetTabloHazirla.
            grdTableStyle.MappingName = "IRSALIYE"

        Catch exp As Exception
            MsgBox("Hata! Blok:GridKolonHazirla" & _
                   vbNewLine & _
                   "Mesaj:" & _
                   exp.Message, MsgBoxStyle.Critical, "HATA")
        End Try

    End Sub

#End Region

#End Region

End Class
End Namespace
