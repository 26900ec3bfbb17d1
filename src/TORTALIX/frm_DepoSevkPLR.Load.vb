' Sets up and drives a stock transfer slip form in one of three modes held in mbytTip: transfer
' between warehouses, transfer without receipt, or warehouse approval. On load it fills the
' warehouse, reason and unit combos and builds the empty STOKHAR line table bound to the grid. It
' then either loads an existing document by the number handed over in pstrEvrakNo or resets to a
' blank new slip. Loading, checking and deleting a document all go through WebServisIslem
' stored-procedure calls. They share the form-level mdsListe table and the selected source and
' target warehouse values. FormDurumu_Yeni is the common reset path after a new-form load, a
' failed fetch and a successful delete.
Namespace TORTALIX
Partial Public Class frm_DepoSevkPLR
    Inherits System.Windows.Forms.Form

    'Parameter Yapıları


#Region " Tuşlar "
    Private Sub frm_DepoSevk_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' F3 closes the form through Button_Cikis; other keys are ignored here.
        If e.KeyCode = Keys.F3 Then
            Button_Cikis()
        End If

    End Sub

    Private Sub frm_DepoSevkPLR_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
    End Sub
#End Region

#Region "Form Load"
    Private Sub frm_DepoSevk_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Copies the shared mode and edit-permission values into form fields, so later changes to
        ' the shared values do not affect this open form.
        mblnDegistir = pblnDegistir
        mbytTip = pbytTip

        Select Case mbytTip
            Case 0 : Me.Text = "Depolararası Sevk Fişi"
            Case 1 : Me.Text = "Teslim Almasız Sevk Fişi"
            Case 2 : Me.Text = "Depo Onay Formu"
        End Select

        'Genel Parametreler
        GenelParametreler()

        'Kullanıcı Parametreleri
        KullaniciParametreAl()


        ' Each mode decides which warehouse combo gets a list. Mode 0 fills both from parameters;
        ' mode 1 fills only the target; mode 2 fills only the source. In modes 1 and 2 the list
        ' comes from the approval table, filtered by the parameter list.
        Select Case mbytTip

            Case 0  'Depolar Arası
                ' If the source list cannot be loaded the form closes at once. The target result
                ' is not checked, so an empty target combo still lets the form open.
                If (ComboDepoDoldur(cmbKaynakDepo, pstrParamKaynakDepo) = False) Then Close() : Exit Sub
                ComboDepoDoldur(cmbHedefDepo, pstrParamHedefDepo)

            Case 1  'Teslim Almasız Sevk

                ' With no approval data set the form closes without a message; the empty-match
                ' message below only covers data that arrived but matched nothing.
                dsDepoOnay = DepoOnayParametreler(0, True)

                Dim strTmp As String
                strTmp = ""
                If (Not dsDepoOnay Is Nothing) Then
                    For ikx As Integer = 0 To dsDepoOnay.Tables(0).Rows.Count - 1
                        ' Both sides are wrapped in commas so whole numbers match. With
                        ' pstrParamHedefDepo "3,7" and DEPONO rows 7, 9, 3, the search text is
                        ' ",3,7,". ",7," and ",3," match while ",9," does not, so strTmp becomes
                        ' "7,3,". This also keeps "1" from matching inside "12".
                        If (InStr("," & pstrParamHedefDepo & ",", "," & dsDepoOnay.Tables(0).Rows(ikx).Item("DEPONO").ToString & ",", CompareMethod.Text) > 0) Then
                            strTmp = strTmp & (dsDepoOnay.Tables(0).Rows(ikx).Item("DEPONO").ToString & ",")
                        End If
                    Next
                Else
                    Me.Close() : Exit Sub
                End If

                If (strTmp = "") Then
                    MsgBox("Hedef depo bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
                    Me.Close() : Exit Sub
                End If

                ' Drops the trailing comma left by the loop, turning "7,3," into "7,3", before the
                ' list is passed to the warehouse query.
                If (strTmp.Substring(Len(strTmp) - 1, 1) = ",") Then strTmp = strTmp.Substring(0, Len(strTmp) - 1)
                ComboDepoDoldur(cmbHedefDepo, strTmp)

            Case 2  'Depo Onay

                dsDepoOnay = DepoOnayParametreler(0, True)

                Dim strTmp As String
                strTmp = ""
                If (Not dsDepoOnay Is Nothing) Then
                    For ikx As Integer = 0 To dsDepoOnay.Tables(0).Rows.Count - 1
                        ' Same comma-wrapped whole-number match as mode 1, but against the source
                        ' warehouse parameter, so only approved source warehouses are offered.
                        If (InStr("," & pstrParamKaynakDepo & ",", "," & dsDepoOnay.Tables(0).Rows(ikx).Item("DEPONO").ToString & ",", CompareMethod.Text) > 0) Then
                            strTmp = strTmp & (dsDepoOnay.Tables(0).Rows(ikx).Item("DEPONO").ToString & ",")
                        End If
                    Next
                Else
                    Me.Close() : Exit Sub
                End If

                If (strTmp = "") Then
                    MsgBox("Kaynak depo bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
                    Me.Close() : Exit Sub
                End If

                If (strTmp.Substring(Len(strTmp) - 1, 1) = ",") Then strTmp = strTmp.Substring(0, Len(strTmp) - 1)
                If (ComboDepoDoldur(cmbKaynakDepo, strTmp) = False) Then Close() : Exit Sub


        End Select

        ' These setup calls must come before FormDurumu_Yeni, which clears mdsListe rows and
        ' resets combos; the list table has to exist by then.
        GridKolonHazirla()

        'Combo Neden
        ComboNedenDoldur()

        'Tablo hazırla
        DatasetTabloHazirla()

        'Tablo hazırla
        DatasetTabloHazirlaBirim()


        'Yeni Form Durumu
        FormDurumu_Yeni()

        ' The document number handed over in pstrEvrakNo is used once and cleared, so the next
        ' opening of the form starts blank unless a caller sets it again.
        txtBelgeNo.Text = pstrEvrakNo
        pstrEvrakNo = ""

        If (txtBelgeNo.Text <> "") Then
            ' blnFormLoaded is set before EvrakGetir or AskidaKalanKontrol runs, so both of those
            ' calls see the form as loaded.
            blnFormLoaded = True
            ' The read-only layout is applied only when the fetch succeeds; on failure EvrakGetir
            ' has already reset the form to a new slip.
            If (EvrakGetir() = True) Then FormDurumu_EvrakGetir()

        Else
            blnFormLoaded = True
            AskidaKalanKontrol()
        End If

    End Sub

    'Fiş girilmiş bir fiş için -> Evrak getir
    Private Sub FormDurumu_EvrakGetir()

        'F1 e basılmadıkça = false
        blnEvrakDuzelt = False


        pnlEvrak.Enabled = False
        ' Editing an existing slip is allowed only with the edit permission copied at load.
        ' Printing is allowed only when EvrakGetir found SEVKDURUM set.
        btnEvrakDüzelt.Enabled = mblnDegistir

        btnYazdir.Enabled = blnGonderildi

        ' All entry panels are hidden so lines of a loaded document cannot be added or changed
        ' until the edit path is taken.
        pnlMiktar.Visible = False
        pnlBarkod.Visible = False
        pnlNeden.Visible = False
        pnlPartiLot.Visible = False
        pnlRaf.Visible = False

        TabControl1.SelectedIndex = 1

    End Sub

    'Yeni form durumu
    Private Sub FormDurumu_Yeni()

        ' If the version check fails, the method returns before any field is reset, leaving the
        ' form as it was.
        If (VersiyonKontrol() = False) Then Exit Sub

        Dim dtpTmp As Date
        ' With pblnGuncelle set, the reset is skipped entirely and the current screen contents
        ' stay.
        If (pblnGuncelle = True) Then Exit Sub

        dtpTarih.Enabled = pblnParamSevkTarihEnabled

        'Tarihi server tarihinde ayarla
        dtpTmp = ServerTarihi()
        ' CDate(Nothing) is Date.MinValue, so a default date from ServerTarihi closes the form.
        ' Otherwise only the date part of the server time is kept for the slip date.
        If (dtpTmp = CDate(Nothing)) Then Me.Close() : Exit Sub Else dtpTmp = dtpTmp.Date

        mblnNeden = False
        mblnDegisiklikVar = False
        mintSatirNo = -1
        mdblStokMiktar = 0
        mdblStokMiktar1 = 0
        mintBirimPntr = 0
        mintLotNo = 0
        mintSatirNo = -1
        mstrRaf = ""
        mstrBarkod = ""
        mstrBirim = ""
        mstrBirim1 = ""
        mstrNeden = ""
        mstrPartiKodu = ""
        mstrStokAdi = ""
        mstrStokKodu = ""

        ' A new slip starts in edit mode; loading a document sets this back to False.
        blnEvrakDuzelt = True

        lblDurum.Text = "Yeni Fiş"

        txtBelgeNo.Text = ""
        txtTalepNo.Text = ""
        ' The request id is kept as an Integer in Tag; EvrakGetir replaces it with the stored
        ' TALEP ID.
        txtTalepNo.Tag = CType(0, Integer)
        dtpTarih.Value = dtpTmp
        lblTxtEvrakSeri.Text = pstrGnParDepoSevkSeri
        lblTxtEvrakNo.Text = ""

        Select Case mbytTip
            Case 0  'Depolar arası
                cmbKaynakDepo.SelectedIndex = -1 : cmbKaynakDepo.SelectedIndex = -1
                cmbHedefDepo.SelectedIndex = -1 : cmbHedefDepo.SelectedIndex = -1
            Case 1  'Teslim almasız
                ' The combo that has no list in this mode has its binding dropped, so no stale
                ' list from earlier stays selectable.
                cmbKaynakDepo.DataSource = Nothing
                cmbHedefDepo.SelectedIndex = -1 : cmbHedefDepo.SelectedIndex = -1
            Case 2  'Depo Onay
                cmbHedefDepo.DataSource = Nothing
                cmbKaynakDepo.SelectedIndex = -1 : cmbKaynakDepo.SelectedIndex = -1
        End Select
        ' Rows are cleared instead of the table being rebuilt, so the grid keeps its binding to
        ' the same DataView.
        If (Not mdsListe Is Nothing) Then mdsListe.Tables(0).Rows.Clear()

        mblnRafTakip = False

        pnlListeyeEkle.Enabled = False
        pnlEvrak.Enabled = True

        btnEvrakSil.Enabled = False
        btnEvrakDüzelt.Enabled = False
        btnSakla.Enabled = False
        btnSatirSil.Enabled = False

        btnYazdir.Enabled = False

        TabControl1.SelectedIndex = 0
        BarkodTemizle()

        txtTalepNo.Focus()

    End Sub
#End Region

#Region "Evrak Getir"
    ''' <summary>
    ''' Returns True only when at least one row came back and every row was copied without an
    ''' exception. Row 0 supplies the header fields, and each row becomes a line in mdsListe. On a
    ''' missing result, an empty result or an exception, the form is reset to a new slip and False
    ''' is returned.
    ''' </summary>
    Private Function EvrakGetir() As Boolean
        Dim dsTmp As DataSet
        Dim intRowCount As Integer
        Dim intFlag As Integer

        dsTmp = WebServisIslem(0, "sp_EB_DepoNakliyeEvrakDetaySec", "@EVRAKNO", New Object() {txtBelgeNo.Text})

        If Not dsTmp Is Nothing Then
            If (dsTmp.Tables(0).Rows.Count > 0) Then

                Try
                    ' Header fields are read from the first row only; the per-line fields come
                    ' from every row in the loop below.
                    With dsTmp.Tables(0).Rows(0)
                        txtTalepNo.Text = CType(.Item("TALEP NO"), String)
                        txtTalepNo.Tag = .Item("TALEP ID")
                        dtpTarih.Value = CType(.Item("TARIH"), Date)
                        lblTxtEvrakNo.Text = CType(.Item("EVRAKNO SIRA"), String)
                        lblTxtEvrakSeri.Text = CType(.Item("EVRAKNO SERI"), String)

                        ' Records a document movement with code 2 on load; EvrakSil uses code 1
                        ' after a delete.
                        EvrakHareketleri(1, 2, txtBelgeNo.Text, lblTxtEvrakNo.Text, lblTxtEvrakSeri.Text, "")

                        ' The two warehouse values are assigned in a different order in mode 1
                        ' than in the other modes.
                        If (mbytTip = 1) Then   'Teslim almasız
                            cmbHedefDepo.SelectedValue = .Item("HEDEF DEPO")
                            cmbKaynakDepo.SelectedValue = .Item("KAYNAK DEPO")
                        Else    'Depolar arası
                            cmbKaynakDepo.SelectedValue = .Item("KAYNAK DEPO")
                            cmbHedefDepo.SelectedValue = .Item("HEDEF DEPO")
                        End If

                        ' blnGonderildi drives the print button in FormDurumu_EvrakGetir.
                        intFlag = .Item("FLAG")
                        blnGonderildi = CBool(.Item("SEVKDURUM"))

                        'Iade edilmiş evarak
                        If (.Item("IADE") = 1) Then
                            'Iade edildi -0
                            lblDurum.Text = "İade edildi"
                            ' A returned document shows "İade edildi" and skips the FLAG-based
                            ' status entirely.
                            GoTo ELSEGIT
                        End If

                        ' FLAG 0 gives "Askıda kalan evrak" when SEVKDURUM is 0 and "Kontrol için
                        ' bekliyor" otherwise. FLAG 1 gives "Teslim alındı". Any other FLAG leaves
                        ' lblDurum as it was.
                        Select Case intFlag

                            Case 0
                                'Kontrol edilmemiş
                                If (.Item("SEVKDURUM") = 0) Then
                                    lblDurum.Text = "Askıda kalan evrak"
                                Else
                                    lblDurum.Text = "Kontrol için bekliyor"
                                End If

                            Case 1
                                'Geldi
                                lblDurum.Text = "Teslim alındı"

                        End Select
ELSEGIT:
                    End With

                    Dim dtrStok As DataRow

                    For intRowCount = 0 To dsTmp.Tables(0).Rows.Count - 1

                        dtrStok = mdsListe.Tables(0).NewRow

                        With dtrStok
                            .Item("ID") = dsTmp.Tables(0).Rows(intRowCount).Item("ID")
                            .Item("SATIR NO") = dsTmp.Tables(0).Rows(intRowCount).Item("SATIR NO")
                            .Item("BARKOD") = dsTmp.Tables(0).Rows(intRowCount).Item("BARKOD")
                            .Item("STOK KODU") = dsTmp.Tables(0).Rows(intRowCount).Item("STOK KODU")
                            .Item("STOK ADI") = dsTmp.Tables(0).Rows(intRowCount).Item("STOK ADI")
                            .Item("PARTI KODU") = dsTmp.Tables(0).Rows(intRowCount).Item("PARTI KODU")
                            .Item("LOT NO") = dsTmp.Tables(0).Rows(intRowCount).Item("LOT NO")
                            .Item("BIRIM") = dsTmp.Tables(0).Rows(intRowCount).Item("BIRIM")
                            .Item("BIRIMPNTR") = dsTmp.Tables(0).Rows(intRowCount).Item("BIRIMPNTR")
                            .Item("MIKTAR") = dsTmp.Tables(0).Rows(intRowCount).Item("MIKTAR")
                            .Item("MIKTAR1") = dsTmp.Tables(0).Rows(intRowCount).Item("MIKTAR1")
                            .Item("NEDEN") = dsTmp.Tables(0).Rows(intRowCount).Item("SEVK NEDENI")
                            .Item("RAF") = dsTmp.Tables(0).Rows(intRowCount).Item("RAF")
                        End With

                        ' The table key is BARKOD, PARTI KODU, LOT NO and RAF, so two rows with
                        ' the same four values throw. The exception is caught below, and the form
                        ' is then reset.
                        mdsListe.Tables(0).Rows.Add(dtrStok)
                    Next

                    EvrakGetir = True

                Catch ex As Exception
                    MsgBox("Hata! Blok:EvrakGetir" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
                    ' After showing the message, control jumps past Exit Function to the shared
                    ' reset and False return.
                    GoTo EvrakGetir_Err
                End Try

                ' Reached only on success; it skips the reset block below.
                Exit Function

            Else
                MsgBox("Evrak bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            End If

        End If


EvrakGetir_Err:

        Call FormDurumu_Yeni()
        Return False

    End Function
#End Region

#Region "Evrak Sil"
    ''' <summary>
    ''' Before deleting, every line already received at the target is checked for enough stock there
    ''' to reverse the transfer. The first line that fails jumps to the end, and nothing is deleted.
    ''' Only when all lines pass is the whole document deleted in one call, the movement logged and
    ''' the form reset.
    ''' </summary>
    Private Sub EvrakSil()
        Dim blnTeslimEdildi As Boolean
        Dim dsTemp As DataSet
        Dim strEX As String
        Dim objEX() As Object
        Dim blnTmp As Boolean
        Dim dtrStok As DataRow

        Dim intSiraNo As Integer

        blnTmp = True
        blnTeslimEdildi = False

        For intSiraNo = 0 To mdsListe.Tables(0).Rows.Count - 1

            With mdsListe.Tables(0).Rows(intSiraNo)

                ' Only received lines are checked; lines not yet taken in at the target need no
                ' stock check.
                blnTeslimEdildi = Me.StokTeslimAlindi(.Item("ID"), txtBelgeNo.Text, .Item("SATIR NO"))

                If (blnTeslimEdildi = True) Then
                    ' For these three source warehouses the check ignores parti and lot and passes
                    ' the line's MIKTAR1 as both quantities. Other sources check by parti when the
                    ' line has one.
                    If ((cmbKaynakDepo.SelectedValue = 19) Or (cmbKaynakDepo.SelectedValue = 54) Or (cmbKaynakDepo.SelectedValue = 20)) Then

                        '***************************************
                        'EVRAK SİLİNDİĞİNDE ÇIKACAK MİKTAR KADAR STOK VAR MI? KONTROL EDİYOR...
                        If (DepodakiMiktarKontrol(True, False, CStr(.Item("STOK KODU")), CStr(.Item("STOK ADI")), cmbHedefDepo.SelectedValue, CDate(dtpTarih.Value.Date), CDate(dtpTarih.Value.Date), CDbl(.Item("MIKTAR1")), CDbl(.Item("MIKTAR1"))) = True) Then
                        Else
                            blnTmp = False
                            GoTo EvrakSil_Hata
                        End If
                    Else
                        ' For a line with a parti code, the check is made by parti and lot with
                        ' MIKTAR1 as the amount and 0 as the last quantity. Lines without one use
                        ' the plain quantity check with the same values.
                        If (.Item("PARTI KODU") <> "") Then

                            '***************************************
                            'EVRAK SİLİNDİĞİNDE ÇIKACAK MİKTAR KADAR STOK VAR MI? KONTROL EDİYOR...
                            If (DepodakiPartiliMiktarKontrol(True, False, CStr(.Item("STOK KODU")), CStr(.Item("STOK ADI")), cmbHedefDepo.SelectedValue, CStr(.Item("PARTI KODU")), CInt(.Item("LOT NO")), CDate(dtpTarih.Value.Date), CDate(dtpTarih.Value.Date), CDbl(.Item("MIKTAR1")), 0) = True) Then
                            Else
                                blnTmp = False
                                GoTo EvrakSil_Hata
                            End If

                        Else

                            '***************************************
                            'EVRAK SİLİNDİĞİNDE ÇIKACAK MİKTAR KADAR STOK VAR MI? KONTROL EDİYOR...
                            If (DepodakiMiktarKontrol(True, False, CStr(.Item("STOK KODU")), CStr(.Item("STOK ADI")), cmbHedefDepo.SelectedValue, CDate(dtpTarih.Value.Date), CDate(dtpTarih.Value.Date), CDbl(.Item("MIKTAR1")), 0) = True) Then
                            Else
                                blnTmp = False
                                GoTo EvrakSil_Hata
                            End If

                        End If
                    End If
                End If

            End With
        Next

        If (blnTmp = False) Then
            Exit Sub
        End If

        ' Parameter names are joined with "|" in the same order as the values in objEX: id 0, the
        ' document number and line number -1.
        strEX = ""
        ReDim objEX(2)

        strEX = strEX & "@ID"
        objEX(0) = 0
        strEX = strEX & "|" & "@EVRAKNO"
        objEX(1) = txtBelgeNo.Text
        strEX = strEX & "|" & "@SATIRNO"
        objEX(2) = -1

        dsTemp = WebServisIslem(1, "sp_EB_DepoNakliyeSil", strEX, objEX)

        If Not dsTemp Is Nothing Then
            dtrStok = dsTemp.Tables(0).Rows(0)

            ' A first cell of 0 in the result counts as success; any other value shows the cancel
            ' message and leaves the form as it is.
            If (dtrStok(0) = 0) Then
                'Sevk edilen stok başarıyla silinmiş.

                Call EvrakHareketleri(1, 1, txtBelgeNo.Text, lblTxtEvrakNo.Text, lblTxtEvrakSeri.Text, "")

                Call FormDurumu_Yeni()
            Else
                Cursor.Current = Cursors.Default
                MsgBox("Hata! İşlem iptal edildi." & vbNewLine & "Blok:Sil", MsgBoxStyle.Critical, "HATA")
            End If
        End If

EvrakSil_Hata:

    End Sub
#End Region

#Region "İşlem Yapılabilir Mi?"
    ''' <summary>
    ''' Decides whether the loaded document may be changed. Mode 1, and mode 2 when TeslimAlinacak
    ''' is False, always return True. Otherwise the result depends only on SEVKDURUM: 0 allows the
    ''' action, anything else shows a warning to press "Evrak Düzelt" first. Both FLAG branches give
    ''' the same result.
    ''' </summary>
    Private Function EvrakDurum() As Boolean

        Dim dsTemp As DataSet
        Dim intFlag As Integer
        Dim intSevkDurum As Integer

        dsTemp = WebServisIslem(0, "sp_EB_DepoNakliyeEvrakDurumSec", "@EVRAKNO", New Object() {txtBelgeNo.Text})

        If Not dsTemp Is Nothing Then
            If (dsTemp.Tables(0).Rows.Count > 0) Then
                If ((mbytTip = 1) Or ((mbytTip = 2) And (TeslimAlinacak() = False))) Then Return True

                intFlag = dsTemp.Tables(0).Rows(0).Item("FLAG")
                intSevkDurum = dsTemp.Tables(0).Rows(0).Item("SEVKDURUM")

                If (intFlag = 1) Then
                    If (intSevkDurum = 0) Then
                        Return True
                    Else
                        MsgBox("İşlem yapmadan önce 'Evrak Düzelt'e basınız!", MsgBoxStyle.Exclamation, "UYARI")
                        Return False
                    End If
                Else
                    If (intSevkDurum = 0) Then
                        Return True
                    Else
                        MsgBox("İşlem yapmadan önce 'Evrak Düzelt'e basınız!", MsgBoxStyle.Exclamation, "UYARI")
                        Return False
                    End If
                End If

            Else
                ' A missing document shows a warning and falls through to False; a Nothing result
                ' returns False with no message.
                MsgBox("Evrak bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            End If
        End If

        Return False

    End Function
#End Region

#Region "Listeye Stok Ekle"
    ''' <summary>
    ''' Builds the in-memory line table that the grid shows and that EvrakGetir, EvrakSil and
    ''' FormDurumu_Yeni work on.
    ''' </summary>
    Private Sub DatasetTabloHazirla()
        Try
            mdsListe = New DataSet
            mdsListe.Tables.Add("STOKHAR")

            With mdsListe.Tables("STOKHAR")

                .Columns.Add("ID", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("SATIR NO", Type.GetType("System.Int32"))
                .Columns.Add("BARKOD", Type.GetType("System.String"))
                .Columns.Add("STOK KODU", Type.GetType("System.String"))
                .Columns.Add("STOK ADI", Type.GetType("System.String"))
                .Columns.Add("PARTI KODU", Type.GetType("System.String"))
                .Columns.Add("LOT NO", Type.GetType("System.Int32"))
                .Columns.Add("BIRIM", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("BIRIMPNTR", Type.GetType("System.Byte")).DefaultValue = 1
                .Columns.Add("MIKTAR", Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("MIKTAR1", Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("NEDEN", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("RAF", Type.GetType("System.String"))

                ' The four-column key makes duplicate line keys throw on Add. Key columns cannot
                ' hold DBNull, so PARTI KODU, LOT NO and RAF need values on every row.
                .PrimaryKey = New System.Data.DataColumn() {.Columns("BARKOD"), .Columns("PARTI KODU"), .Columns("LOT NO"), .Columns("RAF")}

            End With

            Dim dvList As DataView

            dvList = mdsListe.Tables(0).DefaultView
            ' Rows cannot be deleted through the grid's view; removing lines has to be done in
            ' code.
            dvList.AllowDelete = False

            grdListe.DataSource = dvList

        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirla" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub
#End Region

#Region "Depo Seç"
    ''' <summary>
    ''' Fills a warehouse combo from a comma-separated list of warehouse numbers. Display and value
    ''' members are set before the data source so the binding uses them at once. The index is then
    ''' set to -1 so nothing is preselected. On a Nothing result the combo is unbound and False is
    ''' returned.
    ''' </summary>
    Private Function ComboDepoDoldur(ByVal cmb As ComboBox, ByVal strParam As String) As Boolean
        Dim dsTmp As DataSet

        dsTmp = WebServisIslem(0, "sp_EB_DepoSecNodan", "@DEPOLAR", New Object() {strParam})


        If (Not dsTmp Is Nothing) Then

            cmb.DisplayMember = "DEPO ADI"
            cmb.ValueMember = "DEPO NO"
            cmb.DataSource = dsTmp.Tables(0)
            cmb.SelectedIndex = -1

            Return True
        End If

        cmb.DataSource = Nothing

        Return False

    End Function
#End Region

#Region "Neden Doldur"
    Private Function ComboNedenDoldur() As Boolean
        Dim dsTmp As DataSet

        ' An empty @KOD is passed. The Load call ignores the return value, so the form opens even
        ' when the reason list is empty.
        dsTmp = WebServisIslem(0, "sp_EB_DepoSevkNedenSec", "@KOD", New Object() {""})


        If Not (dsTmp Is Nothing) Then

            cmbNeden.DataSource = dsTmp.Tables(0)
            cmbNeden.DisplayMember = "NEDEN"
            cmbNeden.ValueMember = "NEDEN"

            ' Leaves the reason unselected until the user picks one.
            cmbNeden.SelectedIndex = -1

            Return True
        Else
            cmbNeden.DataSource = Nothing
        End If

        Return False

    End Function
#End Region

#Region "Birim Hazırla/Doldur"
    ''' <summary>
    ''' Creates the unit table bound to cmbBirim. It starts with no rows, so the combo offers no
    ''' unit until rows are added to mdsBirim.
    ''' </summary>
    Private Sub DatasetTabloHazirlaBirim()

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
#End Region

End Class

End Namespace
