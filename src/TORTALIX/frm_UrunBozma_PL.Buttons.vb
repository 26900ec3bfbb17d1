' Handles the buttons of a form that breaks one product down into stock lines kept in mdsListe,
' saves them as a document, and reloads, cancels or prints that document. The document series and
' number live in lblTxtEvrakSeri and lblTxtEvrakNo, and save, cancel and print all read them from
' there. EvrakGetir fills them from a loaded document, and Button_Sakla fills them from
' UrunBozma's result. Saving and cancelling both refuse dates before pdGnParTarihLimit. Cancelling
' also checks depot stock for each list row before the reversal call is made. Line edits go
' through Button_Duzelt, Button_SatirSil and Button_Ekle, and each path ends in BarkodTemizle.
Namespace TORTALIX
Partial Public Class frm_UrunBozma_PL
    Inherits System.Windows.Forms.Form


   ''' <summary>
   ''' Loads the document keyed by pstrEvrakSeri and pintEvrakNo. Row 0 of the result is the header
   ''' and fills the product panel: date, depot, barcode, quantity and lot. Only the rows after it
   ''' become list lines. A Nothing result clears the form with no message, and an empty result
   ''' shows a warning.
   ''' </summary>
   Private Sub EvrakGetir()
        Cursor.Current = Cursors.WaitCursor
      Dim dsEvrak As System.Data.DataSet
      Dim strParamName As String
      Dim objParamValue() As Object

      strParamName = ""
      ' ReDim (1) gives indexes 0 and 1, one slot for each name in "@EVRAKSERI|@EVRAKNO", matched
      ' by position.
      ReDim objParamValue(1)
      strParamName = strParamName & "@EVRAKSERI|@EVRAKNO"
      objParamValue(0) = pstrEvrakSeri
      objParamValue(1) = pintEvrakNo
      dsEvrak = WebServisIslem(0, "sp_EB_UrunBozmaVirmanSec_1", strParamName, objParamValue)

      If Not dsEvrak Is Nothing Then
         If dsEvrak.Tables(0).Rows.Count > 0 Then
            Dim dRow As System.Data.DataRow
            dRow = dsEvrak.Tables(0).Rows(0)
            dtpTarih.Value = dRow.Item("TARIH")
            mdTarih = dtpTarih.Value
            cmbDepo.SelectedValue = dRow.Item("DEPO")
            txtUrunBarkod.Text = CStr(dRow.Item("BARKOD"))
            ' The quantity, lot and unit are written after this lookup, so they overwrite anything
            ' it puts in those controls.
            UrunGetir(False, txtUrunBarkod.Text.Trim())
            txtUrunMiktar.Text = CStr(dRow.Item("MIKTAR"))
            txtUrunParti.Text = CStr(dRow.Item("PARTI KODU"))
            ' A blank or all-space PARTI KODU means no lot tracking, and the lot number rides in
            ' the Tag.
            mblnUrunPartiLotTakip = (dRow.Item("PARTI KODU").ToString.Trim <> "")
            txtUrunParti.Tag = dRow.Item("LOT NO")
            mdblUrunMiktar = CDbl(dRow.Item("MIKTAR"))
            cmbBirimUrun.SelectedIndex = 0
            lblTxtEvrakNo.Text = CStr(dRow.Item("EVRAK NO"))
            lblTxtEvrakSeri.Text = dRow.Item("EVRAK SERI")
            pnlEvrakNo.Visible = True
            btnSakla.Enabled = True
            btnYazdir.Enabled = True

            If dsEvrak.Tables(0).Rows.Count > 0 Then
               dsEvrak.Tables(0).TableName = "STOKHAR"
               ' Dropping the header row keeps it out of the list. Merge pairs tables by name, so
               ' the STOKHAR rename decides which mdsListe table receives the remaining rows.
               dsEvrak.Tables(0).Rows.RemoveAt(0)
               mdsListe.Merge(dsEvrak)
            End If
            dRow = Nothing
            ' "26" plus the number formatted to ten digits; for example, 123 gives "26" &
            ' "0000000123" = "260000000123" before EanWithCheckSum.
            lbltxtEvrakBarkod.Text = EanWithCheckSum("26" & Format(CInt(lblTxtEvrakNo.Text), "000000000#"))
            ' The same call follows save, cancel and print, with second arguments 0, 1, 6 and 7
            ' instead of 2.
            EvrakHareketleri(6, 2, lbltxtEvrakBarkod.Text, CInt(lblTxtEvrakNo.Text), lblTxtEvrakSeri.Text, "")
            TabControl1.SelectedIndex = 1
            ' The product and entry panels are locked, so a loaded document's lines cannot be
            ' edited here; cancel and print stay available.
            pnlUrun.Enabled = False
            btnIptal.Enabled = True
            pnlPartiLot.Visible = False
            pnlBarkod.Visible = False
            pnlMiktar.Visible = False
            btnRecete.Enabled = False
         Else
            MsgBox(String.Format("{0}-{1} no'lu evrak bulunamadı!", pstrEvrakSeri, pintEvrakNo), MsgBoxStyle.Exclamation, "UYARI")
         End If
      Else
        Temizle()
      End If
      Cursor.Current = Cursors.Default
   End Sub

    Private Sub btnUrunBarSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUrunBarSil.Click
        UrunBulundu(True, False)
    End Sub

   ''' <summary>
   ''' blnBulundu chooses between keeping the found product (enable the clear button) and wiping
   ''' every product field with the quantity reset to "1". blnFocus only decides whether focus
   ''' moves.
   ''' </summary>
   Private Sub UrunBulundu(ByVal blnFocus As Boolean, ByVal blnBulundu As Boolean)
      If blnBulundu = True Then
         If blnFocus = True Then
            txtUrunMiktar.Focus()
         End If
         btnUrunBarSil.Enabled = True
      Else
         mstrUrunAdi = ""
         mstrUrunKodu = ""
         mstrUrunMuhKod = ""
         mdblUrunMiktar = 0
         txtUrunBarkod.Text = ""
         txtUrunKodu.Text = ""
         txtUrunAdi.Text = ""
         cmbBirimUrun.SelectedIndex = -1
         txtUrunMiktar.Text = "1"
         If blnFocus = True Then
            txtUrunBarkod.Focus()
         End If
         btnUrunBarSil.Enabled = False
      End If
   End Sub

    Private Sub btnIptal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIptal.Click
        Button_Iptal()
    End Sub

   ''' <summary>
   ''' Compares only the date part against the limit. After confirmation it checks every list row's
   ''' depot stock first; the first failing row ends the sub, so sp_EB_VirmanGeriAl is never called
   ''' and nothing is reversed.
   ''' </summary>
   Private Sub Button_Iptal()
      GenelParametreler()
      If dtpTarih.Value.Date < pdGnParTarihLimit Then
         MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", MsgBoxStyle.Exclamation, "UYARI")
      Else
         If MsgBox(String.Format("{0}-{1} no'lu fişi iptal etmek istiyor musunuz?", lblTxtEvrakSeri.Text, lblTxtEvrakNo.Text), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "İPTAL") = MsgBoxResult.Yes Then
            Cursor.Current = Cursors.WaitCursor
            Dim dsGeri As System.Data.DataSet
            Dim i As Integer
            Dim drSatir As System.Data.DataRow
            Dim strParamName As String
            Dim objParamValue() As Object
            Dim blnDurum As Boolean

            For i = 0 To mdsListe.Tables(0).Rows.Count - 1
               drSatir = mdsListe.Tables(0).Rows(i)
               blnDurum = False
               ' Same lot rule as EvrakGetir: a non-blank trimmed PARTI KODU sends the row through
               ' the lot-aware check with its lot code and number.
               If drSatir.Item("PARTI KODU").ToString.Trim <> "" Then
                  blnDurum = DepodakiPartiliMiktarKontrol(True, False, CStr(drSatir.Item("STOK KODU")), CStr(drSatir.Item("STOK ADI")), CInt(drSatir.Item("DEPO")), CStr(drSatir.Item("PARTI KODU")), CInt(drSatir.Item("LOT NO")), dtpTarih.Value, dtpTarih.Value, CDbl(drSatir.Item("MIKTAR")), 0)
               Else
                  blnDurum = DepodakiMiktarKontrol(True, False, CStr(drSatir.Item("STOK KODU")), CStr(drSatir.Item("STOK ADI")), CInt(drSatir.Item("DEPO")), dtpTarih.Value, dtpTarih.Value, CDbl(drSatir.Item("MIKTAR")), 0)
               End If

               If blnDurum = False Then Exit Sub

               drSatir = Nothing
            Next

            strParamName = ""
            ReDim objParamValue(1)
            strParamName = strParamName & "@EVRAKSERI|@EVRAKNO"
            objParamValue(0) = lblTxtEvrakSeri.Text
            objParamValue(1) = lblTxtEvrakNo.Text
            dsGeri = WebServisIslem(1, "sp_EB_VirmanGeriAl", strParamName, objParamValue)

            If Not dsGeri Is Nothing Then
                ' The reversal counts as done only when the first cell of the first returned row
                ' is 0. If the result is Nothing, no message appears at all.
                If dsGeri.Tables(0).Rows(0).Item(0) = 0 Then
                    EvrakHareketleri(6, 1, lbltxtEvrakBarkod.Text, CInt(lblTxtEvrakNo.Text), lblTxtEvrakSeri.Text, "")
                    Cursor.Current = Cursors.Default
                    MsgBox(String.Format("{0}-{1} no'lu fiş iptal edildi.", lblTxtEvrakSeri.Text, lblTxtEvrakNo.Text), MsgBoxStyle.Information, "İPTAL")
                    Temizle()
                    ' Clearing these means the cancelled document's key is no longer held by the
                    ' form.
                    pstrEvrakSeri = ""
                    pintEvrakNo = 0
               Else
                  Cursor.Current = Cursors.Default
                  MsgBox("Oluşan hata nedeniyle üretim iptal edilemedi!", MsgBoxStyle.Exclamation, "İPTAL")
               End If
            End If
         End If
      End If
   End Sub
    Private Sub btnYeni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYeni.Click
        Button_Yeni()
    End Sub

   Private Sub Button_Yeni()
        Temizle()
   End Sub


   Private Sub btnDuzelt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDuzelt.Click
        Button_Duzelt()
    End Sub

   ''' <summary>
   ''' Copies the current grid row into the entry boxes and switches btnEkle to "Gncll" with
   ''' mblnDuzelt set. The columns used are 1 barcode, 5 quantity, 6 lot code and 7 lot number. Any
   ''' exception falls back to BarkodTemizle, which also undoes both flags.
   ''' </summary>
   Private Sub Button_Duzelt()
      Try
         Cursor.Current = Cursors.WaitCursor

         mblnDuzelt = True
         Dim iSatir As Integer

         iSatir = grdListe.CurrentRowIndex
         txtBarkod.Text = CStr(grdListe.Item(iSatir, 1))
         ' Runs before quantity and lot are copied, so the grid values win over anything the
         ' lookup writes there.
         BarkoddanStokGetir()
         txtMiktar.Text = CStr(grdListe.Item(iSatir, 5))
         txtParti.Text = CStr(grdListe.Item(iSatir, 6))
         txtParti.Tag = grdListe.Item(iSatir, 7)
         pnlMiktar.Visible = True
         btnEkle.Text = "Gncll"
         txtMiktar.Focus()
      Catch ex As Exception
         BarkodTemizle()
      End Try
      Cursor.Current = Cursors.Default
   End Sub

   Private Sub btnSatirSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSatirSil.Click
      Button_SatirSil()
   End Sub

   ''' <summary>
   ''' Removes the current grid line only if the lot-aware stock check passes, even for lines with a
   ''' blank lot code. Grid column 0 goes in the argument position where Button_Iptal passes DEPO.
   ''' BarkodTemizle runs whether the line was deleted, refused or failed.
   ''' </summary>
   Private Sub Button_SatirSil()
      Cursor.Current = Cursors.Default
      Try
         Cursor.Current = Cursors.WaitCursor
         Dim iSatir As Integer
         Dim iStokAlimSerNo As Integer
         Dim sStokAlimEvrSeri As String
         Dim sStokKodu As String
         Dim sStokAdi As String
         Dim dblMiktar As Double
         Dim blnStokVar As Boolean

         iSatir = grdListe.CurrentRowIndex
         iStokAlimSerNo = CInt(grdListe.Item(iSatir, 0))
         sStokAlimEvrSeri = CStr(grdListe.Item(iSatir, 1))
         sStokKodu = CStr(grdListe.Item(iSatir, 2))
         sStokAdi = CStr(grdListe.Item(iSatir, 3))
         dblMiktar = CDbl(grdListe.Item(iSatir, 5))
         mstrPartiKodu = CStr(grdListe.Item(iSatir, 6))
         mintLotNo = CInt(grdListe.Item(iSatir, 7))

         blnStokVar = False

         If DepodakiPartiliMiktarKontrol(True, False, sStokKodu, sStokAdi, iStokAlimSerNo, mstrPartiKodu, mintLotNo, dtpTarih.Value, dtpTarih.Value, dblMiktar, 0) = True Then
            ' The key has three values: column 1, lot code and lot number.
            Dim primaryKeyValues(2) As Object
            primaryKeyValues(0) = sStokAlimEvrSeri
            primaryKeyValues(1) = mstrPartiKodu
            primaryKeyValues(2) = mintLotNo

            ' Find needs the list table's primary key to be column 1, lot code and lot number, in
            ' that order. If no row matches, Delete throws, the Catch shows the error, and the
            ' line stays.
            mdsListe.Tables(0).Rows.Find(primaryKeyValues).Delete()
            ' AcceptChanges removes the Deleted row from Rows, so the row count BarkodTemizle uses
            ' to enable saving drops at once.
            mdsListe.AcceptChanges()

            MsgBox(sStokKodu & " silindi!", MsgBoxStyle.Information, "BİLGİ")
         End If

      Catch ex As Exception
         Cursor.Current = Cursors.Default
         MsgBox("Hata! Blok:Button_SatirSil " & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
      End Try
      BarkodTemizle()
      Cursor.Current = Cursors.Default
   End Sub

    Private Sub btnSakla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSakla.Click
        Button_Sakla()
    End Sub

   ''' <summary>
   ''' Gates run in this order: date limit, KontrolEvrakAnaBaslik, a non-Nothing mdsListe, then
   ''' confirmation. An empty list passes the confirmation but saves nothing.
   ''' </summary>
   Private Sub Button_Sakla()
        GenelParametreler()
        If dtpTarih.Value.Date < pdGnParTarihLimit Then
            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", MsgBoxStyle.Exclamation, "UYARI")
         Exit Sub
        End If

        mblnKontrolEvrakAnaBaslik = KontrolEvrakAnaBaslik(True)
        If mblnKontrolEvrakAnaBaslik = False Then Exit Sub
        If mdsListe Is Nothing Then Exit Sub

        If MsgBox("Kaydedilsin mi?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "ÜRÜN BOZMA") = MsgBoxResult.Yes Then
           ' Both sets are emptied before StokHarHazirlik, so nothing left from an earlier save
           ' goes to UrunBozma again.
           mdsMuhFis.Clear()
           mdsStokHar.Clear()
            If mdsListe.Tables(0).Rows.Count <> 0 Then
                Dim sonuc As String
                Dim strMailKonu As String
                Dim strMailIcerik As String
                Cursor.Current = Cursors.WaitCursor
                frmStatusMessage.Show("Ürün bozma işlemleri yapılıyor.Lütfen bekleyiniz...")

                If StokHarHazirlik() = True Then
                   ' An empty number label sends 0; a reloaded document sends its own number.
                   If lblTxtEvrakNo.Text = "" Then
                     sonuc = UrunBozma(lblTxtEvrakSeri.Text, 0, mdsStokHar, mdsMuhFis)
                  Else
                     sonuc = UrunBozma(lblTxtEvrakSeri.Text, CInt(lblTxtEvrakNo.Text), mdsStokHar, mdsMuhFis)
                  End If

                    ' Any result not starting with "Hata" is taken as the saved document number.
                    ' For example, "1542" becomes the number label under series "VRM" and feeds
                    ' the barcode below.
                    If Not sonuc.StartsWith("Hata") Then
                        mblnKaydedildi = True
                        lblTxtEvrakSeri.Text = "VRM"
                        lblTxtEvrakNo.Text = sonuc
                        TabControl1.SelectedIndex = 0
                        btnDuzelt.Enabled = False
                        btnSatirSil.Enabled = False
                        pnlPartiLot.Visible = False
                        btnYazdir.Enabled = True
                        pnlEvrakNo.Visible = True
                     btnIptal.Enabled = True
                        lbltxtEvrakBarkod.Text = EanWithCheckSum("26" & Format(CInt(lblTxtEvrakNo.Text), "000000000#"))
                        EvrakHareketleri(6, 0, lbltxtEvrakBarkod.Text, CInt(lblTxtEvrakNo.Text), lblTxtEvrakSeri.Text, "")
                        frmStatusMessage.Show("İşlem tamamlandı.")
                        strMailKonu = "Virman Fişi : " & lblTxtEvrakSeri.Text & " - " & lblTxtEvrakNo.Text & " / " & txtUrunKodu.Text & " - " & txtUrunMiktar.Text & " " & cmbBirimUrun.Text
                        strMailIcerik = txtUrunKodu.Text & " kodlu üründen " & txtUrunMiktar.Text & " " & cmbBirimUrun.Text & " bozulmuştur. "


                        strMailIcerik = strMailIcerik & "<BR><BR>Not:Otomatik maildir.Lütfen cevap yazmayınız."
                        ' Mail errors are swallowed, so a completed save still reports success.
                        Try
                            MailGonder(pstrGnParMailFromAdmin, pstrGnParUretimMail, strMailKonu, strMailIcerik, Nothing)
                        Catch ex As Exception
                        End Try

                        Cursor.Current = Cursors.Default
                        MsgBox("İşlem tamamlandı!", MsgBoxStyle.Information, "BİLGİ")
                    Else
                        Cursor.Current = Cursors.Default
                  frmStatusMessage.Hide()
                        MsgBox("Oluşan hata nedeniyle işlem iptal edildi." & sonuc)
                    End If
                End If
            End If
        End If
        ' Reached on every path, so the status window is hidden even when a gate exits early.
        Cursor.Current = Cursors.Default
      frmStatusMessage.Hide()
   End Sub

   Private Sub btnYazdir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYazdir.Click
      Button_Yazdir(False)
   End Sub

   ''' <summary>
   ''' Returns True only when RaporCrystal_2 succeeds and nothing throws. Names and values match by
   ''' position: three report fields without "@", then the two procedure parameters.
   ''' </summary>
   Private Function Button_Yazdir(ByVal blnOtomatik As Boolean) As Boolean
      Dim blnReturn As Boolean
      Cursor.Current = Cursors.WaitCursor

      KullaniciParametreAl()

      Try
            Dim strParamName As String
            Dim objParamValue() As Object

            strParamName = ""
            ReDim objParamValue(4)
        strParamName = strParamName & "KULLANICI"
        objParamValue(0) = pstrUserName
        strParamName = strParamName & "|FIRMAADI"
        objParamValue(1) = pstrFirma
        strParamName = strParamName & "|EANEVRAK"
        ' Built from the same "26"-prefixed ten-digit number as lbltxtEvrakBarkod, but through
        ' EAN13.
        objParamValue(2) = EAN13("26" & Format(CInt(lblTxtEvrakNo.Text), "000000000#"))
        strParamName = strParamName & "|@EVRAKSERI"
        objParamValue(3) = lblTxtEvrakSeri.Text
        strParamName = strParamName & "|@EVRAKNO"
        objParamValue(4) = lblTxtEvrakNo.Text

        If Not RaporCrystal_2("rpt_UrunBozma.rpt", strParamName, pstrParamCurrentPrinter, 1, objParamValue) Then
            EvrakHareketleri(6, 7, lbltxtEvrakBarkod.Text, CInt(lblTxtEvrakNo.Text), lblTxtEvrakSeri.Text, "")
            Cursor.Current = Cursors.Default
            blnReturn = False
            ' Exit Try skips the success event and message; blnReturn is already False.
            Exit Try
        End If

        EvrakHareketleri(6, 6, lbltxtEvrakBarkod.Text, CInt(lblTxtEvrakNo.Text), lblTxtEvrakSeri.Text, "")
        Cursor.Current = Cursors.Default
         frmStatusMessage.Hide()
         MsgBox("Yazıcıya gönderildi.", MsgBoxStyle.Information, "BİLGİ")
            blnReturn = True
      Catch ex As Exception
            ' Any exception, including CInt on an empty number label, logs the failure event with
            ' second argument 7, like the failed-print branch.
            EvrakHareketleri(6, 7, lbltxtEvrakBarkod.Text, CInt(lblTxtEvrakNo.Text), lblTxtEvrakSeri.Text, "")
            Cursor.Current = Cursors.Default
         frmStatusMessage.Hide()
         MsgBox("Hata! Blok:Button_Yazdir " & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
         blnReturn = False
      End Try

      Return blnReturn
   End Function
    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Button_Cikis()
    End Sub

   ''' <summary>
   ''' The form closes only on Yes.
   ''' </summary>
   Private Sub Button_Cikis()
      If MsgBox("Çıkmak istediğinize emin misiniz?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Çıkış") = MsgBoxResult.Yes Then
         Me.Close()
      End If
   End Sub

    Private Sub btnBarkodTemizle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBarkodTemizle.Click
        BarkodTemizle()
    End Sub

   ''' <summary>
   ''' Resets all stock-entry state and reopens the barcode, quantity and lot panels. The quantity
   ''' panel is left disabled. Save is enabled only while mdsListe has rows.
   ''' </summary>
   Private Sub BarkodTemizle()
      mblnDuzelt = False
      mblnStokPartiLotTakip = False
      mblnUrunPartiLotTakip = False
      pnlBarkod.Visible = True
      pnlMiktar.Visible = True
      pnlPartiLot.Visible = True
      txtBarkod.Enabled = True

      mintBirimPntr = 0
      mdblStokMiktar1 = 0
      mdblStokMiktar = 0
      mstrStokKodu = ""
      mstrStokAdi = ""
      mstrBirim1 = ""
      mintCins = 0
      mstrStokMuhHesap = ""
      mstrPartiKodu = ""
      mintLotNo = 0
      mstrBirim = ""
      mdsBirim.Clear()
      ' The Integer 1 is converted to the text "1".
      txtMiktar.Text = 1
      txtBarkod.Text = ""
      txtParti.Text = ""
      txtParti.Tag = 0

      pnlMiktar.Enabled = False

      btnDuzelt.Enabled = False
      btnSatirSil.Enabled = False

      If btnEkle.Text = "Gncll" Then
         btnEkle.Text = "Ekle"
      End If

      ' UnSelect is called only when the grid reports a current row.
      If grdListe.CurrentRowIndex >= 0 Then
         grdListe.UnSelect(grdListe.CurrentRowIndex)
      End If

      If mdsListe.Tables(0).Rows.Count = 0 Then
         btnSakla.Enabled = False
      Else
         btnSakla.Enabled = True
      End If

      txtBarkod.Focus()
   End Sub

    Private Sub btnEkle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEkle.Click
        Button_Ekle()
    End Sub

   ''' <summary>
   ''' Converts the typed quantity with the selected unit through MiktarHesapla2, then derives
   ''' mdblStokMiktar1 through MiktarHesapla using mintBirimPntr. Text that fails conversion, such
   ''' as "abc", shows a warning and refocuses the box.
   ''' </summary>
   Private Sub Button_Ekle()
      Cursor.Current = Cursors.WaitCursor

      Try
         mdblStokMiktar = Convert.ToDouble(txtMiktar.Text)
         mdblStokMiktar = MiktarHesapla2(mstrStokKodu, CInt(cmbBirim.SelectedValue), mdblStokMiktar, mintBirimPntr)
      Catch ex As Exception
         Cursor.Current = Cursors.Default
         MsgBox("Hatalı miktar girişi.", MsgBoxStyle.Exclamation, "UYARI")
         txtMiktar.Focus()
         Exit Sub
      End Try

      mdblStokMiktar1 = MiktarHesapla(mstrStokKodu, mintBirimPntr, mdblStokMiktar)

      ' Both figures must be non-zero. For example, "0" converts to 0 and is refused before
      ' ListeyeEkle runs.
      If mdblStokMiktar1 = 0 Or mdblStokMiktar = 0 Then
         Cursor.Current = Cursors.Default
         MsgBox("Miktar sıfır olamaz!", MsgBoxStyle.Exclamation, "UYARI")
         Exit Sub
      End If

      ListeyeEkle()

        Cursor.Current = Cursors.Default
   End Sub

End Class
End Namespace
