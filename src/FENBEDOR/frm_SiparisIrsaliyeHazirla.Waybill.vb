' Prepares, deletes and finishes the waybill that belongs to an order on this form, and sends the
' order's reports to the printer. The handlers work through state shared on the form: the dsListe
' lines, the dsBarkod header, the dsTarih, dsSipDurum and related datasets filled by the Hazirlik
' helpers, and flags such as blnIrsTarihGuncelle. That state is handed to mod_Genel routines, and
' any result string that starts with "Hata" counts as failure. Finishing runs in a fixed order: an
' optional date refresh, then FarkKontrol, then the user's confirmation, then saving and a
' notification mail. Deleting runs the date-limit check and a per-line stock check before anything
' is prepared.
Imports System.Data.SqlServerCe

Namespace FENBEDOR
Partial Public Class frm_SiparisIrsaliyeHazirla
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Outcome of FarkKontrol. Button_IrsaliyeyiBitir goes on only for FarkYok; both Hata and
    ''' FarkTamamlandi stop the finish.
    ''' </summary>
    Private Enum FarkSonuc As Byte
        FarkYok = 0
        Hata = 1
        FarkTamamlandi = 3
    End Enum

    ''' <summary>
    ''' Runs all six checks without stopping at the first failure, so the user may see several
    ''' warnings in a row. The tab that stays selected belongs to the last failing check: if the
    ''' order currency and the waybill warehouse are both missing, two boxes appear and tab 1 ends
    ''' up selected. The result is also kept in the blnIlkKontrol field.
    ''' </summary>
    Private Function KayitKontrol() As Boolean
        blnIlkKontrol = True
        If txtSipCariKodu.Text = "" Then
            MsgBox("Sipariş cari kaydı okunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 0
            blnIlkKontrol = False
        End If
        If cmbSipDoviz.SelectedIndex = -1 Then
            MsgBox("Sipariş döviz cinsi okunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 0
            blnIlkKontrol = False
        End If
        If cmbSipDepo.SelectedIndex = -1 Then
            MsgBox("Sipariş depo kaydı okunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 0
            blnIlkKontrol = False
        End If
        If txtIrsCariKodu.Text = "" Then
            MsgBox("İrsaliye cari kaydı okunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 1
            blnIlkKontrol = False
        End If
        If cmbIrsDepo.SelectedIndex = -1 Then
            MsgBox("İrsaliye depo kaydı okunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 1
            blnIlkKontrol = False
        End If
        If cmbIrsDoviz.SelectedIndex = -1 Then
            MsgBox("İrsaliye döviz cinsi okunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 1
            blnIlkKontrol = False
        End If

        Return blnIlkKontrol
    End Function

    ''' <summary>
    ''' True as soon as any line has a waybill quantity above zero; an empty table or all-zero lines
    ''' give False.
    ''' </summary>
    Private Function IrsaliyeVarYok() As Boolean
        Dim i As Integer
        For i = 0 To dsListe.Tables(0).Rows.Count - 1
            If dsListe.Tables(0).Rows(i).Item("IRSALIYE MIKTAR") > 0 Then
                Return True
            End If
        Next

        Return False
    End Function

    Private Sub btnIrsaliyeSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIrsaliyeSil.Click
        Button_IrsaliyeyiSil()
    End Sub

    ''' <summary>
    ''' GenelParametreler runs first, before pdGnParTarihLimit is read for the date check below.
    ''' </summary>
    Private Sub Button_IrsaliyeyiSil()
        GenelParametreler()

        '*** Tarih kontrolu -- Basi -->
        Dim pdTarih As DateTime
        '*** 07.01.2009
        pdTarih = dtpIrsTarih.Value
        ' Only the date part is compared, so a waybill dated exactly on the limit passes and any
        ' earlier day is refused.
        If pdTarih.Date < pdGnParTarihLimit Then
            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", MsgBoxStyle.Exclamation, "UYARI")
            Exit Sub
        End If
        '*** Tarih kontrolu -- Sonu <--

        If MsgBox("İrsaliyeyi silmek istediğinize emin misiniz?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "İRSALİYE İPTAL") = MsgBoxResult.Yes Then
            Cursor.Current = Cursors.WaitCursor

            '*** Depodaki miktar, irsaliye miktari kadar var mi? -- Basi -->
            Dim piMik As Double
            Dim i As Integer

            ' Only lines with a waybill quantity above zero are checked. One failed line cancels
            ' the whole deletion before any preparation dataset is built.
            For i = 0 To dsListe.Tables(0).Rows.Count - 1
                piMik = dsListe.Tables(0).Rows(i).Item("IRSALIYE MIKTAR")

                If piMik > 0 Then
                    Dim pbKontrol As Boolean = True
                    Dim pbTumIslem As Boolean = False
                    Dim pstrStokKodu As String = dsListe.Tables(0).Rows(i).Item("STOK KODU")
                    Dim pstrStokAdi As String = dsListe.Tables(0).Rows(i).Item("STOK ADI")
                    Dim pintDepoKodu As Integer = cmbIrsDepo.SelectedValue
                    pdTarih = dtpIrsTarih.Value

                    ' The waybill date is passed for both date arguments and the line quantity for
                    ' both quantity arguments.
                    If DepodakiMiktarKontrol(pbKontrol, pbTumIslem, pstrStokKodu, pstrStokAdi, pintDepoKodu, pdTarih.Date, _
                        dtpIrsTarih.Value.Date, piMik, piMik) = False Then
                        Cursor.Current = Cursors.Default
                        MsgBox("İrsaliye silme işlemi iptal edildi.", MsgBoxStyle.Exclamation, "UYARI")
                        Exit Sub
                    End If
                End If
            Next i
            '*** Depodaki miktar, irsaliye miktari kadar var mi? -- Sonu <--

            If DepoFisHazirlikHepsi(False) = False Then Exit Sub
            If StokHarSilHazirlik(-1) = False Then Exit Sub
            If SiparisDurumHazirlik(13) = False Then Exit Sub

            Dim pstrSonuc As String = ""
            pstrSonuc = mod_Genel.SiparisIrsaliyeSilSatirBazinda(dsDepoFis, dsStokHarSil, dsSip, dsSipDurum)

            Cursor.Current = Cursors.Default

            If pstrSonuc.StartsWith("Hata") = False Then
                ' "Yok" means no waybill is left, so the number resets to "0" and the waybill
                ' actions are disabled. Any other non-error result keeps the panel open with the
                ' packing-list button off.
                If pstrSonuc = "Yok" Then
                    txtIrsNo.Text = "0"
                    pnlIrsaliyeIslemler.Enabled = False
                Else
                    pnlIrsaliyeIslemler.Enabled = True
                    btnCekiList.Enabled = False
                End If

                MsgBox("İrsaliye silindi", MsgBoxStyle.Information, "İRSALİYE İPTAL")

                ' The barcode is saved before Temizle, and the box is set to "" before it gets the
                ' barcode back. This way the box always sees a change, even if Temizle left the
                ' same text in it.
                Dim pstrSipBarkod As String = txtSipBarkod.Text

                Temizle()
                txtSipBarkod.Text = ""
                txtSipBarkod.Text = pstrSipBarkod
            Else
                MsgBox("Kayıt sırasında hata oluştu.", MsgBoxStyle.Critical, "HATA")
            End If

        End If
    End Sub

    Private Sub btnIrsaliyeyiBitir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIrsaliyeyiBitir.Click
        Button_IrsaliyeyiBitir()
    End Sub

    ''' <summary>
    ''' The date refresh comes first, because it reloads the order when it runs. FarkKontrol then
    ''' judges the refreshed lines before the user confirms.
    ''' </summary>
    Private Sub Button_IrsaliyeyiBitir()
        '*** 25.08.2009 - Basi
        'İrsaliye tarihi güncellendi mi kontrol ediliyor ve gerçekleşitirilmek isteniyor.
        If IrsaliyeTarihGuncelle() = False Then Exit Sub
        '*** 25.08.2009 - Sonu

        '*** İrsaliye miktari sipariş miktari kadar girildi mi ? -- Basi -->
        Select Case FarkKontrol()
            Case FarkSonuc.Hata
                Exit Sub

            Case FarkSonuc.FarkYok
                'Sorun yok

            Case FarkSonuc.FarkTamamlandi
                Exit Sub
        End Select
        '*** İrsaliye miktari sipariş miktari kadar girildi mi ? -- Sonu <--

        If MsgBox("İrsaliyeyi bitirmek istediğinize emin misiniz?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "İRSALİYE") = MsgBoxResult.Yes Then
            Cursor.Current = Cursors.WaitCursor

            ' Its Boolean result is not checked here; dsTarih goes to SiparisIrsaliyeBitir as the
            ' call leaves it.
            DatasetTabloHazirlaStokHarTarih()

            If SiparisDurumHazirlik(12) = False Then Exit Sub

            Dim pstrSonuc As String = ""
            pstrSonuc = mod_Genel.SiparisIrsaliyeBitir(dsTarih, dsSipDurum)
            If pstrSonuc.StartsWith("Hata") = False Then
                MsgBox("İrsaliye tamamlandı!", MsgBoxStyle.Information, "İRSALİYE")

                '***Mail gonder. Mail konusu ve icerigi olusturuliyor.
                Cursor.Current = Cursors.WaitCursor
                GenelParametreler()

                'Mail konusu.
                Dim pstrKonu As String = String.Format("İrsaliye hazır (Sipariş {0} - {1} {2})", dsBarkod.Tables(0).Rows(0).Item("EVRAKSERI"), dsBarkod.Tables(0).Rows(0).Item("EVRAKNO"), dsBarkod.Tables(0).Rows(0).Item("ASILMUSADI"))

                'Mail icerigi.
                Dim pstrFormat As String = "{0} müşterisinin {1} - {2} no'lu siparişine karşılık {3} - {4} no'lu irsaliyesi hazırlanmıştır."
                Dim pstrIcerik As String = ""
                ' The waybill number is converted with CType, so a non-numeric txtIrsNo throws
                ' here, after the waybill has already been saved.
                pstrIcerik = String.Format(pstrFormat, dsBarkod.Tables(0).Rows(0).Item("ASILMUSADI"), dsBarkod.Tables(0).Rows(0).Item("EVRAKSERI"), dsBarkod.Tables(0).Rows(0).Item("EVRAKNO"), pstrParamSipIrsSeri, CType(txtIrsNo.Text, Integer))

                Dim pstrMailAd As String = ""

                'Parametrelerde tanimlanan mail gonderilecek.
                pstrMailAd = pstrGnParSiparisYetkiliMail
                If pstrGnParSiparisYetkiliMail <> "" Then
                    pstrMailAd &= ";" & pstrGnParSiparisYetkiliMail
                End If

                'Ilgili siparisi veren tedarikcinin mail adresi gonderilecek.
                Dim pstrKullaniciMailAd As String = ""
                ' The seller's address is added only when the seller code is non-empty after
                ' DegerGetir and SaticiEmail returns a non-empty address.
                If DegerGetir(dsBarkod.Tables(0).Rows(0).Item("SATICIKODU")) <> "" Then
                    pstrKullaniciMailAd = SaticiEmail(dsBarkod.Tables(0).Rows(0).Item("SATICIKODU"))
                End If

                If pstrKullaniciMailAd <> "" Then
                    pstrMailAd &= ";" & pstrKullaniciMailAd
                End If

                ' The body is joined with HTML line breaks, so the mail is built as HTML text.
                pstrIcerik &= "<BR><BR>Not:Otomatik maildir.Lütfen cevap yazmayınız."
                ' Any mail failure is swallowed, so a finished waybill stays finished and the form
                ' still moves to its completed state below.
                Try
                    MailGonder_2(pstrGnParMailFromInfo, pstrMailAd, pstrKonu, pstrIcerik, Nothing)
                Catch ex As Exception
                End Try
                Cursor.Current = Cursors.Default

                ' Once finished, lines can no longer be added and the waybill can no longer be
                ' finished again or deleted; only the packing list can be printed.
                pnlListeyeEkle.Enabled = False
                btnCekiList.Enabled = True
                btnIrsaliyeyiBitir.Enabled = False
                btnIrsaliyeSil.Enabled = False

                lblDurum1.Visible = True
                lblDurum2.Text = "İrsaliye tamamlandı!"
                lblDurum2.Visible = True
            Else
                Cursor.Current = Cursors.Default
                MsgBox("Oluşan hata nedeniyle işlem iptal edildi!", MsgBoxStyle.Exclamation, "İRSALİYE")
            End If
        End If

    End Sub

    Private Sub btnAracDurum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAracDurum.Click
        Button_AracDurum()
    End Sub

    ''' <summary>
    ''' Opens the vehicle status form without blocking this one and passes it the current order
    ''' barcode.
    ''' </summary>
    Private Sub Button_AracDurum()
        Cursor.Current = Cursors.WaitCursor
        Dim frmDurum As New frm_AracDurum()
        frmDurum.pstrSiparisBarkod = txtSipBarkod.Text
        frmDurum.Show()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Moves focus to the barcode box of the scanning tabs; tab 1 gets no focus change.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Select Case TabControl1.SelectedIndex
            Case 0 'Okutma
                txtSipBarkod.Focus()

            Case 2 'Siparisi Hazirla
                txtBarkod.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Returns True without doing anything when the update flag is off, when the order is closed,
    ''' or when the waybill is ready. False is returned only when preparing dsTarih fails or the
    ''' save reports "Hata", and that stops the finish.
    ''' </summary>
    Private Function IrsaliyeTarihGuncelle() As Boolean
        If blnIrsTarihGuncelle = False Then Return True
        If blnSiparisKapandi = True Then Return True
        If blnIrsHazir = True Then Return True 'Bu durumda irsaliye daha önce silinmis demektir.

        ' The server's date, cut to midnight, is compared with the picker's full value, including
        ' any time part.
        Dim pdTarih As DateTime = ServerTarihi()
        pdTarih = pdTarih.Date

        If dtpIrsTarih.Value <> pdTarih Then
            If MsgBox("İrsaliye tarihi güncellensin mi?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "TARİH GÜNCELLEME") = MsgBoxResult.Yes Then
                blnIrsTarihGuncelle = True

                Cursor.Current = Cursors.WaitCursor
                ' Dataset preparation failing resets the cursor and cancels the finish before
                ' anything is saved.
                If Not DatasetTabloHazirlaStokHarTarih() Then Cursor.Current = Cursors.Default : Return False

                Dim pstrSonuc As String = ""
                pstrSonuc = mod_Genel.SiparisIrsaliyeTarihGuncelle(dsTarih)
                Cursor.Current = Cursors.Default

                If pstrSonuc.StartsWith("Hata") = False Then
                    MsgBox("İrsaliye tarihi güncellendi!", MsgBoxStyle.Information, "İRSALİYE")

                    Cursor.Current = Cursors.WaitCursor
                    ' After a successful date change the form is cleared and the order is read
                    ' again from its barcode. Returning True lets the finish go on with the
                    ' reloaded data.
                    Temizle()
                    BarkoddanSiparisGetir()
                    Return True
                Else
                    MsgBox("Oluşan hata nedeniyle işlem iptal edildi!", MsgBoxStyle.Exclamation, "İRSALİYE")
                    Return False
                End If
            Else
                ' Declining clears the flag, so the first check in this function skips the
                ' question on later finish attempts.
                blnIrsTarihGuncelle = False
            End If
        End If

        Return True
    End Function

    Private Sub btnCekiList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCekiList.Click
        Button_CekiListesi()
    End Sub

    ''' <summary>
    ''' The parameter names are joined with "|" in the same order as the value array, whose four
    ''' slots (0 to 3) match the four names one by one.
    ''' </summary>
    Private Sub Button_CekiListesi()
        Cursor.Current = Cursors.WaitCursor
        mod_Genel.KullaniciParametreAl()

        Try
            Dim pstrParamAdi As String = ""
            Dim pobjParamDegeri(3) As Object

            pstrParamAdi = pstrParamAdi & "@EVRAKSERI"
            pobjParamDegeri(0) = txtSipSeri.Text
            pstrParamAdi = pstrParamAdi & "|@EVRAKNO"
            pobjParamDegeri(1) = txtSipNo.Text
            pstrParamAdi = pstrParamAdi & "|FIRMAADI"
            pobjParamDegeri(2) = pstrFirma
            pstrParamAdi = pstrParamAdi & "|KULLANICI"
            pobjParamDegeri(3) = pstrUserName

            ' A False result ends the method quietly, with no message box; only exceptions reach
            ' the error message below.
            If mod_Genel.RaporCrystal_2("rpt_CekiListesi.rpt", pstrParamAdi, mod_Genel.pstrParamCurrentPrinter, 1, pobjParamDegeri) = False Then
                Cursor.Current = Cursors.Default
                Exit Sub
            End If

            Cursor.Current = Cursors.Default
            frmStatusMessage.Hide()
            MsgBox("Yazıcıya gönderildi.", MsgBoxStyle.Information, "BİLGİ")
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            frmStatusMessage.Hide()
            MsgBox("Hata! Blok:Button_Yazdir " & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    Private Sub btnYazdir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYazdir.Click
        Button_Yazdir()
    End Sub

    ''' <summary>
    ''' Same pattern as the packing list, with six name/value pairs that also carry the waybill
    ''' series and number.
    ''' </summary>
    Private Sub Button_Yazdir()
        'Siparis ve irsaliye hareketleri raporu -- Basi -->
        Cursor.Current = Cursors.WaitCursor
        mod_Genel.KullaniciParametreAl()

        Try
            Dim pstrParamAdi As String = ""
            Dim pobjParamDegeri(5) As Object

            pstrParamAdi = pstrParamAdi & "@EVRAKSERI"
            pobjParamDegeri(0) = txtSipSeri.Text
            pstrParamAdi = pstrParamAdi & "|@EVRAKNO"
            pobjParamDegeri(1) = txtSipNo.Text
            pstrParamAdi = pstrParamAdi & "|@IRSSERI"
            pobjParamDegeri(2) = txtIrsSeri.Text
            pstrParamAdi = pstrParamAdi & "|@IRSNO"
            ' An empty or blank waybill number is sent as 0, so the report can still be printed
            ' before a waybill exists.
            If txtIrsNo.Text.Trim = "" Then
                pobjParamDegeri(3) = 0
            Else
                pobjParamDegeri(3) = txtIrsNo.Text
            End If
            pstrParamAdi = pstrParamAdi & "|FIRMAADI"
            pobjParamDegeri(4) = pstrFirma
            pstrParamAdi = pstrParamAdi & "|KULLANICI"
            pobjParamDegeri(5) = pstrUserName

            If RaporCrystal_2("rpt_SiparisIrsaliye.rpt", pstrParamAdi, pstrParamCurrentPrinter, 1, pobjParamDegeri) = False Then
                Cursor.Current = Cursors.Default
                Exit Sub
            End If

            Cursor.Current = Cursors.Default
            frmStatusMessage.Hide()
            MsgBox("Yazıcıya gönderildi.", MsgBoxStyle.Information, "BİLGİ")
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            frmStatusMessage.Hide()
            MsgBox("Hata! Blok:Button_Yazdir " & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
        'Siparis ve irsaliye hareketleri raporu -- Sonu <--
    End Sub

    Private Sub btnRapor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRapor.Click
        Button_RaporYazdir()
    End Sub

    ''' <summary>
    ''' Prints the scanning report for the order, keyed only by the order barcode.
    ''' </summary>
    Private Sub Button_RaporYazdir()
        Cursor.Current = Cursors.WaitCursor
        KullaniciParametreAl()

        Try
            Dim pstrParamAdi As String = ""
            Dim pobjParamDegeri(2) As Object

            pstrParamAdi = pstrParamAdi & "@BARKOD"
            pobjParamDegeri(0) = txtSipBarkod.Text
            pstrParamAdi = pstrParamAdi & "|FIRMAADI"
            pobjParamDegeri(1) = pstrFirma
            pstrParamAdi = pstrParamAdi & "|KULLANICI"
            pobjParamDegeri(2) = pstrUserName

            If RaporCrystal_2("rpt_SiparisOkumaRapor.rpt", pstrParamAdi, pstrParamCurrentPrinter, 1, pobjParamDegeri) = False Then
                Cursor.Current = Cursors.Default
                Exit Sub
            End If

            Cursor.Current = Cursors.Default
            frmStatusMessage.Hide()
            MsgBox("Yazıcıya gönderildi.", MsgBoxStyle.Information, "BİLGİ")
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            frmStatusMessage.Hide()
            MsgBox("Hata! Blok:Button_RaporYazdir " & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    Private Sub btnRapSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRapSil.Click
        Button_RaporSil()
    End Sub

    ''' <summary>
    ''' Calls the stored procedure through the web service. Success means a non-Nothing result whose
    ''' first cell in the first row equals 0.
    ''' </summary>
    Private Sub Button_RaporSil()
        Try
            Dim ds As DataSet
            Dim pstrParamAdi As String = ""
            Dim pobjParamDegeri(0) As Object

            pstrParamAdi = "@BARKOD"
            pobjParamDegeri(0) = txtSipBarkod.Text

            ds = WebServisIslem(1, "sp_EB_FenbedorSiparisRaporSil", pstrParamAdi, pobjParamDegeri)

            ' Any other value, a missing result, or an exception such as an empty result table
            ' shows the same "could not delete" warning.
            If Not ds Is Nothing AndAlso ds.Tables(0).Rows(0).Item(0) = 0 Then
                MsgBox("Okutma raporu silindi.", MsgBoxStyle.Information, "BİLGİ")
            Else
                MsgBox("Okutma raporu silinemedi.", MsgBoxStyle.Exclamation, "UYARI")
            End If
        Catch ex As Exception
            MsgBox("Okutma raporu silinemedi.", MsgBoxStyle.Exclamation, "UYARI")
        End Try
    End Sub

End Class
End Namespace
