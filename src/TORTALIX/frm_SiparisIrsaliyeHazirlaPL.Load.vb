' Drives an order-to-delivery-note screen that works from scanned barcodes. On load it builds the
' grid, reads general parameters, fills the depot and currency combos from the web service and
' creates the in-memory tables, then resets the screen through Temizle. That order is required:
' Temizle clears the rows of dsListe and, through BarkodTemizle and BarkodTemizle1, those of
' dsBirim, so both tables must already exist. Temizle clears the order header, the delivery note
' header, the state flags and the item list. FarkKontrol re-reads the order header by barcode and
' sets the flags that say whether the note is prepared, or the order is closed or deleted.
Imports System.Data.SqlServerCe

Imports System.Math

Imports System.ComponentModel
Imports System.Data.SqlTypes


Namespace TORTALIX
Partial Public Class frm_SiparisIrsaliyeHazirlaPL
    Inherits System.Windows.Forms.Form

    Private WithEvents pnlPartiLot As System.Windows.Forms.Panel

    Private Sub frm_SiparisIrsaliyeHazirla_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F3 leads to the same confirmed exit as btnCikis.
        If e.KeyCode = Keys.F3 Then
            Button_Cikis()
        End If
    End Sub

    Private Sub frm_SiparisIrsaliyeHazirla_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        GridKolonHazirla()
        Call GenelParametreler()
        ComboDepoDoldur(cmbSipDepo)
        ComboDepoDoldur(cmbIrsDepo)
        ComboDovizDoldur()
        DatasetTabloHazirla()
        DatasetTabloHazirlaBirim()
        DatasetTabloHazirlaSipDurum()
        DatasetTabloHazirlaStokHar()
        Temizle()

        txtSipBarkod.Text = ""     'siparis barkodu
    End Sub

    Private Sub btnCikis_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Button_Cikis()
    End Sub
    Private Sub Button_Cikis()


        ' Only a Yes answer closes the form. No leaves everything as it was.
        If MsgBox("Çıkmak istediğinize emin misiniz?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Çıkış") = MsgBoxResult.Yes Then
            Close()
        End If
    End Sub

    ''' <summary>
    ''' The order barcode is cleared even when Temizle returns early and leaves the other fields
    ''' unchanged.
    ''' </summary>
    Private Sub Button_Yeni()
        'ilk aşamada sipariş barkodu boş çıkmalı. 
        Temizle()
        txtSipBarkod.Text = ""     'siparis barkodu

    End Sub

    Private Sub Temizle()
        ' If the version check fails, nothing on the screen is reset.
        If VersiyonKontrol() = False Then
            Exit Sub
        End If

        ' While mod_Genel.pblnGuncelle is True, the reset is skipped completely.
        If mod_Genel.pblnGuncelle = True Then
            Exit Sub
        End If


        'sipariş barkodu boş. sipariş barkoduna focus gidecek. 
        lblStokAdi.Text = ""
        ' These flags return to their starting values here. FarkKontrol sets them again from the
        ' order header it fetches, and dsBarkod is dropped so that no earlier header is reused.
        blnIrsTarihGuncelle = True
        strEximKodu = ""
        blnDIR = False
        dsBarkod = Nothing
        blnIrsHazir = False
        blnSiparisKapandi = False
        blnSiparisSilindi = False

        txtSipCariKodu.Text = ""
        txtSipCariAdi.Text = ""
        txtSipSeri.Text = ""
        txtSipNo.Text = ""
        Dim tarih As DateTime = mod_Genel.ServerTarihi
        ' Close does not end this method by itself, so it returns right after, before the date
        ' pickers would receive this value.
        If tarih = CDate("00:00:00") Then
            Me.Close()
            Exit Sub
        Else
            ' Only the date part is kept, so every date picker below starts at midnight of the
            ' server date.
            tarih = tarih.Date
        End If
        dtpSipTarih.Value = tarih.Date
        dtpTeslimTarihi.Value = tarih.Date
        cmbSipDepo.SelectedIndex = -1
        cmbSipDoviz.SelectedIndex = -1


        txtIrsCariKodu.Text = ""
        txtIrsCariAdi.Text = ""
        txtIrsSeri.Text = ""
        ' The delivery note number starts as "0", while the other text fields start empty.
        txtIrsNo.Text = "0"
        dtpIrsTarih.Value = tarih.Date
        cmbIrsDoviz.SelectedIndex = -1
        cmbIrsDepo.SelectedIndex = -1

        Me.pnlListeyeEkle.Enabled = False
        Me.pnlIslemler.Visible = True
        Me.pnlMiktar.Visible = True
        txtMiktar.Text = "1"
        Me.lblStokAdi.Visible = True
        Me.pnlBarkod.Visible = True


        ' Of these panels, only the order barcode panel is left enabled. Delivery note actions,
        ' printing and the error and difference buttons stay disabled.
        pnlSipBarkod.Enabled = True
        pnlIrsaliyeIslemler.Enabled = False
        btnYazdir.Enabled = False
        btnHata.Enabled = False
        btnFark.Enabled = False
        lblDurum1.Visible = False
        lblDurum2.Visible = False

        ' Only the rows are cleared. The schema and primary key made in DatasetTabloHazirla stay,
        ' so that method must have run first.
        dsListe.Tables(0).Rows.Clear()
        TabControl1.SelectedIndex = 0
        BarkodTemizle()

        txtSipBarkod.Focus()
    End Sub

    Private Sub BarkodTemizle()
        txtBarkod.Text = ""

        BarkodTemizle1()

    End Sub

    ''' <summary>
    ''' Clears the state of the current item but not the barcode text. When mblnMiktarOtomatik is
    ''' True, the labels and the action buttons keep their present state.
    ''' </summary>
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
        ' The quantity goes back to 1 only when chkMiktar is checked. Otherwise the last quantity
        ' entered carries over to the next scan.
        If chkMiktar.Checked = True Then
            txtMiktar.Text = "1"
        End If
        txtParti.Text = ""
        txtParti.Tag = 0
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
    ''' Returns 1 when the work must stop: no header is found, the order is deleted, or the order is
    ''' closed (after EkranDuzenle runs). It returns 0 when the order is open.
    ''' </summary>
    Private Function FarkKontrol() As Byte
        Dim prms(0) As Object
        prms(0) = "" & Me.txtSipBarkod.Text.Trim & ""
        dsBarkod = mod_Genel.WebServisIslem(0, "sp_EB_FenbedorSiparisBaslik_1_SecBarkoddan", "@BARKOD", prms)

        If dsBarkod Is Nothing Then
            Return 1
        End If

        If dsBarkod.Tables(0).Rows.Count = 0 Then
            Return 1
        End If

        With dsBarkod.Tables(0).Rows(0)
            blnIrsHazir = (.Item("IRSALIYEDURUM") = mod_Genel.IrsaliyeDurum.Hazirlandi)
            blnSiparisKapandi = (.Item("DURUM") = mod_Genel.SiparisDurum.Kapandi)
            blnSiparisSilindi = (.Item("DURUM") = mod_Genel.SiparisDurum.Silindi)
        End With

        ' Deleted is checked before closed, so an order marked deleted never reaches EkranDuzenle.
        If blnSiparisSilindi = True Then
            Return 1
        ElseIf blnSiparisKapandi = True Then
            EkranDuzenle()
            Return 1
        End If

        Return 0
    End Function

    ''' <summary>
    ''' The combo is unbound first. If the call returns Nothing or throws, the combo is left empty
    ''' and does not keep stale depots.
    ''' </summary>
    Private Sub ComboDepoDoldur(ByVal cmb As ComboBox)
        Dim dsDepolar As DataSet
        Dim prms(0) As Object

        prms(0) = ""
        cmb.DataSource = Nothing
        Try
            dsDepolar = mod_Genel.WebServisIslem(0, "sp_EB_DepoSecNodan", "@DEPOLAR", prms)
            ' When the call returns a DataSet, the first table is bound with no item selected. Any
            ' exception only shows a message and is not rethrown.
            If dsDepolar Is Nothing = False Then
                With cmb
                    .DataSource = dsDepolar.Tables(0)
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
            Dim dsDoviz As DataSet
            ' This stored procedure is called without any parameters.
            dsDoviz = mod_Genel.WebServisIslem(0, "sp_EB_DovizGetir_1", "", Nothing)
            If dsDoviz Is Nothing = False Then
                ' Both currency combos show the same table, each through its own binding so their
                ' selections are independent.
                With cmbSipDoviz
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
        Catch ex As Exception
            MsgBox("Hata! Blok:ComboDovizDoldur" & vbCrLf & "Mesaj:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' cmbBirim is bound directly to this table. Clearing its rows in BarkodTemizle1 therefore also
    ''' empties the unit combo.
    ''' </summary>
    Private Sub DatasetTabloHazirlaBirim()
        dsBirim = New DataSet
        dsBirim.Tables.Add("BIRIM")
        With dsBirim.Tables(0)
            .Columns.Add("BIRIMPNTR", System.Type.GetType("System.Int32")).DefaultValue = 0
            .Columns.Add("BIRIM", System.Type.GetType("System.String")).DefaultValue = ""
        End With
        cmbBirim.DataSource = dsBirim.Tables(0)
        cmbBirim.DisplayMember = "BIRIM"
        cmbBirim.ValueMember = "BIRIMPNTR"
    End Sub

    'siparis ve irsaliye ürün listesi
    Private Sub DatasetTabloHazirla()
        Try
            Dim dvListe As DataView

            dsListe = New DataSet
            dsListe.Tables.Add("IRSALIYE")
            Dim dtbl As DataTable
            dtbl = dsListe.Tables("IRSALIYE")
            With dtbl
                .Columns.Add("ANAGRUP", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("ALTGRUP", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("STOK KODU", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("STOK ADI", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("PARTI", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("LOT", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("ADET", System.Type.GetType("System.Double")).DefaultValue = 0.0
                .Columns.Add("PAKET", System.Type.GetType("System.Double")).DefaultValue = 0.0
                .Columns.Add("KOLI", System.Type.GetType("System.Double")).DefaultValue = 0.0
                ' A row is identified by group, subgroup, stock code, batch and lot together. For
                ' example, the same stock code with batch "A" and batch "B" makes two rows, but
                ' adding a second row with all five values equal raises a constraint error.
                .PrimaryKey = New DataColumn() {dtbl.Columns("ANAGRUP"), dtbl.Columns("ALTGRUP"), dtbl.Columns("STOK KODU"), dtbl.Columns("PARTI"), dtbl.Columns("LOT")}
            End With
            dvListe = dsListe.Tables(0).DefaultView
            ' With AllowDelete set to False, rows cannot be deleted through the grid's view. The
            ' view is sorted by stock code whatever order the rows are added in.
            dvListe.AllowDelete = False
            dvListe.Sort = "STOK KODU"
            grdListe.DataSource = dvListe
        Catch ex As Exception
            ' Any error while building the table is only reported in a message box. dsListe may
            ' then be incomplete when Temizle uses it.
            MsgBox("Hata! Blok:DatasetTabloHazirla" & vbCrLf & "Mesaj:" & ex.Message, vbOKOnly + vbCritical, "HATA")
        End Try

    End Sub

End Class
End Namespace
