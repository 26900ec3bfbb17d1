' Loads an order header by its barcode and fills the order and delivery-note fields of this form
' from it. Load builds the grid column styles, fills the depot and currency combos, and creates
' the in-memory tables before Temizle resets the screen. BarkoddanSiparisGetir reads the header
' through WebServisIslem, sets the status flags, and fills both field groups. It then hands
' control to IrsaliyeSec, FarkKontrol, EkranDuzenle and SiparisDurumHazirlik in that order.
' dsBarkod, dsListe, dsBirim and the blnIrsHazir, blnSiparisKapandi and blnSiparisSilindi flags
' are form-level state shared by these steps and reset by Temizle.
Imports System.Convert
Imports System.Data.SqlServerCe
Imports DataGridCustomColumns

Namespace TORTALIX
Partial Public Class frm_SiparisIrsaliyeHazirlaStanddan
    Inherits System.Windows.Forms.Form

#Region " Event Handles "

    ''' <summary>
    ''' F3 goes through the same Yes/No confirmation as the exit button, so the form never closes
    ''' from the keyboard without it.
    ''' </summary>
    Private Sub frm_SiparisIrsaliyeHazirla_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Select Case e.KeyCode
            Case Keys.F3
                Button_Cikis()
        End Select
    End Sub

    ''' <summary>
    ''' The order matters. dsListe and dsBirim must exist before Temizle, because Temizle clears
    ''' dsListe.Tables(0) and BarkodTemizle clears dsBirim.Tables(0). Both would throw on Nothing if
    ''' the tables were not created first. txtSipBarkod is cleared here as well, because Temizle can
    ''' exit early without touching it.
    ''' </summary>
    Private Sub frm_SiparisIrsaliyeHazirla_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        GridKolonHazirla()
        GenelParametreler()

        ComboDepoDoldur(cmbSipDepo)
        ComboDepoDoldur(cmbIrsDepo)
        ComboDovizDoldur()

        DatasetTabloHazirla()
        DatasetTabloHazirlaBirim()
        DatasetTabloHazirlaSipDurum()
        DatasetTabloHazirlaStokHar()

        Temizle()
        txtSipBarkod.Text = ""
    End Sub

    Private Sub btnCikis_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCikis.Click

        Button_Cikis()
    End Sub

#End Region

