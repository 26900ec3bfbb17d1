' Builds a depot-to-depot stock transfer slip: each scanned 13-digit barcode is looked up, its
' quantity converted and checked against source-depot stock, sent to sp_EB_StokHarTempEkle_1 and
' mirrored in the grid-bound table mdsListe. Saving copies mdsListe into the parameter table
' mdsStokHar for DepoSevkEKLStokHarKaydet; deletion runs per line through SatirSil or per slip
' through EvrakSilTemp then EvrakSil. pstrEvrakNo and pintTur, read on load, choose between
' reopening, read-only listing, listing with deletion, or a fresh slip that offers the user's
' pending one. Server calls pass pipe-joined parameter names with a matching value array to
' WebServisIslem, and Nothing means failure.
Imports System.Data
Imports System.Data.SqlServerCe
Namespace FENBEDOR
Public Class frm_DepoSevk
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Copied into txtEvrakNo during load and then blanked, so each assignment opens a slip only
    ''' once.
    ''' </summary>
    Public pstrEvrakNo As String = "" 'EvrakSil d­El'siyle tekrar çağrılırken kullanılıyor
    ''' <summary>
    ''' Besides 1, 2 and 3, the code sets 0 after a failed load, a new slip or a deletion. Saving
    ''' passes True to DepoSevkEKLStokHarKaydet only for 1, and selecting grid rows for deletion is
    ''' blocked only for 2 and 3.
    ''' </summary>
    Public pintTur As Integer = 1 'tur=1 ise evrak otomatik yeni'ye hazır geliyor, 2 ise sadece listeleniyor, silinemiyor, 3 ise listeleniyor ve silinebiliyor
    ''' <summary>
    ''' Grid-bound slip lines. Its key of barcode, batch code and lot number lets a repeated scan
    ''' find an existing line and add to it, instead of creating a second line.
    ''' </summary>
    Private mdsListe As DataSet
    ''' <summary>
    ''' Holds up to four units of the scanned stock item and feeds cmbBirim. It is refilled in place
    ''' on each barcode lookup.
    ''' </summary>
    Private mdsBirim As DataSet
    ''' <summary>
    ''' Rebuilt from mdsListe on every save. Its column names are the parameter names of the save
    ''' call.
    ''' </summary>
    Private mdsStokHar As DataSet
    Private mstrNeden As String = ""
    ''' <summary>
    ''' Quantity from MiktarHesapla2, rounded to four decimals. This value is sent to the server and
    ''' stored in the grid line.
    ''' </summary>
    Private mdblStokMiktar As Double = 0
    ''' <summary>
    ''' Quantity from MiktarHesapla, rounded to four decimals. This is the value compared with depot
    ''' stock, and a zero in either quantity field blocks the add.
    ''' </summary>
    Private mdblStokMiktar1 As Double = 0
    Private mstrBarkod As String = ""
    Private mstrStokKodu As String = ""
    Private mstrStokAdi As String = ""
    Private mstrBirim1 As String = ""
    Private mstrBirim As String = ""
    Private mstrPartiKodu As String = ""
    ''' <summary>
    ''' Row number of the line being added or deleted; -1 after Temizle.
    ''' </summary>
    Private mintSatirNo As Integer = -1
    Private mintLotNo As Integer = 0
    Private mintBirimPntr As Integer = 0
    ''' <summary>
    ''' True only when global batch tracking is on and the scanned item's DETAY TAKIP is 2. In that
    ''' case the batch and lot boxes become part of the line key.
    ''' </summary>
    Private mblnStokPartiLotTakip As Boolean = False
    ''' <summary>
    ''' Set after a line reaches the server or a pending slip is restored. Cleared on save, on
    ''' Temizle and when the last line is deleted. While it is set, New and Exit ask whether to
    ''' save.
    ''' </summary>
    Private mblnDegisiklikVar As Boolean = False
    ''' <summary>
    ''' Number of the pending slip restored by AskidaKalanKontrol. While it is non-empty, Exit asks
    ''' whether to delete that slip.
    ''' </summary>
    Private mstrAskidaEvrakNo As String = ""
    Private mBasTar As Date = #1/1/1900#
    ''' <summary>
    ''' Barcodes of the request loaded by TalepGetir. Saving keeps the request number only if at
    ''' least one listed barcode appears here.
    ''' </summary>
    Private htTalep As New Hashtable
    ''' <summary>
    ''' Mirrors chkMiktar. When set, the quantity panel is hidden and each completed barcode is
    ''' added at once with the quantity box's current text, which BarkodTemizle resets to 1.
    ''' </summary>
    Private mblnMiktarOtomatik As Boolean = False
    ''' <summary>
    ''' True while the selected target depot appears in pstrGnParDepoSevkNeden. Button_Ekle then
    ''' refuses a line that has no selected reason.
    ''' </summary>
    Private mblnNeden As Boolean = False

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

#End Region
    ''' <summary>
    ''' F3 goes through the same save and pending-slip prompts as the exit button.
    ''' </summary>
    Private Sub frm_DepoSevk_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F3 Then
            Button_Cikis()
        End If
    End Sub
    ''' <summary>
    ''' Order matters here. Grid styles are set before any binding, and all three local tables must
    ''' exist before Temizle, which clears mdsStokHar and mdsListe and calls BarkodTemizle on
    ''' mdsBirim. Only a failed source-depot load closes the form; the results of the target-depot
    ''' and reason loads are not checked.
    ''' </summary>
    Private Sub frm_DepoSevk_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        KullaniciParametreAl()
        GridKolonHazirla()

        If Not ComboDepoDoldur(cmbKaynakDepo, pstrParamKaynakDepo) Then
            Close()
            Exit Sub
        End If
        ComboNedenDoldur()
        ComboDepoDoldur(cmbHedefDepo, pstrParamHedefDepo)
        DatasetTabloHazirla()
        DatasetTabloHazirlaStokHar()
        DatasetTabloHazirlaBirim()

        ' Temizle blanks txtEvrakNo, so the requested slip number is written after it.
        Temizle()

        'EvrakSil d­El'siyle tekrar çağrılırken kullanılıyor
        txtEvrakNo.Text = pstrEvrakNo
        pstrEvrakNo = ""
        ' Mode 1 loads only the header through EvrakGetir, because lines are copied only for modes
        ' 2 and 3. It also locks the header panel, so the slip is rebuilt from new scans.
        If txtEvrakNo.Text <> "" And pintTur = 1 Then
            'Aşağıdaki kodlar, listede bir satır sildikten sonra tekrar listeyi çağırıyor
            'Nedeni ise, listedeki 1 kayıtı sildikten sonra, tekrar listelemek istersek, yenidn yapılandırma yapıyor
            EvrakGetir()
            pnlEvrak.Enabled = False
        ElseIf txtEvrakNo.Text <> "" And pintTur = 2 Then
            If EvrakGetir() Then
                btnYazdir.Enabled = True
                btnSakla.Enabled = False
                pnlEvrak.Enabled = False
                pnlEvrakSil.Enabled = False
                pnlPartiLot.Visible = False
                pnlMiktar.Visible = False
                pnlNeden.Visible = False
                pnlBarkod.Visible = False
                btnSatirSil.Enabled = False
            End If
        ElseIf txtEvrakNo.Text <> "" And pintTur = 3 Then
            If EvrakGetir() Then
                btnYazdir.Enabled = True
                btnSakla.Enabled = False
                pnlEvrak.Enabled = False
                pnlEvrakSil.Enabled = True
                pnlPartiLot.Visible = False
                pnlMiktar.Visible = False
                pnlNeden.Visible = False
                pnlBarkod.Visible = False
                btnSatirSil.Enabled = False
            End If
        Else
            ' Without a requested slip, or with any other mode, the form starts fresh and offers
            ' the user's pending slip if there is one.
            AskidaKalanKontrol()
        End If

    End Sub
    ''' <summary>
    ''' Each row returned by sp_EB_StokHarSec is one line of the slip, and the header fields come
    ''' from the first row. Returns True only when the header, and for modes 2 and 3 every line, was
    ''' copied. A Nothing result, an empty result or an exception sets pintTur to 0 and clears the
    ''' form before False is returned.
    ''' </summary>
    Private Function EvrakGetir() As Boolean
        Dim ds As DataSet
        Dim strSQL As String = "@EVRAKNO"
        Dim objParam(0) As Object
        objParam(0) = txtEvrakNo.Text

        ds = WebServisIslem(0, "sp_EB_StokHarSec", strSQL, objParam)

        If ds Is Nothing Then
            ' Dropping to mode 0 makes the cleared form behave as a new slip.
            pintTur = 0
            Temizle()
            Return False
        End If
        ' An empty result shows a warning and returns False through Exit Function.
        If ds.Tables(0).Rows.Count <= 0 Then
            MsgBox("Evrak bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            pintTur = 0
            Temizle()
            Exit Function
        End If
        Try
            lblEvrakNo.Visible = True
            txtEvrakNo.Visible = True

            Dim r As DataRow
            r = ds.Tables(0).Rows(0)
            txtTalepNo.Text = CStr(r("TALEP NO"))
            txtBelgeNo.Text = CStr(r("BELGE NO"))
            dtpTarih.Value = CDate(r("TARIH"))
            dtpBelgeTarihi.Value = CDate(r("BELGE TARIHI"))
            cmbKaynakDepo.SelectedValue = r("KAYNAK DEPO")
            cmbHedefDepo.SelectedValue = r("HEDEF DEPO")

            ' FLAG 0, 1 and 2 map to waiting for check, received and returned. Any other value
            ' leaves the label as Temizle set it.
            Dim intFlag As Integer = CInt(r("FLAG"))
            Select Case intFlag
                Case 0 'Evrak kontrol için bekliyor 
                    lblDurum.Text = "Kontrol için bekliyor"
                Case 1 'Evrak kontrol edildi; teslim alındı
                    lblDurum.Text = "Teslim alındı"
                Case 2 'Evrak kontrol sonucunda iade edildi
                    lblDurum.Text = "İade edildi"
            End Select
            If pintTur = 1 Then
                lblDurum.Text = "Tekrar oluşturulacak fiş"
            End If
            r = Nothing

            ' For modes 2 and 3 the grid gets every returned line, with SEVK NEDENI stored as
            ' NEDEN.
            If pintTur = 2 Or pintTur = 3 Then
                Dim i As Integer
                For i = 0 To ds.Tables(0).Rows.Count - 1
                    Dim row As DataRow
                    row = mdsListe.Tables(0).NewRow()
                    With row
                        .Item("SATIR NO") = ds.Tables(0).Rows(i).Item("SATIR NO")
                        .Item("BARKOD") = ds.Tables(0).Rows(i).Item("BARKOD")
                        .Item("STOK KODU") = ds.Tables(0).Rows(i).Item("STOK KODU")
                        .Item("STOK ADI") = ds.Tables(0).Rows(i).Item("STOK ADI")
                        .Item("PARTI KODU") = ds.Tables(0).Rows(i).Item("PARTI KODU")
                        .Item("LOT NO") = ds.Tables(0).Rows(i).Item("LOT NO")
                        .Item("BIRIM") = ds.Tables(0).Rows(i).Item("BIRIM")
                        .Item("BIRIMPNTR") = ds.Tables(0).Rows(i).Item("BIRIMPNTR")
                        .Item("MIKTAR") = ds.Tables(0).Rows(i).Item("MIKTAR")
                        .Item("NEDEN") = ds.Tables(0).Rows(i).Item("SEVK NEDENI")
                    End With
                    ' Two returned lines with the same barcode, batch and lot violate the primary
                    ' key. Rows.Add then throws, the Catch shows the message and the form is
                    ' reset.
                    mdsListe.Tables(0).Rows.Add(row)
                Next
            End If
            Return True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        ' Reached only after an exception in the copy above.
        pintTur = 0
        Temizle()
        Return False
    End Function

    Private Sub EvrakSil()
        Dim ds As DataSet
        Dim strSQL As String = ""
        Dim objParam(1) As Object
        strSQL += "@EVRAKNO"
        objParam(0) = txtEvrakNo.Text
        strSQL += "|@SATIRNO"
        objParam(1) = -1

        ds = WebServisIslem(1, "sp_EB_StokHarSil", strSQL, objParam)

        If Not ds Is Nothing Then
            'EvrakHareketleri(togiris onaysiz/onayli(0/1), islemturu(1=sil), evrakno, Firmami(0=hayýr/1=evet), ilgiliFirma, ilgiliDepo)
            EvrakHareketleri(1, 1, txtEvrakNo.Text, 0, "", "")
            mstrAskidaEvrakNo = ""
            pintTur = 0
            Temizle()
        End If
    End Sub
    ''' <summary>
    ''' Removes the slip's rows through sp_EB_StokHarTempSil, with -1 as the row number. Returns
    ''' True without any call when there is no slip number, and True whenever the server returns a
    ''' dataset; it returns False only on Nothing. New, Exit and both delete paths stop on False.
    ''' The movement is logged with first argument 0 only when the first returned cell is 0.
    ''' </summary>
    Private Function EvrakSilTemp() As Boolean
        If txtEvrakNo.Text = "" Then Return True
        Dim ds As DataSet
        Dim strSQL As String = ""
        Dim objParam(1) As Object
        strSQL += "@EVRAKNO"
        objParam(0) = txtEvrakNo.Text
        strSQL += "|@SATIRNO"
        objParam(1) = -1

        ds = WebServisIslem(1, "sp_EB_StokHarTempSil", strSQL, objParam)

        If Not ds Is Nothing Then
            If ds.Tables(0).Rows(0).Item(0) = 0 Then
                'EvrakHareketleri(togiris onaysiz/onayli(0/1), islemturu(1=sil), evrakno, Firmami(0=hayýr/1=evet), ilgiliFirma, ilgiliDepo)
                EvrakHareketleri(0, 1, txtEvrakNo.Text, 0, "", "")
            End If
            Return True
        End If
        Return False
    End Function
    'Stok hareketi için temp tablosundaki kayýtlar ekleniyor, burasý datatable
    Private Sub DatasetTabloHazirla()
        ' mdsListe holds the lines shown in grdListe. The view bound to the grid has AllowDelete
        ' off, so rows leave only through SatirSil, which deletes the DataRow itself after the
        ' server confirms.
        Try
            mdsListe = New DataSet
            mdsListe.Tables.Add("STOKHAR")
            With mdsListe.Tables("STOKHAR")
                .Columns.Add("SATIR NO", Type.GetType("System.Int32"))
                .Columns.Add("BARKOD", Type.GetType("System.String"))
                .Columns.Add("STOK KODU", Type.GetType("System.String"))
                .Columns.Add("STOK ADI", Type.GetType("System.String"))
                .Columns.Add("PARTI KODU", Type.GetType("System.String"))
                .Columns.Add("LOT NO", Type.GetType("System.Int32"))
                ' Defaults fill unit name, unit pointer, quantity and reason on rows that do not
                ' set them.
                .Columns.Add("BIRIM", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("BIRIMPNTR", Type.GetType("System.Byte")).DefaultValue = 1
                .Columns.Add("MIKTAR", Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("NEDEN", Type.GetType("System.String")).DefaultValue = ""
                ' Composite key: the same barcode with batch A lot 1 and with batch B lot 1 gives
                ' two lines, while two scans of an untracked item (batch "", lot 0) meet on one
                ' line. Contains and Find in BarkoddanStokGetir, ListeyeEkle and SatirSil all look
                ' up this key in barcode, batch, lot order.
                .PrimaryKey = New DataColumn() {mdsListe.Tables("STOKHAR").Columns("BARKOD"), _
                mdsListe.Tables("STOKHAR").Columns("PARTI KODU"), mdsListe.Tables("STOKHAR").Columns("LOT NO")}
            End With
            Dim dv As DataView = mdsListe.Tables(0).DefaultView
            dv.AllowDelete = False
            grdListe.DataSource = dv
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirla" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub
    'Stok hareketi için kullanýlan parametrik tablo ön hazýrlanýyor
    Private Sub DatasetTabloHazirlaStokHar()
        ' Holds one row per slip line, with columns named after the save procedure's parameters.
        ' @TARIH and @BELGETARIHI have no default, so StokHarHazirlik must set them on every row.
        Try
            mdsStokHar = New DataSet
            mdsStokHar.Tables.Add("STOKHAR")
            With mdsStokHar.Tables("STOKHAR")
                .Columns.Add("@FIRMANO", Type.GetType("System.Byte")).DefaultValue = 0 '3
                .Columns.Add("@TALEPNO", Type.GetType("System.String")).DefaultValue = "" '14
                .Columns.Add("@EVRAKNO", Type.GetType("System.String")).DefaultValue = "" '14
                .Columns.Add("@SATIRNO", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@TARIH", Type.GetType("System.DateTime"))
                .Columns.Add("@BELGENO", Type.GetType("System.String")).DefaultValue = "" '8
                .Columns.Add("@BELGETARIHI", Type.GetType("System.DateTime"))
                .Columns.Add("@KAYNAKDEPO", Type.GetType("System.Byte")).DefaultValue = 0 '2
                .Columns.Add("@HEDEFDEPO", Type.GetType("System.Byte")).DefaultValue = 0 '2
                .Columns.Add("@BARKOD", Type.GetType("System.String")).DefaultValue = "" '13
                .Columns.Add("@STOKKODU", Type.GetType("System.String")).DefaultValue = "" '10
                .Columns.Add("@PARTIKODU", Type.GetType("System.String")).DefaultValue = "" '5
                .Columns.Add("@LOTNO", Type.GetType("System.Int32")).DefaultValue = 0 '3
                .Columns.Add("@BIRIM", Type.GetType("System.Byte")).DefaultValue = 1
                .Columns.Add("@MIKTAR", Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@FLAG", Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@USERNO", Type.GetType("System.Int32")).DefaultValue = 0 '7
                .Columns.Add("@TIP", Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@CINS", Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@NORMALIADE", Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@EVRAKTIP", Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@NEDEN", Type.GetType("System.String")).DefaultValue = "" '150
            End With
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlaStokHar" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub
    Private Function ComboDepoDoldur(ByVal cmb As ComboBox, ByVal strParam As String) As Boolean
        Dim ds As DataSet
        Dim strSQL As String = "@DEPOLAR"
        Dim objParam(0) As Object
        objParam(0) = strParam

        ds = WebServisIslem(0, "sp_EB_DepoSecNodan", strSQL, objParam)

        If ds Is Nothing Then
            cmb.DataSource = Nothing
            Return False
        End If

        cmb.DataSource = ds.Tables(0)
        cmb.DisplayMember = "DEPO ADI"
        cmb.ValueMember = "DEPO NO"
        cmb.SelectedIndex = -1
        Return True
    End Function
    Private Function ComboNedenDoldur() As Boolean
        Dim ds As DataSet
        Dim strSQL As String = "@KOD"
        Dim objParam(0) As Object
        objParam(0) = ""

        ds = WebServisIslem(0, "sp_EB_DepoSevkNedenSec", strSQL, objParam)

        If ds Is Nothing Then
            cmbNeden.DataSource = Nothing
            Return False
        End If

        cmbNeden.DataSource = ds.Tables(0)
        cmbNeden.DisplayMember = "ADI"
        cmbNeden.ValueMember = "KODU"
        cmbNeden.SelectedIndex = -1
        Return True
    End Function
    'Stok reçetesindeki birimleri cmb'de göstermesi için hazýrlaýp doldurduðumuz datatable
    Private Sub DatasetTabloHazirlaBirim()
        ' Bound to cmbBirim once here. BarkoddanStokGetir clears and refills the same table, so
        ' the binding stays valid for later scans.
        mdsBirim = New DataSet
        mdsBirim.Tables.Add("BIRIM")
        With mdsBirim.Tables(0)
            .Columns.Add("BIRIMPNTR", Type.GetType("System.Int32")).DefaultValue = 0
            .Columns.Add("BIRIM", Type.GetType("System.String")).DefaultValue = ""
        End With
        cmbBirim.DataSource = mdsBirim.Tables(0)
        cmbBirim.DisplayMember = "BIRIM"
        cmbBirim.ValueMember = "BIRIMPNTR"
    End Sub
    ''' <summary>
    ''' Looks up the scanned barcode, loads its units into mdsBirim and selects the default unit. It
    ''' also restores the reason of a matching line and shows the batch panel when the item needs
    ''' it. Success leaves the quantity panel enabled for Button_Ekle; not found, a failed call or
    ''' an exception all end in BarkodTemizle.
    ''' </summary>
    Private Sub BarkoddanStokGetir()

        ' Cleared first so that a failed lookup keeps ListeyeEkle's empty-code guard in force.
        mstrStokKodu = ""
        Dim ds As DataSet
        Dim strSQL As String = "@BARKOD"
        Dim objParam(0) As Object
        objParam(0) = txtBarkod.Text

        ds = WebServisIslem(0, "sp_EB_BarkoddanStokSec", strSQL, objParam)

        If ds Is Nothing Then
            BarkodTemizle()
            Exit Sub
        End If
        If ds.Tables(0).Rows.Count <= 0 Then
            MsgBox("Stok bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
        Else

            Try
                Dim drStok As DataRow
                drStok = ds.Tables(0).Rows(0)

                mstrStokKodu = CStr(drStok("STOK KODU"))
                mstrStokAdi = CStr(drStok("STOK ADI"))

                mdsBirim.Clear()

                Dim intSayacBirim As Integer
                ' The stock row carries BIRIM1 to BIRIM4. Blank units are skipped and the rest
                ' keep their slot number as pointer. With BIRIM1 "AD", BIRIM2 blank and BIRIM3
                ' "KOLI", the combo lists pointers 1 and 3.
                For intSayacBirim = 1 To 4
                    If drStok("BIRIM" & intSayacBirim.ToString).ToString.Trim <> "" Then
                        Dim drBirim As DataRow
                        drBirim = mdsBirim.Tables(0).NewRow
                        drBirim("BIRIMPNTR") = intSayacBirim
                        drBirim("BIRIM") = drStok("BIRIM" & intSayacBirim.ToString)
                        mdsBirim.Tables(0).Rows.Add(drBirim)
                    End If
                Next

                mstrBirim1 = CStr(drStok("BIRIM1"))
                mstrBirim = CStr(drStok("BIRIM"))
                mintBirimPntr = CInt(drStok("BIRIM PNTR"))
                ' A stock record without a default unit pointer falls back to the first unit.
                If mintBirimPntr = 0 Then mintBirimPntr = 1
                cmbBirim.SelectedValue = mintBirimPntr

                pnlMiktar.Enabled = True

                ' The batch and lot parts of the key are read from their boxes only in
                ' ListeyeEkle. Here they hold whatever was left before, normally the "" and 0 set
                ' by BarkodTemizle, so only an untracked line is matched. A match preselects that
                ' line's reason.
                Dim objKeys(2) As Object
                objKeys(0) = txtBarkod.Text
                objKeys(1) = mstrPartiKodu
                objKeys(2) = mintLotNo
                Dim blnContainsKey As Boolean
                blnContainsKey = mdsListe.Tables(0).Rows.Contains(objKeys)
                If blnContainsKey Then
                    Dim dr As DataRow
                    dr = mdsListe.Tables(0).Rows.Find(objKeys)
                    mstrNeden = CStr(dr("NEDEN"))
                    If dr("NEDEN") <> "" AndAlso cmbNeden.Items.Count > 0 Then
                        cmbNeden.SelectedIndex = -1
                        cmbNeden.SelectedValue = dr("NEDEN")
                    End If
                End If
                ' Focus goes to the reason combo when a reason may be needed, otherwise straight
                ' to the quantity.
                If pnlNeden.Visible Then
                    pnlNeden.Enabled = True
                    cmbNeden.Focus()
                Else
                    txtMiktar.Focus()
                End If


                ' Batch entry is shown only when both the global setting and the item's DETAY
                ' TAKIP value of 2 call for it.
                If pblnPartiLotTakip Then
                    If drStok("DETAY TAKIP") = 2 Then
                        mblnStokPartiLotTakip = True
                        pnlPartiLot.Visible = True
                    Else
                        mblnStokPartiLotTakip = False
                        pnlPartiLot.Visible = False
                    End If
                Else
                    pnlPartiLot.Visible = False
                End If
                ' Success leaves here and skips the BarkodTemizle at the end, which the not-found
                ' and exception paths reach.
                Exit Sub

            Catch ex As Exception
                MsgBox("Hata! Blok:BarkoddanStokGetir" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            End Try
        End If
        BarkodTemizle()
    End Sub
    ''' <summary>
    ''' Asks sp_EB_StokDepodakiPartiliMiktar for the stock held for the item, source depot, slip
    ''' date and raw batch and lot text, and compares the rounded result with mdblStokMiktar1. With
    ''' 5.0000 in stock a request of 5 passes, while 4.9999 against 5 shows the shortage message.
    ''' Any failure or shortage clears the scan and returns False.
    ''' </summary>
    Private Function DepodakiPartiliMiktarKontrol() As Boolean
        Dim ds As DataSet
        Dim strSQL As String = ""
        Dim objParam(4) As Object

        strSQL += "@STOKKODU"
        objParam(0) = mstrStokKodu
        strSQL += "|@DEPO"
        objParam(1) = cmbKaynakDepo.SelectedValue
        strSQL += "|@TARIH"
        objParam(2) = dtpTarih.Value.Date
        strSQL += "|@PARTIKODU"
        objParam(3) = txtParti.Text
        strSQL += "|@LOTNO"
        objParam(4) = txtLot.Text

        Dim dblDepodakiMiktar As Double = 0
        ds = WebServisIslem(0, "sp_EB_StokDepodakiPartiliMiktar", strSQL, objParam)

        If Not ds Is Nothing Then
            dblDepodakiMiktar = CDbl(FormatNumber(ds.Tables(0).Rows(0).Item(0), 4))
            If dblDepodakiMiktar >= mdblStokMiktar1 Then  'Ana depodaki miktar sevk miktarýna eþit yada daha bir ise deðerlendirmenin dýþý.
                Return True
            Else
                Cursor.Current = Cursors.Default
                MsgBox(String.Format("Sevk için depoda yeterli {0} bulunmuyor!", mstrStokAdi), MsgBoxStyle.Information, "BİLGİ")
            End If
        End If
        BarkodTemizle()
        Return False
    End Function
    ''' <summary>
    ''' Resets the whole slip to a new, empty one dated with the server's date. The VersiyonKontrol
    ''' and pblnGuncelle checks exit before anything is cleared. A server date equal to Date's
    ''' default value closes the form.
    ''' </summary>
    Private Sub Temizle()

        If VersiyonKontrol() = False Then Exit Sub
        If pblnGuncelle = True Then Exit Sub

        mblnNeden = False
        ' pblnParamSevkTarihEnabled decides whether the slip date can be edited.
        dtpTarih.Enabled = pblnParamSevkTarihEnabled
        Dim dtServerTarihi As DateTime = ServerTarihi()
        If dtServerTarihi = Nothing Then
            Close()
            Exit Sub
        End If
        dtServerTarihi = dtServerTarihi.Date
        lblDurum.Text = "Yeni Fiş"

        mblnDegisiklikVar = False

        mdsStokHar.Tables(0).Rows.Clear()

        mintSatirNo = -1
        txtEvrakNo.Text = ""
        txtTalepNo.Text = ""
        dtpTarih.Value = dtServerTarihi
        dtpBelgeTarihi.Value = dtServerTarihi
        txtBelgeNo.Text = ""

        cmbKaynakDepo.SelectedIndex = -1
        cmbKaynakDepo.SelectedIndex = -1
        cmbHedefDepo.SelectedIndex = -1
        cmbHedefDepo.SelectedIndex = -1

        If Not mdsListe Is Nothing Then
            mdsListe.Tables(0).Rows.Clear()
        End If

        ' Line entry stays disabled until the header passes KontrolEvrakAnaBaslik when tab 1 is
        ' opened.
        pnlListeyeEkle.Enabled = False
        btnYazdir.Enabled = False
        pnlEvrak.Enabled = True
        lblEvrakNo.Visible = False
        txtEvrakNo.Visible = False
        TabControl1.SelectedIndex = 0
        btnSakla.Enabled = True
        pnlEvrakSil.Enabled = False
        ' Cleared so that a previous request's barcodes cannot keep a request number on the next
        ' slip.
        htTalep.Clear()
        BarkodTemizle()
        txtTalepNo.Focus()
    End Sub
    ''' <summary>
    ''' Resets only per-scan state (item, unit, quantity, batch and reason) and leaves the slip
    ''' header and lines alone. It runs after every add attempt, lookup failure and line deletion.
    ''' The quantity box goes back to 1, so automatic mode adds one of the selected unit per scan.
    ''' </summary>
    Private Sub BarkodTemizle()
        mblnStokPartiLotTakip = False
        pnlBarkod.Visible = True
        pnlMiktar.Visible = Not mblnMiktarOtomatik
        pnlNeden.Enabled = False
        cmbNeden.SelectedIndex = -1
        cmbNeden.SelectedIndex = -1
        pnlPartiLot.Visible = False
        mintBirimPntr = 0

        mstrNeden = ""
        mdblStokMiktar1 = 0
        mdblStokMiktar = 0
        mstrBarkod = ""
        mstrStokKodu = ""
        mstrStokAdi = ""
        mstrBirim1 = ""
        mstrBirim = ""
        mstrPartiKodu = ""
        mintLotNo = 0
        mdsBirim.Clear()
        txtMiktar.Text = "1"
        txtBarkod.Text = ""
        txtParti.Text = ""
        txtLot.Text = ""

        pnlMiktar.Enabled = False

        If grdListe.CurrentRowIndex >= 0 Then
            grdListe.UnSelect(grdListe.CurrentRowIndex) 'Seçili kayıtın Selected özelliği False yapılmalı, eğer ki en az 1 kayıt SEÇİLMİŞ, SELECTED=TRUE olarak duruyorsa grid'den satır silemiyor, kendine göre koruma mekanizması geliştirmiş.
        End If

        ' Saving is offered only while the slip has lines.
        If mdsListe.Tables(0).Rows.Count = 0 Then
            btnSakla.Enabled = False
        Else
            btnSakla.Enabled = True
        End If
        btnSatirSil.Enabled = False
        If btnEkle.Text = "Günc." Then
            btnEkle.Text = "Ekle"
        End If

        txtBarkod.Focus()
    End Sub
#Region " Button "
    ''' <summary>
    ''' Offers to save unsaved work first; a failed save keeps the current slip. After a successful
    ''' save txtEvrakNo holds the saved number, and EvrakSilTemp then runs with it. If that call
    ''' fails the form is not reset; otherwise the form is cleared and the user's pending slip is
    ''' offered again.
    ''' </summary>
    Private Sub btnYeni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYeni.Click
        If mblnDegisiklikVar Then
            Dim vbResult As MsgBoxResult = MsgBox("Evrak kaydedilsin mi?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Yeni Kayıt")
            If vbResult = MsgBoxResult.Yes Then
                If Not Button_EvrakSakla() Then
                    Exit Sub
                End If
            End If
        End If

        If Not EvrakSilTemp() Then Exit Sub
        pintTur = 0
        Temizle()
        AskidaKalanKontrol()
    End Sub
    ''' <summary>
    ''' Column order matters, because btnSatirSil_Click reads grid cells by index. The order is 0
    ''' SATIR NO, 1 BARKOD, 2 STOK KODU, 3 STOK ADI, 4 BIRIM, 5 MIKTAR and, with batch tracking, 6
    ''' PARTI KODU and 7 LOT NO. Width 0 hides the first two columns while keeping their index.
    ''' </summary>
    Private Sub GridKolonHazirla()
        Try
            Dim clrAlternate As System.Drawing.Color
            clrAlternate = pclrAlternate
            grdTableStyle.GridColumnStyles.Clear()
            Dim objColNo As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With objColNo
                .Owner = grdListe
                .HeaderText = "Satir No"
                .MappingName = "SATIR NO"
                .Width = 0
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(objColNo)

            Dim objColBarkod As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With objColBarkod
                .Owner = grdListe
                .HeaderText = "Barkod"
                .MappingName = "BARKOD"
                .Width = 0
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(objColBarkod)

            Dim objColStoKodu As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With objColStoKodu
                .Owner = grdListe
                .HeaderText = "Kodu"
                .MappingName = "STOK KODU"
                ' Widths are shares of the grid width. On a 240-pixel grid the code, name, unit
                ' and quantity columns get 72, 48, 36 and 60 pixels, 90 percent in all; the batch
                ' columns add another 35 percent.
                .Width = grdListe.Width * 30 / 100
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(objColStoKodu)

            Dim objColStokAdı As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With objColStokAdı
                .Owner = grdListe
                .HeaderText = "Adı"
                .MappingName = "STOK ADI"
                .Width = grdListe.Width * 20 / 100
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(objColStokAdı)

            Dim objColBirimi As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With objColBirimi
                .Owner = grdListe
                .HeaderText = "Br."
                .MappingName = "BIRIM"
                .Width = grdListe.Width * 15 / 100
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(objColBirimi)

            Dim objColMiktar As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With objColMiktar
                .Owner = grdListe
                .HeaderText = "Miktar"
                .MappingName = "MIKTAR"
                .Format = "#,##0.0000"
                .Width = grdListe.Width * 25 / 100
                .Alignment = HorizontalAlignment.Right
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(objColMiktar)

            If pblnPartiLotTakip Then
                Dim objColParti As New DataGridCustomColumns.DataGridCustomTextBoxColumn
                With objColParti
                    .Owner = grdListe
                    .HeaderText = "Parti"
                    .MappingName = "PARTI KODU"
                    .Width = grdListe.Width * 20 / 100
                    .AlternatingBackColor = clrAlternate
                    .ReadOnly = True
                End With
                grdTableStyle.GridColumnStyles.Add(objColParti)

                Dim objColLot As New DataGridCustomColumns.DataGridCustomTextBoxColumn
                With objColLot
                    .Owner = grdListe
                    .HeaderText = "Lot"
                    .MappingName = "LOT NO"
                    .Width = grdListe.Width * 15 / 100
                    .AlternatingBackColor = clrAlternate
                    .ReadOnly = True
                End With
                grdTableStyle.GridColumnStyles.Add(objColLot)
            End If

            ' This must match the table name given in DatasetTabloHazirla, or the grid ignores
            ' these column styles.
            grdTableStyle.MappingName = "STOKHAR"

        Catch ex As Exception
            MsgBox("Hata! Blok:GridKolonHazirla" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub
    ''' <summary>
    ''' The lookup runs only when the text reaches exactly 13 characters. In automatic mode the line
    ''' is added straight after the lookup.
    ''' </summary>
    Private Sub txtBarkod_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBarkod.TextChanged
        If txtBarkod.TextLength = 13 Then
            BarkoddanStokGetir()
            If mblnMiktarOtomatik Then Button_Ekle()
        End If
    End Sub
    'Ana baþlýk kontrolleri
    Private Function KontrolEvrakAnaBaslik() As Boolean

        ' Rejects a slip dated before the year in pstrYil, then requires both depots to be chosen
        ' and to differ. Missing depots fail without a message.
        If dtpTarih.Value.Year < CInt(pstrYil) Then
            MsgBox("Geçmiş yıla veri girilemez.", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 0
            dtpTarih.Focus()
            Return False
        End If

        If cmbKaynakDepo.SelectedIndex = -1 Then
            Return False
        End If

        If cmbHedefDepo.SelectedIndex = -1 Then
            Return False
        End If

        ' SelectedValue holds DEPO NO, so equal numbers mean the same depot.
        If cmbKaynakDepo.SelectedValue = cmbHedefDepo.SelectedValue Then
            MsgBox("Kaynak depo ile hedef depo aynı olamaz!", MsgBoxStyle.Exclamation, "UYARI")
            Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' Opening tab 1 validates the header. On success line entry is enabled and the header locked;
    ''' on failure it is the other way round.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Select Case TabControl1.SelectedIndex
            Case 0
                cmbKaynakDepo.Focus()
            Case 1
                Dim Sonuc As Boolean = KontrolEvrakAnaBaslik()
                pnlListeyeEkle.Enabled = Sonuc
                pnlEvrak.Enabled = Not Sonuc 'Listedekilerde hata veriyordu
                txtBarkod.Focus()
        End Select
    End Sub
    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Button_Cikis()
    End Sub
    ''' <summary>
    ''' With unsaved changes, Yes saves and closes only if saving succeeded, otherwise the form
    ''' stays; No moves on. A pending slip the user chooses to keep closes the form without touching
    ''' its rows. In every other case EvrakSilTemp removes the slip's rows before closing, and a
    ''' failed removal keeps the form open.
    ''' </summary>
    Private Sub Button_Cikis()
        If mblnDegisiklikVar Then
            Dim vbResult As MsgBoxResult = MsgBox("Evrak kaydedilsin mi?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Çıkış")
            If vbResult = MsgBoxResult.Yes Then
                If Button_EvrakSakla() Then
                    Close()
                End If
                Exit Sub
            End If
        End If

        If mstrAskidaEvrakNo <> "" Then
            Dim vbResultAskidaKalan As MsgBoxResult = MsgBox("Askıda kalan bu evrak silinsin mi?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Çıkış")
            If vbResultAskidaKalan = MsgBoxResult.No Then
                Close()
                Exit Sub
            End If
        End If

        If Not EvrakSilTemp() Then Exit Sub
        Close()
    End Sub
    ''' <summary>
    ''' Sends one line to the server and mirrors it in mdsListe. The server call comes first, so a
    ''' refused or failed call leaves the grid unchanged. BarkodTemizle runs at the end whatever the
    ''' outcome.
    ''' </summary>
    Private Sub ListeyeEkle()
        Try
            'Minarkod kontrolü yapýlýyor
            If mstrStokKodu = "" Then Exit Sub
            If mblnStokPartiLotTakip Then
                ' txtLot_TextChanged keeps the lot box non-empty, so the conversion sees at least
                ' "0".
                mstrPartiKodu = txtParti.Text
                mintLotNo = CInt(txtLot.Text)
            End If
            'Liste içinde bu kayýt varmý for i diye döngü kullanma yerine "Contains"kullandým. 
            Dim objKeys(2) As Object
            objKeys(0) = txtBarkod.Text
            objKeys(1) = mstrPartiKodu
            objKeys(2) = mintLotNo
            Dim blnContainsKey As Boolean
            blnContainsKey = mdsListe.Tables(0).Rows.Contains(objKeys)
            Dim dr As DataRow
            ' A repeated key reuses the line's row number and sends the summed quantity. A line
            ' holding 3 that is scanned again with 2 is sent, and then stored, as 5.
            If blnContainsKey Then
                dr = mdsListe.Tables(0).Rows.Find(objKeys)
                mintSatirNo = CInt(dr("SATIR NO"))
                mdblStokMiktar = CType(mdblStokMiktar + dr("MIKTAR"), Double)
            Else
                ' A new row gets one more than the highest listed row number. With rows 0 and 2
                ' listed, the new row is 3.
                mintSatirNo = 0
                Dim drSatir As DataRow
                For Each drSatir In mdsListe.Tables(0).Rows
                    If CInt(drSatir("SATIR NO")) >= mintSatirNo Then mintSatirNo = CInt(drSatir("SATIR NO")) + 1
                Next
            End If

            ' Overrides the reason Button_Ekle set, taking the combo's value whenever the reason
            ' panel is visible.
            If pnlNeden.Visible = True Then
                mstrNeden = CStr(cmbNeden.SelectedValue)
            Else
                mstrNeden = ""
            End If
            Dim ds As DataSet
            Dim strSQL As String = ""
            ' Twenty-one values, in the same order as the names. The fixed @TIP 2, @CINS 6,
            ' @NORMALIADE 0 and @EVRAKTIP 2 are the same values StokHarHazirlik sends on save.
            Dim objParam(20) As Object
            strSQL += "@FIRMANO"
            objParam(0) = pintFirmaNo
            strSQL += "|@EVRAKNO"
            objParam(1) = txtEvrakNo.Text
            strSQL += "|@SATIRNO"
            objParam(2) = mintSatirNo
            strSQL += "|@TIP"
            objParam(3) = 2
            strSQL += "|@CINS"
            objParam(4) = 6
            strSQL += "|@NORMALIADE"
            objParam(5) = 0
            strSQL += "|@EVRAKTIP"
            objParam(6) = 2
            strSQL += "|@TARIH"
            objParam(7) = dtpTarih.Value.Date
            strSQL += "|@BELGENO"
            objParam(8) = ""
            strSQL += "|@BELGETARIHI"
            objParam(9) = dtpTarih.Value.Date
            strSQL += "|@KAYNAKDEPO"
            objParam(10) = cmbKaynakDepo.SelectedValue
            strSQL += "|@HEDEFDEPO"
            objParam(11) = cmbHedefDepo.SelectedValue
            strSQL += "|@BARKOD"
            objParam(12) = txtBarkod.Text
            strSQL += "|@STOKKODU"
            objParam(13) = mstrStokKodu
            strSQL += "|@PARTIKODU"
            objParam(14) = mstrPartiKodu
            strSQL += "|@LOTNO"
            objParam(15) = mintLotNo
            strSQL += "|@BIRIM"
            objParam(16) = mintBirimPntr
            strSQL += "|@MIKTAR"
            objParam(17) = mdblStokMiktar
            strSQL += "|@FLAG"
            objParam(18) = 0
            strSQL += "|@USERNO"
            objParam(19) = pintUserNo
            strSQL += "|@NEDEN"
            objParam(20) = mstrNeden

            ' On the first line @EVRAKNO is empty, and the server's first returned cell supplies
            ' the slip number. A value of -1 there means the line was refused.
            ds = WebServisIslem(1, "sp_EB_StokHarTempEkle_1", strSQL, objParam)


            If Not ds Is Nothing Then
                Dim drEvrakNo As DataRow
                drEvrakNo = ds.Tables(0).Rows(0)
                If drEvrakNo(0) <> -1 Then
                    mblnDegisiklikVar = True
                    ' Only the first accepted line, while no slip number exists yet, logs the
                    ' slip's creation.
                    If txtEvrakNo.Text = "" Then
                        'EvrakHareketleri(togiris onaysiz/onayli(0/1), islemturu(0=yeni), evrakno, Firmami(0=hayýr/1=evet), ilgiliFirma, ilgiliDepo)
                        EvrakHareketleri(0, 0, drEvrakNo(0), 0, "", "")
                    End If
                    txtEvrakNo.Text = drEvrakNo(0)
                    lblEvrakNo.Visible = True
                    txtEvrakNo.Visible = True
                    pnlEvrakSil.Enabled = True

                    ' An update writes the summed quantity back; a new row uses the number
                    ' computed above.
                    If blnContainsKey Then
                        'Varsa tekrar okunan kayıt, mevcut okunan da varsa önceki yerine toplama duyacak
                        dr = mdsListe.Tables(0).Rows.Find(objKeys)
                        dr("MIKTAR") = mdblStokMiktar
                    Else
                        'Yoksa yeni kayıt girilecek
                        dr = mdsListe.Tables(0).NewRow()
                        With dr
                            .Item("SATIR NO") = mintSatirNo
                            .Item("BARKOD") = txtBarkod.Text
                            .Item("STOK KODU") = mstrStokKodu
                            .Item("STOK ADI") = mstrStokAdi
                            .Item("PARTI KODU") = mstrPartiKodu
                            .Item("LOT NO") = mintLotNo
                            .Item("BIRIM") = mstrBirim 'birimAdý
                            .Item("BIRIMPNTR") = mintBirimPntr
                            .Item("MIKTAR") = mdblStokMiktar 'miktar
                            .Item("NEDEN") = mstrNeden
                        End With
                        mdsListe.Tables(0).Rows.Add(dr)
                    End If

                Else
                    Cursor.Current = Cursors.Default
                    MsgBox("Hata! Blok:ListeyeEkle" & vbCrLf & "Mesaj: İşlem iptal edildi.", MsgBoxStyle.Critical, "HATA")
                End If
            End If

        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:ListeyeEkle" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try

        BarkodTemizle()
        Cursor.Current = Cursors.Default
    End Sub
    Private Sub btnSakla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSakla.Click
        Button_EvrakSakla()
    End Sub
    ''' <summary>
    ''' Validates the slip, builds mdsStokHar and posts it. Returns True only after the slip is
    ''' saved, which New and Exit rely on. GenelParametreler runs before pdGnParTarihLimit is read.
    ''' </summary>
    Private Function Button_EvrakSakla() As Boolean
        txtBarkod.Focus()
        GenelParametreler()
        If dtpTarih.Value.Date < pdGnParTarihLimit Then
            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", MsgBoxStyle.Exclamation, "UYARI")
            Return False
        End If

        If Not KontrolEvrakAnaBaslik Then
            Return False
        End If

        If mdsListe Is Nothing Then
            Return False
        ElseIf mdsListe.Tables(0).Rows.Count = 0 Then
            Return False
        Else
            Cursor.Current = Cursors.WaitCursor
            If StokHarHazirlik() Then
                Dim strEvrakNo As String = ""
                ' Only mode 1 passes True to DepoSevkEKLStokHarKaydet.
                If pintTur = 1 Then
                    strEvrakNo = DepoSevkEKLStokHarKaydet("sp_EB_StokHarEkle_1", mdsStokHar, True)
                Else
                    strEvrakNo = DepoSevkEKLStokHarKaydet("sp_EB_StokHarEkle_1", mdsStokHar, False)
                End If
                Cursor.Current = Cursors.Default
                ' A result starting with "Hata" is an error. Anything else is the saved slip
                ' number, which replaces txtEvrakNo and ends the pending state.
                If Not strEvrakNo.StartsWith("Hata") Then
                    'EvrakHareketleri(togiris onaysiz/onayli(0/1), islemturu(0=kaydet), evrakno, Firmami(0=hayýr/1=evet), ilgiliFirma, ilgiliDepo)
                    EvrakHareketleri(1, 0, strEvrakNo, 0, "", "")
                    mblnDegisiklikVar = False
                    txtEvrakNo.Text = strEvrakNo
                    mstrAskidaEvrakNo = ""
                    MsgBox(txtEvrakNo.Text & " no'lu fiş kaydedildi.", MsgBoxStyle.Information, "BİLGİ")
                    btnYazdir.Enabled = True
                    Return True
                Else
                    MsgBox(txtEvrakNo.Text & " no'lu fişte hata oluştu.", MsgBoxStyle.Critical, "HATA")
                    Return False
                End If
            Else
                btnSakla.Enabled = True
                Cursor.Current = Cursors.Default
                Return False
            End If
        End If
    End Function
    Private Function StokHarHazirlik() As Boolean
        mdsStokHar.Tables(0).Rows.Clear()
        Dim blnDonusKeyerMi As Boolean
        Try
            blnDonusKeyerMi = False
            ' The request number is kept only if at least one line's barcode came with the
            ' request. With request barcodes A and B, lines C and B keep it, while line C alone
            ' clears txtTalepNo and sends an empty @TALEPNO.
            If htTalep.Count > 0 Then
                Dim intSayac As Integer
                For intSayac = 0 To mdsListe.Tables(0).Rows.Count - 1
                    Dim dr As DataRow
                    dr = mdsListe.Tables(0).Rows(intSayac)
                    If htTalep.ContainsKey(dr("BARKOD")) Then
                        blnDonusKeyerMi = True
                        Exit For
                    End If
                Next
            End If
            Dim strTalepNo As String = ""
            If blnDonusKeyerMi Then
                strTalepNo = txtTalepNo.Text
            Else
                Me.txtTalepNo.Text = ""
            End If
            Dim intSayacListe As Integer
            For intSayacListe = 0 To mdsListe.Tables(0).Rows.Count - 1
                With mdsStokHar.Tables(0)
                    Dim r As DataRow
                    r = .NewRow
                    r("@FIRMANO") = pintFirmaNo
                    r("@TALEPNO") = strTalepNo
                    r("@EVRAKNO") = txtEvrakNo.Text
                    r("@SATIRNO") = intSayacListe
                    r("@TIP") = 2
                    r("@CINS") = 6
                    r("@NORMALIADE") = 0
                    r("@EVRAKTIP") = 2
                    r("@TARIH") = dtpTarih.Value.Date
                    r("@BELGENO") = txtBelgeNo.Text
                    r("@BELGETARIHI") = dtpTarih.Value.Date
                    r("@KAYNAKDEPO") = cmbKaynakDepo.SelectedValue
                    r("@HEDEFDEPO") = cmbHedefDepo.SelectedValue
                    r("@BARKOD") = mdsListe.Tables(0).Rows(intSayacListe).Item("BARKOD")
                    r("@STOKKODU") = mdsListe.Tables(0).Rows(intSayacListe).Item("STOK KODU")
                    r("@PARTIKODU") = mdsListe.Tables(0).Rows(intSayacListe).Item("PARTI KODU")
                    r("@LOTNO") = mdsListe.Tables(0).Rows(intSayacListe).Item("LOT NO")
                    r("@BIRIM") = mdsListe.Tables(0).Rows(intSayacListe).Item("BIRIMPNTR")
                    r("@MIKTAR") = mdsListe.Tables(0).Rows(intSayacListe).Item("MIKTAR")
                    r("@FLAG") = 0
                    r("@USERNO") = pintUserNo
                    r("@NEDEN") = mdsListe.Tables(0).Rows(intSayacListe).Item("NEDEN")
                    .Rows.Add(r)
                End With
            Next

            Return True

        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:StokHarHazirlik" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try
    End Function
    Private Sub btnEkle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEkle.Click
        Button_Ekle()
    End Sub
    ''' <summary>
    ''' Converts the typed quantity and checks it, then checks the reason and the stock, and only
    ''' after that calls ListeyeEkle. Both quantities are rounded to four decimals through
    ''' FormatNumber. A zero in either, such as a tiny amount that rounds away, stops the add.
    ''' </summary>
    Private Sub Button_Ekle()
        Cursor.Current = Cursors.WaitCursor
        Try
            mdblStokMiktar = Convert.ToDouble(txtMiktar.Text)
            ' MiktarHesapla2 gives the quantity stored on the line. A non-numeric box or a failed
            ' conversion ends here with a warning.
            mdblStokMiktar = FormatNumber(MiktarHesapla2(mstrStokKodu, cmbBirim.SelectedValue, mdblStokMiktar, mintBirimPntr), 4)
        Catch MyEx As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hatalı miktar girişi.", MsgBoxStyle.Exclamation, "UYARI")
            txtMiktar.Focus()
            Exit Sub
        End Try
        ' MiktarHesapla applied to the raw typed amount gives the quantity compared with depot
        ' stock.
        mdblStokMiktar1 = FormatNumber(MiktarHesapla(mstrStokKodu, cmbBirim.SelectedValue, Convert.ToDouble(txtMiktar.Text)), 4)
        If mdblStokMiktar1 = 0 Or mdblStokMiktar = 0 Then
            Cursor.Current = Cursors.Default
            MsgBox("Miktar sıfır olamaz!", MsgBoxStyle.Exclamation, "UYARI")
            txtMiktar.Focus()
            Exit Sub
        End If
        ' A reason is demanded only when the target depot requires one; otherwise the reason is
        ' blanked.
        If mblnNeden Then
            If cmbNeden.SelectedIndex < 0 Then
                Cursor.Current = Cursors.Default
                MsgBox("Lütfen sevk nedenini seçiniz!", MsgBoxStyle.Exclamation, "UYARI")
                cmbNeden.Focus()
                Exit Sub
            Else
                mstrNeden = CStr(cmbNeden.SelectedValue)
            End If
        Else
            mstrNeden = ""
        End If
        ' Batch-tracked items check the stock for their batch and lot, and
        ' DepodakiPartiliMiktarKontrol clears the scan itself on a shortage. All other items go
        ' through DepodakiMiktarKontrol with mdblStokMiktar1, and a refusal clears the scan here.
        If pblnPartiLotTakip And mblnStokPartiLotTakip Then
            If DepodakiPartiliMiktarKontrol() Then
                ListeyeEkle()
            End If
        Else
            If DepodakiMiktarKontrol(True, False, mstrStokKodu, mstrStokAdi, cmbKaynakDepo.SelectedValue, _
            dtpTarih.Value.Date, dtpTarih.Value.Date, mdblStokMiktar1, 0) Then
                ListeyeEkle()
            Else
                BarkodTemizle()
            End If
            Cursor.Current = Cursors.Default
        End If
    End Sub
    ''' <summary>
    ''' Selecting the whole text lets the next keystroke replace the quantity. The on-screen
    ''' keyboard appears unless automatic mode is on.
    ''' </summary>
    Private Sub txtMiktar_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.GotFocus

        txtMiktar.Select(0, txtMiktar.TextLength)
        inputPanel1.Enabled = Not chkMiktar.Checked
    End Sub
    ''' <summary>
    ''' Keeps the quantity text usable. Empty text or a lone comma becomes 1, a leading zero in a
    ''' two-character integer is dropped ("05" becomes "5"), and a second comma is cut off ("1,5,"
    ''' becomes "1,5"). Each Text assignment raises this handler again on the corrected text. The
    ''' add button is enabled only when the text converts to a number above 0.
    ''' </summary>
    Private Sub txtMiktar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.TextChanged
        With txtMiktar
            If .TextLength = 0 Or .Text = "," Then
                .Text = 1
                .Select(0, 1)
            End If
            If .Text.IndexOf(",") < 0 And .TextLength = 2 And .Text.StartsWith("0") Then
                .Text = .Text.Substring(1)
                .Select(1, 0)
            End If
            If .Text.IndexOf(",") <> .Text.LastIndexOf(",") Then
                .Text = .Text.Substring(0, Len(.Text) - 1)
                .Select(.TextLength, 0)
            End If

            Dim dblMiktar As Double = 0
            btnEkle.Enabled = False
            Try
                dblMiktar = Convert.ToDouble(.Text)
                If dblMiktar > 0 Then btnEkle.Enabled = True
            Catch MyEx As Exception

            End Try
        End With
    End Sub
    ''' <summary>
    ''' An emptied lot box shows 0, so ListeyeEkle's integer conversion never meets empty text.
    ''' </summary>
    Private Sub txtLot_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLot.TextChanged
        With txtLot
            If .TextLength = 0 Then
                .Text = 0
            End If
        End With
    End Sub
    ''' <summary>
    ''' Setting e.Handled to True drops the typed character, and the helper's result decides whether
    ''' it does.
    ''' </summary>
    Private Sub txtParti_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtParti.KeyPress
        e.Handled = RestrictTxtAlfaNum(Asc(e.KeyChar))
    End Sub
    ''' <summary>
    ''' One handler serves both the barcode and lot boxes.
    ''' </summary>
    Private Sub txtBarkod_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBarkod.KeyPress, txtLot.KeyPress
        e.Handled = RestrictTxtNumeric(Asc(e.KeyChar))
    End Sub
    Private Sub txtMiktar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMiktar.KeyPress
        e.Handled = RestrictTxtDecimal(Asc(e.KeyChar))
    End Sub
    Private Sub btnYazdir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYazdir.Click
        Button_Yazdir()
    End Sub
    ''' <summary>
    ''' Prints the slip through RaporCrystal_2, passing the slip number, its EAN13 form, the user
    ''' name and the company name. The movement is logged as 6 on success and as 7 on failure or
    ''' exception.
    ''' </summary>
    Private Sub Button_Yazdir()
        Try
            Cursor.Current = Cursors.WaitCursor
            KullaniciParametreAl()

            Dim strParamFox As String = ""
            Dim ObjParamFox(3) As Object
            strParamFox += "@EVRAKNO"
            ObjParamFox(0) = txtEvrakNo.Text
            strParamFox += "|EANEVRAK"
            ObjParamFox(1) = EAN13(CStr(ObjParamFox(0)))
            strParamFox += "|KULLANICI"
            ObjParamFox(2) = pstrUserName
            strParamFox += "|FIRMAADI"
            ObjParamFox(3) = pstrFirma

            Dim strRaporDosyasi As String = "rpt_DepoSevkEvrak.rpt"
            ' The batch report is chosen when any listed row carries a batch code or a lot number.
            Dim blnPartili As Boolean = False
            Dim drSatir As DataRow
            For Each drSatir In mdsListe.Tables(0).Rows
                ' For example, PARTI "" with LOT 0 keeps the normal report, while LOT 3 switches
                ' to the batch report.
                If drSatir("PARTI KODU").ToString <> "" OrElse (drSatir("LOT NO").ToString <> "" AndAlso drSatir("LOT NO").ToString <> "0") Then blnPartili = True
            Next
            If blnPartili Then
                strRaporDosyasi = "rpt_DepoSevkEvrakPartili.rpt"
            End If
            If RaporCrystal_2(strRaporDosyasi, strParamFox, _
            pstrParamCurrentPrinter, 2, ObjParamFox) Then
                EvrakHareketleri(1, 6, txtEvrakNo.Text, 0, "", "")
                Cursor.Current = Cursors.Default
                MsgBox("Yazıcıya gönderildi.", MsgBoxStyle.Information, "BİLGİ")
            Else
                EvrakHareketleri(1, 7, txtEvrakNo.Text, 0, "", "")
                Cursor.Current = Cursors.Default
            End If
        Catch ex As Exception
            EvrakHareketleri(1, 7, txtEvrakNo.Text, 0, "", "")
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:Yazdır " & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub
#End Region
    'Ana baþlýk cmb key down   
    Private Sub cmbKaynakDepo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbKaynakDepo.KeyDown
        ' Enter on the source depot moves to the target depot. The Enter chain starts at the
        ' request number and ends with validation on the target depot.
        If e.KeyCode = Keys.Enter Then
            cmbHedefDepo.Focus()
        End If
    End Sub
    'Ana baþlýk kontrolleri
    Private Sub cmbHedefDepo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbHedefDepo.KeyDown
        ' Enter validates the header and opens the line-entry tab only when it passes.
        If e.KeyCode = Keys.Enter Then
            If KontrolEvrakAnaBaslik() Then
                TabControl1.SelectedIndex = 1
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enter adds the line; Escape toggles the on-screen keyboard.
    ''' </summary>
    Private Sub txtMiktar_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMiktar.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Button_Ekle()
            Case Keys.Escape
                inputPanel1.Enabled = Not inputPanel1.Enabled
        End Select
    End Sub
    ''' <summary>
    ''' Leaving the quantity box hides the on-screen keyboard.
    ''' </summary>
    Private Sub txtMiktar_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMiktar.LostFocus
        inputPanel1.Enabled = False
    End Sub
    Private Sub dtpBelgeTarihi_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpBelgeTarihi.KeyDown
        ' Enter on the document date jumps to the source depot.
        If e.KeyCode = Keys.Enter Then
            cmbKaynakDepo.Focus()
        End If
    End Sub
    Private Sub Button_EvrakSil()
        GenelParametreler()

        If dtpTarih.Value.Date < pdGnParTarihLimit Then
            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", MsgBoxStyle.Exclamation, "UYARI")
            Exit Sub
        End If

        Dim vbResult As MsgBoxResult
        vbResult = MsgBox("Evrağı silmek istediğinize emin misiniz?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "EVRAK SİL")
        If vbResult = MsgBoxResult.Yes Then
            If Not EvrakSilTemp() Then Exit Sub
            EvrakSil()
        End If
    End Sub
    ''' <summary>
    ''' Reads the key of the selected grid row by column index, in the order set in
    ''' GridKolonHazirla. Without batch tracking the batch and lot parts are "" and 0, the values
    ''' every line gets when tracking is off.
    ''' </summary>
    Private Sub btnSatirSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSatirSil.Click
        Cursor.Current = Cursors.WaitCursor
        Dim intSatirNo As Integer = grdListe.CurrentRowIndex
        mintSatirNo = CInt(grdListe.Item(intSatirNo, 0))
        mstrBarkod = CStr(grdListe.Item(intSatirNo, 1))
        mstrStokKodu = CStr(grdListe.Item(intSatirNo, 2))
        If pblnPartiLotTakip Then
            mstrPartiKodu = CStr(grdListe.Item(intSatirNo, 6))
            mintLotNo = CInt(grdListe.Item(intSatirNo, 7))
        Else
            mstrPartiKodu = ""
            mintLotNo = 0
        End If

        SatirSil(mintSatirNo)
        If grdListe.CurrentRowIndex >= 0 Then
            grdListe.UnSelect(grdListe.CurrentRowIndex) 'Seçili kayıtın Selected özelliği False yapılmalı, eğer ki en az 1 kayıt SEÇİLMİŞ, SELECTED=TRUE olarak duruyorsa grid'den satır silemiyor, kendine göre koruma mekanizması geliştirmiş.
        End If
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Removes one line. It goes first through sp_EB_StokHarTempSil, then through sp_EB_StokHarSil
    ''' with the same parameters only if the first returned cell is not negative, and finally from
    ''' mdsListe. Does nothing while the slip has no number.
    ''' </summary>
    Private Sub SatirSil(ByVal intSatNo As Integer)
        If txtEvrakNo.Text = "" Then Return
        Dim dsEvrakSil As DataSet
        Dim strSQL As String = ""
        Dim objParam(1) As Object

        strSQL = ""
        strSQL += "@EVRAKNO"
        objParam(0) = txtEvrakNo.Text
        strSQL += "|@SATIRNO"
        objParam(1) = intSatNo
        dsEvrakSil = WebServisIslem(1, "sp_EB_StokHarTempSil", strSQL, objParam)

        If Not dsEvrakSil Is Nothing Then
            Dim drTemp As DataRow
            drTemp = dsEvrakSil.Tables(0).Rows(0)
            If drTemp(0) < 0 Then
                Cursor.Current = Cursors.Default
                MsgBox("Hata! İşlem iptal edildi." & vbCrLf & "Blok:Sil", MsgBoxStyle.Critical, "HATA")
            Else
                dsEvrakSil = WebServisIslem(1, "sp_EB_StokHarSil", strSQL, objParam)

                If Not dsEvrakSil Is Nothing Then
                    Try
                        Dim objKeys(2) As Object
                        objKeys(0) = mstrBarkod
                        objKeys(1) = mstrPartiKodu
                        objKeys(2) = mintLotNo
                        ' Find returns Nothing when no row has this key. The Delete call then
                        ' throws, which ends in the not-found message.
                        mdsListe.Tables(0).Rows.Find(objKeys).Delete()
                        ' Removing the last line ends the slip. Both movement logs are written,
                        ' the pending number and change flag are dropped, and the slip number is
                        ' blanked so the next line starts a new slip.
                        If mdsListe.Tables(0).Rows.Count = 0 Then
                            mstrAskidaEvrakNo = ""
                            mblnDegisiklikVar = False
                            'EvrakHareketleri(togiris onaysiz/onayli(0/1), islemturu(1=sil), evrakno, Firmami(0=hayýr/1=evet), ilgiliFirma, ilgiliDepo)
                            EvrakHareketleri(0, 1, txtEvrakNo.Text, 0, "", "")
                            EvrakHareketleri(1, 1, txtEvrakNo.Text, 0, "", "")

                            txtEvrakNo.Text = ""
                            mdsStokHar.Tables(0).Rows.Clear()
                        End If
                        MsgBox(mstrStokKodu & " silindi!", MsgBoxStyle.Information, "UYARI")
                    Catch ex As Exception
                        Cursor.Current = Cursors.Default
                        MsgBox("Satır bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
                        BarkodTemizle()
                        Return
                    End Try
                End If
            End If
        End If
        BarkodTemizle()
    End Sub
    ''' <summary>
    ''' Outside the listing modes 2 and 3, touching a cell selects its row and enables line
    ''' deletion.
    ''' </summary>
    Private Sub grdListe_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.CurrentCellChanged
        If pintTur <> 2 And pintTur <> 3 Then
            grdListe.Select(grdListe.CurrentCell.RowNumber)
            btnSatirSil.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Temizle runs here whether or not EvrakSil succeeded. A failed EvrakSilTemp leaves everything
    ''' as it was.
    ''' </summary>
    Private Sub btnEvrakSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEvrakSil.Click

        Dim vbResult As MsgBoxResult
        vbResult = MsgBox("Evrak silinsin mi?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Evrak Sil")
        If vbResult = MsgBoxResult.No Then Exit Sub
        If Not EvrakSilTemp() Then Exit Sub
        EvrakSil()
        pintTur = 0
        Temizle()
    End Sub
    ''' <summary>
    ''' Restores the user's first pending slip from sp_EB_StokHarTempAskidaSec. The header comes
    ''' from the first row, and lines are copied while EVRAK NO stays the same, so rows for slips X,
    ''' X, Y load two lines of X.
    ''' </summary>
    Private Sub AskidaKalanKontrol()
        Dim ds As DataSet
        Dim strSQL As String = "@USERNO"
        Dim objParam(0) As Object
        objParam(0) = pintUserNo

        ds = WebServisIslem(0, "sp_EB_StokHarTempAskidaSec", strSQL, objParam)

        If Not ds Is Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
            MsgBox("Askıda kalan evrağınız var.", MsgBoxStyle.Information, "BİLGİ")

            Dim drToplam As DataRow
            drToplam = ds.Tables(0).Rows(0)

            mstrAskidaEvrakNo = CStr(drToplam("EVRAK NO"))

            txtTalepNo.Text = ""
            txtEvrakNo.Text = CStr(drToplam("EVRAK NO"))
            txtBelgeNo.Text = CStr(drToplam("BELGE NO"))
            dtpTarih.Value = CDate(drToplam("TARIH"))
            dtpBelgeTarihi.Value = CDate(drToplam("BELGE TARIHI"))
            cmbKaynakDepo.SelectedValue = drToplam("KAYNAK DEPO")
            cmbHedefDepo.SelectedValue = drToplam("HEDEF DEPO")
            lblDurum.Text = "Askıda kalan evrak"
            drToplam = Nothing

            Dim i As Integer
            For i = 0 To ds.Tables(0).Rows.Count - 1
                If txtEvrakNo.Text <> ds.Tables(0).Rows(i).Item("EVRAK NO") Then Exit For
                Dim drListe As DataRow
                drListe = mdsListe.Tables(0).NewRow()
                With drListe
                    .Item("SATIR NO") = ds.Tables(0).Rows(i).Item("SATIR NO")
                    .Item("BARKOD") = ds.Tables(0).Rows(i).Item("BARKOD")
                    .Item("STOK KODU") = ds.Tables(0).Rows(i).Item("STOK KODU")
                    .Item("STOK ADI") = ds.Tables(0).Rows(i).Item("STOK ADI")
                    .Item("PARTI KODU") = ds.Tables(0).Rows(i).Item("PARTI KODU")
                    .Item("LOT NO") = ds.Tables(0).Rows(i).Item("LOT NO")
                    .Item("BIRIM") = ds.Tables(0).Rows(i).Item("BIRIM")
                    .Item("BIRIMPNTR") = ds.Tables(0).Rows(i).Item("BIRIMPNTR")
                    .Item("MIKTAR") = ds.Tables(0).Rows(i).Item("MIKTAR")
                End With
                mdsListe.Tables(0).Rows.Add(drListe)
            Next

            ' Marked as changed so that New and Exit offer to save the restored slip.
            mblnDegisiklikVar = True

            ' Moving to tab 1 raises TabControl1_SelectedIndexChanged, which validates the
            ' restored header and enables line entry before the panels below are set.
            TabControl1.SelectedIndex = 1
            btnYazdir.Enabled = False
            btnSakla.Enabled = True
            pnlEvrak.Enabled = False
            pnlEvrakSil.Enabled = True
            pnlPartiLot.Visible = False
            pnlMiktar.Visible = False
            pnlBarkod.Visible = True
            btnSatirSil.Enabled = True
        End If
    End Sub

    Private Sub cmbBirim_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbBirim.KeyDown
        ' Enter on the unit combo adds the line.
        If e.KeyCode = Keys.Enter Then
            Button_Ekle()
        End If
    End Sub

    Private Sub txtTalepNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTalepNo.KeyDown
        ' Enter on the request number moves to the source depot.
        If e.KeyCode = Keys.Enter Then
            cmbKaynakDepo.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Like the barcode, a request number is looked up once its text reaches 13 characters.
    ''' </summary>
    Private Sub txtTalepNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTalepNo.TextChanged
        If txtTalepNo.TextLength = 13 Then
            TalepGetir()
        End If
    End Sub
    ''' <summary>
    ''' Loads a request. Its first row sets both depots, and every row's barcode goes into htTalep,
    ''' with duplicates collapsing onto one key. If either combo is at index -1 after the
    ''' assignment, the code treats that as missing depot rights and clears the form. A request that
    ''' is not found, or a failed call, blanks the request number and both depots.
    ''' </summary>
    Private Sub TalepGetir()
        Dim ds As DataSet
        Dim strSQL As String = "@EVRAKNO"
        Dim objParam(0) As Object
        objParam(0) = txtTalepNo.Text
        htTalep.Clear()
        ds = WebServisIslem(0, "sp_EB_TalepHarSec", strSQL, objParam)

        If Not ds Is Nothing Then
            If ds.Tables(0).Rows.Count > 0 Then
                Dim ks As Integer = CInt(ds.Tables(0).Rows(0).Item("KAYNAK DEPO"))
                Dim hs As Integer = CInt(ds.Tables(0).Rows(0).Item("HEDEF DEPO"))
                cmbKaynakDepo.SelectedValue = ks
                cmbHedefDepo.SelectedValue = hs
                Dim intSayac As Integer
                For intSayac = 0 To ds.Tables(0).Rows.Count - 1
                    Dim dr As DataRow
                    dr = ds.Tables(0).Rows(intSayac)
                    htTalep(dr("BARKOD")) = dr("BARKOD")
                Next
                If cmbKaynakDepo.SelectedIndex = -1 Or cmbHedefDepo.SelectedIndex = -1 Then
                    MsgBox("İşlemi gerçekleştirmek için depo haklarınız yeterli değil.", MsgBoxStyle.Exclamation, "UYARI")
                    Temizle()
                End If
            Else
                MsgBox("Talep no bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
                txtTalepNo.Text = ""
                cmbKaynakDepo.SelectedIndex = -1
                cmbHedefDepo.SelectedIndex = -1
            End If
        Else
            txtTalepNo.Text = ""
            cmbKaynakDepo.SelectedIndex = -1
            cmbHedefDepo.SelectedIndex = -1
        End If

    End Sub

    ''' <summary>
    ''' Enter toggles the check box, which raises the change handler below.
    ''' </summary>
    Private Sub chkMiktar_Keydown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkMiktar.KeyDown
        If e.KeyCode = Keys.Enter Then
            chkMiktar.Checked = Not chkMiktar.Checked
        End If
    End Sub

    ''' <summary>
    ''' Turning automatic mode on with a full barcode already in the box adds that line at once.
    ''' </summary>
    Private Sub chkMiktar_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMiktar.CheckedChanged
        mblnMiktarOtomatik = chkMiktar.Checked
        pnlMiktar.Visible = Not mblnMiktarOtomatik
        txtBarkod.Focus()
        If mblnMiktarOtomatik And txtBarkod.TextLength = 13 Then
            Button_Ekle()
        End If
    End Sub

    Private Sub cmbHedefDepo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbHedefDepo.KeyPress

    End Sub

    ''' <summary>
    ''' mblnNeden is cleared first, so an empty selection drops the reason requirement and leaves
    ''' the panel as it was. pstrGnParDepoSevkNeden lists depot numbers separated by commas and is
    ''' matched against the selected DEPO NO as text. With "3,7" and target 7, the reason panel
    ''' appears and a reason becomes mandatory.
    ''' </summary>
    Private Sub cmbHedefDepo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbHedefDepo.SelectedIndexChanged
        mblnNeden = False
        If cmbHedefDepo Is Nothing Then Exit Sub
        If cmbHedefDepo.SelectedIndex = -1 Then Exit Sub
        If cmbHedefDepo.SelectedValue Is Nothing Then Exit Sub
        pnlNeden.Visible = False
        pnlNeden.Enabled = False
        Dim arrHedef() As String
        arrHedef = pstrGnParDepoSevkNeden.Split(","c)
        If arrHedef Is Nothing OrElse arrHedef(0) = "" Then Exit Sub
        Dim i As Integer
        For i = 0 To arrHedef.GetUpperBound(0)
            If cmbHedefDepo.SelectedValue.ToString = arrHedef(i) Then
                mblnNeden = True
                pnlNeden.Visible = True
                cmbNeden.SelectedIndex = -1
                Exit For
            End If
        Next
    End Sub

    Private Sub cmbNeden_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbNeden.KeyDown
        ' Enter on the reason moves on to the quantity.
        If e.KeyCode = Keys.Enter Then
            txtMiktar.Focus()
        End If
    End Sub
End Class
End Namespace
