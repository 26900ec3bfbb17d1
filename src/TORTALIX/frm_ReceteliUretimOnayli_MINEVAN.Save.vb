' Looks up a scanned stock barcode, builds the list of consumed items in mdsListe, and sends the
' approved production to a web service asynchronously. BarkoddanStokGetir fills the module fields
' (stock code, units, accounting codes, previous quantities). ListeyeEkle then turns those fields
' into a list row, keyed by barcode, parti code and lot number. Button_Sakla runs the header,
' depot, lot and recipe checks before calling BeginOnayliUretim_3. UretimCallback passes the
' result string to IslemTamamlandi on the UI thread, which either locks the document and shows its
' numbers or reports the error. mblnKontrolEvrakAnaBaslik caches a passed header check across
' these calls.
Option Explicit On

Imports TORTALIX.mod_Genel

Namespace TORTALIX
Partial Public Class frm_ReceteliUretimOnayli_MINEVAN
    Inherits System.Windows.Forms.Form

    Private Sub BarkoddanStokGetir()

        mstrStokKodu = ""

        Dim ds As DataSet
        ' A Nothing result falls through to SonBarkodTemizle and clears the barcode with no
        ' message; a row count of zero shows "not found" first.
        ds = WebServisIslem(0, "sp_EB_BarkoddanStokSec", "@BARKOD", txtBarkod.Text)

        If Not (ds Is Nothing) Then
            If ds.Tables(0).Rows.Count > 0 Then
                Try
                    Dim dr As DataRow = ds.Tables(0).Rows(0)
                    mstrStokKodu = dr.Item("STOK KODU")
                    mstrStokAdi = dr.Item("STOK ADI")

                    mdsBirim.Clear()
                    ' Adds one unit row for each non-blank BIRIM1..BIRIM4 column, keeping its
                    ' position as BIRIMPNTR. For example, BIRIM1="KG", BIRIM2="" and BIRIM3="AD"
                    ' give rows (1,KG) and (3,AD), so the combo values match the stock's unit
                    ' pointers.
                    For i As Integer = 1 To 4
                        If dr.Item("BIRIM" & i.ToString).ToString.Trim <> "" Then
                            Dim row As DataRow = mdsBirim.Tables(0).NewRow
                            row.Item("BIRIMPNTR") = i
                            row.Item("BIRIM") = dr.Item("BIRIM" & i.ToString)
                            mdsBirim.Tables(0).Rows.Add(row)
                        End If
                    Next

                    mstrBirim1 = dr.Item("BIRIM1")
                    mstrBirim = dr.Item("BIRIM")
                    mintBirimPntr = dr.Item("BIRIM PNTR")
                    ' A stored pointer of 0 would match no combo row, so it falls back to the
                    ' first unit.
                    If mintBirimPntr = 0 Then mintBirimPntr = 1
                    cmbBirim.SelectedValue = mintBirimPntr

                    mstrStokMuhHesap = dr.Item("MUHHESAP")
                    mstrStokMuhArtikel = dr.Item("ARTIKEL")

                    pnlMiktar.Enabled = True

                    ' Rows.Contains and Rows.Find with an object array search the table's primary
                    ' key, so these three values must follow the order of its key columns:
                    ' barcode, parti, lot.
                    Dim objParamArray(2) As Object
                    objParamArray.SetValue(txtBarkod.Text, 0)
                    objParamArray.SetValue(mstrPartiKodu, 1)
                    objParamArray.SetValue(mintLotNo, 2)

                    Dim mblnVar As Boolean = mdsListe.Tables(0).Rows.Contains(objParamArray)

                    If mblnVar Then

                        Dim drListe As DataRow = mdsListe.Tables(0).Rows.Find(objParamArray)
                        ' These keep the quantity already listed and the saved quantity for the
                        ' same key, or 0 when the key is new.
                        mdblOncekiMiktar = drListe.Item("MIKTAR")
                        mdblKayitliMiktar = drListe.Item("KAYITLIMIKTAR")

                    Else

                        mdblOncekiMiktar = 0
                        mdblKayitliMiktar = 0

                    End If

                    Try
                        ' In edit mode the exit depot already chosen is kept. Otherwise the first
                        ' depot is chosen, and any error from setting the index (for example, on
                        ' an empty combo) is ignored.
                        If mblnDuzelt = False Then cmbCikisDepo.SelectedIndex = 0 Else GoTo PasSec

                    Catch ex As Exception

                    End Try