#Region " Procedure & Functions "

    ''' <summary>
    ''' The form closes only on a Yes answer; No leaves all state as it was.
    ''' </summary>
    Private Sub Button_Cikis()

        If MsgBox("Çıkmak istediğinize emin misiniz?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Çıkış") = MsgBoxResult.Yes Then

            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Does the same reset as the end of Load, so a new order starts from the same screen state.
    ''' </summary>
    Private Sub Button_Yeni()

        Temizle()
        txtSipBarkod.Text = ""
    End Sub

    ''' <summary>
    ''' Returns the screen to its waiting-for-an-order state. It changes nothing when
    ''' VersiyonKontrol returns False or pblnGuncelle is True.
    ''' </summary>
    Private Sub Temizle()

        If VersiyonKontrol() = False Then Exit Sub
        If pblnGuncelle = True Then Exit Sub

        lblStokAdi.Text = ""

        blnIrsTarihGuncelle = True
        strEximKodu = ""
        ' Dropping the previous header means a later step cannot read values from the last scanned
        ' order.
        dsBarkod = Nothing
        blnIrsHazir = False
        blnSiparisKapandi = False
        blnSiparisSilindi = False

        txtSipCariKodu.Text = ""
        txtSipCariAdi.Text = ""
        txtSipSeri.Text = ""
        txtSipNo.Text = ""
        Dim dteSunucuTarihi As DateTime

        ' The pickers below take only the date part of this server date. For example, 14:35
        ' becomes midnight of the same day.
        dteSunucuTarihi = ServerTarihi()

        ' Comparing a DateTime with Nothing tests for the default DateTime value, which is how a
        ' failed server date shows here. The method exits after Me.Close, so the pickers are
        ' never filled with that default date.
        If dteSunucuTarihi = Nothing Then

            Me.Close()
            Exit Sub
        Else

            dteSunucuTarihi = dteSunucuTarihi.Date
        End If

        dtpSipTarih.Value = dteSunucuTarihi.Date
        dtpTeslimTarihi.Value = dteSunucuTarihi.Date
        cmbSipDepo.SelectedIndex = -1
        cmbSipDoviz.SelectedIndex = -1

        txtIrsCariKodu.Text = ""
        txtIrsCariAdi.Text = ""
        txtIrsSeri.Text = ""                    'SİPARİŞİ AYRI NUMARA İLE KAPATMAK İSTERSE

        ' The delivery number starts at "0" rather than empty; BarkoddanSiparisGetir later
        ' overwrites it with the order's EVRAKNO.
        txtIrsNo.Text = "0"
        dtpIrsTarih.Value = dteSunucuTarihi.Date
        cmbIrsDoviz.SelectedIndex = -1
        cmbIrsDepo.SelectedIndex = -1

        ' Only the order-barcode panel stays usable. The delivery-note actions, print, error and
        ' difference buttons stay off until an order has been loaded.
        pnlListeyeEkle.Enabled = False
        pnlIslemler.Visible = True
        pnlMiktar.Visible = True
        txtMiktar.Text = "1"
        lblStokAdi.Visible = True
        pnlBarkod.Visible = True

        pnlSipBarkod.Enabled = True
        pnlIrsaliyeIslemler.Enabled = False
        btnYazdir.Enabled = False
        btnHata.Enabled = False
        btnFark.Enabled = False
        lblDurum1.Visible = False
        lblDurum2.Visible = False

        ' Only the rows are removed. The columns, the primary key and the grid's binding to the
        ' default view stay in place.
        dsListe.Tables(0).Rows.Clear()
        TabControl1.SelectedIndex = 0

        ' BarkodTemizle moves focus to txtBarkod, so the next line must run after it to put focus
        ' back on the order barcode.
        BarkodTemizle()

        txtSipBarkod.Focus()
    End Sub

    ''' <summary>
    ''' Resets the per-item scan state: the current row, unit pointer, stock fields and unit list.
    ''' The labels and item buttons are reset only when blnMiktarOtomatik is False; otherwise they
    ''' keep their current state.
    ''' </summary>
    Private Sub BarkodTemizle()

        dr = Nothing
        intBirimPntr = 0

        dsBirim.Tables(0).Rows.Clear()

        strStokKodu = ""
        strStokAnaGrup = ""
        strStokAltGrup = ""
        strStokAdi = ""
        txtBarkod.Text = ""

        If blnMiktarOtomatik = False Then

            lblOncekiMiktar.Text = ""
            lblStokAdi.Text = ""
            pnlMiktar.Enabled = False

            btnEkle.Enabled = False
            btnCikar.Enabled = False
            btnSil.Enabled = False
            btnGrupSil.Enabled = False
        End If

        txtBarkod.Focus()
    End Sub

    ''' <summary>
    ''' Looks the order up again by the same barcode and refreshes the three status flags. Returns 1
    ''' when the lookup gives Nothing or no rows, or when the order is deleted or closed; otherwise
    ''' it returns 0.
    ''' </summary>
    Private Function FarkKontrol() As Byte

        Dim strParamDegeri(0) As Object
        strParamDegeri(0) = txtSipBarkod.Text.Trim

        dsBarkod = WebServisIslem(0, "sp_EB_FenbedorSiparisBaslik_1_SecBarkoddan", "@BARKOD", strParamDegeri)
        If dsBarkod Is Nothing Then Return 1
        If dsBarkod.Tables(0).Rows.Count = 0 Then Return 1

        With dsBarkod.Tables(0).Rows(0)
            ' Each flag is True only when the column equals that exact enum value. For example,
            ' DURUM equal to SiparisDurum.Kapandi gives blnSiparisKapandi True and
            ' blnSiparisSilindi False.
            blnIrsHazir = IIf(.Item("IRSALIYEDURUM") = IrsaliyeDurum.Hazirlandi, True, False)
            blnSiparisKapandi = IIf(.Item("DURUM") = SiparisDurum.Kapandi, True, False)
            blnSiparisSilindi = IIf(.Item("DURUM") = SiparisDurum.Silindi, True, False)
        End With

        If blnSiparisSilindi Then Return 1
        ' A closed order still gets EkranDuzenle before returning 1, so the screen is arranged for
        ' the closed state before the caller resets it.
        If blnSiparisKapandi Then
            EkranDuzenle()
            Return 1
        End If

        Return 0
    End Function

    ''' <summary>
    ''' Clearing DataSource first means a Nothing result or an exception leaves the combo empty
    ''' rather than showing the previous list. Errors are only shown in a message box and are not
    ''' rethrown.
    ''' </summary>
    Private Sub ComboDepoDoldur(ByVal cmb As ComboBox)

        Dim ds As DataSet
        Dim strParamAdi As String = "@DEPOLAR"
        ' A single empty-string value is passed for @DEPOLAR.
        Dim strPamDeger() As Object = {""}

        cmb.DataSource = Nothing
        Try
            ds = WebServisIslem(0, "sp_EB_DepoSecNodan", strParamAdi, strPamDeger)

            If Not ds Is Nothing Then

                With cmb
                    .DataSource = ds.Tables(0)
                    .DisplayMember = "DEPO ADI"
                    .ValueMember = "DEPO NO"
                    ' SelectedIndex -1 leaves no depot preselected; BarkoddanSiparisGetir sets the
                    ' value once an order is read.
                    .SelectedIndex = -1
                End With
            End If

        Catch ex As Exception
            MsgBox("Hata! Blok:ComboDepoDoldur" & vbNewLine & "Mesaj:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Both currency combos are bound to the same returned table, with ADI shown and DOVIZNO as the
    ''' value. This lets an order's DOVIZCINSI be selected in both combos.
    ''' </summary>
    Private Sub ComboDovizDoldur()

        cmbSipDoviz.DataSource = Nothing
        cmbIrsDoviz.DataSource = Nothing

        Try
            Dim ds As DataSet

            ' This call passes an empty parameter name and Nothing for the values.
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

        Catch ex As Exception
            MsgBox("Hata! Blok:ComboDovizDoldur" & vbNewLine & "Mesaj:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the BIRIM table that backs cmbBirim; BIRIMPNTR is the value and BIRIM the displayed
    ''' text. BarkodTemizle only clears its rows, so this binding is set up once.
    ''' </summary>
    Private Sub DatasetTabloHazirlaBirim()

        Dim dtBirim As DataTable
        dsBirim = New DataSet
        dsBirim.Tables.Add("BIRIM")

        dtBirim = dsBirim.Tables(0)
        dtBirim.Columns.Add("BIRIMPNTR", System.Type.GetType("System.Int32")).DefaultValue = 0
        dtBirim.Columns.Add("BIRIM", System.Type.GetType("System.String")).DefaultValue = ""
        dtBirim = Nothing

        cmbBirim.DataSource = dsBirim.Tables(0)
        cmbBirim.DisplayMember = "BIRIM"
        cmbBirim.ValueMember = "BIRIMPNTR"
    End Sub

    ''' <summary>
    ''' The IRSALIYE table name must match grdTableStyle.MappingName set in GridKolonHazirla, or the
    ''' custom column styles would not apply to the grid.
    ''' </summary>
    Private Sub DatasetTabloHazirla()

        Dim idxTblStk As DataTable
        Dim tmpDv As DataView

        Try
            dsListe = New DataSet
            dsListe.Tables.Add("IRSALIYE")

            idxTblStk = dsListe.Tables("IRSALIYE")
            idxTblStk.Columns.Add("ANAGRUP", System.Type.GetType("System.String")).DefaultValue = ""
            idxTblStk.Columns.Add("ALTGRUP", System.Type.GetType("System.String")).DefaultValue = ""
            idxTblStk.Columns.Add("STOK KODU", System.Type.GetType("System.String")).DefaultValue = ""
            idxTblStk.Columns.Add("STOK ADI", System.Type.GetType("System.String")).DefaultValue = ""
            idxTblStk.Columns.Add("ADET", System.Type.GetType("System.Double")).DefaultValue = 0.0R
            idxTblStk.Columns.Add("PAKET", System.Type.GetType("System.Double")).DefaultValue = 0.0R
            idxTblStk.Columns.Add("KOLI", System.Type.GetType("System.Double")).DefaultValue = 0.0R

            With idxTblStk
                ' The key is the combination of ANAGRUP, ALTGRUP and STOK KODU. Adding a second
                ' row with the same three values throws a ConstraintException instead of creating
                ' a duplicate line.
                .PrimaryKey = New DataColumn() {idxTblStk.Columns("ANAGRUP"), idxTblStk.Columns("ALTGRUP"), idxTblStk.Columns("STOK KODU")}
            End With

            idxTblStk = Nothing

            tmpDv = dsListe.Tables(0).DefaultView
            ' AllowDelete False stops rows being deleted through the view the grid shows; the view
            ' also keeps rows ordered by stock code.
            tmpDv.AllowDelete = False
            tmpDv.Sort = "STOK KODU"

            grdListe.DataSource = tmpDv

        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirla" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the grid's column styles. ANAGRUP and ALTGRUP have width 0, so they stay bound but
    ''' are not visible. The other widths are percentages of the grid width: a 240-pixel grid gives
    ''' a 72-pixel code column and 48-pixel quantity columns.
    ''' </summary>
    Private Sub GridKolonHazirla()

        Dim objCustAnaCol As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Dim objCustAltCol As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Dim objCustStkCol As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Dim objCustAdetCol As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Dim objCustPaketCol As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Dim objCustKoliCol As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Dim clrAlternatingColor As Color

        Try

            clrAlternatingColor = pclrAlternate
            grdTableStyle.GridColumnStyles.Clear()

            'ANAGRUP
            objCustAnaCol = New DataGridCustomColumns.DataGridCustomTextBoxColumn

            With objCustAnaCol
                .Owner = Me.grdListe
                .HeaderText = "Ana"
                .MappingName = "ANAGRUP"
                .Width = 0
                .AlternatingBackColor = clrAlternatingColor
                .ReadOnly = True
            End With

            grdTableStyle.GridColumnStyles.Add(objCustAnaCol)

            'ALTGRUP
            objCustAltCol = New DataGridCustomColumns.DataGridCustomTextBoxColumn

            With objCustAltCol
                .Owner = Me.grdListe
                .HeaderText = "Alt"
                .MappingName = "ALTGRUP"
                .Width = 0
                .AlternatingBackColor = clrAlternatingColor
                .ReadOnly = True
            End With

            grdTableStyle.GridColumnStyles.Add(objCustAltCol)

            'STOK KODU
            objCustStkCol = New DataGridCustomColumns.DataGridCustomTextBoxColumn

            With objCustStkCol
                .Owner = Me.grdListe
                .HeaderText = "Kodu"
                .MappingName = "STOK KODU"
                .Width = Me.grdListe.Width * 30 / 100.0
                .AlternatingBackColor = clrAlternatingColor
                .ReadOnly = True
            End With

            grdTableStyle.GridColumnStyles.Add(objCustStkCol)

            'Sipariş Okutma Parametresi
            Select Case pbytParamSipOkutma
                Case 0, 1, 2
                    'ADET
                    objCustAdetCol = New DataGridCustomColumns.DataGridCustomTextBoxColumn

                    With objCustAdetCol
                        .Owner = Me.grdListe
                        .HeaderText = "Adet"
                        .MappingName = "ADET"
                        .Format = "#,##0"
                        .Width = Me.grdListe.Width * 20 / 100.0
                        .Alignment = HorizontalAlignment.Right
                        .AlternatingBackColor = clrAlternatingColor
                        .ReadOnly = True
                    End With

                    grdTableStyle.GridColumnStyles.Add(objCustAdetCol)
            End Select

            Select Case pbytParamSipOkutma
                Case 0, 2
                    'PAKET
                    objCustPaketCol = New DataGridCustomColumns.DataGridCustomTextBoxColumn

                    With objCustPaketCol
                        .Owner = Me.grdListe
                        .HeaderText = "Paket"
                        .MappingName = "PAKET"
                        .Format = "#,##0"
                        .Width = Me.grdListe.Width * 20 / 100.0
                        .Alignment = HorizontalAlignment.Right
                        .AlternatingBackColor = clrAlternatingColor
                        .ReadOnly = True
                    End With

                    grdTableStyle.GridColumnStyles.Add(objCustPaketCol)
            End Select

            Select Case pbytParamSipOkutma
                Case 0, 3
                    'KOLI
                    objCustKoliCol = New DataGridCustomColumns.DataGridCustomTextBoxColumn

                    With objCustKoliCol
                        .Owner = Me.grdListe
                        .HeaderText = "Koli"
                        .MappingName = "KOLI"
                        .Format = "#,##0"
                        .Width = Me.grdListe.Width * 20 / 100.0
                        .Alignment = HorizontalAlignment.Right
                        .AlternatingBackColor = clrAlternatingColor
                        .ReadOnly = True
                    End With

                    grdTableStyle.GridColumnStyles.Add(objCustKoliCol)
            End Select


            ' This mapping ties the styles to the IRSALIYE table created in DatasetTabloHazirla.
            grdTableStyle.MappingName = "IRSALIYE"

        Catch ex As Exception
            MsgBox("Hata! Blok:GridKolonHazirla" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    ''' <summary>
    ''' Runs the full order-loading path for the scanned barcode. A Nothing result exits silently. A
    ''' deleted order, a failed IrsaliyeSec, a FarkKontrol result of 1 or no rows each reset the
    ''' form through Temizle. Otherwise the screen is arranged and focus moves to the item barcode
    ''' box.
    ''' </summary>
    Private Sub BarkoddanSiparisGetir()

        Dim strParamAdi As String
        Dim strParamDegeri(0) As Object
        Dim dvTbl As DataView

        Cursor.Current = Cursors.WaitCursor

        strParamAdi = "@BARKOD"
        strParamDegeri(0) = txtSipBarkod.Text.Trim

        dsBarkod = WebServisIslem(0, "sp_EB_FenbedorSiparisBaslik_1_SecBarkoddan", strParamAdi, strParamDegeri)
        ' The cursor is restored on every exit path, so the wait cursor is not left showing.
        If dsBarkod Is Nothing Then
            Cursor.Current = Cursors.Default
            Exit Sub
        End If

        If dsBarkod.Tables(0).Rows.Count > 0 Then

            With dsBarkod.Tables(0).Rows(0)
                blnIrsHazir = IIf(.Item("IRSALIYEDURUM") = IrsaliyeDurum.Hazirlandi, True, False)
                blnSiparisKapandi = IIf(.Item("DURUM") = SiparisDurum.Kapandi, True, False)
                blnSiparisSilindi = IIf(.Item("DURUM") = SiparisDurum.Silindi, True, False)
            End With

            If blnSiparisSilindi Then
                Cursor.Current = Cursors.Default
                MsgBox("Sipariş silinmiştir. İşlem yapılamaz!", MsgBoxStyle.Information, "BİLGİ")
                Temizle()
                Exit Sub
            End If

            With dsBarkod.Tables(0).Rows(0)
                strEximKodu = CType(.Item("EXIMKODU"), String)
                bytSatisTipi = CType(.Item("SATISTIPI"), Byte)
                dtpSipTarih.Value = CType(.Item("TARIH"), Date)
                dtpTeslimTarihi.Value = CType(.Item("TESLIMTARIHI"), Date)

                txtSipCariKodu.Text = CType(.Item("ASILMUSKODU"), String)
                txtSipCariAdi.Text = CType(.Item("ASILMUSADI"), String)
                txtSipNo.Text = CType(.Item("EVRAKNO"), String)
                txtSipSeri.Text = CType(.Item("EVRAKSERI"), String)
                cmbSipDoviz.SelectedValue = .Item("DOVIZCINSI")
                cmbSipDepo.SelectedValue = 54

                txtIrsCariKodu.Text = CType(.Item("FATMUSKODU"), String)
                txtIrsCariAdi.Text = CType(.Item("FATMUSADI"), String)
                ' The delivery series is the order series with "I" in front, so series "A" becomes
                ' "IA". The delivery number repeats the order number.
                txtIrsSeri.Text = CType("I" & .Item("EVRAKSERI"), String)
                txtIrsNo.Text = CType(.Item("EVRAKNO"), String)
                ' The delivery depot comes from pintGnParSipKarsilamaDepo rather than from the
                ' order row, and the delivery date comes from TESLIMTARIHI.
                cmbIrsDepo.SelectedValue = pintGnParSipKarsilamaDepo
                cmbIrsDoviz.SelectedValue = .Item("DOVIZCINSI")
                dtpIrsTarih.Value = CType(.Item("TESLIMTARIHI"), Date)
            End With

            ' Rebinds the same default view with the same settings as DatasetTabloHazirla.
            dvTbl = dsListe.Tables(0).DefaultView
            dvTbl.AllowDelete = False
            dvTbl.Sort = "STOK KODU"

            grdListe.DataSource = dvTbl

            If IrsaliyeSec() = False Then
                Cursor.Current = Cursors.Default
                Temizle()
                txtSipBarkod.Text = ""
                Exit Sub
            End If

            ' FarkKontrol is called only for orders that were open at the first lookup; closed
            ' orders go straight to EkranDuzenle. A return of 1 resets the form in the same way as
            ' a failed IrsaliyeSec.
            If blnSiparisKapandi = False Then
                Select Case FarkKontrol()
                    Case 1
                        Cursor.Current = Cursors.Default
                        Temizle()
                        txtSipBarkod.Text = ""
                        Exit Sub
                    Case 3
                        Exit Sub
                End Select
            End If

            EkranDuzenle()
            ' Reached only when the order passed the deleted, IrsaliyeSec and FarkKontrol checks
            ' above.
            SiparisDurumHazirlik(11)

            txtBarkod.Focus()
        Else

            ' No matching row gives a warning and a full reset, including the order barcode box.
            Cursor.Current = Cursors.Default
            MsgBox("Kayıt bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")

            Temizle()
            txtSipBarkod.Text = ""
        End If

        Cursor.Current = Cursors.Default
    End Sub

#End Region

End Class
End Namespace
