' Supports entry of a recipe-based production slip: it checks the header fields, adds consumed
' items to the in-memory list `mdsListe` after a stock check, and reacts to the result of saving.
' The input path runs from quantity, description and party fields to Enter on the party box, which
' runs `KontrolEvrakAnaBaslik` and moves to tab 1. On tab 1, Enter in `txtMiktar` or `btnEkle`
' calls `Button_Ekle`, then a depot stock check, then `ListeyeEkle`, then `ToplamMiktar`. These
' steps share the fields `mblnDuzelt`, `mdblStokMiktar1`, `mdblOncekiMiktar` and
' `mdblKayitliMiktar`. `IslemTamamlandi` handles the save result string, and two helpers load
' product multipliers and rounding accounts from stored procedures into fields.
Imports System.Data.SqlServerCe
Imports OpenNETCF.Net                  'HTML Mail işlemleri için eklendi. ..09.04.2010...

Namespace TORTALIX
Partial Public Class frm_ReceteliUretim
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#Region " Sevkiyat Fisindeki Miktarlarda Degisiklik Sonrasi Iceride Degisiklileri Kontrol Etme (Elimizde Stok Varmi vs) "

    ''' <summary>
    ''' Receives the save result: text not starting with "*" means success and has the form
    ''' "jobOrder|documentNo", while a leading "*" marks an error that is either plain text or
    ''' "message|rowIndex". Example: "IE7|45" shows job order IE7 and document 45, and "*msg|2"
    ''' shows "*msg" and highlights grid row 2.
    ''' </summary>
    Private Sub IslemTamamlandi(ByVal strSonuc As String)
        'SATIR KAYDETTE GERIYE DONDURDUGUMUZ DEGERLER :
        'SONUC|SATIR NUMARASI
        'HATA MESAJI ISE |LE AYRILMAMIS DUZ MESAJ DONDURUYORUZ
        If Not strSonuc.StartsWith("*") Then
            mblnKaydedildi = True
            ' The series is the day and the month, each padded to two digits, so the 5th of March
            ' gives "0503".
            Dim strEvrakSeri As String = String.Format("{0:0#}", dtpTarih.Value.Day) & String.Format("{0:0#}", dtpTarih.Value.Month)
            lblTxtEvrakSeri.Text = strEvrakSeri
            lblTxtIsEmri.Text = strSonuc.Split("|"c).GetValue(0)
            lblTxtEvrakNo.Text = strSonuc.Split("|"c).GetValue(1)
            ' Once pstrIsEmriKodu holds the job order code, KontrolEvrakAnaBaslik treats an empty
            ' list as an error instead of loading the recipe.
            pstrIsEmriKodu = lblTxtIsEmri.Text
            TabControl1.SelectedIndex = 0
            ' After a successful save, row editing, row deletion, party-lot entry and recipe
            ' loading are locked, and printing is enabled.
            btnDuzelt.Enabled = False
            btnSatirSil.Enabled = False
            pnlPartiLot.Visible = False
            btnYazdir.Enabled = True
            pnlEvrakNo.Visible = True
            ' Together with the next line, cancel ends up enabled only when both
            ' pblnGnParUretimSilebilir and pblnParamUretimSilebilir are True.
            btnIptal.Enabled = pblnGnParUretimSilebilir
            If pblnGnParUretimSilebilir Then btnIptal.Enabled = pblnParamUretimSilebilir 'SECILI PARAMETRIK FIRMA YAPILANMASI ICINDE BUTONU GEREKIRSE AC
            btnRecete.Enabled = False

            frmStatusMessage.Show("İşlem tamamlandı")
            ' Printing starts at once; a False result falls back to a message box that shows the
            ' job order code.
            Dim blnResult As Boolean = Button_Yazdir(True)
            If blnResult = False Then
                MsgBox("İşlem tamamlandı!" & Chr(13) & Chr(10) & "İşemri kodu : " & Chr(13) & Chr(10) & lblTxtIsEmri.Text, MsgBoxStyle.Information, "BİLGİ")
            End If

            '---Sonuncu ÜRÜN MAİL ATMA KODLARI--- 11.02.2010
            Dim strKonu As String = "Ürün Giriş Fişi : " & lblTxtEvrakSeri.Text & " - " & lblTxtEvrakNo.Text & " / " & txtUrunKodu.Text & " - " & txtUrunMiktar.Text & " " & lblUrunBirim.Text
            Dim strMesaj As String = lblTxtIsEmri.Text & " no'lu iş emri kodu ile " & txtUrunKodu.Text & " kodlu stoktan " & txtUrunMiktar.Text & " " & lblUrunBirim.Text & " üretilmiştir. "
            strMesaj = strMesaj & "<BR><BR>Not:Otomatik maildir.Lütfen cevap yazmayınız."
            Try
                ' MailGonder and EvrakHareketleri share one Try whose exceptions are ignored, so
                ' an exception from mailing also skips the EvrakHareketleri call while the save is
                ' still shown as complete; CInt needs the document number to be integer text.
                MailGonder(pstrGnParMailFromAdmin, pstrGnParUretimMail, strKonu, strMesaj, Nothing)
                EvrakHareketleri(5, 0, lblTxtIsEmri.Text, CInt(lblTxtEvrakNo.Text), lblTxtEvrakSeri.Text, "")
            Catch ex As Exception
            End Try
            If Not pblnParamHemenYazdir Then
                MsgBox("İşlem tamamlandı!", MsgBoxStyle.Information, "BİLGİ")
            End If
            UrunGirisGetir()
            frmStatusMessage.Hide()
        Else
            frmStatusMessage.Hide()
            System.Windows.Forms.Cursor.Current = Cursors.Default
            ' An error containing "|" carries a grid row index to highlight; the message part
            ' shown still begins with the "*".
            If strSonuc.IndexOf("|") > -1 Then
                MsgBox(strSonuc.Split("|"c).GetValue(0), MsgBoxStyle.Exclamation, "UYARI")
                ' The row index must be integer text, or CInt throws here.
                Dim intSatirNo As Integer = CInt(strSonuc.Split("|"c).GetValue(1))
                ' The previous current row is unselected first, unless there is none.
                If grdListe.CurrentRowIndex > -1 Then
                    grdListe.UnSelect(grdListe.CurrentRowIndex)
                End If
                grdListe.Select(intSatirNo)
                grdListe.CurrentRowIndex = intSatirNo
            Else
                MsgBox(strSonuc, MsgBoxStyle.Exclamation, "UYARI")
            End If
        End If
    End Sub


    ''' <summary>
    ''' Merges the scanned item into table 0 of mdsListe, keyed by barcode, party code and lot
    ''' number. In edit mode (mblnDuzelt) a matching row's quantity is overwritten; otherwise it is
    ''' increased, and a row with no match is created. Quantities are in the main unit, taken from
    ''' mdblStokMiktar1 as set by Button_Ekle.
    ''' </summary>
    Private Sub ListeyeEkle()
        Try
            ' An empty stock code leaves at once, and because this exit is inside the Try, the
            ' BarkodTemizle call at the end is not reached.
            If mstrStokKodu = "" Then Exit Sub
            '---09.06.2012---
            Dim parameters(2) As Object
            parameters(0) = txtBarkod.Text
            parameters(1) = mstrPartiKodu
            parameters(2) = mintLotNo
            ' Contains and Find with an object array require the table's primary key to be exactly
            ' these three columns in this order; otherwise they throw, and the Catch shows the
            ' message.
            Dim cols As Boolean = mdsListe.Tables(0).Rows.Contains(parameters)

            Dim rowFound As DataRow
            'Seçilen satırı bul
            If cols Then
                rowFound = mdsListe.Tables(0).Rows.Find(parameters)
                'Bulunan satırı düzelt
                If mblnDuzelt Then '--> Düzentmelerde rowfound bznm bir önceki bulunduğumuz update yapacağımız satırımız
                    ' Edit mode replaces the stored values; under pblnPartiLotTakip it also takes
                    ' party and lot from the text boxes, where CInt throws on non-numeric lot
                    ' text.
                    rowFound("MIKTAR") = mdblStokMiktar1

                    rowFound("CIKIS DEPO") = cmbCikisDepo.SelectedValue

                    If pblnPartiLotTakip Then
                        rowFound("PARTI KODU") = txtParti.Text
                        rowFound("LOT NO") = CInt(txtLot.Text)
                    End If
                Else 'Bir satırdan bahsediyorsak ve eklemek istediğimiz satır buysa
                    ' Adding the same key again sums the quantities, so a row holding 2 plus a new
                    ' 3 becomes 5.
                    rowFound("MIKTAR") += mdblStokMiktar1
                End If
            Else
                'Seçilen satır yoksa YENISINI olustur (ve ekle)
                rowFound = mdsListe.Tables(0).NewRow()
                With rowFound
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
                mdsListe.Tables(0).Rows.Add(rowFound)
            End If

            ' AcceptChanges marks every row unchanged, so no Added or Modified row states remain
            ' after this point.
            mdsListe.AcceptChanges()
            lblToplam.Text = ToplamMiktar()
        Catch ex As Exception
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:ListeyeEkle" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try

        'Yeni bir ürüne geç
        BarkodTemizle()
    End Sub

    ''' <summary>
    ''' Sums MIKTAR over all list rows and formats the total with five decimals using default
    ''' regional settings, since -2 is TriState.UseDefault. An empty list gives a formatted zero,
    ''' while any exception, such as a null MIKTAR, returns the fixed text "0,000".
    ''' </summary>
    Private Function ToplamMiktar() As String
        Dim mcr As Double = 0
        Try
            For i As Integer = 0 To mdsListe.Tables(0).Rows.Count - 1
                mcr += mdsListe.Tables(0).Rows(i).Item("MIKTAR")
            Next
            Return FormatNumber(mcr, 5, -2, -2, -2)
        Catch ex As Exception
            Return "0,000"
        End Try
    End Function

    ''' <summary>
    ''' Validates the header in a fixed order: year, depot, product code, quantity text, converted
    ''' quantity, party code, then list state. The first failure resets the cursor, warns, returns
    ''' to tab 0 and gives False. After one True result the caller stores it in
    ''' mblnKontrolEvrakAnaBaslik, and every later call returns True without checking again.
    ''' </summary>
    Private Function KontrolEvrakAnaBaslik() As Boolean
        If mblnKontrolEvrakAnaBaslik Then Return True

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' Any date in a year earlier than the working year pstrYil is rejected; the same or later
        ' years pass, and pstrYil must be integer text for CInt.
        If dtpTarih.Value.Year < CInt(pstrYil) Then
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox("Geçmiş yıla veri girilemez.", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 0
            dtpTarih.Focus()
            Return False
        End If

        'Giriş deposu seçilmemiş miymiş
        If cmbSevkDepo.SelectedIndex = -1 Then
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox("Depo seçiniz.", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 0
            cmbSevkDepo.Focus()
            Return False
        End If

        'Ürün kodu girilmemiş miymiş
        If txtUrunKodu.Text = "" Then
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox("Ürün giriniz.", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 0
            UrunBulundu(False)
            Return False
        End If

        'Urün miktarı girilmemiş miymiş
        If txtUrunMiktar.Text = "" Then
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox("Ürün miktarını giriniz.", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 0
            txtUrunMiktar.Focus()
            Return False
        End If

        'Ürün miktarı doğru formatta ve sıfırdan büyük mü
        Try
            mdblUrunMiktar = Convert.ToDouble(txtUrunMiktar.Text)
            mdblUrunMiktar = MiktarHesapla(mstrUrunKodu, mintUrunBirimPntr, mdblUrunMiktar)
            If mdblUrunMiktar = 0 Then
                System.Windows.Forms.Cursor.Current = Cursors.Default
                MsgBox("Ürün miktarı sıfır olamaz.", MsgBoxStyle.Exclamation, "UYARI")
                TabControl1.SelectedIndex = 0
                txtUrunMiktar.Focus()
                Return False
            End If
        Catch ex As Exception
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox("Ürün miktarı hatalı.", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 0
            txtUrunMiktar.Focus()
            Return False
        End Try

        'Çıkan stok partili takip yapılıyor ve parti kodu girilmemiş miymiş
        If Not txtUrunKodu.Text.StartsWith("3") Then
            If txtUrunParti.Text = "" Then
                System.Windows.Forms.Cursor.Current = Cursors.Default
                MsgBox("Parti kodu giriniz!", MsgBoxStyle.Exclamation, "UYARI")
                TabControl1.SelectedIndex = 0
                txtUrunParti.Focus()
                Return False
            End If
        End If


        '---Listedeki 1. kayitin bir ustune bilgileri yazip uzerinden import'a baslanmali---
        If mdsListe.Tables(0).Rows.Count = 0 Then

            ' With an empty list and no job order code, ReceteyiGetir fills the list from the
            ' recipe; with a job order code already set, an empty list stops validation.
            If pstrIsEmriKodu = "" Then
                ReceteyiGetir()
            Else '--> Eğer reçete kullanılmayaçaksa ve el üyle reçete oluşturulmayacaksa load'dan mdsReceteye göre mdsListe dolmalı
                System.Windows.Forms.Cursor.Current = Cursors.Default
                MsgBox("Reçete boş!", MsgBoxStyle.Exclamation, "UYARI")
                TabControl1.SelectedIndex = 0
                Return False
            End If
        End If

        System.Windows.Forms.Cursor.Current = Cursors.Default
        Return True
    End Function


#End Region '-----------

#Region " Liste Eklemeler / Miktar Hesaplamalar (Dataset Düzenlemeden Önce) "


    ''' <summary>
    ''' Shared by four text boxes: selecting the whole text makes typing replace it, and the input
    ''' panel is switched on.
    ''' </summary>
    Private Sub txtMiktar_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.GotFocus, txtUrunParti.GotFocus, txtUrunMiktar.GotFocus, txtAciklama.GotFocus
        With CType(sender, TextBox)
            .Select(0, .TextLength)
        End With

        inputPanel1.Enabled = True
    End Sub

    Private Sub txtMiktar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMiktar.KeyPress, txtUrunMiktar.KeyPress
        ' The result of RestrictTxtDecimal becomes Handled, and True suppresses the keystroke.
        e.Handled = RestrictTxtDecimal(Asc(e.KeyChar))
    End Sub

    ''' <summary>
    ''' Enter here adds the item just as the Ekle button does; Escape toggles the input panel, as in
    ''' the other KeyDown handlers below.
    ''' </summary>
    Private Sub txtMiktar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMiktar.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Button_Ekle()
            Case Keys.Escape
                inputPanel1.Enabled = Not inputPanel1.Enabled
        End Select
    End Sub
    Private Sub txtAciklama_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAciklama.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                txtUrunParti.Focus()
            Case Keys.Escape
                inputPanel1.Enabled = Not inputPanel1.Enabled
        End Select
    End Sub

    ''' <summary>
    ''' Enter moves focus in a chain from quantity to description to party; Enter on party then runs
    ''' the header validation.
    ''' </summary>
    Private Sub txtUrunMiktar_KeydDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUrunMiktar.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                txtAciklama.Focus()
            Case Keys.Escape
                inputPanel1.Enabled = Not inputPanel1.Enabled
        End Select
    End Sub

    Private Sub txtUrunParti_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUrunParti.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' The result is kept in mblnKontrolEvrakAnaBaslik, so later calls skip the checks;
                ' only on success does focus move to tab 1 and the barcode box.
                mblnKontrolEvrakAnaBaslik = KontrolEvrakAnaBaslik()
                If mblnKontrolEvrakAnaBaslik Then
                    TabControl1.SelectedIndex = 1
                    txtBarkod.Focus()
                End If
            Case Keys.Escape
                inputPanel1.Enabled = Not inputPanel1.Enabled
        End Select
    End Sub

    Private Sub txtMiktar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.LostFocus, txtUrunParti.LostFocus, txtUrunMiktar.LostFocus, txtAciklama.LostFocus
    End Sub


    ''' <summary>
    ''' Keeps txtMiktar a usable number. Empty text or a lone comma becomes "1", selected for
    ''' overtyping. Two-character text with a leading zero loses the zero, so "05" becomes "5". A
    ''' second comma is dropped from the end, so "1,2," becomes "1,2". Each assignment raises
    ''' TextChanged again, but the rewritten text no longer meets these conditions, so the repeat
    ''' calls change nothing.
    ''' </summary>
    Private Sub txtMiktar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.TextChanged
        With txtMiktar
            If .TextLength = 0 Or .Text = "," Then
                .Text = 1
                .Select(0, 1)
            End If

            'Girilen ilk basamak sıfırsa ve peş peşe sıfır basmaya kalkıyorsa .. başa sıfır basmasını engelleriz
            If .Text.IndexOf(",") < 0 And .TextLength = 2 And .Text.StartsWith("0") Then
                .Text = .Text.Substring(1)
                .Select(1, 0)
            End If

            'Eğer virgül birden fazla ise sondakini sil
            If .Text.IndexOf(",") <> .Text.LastIndexOf(",") Then
                .Text = .Text.Substring(0, .Text.Length - 1)
                .Select(.TextLength, 0)
            End If
        End With
    End Sub

