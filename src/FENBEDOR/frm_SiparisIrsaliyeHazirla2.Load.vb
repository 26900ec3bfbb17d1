' Runs the order-to-delivery-note preparation screen: on load it fills the warehouse and currency
' combos, builds the empty item and unit tables, and resets every field. Temizle and BarkodTemizle
' clear form-wide state (flags, dsBarkod, dsListe rows, scan fields), which the rest of the class
' relies on between documents. FarkKontrol compares orders found by barcode with their delivery
' notes and either blocks, opens a correction dialog, or updates the orders and reloads.
' GridKolonHazirla picks which quantity columns the grid shows from pbytParamSipOkutma, and maps
' them to the IRSALIYE table that DatasetTabloHazirla binds.
Imports FENBEDOR.mod_Genel
Namespace FENBEDOR
Partial Public Class frm_SiparisIrsaliyeHazirla2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' F3 goes through the same Yes/No confirmation as the exit button, so closing from the
    ''' keyboard still asks first.
    ''' </summary>
    Private Sub frm_SiparisIrsaliyeHazirla_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F3 Then
            Button_Cikis()
        End If
    End Sub

#Region " Değişkenler "

#End Region

#Region " Form Load "
    ''' <summary>
    ''' DatasetTabloHazirla must run before Temizle, because Temizle clears rows of
    ''' dsListe.Tables(0) and would fail while dsListe has no table. The order barcode box is
    ''' cleared here as well, because Temizle can return early on the version check or pblnGuncelle
    ''' and skip its own reset.
    ''' </summary>
    Private Sub frm_SiparisIrsaliyeHazirla_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GridKolonHazirla()
        Call mod_Genel.GenelParametreler()
        Call ComboDepoDoldur(cmbSipDepo)
        Call ComboDepoDoldur(cmbIrsDepo)
        Call ComboDovizDoldur()
        Call DatasetTabloHazirla()
        Call DatasetTabloHazirlaBirim()
        Call DatasetTabloHazirlaSipDurum()
        Call DatasetTabloHazirlaStokHar()
        Call Temizle()
        txtSipBarkod.Text = ""
    End Sub
#End Region

#Region " Çıkış "
    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Call Button_Cikis()
    End Sub

    Private Sub Button_Cikis()
        Dim intRes As Integer
        intRes = MsgBox("Çıkmak istediğinize emin misiniz?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Çıkış")
        ' MsgBox returns 6 for Yes, so only that answer closes the form; No leaves it open.
        If intRes = 6 Then
            Me.Close()
        End If
    End Sub

#End Region

#Region " Yeni Evrak Hazırla "
    ''' <summary>
    ''' Does the same reset as the end of Form Load, so a new document starts from the same state as
    ''' a freshly opened form.
    ''' </summary>
    Private Sub Button_Yeni()
        Call Temizle()
        txtSipBarkod.Text = ""
    End Sub
#End Region

