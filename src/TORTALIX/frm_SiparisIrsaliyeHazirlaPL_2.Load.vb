' Sets up and resets a form that reads an order by barcode and builds a delivery-note item list.
' Load builds the grid columns, reads general parameters, fills the depot and currency combos from
' web-service calls and creates the in-memory item and unit tables, then calls Temizle to reset
' the screen. Temizle clears the order and delivery-note fields and the item list, and
' BarkodTemizle/BarkodTemizle1 clear the per-item state kept in form-level fields. FarkKontrol
' looks up the scanned order and sets the status flags that the rest of the form reads.
Namespace TORTALIX
Partial Public Class frm_SiparisIrsaliyeHazirlaPL_2
    Inherits System.Windows.Forms.Form

#Region "Controls"
    Private WithEvents pnlPartiLot As System.Windows.Forms.Panel
#End Region

#Region "Variables"

#End Region

#Region "Form Olayları"
    ''' <summary>
    ''' F3 leads to the same confirmed exit as the Çıkış button.
    ''' </summary>
    Private Sub frm_SiparisIrsaliyeHazirla_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F3 Then
            Button_Cikis()
        End If
    End Sub

    ''' <summary>
    ''' The order matters: Temizle clears rows in dsListe and, through BarkodTemizle1, in dsBirim.
    ''' Both tables must already exist, or those Rows.Clear calls fail on a missing DataSet.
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
        ' Temizle can return early on its guards, so the order barcode is also cleared here,
        ' outside Temizle.
        txtSipBarkod.Text = ""
    End Sub
#End Region

