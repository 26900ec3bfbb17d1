' Manages a warehouse form that turns scanned order lines into a waybill. It can delete the
' waybill, move the waybill date to the server date, print three Crystal reports, and merge
' scanned records into the waybill. These routines share state kept in the form: the order-status
' flags, bytSatisTipi and bytOkutmaParam. After a delete or merge succeeds, the form is cleared
' with Temizle. The order barcode is then written back into txtSipBarkod so the form can rebuild
' itself from that barcode.
Namespace TORTALIX
Partial Public Class frm_SiparisIrsaliyeHazirlaDagitim
    Inherits System.Windows.Forms.Form

    Dim blnMiktarOtomatik As Boolean = False

    'bu değişken sipariş miktarı kadar okutma yapıldığında true olacak
    've Irsaliyeyi kaydet butonu enable olacak
    Dim blnIrsHazir As Boolean = False
    'kayıt işlemi yapılan siparişin kapatılıp kapatılmadığını anlamaya yarar
    'kapalıysa true olur
    Dim blnSiparisKapandi As Boolean = False
    'sipariş silindiyse true olur!
    Dim blnSiparisSilindi As Boolean = False
    'bu değişken siparişte yapılan herhangi bir işlemde,irsaliye tarihi
    'bugünün tarihinden farklıysa irsaliye tarihini bugüne 
    'otomatik olarak güncellemek için kullanılır
    Dim blnIrsTarihGuncelle As Boolean = True
    'birimleri değiştirmek için tıklandığında eklenir
    Dim intBirimPntr As Integer = 0
    Dim strStokKodu As String = ""
    Dim strStokAnaGrup As String = ""
    Dim strStokAltGrup As String = ""
    Dim strStokAdi As String = ""
    'barkoddaki tarihi atar
    Dim blnIlkKontrol As Boolean = False
    Dim strEximKodu As String = ""
    ''' <summary>
    ''' Only the values 0, 1 and 3 are defined here; 2 is not.
    ''' </summary>
    Private Enum FarkSonuc As Byte
        FarkYok = 0
        Hata = 1
        FarkTamamlandi = 3
    End Enum
    Dim bytSatisTipi As Byte = 3 'Eğer siparişte sadece eksik varsa 0,sadece fazla varsa 1 tümü varsa 2 (hepsi),siparişte bir şey yoksa 3,
    ''' <summary>
    ''' The local strSipBarkod variables in the delete and merge routines hide this field, so those
    ''' routines never change it.
    ''' </summary>
    Friend strSipBarkod As String = ""
    Public bytOkutmaParam As Byte = 0 '0 ise sadece kendi okuttuklarını gösterir,1 ise irsaliyedeki tümünü gösterir.
    ''' <summary>
    ''' Checks the date limit and gets the user's confirmation, then runs the delete through the
    ''' datasets that DatasetTabloHazirlaIrsDepoFisSil and SiparisDurumHazirlik fill. Each step must
    ''' succeed before the next one runs.
    ''' </summary>
    Private Sub Button_IrsaliyeyiSil()

        ' Reloads the general parameters first so that pdGnParTarihLimit is current before the
        ' comparison below.
        mod_Genel.GenelParametreler()

        ' Only the date part of the picker is compared, so a waybill dated exactly on the limit is
        ' still allowed.
        If dtpIrsTarih.Value.Date < pdGnParTarihLimit Then
            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", 48, "UYARI")
            Exit Sub
        End If

        Dim strMsg As String = "Sadece sizin kodunuzla okutulanlar silinecektir!" & Chr(13) & Chr(10) _
                          & "Devam etmek istiyormusunuz?"

        ' The warning text depends on bytOkutmaParam: 0 selects the "whole waybill" message, and
        ' any other value keeps the "only your code" message.
        If bytOkutmaParam = 0 Then
            strMsg = "İrsaliye tümüyle silinecektir!" & Chr(13) & Chr(10) _
                             & "Devam etmek istiyormusunuz?"
        End If

        ' Style 36 is a Yes/No question box, and 6 is the value returned for Yes.
        If MsgBox(strMsg, 36, "İRSALİYE SİL") = 6 Then
            Cursor.Current = Cursors.WaitCursor

            ' If building the dataset fails, nothing is deleted and no message is shown here.
            If DatasetTabloHazirlaIrsDepoFisSil() Then

                ' Order-status preparation with code 13 must succeed before SiparisIrsaliyeSil_1
                ' receives dsDepoFisSil and dsSipDurum.
                If SiparisDurumHazirlik(13) Then
                    'artık her siparişe istenilen miktar kadar verebilir!
                    've bunun sonucu olarak hepsini siparişten
                    'irsaliyeye almasını sağladık.böylece her hangi 
                    'bir işi olmadan irsaliyeyi kesebilecektir
                    'yada kapatabilecektir!
                    Dim strSonuc As String = ""
                    'kayıtları sil
                    'SiparisIrsaliyeSil_1 fonksiyonu eski dematisi bozulan siparişleri düzeltmek için
                    strSonuc = SiparisIrsaliyeSil_1(dsDepoFisSil, dsSipDurum)
                    Cursor.Current = Cursors.Default
                    ' The delete routines report failure by returning a string that starts with
                    ' "Hata"; any other text counts as success.
                    If Not strSonuc.StartsWith("Hata") Then
                        btnIrsaliyeBirlestir.Enabled = False
                        btnIrsaliyeSil.Enabled = False

                        If bytOkutmaParam = 0 Then
                            MsgBox("İrsaliye tümüyle silindi.", 64, "İRSALİYE SİL")
                        Else
                            MsgBox("İrsaliyeden sizin okuttuklarınız silindi.", 64, "İRSALİYE SİL")
                        End If

                        Dim strSipBarkod As String = txtSipBarkod.Text
                        Temizle()
                        ' Clearing the box first makes the second assignment a real change even
                        ' when the barcode is the same, so a TextChanged handler on txtSipBarkod
                        ' fires again.
                        txtSipBarkod.Text = "" : txtSipBarkod.Text = strSipBarkod
                    Else
                        MsgBox("İrsaliye silinemedi!", 16, "HATA")
                    End If

                End If


            End If

        End If

    End Sub

    ''' <summary>
    ''' Tab 0 focuses the order barcode box and tab 2 focuses the item barcode box; other tabs leave
    ''' focus where it is.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Select Case TabControl1.SelectedIndex
            Case 0
                txtSipBarkod.Focus()
            Case 2
                txtBarkod.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Returns False only when the user accepts the update and a step then fails; every skip,
    ''' refusal or success returns True.
    ''' </summary>
    Private Function IrsaliyeTarihGuncelle() As Boolean
        ' Once the user has said No, this flag stays False and later calls skip the prompt.
        If Not blnIrsTarihGuncelle Then Return True

        If blnSiparisKapandi Then Return True

        If blnIrsHazir Then Return True

        Dim dtrServerTarihi As New Date
        dtrServerTarihi = ServerTarihi()

        ' An empty server date (Date's default value) is treated as "nothing to update" rather
        ' than as an error.
        If dtrServerTarihi = Nothing Then Return True '0

        'Eğer tarihler aynıysa fonksiyondan çık
        '0 veya 1 gelmesinden dolayı 1 tarihi de aynı kabul edilir
        If dtpIrsTarih.Value = dtrServerTarihi.Date Then Return True '0 , 1

        ' Style 36 is a Yes/No question box, and 6 means Yes.
        If MsgBox("İrsaliye tarihi güncellensin mi?", 36, "TARİH GÜNCELLEME") = 6 Then
            blnIrsTarihGuncelle = True
            Cursor.Current = Cursors.WaitCursor
            ' Ends with False if the stock-movement date dataset cannot be built; dsTarih is only
            ' used after this succeeds.
            If Not DatasetTabloHazirlaStokHarTarih() Then Cursor.Current = Cursors.Default : Return False

            Dim strSonuc As String = ""
            strSonuc = SiparisIrsaliyeTarihGuncelle(dsTarih)
            Cursor.Current = Cursors.Default
            If Not strSonuc.StartsWith("Hata") Then
                MsgBox("İrsaliye tarihi güncellendi!", 64, "İRSALİYE")
                Cursor.Current = Cursors.WaitCursor
                Temizle()

                ' The form is cleared and the order is reloaded from its barcode, so the controls
                ' show the updated date.
                BarkoddanSiparisGetir()
                Return True

            Else
                MsgBox("Oluşan hata nedeniyle işlem iptal edildi!", 48, "İRSALİYE")
                Return False
            End If

        Else
            'güncellensin denilse bile hayır denildiği için
            blnIrsTarihGuncelle = False
            ' Refusing the prompt still returns True, so the caller's operation carries on with
            ' the old date.
            Return True
        End If

    End Function

    Private Sub btnYazdir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYazdir.Click

        Button_RaporTumYazdir()

    End Sub

    ''' <summary>
    ''' Prints the full waybill report. Report parameter names are joined with "|" in strFormul, and
    ''' each name pairs by position with the same index in strParam.
    ''' </summary>
    Private Sub Button_RaporTumYazdir()

        Cursor.Current = Cursors.WaitCursor
        KullaniciParametreAl()
        Try

            Dim strFormul As String = ""
            ' Dim strParam(6) creates seven slots, indexes 0 to 6, one for each of the seven names
            ' added below.
            Dim strParam(6) As Object
            'ir= irsaliye, sip=siparis,stk=stok,dpf=depofisi
            strFormul &= "@IRSSERI" : strParam(0) = txtIrsSeri.Text
            ' If txtIrsNo is empty or not numeric, CInt throws, and the Catch block shows the
            ' message.
            strFormul &= "|@IRSNO" : strParam(1) = CInt(txtIrsNo.Text)
            strFormul &= "|@IRSCINS"
            ' Maps the order content type to the waybill kind. For example, bytSatisTipi = 1
            ' (excess only) sends 2, and 2 or 3 send 12. Any value outside 0 to 3 leaves
            ' strParam(2) as Nothing.
            Select Case bytSatisTipi
                    'sadece eksik varsa 0,sadece fazla varsa 1 tümü varsa 2 (hepsi),siparişte bir şey yoksa 3

                Case 2, 3  'hepsi varsa
                    strParam(2) = 12
                Case 1 'sadece fazla varsa
                    strParam(2) = 2
                Case 0 ' sadece eksik varsa
                    strParam(2) = 0
            End Select

            strFormul &= "|@PARAM" : strParam(3) = bytOkutmaParam
            strFormul &= "|@USERNO" : strParam(4) = pintUserNo

            strFormul &= "|FIRMAADI" : strParam(5) = mod_Genel.pstrFirma
            strFormul &= "|KULLANICI" : strParam(6) = mod_Genel.pstrUserName

            ' A False result ends the routine quietly after the cursor is restored, so "sent to
            ' printer" is shown only on success.
            If Not mod_Genel.RaporCrystal_2("rpt_SiparisIrsaliyesi.rpt", strFormul,
                                            mod_Genel.pstrParamCurrentPrinter, 1, strParam) Then
                Cursor.Current = Cursors.Default
                Exit Sub
            End If

            Cursor.Current = Cursors.Default
            frmStatusMessage.Hide()
            MsgBox("Yazıcıya gönderildi.", 64, "BİLGİ")
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            frmStatusMessage.Hide()
            MsgBox("Hata! Blok:Button_Yazdir " & Chr(13) & Chr(10) _
                    & "Mesaj:" & ex.Message, 16, "HATA")
        End Try
    End Sub

    Private Sub btnHata_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHata.Click
        Button_RaporHataYazdir()
    End Sub

    ''' <summary>
    ''' Prints the scan report for the current order barcode, filtered by user number and by
    ''' bytOkutmaParam. It uses five paired name/value slots, indexes 0 to 4.
    ''' </summary>
    Private Sub Button_RaporHataYazdir()

        Cursor.Current = Cursors.WaitCursor
        KullaniciParametreAl()
        Try

            Dim strFormul As String = ""
            Dim strParam(4) As Object

            strFormul &= "@BARKOD" : strParam(0) = txtSipBarkod.Text
            strFormul &= "|@USERNO" : strParam(1) = pintUserNo
            strFormul &= "|@SIPOKUTMA" : strParam(2) = bytOkutmaParam

            strFormul &= "|FIRMAADI" : strParam(3) = mod_Genel.pstrFirma
            strFormul &= "|KULLANICI" : strParam(4) = mod_Genel.pstrUserName

            If Not mod_Genel.RaporCrystal_2("rpt_SiparisOkumaRapor.rpt",
                                            strFormul, pstrParamCurrentPrinter, 1, strParam) Then
                Cursor.Current = Cursors.Default
                Exit Sub
            End If

            Cursor.Current = Cursors.Default
            frmStatusMessage.Hide()

            MsgBox("Yazıcıya gönderildi.", 64, "BİLGİ")
        Catch ex As Exception

            Cursor.Current = Cursors.Default
            frmStatusMessage.Hide()
            MsgBox("Hata! Blok:Button_RaporYazdir " & Chr(13) & Chr(10) _
                    & "Mesaj:" & ex.Message, 16, "HATA")
        End Try
    End Sub

    Private Sub btnGrupSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGrupSil.Click
        Button_GrupSil()
    End Sub
    Private Sub btnFark_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFark.Click
        Button_RaporFarkYazdir()
    End Sub
    ''' <summary>
    ''' Builds the same seven waybill parameters as the full report, then adds the order series and
    ''' number, the waybill date and the customer code.
    ''' </summary>
    Private Sub Button_RaporFarkYazdir()

        Cursor.Current = Cursors.WaitCursor
        KullaniciParametreAl()
        Try

            Dim strFormul As String = ""
            ' Eleven slots, indexes 0 to 10, match the eleven names added to strFormul.
            Dim strParam(10) As Object
            'ir= irsaliye, sip=siparis,stk=stok,dpf=depofisi
            strFormul &= "@IRSSERI" : strParam(0) = txtIrsSeri.Text
            strFormul &= "|@IRSNO" : strParam(1) = CInt(txtIrsNo.Text)
            strFormul &= "|@IRSCINS"
            Select Case bytSatisTipi
                    'sadece eksik varsa 0,sadece fazla varsa 1 tümü varsa 2 (hepsi),siparişte bir şey yoksa 3

                Case 2, 3  'hepsi varsa
                    strParam(2) = 12
                Case 1 'sadece fazla varsa
                    strParam(2) = 2
                Case 0 ' sadece eksik varsa
                    strParam(2) = 0
            End Select

            strFormul &= "|@PARAM" : strParam(3) = bytOkutmaParam
            strFormul &= "|@USERNO" : strParam(4) = pintUserNo

            strFormul &= "|FIRMAADI" : strParam(5) = mod_Genel.pstrFirma
            strFormul &= "|KULLANICI" : strParam(6) = mod_Genel.pstrUserName

            strFormul &= "|@SIPSERI" : strParam(7) = txtSipSeri.Text
            ' txtSipNo must also be numeric, or CInt throws and the Catch block handles it.
            strFormul &= "|@SIPNO" : strParam(8) = CInt(txtSipNo.Text)
            strFormul &= "|TARIH" : strParam(9) = dtpIrsTarih.Value
            strFormul &= "|MUSTERI" : strParam(10) = txtIrsCariKodu.Text


            If Not mod_Genel.RaporCrystal_2("rpt_SiparisIrsaliyeFark.rpt", strFormul,
                                            mod_Genel.pstrParamCurrentPrinter, 1, strParam) Then
                Cursor.Current = Cursors.Default
                Exit Sub
            End If

            Cursor.Current = Cursors.Default
            frmStatusMessage.Hide()
            MsgBox("Yazıcıya gönderildi.", 64, "BİLGİ")
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            frmStatusMessage.Hide()
            MsgBox("Hata! Blok:Button_Yazdir " & Chr(13) & Chr(10) _
                    & "Mesaj:" & ex.Message, 16, "HATA")
        End Try
    End Sub

    Private Sub mnuYeni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuYeni.Click

        Button_Yeni()

    End Sub

    Private Sub mnuHata_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHata.Click

        Button_RaporHataYazdir()

    End Sub

    Private Sub mnuFark_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFark.Click

        Button_RaporFarkYazdir()

    End Sub

    Private Sub mnuTumu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTumu.Click

        Button_RaporTumYazdir()


    End Sub

    Private Sub mnuCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCikis.Click

        Button_Cikis()

    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Set after InitializeComponent so that any WindowState the designer code sets is replaced
        ' by intWindowsState.
        Me.WindowState = intWindowsState

    End Sub

    Private Sub btnIrsaliyeBirlestir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIrsaliyeBirlestir.Click

        Button_IrsaliyeBirlestir()

    End Sub

    ''' <summary>
    ''' Passes the waybill series and number as text to the merge routine, which also returns the
    ''' message shown to the user.
    ''' </summary>
    Private Sub Button_IrsaliyeBirlestir()

        Dim strSonuc As String = ""

        strSonuc = SiparisModulaIrsaliyeBirlestir(txtIrsSeri.Text,
                                                  txtIrsNo.Text)

        Cursor.Current = Cursors.Default
        ' On success the merge button is disabled and delete is enabled, so the waybill cannot be
        ' merged twice from this screen.
        If Not strSonuc.StartsWith("Hata") Then

            btnIrsaliyeBirlestir.Enabled = False
            btnIrsaliyeSil.Enabled = True

            MsgBox(strSonuc, 64, "MODULA BİRLEŞTİR")

            Dim strSipBarkod As String = txtSipBarkod.Text

            Temizle()

            ' Same reload technique as after a delete: blank the box, then write the barcode back
            ' so its change is seen.
            txtSipBarkod.Text = "" : txtSipBarkod.Text = strSipBarkod

        Else

            MsgBox("Hata oluştu. Kayıtlar Moduladan alınamadı!", 16, "HATA")

        End If


    End Sub

End Class
End Namespace
