' Saves a depot dispatch document, adds scanned lines to it, and handles the input boxes that feed
' those lines. Saving checks the date and header, derives a flag from mbytTip, and sends the
' header to a stored procedure through WebServisIslem. After a successful save it logs the
' document, locks the form, and for nonzero types mails an HTML list built from mdsListe. Adding a
' line converts the quantity, checks the parti/lot, shelf, reason and DIR rights, then checks
' stock in the source depot before ListeyeEkle runs. Entering a parti goes through StokPartiGetir,
' which sets mstrPartiKodu, mintLotNo and mstrNeden for Button_Ekle and may call it directly.
Namespace TORTALIX
Partial Public Class frm_DepoSevkPLR
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns True only when the procedure's first result cell is greater than zero. Every failed
    ''' guard returns False before anything is sent.
    ''' </summary>
    Private Function Button_EvrakSakla() As Boolean

        Me.txtBarkod.Focus()

        ' Runs before the date check. The check compares only the date part of dtpTarih, so with a
        ' limit of the 10th, the 9th is refused and any hour of the 10th is allowed.
        GenelParametreler()

        If dtpTarih.Value.Date < pdGnParTarihLimit Then
            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", MsgBoxStyle.Exclamation, "UYARI")
            Return False
        End If
        If KontrolEvrakAnaBaslik() = False Then Return False

        ' An empty or missing list is never saved, and no message is shown.
        If mdsListe Is Nothing Then Exit Function
        If mdsListe.Tables(0).Rows.Count = 0 Then Return False

        Cursor.Current = Cursors.WaitCursor

        '0: Sevk Fişi, 1: Teslim Almsız Sevk Fişi

        Dim intFlag As Integer = 0
        ' Type 0 keeps flag 0 and type 1 sets 1. Type 2 sets 1 only when TeslimAlinacak returns
        ' False, meaning the target depot is in the auto list. Any other type keeps 0.
        Select Case mbytTip
            Case 0
            Case 1
                intFlag = 1
            Case 2
                'Teslim Alınacak
                Dim sf As Boolean = TeslimAlinacak()
                If sf = False Then intFlag = 1
        End Select

        ' Names are joined with "|" in the same order as the value slots 0 to 5. Adding a
        ' parameter needs a name, a slot and a larger array.
        Dim strParamAdi As String = ""
        Dim strParamDegeri(5) As Object
        strParamAdi += "@EVRAKSERI" : strParamDegeri(0) = Me.lblTxtEvrakSeri.Text
        strParamAdi += "|@EVRAKNO" : strParamDegeri(1) = Me.lblTxtEvrakNo.Text
        strParamAdi += "|@BELGENO" : strParamDegeri(2) = Me.txtBelgeNo.Text
        strParamAdi += "|@FLAG" : strParamDegeri(3) = intFlag
        strParamAdi += "|@IADEMI" : strParamDegeri(4) = 0
        strParamAdi += "|@USERNO" : strParamDegeri(5) = pintUserNo

        ' Called with 1, while the lookup procedures in this file pass 0.
        Dim dsSonuc As DataSet = WebServisIslem(1, "sp_EB_DepoNakliyeEvrakSakla", strParamAdi, strParamDegeri)

        ' A Nothing result falls through to the final False with no message.
        If dsSonuc Is Nothing = False Then
            Dim drSonuc As DataRow = dsSonuc.Tables(0).Rows(0)

            ' Zero or a negative first cell counts as a failed save and shows the error message.
            If drSonuc(0) > 0 Then
                ' Logged with the same number, series and belge no that were just saved.
                EvrakHareketleri(1, 5, Me.txtBelgeNo.Text, Me.lblTxtEvrakNo.Text, Me.lblTxtEvrakSeri.Text, "")

                mblnDegisiklikVar = False
                MsgBox(Me.txtBelgeNo.Text & " no'lu fiş kaydedildi.", MsgBoxStyle.Information, "BİLGİ")

                ' The form is locked before the mail step, so a mail failure cannot leave it
                ' editable.
                FormDurumu_Sakla()

                ' Mail goes out for every nonzero type. The subject prefix is the no-delivery
                ' heading for type 1 and the approved-stock heading otherwise.
                If mbytTip <> 0 Then
                    Dim strHtm As String
                    Dim strBaslik As String = "Onaylanan Stoklar : "
                    If mbytTip = 1 Then strBaslik = "Teslim Almasız Sevk Fişi : "

                    strHtm = MailHazirla(Me.txtBelgeNo.Text)

                    ' Recipients come from the MAIL column of row dsIndx, split on ";". For
                    ' example, "x;y" gives two addresses.
                    Dim MailTo() As String = dsDepoOnay.Tables(0).Rows(dsIndx).Item("MAIL").ToString.Split(";")

                    ' Mail errors are shown but do not change the result, because the document is
                    ' already stored.
                    Try
                        MsgBox(pstrGnParMailFromAdmin)
                        MsgBox(dsDepoOnay.Tables(0).Rows(dsIndx).Item("MAIL").ToString)
                        MailGonder(pstrGnParMailFromAdmin, MailTo, strBaslik & Me.txtBelgeNo.Text, strHtm, Nothing)

                    Catch ex As Exception
                        Cursor.Current = Cursors.Default
                        MsgBox("Hata! Blok:Button_EvrakSakla" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
                    End Try

                End If

                Cursor.Current = Cursors.Default
                Return True
            Else
                Cursor.Current = Cursors.Default
                MsgBox(Me.txtBelgeNo.Text & " no'lu fişte hata oluştu.", MsgBoxStyle.Critical, "HATA")
                Return False
            End If
        End If

        Cursor.Current = Cursors.Default

        Return False

    End Function

    ''' <summary>
    ''' Editing state, the reverse of FormDurumu_Sakla: save and delete are on, print and edit are
    ''' off, and the entry panels are shown. The reason panel follows mblnNeden, and the shelf panel
    ''' needs both shelf flags.
    ''' </summary>
    Private Sub FormDurumu_Ekle_SatirSil_EvrakDuzelt()
        blnEvrakDuzelt = True

        Me.btnSakla.Enabled = True
        Me.btnSatirSil.Enabled = False
        Me.btnEvrakSil.Enabled = True
        Me.btnYazdir.Enabled = False
        Me.btnEvrakDüzelt.Enabled = False

        Me.pnlMiktar.Visible = True
        Me.pnlBarkod.Visible = True
        Me.pnlNeden.Visible = mblnNeden
        Me.pnlPartiLot.Visible = True

        Me.pnlRaf.Visible = pblnRafTakibi And mblnRafTakip

    End Sub

    ''' <summary>
    ''' Locked state after a save: only print and edit stay enabled, all entry panels are hidden and
    ''' the status label is cleared.
    ''' </summary>
    Private Sub FormDurumu_Sakla()

        blnEvrakDuzelt = False

        Me.btnSakla.Enabled = False
        Me.btnSatirSil.Enabled = False
        Me.btnEvrakSil.Enabled = False
        Me.btnYazdir.Enabled = True
        Me.btnEvrakDüzelt.Enabled = True

        Me.pnlMiktar.Visible = False
        Me.pnlBarkod.Visible = False
        Me.pnlNeden.Visible = False
        Me.pnlPartiLot.Visible = False
        Me.pnlRaf.Visible = False

        Me.lblDurum.Text = ""

    End Sub

    ''' <summary>
    ''' Returns False when the selected target depot matches any entry of the comma list in
    ''' OTOSEVKDEPOLARI, and True otherwise. For example, "3,7" with target 7 gives False, so the
    ''' save flag becomes 1.
    ''' </summary>
    Private Function TeslimAlinacak() As Boolean
        Dim strOtoSevkDepolari() As String = dsDepoOnay.Tables(0).Rows(dsIndx).Item("OTOSEVKDEPOLARI").ToString.Split(",")

        If strOtoSevkDepolari Is Nothing = True Then Return True
        ' An empty column splits into one empty element, so it is treated as having no auto
        ' depots.
        If strOtoSevkDepolari(0) = "" Then Return True

        Dim intIdx As Integer

        For intIdx = 0 To strOtoSevkDepolari.GetUpperBound(0)
            If cmbHedefDepo.SelectedValue = strOtoSevkDepolari(intIdx) Then Return False
        Next

        Return True

    End Function

    ''' <summary>
    ''' Builds an HTML table with a header block (document no, source and target depot text, date,
    ''' user) and then one row per mdsListe row. The row columns are SATIR NO, STOK KODU, STOK ADI,
    ''' PARTI KODU, BIRIM and MIKTAR.
    ''' </summary>
    Private Function MailHazirla(ByVal strEvrakNo As String) As String

        Dim strMail As String = ""
        Dim mIdx As Integer
        Dim dr As DataRow

        Try
            'Stok Durum Bilgisi  
            'Tabanı Oluştur
            strMail += "<body><table style='width: 630px; font-size: x-small; font-family: Tahoma;' border='0' cellpadding='0' cellspacing='0'>"

            'EVRAK BAŞLIK BİLGİSİ
            strMail += "<tr style='font-weight: bold'><td colspan='6' style='text-align: center'>ONAYLANAN STOKLAR</td></tr>"
            strMail += "<tr><td valign='top' colspan='2' style='font-weight: bold'>EVRAK NO : </td><td valign='top'>" & strEvrakNo & "</td><td valign='top' colspan='2' style='font-weight: bold'>KAYNAK DEPO : </td><td valign='top'>" & Me.cmbKaynakDepo.Text & "</td></tr>"
            strMail += "<tr><td valign='top' colspan='2' style='font-weight: bold'>TARİH : </td><td valign='top'>" & Format(Me.dtpTarih.Value, "dd.MM.yyyy") & "</td><td valign='top' colspan='2' style='font-weight: bold'>HEDEF DEPO : </td><td valign='top'>" & Me.cmbHedefDepo.Text & "</td></tr>"
            strMail += "<tr><td valign='top' colspan='2' style='font-weight: bold'>ONAYLAYAN : </td><td valign='top'>" & pstrUserName & "</td><td valign='top' colspan='2' style='font-weight: bold'></td><td valign='top'></td></tr>"
            strMail += "<tr><td colspan='6'><hr/></td></tr>"

            'HEADER
            strMail += "<tr style='font-weight: bold'><td>NO</td><td style='padding-left: 5px;'>STOK KODU</td><td style='padding-left: 5px;'>STOK ADI</td><td style='padding-left: 5px;'>LOT</td><td style='padding-left: 5px;'>BIRIM</td><td style='text-align: right;padding-right: 5px;padding-left: 5px;'>MIKTAR</td></tr>"
            strMail += "<tr><td colspan='6'><hr/></td></tr>"

            For mIdx = 0 To mdsListe.Tables(0).Rows.Count - 1

                dr = mdsListe.Tables(0).Rows(mIdx)

                ' MIKTAR is printed with four decimals, so 2.5 shows as 2.5000 in the current
                ' culture's format.
                strMail += "<tr>" & _
                                "<td valign='top'>" & dr("SATIR NO") & "</td>" & _
                                "<td valign='top' style='padding-left: 5px;'>" & dr("STOK KODU") & "</td>" & _
                                "<td valign='top' style='padding-left: 5px;'>" & dr("STOK ADI") & "</td>" & _
                                "<td valign='top' style='padding-left: 5px;'>" & dr("PARTI KODU") & "</td>" & _
                                "<td valign='top' style='padding-left: 5px;'>" & dr("BIRIM") & "</td>" & _
                                "<td valign='top' style='text-align: right;padding-right: 5px;'>" & Format(dr("MIKTAR"), "N4") & "</td>" & _
                             "</tr>"

                dr = Nothing

            Next

        Catch ex As Exception
            ' Any error, such as a missing column, returns an empty body instead of partial HTML.
            strMail = ""
        End Try

        Return strMail

    End Function

    Private Sub btnEkle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEkle.Click
        Button_Ekle()
    End Sub

    Private Sub Button_Ekle()

        Cursor.Current = Cursors.WaitCursor

        Try
            ' Parses the typed amount, then converts it with MiktarHesapla2 using the unit and
            ' mintBirimPntr, rounded to four decimals. A failure in either step shows the
            ' wrong-amount message.
            mdblStokMiktar = Convert.ToDouble(Me.txtMiktar.Text)
            mdblStokMiktar = CDbl(FormatNumber(MiktarHesapla2(mstrStokKodu, CInt(Me.cmbBirim.SelectedValue), mdblStokMiktar, mintBirimPntr), 4))
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hatalı miktar girişi.", MsgBoxStyle.Exclamation, "UYARI")
            Me.txtMiktar.Focus()
            Exit Sub
        End Try

        ' mdblStokMiktar1 comes from MiktarHesapla and is the amount every stock check below uses.
        ' It is computed outside the Try block.
        mdblStokMiktar1 = CDbl(FormatNumber(MiktarHesapla(mstrStokKodu, CInt(Me.cmbBirim.SelectedValue), Convert.ToDouble(Me.txtMiktar.Text)), 4))
        ' Both amounts must be nonzero. Rounding can make a tiny entry zero: 0.00004 becomes
        ' 0.0000 and is rejected.
        If mdblStokMiktar1 = 0 Or mdblStokMiktar = 0 Then
            Cursor.Current = Cursors.Default
            MsgBox("Miktar sıfır olamaz!", MsgBoxStyle.Exclamation, "UYARI")
            Me.txtMiktar.Focus()
            Exit Sub
        End If

        ' StokPartiKontrol queries again on every add and resets mstrPartiKodu and mintLotNo
        ' first.
        If mblnStokPartiLotTakip = True Then
            If StokPartiKontrol() = False Then
                Cursor.Current = Cursors.Default
                Exit Sub
            End If
        End If

        If pblnRafTakibi And mblnRafTakip Then
            If RafKontrol() = False Then Exit Sub
        End If

        ' When reasons are required, a missing choice also unticks chkMiktar. Without reasons,
        ' mstrNeden is cleared so no stale reason is saved.
        If mblnNeden = True Then
            If Me.cmbNeden.SelectedIndex < 0 Then
                Cursor.Current = Cursors.Default
                MsgBox("Lütfen sevk nedenini seçiniz!", MsgBoxStyle.Exclamation, "UYARI")
                Me.chkMiktar.Checked = False
                Me.cmbNeden.Focus()
                Exit Sub
            End If
            mstrNeden = CStr(Me.cmbNeden.SelectedValue)
        Else
            mstrNeden = ""
        End If

        ' The DIR checks and the special source depots are skipped entirely when pstrIniFirma
        ' equals "ERTE".
        If pstrIniFirma <> "ERTE" Then

            ' DIRlı Malzeme Kontrolü.

            If mstrPartiKodu.EndsWith("-DIR") = True Then

                ' Parti codes ending in "-DIR" need the "MLZ" right between the selected source
                ' and target depots.
                If DIRHakKontrol(CInt(cmbKaynakDepo.SelectedValue), CInt(cmbHedefDepo.SelectedValue), "MLZ") = False Then
                    Cursor.Current = Cursors.Default
                    MsgBox("DIRlı malzeme için seçili depolar arasında sevk yetkiniz yok!", MsgBoxStyle.Exclamation, "UYARI")
                    BarkodTemizle()
                    Exit Sub
                End If

            End If


            ' This is a string comparison, so codes sorting after "A" (for example "B100") with a
            ' parti ending in "Z" need the "URN" right.
            If mstrStokKodu > "A" And mstrPartiKodu.EndsWith("Z") = True Then

                If DIRHakKontrol(CInt(cmbKaynakDepo.SelectedValue), CInt(cmbHedefDepo.SelectedValue), "URN") = False Then
                    Cursor.Current = Cursors.Default
                    MsgBox("Bu ürün DIRlı malzeme içeriyor. Bu ürün için seçili depolar arasında sevk yetkiniz yok!", MsgBoxStyle.Exclamation, "UYARI")
                    BarkodTemizle()
                    Exit Sub
                End If
            End If


            ' For source depots 19, 54 and 20, only the plain depot quantity is checked, ignoring
            ' parti and shelf. The method then returns without reaching the general checks.
            If cmbKaynakDepo.SelectedValue = 19 Or cmbKaynakDepo.SelectedValue = 54 Or cmbKaynakDepo.SelectedValue = 20 Then

                If DepodakiMiktarKontrol(True, False, mstrStokKodu, mstrStokAdi, CInt(Me.cmbKaynakDepo.SelectedValue), _
                                            Me.dtpTarih.Value.Date, Me.dtpTarih.Value.Date, mdblStokMiktar1, _
                                            0) = True Then
                    ListeyeEkle()
                Else
                    BarkodTemizle()
                End If

                Cursor.Current = Cursors.Default
                Exit Sub

            End If

        End If

        ' A shelf-tracked stock uses the shelf check whether or not it is parti tracked. A
        ' parti-only stock uses the parti check. Neither uses the plain check, and only that
        ' branch clears the barcode on failure.
        If mblnStokPartiLotTakip = True Then
            If mblnRafTakip = True Then
                If DepoRaftakiPartiliMiktarKontrol(True, False, mstrStokKodu, mstrStokAdi, CInt(Me.cmbKaynakDepo.SelectedValue), _
                                                    mstrPartiKodu, mintLotNo, mstrRaf, Me.dtpTarih.Value.Date, Me.dtpTarih.Value.Date, _
                                                    mdblStokMiktar1, 0) = True Then ListeyeEkle()
            Else
                If DepodakiPartiliMiktarKontrol(True, False, mstrStokKodu, mstrStokAdi, CInt(Me.cmbKaynakDepo.SelectedValue), _
                                                mstrPartiKodu, mintLotNo, Me.dtpTarih.Value.Date, Me.dtpTarih.Value.Date, _
                                                mdblStokMiktar1, 0) = True Then ListeyeEkle()
            End If
        Else
            If mblnRafTakip = True Then
                If DepoRaftakiPartiliMiktarKontrol(True, False, mstrStokKodu, mstrStokAdi, CInt(Me.cmbKaynakDepo.SelectedValue), _
                                                    mstrPartiKodu, mintLotNo, mstrRaf, Me.dtpTarih.Value.Date, Me.dtpTarih.Value.Date, _
                                                    mdblStokMiktar1, 0) = True Then ListeyeEkle()
            Else

                If DepodakiMiktarKontrol(True, False, mstrStokKodu, mstrStokAdi, CInt(Me.cmbKaynakDepo.SelectedValue), _
                                        Me.dtpTarih.Value.Date, Me.dtpTarih.Value.Date, mdblStokMiktar1, _
                                        0) = True Then
                    ListeyeEkle()
                Else
                    BarkodTemizle()
                End If

            End If
        End If

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Sends the source depot, type and firm. The target depot is not sent; it is searched for in
    ''' the first returned cell as a comma list. No result or no rows counts as no right.
    ''' </summary>
    Private Function DIRHakKontrol(ByVal intKaynakDepo As Integer, ByVal intHedefDepo As Integer, ByVal strTur As String) As Boolean

        Dim strParamAdi As String
        Dim strParamDegeri() As Object
        Dim i As Integer

        strParamAdi = "@DEPO|@TUR|@FIRMA"
        ReDim strParamDegeri(2)
        strParamDegeri(0) = intKaynakDepo
        strParamDegeri(1) = strTur
        strParamDegeri(2) = pstrIniFirma


        Dim dsSonuc As DataSet = WebServisIslem(0, "sp_EB_DepoNakliyeDIRHakKontrol", strParamAdi, strParamDegeri)
        If dsSonuc Is Nothing = True Then Return False
        If dsSonuc.Tables(0).Rows.Count = 0 Then Return False

        ' Wrapping both sides in commas forces a whole-token match. With "5,12" and target 2, the
        ' search for ",2," in ",5,12," fails, while target 12 succeeds.
        i = InStr("," & dsSonuc.Tables(0).Rows(0).Item(0) & ",", "," & intHedefDepo.ToString & ",", CompareMethod.Text)

        If i = 0 Then Return False

        Return True

    End Function

    Private Sub txtMiktar_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.GotFocus
        ' Selecting all text lets the next keystroke replace the value.
        Me.txtMiktar.Select(0, Me.txtMiktar.TextLength)
        Me.inputPanel1.Enabled = True
    End Sub

    ''' <summary>
    ''' Normalises the amount, treating the comma as the decimal mark. Empty or "," becomes a
    ''' selected "1", "05" becomes "5", and a second comma is removed, so "1,2," becomes "1,2". Each
    ''' change to Text raises this event again.
    ''' </summary>
    Private Sub txtMiktar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.TextChanged

        Dim dblSayi As Double

        With Me.txtMiktar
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

            dblSayi = 0
            ' Add stays disabled unless the text parses to a number above zero. Parse errors are
            ' ignored.
            Me.btnEkle.Enabled = False
            Try
                dblSayi = Convert.ToDouble(.Text)
                If dblSayi > 0 Then
                    Me.btnEkle.Enabled = True
                End If
            Catch ex As Exception

            End Try
        End With

    End Sub

    ''' <summary>
    ''' One handler serves both the parti and shelf boxes.
    ''' </summary>
    Private Sub txtParti_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtParti.GotFocus, txtRaf.GotFocus
        Me.inputPanel1.Enabled = True
    End Sub

    Private Sub txtParti_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtParti.KeyDown
        If e.KeyCode = Keys.Enter Then StokPartiGetir()
    End Sub

    ''' <summary>
    ''' After a valid parti, a reason stored on a matching list line is restored. Shelf tracking
    ''' then moves focus to the shelf box. Otherwise, with a reason known (or no reason panel) and
    ''' automatic quantity on, the line is added at once; if not, focus goes to the reason or the
    ''' quantity box.
    ''' </summary>
    Private Sub StokPartiGetir()

        If StokPartiKontrol() = True Then

            ListedeVarsaNedenGetir()

            If (pblnRafTakibi And mblnRafTakip) = False Then

                If Me.pnlNeden.Visible = True Then
                    Me.pnlNeden.Enabled = True
                    If mstrNeden = "" Then
                        Me.cmbNeden.Focus()
                    Else
                        If mblnMiktarOtomatik = True Then
                            Button_Ekle()
                        Else
                            Me.cmbNeden.Focus()
                        End If
                    End If
                Else
                    If mblnMiktarOtomatik = True Then
                        Button_Ekle()
                    Else
                        Me.txtMiktar.Focus()
                    End If
                End If
            Else
                'Raf Foksü Vardır
                Me.txtRaf.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Both parti fields are cleared first, so a failed lookup never leaves the previous parti in
    ''' use. Tag mirrors the LOT value. A Nothing result returns False with no message and keeps the
    ''' typed text.
    ''' </summary>
    Private Function StokPartiKontrol() As Boolean

        mstrPartiKodu = ""
        mintLotNo = 0

        If Me.txtParti.Text.Trim = "" Then
            Me.txtParti.Tag = 0
            Cursor.Current = Cursors.Default
            MsgBox("Lütfen parti giriniz!", MsgBoxStyle.Exclamation, "UYARI")
            Me.txtParti.Focus()
            Return False
        End If

        Dim dsSonuc As DataSet
        Dim strParamAdi As String
        Dim strParamDegeri(1) As Object

        strParamAdi = "@STOKKODU|@PARTIKODU"
        strParamDegeri(0) = mstrStokKodu
        strParamDegeri(1) = Me.txtParti.Text.Trim


        dsSonuc = WebServisIslem(0, "sp_EB_StokPartiLotGetir", strParamAdi, strParamDegeri)

        If dsSonuc Is Nothing = False Then
            If dsSonuc.Tables(0).Rows.Count > 0 Then
                mstrPartiKodu = Me.txtParti.Text.Trim
                Me.txtParti.Tag = dsSonuc.Tables(0).Rows(0).Item("LOT")
                mintLotNo = dsSonuc.Tables(0).Rows(0).Item("LOT")
                Return True
            Else
                MsgBox(String.Format("{0} {1} kodlu stoğa ait bir parti kodu değil. Kontrol ediniz!", Me.txtParti.Text.Trim, mstrStokKodu), MsgBoxStyle.Exclamation, "UYARI")
                mstrPartiKodu = ""
                mintLotNo = 0
                Me.txtParti.Text = ""
                Me.txtParti.Tag = 0
                Me.txtParti.Focus()
                Return False
            End If
        End If

        Return False

    End Function

    ''' <summary>
    ''' Finds an existing line by the table's primary key in the order barcode, parti, lot, shelf.
    ''' Contains and Find need the key columns in that order. mstrNeden is cleared first, so new
    ''' lines start with no reason.
    ''' </summary>
    Private Sub ListedeVarsaNedenGetir()

        Dim blnVar As Boolean
        Dim drCevir As DataRow
        Dim strKeys(3) As Object

        strKeys(0) = Me.txtBarkod.Text
        strKeys(1) = mstrPartiKodu
        strKeys(2) = mintLotNo
        strKeys(3) = mstrRaf

        blnVar = mdsListe.Tables(0).Rows.Contains(strKeys)

        mstrNeden = ""

        If blnVar = True Then
            drCevir = mdsListe.Tables(0).Rows.Find(strKeys)
            mstrNeden = CStr(drCevir.Item("NEDEN"))
            If drCevir.Item("NEDEN") <> "" Then
                If Me.cmbNeden.Items.Count > 0 Then
                    Me.cmbNeden.SelectedIndex = -1
                    Me.cmbNeden.SelectedValue = drCevir.Item("NEDEN")
                End If
            End If
        End If

    End Sub

    Private Sub txtMiktar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMiktar.KeyPress
        ' RestrictTxtDecimal's result sets Handled, and True drops the keystroke.
        e.Handled = RestrictTxtDecimal(Asc(e.KeyChar))
    End Sub

    Private Sub btnYazdir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYazdir.Click
        Button_Yazdir()
    End Sub

    ''' <summary>
    ''' The print routine is chosen by mbytTip. Types other than 0, 1 and 2 print nothing.
    ''' </summary>
    Private Sub Button_Yazdir()
        Select Case mbytTip
            Case 0
                Button_Yazdir_0()
            Case 1
                Button_Yazdir_1()
            Case 2
                Button_Yazdir_2()
        End Select
    End Sub

End Class
End Namespace