#Region "Temel İşlemler"
    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Button_Cikis()
    End Sub

    Private Sub Button_Cikis()
        If MsgBox("Çıkmak istediğinize emin misiniz?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Çıkış") = MsgBoxResult.Yes Then
            Me.Close()
        End If
    End Sub

    Private Sub Button_Yeni()
        Temizle()
        txtSipBarkod.Text = ""
    End Sub

    Private Sub Temizle()
        Dim mtmarih As Date

        ' When either guard stops the reset, every field, flag and list row keeps its current
        ' value.
        If VersiyonKontrol() = False Then Exit Sub
        If pblnGuncelle = True Then Exit Sub

        lblStokAdi.Text = ""
        blnIrsTarihGuncelle = True
        strEximKodu = ""
        blnDIR = False
        dsBarkod = Nothing

        blnIrsHazir = False
        blnSiparisKapandi = False
        blnSiparisSilindi = False

        'Siparis Formu
        txtSipCariKodu.Text = ""
        txtSipCariAdi.Text = ""
        txtSipSeri.Text = ""
        txtSipNo.Text = ""
        ' A MinValue result is treated as a failed server date and closes the form. Otherwise the
        ' time part is dropped, so all three date pickers start at midnight of the server's day.
        mtmarih = ServerTarihi()
        If mtmarih = Date.MinValue Then
            Me.Close()
            Exit Sub
        Else
            mtmarih = mtmarih.Date
        End If
        dtpSipTarih.Value = mtmarih.Date
        dtpTeslimTarihi.Value = mtmarih.Date
        cmbSipDepo.SelectedIndex = -1
        cmbSipDoviz.SelectedIndex = -1

        'İrsaliye Formu
        txtIrsCariKodu.Text = ""
        txtIrsCariAdi.Text = ""
        txtIrsSeri.Text = ""
        txtIrsNo.Text = "0"
        dtpIrsTarih.Value = mtmarih.Date
        cmbIrsDoviz.SelectedIndex = -1
        cmbIrsDepo.SelectedIndex = -1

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

        ' Only the rows are removed. The columns and primary key built in DatasetTabloHazirla stay
        ' in place for the next order.
        dsListe.Tables(0).Rows.Clear() 'dataset

        TabControl1.SelectedIndex = 0

        ' BarkodTemizle leaves focus on txtBarkod, so the Focus call after it moves focus to the
        ' order barcode box.
        BarkodTemizle()
        txtSipBarkod.Focus()
    End Sub

    Private Sub BarkodTemizle()
        txtBarkod.Text = ""
        BarkodTemizle1()
    End Sub

    Private Sub BarkodTemizle1()
        dr = Nothing
        mintBirimPntr = 0
        dsBirim.Tables(0).Rows.Clear()
        mstrStokKodu = ""
        mstrStokAnaGrup = ""
        mstrStokAltGrup = ""
        mstrStokAdi = ""
        mstrPartiKodu = ""
        mintLotNo = 0
        mstrRaf = ""
        ' The quantity goes back to 1 only while chkMiktar is checked. Otherwise the last quantity
        ' carries over to the next scan.
        If chkMiktar.Checked = True Then
            txtMiktar.Text = "1"
        End If
        txtParti.Text = ""
        txtParti.Tag = 0

        ' When the quantity is automatic, the previous-quantity label, the stock name and the item
        ' buttons keep their current state instead of being disabled.
        If mblnMiktarOtomatik = False Then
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
    ''' Returns 0 only when the order row is found and is neither deleted nor closed. It returns 1
    ''' for no service result, an empty result, a deleted order or a closed order, and a closed
    ''' order also runs EkranDuzenle first. The three flags are set before the checks, so callers
    ''' can tell the reasons apart after a 1.
    ''' </summary>
    Private Function FarkKontrol() As Byte
        Dim strSQL As String
        Dim strPrms As String
        Dim prmvalues(0) As Object

        strSQL = "sp_EB_SiparisSecBarkoddan"
        strPrms = "@BARKOD"
        prmvalues(0) = txtSipBarkod.Text.Trim

        dsBarkod = WebServisIslem(0, strSQL, strPrms, prmvalues)
        If dsBarkod Is Nothing Then
            Return 1
        End If
        If dsBarkod.Tables(0).Rows.Count = 0 Then
            Return 1
        End If

        With dsBarkod.Tables(0).Rows(0)
            ' Only the first returned row is read. Any further rows for the same barcode are
            ' ignored.
            blnIrsHazir = .Item("IRSALIYEDURUM") = IrsaliyeDurum.Hazirlandi
            blnSiparisKapandi = .Item("DURUM") = SiparisDurum.Kapandi
            blnSiparisSilindi = .Item("DURUM") = SiparisDurum.Silindi
        End With

        If blnSiparisSilindi Then
            Return 1
        End If

        If blnSiparisKapandi Then
            EkranDuzenle()
            Return 1
        End If

        Return 0
    End Function

    Private Sub ComboDepoDoldur(ByVal cmb As ComboBox)
        Dim dsDepo As DataSet
        Dim prmValues(0) As Object

        'Depo gelsin
        Dim pNames As String = "@DEPOLAR"
        prmValues(0) = ""
        ' The binding is cleared first, so when the service call returns Nothing or throws, the
        ' combo is left empty rather than showing old depots.
        cmb.DataSource = Nothing

        Try
            dsDepo = WebServisIslem(0, "sp_EB_DepoSecNodan", pNames, prmValues)
            If dsDepo IsNot Nothing Then
                With cmb
                    .DataSource = dsDepo.Tables(0)
                    .DisplayMember = "DEPO ADI"
                    .ValueMember = "DEPO NO"
                    .SelectedIndex = -1
                End With
            End If
        Catch ex As System.Exception
            MsgBox("Hata! Blok:ComboDepoDoldur" & vbCrLf & _
                        "Mesaj:" & ex.Message)
        End Try
    End Sub

    Private Sub ComboDovizDoldur()
        Dim dsDoviz As DataSet
        cmbSipDoviz.DataSource = Nothing
        cmbIrsDoviz.DataSource = Nothing

        Try
            dsDoviz = WebServisIslem(0, "sp_EB_DovizGetir_1", "", Nothing)
            If dsDoviz IsNot Nothing Then
                With cmbSipDoviz
                    ' Both currency combos show the same DataTable from one service call, each
                    ' through its own binding so their selections are independent.
                    .DataSource = dsDoviz.Tables(0)
                    .DisplayMember = "ADI"
                    .ValueMember = "DOVIZNO"
                    .SelectedIndex = -1
                End With

                With cmbIrsDoviz
                    .DataSource = New DataView(dsDoviz.Tables(0))
                    .DisplayMember = "ADI"
                    .ValueMember = "DOVIZNO"
                    .SelectedIndex = -1
                End With
            End If
        Catch ex As System.Exception
            MsgBox("Hata! Blok:ComboDovizDoldur" & vbCrLf & _
                        "Mesaj:" & ex.Message)
        End Try
    End Sub

    Private Sub DatasetTabloHazirlaBirim()
        dsBirim = New DataSet
        dsBirim.Tables.Add("BIRIM")
        With dsBirim.Tables(0)
            ' The unit table is the source for cmbBirim. BarkodTemizle1 empties it between scans,
            ' which also empties the combo.
            .Columns.Add("BIRIMPNTR", Type.GetType("System.Int32")).DefaultValue = 0
            .Columns.Add("BIRIM", Type.GetType("System.String")).DefaultValue = ""
        End With
        cmbBirim.DataSource = dsBirim.Tables(0)
        cmbBirim.DisplayMember = "BIRIM"
        cmbBirim.ValueMember = "BIRIMPNTR"
    End Sub

    Private Sub DatasetTabloHazirla()
        Dim dtView As DataView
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
                .Columns.Add("ADET", Type.GetType("System.Double")).DefaultValue = 0.0
                .Columns.Add("PAKET", Type.GetType("System.Double")).DefaultValue = 0.0
                .Columns.Add("KOLI", Type.GetType("System.Double")).DefaultValue = 0.0
                ' The key combines group, sub-group, stock code, batch and lot. Adding a second
                ' row with the same five values raises a constraint error, so repeat scans must
                ' update the existing row. For example, one stock code with LOT 1 and LOT 2 gives
                ' two separate rows.
                .PrimaryKey = New DataColumn() {.Columns("ANAGRUP"), .Columns("ALTGRUP"), .Columns("STOK KODU"), .Columns("PARTI"), .Columns("LOT")}
            End With

            dtView = dsListe.Tables(0).DefaultView
            ' This blocks deleting rows through the grid only. Code can still remove rows, as
            ' Temizle does with Rows.Clear.
            dtView.AllowDelete = False
            ' The sort affects only the grid order. Row lookups by key use the table's primary
            ' key, not this view.
            dtView.Sort = "STOK KODU"
            grdListe.DataSource = dtView
        Catch ex As System.Exception
            MsgBox("Hata! Blok:DatasetTabloHazirla" & vbCrLf & _
                        "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

#End Region

End Class
End Namespace
