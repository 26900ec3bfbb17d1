' Drives a form that loads an order by its barcode and prepares the Irs side of the screen from
' it. On load it builds the grid columns and fills the depot and currency combos from stored
' procedures through WebServisIslem. It then creates the in-memory item and unit tables and resets
' every field. Scanning an order barcode runs BarkoddanSiparisGetir, which reads the order header,
' copies it into the Sip* and Irs* fields, and then calls IrsaliyeSec, FarkKontrol, EkranDuzenle
' and SiparisDurumHazirlik in that order. Temizle and BarkodTemizle are the shared reset points,
' and they need dsListe and dsBirim to exist already.
Imports DataGridCustomColumns

Namespace TORTALIX
Partial Public Class frm_SiparisIrsaliyeHazirlaPaketten
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' F3 takes the same confirm-then-close path as the exit button.
    ''' </summary>
    Private Sub frm_SiparisIrsaliyeHazirla_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F3 'Çıkış
                Button_Cikis()
        End Select
    End Sub

    ''' <summary>
    ''' Order matters here: Temizle and BarkodTemizle clear rows of dsListe and dsBirim, so both
    ''' tables must be built before Temizle runs.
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
        ' Temizle never clears txtSipBarkod, so callers that want a blank order barcode clear it
        ' themselves, as here and in Button_Yeni.
        txtSipBarkod.Text = ""
    End Sub

    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Button_Cikis()
    End Sub

    ''' <summary>
    ''' The form closes only on Yes; No leaves all state untouched.
    ''' </summary>
    Private Sub Button_Cikis()
        If MsgBox("Çıkmak istediğinize emin misiniz?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Çıkış") = MsgBoxResult.Yes Then
            Me.Close()
        End If
    End Sub

    Private Sub Button_Yeni()
        Temizle()
        txtSipBarkod.Text = ""
    End Sub

    ''' <summary>
    ''' Resets the screen to a wait-for-order state. It does nothing when VersiyonKontrol fails or
    ''' pblnGuncelle is True, so error paths that call it then leave the previous data on screen.
    ''' </summary>
    Private Sub Temizle()
        If VersiyonKontrol() = False Then Exit Sub
        If pblnGuncelle Then Exit Sub

        lblStokAdi.Text = ""

        blnIrsTarihGuncelle = True

        strEximKodu = ""
        dsBarkod = Nothing  'Barkoddan sipariş bulunmasına rağmen Gerisayım! yok hatası mesajı veriyor.
        blnIrsHazir = False
        blnSiparisKapandi = False
        blnSiparisSilindi = False

        'Sipariş bilgileri
        txtSipCariKodu.Text = ""
        txtSipCariAdi.Text = ""
        txtSipSeri.Text = ""
        txtSipNo.Text = ""
        Dim dtm As Date = ServerTarihi()
        ' A Date compared with Nothing tests for the default Date (midnight, year 1), which is
        ' treated as a failed server read. The form then closes before any control is reset.
        If dtm = Nothing Then
            Me.Close()
            Exit Sub
        Else
            dtm = dtm.Date
        End If
        dtpSipTarih.Value = dtm.Date
        dtpTeslimTarihi.Value = dtm.Date
        ' Index -1 leaves the combos blank until an order supplies values.
        cmbSipDepo.SelectedIndex = -1
        cmbSipDoviz.SelectedIndex = -1

        txtIrsCariKodu.Text = ""
        txtIrsCariAdi.Text = ""
        txtIrsSeri.Text = ""
        ' Unlike the other text fields, the Irs number resets to "0" instead of an empty string.
        txtIrsNo.Text = "0"
        dtpIrsTarih.Value = dtm.Date
        cmbIrsDoviz.SelectedIndex = -1
        cmbIrsDepo.SelectedIndex = -1

        ' Only the order barcode panel stays enabled, so item entry and the Irs operations cannot
        ' be used before an order is loaded.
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


        ' Drops all scanned item rows. This needs dsListe to have been built by
        ' DatasetTabloHazirla.
        dsListe.Tables(0).Rows.Clear()

        TabControl1.SelectedIndex = 0

        ' BarkodTemizle moves focus to txtBarkod, so focus is set back to the order barcode box
        ' afterwards.
        BarkodTemizle()

        txtSipBarkod.Focus()

    End Sub

    ''' <summary>
    ''' Clears the current item scan: row reference, unit pointer, unit list and stock fields. When
    ''' blnMiktarOtomatik is True, the labels, quantity panel and buttons keep their state and only
    ''' the data is reset.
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
    ''' Re-runs the same header query as BarkoddanSiparisGetir and overwrites dsBarkod and the three
    ''' status flags, so a status change since the first read is picked up. It returns 1 for no
    ''' dataset, no row, a deleted order, or a closed order (after EkranDuzenle). Any other path
    ''' reaches End Function without a Return, so the Byte default 0 comes back.
    ''' </summary>
    Private Function FarkKontrol() As Byte
        Dim prmNames As String
        Dim prmValues(0) As Object
        prmNames = "@BARKOD"
        prmValues(0) = txtSipBarkod.Text.Trim
        dsBarkod = WebServisIslem(0, "sp_EB_FenbedorSiparisBaslik_1_SecBarkoddan", prmNames, prmValues)
        If dsBarkod Is Nothing = False Then
            If dsBarkod.Tables(0).Rows.Count > 0 Then
                With dsBarkod.Tables(0).Rows(0)
                    blnIrsHazir = (.Item("IRSALIYEDURUM") = IrsaliyeDurum.Hazirlandi)
                    blnSiparisKapandi = (.Item("DURUM") = SiparisDurum.Kapandi)
                    blnSiparisSilindi = (.Item("DURUM") = SiparisDurum.Silindi)
                End With
                If blnSiparisSilindi = True Then
                    Return 1
                ElseIf blnSiparisKapandi = True Then
                    EkranDuzenle()
                    Return 1
                End If
            Else
                Return 1
            End If
        Else
            Return 1
        End If
    End Function