#Region " Temizle "

    ''' <summary>
    ''' Stops without touching anything when the version check fails or pblnGuncelle is set, so the
    ''' current document stays on screen. Otherwise it resets the flags, order and delivery-note
    ''' fields, panels and item list, then calls BarkodTemizle.
    ''' </summary>
    Private Sub Temizle()
        If Not VersiyonKontrol() Then
            Exit Sub
        End If
        If pblnGuncelle Then
            Exit Sub
        End If
        blnIrsTarihGuncelle = True
        strEximKodu = ""
        dsBarkod = Nothing
        blnIrsHazir = False
        blnSiparisKapandi = False

        txtSipCariKodu.Text = ""
        txtSipCariAdi.Text = ""
        txtSipSeri.Text = ""
        txtSipNo.Text = ""

        Dim dtmSistemTarihi As DateTime
        dtmSistemTarihi = ServerTarihi()
        ' A DateTime compared with Nothing is compared with its default value, so a date the
        ' server could not supply closes the form rather than filling the date pickers with that
        ' default.
        If dtmSistemTarihi = Nothing Then
            Me.Close()
            Exit Sub
        Else
            ' Keeping only the date drops the server's time of day, so the order, delivery and
            ' note dates all start at midnight of the server date.
            dtmSistemTarihi = dtmSistemTarihi.Date
        End If
        dtpSipTarih.Value = dtmSistemTarihi.Date
        dtpTeslimTarihi.Value = dtmSistemTarihi.Date
        cmbSipDepo.SelectedIndex = -1

        cmbSipDoviz.SelectedIndex = -1

        txtIrsCariKodu.Text = ""
        txtIrsCariAdi.Text = ""
        txtIrsSeri.Text = ""
        ' The note number restarts at "0", not empty; the order number above is left empty.
        txtIrsNo.Text = "0"
        dtpIrsTarih.Value = dtmSistemTarihi.Date
        cmbIrsDoviz.SelectedIndex = -1
        cmbIrsDepo.SelectedIndex = -1

        pnlListeyeEkle.Enabled = False

        blnSec = False

        pnlIslemler.Visible = True
        pnlMiktar.Visible = True
        pnlBarkod.Visible = True

        pnlSipBarkod.Enabled = True

        ' Note actions stay disabled until a new order has been loaded.
        pnlIrsaliyeIslemler.Enabled = False

        btnYazdir.Enabled = False
        lblDurum1.Visible = False
        lblDurum2.Visible = False

        ' Only the rows are cleared; the table, its key and the grid binding made in
        ' DatasetTabloHazirla are kept.
        dsListe.Tables(0).Rows.Clear()
        TabControl1.SelectedIndex = 0
        Call BarkodTemizle()
        txtSipBarkod.Focus()
    End Sub
    ''' <summary>
    ''' Resets only the per-item scan state (row, unit, barcode, stock code and name), so it can run
    ''' between scans without clearing the loaded order. Quantity goes back to 1.
    ''' </summary>
    Private Sub BarkodTemizle()
        dr = Nothing


        lblOncekiMiktar.Text = ""
        intBirimPntr = 0
        strBarkod = ""
        strStokKodu = ""
        strStokAdi = ""
        txtMiktar.Text = "1"
        txtBarkod.Text = ""
        pnlMiktar.Enabled = False
        ' With automatic quantity on, the quantity and action panels are hidden, so each scan
        ' needs no manual quantity entry.
        pnlMiktar.Visible = Not blnMiktarOtomatik
        pnlIslemler.Visible = Not blnMiktarOtomatik
        btnEkle.Enabled = False
        btnCikar.Enabled = False
        btnSil.Enabled = False
        blnSec = False

        ' CurrentRowIndex is -1 when the grid has no current row, so UnSelect is called only when
        ' there is one.
        If grdListe.CurrentRowIndex > -1 Then grdListe.UnSelect(grdListe.CurrentRowIndex)

        ' When called from Temizle, this focus is later replaced by Temizle's own move to the
        ' order barcode box.
        txtBarkod.Focus()
    End Sub

#End Region

#Region " FARK_KONTROL "
    ''' <summary>
    ''' Result codes: 1 means stop (lookup failed, read error, change still in progress, dialog
    ''' cancelled or update error). 3 means the order was corrected or updated and reloaded. 0 (from
    ''' Return False) means no order for the barcode reported a change. Steps: find the order
    ''' headers by barcode, ask whether each changed, gather the delivery-note quantities, then open
    ''' the correction form or update each order.
    ''' </summary>
    Private Function FarkKontrol() As Byte
        Dim intNeverExit As Boolean
        Dim dsTemp As DataSet
        Dim dvFark As DataView
        Dim ex As Exception

        Dim objParam(0) As Object
        objParam(0) = txtSipBarkod.Text.Trim
        dsBarkod = WebServisIslem(0, "sp_EB_FenbedorSiparisBaslik_1_SecBarkoddan", "@BARKOD", objParam)
        If dsBarkod Is Nothing Then
            Return 1
        End If
        If dsBarkod.Tables(0).Rows.Count = 0 Then
            Return 1
        End If

        Cursor.Current = Cursors.WaitCursor

        intNeverExit = False
        ' Grows the parameter array to four slots for series, number, type and kind; Preserve
        ' keeps the earlier slot, which is then overwritten.
        ReDim Preserve objParam(3)

        For intI As Integer = 0 To dsBarkod.Tables(0).Rows.Count - 1
            With dsBarkod.Tables(0).Rows(intI)
                objParam(0) = .Item("EVRAKSERI")
                objParam(1) = .Item("EVRAKNO")
                objParam(2) = .Item("TIP")
                objParam(3) = .Item("CINS")
            End With

            dsTemp = FenbedorWebService.Kayit_Oku("sp_EB_FenbedorSiparisFarkKontrol", "@SERI|@NO|@TIP|@CINS", objParam)
            If dsTemp Is Nothing Then
                Cursor.Current = Cursors.Default

                MsgBox("Kayit okunamadı!Lütfen tekrar deneyin!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "UYARI")
                Return 1
            Else
                If dsTemp.Tables(0).Rows.Count > 0 Then
                    ' A header with DUR set but DEVAMET cleared stops at once, even if earlier
                    ' headers were already flagged. DUR with DEVAMET set only marks that an update
                    ' is needed.
                    If dsTemp.Tables(0).Rows(0)("DUR") = True Then
                        If dsTemp.Tables(0).Rows(0)("DEVAMET") = False Then
                            Cursor.Current = Cursors.Default

                            MsgBox("Sipariş evrağında değişiklik yapılmıştır.Ancak henüz işlem tamamlanmadığı için daha sonra yeniden deneyiniz.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "UYARI")
                            Return 1
                        End If
                        intNeverExit = True
                    End If
                End If
            End If
        Next

        ' If no header reported a change, False converts to a Byte 0.
        If intNeverExit = False Then
            Return False
        End If

        Call DatasetTabloHazirlaFark()

        For intI As Integer = 0 To dsBarkod.Tables(0).Rows.Count - 1
            ' Shrinks the parameter array back to two slots, since this procedure takes only
            ' series and number.
            ReDim Preserve objParam(1)
            objParam(0) = dsBarkod.Tables(0).Rows(intI).Item("EVRAKSERI")
            objParam(1) = dsBarkod.Tables(0).Rows(intI).Item("EVRAKNO")
            dsTemp = WebServisIslem(0, "sp_EB_FenbedorSiparisIrsaliyeFark_1_Sec", "@SIPSERI|@SIPNO", objParam)

            If Not dsTemp Is Nothing Then
                If dsTemp.Tables(0).Rows.Count > 0 Then
                    ' Merge matches tables by name, so renaming each result to IRSALIYE adds every
                    ' order's rows to the same table in dsFark.
                    dsTemp.Tables(0).TableName = "IRSALIYE"
                    dsFark.Merge(dsTemp)
                End If
            Else
                ' A failed read clears the rows gathered so far before stopping, so no partial
                ' list remains.
                dsFark.Tables(0).Rows.Clear()
                Cursor.Current = Cursors.Default

                MsgBox("Kayit okunamadı!Lütfen tekrar deneyin!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "UYARI")
                Return 1
            End If
        Next

        dvFark = dsFark.Tables(0).DefaultView
        ' Brackets are needed because the column names contain spaces. A row stays when the note
        ' quantity exceeds the ordered quantity: ordered 10 and delivered 12 stays; 10 and 10 is
        ' filtered out.
        dvFark.RowFilter = "[SIPARIS MIKTAR] < [IRSALIYE MIKTAR]"

        If dvFark.Count > 0 Then
            Cursor.Current = Cursors.Default
            MsgBox("Sipariş evrağında değişiklik yapılmıştır. Düzeltmeleri yapınız!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "UYARI")

            Cursor.Current = Cursors.WaitCursor

            Dim strSB As String
            strSB = txtSipBarkod.Text.Trim

            Dim frmFark As frm_SiparisIrsaliyeFark
            frmFark = New frm_SiparisIrsaliyeFark
            frmFark.strSipBarkod = strSB
            ' The correction form gets the header rows and the filtered difference data to work
            ' from.
            frmFark.dsBarkod = dsBarkod
            frmFark.dsListe = dsFark

            Dim dlgSonuc As DialogResult = frmFark.ShowDialog()
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
            ' after its result is read.
            frmFark.Dispose()
            If dlgSonuc = Windows.Forms.DialogResult.OK Then
                Call Temizle()
                ' After a confirmed correction the screen is reset and the order is loaded again
                ' from the still-filled barcode box.
                Call BarkoddanSiparisGetir()
                Return 3
            Else
                Return 1
            End If
        End If

        ' Orders are updated one at a time. An exception or a message starting with "Hata" stops
        ' at that order, and orders updated before it stay updated.
        Dim strError As String = ""
        For intI As Integer = 0 To dsBarkod.Tables(0).Rows.Count - 1
            strError = ""
            Try
                strError = IrsaliyeSiparisGuncelle(Nothing, Nothing, dsBarkod.Tables(0).Rows(intI).Item("EVRAKSERI"), dsBarkod.Tables(0).Rows(intI).Item("EVRAKNO"), pintUserNo)
            Catch ex
                Cursor.Current = Cursors.Default
                MsgBox("error: " + ex.Message, MsgBoxStyle.Information, "HATA")
                Return 1
            End Try
            If strError.StartsWith("Hata") Then
                Cursor.Current = Cursors.Default
                MsgBox("Hata! İşlem iptal edildi." + vbNewLine + "Blok:Fark_Kontrol Sipariş Güncelle" + vbNewLine + strError, MsgBoxStyle.Critical, "HATA")
                Return 1
            End If
        Next

        Cursor.Current = Cursors.Default
        MsgBox("Sipariş güncellendi!", MsgBoxStyle.Information, "BİLGİ")
        Call Temizle()
        Call BarkoddanSiparisGetir()
        Return 3
    End Function
#End Region

#Region " Combo Doldur "

    Private Sub ComboDepoDoldur(ByVal cmb As ComboBox)
        Dim ds As DataSet
        Dim arrPrm As String = "@DEPOLAR"
        Dim arrVal() As Object

        Dim ex As Exception

        ReDim arrVal(0)
        arrVal(0) = ""

        cmb.DataSource = Nothing

        Try
            ds = WebServisIslem(0, "sp_EB_DepoSecNodan", arrPrm, arrVal)

            If Not ds Is Nothing Then
                With cmb
                    .DataSource = ds.Tables(0)
                    .DisplayMember = "DEPO ADI"
                    .ValueMember = "DEPO NO"
                    .SelectedIndex = -1
                End With
            End If

        Catch ex
            MsgBox("Hata! Blok:ComboDepoDoldur" & vbNewLine & "Mesaj:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Both currency combos are bound to the same result table and start with no selection; a
    ''' failed call leaves both empty.
    ''' </summary>
    Private Sub ComboDovizDoldur()
        Dim ds As DataSet
        Dim ex As Exception

        cmbSipDoviz.DataSource = Nothing
        cmbIrsDoviz.DataSource = Nothing

        Try
            ds = WebServisIslem(0, "sp_EB_DovizGetir_1", "", Nothing)

            If Not ds Is Nothing Then
                With cmbSipDoviz
                    .DataSource = ds.Tables(0)
                    .DisplayMember = "ADI"
                    .ValueMember = "DOVIZNO"
                    .SelectedIndex = -1
                End With
                With cmbIrsDoviz
                    .DataSource = ds.Tables(0)
                    .DisplayMember = "ADI"
                    .ValueMember = "DOVIZNO"
                    .SelectedIndex = -1
                End With
            End If

        Catch ex
            MsgBox("Hata! Blok:ComboDovizDoldur" & vbNewLine & "Mesaj:" & ex.Message)
        End Try
    End Sub
#End Region

#Region " Dataset Hazırla "
    ''' <summary>
    ''' Builds an empty unit table bound to cmbBirim, so the combo has its display and value columns
    ''' before any rows are added. Each column's default covers rows added without it.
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
    ''' STOK KODU is the primary key, so each stock code can appear only once; adding a second row
    ''' with the same code throws. The grid is bound to the default view sorted by code, and
    ''' AllowDelete is off so rows cannot be deleted through it.
    ''' </summary>
    Private Sub DatasetTabloHazirla()
        Dim dv As DataView

        Try
            dsListe = New DataSet
            dsListe.Tables.Add("IRSALIYE")
            With dsListe.Tables("IRSALIYE")
                .Columns.Add("STOK KODU", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("STOK ADI", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("ADET", Type.GetType("System.Double")).DefaultValue = 0.0
                .Columns.Add("PAKET", Type.GetType("System.Double")).DefaultValue = 0.0
                .Columns.Add("KOLI", Type.GetType("System.Double")).DefaultValue = 0.0

                .PrimaryKey = New DataColumn() {.Columns("STOK KODU")}
            End With

            dv = dsListe.Tables(0).DefaultView
            dv.AllowDelete = False
            dv.Sort = "STOK KODU"

            grdListe.DataSource = dv
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirla" & vbNewLine & _
                    "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try


    End Sub

#End Region

#Region " Grid Kolon Hazırla "

    ''' <summary>
    ''' The visible quantity columns depend on pbytParamSipOkutma: 0 shows Adet, Paket and Koli; 1
    ''' shows Adet; 2 shows Adet and Paket; 3 shows Koli; any other value shows only the code.
    ''' </summary>
    Private Sub GridKolonHazirla()
        Dim clrAlternate As Color

        Dim grdCustomKoduTextBox As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Dim grdCustomAdetTextBox As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Dim grdCustomPaketTextBox, grdCustomKoliTextBox As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Try
            clrAlternate = pclrAlternate

            ' Clearing first means a repeated call rebuilds the columns instead of adding them
            ' twice.
            grdTableStyle.GridColumnStyles.Clear()

            'Stok Kodu Kolonu
            grdCustomKoduTextBox = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With grdCustomKoduTextBox
                .Owner = grdListe
                .HeaderText = "Kodu"
                .MappingName = "STOK KODU"
                ' Widths are percentages of the grid width: on a 400-pixel grid the code column
                ' gets 120 and each quantity column 80, so with all four columns 90% of the width
                ' is used.
                .Width = grdListe.Width * 30 / 100
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True            '-----07.02.2011
            End With
            grdTableStyle.GridColumnStyles.Add(grdCustomKoduTextBox)

            'Miktarlar gözalındığı için ADET KOLONU GÖZÜKSÜN
            If pbytParamSipOkutma = 0 Or pbytParamSipOkutma = 1 Or pbytParamSipOkutma = 2 Then
                'Miktar Kolonu
                grdCustomAdetTextBox = New DataGridCustomColumns.DataGridCustomTextBoxColumn
                With grdCustomAdetTextBox
                    .Owner = grdListe
                    .HeaderText = "Adet"
                    .MappingName = "ADET"
                    .Format = "#,##0"
                    .Width = grdListe.Width * 20 / 100
                    .Alignment = HorizontalAlignment.Right
                    .AlternatingBackColor = clrAlternate
                    .ReadOnly = True            '-----07.02.2011
                End With
                grdTableStyle.GridColumnStyles.Add(grdCustomAdetTextBox)
            End If

            'Miktarlar gözalındığı için PAKET KOLONU GÖZÜKSÜN
            If pbytParamSipOkutma = 0 Or pbytParamSipOkutma = 2 Then
                'Miktar Kolonu
                grdCustomPaketTextBox = New DataGridCustomColumns.DataGridCustomTextBoxColumn
                With grdCustomPaketTextBox
                    .Owner = grdListe
                    .HeaderText = "Paket"
                    .MappingName = "PAKET"
                    .Format = "#,##0"
                    .Width = grdListe.Width * 20 / 100
                    .Alignment = HorizontalAlignment.Right
                    .AlternatingBackColor = clrAlternate
                    .ReadOnly = True            '-----07.02.2011
                End With
                grdTableStyle.GridColumnStyles.Add(grdCustomPaketTextBox)
            End If

            'Miktarlar gözalındığı için KOLİ SÜTÜNÜ gösterilecek
            If pbytParamSipOkutma = 0 Or pbytParamSipOkutma = 3 Then
                'Miktar Kolonu
                grdCustomKoliTextBox = New DataGridCustomColumns.DataGridCustomTextBoxColumn
                With grdCustomKoliTextBox
                    .Owner = grdListe
                    .HeaderText = "Koli"
                    .MappingName = "KOLI"
                    .Format = "#,##0"
                    .Width = grdListe.Width * 20 / 100
                    .Alignment = HorizontalAlignment.Right
                    .AlternatingBackColor = clrAlternate
                    .ReadOnly = True            '-----07.02.2011
                End With
                grdTableStyle.GridColumnStyles.Add(grdCustomKoliTextBox)
            End If


            ' The style applies only to a list whose table name matches, so this must stay the
            ' same as the IRSALIYE table name used in DatasetTabloHazirla.
            grdTableStyle.MappingName = "IRSALIYE"
        Catch ex As Exception
            MsgBox("Hata! Blok:GridKolonHazirla" & vbNewLine & _
                    "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub
#End Region

#Region " Kontroller "
#End Region

#Region " Barkodlu Okutma "
#End Region

End Class
End Namespace