#End Region '-----------

#Region " Ekle Komut Butonu (Dataset Düzenlemesi Yapıyoruz) "

    Private Sub btnEkle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEkle.Click
        Button_Ekle()
    End Sub

    ''' <summary>
    ''' Checks the exit depot, then converts the typed quantity from the unit chosen in cmbBirim
    ''' through MiktarHesapla2, and then to the main unit through MiktarHesapla into
    ''' mdblStokMiktar1. A zero in either value stops the add, and the stock check decides whether
    ''' ListeyeEkle runs.
    ''' </summary>
    Private Sub Button_Ekle()
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        'Çıkış deposu seçilmemiş miymiş
        If cmbCikisDepo.SelectedIndex = -1 Or cmbCikisDepo.SelectedValue <= 0 Then
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox("Çıkış Depo seçiniz.", MsgBoxStyle.Exclamation, "UYARI")
            cmbCikisDepo.Focus()
            Exit Sub
        End If

        Try
            mdblStokMiktar = Convert.ToDouble(txtMiktar.Text)
            mdblStokMiktar = MiktarHesapla2(mstrStokKodu, CType(cmbBirim.SelectedValue, Integer), mdblStokMiktar, mintBirimPntr)
        Catch ex As Exception
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox("Hatalı miktar girişi.", MsgBoxStyle.Exclamation, "UYARI")
            txtMiktar.Focus()
            Exit Sub
        End Try

        'Ana birim üzerinden miktar hesaplanması
        mdblStokMiktar1 = MiktarHesapla(mstrStokKodu, mintBirimPntr, mdblStokMiktar)
        If mdblStokMiktar1 = 0 Or mdblStokMiktar = 0 Then
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox("Miktar sıfır olamaz!", MsgBoxStyle.Exclamation, "UYARI")
            Exit Sub
        End If

        ' The party-lot check applies only when both the global pblnPartiLotTakip and the stock's
        ' mblnStokPartiLotTakip are True; otherwise the general depot check runs.
        If pblnPartiLotTakip And mblnStokPartiLotTakip Then
            If DepodakiPartiliMiktarKontrol(mstrStokKodu, CInt(cmbCikisDepo.SelectedValue)) Then
                ListeyeEkle()
            End If
        Else
            Dim dblKontrolMiktar As Double = 0
            If mblnDuzelt Then
                dblKontrolMiktar = mdblStokMiktar1
            Else
                ' In add mode the check covers the new amount plus mdblOncekiMiktar, so 3 new with
                ' 4 previous checks 7; in edit mode only the new amount is checked, with
                ' mdblKayitliMiktar passed separately.
                dblKontrolMiktar = mdblStokMiktar1 + mdblOncekiMiktar
            End If

            If DepodakiMiktarKontrol(True, False, mstrStokKodu, mstrStokAdi, CInt(cmbCikisDepo.SelectedValue), dtpTarih.Value.Date, dtpTarih.Value.Date, dblKontrolMiktar, mdblKayitliMiktar) Then
                ListeyeEkle()
            Else
                ' A failed check clears the scanned item through BarkodTemizle instead of adding
                ' it.
                BarkodTemizle()
            End If

            System.Windows.Forms.Cursor.Current = Cursors.Default
        End If
    End Sub

    '------------------------------------------------------------------11 Aex 2011 De Parti Lot takipli ürünlerin mevcut miktar kontrolü yapılmak için yazıldı
    Private Function DepodakiPartiliMiktarKontrol(ByVal strStokKodu As String, ByVal intDepo As Integer) As Boolean
        ' Asks a stored procedure for the stock's available quantity in the given depot on the
        ' slip date, for the party and lot in the text boxes. The names joined with "|" follow the
        ' same order as objParameters, so the name at position n pairs with objParameters(n), and
        ' a new parameter needs an entry in both.
        Dim strParameters As String = ""
        Dim objParameters(4) As Object
        strParameters &= "@STOKKODU" : objParameters(0) = strStokKodu
        strParameters &= "|@DEPO" : objParameters(1) = intDepo
        strParameters &= "|@TARIH" : objParameters(2) = dtpTarih.Value.Date
        strParameters &= "|@PARTIKODU" : objParameters(3) = txtParti.Text
        strParameters &= "|@LOTNO" : objParameters(4) = txtLot.Text

        Dim dblMevcut As Double = 0

        Dim dsReturn As DataSet = WebServisIslem(0, "sp_EB_StokDepodakiPartiliMiktar", strParameters, objParameters)
        If Not (dsReturn Is Nothing) Then
            ' The first column of the first row is read as the available quantity.
            dblMevcut = CDbl(dsReturn.Tables(0).Rows(0).Item(0))

            ' A negative available quantity rejects the item in both edit and add mode.
            If dblMevcut < 0 Then
                System.Windows.Forms.Cursor.Current = Cursors.Default
                MsgBox(String.Format("Üretim için depoda yeterli {0} bulunmuyor!", mstrStokAdi), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "BİLGİ")
                BarkodTemizle()
                Return False
            Else
                If mblnDuzelt Then 'Eğer düzelt gibi direk bir kere kayıtlı miktara müdahale ediyorsak mdblKayıtlı miktar ı dedik kontrol yaparken
                    ' Edit mode counts the already recorded amount back in, so 2 available plus 3
                    ' recorded allows a new 5.
                    If dblMevcut + mdblKayitliMiktar >= mdblStokMiktar1 Then
                        Return True
                    Else
                        System.Windows.Forms.Cursor.Current = Cursors.Default
                        MsgBox(String.Format("Üretim için depoda yeterli {0} bulunmuyor!", mstrStokAdi), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "BİLGİ")
                    End If
                Else 'DÜzelt değilse mevcut *************** Ayrıca burdaki kontrol isteğine göre kaldırılabilskn tekrar düşülmeeli aslında
                    ' Add mode needs room for the new and previous amounts, so 6 available with 4
                    ' new and 3 previous fails, because 7 exceeds 6.
                    If dblMevcut >= mdblStokMiktar1 + mdblOncekiMiktar Then
                        Return True
                    Else
                        System.Windows.Forms.Cursor.Current = Cursors.Default
                        MsgBox(String.Format("Üretim için depoda yeterli {0} bulunmuyor!", mstrStokAdi), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "BİLGİ")
                    End If
                End If

            End If
        End If

        ' Each False result passes through BarkodTemizle exactly once; a Nothing dataset reaches
        ' this point and returns False without any message.
        BarkodTemizle()
        Return False
    End Function

    '============Ürünün gramaj çarpanlarının bulunduğu fonksiyon
    Private Function UrunCarpanlari() As Boolean
        ' Loads the ten multipliers CARPAN1 to CARPAN10 of product mstrUrunKodu into
        ' mdblMalCarpan(0) to (9). A missing column or a non-numeric value hides the status
        ' message, shows the error and returns False, and a Nothing dataset also gives False.
        Dim strParameters As String = ""
        Dim objParameters(0) As Object
        strParameters &= "@URUNKODU" : objParameters(0) = mstrUrunKodu
        Dim dsReturn As DataSet = WebServisIslem(0, "sp_EB_UrunCarpanSec", strParameters, objParameters)
        If Not (dsReturn Is Nothing) Then
            If dsReturn.Tables(0).Rows.Count > 0 Then
                Try
                    With dsReturn.Tables(0).Rows(0)
                        mdblMalCarpan(0) = CDbl(.Item("CARPAN1"))
                        mdblMalCarpan(1) = CDbl(.Item("CARPAN2"))
                        mdblMalCarpan(2) = CDbl(.Item("CARPAN3"))
                        mdblMalCarpan(3) = CDbl(.Item("CARPAN4"))
                        mdblMalCarpan(4) = CDbl(.Item("CARPAN5"))
                        mdblMalCarpan(5) = CDbl(.Item("CARPAN6"))
                        mdblMalCarpan(6) = CDbl(.Item("CARPAN7"))
                        mdblMalCarpan(7) = CDbl(.Item("CARPAN8"))
                        mdblMalCarpan(8) = CDbl(.Item("CARPAN9"))
                        mdblMalCarpan(9) = CDbl(.Item("CARPAN10"))
                    End With
                    Return True
                Catch ex As Exception
                    frmStatusMessage.Hide()
                    MsgBox("Hata! Blok:UrunCarpanlari" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
                    Return False
                End Try
            End If
        Else
            Return False
        End If
    End Function

    Private Function MuhasebeYuvarlama() As Boolean
        ' Reads the debit and credit rounding accounts for firm pintFirmaNo and year pstrYil into
        ' mstrBorcYuvarlama and mstrAlacakYuvarlama after trimming. It returns True only when both
        ' are non-blank, and a Nothing dataset gives False.
        Dim strParameters As String = ""
        Dim objParameters(1) As Object
        strParameters &= "FIRMANO" : objParameters(0) = pintFirmaNo
        strParameters &= "|YIL" : objParameters(1) = CInt(pstrYil)
        Dim dsReturn As DataSet = WebServisIslem(0, "sp_EB_MuhasebeYuvarlama", strParameters, objParameters)
        If Not (dsReturn Is Nothing) Then
            If dsReturn.Tables(0).Rows.Count > 0 Then
                Try
                    With dsReturn.Tables(0).Rows(0)
                        mstrBorcYuvarlama = .Item("BORC").ToString.Trim
                        mstrAlacakYuvarlama = .Item("ALACAK").ToString.Trim
                    End With

                    If mstrBorcYuvarlama = "" Or mstrAlacakYuvarlama = "" Then
                        frmStatusMessage.Hide()
                        MsgBox("Yuvaralama hesapları boş olamaz!", MsgBoxStyle.Critical, "UYARI")
                        Return False
                    End If

                    Return True
                Catch ex As Exception
                    frmStatusMessage.Hide()
                    MsgBox("Hata! Blok:MuhasebeYuvarlama" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
                    Return False
                End Try
            End If
        Else
            Return False
        End If
    End Function

#End Region '-----------

#End Region
End Class
End Namespace