#Region "Tablo hazırla"

    Private Sub ComboDepoDoldur(ByVal cmb As ComboBox)
        Dim prmNames As String
        Dim prmValues(0) As Object
        Dim ds As DataSet

        prmNames = "@DEPOLAR"
        prmValues(0) = ""

        ' The old binding is dropped first. If the query returns Nothing the combo stays unbound,
        ' and an exception is shown in a message box, not rethrown.
        cmb.DataSource = Nothing
        Try
            ds = WebServisIslem(0, "sp_EB_DepoSecNodan", prmNames, prmValues)
            If ds Is Nothing = False Then
                With cmb
                    .DataSource = ds.Tables(0)
                    .DisplayMember = "DEPO ADI"
                    .ValueMember = "DEPO NO"
                    ' Binding selects the first row by itself, so the index is reset afterwards to
                    ' show no depot.
                    .SelectedIndex = -1
                End With
            End If
        Catch ex As Exception
            MsgBox("Hata! Blok:ComboDepoDoldur" + ChrW(13) + ChrW(10) + "Mesaj:" + ex.Message)
        End Try
    End Sub

    Private Sub ComboDovizDoldur()
        Dim ds As DataSet

        cmbSipDoviz.DataSource = Nothing
        cmbIrsDoviz.DataSource = Nothing
        Try
            ' This procedure takes no parameters, so it gets empty names and Nothing values. Both
            ' currency combos are then bound to the same returned DataTable.
            ds = WebServisIslem(0, "sp_EB_DovizGetir_1", "", Nothing)
            If ds Is Nothing = False Then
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
            MsgBox("Hata! Blok:ComboDovizDoldur" + ChrW(13) + ChrW(10) + "Mesaj:" + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the unit list that cmbBirim shows: BIRIM is displayed and BIRIMPNTR is returned as
    ''' SelectedValue. BarkodTemizle empties it between item scans.
    ''' </summary>
    Private Sub DatasetTabloHazirlaBirim()
        dsBirim = New DataSet
        dsBirim.Tables.Add("BIRIM")
        With dsBirim.Tables(0)
            .Columns.Add("BIRIMPNTR", Type.GetType("System.Int32")).DefaultValue = 0
            .Columns.Add("BIRIM", Type.GetType("System.String")).DefaultValue = ""
        End With

        With Me.cmbBirim
            .DataSource = dsBirim.Tables(0)
            .DisplayMember = "BIRIM"
            .ValueMember = "BIRIMPNTR"
        End With
    End Sub

    Private Sub DatasetTabloHazirla()
        Try
            dsListe = New DataSet
            With dsListe
                .Tables.Add("IRSALIYE")
                With .Tables("IRSALIYE")
                    .Columns.Add("ANAGRUP", Type.GetType("System.String")).DefaultValue = ""
                    .Columns.Add("ALTGRUP", Type.GetType("System.String")).DefaultValue = ""
                    .Columns.Add("STOK KODU", Type.GetType("System.String")).DefaultValue = ""
                    .Columns.Add("STOK ADI", Type.GetType("System.String")).DefaultValue = ""
                    .Columns.Add("ADET", Type.GetType("System.Double")).DefaultValue = 0.0
                    .Columns.Add("PAKET", Type.GetType("System.Double")).DefaultValue = 0.0
                    .Columns.Add("KOLI", Type.GetType("System.Double")).DefaultValue = 0.0
                    ' With this composite key, each ANAGRUP, ALTGRUP and STOK KODU combination can
                    ' appear only once; adding a duplicate throws a ConstraintException. Rows.Find
                    ' then takes the three values in this order.
                    .PrimaryKey = New DataColumn() {.Columns("ANAGRUP"), .Columns("ALTGRUP"), .Columns("STOK KODU")}
                End With
            End With
            ' The view blocks deleting rows through the grid and keeps rows ordered by stock code.
            With dsListe.Tables(0).DefaultView
                .AllowDelete = False
                .Sort = "STOK KODU"
                Me.grdListe.DataSource = dsListe.Tables(0).DefaultView
            End With
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirla" + ChrW(13) + ChrW(10) + "Mesaj:" + ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the DataGrid column styles, with widths as percentages of the current grid width.
    ''' For a 240-pixel grid, Kodu gets 240*30/100 = 72 and each quantity column gets 48.
    ''' </summary>
    Private Sub GridKolonHazirla()
        Try
            Dim clrAlternate As Color = pclrAlternate
            grdTableStyle.GridColumnStyles.Clear()

            Dim ts0 As New DataGridCustomTextBoxColumn

            With ts0
                .Owner = Me.grdListe
                .HeaderText = "Ana"
                .MappingName = "ANAGRUP"
                ' Width 0 keeps the group columns mapped to the table but hides them.
                .Width = 0
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(ts0)

            Dim ts01 As New DataGridCustomTextBoxColumn

            With ts01
                .Owner = Me.grdListe
                .HeaderText = "Alt"
                .MappingName = "ALTGRUP"
                .Width = 0
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(ts01)

            Dim ts1 As New DataGridCustomTextBoxColumn

            With ts1
                .Owner = Me.grdListe
                .HeaderText = "Kodu"
                .MappingName = "STOK KODU"
                .Width = Me.grdListe.Width * 30 / 100
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(ts1)

            ' pbytParamSipOkutma picks the quantity columns: 0 shows Adet, Paket and Koli; 1 shows
            ' Adet; 2 shows Adet and Paket; 3 shows Koli. Any other value shows only Kodu and the
            ' hidden group columns.
            If pbytParamSipOkutma = 0 Or pbytParamSipOkutma = 1 Or pbytParamSipOkutma = 2 Then
                Dim ts3 As New DataGridCustomTextBoxColumn

                With ts3
                    .Owner = Me.grdListe
                    .HeaderText = "Adet"
                    .MappingName = "ADET"
                    .Format = "#,##0"
                    .Width = Me.grdListe.Width * 20 / 100
                    .Alignment = HorizontalAlignment.Right
                    .AlternatingBackColor = clrAlternate
                    .ReadOnly = True
                End With
                grdTableStyle.GridColumnStyles.Add(ts3)
            End If

            If pbytParamSipOkutma = 0 Or pbytParamSipOkutma = 2 Then
                Dim ts4 As New DataGridCustomTextBoxColumn

                With ts4
                    .Owner = Me.grdListe
                    .HeaderText = "Paket"
                    .MappingName = "PAKET"
                    .Format = "#,##0"
                    .Width = Me.grdListe.Width * 20 / 100
                    .Alignment = HorizontalAlignment.Right
                    .AlternatingBackColor = clrAlternate
                    .ReadOnly = True
                End With
                grdTableStyle.GridColumnStyles.Add(ts4)
            End If

            If pbytParamSipOkutma = 0 Or pbytParamSipOkutma = 3 Then
                Dim ts5 As New DataGridCustomTextBoxColumn

                With ts5
                    .Owner = Me.grdListe
                    .HeaderText = "Koli"
                    .MappingName = "KOLI"
                    .Format = "#,##0"
                    .Width = Me.grdListe.Width * 20 / 100
                    .Alignment = HorizontalAlignment.Right
                    .AlternatingBackColor = clrAlternate
                    .ReadOnly = True
                End With
                grdTableStyle.GridColumnStyles.Add(ts5)
            End If

            ' The style applies only because this matches the table name created in
            ' DatasetTabloHazirla.
            grdTableStyle.MappingName = "IRSALIYE"

        Catch ex As Exception
            MsgBox("Hata! Blok:GridKolonHazirla" + ChrW(13) + ChrW(10) + "Mesaj:" + ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Loads the order whose barcode is in txtSipBarkod and readies the screen for item scanning,
    ''' or resets the screen when the order cannot be used.
    ''' </summary>
    Private Sub BarkoddanSiparisGetir()
        Cursor.Current = Cursors.WaitCursor

        Dim prmNames As String
        Dim prmValues(0) As Object
        prmNames = "@BARKOD"
        prmValues(0) = txtSipBarkod.Text.Trim
        dsBarkod = WebServisIslem(0, "sp_EB_FenbedorSiparisBaslik_1_SecBarkoddan", prmNames, prmValues)
        ' When the service returns Nothing, nothing is cleared and no message is shown; only the
        ' cursor is reset at the end.
        If dsBarkod Is Nothing = False Then
            If dsBarkod.Tables(0).Rows.Count > 0 Then
                With dsBarkod.Tables(0).Rows(0)
                    blnIrsHazir = (.Item("IRSALIYEDURUM") = IrsaliyeDurum.Hazirlandi)
                    blnSiparisKapandi = (.Item("DURUM") = SiparisDurum.Kapandi)
                    blnSiparisSilindi = (.Item("DURUM") = SiparisDurum.Silindi)
                End With

                If blnSiparisSilindi = True Then
                    Cursor.Current = Cursors.Default
                    MsgBox("Sipariş silinmiştir. İşlem yapılamaz!", MsgBoxStyle.Information, "BİLGİ")
                    Temizle()
                    Exit Sub
                End If

                ' Copies header fields straight into the controls.
                With dsBarkod.Tables(0).Rows(0)
                    strEximKodu = .Item("EXIMKODU")
                    bytSatisTipi = .Item("SATISTIPI")

                    dtpSipTarih.Value = .Item("TARIH")
                    dtpTeslimTarihi.Value = .Item("TESLIMTARIHI")

                    txtSipCariKodu.Text = .Item("ASILMUSKODU")
                    txtSipCariAdi.Text = .Item("ASILMUSADI")
                    txtSipNo.Text = .Item("EVRAKNO")
                    txtSipSeri.Text = .Item("EVRAKSERI")
                    cmbSipDoviz.SelectedValue = .Item("DOVIZCINSI")
                    ' The order depot is always set to 19, whatever the order holds, while the Irs
                    ' depot comes from pintGnParSipKarsilamaDepo.
                    cmbSipDepo.SelectedValue = 19

                    txtIrsCariKodu.Text = .Item("FATMUSKODU")
                    txtIrsCariAdi.Text = .Item("FATMUSADI")
                    txtIrsSeri.Text = .Item("IRSSERI")
                    ' The Irs number reuses the order's EVRAKNO, and the Irs date takes the
                    ' order's delivery date.
                    txtIrsNo.Text = .Item("EVRAKNO")
                    cmbIrsDepo.SelectedValue = pintGnParSipKarsilamaDepo
                    cmbIrsDoviz.SelectedValue = .Item("DOVIZCINSI")
                    dtpIrsTarih.Value = .Item("TESLIMTARIHI")
                End With

                ' Rebinds the grid to the sorted item view with deletes blocked, the same settings
                ' as DatasetTabloHazirla.
                Dim dv As DataView = dsListe.Tables(0).DefaultView
                With dv
                    .AllowDelete = False
                    .Sort = "STOK KODU"
                    Me.grdListe.DataSource = dv
                End With

                ' When IrsaliyeSec returns False, the screen and the order barcode are reset and
                ' loading stops.
                If IrsaliyeSec() = False Then
                    Cursor.Current = Cursors.Default
                    Temizle()
                    txtSipBarkod.Text = ""
                    Exit Sub
                End If

                ' Closed orders skip the second status check and go straight to EkranDuzenle.
                If blnSiparisKapandi = False Then
                    ' When FarkKontrol returns 1, the order was found deleted, closed or missing
                    ' on the second read, so the screen is reset.
                    Select Case FarkKontrol()
                        Case 1 'Sipariş silindi veya bu sipariş kapatıldı işlem yapamazsınız.
                            Cursor.Current = Cursors.Default
                            Temizle()
                            txtSipBarkod.Text = ""
                            Exit Sub
                        Case 0
                        Case 3 'Kullanıcı işlem yapmak istemedi çıktı.
                            Exit Sub
                    End Select
                End If

                ' Reached for open orders that passed FarkKontrol and for orders already closed on
                ' the first read.
                EkranDuzenle()

                'Durum
                SiparisDurumHazirlik(11)

                ' With the order loaded, input moves to the item barcode box.
                txtBarkod.Focus()
            Else
                Cursor.Current = Cursors.Default
                ' No header row matched the barcode, so the user is warned and the screen returns
                ' to the wait-for-order state.
                MsgBox("Kayıt bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
                Temizle()
                txtSipBarkod.Text = ""
                Exit Sub
            End If
        End If
        Cursor.Current = Cursors.Default
    End Sub
End Class
End Namespace
