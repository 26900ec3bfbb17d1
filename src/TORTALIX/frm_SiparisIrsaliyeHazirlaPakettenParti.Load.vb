' Prepares the delivery-note form built from packages with batch and lot. On load it builds the
' grid column styles and reads general parameters. It then fills the depot and currency combos
' through WebServisIslem stored-procedure calls and creates the in-memory list and unit tables
' before resetting the screen. Temizle and BarkodTemizle1 reset the form-level fields and control
' states that the scanning code shares. FarkKontrol reloads the order header for the scanned order
' barcode and sets the status flags. Load order matters: dsListe and dsBirim must exist before
' Temizle clears their rows.
Imports System.Data
Imports System.Data.SqlServerCe

Namespace TORTALIX
Partial Public Class frm_SiparisIrsaliyeHazirlaPakettenParti
    Inherits System.Windows.Forms.Form

    Private WithEvents pnlPartiLot As System.Windows.Forms.Panel

    ''' <summary>
    ''' F3 goes through the same Yes/No confirmation as the exit button.
    ''' </summary>
    Private Sub frm_SiparisIrsaliyeHazirla_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F3 Then
            Button_Cikis()
            Exit Sub
        End If

    End Sub

    Private Sub frm_SiparisIrsaliyeHazirla_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Column styles are built before mod_Genel.GenelParametreler runs, so the quantity columns
        ' shown follow whatever pbytParamSipOkutma holds at this moment.
        Call GridKolonHazirla()

        Call mod_Genel.GenelParametreler()

        ' Both depot combos get the same depot list, but each call makes its own service request
        ' and gets its own table.
        Call ComboDepoDoldur(cmbSipDepo)
        Call ComboDepoDoldur(cmbIrsDepo)
        Call ComboDovizDoldur()

        ' These tables must exist before Temizle, which clears dsListe rows and, through
        ' BarkodTemizle1, dsBirim rows.
        Call DatasetTabloHazirla()
        Call DatasetTabloHazirlaBirim()
        Call DatasetTabloHazirlaSipDurum()
        Call DatasetTabloHazirlaStokHar()

        Call Temizle()

        ' Temizle never clears the order barcode box, so it is emptied here and in Button_Yeni.
        txtSipBarkod.Text = ""
    End Sub

    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Button_Cikis()
    End Sub

    Private Sub Button_Cikis()
        ' Only a Yes answer closes the form; No leaves every field as it was.
        If MsgBox("Çıkmak istediğinize emin misiniz?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Çıkış") = MsgBoxResult.Yes Then
            Me.Close()
        End If
    End Sub

    Private Sub Button_Yeni()
        Call Temizle()
        txtSipBarkod.Text = ""
    End Sub

    Private Sub Temizle()
        ' When VersiyonKontrol returns False or pblnGuncelle is set, nothing below runs and the
        ' screen keeps its current state.
        If Not VersiyonKontrol() Then Exit Sub
        If pblnGuncelle Then Exit Sub


        lblStokAdi.Text = ""

        blnIrsTarihGuncelle = True
        strEximKodu = ""

        ' Dropping dsBarkod stops a previous order header from being reused; FarkKontrol fills it
        ' again from the next scanned barcode.
        dsBarkod = Nothing
        blnIrsHazir = False
        blnSiparisKapandi = False
        blnSiparisSilindi = False


        txtSipCariKodu.Text = ""
        txtSipCariAdi.Text = ""
        txtSipSeri.Text = ""
        txtSipNo.Text = ""
        ' Comparing a Date with Nothing tests for the default date value, so a server date call
        ' that returns that default closes the form.
        Dim dtpTarih As Date = ServerTarihi()
        If dtpTarih = Nothing Then
            Me.Close()
            Exit Sub
        Else
            dtpTarih = dtpTarih.Date
        End If

        dtpSipTarih.Value = dtpTarih.Date
        dtpTeslimTarihi.Value = dtpTarih.Date
        cmbSipDepo.SelectedIndex = -1
        cmbSipDoviz.SelectedIndex = -1

        txtIrsCariKodu.Text = ""
        txtIrsCariAdi.Text = ""
        txtIrsSeri.Text = ""
        ' The delivery-note number resets to "0", not to an empty string.
        txtIrsNo.Text = "0"
        dtpIrsTarih.Value = dtpTarih.Date
        cmbIrsDoviz.SelectedIndex = -1
        cmbIrsDepo.SelectedIndex = -1

        ' Until an order is loaded, only the order barcode panel is enabled, and print, error and
        ' difference actions stay off.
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

        ' Only rows are cleared; the table and its sorted DefaultView stay bound to grdListe.
        dsListe.Tables(0).Rows.Clear()

        TabControl1.SelectedIndex = 0

        ' BarkodTemizle1 moves focus to txtBarkod, so the order barcode box is focused afterwards
        ' to take the next scan.
        Call BarkodTemizle()
        txtSipBarkod.Focus()
    End Sub

    ''' <summary>
    ''' Clears the item barcode text, then the per-item state; BarkodTemizle1 alone keeps the
    ''' barcode text.
    ''' </summary>
    Private Sub BarkodTemizle()
        txtBarkod.Text = ""
        Call BarkodTemizle1()
    End Sub

    Private Sub BarkodTemizle1()
        ' Clearing dsBirim rows also empties cmbBirim, which stays bound to that table.
        dr = Nothing
        intBirimPntr = 0
        dsBirim.Tables(0).Rows.Clear()

        strStokKodu = ""
        strStokAnaGrup = ""
        strStokAltGrup = ""
        strStokAdi = ""


        strPartiKodu = ""
        intLotNo = 0
        strRaf = ""

        ' With chkMiktar checked the quantity returns to 1 after each item; unchecked, the last
        ' quantity stays for the next scan.
        If chkMiktar.Checked Then txtMiktar.Text = "1"

        txtParti.Text = ""
        txtParti.Tag = 0

        ' When blnMiktarOtomatik is set, the previous labels and the quantity, add, remove and
        ' delete controls keep their current state.
        If Not blnMiktarOtomatik Then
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
    ''' Returns 0 when the order header is found and the order is neither deleted nor closed,
    ''' otherwise 1. When the service returns Nothing or no rows it returns 1 before touching the
    ''' three flags, so they keep earlier values. A closed order also calls EkranDuzenle before
    ''' returning 1.
    ''' </summary>
    Private Function FarkKontrol() As Byte
        Dim obj(0) As Object
        obj(0) = txtSipBarkod.Text.Trim
        ' One parameter, @BARKOD, carries the trimmed order barcode; dsBarkod is overwritten even
        ' when the lookup finds nothing.
        dsBarkod = WebServisIslem(0, "sp_EB_FenbedorSiparisBaslik_1_SecBarkoddan", "@BARKOD", obj)
        If dsBarkod Is Nothing Then Return 1
        If dsBarkod.Tables(0).Rows.Count = 0 Then Return 1
        With dsBarkod.Tables(0).Rows(0)
            blnIrsHazir = (.Item("IRSALIYEDURUM") = IrsaliyeDurum.Hazirlandi)
            blnSiparisKapandi = (.Item("DURUM") = SiparisDurum.Kapandi)
            blnSiparisSilindi = (.Item("DURUM") = SiparisDurum.Silindi)
        End With

        ' Deleted is checked before closed, so a deleted order returns 1 without EkranDuzenle.
        If blnSiparisSilindi Then Return 1
        If blnSiparisKapandi Then
            EkranDuzenle()
            Return 1
        End If
        Return 0
    End Function

    ''' <summary>
    ''' DataSource is cleared first, so a failed or empty service call leaves the combo with no list
    ''' instead of an old one. Errors are shown in a message box and not passed on. The result table
    ''' must hold "DEPO ADI" and "DEPO NO" columns.
    ''' </summary>
    Private Sub ComboDepoDoldur(ByVal cmb As ComboBox)
        Dim ds As DataSet
        Dim objDEPO(0) As Object

        Dim strFiltre As String = "@DEPOLAR"
        objDEPO(0) = ""
        cmb.DataSource = Nothing
        Try
            ds = WebServisIslem(0, "sp_EB_DepoSecNodan", strFiltre, objDEPO)
            If Not ds Is Nothing Then
                With cmb
                    .DataSource = ds.Tables(0)
                    .DisplayMember = "DEPO ADI"
                    .ValueMember = "DEPO NO"
                    .SelectedIndex = -1
                End With
            End If
        Catch ex As Exception
            MsgBox("Hata! Blok:ComboDepoDoldur" & vbCrLf & "Mesaj:" & ex.Message)
        End Try
    End Sub

    Private Sub ComboDovizDoldur()
        cmbSipDoviz.DataSource = Nothing
        cmbIrsDoviz.DataSource = Nothing
        Try
            Dim ds As DataSet
            ' This procedure takes no parameters, so an empty name and Nothing values are passed.
            ds = WebServisIslem(0, "sp_EB_DovizGetir_1", "", Nothing)
            If Not ds Is Nothing Then

                With cmbSipDoviz
                    .DataSource = ds.Tables(0)
                    .DisplayMember = "ADI"
                    .ValueMember = "DOVIZNO"
                    .SelectedIndex = -1
                End With
                ' Both currency combos are bound to the same DataTable instance.
                With cmbIrsDoviz
                    .DataSource = ds.Tables(0)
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
    ''' Replaces dsBirim with a one-table set and binds cmbBirim to it once; later scans only clear
    ''' and refill its rows. BIRIMPNTR is the value and BIRIM the shown text.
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

    Private Sub DatasetTabloHazirla()
        Dim objDataView As DataView

        Try
            dsListe = New DataSet
            dsListe.Tables.Add("IRSALIYE")
            With dsListe.Tables("IRSALIYE")
                .Columns.Add("ANAGRUP", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("ALTGRUP", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("STOK KODU", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("STOK ADI", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("PARTI", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("LOT", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("ADET", Type.GetType("System.Double")).DefaultValue = 0R
                .Columns.Add("PAKET", Type.GetType("System.Double")).DefaultValue = 0R
                .Columns.Add("KOLI", Type.GetType("System.Double")).DefaultValue = 0R
                ' The five-column key allows one row per stock, batch and lot combination; adding
                ' a second row with the same ANAGRUP, ALTGRUP, STOK KODU, PARTI and LOT throws a
                ' ConstraintException. ADET, PAKET and KOLI are not part of the key.
                .PrimaryKey = New DataColumn() {.Columns("ANAGRUP"), .Columns("ALTGRUP"), .Columns("STOK KODU"), .Columns("PARTI"), .Columns("LOT")}
            End With
            objDataView = dsListe.Tables(0).DefaultView
            ' Deleting rows through the grid view is blocked, and rows are shown sorted by stock
            ' code rather than in scan order.
            objDataView.AllowDelete = False
            objDataView.Sort = "STOK KODU"
            grdListe.DataSource = objDataView

        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirla" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the grid column styles from scratch; MappingName values must match the column names
    ''' created in DatasetTabloHazirla.
    ''' </summary>
    Private Sub GridKolonHazirla()
        Try
            Dim clr As System.Drawing.Color = pclrAlternate
            With DataGridTableStyle1
                .GridColumnStyles.Clear()
                Dim AnaGrup As New DataGridCustomColumns.DataGridCustomTextBoxColumn
                With AnaGrup
                    .Owner = grdListe
                    .HeaderText = "Ana"
                    .MappingName = "ANAGRUP"
                    ' Zero width keeps the group columns in the view but hidden.
                    .Width = 0
                    .AlternatingBackColor = clr
                    .ReadOnly = True
                End With
                .GridColumnStyles.Add(AnaGrup)

                Dim AltGrup As New DataGridCustomColumns.DataGridCustomTextBoxColumn
                With AltGrup
                    .Owner = grdListe
                    .HeaderText = "Alt"
                    .MappingName = "ALTGRUP"
                    .Width = 0
                    .AlternatingBackColor = clr
                    .ReadOnly = True
                End With
                .GridColumnStyles.Add(AltGrup)

                Dim StokKodu As New DataGridCustomColumns.DataGridCustomTextBoxColumn
                With StokKodu
                    .Owner = grdListe
                    .HeaderText = "Kodu"
                    .MappingName = "STOK KODU"
                    ' Widths are percentages of the grid width: with a 240-pixel grid, code gets
                    ' 72, batch 60, lot 36 and each quantity column 48.
                    .Width = (grdListe.Width * 30 / 100)
                    .AlternatingBackColor = clr
                    .ReadOnly = True
                End With
                .GridColumnStyles.Add(StokKodu)

                Dim Parti As New DataGridCustomColumns.DataGridCustomTextBoxColumn
                With Parti
                    .Owner = grdListe
                    .HeaderText = "Parti"
                    .MappingName = "PARTI"
                    .Width = (grdListe.Width * 25 / 100)
                    .AlternatingBackColor = clr
                    .ReadOnly = True
                End With
                .GridColumnStyles.Add(Parti)

                Dim Lot As New DataGridCustomColumns.DataGridCustomTextBoxColumn
                With Lot
                    .Owner = grdListe
                    .HeaderText = "Lot"
                    .MappingName = "LOT"
                    .Width = (grdListe.Width * 15 / 100)
                    .AlternatingBackColor = clr
                    .ReadOnly = True
                End With
                .GridColumnStyles.Add(Lot)


                ' pbytParamSipOkutma picks the quantity columns: 0 shows Adet, Paket and Koli; 1
                ' only Adet; 2 Adet and Paket; 3 only Koli; any other value shows none.
                If pbytParamSipOkutma = 0 Or pbytParamSipOkutma = 1 Or pbytParamSipOkutma = 2 Then
                    Dim Adet As New DataGridCustomColumns.DataGridCustomTextBoxColumn
                    With Adet
                        .Owner = grdListe
                        .HeaderText = "Adet"
                        .MappingName = "ADET"
                        .Format = "#,##0"
                        .Width = (grdListe.Width * 20 / 100)
                        .Alignment = HorizontalAlignment.Right
                        .AlternatingBackColor = clr
                        .ReadOnly = True
                    End With
                    .GridColumnStyles.Add(Adet)
                End If
                If pbytParamSipOkutma = 0 Or pbytParamSipOkutma = 2 Then
                    Dim Paket As New DataGridCustomColumns.DataGridCustomTextBoxColumn
                    With Paket
                        .Owner = grdListe
                        .HeaderText = "Paket"
                        .MappingName = "PAKET"
                        .Format = "#,##0"
                        .Width = (grdListe.Width * 20 / 100)
                        .Alignment = HorizontalAlignment.Right
                        .AlternatingBackColor = clr
                        .ReadOnly = True
                    End With
                    .GridColumnStyles.Add(Paket)
                End If
                If pbytParamSipOkutma = 0 Or pbytParamSipOkutma = 3 Then
                    Dim Koli As New DataGridCustomColumns.DataGridCustomTextBoxColumn
                    With Koli
                        .Owner = grdListe
                        .HeaderText = "Koli"
                        .MappingName = "KOLI"
                        .Format = "#,##0"
                        .Width = (grdListe.Width * 20 / 100)
                        .Alignment = HorizontalAlignment.Right
                        .AlternatingBackColor = clr
                        .ReadOnly = True
                    End With
                    .GridColumnStyles.Add(Koli)
                End If

                ' The style binds to the table named "IRSALIYE", which DatasetTabloHazirla
                ' creates.
                .MappingName = "IRSALIYE"
            End With

        Catch ex As Exception
            MsgBox("Hata! Blok:GridKolonHazirla" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub
End Class
End Namespace