PasSec:

                    txtMiktar.Focus()

                    mblnStokPartiLotTakip = False

                    ' Detail tracking value 2 means the stock needs parti/lot input, so focus
                    ' moves to txtParti; this replaces the txtMiktar focus set above.
                    If dr.Item("DETAY TAKIP") = 2 Then mblnStokPartiLotTakip = True

                    If mblnStokPartiLotTakip Then
                        pnlPartiLot.Enabled = True
                        txtParti.Focus()
                    Else
                        pnlPartiLot.Enabled = False
                        cmbCikisDepo.Focus()
                    End If
                    txtBarkod.Enabled = False

                    dr = Nothing
                Catch ex As Exception
                    MsgBox("Hata! Blok:BarkoddanStokGetir" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
                    GoTo SonBarkodTemizle
                End Try
                ' A successful lookup leaves here, so the barcode is only cleared on error or when
                ' no stock is found.
                Exit Sub
            Else
                MsgBox("Stok bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
                GoTo SonBarkodTemizle
            End If

        End If

SonBarkodTemizle:

        BarkodTemizle()

    End Sub

    Private Function TuketilenPartiLotKontrol()
        Dim blnSonuc As Boolean = True
        ' Checks each list row in turn and stops at the first failure, so at most one warning is
        ' shown. An empty list returns True.
        For i As Integer = 0 To mdsListe.Tables(0).Rows.Count - 1
            Dim dr As DataRow
            dr = mdsListe.Tables(0).Rows(i)
            Dim ds As DataSet
            ds = WebServisIslem(0, "sp_EB_StokPartiKontrol", "@STOKKODU|@PARTIKODU", dr.Item("STOK KODU"), dr.Item("PARTI KODU"))

            If Not (ds Is Nothing) Then
                If ds.Tables(0).Rows.Count > 0 Then
                    If ds.Tables(0).Rows(0).Item("DETAYTAKIP") = 2 Then
                        ' For a lot-tracked stock, an empty PARTI back from the procedure means
                        ' the row's parti code is missing or unknown; the message depends on which
                        ' case applies.
                        If ds.Tables(0).Rows(0).Item("PARTI") = "" Then
                            blnSonuc = False
                            If dr.Item("PARTI KODU") = "" Then
                                MsgBox(String.Format("{0} için lot giriniz!", dr.Item("STOK KODU")), MsgBoxStyle.Exclamation, "UYARI")
                            Else
                                MsgBox(String.Format("{0} {1} için doğru veya tanımlı bir lot değil! Kontrol ediniz.", dr.Item("PARTI KODU"), dr.Item("STOK KODU")), MsgBoxStyle.Exclamation, "UYARI")
                            End If
                            Exit For
                        End If
                    End If
                Else
                    MsgBox(String.Format("{0} kayıt bulunamadı!", dr.Item("STOK KODU")), MsgBoxStyle.Exclamation, "UYARI")
                    blnSonuc = False
                    Exit For
                End If
            Else
                ' A Nothing dataset fails the check without a message.
                blnSonuc = False
                Exit For
            End If

            dr = Nothing
        Next

        TuketilenPartiLotKontrol = blnSonuc
    End Function

    Private Sub btnSakla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSakla.Click

        Button_Sakla()

    End Sub

    Private Sub Button_Sakla()

        GenelParametreler()

        ' Documents dated before the general-parameter limit are refused before any other check
        ' runs.
        If dtpTarih.Value.Date < pdGnParTarihLimit Then
            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", MsgBoxStyle.Exclamation, "UYARI")
            Exit Sub
        End If

        ' The result is stored so that later calls to KontrolEvrakAnaBaslik return at once without
        ' validating again.
        mblnKontrolEvrakAnaBaslik = KontrolEvrakAnaBaslik()
        If mblnKontrolEvrakAnaBaslik = False Then Exit Sub

        ' The depot list is treated as comma-separated. The leading comma lets the first code
        ' match, so ",3,7," contains ",7,". The last code only matches if the stored list ends
        ' with a comma.
        If ("," & pstrGnParUrtSureTkpDepo).IndexOf("," & cmbSevkDepo.SelectedValue.ToString & ",") <> -1 Then
            If mdsUretimBilgi.Tables(0).Rows.Count = 0 Then
                MsgBox("Zaman, makine, personel bilgilerini giriniz! ", MsgBoxStyle.Exclamation, "UYARI")
                Exit Sub
            End If
        End If

        If Not TuketilenPartiLotKontrol() Then Exit Sub

        If mblnKontrolEvrakAnaBaslik = False Then Exit Sub

        If mdsListe Is Nothing Then Exit Sub

        If MsgBox("Üretim onaya gönderilsin mi?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "ÜRETİM") = MsgBoxResult.Yes Then

            frmStatusMessage.Show("Üretim işlemleri yapılıyor.Lütfen bekleyiniz...")

            ' These datasets are cleared before IsEmriHazirlik and the web call, so that rows from
            ' an earlier attempt are not sent.
            mdsIsEmri.Clear()
            mdsStokHar.Clear()
            mdsPlanlama.Clear()

            ' Reached when KontrolEvrakAnaBaslik loaded the recipe but it produced no rows; saving
            ' stops without a message.
            If mdsListe.Tables(0).Rows.Count = 0 Then
                frmStatusMessage.Hide()
                Exit Sub
            End If

            If Not IsEmriHazirlik() Then
                frmStatusMessage.Hide()
                Exit Sub
            End If


            Cursor.Current = Cursors.WaitCursor

            Dim AC As AsyncCallback
            AC = New AsyncCallback(AddressOf UretimCallback)

            ' The service instance is passed as the async state, so UretimCallback can call
            ' EndOnayliUretim_3 on the same object. The method returns at once, and the result
            ' arrives through UretimCallback.
            Dim AR As IAsyncResult = FenbedorWebService.BeginOnayliUretim_3(mdsListe, mdsPlanlama, mdsIsEmri, pintFirmaNo, pstrYil, pintUserNo, cmbRecete.SelectedIndex, pstrIsEmriKodu,
                                                                         txtUrunBarkod.Text, mstrUrunKodu, mstrUrunAdi, txtUrunParti.Text.Trim, CDbl(txtUrunMiktar.Text.Trim()), CInt(cmbSevkDepo.SelectedValue), dtpTarih.Value.Date,
                                                                         pstrUrunKodu, pstrUrunAdi, pdblUrunMiktar, pintSevkDepo, pdtTarih, mdsUretimBilgi, AC, FenbedorWebService)


            Cursor.Current = Cursors.WaitCursor

        End If

    End Sub

    Private Sub UretimCallback(ByVal ar As IAsyncResult)
        ' "*" is treated as a failure, so a web error in either step below reaches IslemTamamlandi
        ' as an error result, with the message of a failed End call after the "*".
        Dim Sonuc As String = "*"
        Dim asyncService As New EWS.Service

        Try
            asyncService = DirectCast(ar.AsyncState, EWS.Service)
        Catch webEx As Net.WebException
            frmStatusMessage.Hide()
            MsgBox(webEx.Message, MsgBoxStyle.Exclamation, "UYARI")
            GoTo DevamEt
        End Try

        Try
            Sonuc = asyncService.EndOnayliUretim_3(ar)
        Catch ex As Exception
            Sonuc = "*" & ex.Message
        End Try

DevamEt:

        ' The callback can run off the UI thread, and IslemTamamlandi changes controls, so the
        ' call is marshalled with Invoke when needed.
        If Me.InvokeRequired Then
            Dim myDelegate As New MyDelegate(AddressOf IslemTamamlandi)
            Me.Invoke(myDelegate, New Object() {Sonuc})
        Else
            IslemTamamlandi(Sonuc)
        End If

    End Sub

    Private Sub IslemTamamlandi(ByVal strSonuc As String)

        ' On success, the first "|"-separated field of the result is the work order code, which
        ' becomes pstrIsEmriKodu.
        If strSonuc.StartsWith("*") = False Then

            mblnKaydedildi = True

            ' The document series is made from the two-digit day and month. For example, 5 March
            ' gives "0503".
            lblTxtEvrakSeri.Text = Format(dtpTarih.Value.Day, "0#") & Format(dtpTarih.Value.Month, "0#")
            lblTxtIsEmri.Text = strSonuc.Split("|").GetValue(0)
            pstrIsEmriKodu = lblTxtIsEmri.Text

            ' After a successful send, row editing and the recipe button are locked, and printing
            ' and the document number panel are enabled.
            TabControl1.SelectedIndex = 0
            btnDuzelt.Enabled = False
            btnSatirSil.Enabled = False
            pnlPartiLot.Visible = False
            btnYazdir.Enabled = True
            pnlEvrakNo.Visible = True
            btnRecete.Enabled = False

            Cursor.Current = Cursors.Default

            MsgBox("Üretim onaya gönderildi!", MsgBoxStyle.Information, "BİLGİ")
            lblDurum.Text = "Üretim onaya gönderildi."

            FireStokGetir()
            FireKayitGetir()

            pnlFire.Enabled = True

            ' Errors from recording the document movement are ignored, including a non-numeric
            ' document number failing CInt, so the product entry still refreshes.
            Try
                EvrakHareketleri(5, 0, lblTxtIsEmri.Text, CStr(CInt(lblTxtEvrakNo.Text)), lblTxtEvrakSeri.Text, "")
            Catch ex As Exception
            End Try
            UrunGirisGetir()

            frmStatusMessage.Hide()

        Else

            pnlFire.Enabled = False
            frmStatusMessage.Hide()

            Cursor.Current = Cursors.Default

            ' An error of the form "message|index" shows the message and selects that grid row.
            ' For example, "*Stok yetersiz|2" shows "*Stok yetersiz", asterisk included, and
            ' selects row 2.
            If strSonuc.IndexOf("|") > -1 Then
                MsgBox(strSonuc.Split("|").GetValue(0), MsgBoxStyle.Exclamation, "UYARI")
                Dim Indis As Integer = CInt(strSonuc.Split("|").GetValue(1))

                If grdListe.CurrentRowIndex > -1 Then grdListe.UnSelect(grdListe.CurrentRowIndex)
                grdListe.Select(Indis)
                grdListe.CurrentRowIndex = Indis
            Else
                MsgBox(strSonuc, MsgBoxStyle.Exclamation, "UYARI")
            End If

        End If

    End Sub

    Private Sub ListeyeEkle()

        Try
            ' Relies on BarkoddanStokGetir having set mstrStokKodu; without a looked-up stock,
            ' nothing is added.
            If mstrStokKodu = "" Then Exit Sub

            Dim objParamArray(2) As Object
            objParamArray.SetValue(txtBarkod.Text, 0)

            ' In edit mode the row is found by the parti and lot it was saved with, because the
            ' user may have changed them in txtParti.
            If mblnDuzelt Then
                objParamArray.SetValue(mstrKayitliPartiKodu, 1)
                objParamArray.SetValue(mintKayitliLotNo, 2)
            Else
                objParamArray.SetValue(mstrPartiKodu, 1)
                objParamArray.SetValue(mintLotNo, 2)
            End If

            Dim mblnVar As Boolean = mdsListe.Tables(0).Rows.Contains(objParamArray)

            If mblnVar Then
                Dim drListe As DataRow = mdsListe.Tables(0).Rows.Find(objParamArray)
                ' Editing replaces the quantity, depot, parti and lot, taking the lot from
                ' txtParti.Tag. A repeat scan instead adds to the quantity, so 2 then 3 gives 5.
                If mblnDuzelt Then
                    drListe.Item("MIKTAR") = mdblStokMiktar1
                    drListe.Item("CIKIS DEPO") = cmbCikisDepo.SelectedValue
                    drListe.Item("PARTI KODU") = txtParti.Text
                    drListe.Item("LOT NO") = CInt(txtParti.Tag)
                Else
                    drListe.Item("MIKTAR") += mdblStokMiktar1
                End If
            Else
                'Aynı stoktan farklı lot olabildiği için
                If txtUrunKodu.Text.Trim.StartsWith("R-GVL-001") = False And txtUrunKodu.Text.Trim.StartsWith("1HA.") = False And txtUrunKodu.Text.Trim.StartsWith("S-") = False Then
                    If mstrStokKodu.StartsWith("1HA.") Then
                        Dim objParamarray1(2) As Object
                        For i As Integer = 0 To mdsListe.Tables(0).Rows.Count - 1
                            Dim drListe As DataRow = mdsListe.Tables(0).Rows(i)
                            If drListe.Item("BARKOD") = txtBarkod.Text.Trim Then
                                MsgBox(String.Format("{0} kodlu stoğun farklı lotundan daha önce listeye eklenmiş. Lütfen kontrol ediniz.", mstrStokKodu), MsgBoxStyle.Exclamation, "UYARI")
                                BarkodTemizle()
                                Exit Sub
                            End If

                            drListe = Nothing
                        Next
                    End If
                End If

                Dim drListe1 As DataRow = mdsListe.Tables(0).NewRow
                With drListe1
                    .Item("BARKOD") = txtBarkod.Text
                    .Item("STOK KODU") = mstrStokKodu
                    .Item("STOK ADI") = mstrStokAdi
                    .Item("PARTI KODU") = mstrPartiKodu
                    .Item("LOT NO") = mintLotNo
                    .Item("BIRIM") = mstrBirim1
                    .Item("MIKTAR") = mdblStokMiktar1
                    .Item("CIKIS DEPO") = cmbCikisDepo.SelectedValue
                    .Item("CIKIS DEPO ADI") = cmbCikisDepo.GetItemText(cmbCikisDepo.SelectedItem)
                    .Item("MUHHESAP") = mstrStokMuhHesap
                    .Item("ARTIKEL") = mstrStokMuhArtikel
                End With
                mdsListe.Tables(0).Rows.Add(drListe1)
            End If

            ' Commits the changes so the list rows carry no pending row state.
            mdsListe.AcceptChanges()

            ' The total is recalculated from every row after each add or edit.
            lblToplam.Text = ToplamMiktar()

        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:ListeyeEkle" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try

SonBarkodTemizle:

        ' Runs after a successful add and after a caught error, so the barcode field is ready for
        ' the next scan.
        BarkodTemizle()

    End Sub

    Private Function ToplamMiktar() As String

        Dim dblToplamMiktar As Double = 0

        Try
            For i As Integer = 0 To mdsListe.Tables(0).Rows.Count - 1
                dblToplamMiktar += mdsListe.Tables(0).Rows(i).Item("MIKTAR")
            Next
            ' Formats with five decimals under the current culture. For example, 2,5 and 1,25 give
            ' "3,75000" with a comma decimal separator. If a row quantity cannot be added, the
            ' fallback "0,000" is returned.
            ToplamMiktar = FormatNumber(dblToplamMiktar, 5, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
        Catch ex As Exception
            ToplamMiktar = "0,000"
        End Try

    End Function

    Private Function KontrolEvrakAnaBaslik() As Boolean

        ' Once a check has passed and been stored in mblnKontrolEvrakAnaBaslik, the header is not
        ' validated again.
        If mblnKontrolEvrakAnaBaslik = True Then Return True

        Cursor.Current = Cursors.WaitCursor

        ' Dates in a year before the working year pstrYil are refused.
        If Me.dtpTarih.Value.Year < CInt(pstrYil) Then
            Cursor.Current = Cursors.Default
            MsgBox("Geçmiş yıla veri girilemez.", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 0
            dtpTarih.Focus()
            Return False
        End If

        If Me.cmbSevkDepo.SelectedIndex = -1 Then
            Cursor.Current = Cursors.Default
            MsgBox("Depo seçiniz.", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 0
            cmbSevkDepo.Focus()
            Return False
        End If

        If txtUrunKodu.Text = "" Then
            Cursor.Current = Cursors.Default
            MsgBox("Ürün giriniz.", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 0
            UrunBulundu(False)
            Return False
        End If

        If txtUrunMiktar.Text = "" Then
            Cursor.Current = Cursors.Default
            MsgBox("Ürün miktarını giriniz.", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 0
            txtUrunMiktar.Focus()
            Return False
        Else
            Try
                mdblUrunMiktar = Convert.ToDouble(txtUrunMiktar.Text)
                ' The typed quantity is converted through the product's unit pointer, and a
                ' converted result of 0 is rejected. Text that cannot be parsed is caught and
                ' reported as an invalid quantity.
                mdblUrunMiktar = MiktarHesapla(mstrUrunKodu, mintUrunBirimPntr, mdblUrunMiktar)
                If mdblUrunMiktar = 0 Then
                    Cursor.Current = Cursors.Default
                    MsgBox("Ürün miktarı sıfır olamaz.", MsgBoxStyle.Exclamation, "UYARI")
                    TabControl1.SelectedIndex = 0
                    txtUrunMiktar.Focus()
                    Return False
                End If
            Catch ex As Exception
                Cursor.Current = Cursors.Default
                MsgBox("Ürün miktarı hatalı.", MsgBoxStyle.Exclamation, "UYARI")
                TabControl1.SelectedIndex = 0
                txtUrunMiktar.Focus()
                Return False
            End Try
        End If

        ' A parti code is required only for products whose code does not start with "3".
        If Not txtUrunKodu.Text.StartsWith("3") Then
            If txtUrunParti.Text = "" Then
                Cursor.Current = Cursors.Default
                MsgBox("Parti kodu giriniz!", MsgBoxStyle.Exclamation, "UYARI")
                TabControl1.SelectedIndex = 0
                txtUrunParti.Focus()
                Return False
            End If
        End If

        ' An empty list loads the recipe when there is no work order yet, and still returns True.
        ' When a work order code exists, an empty list fails.
        If mdsListe.Tables(0).Rows.Count = 0 Then
            If pstrIsEmriKodu = "" Then
                ReceteyiGetir()
            Else
                MsgBox("Reçete boş!", MsgBoxStyle.Exclamation, "UYARI")
                TabControl1.SelectedIndex = 0
                Return False
            End If

        End If

        Cursor.Current = Cursors.Default

        Return True

    End Function

#Region "TextBoxlar"

    ''' <summary>
    ''' Shared by both quantity boxes: all existing text is selected so typing replaces it, and the
    ''' input panel is enabled.
    ''' </summary>
    Private Sub txtMiktar_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUrunMiktar.GotFocus, txtMiktar.GotFocus

        Dim txt As TextBox
        txt = sender
        txt.Select(0, txt.TextLength)

        inputPanel1.Enabled = True

    End Sub

    Private Sub txtMiktar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtUrunMiktar.KeyPress, txtMiktar.KeyPress
        ' Setting Handled to the helper's result discards keys that RestrictTxtDecimal rejects.
        e.Handled = RestrictTxtDecimal(Asc(e.KeyChar))
    End Sub

    Private Sub txtMiktar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMiktar.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Button_Ekle()
            Case Keys.Escape
                ' Escape toggles the on-screen input panel.
                inputPanel1.Enabled = Not inputPanel1.Enabled
        End Select
    End Sub

    Private Sub txtUrunMiktar_KeydDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUrunMiktar.KeyDown

        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter validates the header and, if it passes, moves to the second tab for
                ' barcode entry.
                mblnKontrolEvrakAnaBaslik = KontrolEvrakAnaBaslik()
                If mblnKontrolEvrakAnaBaslik = True Then
                    TabControl1.SelectedIndex = 1
                    txtBarkod.Focus()

                End If

            Case Keys.Escape
                inputPanel1.Enabled = Not inputPanel1.Enabled
        End Select

    End Sub


    Private Sub txtMiktar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.TextChanged
        With txtMiktar
            ' An empty box or a lone comma becomes "1" with the digit selected, so the next key
            ' replaces it. Each rewrite raises TextChanged again, but the new values pass all
            ' three checks, so this stops.
            If .TextLength = 0 Or .Text = "," Then
                .Text = 1
                .Select(0, 1)
            End If

            ' Drops a leading zero from two-digit whole numbers, so "05" becomes "5" with the
            ' caret after it.
            If .Text.IndexOf(",") < 0 And .TextLength = 2 And .Text.StartsWith("0") Then
                .Text = .Text.Substring(1)
                .Select(1, 0)
            End If

            ' A second comma is removed by cutting the last character, so "1,2," becomes "1,2".
            If .Text.IndexOf(",") <> .Text.LastIndexOf(",") Then
                .Text = .Text.Substring(0, Len(.Text) - 1)
                .Select(.TextLength, 0)
            End If
        End With
    End Sub

#End Region

    Private Sub btnEkle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEkle.Click

        ' Uses the same add path as pressing Enter in txtMiktar.
        Button_Ekle()

    End Sub


End Class
End Namespace
