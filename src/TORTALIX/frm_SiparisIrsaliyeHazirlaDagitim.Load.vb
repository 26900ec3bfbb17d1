' Sets up and resets an order-to-dispatch preparation form. On load it builds the grid column
' styles, fills the warehouse and currency combos through WebServisIslem, creates the in-memory
' list and unit tables, and then clears the screen. Temizle is the shared reset used at load and
' by Button_Yeni; it resets header fields, panels and buttons, then calls BarkodTemizle, which
' clears only the per-item scan state. FarkKontrol looks up an order by the scanned barcode and
' records its status in form-level flags.
Option Strict Off
Option Explicit On
Namespace TORTALIX
Partial Public Class frm_SiparisIrsaliyeHazirlaDagitim
    Inherits System.Windows.Forms.Form

    Private Sub frm_SiparisIrsaliyeHazirla_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F3 goes through the same confirmation as the exit button rather than closing directly.
        If e.KeyCode = Keys.F3 Then Button_Cikis()
    End Sub

#Region " Form Events "

    Private Sub frm_SiparisIrsaliyeHazirla_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GridKolonHazirla()
        GenelParametreler()

        ComboDepoDoldur(cmbSipDepo)
        ComboDepoDoldur(cmbIrsDepo)
        ComboDovizDoldur()
        ' The table setup calls must come before Temizle, which clears rows of dsListe and,
        ' through BarkodTemizle, of dsBirim; both tables are created here.
        DatasetTabloHazirla()
        DatasetTabloHazirlaBirim()
        DatasetTabloHazirlaSipDurum()
        DatasetTabloHazirlaStokHar()

        Temizle()
        ' The order barcode is cleared here as well as in Temizle, so it is emptied even when
        ' Temizle exits early.
        txtSipBarkod.Text = ""
    End Sub

    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Button_Cikis()
    End Sub

    Private Sub Button_Cikis()
        ' Adding 32 to YesNo adds the question icon; the form closes only on Yes.
        If MsgBox("Çıkmak istediğinize emin misiniz?", MsgBoxStyle.YesNo + 32, "Çıkış") = MsgBoxResult.Yes Then Me.Close()
    End Sub

    Private Sub Button_Yeni()
        Temizle()
        txtSipBarkod.Text = ""
    End Sub

    ''' <summary>
    ''' Resets the header fields, panels, buttons and item list to a fresh state, then clears the
    ''' scan state.
    ''' </summary>
    Private Sub Temizle()
        ' Nothing is reset when VersiyonKontrol fails or pblnGuncelle is set, so the current
        ' screen contents stay as they are.
        If VersiyonKontrol() = False Then Exit Sub
        If pblnGuncelle = True Then Exit Sub

        lblStokAdi.Text = ""
        blnIrsTarihGuncelle = True
        strEximKodu = ""
        dsBarkod = Nothing
        blnIrsHazir = False
        blnSiparisKapandi = False
        blnSiparisSilindi = False

        txtSipCariKodu.Text = ""
        txtSipSeri.Text = ""
        txtSipNo.Text = ""
        ' ServerTarihi is expected to return the server date; the default Date value is treated as
        ' a failure and closes the form.
        Dim dtmTarih As Date = ServerTarihi()
        If dtmTarih = #12:00:00 AM# Then
            Me.Close()
            Exit Sub
        Else
            ' Only the date part is kept, so both date pickers start at midnight of the server
            ' day.
            dtmTarih = dtmTarih.Date
        End If
        dtpSipTarih.Value = dtmTarih.Date
        cmbSipDepo.SelectedIndex = -1
        txtIrsCariKodu.Text = ""
        txtIrsCariAdi.Text = ""
        txtIrsSeri.Text = ""
        txtIrsNo.Text = "0"
        dtpIrsTarih.Value = dtmTarih.Date
        cmbIrsDoviz.SelectedIndex = -1
        cmbIrsDepo.SelectedIndex = -1
        ' The add-to-list panel and the merge, delete, print, error and difference buttons start
        ' disabled.
        pnlListeyeEkle.Enabled = False
        pnlIslemler.Visible = True
        pnlMiktar.Visible = True
        txtMiktar.Text = "1"
        lblStokAdi.Visible = True
        pnlBarkod.Visible = True
        pnlSipBarkod.Enabled = True
        btnIrsaliyeBirlestir.Enabled = False
        btnIrsaliyeSil.Enabled = False
        btnYazdir.Enabled = False
        btnHata.Enabled = False
        btnFark.Enabled = False
        lblDurum1.Visible = False
        lblDurum2.Visible = False

        ' Clearing rows keeps the table, its primary key and the grid binding made in
        ' DatasetTabloHazirla.
        dsListe.Tables(0).Rows.Clear()
        TabControl1.SelectedIndex = 0

        ' BarkodTemizle moves focus to txtBarkod, so focusing txtSipBarkod afterwards leaves the
        ' cursor on the order barcode.
        BarkodTemizle()
        txtSipBarkod.Focus()
    End Sub

    ''' <summary>
    ''' Clears the current item scan: the selected row, unit list and stock fields are always reset.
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
        ' When blnMiktarOtomatik is True, the previous quantity, stock name and item buttons keep
        ' their current state; otherwise they are cleared and disabled until a new item is
        ' scanned.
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
    ''' Returns 1 when scanning must stop and 0 when the order can be worked on. Results of 1 come
    ''' from no dataset, no rows, a deleted order, or a closed order (after EkranDuzenle redraws the
    ''' screen).
    ''' </summary>
    Private Function FarkKontrol() As Byte
        ' The result is kept in dsBarkod, so other methods can read the order row after this call.
        dsBarkod = WebServisIslem(0, "sp_EB_FenbedorSiparisBaslik_1_SecBarkoddan", "@BARKOD", New Object() {txtSipBarkod.Text.Trim})
        If dsBarkod Is Nothing Then Return 1
        If dsBarkod.Tables(0).Rows.Count = 0 Then Return 1

        With dsBarkod.Tables(0).Rows(0)
            ' All three flags are taken from the first row only; blnIrsHazir is set but does not
            ' affect the return value here.
            blnIrsHazir = (.Item("IRSALIYEDURUM") = IrsaliyeDurum.Hazirlandi)
            blnSiparisKapandi = (.Item("DURUM") = SiparisDurum.Kapandi)
            blnSiparisSilindi = (.Item("DURUM") = SiparisDurum.Silindi)
        End With

        ' Deleted is checked before closed; both come from the same DURUM value, so at most one
        ' can be True.
        If blnSiparisSilindi = True Then
            Return 1
        End If

        If blnSiparisKapandi = True Then
            EkranDuzenle()
            Return 1
        End If

        Return 0
    End Function

    Private Sub ComboDepoDoldur(ByVal cmb As ComboBox)
        Dim dsDepolar As DataSet

        Dim strParamIsim As String = "@DEPOLAR"
        Dim objParamDeger() As Object = {""}


        ' The old binding is removed first, so a failed or empty call leaves the combo with no
        ' items.
        cmb.DataSource = Nothing
        Try
            dsDepolar = WebServisIslem(0, "sp_EB_DepoSecNodan", strParamIsim, objParamDeger)
            If Not dsDepolar Is Nothing Then
                With cmb
                    .DataSource = dsDepolar.Tables(0)
                    .DisplayMember = "DEPO ADI"
                    .ValueMember = "DEPO NO"
                    ' SelectedIndex -1 starts the combo with no warehouse chosen.
                    .SelectedIndex = -1
                End With
            End If

        Catch ex As Exception
            MsgBox("Hata! Blok:ComboDepoDoldur" & vbCrLf & "Mesaj:" & ex.Message)
        End Try

    End Sub

    Private Sub ComboDovizDoldur()
        cmbIrsDoviz.DataSource = Nothing

        Try
            Dim dsDoviz As DataSet = WebServisIslem(0, "sp_EB_DovizGetir_1", "", Nothing)
            If Not dsDoviz Is Nothing Then
                With cmbIrsDoviz
                    .DataSource = dsDoviz.Tables(0)
                    .DisplayMember = "ADI"
                    .ValueMember = "DOVIZNO"
                    .SelectedIndex = -1
                End With
            End If
        Catch ex As Exception
            MsgBox("Hata! Blok:ComboDovizDoldur" & vbCrLf & "Mesaj:" & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Creates the unit table that cmbBirim is bound to; BarkodTemizle empties it on each scan
    ''' reset.
    ''' </summary>
    Private Sub DatasetTabloHazirlaBirim()
        dsBirim = New DataSet
        dsBirim.Tables.Add("BIRIM")
        With dsBirim.Tables(0)
            .Columns.Add("BIRIMPNTR", Type.GetType("System.Int32")).DefaultValue = 0
            .Columns.Add("BIRIM", Type.GetType("System.String")).DefaultValue = ""
        End With
        With cmbBirim
            .DataSource = dsBirim.Tables(0)
            .DisplayMember = "BIRIM"
            .ValueMember = "BIRIMPNTR"
        End With
    End Sub

    ''' <summary>
    ''' Builds the IRSALIYE table that holds the scanned items and binds it to grdListe through its
    ''' default view.
    ''' </summary>
    Private Sub DatasetTabloHazirla()
        Try
            dsListe = New DataSet
            dsListe.Tables.Add("IRSALIYE")
            With dsListe.Tables("IRSALIYE")
                .Columns.Add("ANAGRUP", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("ALTGRUP", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("STOK KODU", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("STOK ADI", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("ADET", Type.GetType("System.Double")).DefaultValue = 0.0
                .Columns.Add("PAKET", Type.GetType("System.Double")).DefaultValue = 0.0
                .Columns.Add("KOLI", Type.GetType("System.Double")).DefaultValue = 0.0

                ' The key on ANAGRUP, ALTGRUP and STOK KODU lets a stock appear only once per
                ' group pair; adding a second row with the same three values raises a constraint
                ' error.
                .PrimaryKey = New DataColumn() {.Columns("ANAGRUP"), .Columns("ALTGRUP"), .Columns("STOK KODU")}
            End With
            Dim dv As DataView = dsListe.Tables(0).DefaultView
            ' Deleting through the grid is blocked, and rows are shown sorted by stock code
            ' whatever order they were added in.
            dv.AllowDelete = False
            dv.Sort = "STOK KODU"

            grdListe.DataSource = dv
        Catch ex As Exception

            MsgBox("Hata! Blok:DatasetTabloHazirla" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the column styles for grdListe, choosing the quantity columns from bytOkutmaParam.
    ''' </summary>
    Private Sub GridKolonHazirla()
        Try
            Dim clrAlternate As System.Drawing.Color = pclrAlternate
            grdTableStyle.GridColumnStyles.Clear()

            Dim colAnaGrup As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With colAnaGrup
                .Owner = grdListe
                .HeaderText = "Ana"
                .MappingName = "ANAGRUP"
                ' Width 0 hides the group columns while keeping them mapped.
                .Width = 0
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(colAnaGrup)
            Dim colAltGrup As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With colAltGrup
                .Owner = grdListe
                .HeaderText = "Alt"
                .MappingName = "ALTGRUP"
                .Width = 0
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(colAltGrup)
            Dim colKodu As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With colKodu
                .Owner = grdListe
                .HeaderText = "Kodu"
                .MappingName = "STOK KODU"
                ' Widths are percentages of the grid width: for a 240-pixel grid, code is 72 and
                ' each quantity column 48.
                .Width = grdListe.Width * 30 / 100
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(colKodu)

            ' bytOkutmaParam 0 shows ADET, PAKET and KOLI; 1 only ADET; 2 ADET and PAKET; 3 only
            ' KOLI; any other value shows just the code column.
            If bytOkutmaParam = 0 Or bytOkutmaParam = 1 Or bytOkutmaParam = 2 Then
                Dim colAdet As New DataGridCustomColumns.DataGridCustomTextBoxColumn
                With colAdet
                    .Owner = grdListe
                    .HeaderText = "Adet"
                    .MappingName = "ADET"
                    ' The format shows whole numbers with thousands separators, although the
                    ' columns hold Double values.
                    .Format = "#,##0"
                    .Width = grdListe.Width * 20 / 100
                    .Alignment = HorizontalAlignment.Right
                    .AlternatingBackColor = clrAlternate
                    .ReadOnly = True
                End With
                grdTableStyle.GridColumnStyles.Add(colAdet)
            End If

            If bytOkutmaParam = 0 Or bytOkutmaParam = 2 Then
                Dim colPaket As New DataGridCustomColumns.DataGridCustomTextBoxColumn
                With colPaket
                    .Owner = grdListe
                    .HeaderText = "Paket"
                    .MappingName = "PAKET"
                    .Format = "#,##0"
                    .Width = grdListe.Width * 20 / 100
                    .Alignment = HorizontalAlignment.Right
                    .AlternatingBackColor = clrAlternate
                    .ReadOnly = True
                End With
                grdTableStyle.GridColumnStyles.Add(colPaket)
            End If

            If bytOkutmaParam = 0 Or bytOkutmaParam = 3 Then
                Dim colKoli As New DataGridCustomColumns.DataGridCustomTextBoxColumn
                With colKoli
                    .Owner = grdListe
                    .HeaderText = "Koli"
                    .MappingName = "KOLI"
                    .Format = "#,##0"
                    .Width = grdListe.Width * 20 / 100
                    .Alignment = HorizontalAlignment.Right
                    .AlternatingBackColor = clrAlternate
                    .ReadOnly = True
                End With
                grdTableStyle.GridColumnStyles.Add(colKoli)
            End If

            ' The style applies only because this name matches the table name created in
            ' DatasetTabloHazirla.
            grdTableStyle.MappingName = "IRSALIYE"

        Catch ex As Exception
            MsgBox("Hata! Blok:GridKolonHazirla" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

#End Region
End Class
End Namespace
