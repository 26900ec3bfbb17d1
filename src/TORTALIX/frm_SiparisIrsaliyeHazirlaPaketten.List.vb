' Builds a dispatch document from an order by scanning barcodes. A 13-character order barcode
' loads the order. Each 13-character stock barcode goes through BarkoddanStokGetir, then
' ListedeVarYok, then Button_Ekle, which leads to ListeyeEkle; Button_Cikar leads to
' ListedenCikar. The methods share form-level state: strStokKodu, strStokAnaGrup, strStokAltGrup,
' strStokAdi, intBirimPntr and the row dr. That state must be filled in that order, because the
' later methods read it and change dr in dsListe. When chkMiktar is checked (automatic mode),
' problems go to the server report through RaporEkle rather than message boxes.
Namespace TORTALIX
Partial Public Class frm_SiparisIrsaliyeHazirlaPaketten
    Inherits System.Windows.Forms.Form

#Region "SİPARİŞ SÜREÇ İŞLEMLERİ"
    Private Sub EkranDuzenle()

        ' Moves to the tab at index 2 and clears the barcode entry. The scan and edit panels are
        ' then shown only while blnSiparisKapandi is False, and the order-barcode panel is always
        ' disabled here.
        TabControl1.SelectedIndex = 2
        BarkodTemizle()
        pnlListeyeEkle.Enabled = Not blnSiparisKapandi
        pnlIslemler.Visible = Not blnSiparisKapandi
        pnlMiktar.Visible = Not blnSiparisKapandi
        pnlBarkod.Visible = Not blnSiparisKapandi
        btnYazdir.Enabled = True
        btnFark.Enabled = True
        btnHata.Enabled = True
        pnlSipBarkod.Enabled = False
        lblDurum1.Text = ""
        lblDurum2.Text = ""
        lblDurum1.Visible = blnIrsHazir
        lblDurum2.Visible = blnIrsHazir

        ' Both status labels were emptied above, so lblDurum2 ends with at most one message. A
        ' closed order wins, because the completed message below needs blnSiparisKapandi to be
        ' False.
        If blnSiparisKapandi Then
            pnlIrsaliyeIslemler.Enabled = False
            lblDurum2.Text = "Sipariş kapanmıştır."
            MsgBox("Sipariş kapanmıştır. İşlem yapılamaz!", 64, "BİLGİ")
        End If

        If blnIrsHazir And blnSiparisKapandi = False Then
            lblDurum2.Text = "İrsaliye tamamlandı."
            MsgBox("İrsaliye tamamlandı olarak işaretlenmiştir!", 64, "BİLGİ")
        End If

    End Sub
#End Region

#Region "BARKOD TARAT"
    'OTOMATİK DAVRANIŞ
    Private Sub txtBarkod_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBarkod.GotFocus
        If blnMiktarOtomatik And lblStokAdi.Visible Then
            lblStokAdi.Visible = False
        End If
        ' CurrentRowIndex is -1 when the grid has no current row, so UnSelect is only called for a
        ' real row.
        If grdListe.CurrentRowIndex > -1 Then grdListe.UnSelect(grdListe.CurrentRowIndex)
    End Sub

    Private Sub txtSipBarkod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSipBarkod.KeyDown
        ' Only Enter with exactly 13 characters loads an order; other lengths are ignored. If
        ' IrsaliyeTarihGuncelle then fails, the loaded order is thrown away by Temizle and the
        ' order barcode box is emptied.
        If e.KeyCode = Windows.Forms.Keys.Enter AndAlso txtSipBarkod.TextLength = 13 Then
            BarkoddanSiparisGetir()
            If IrsaliyeTarihGuncelle() = False Then
                Temizle()
                txtSipBarkod.Text = ""
                Exit Sub
            End If
        End If
    End Sub

    'Barkod tarat
    Private Sub txtBarkod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBarkod.KeyDown

        If e.KeyCode = Windows.Forms.Keys.Enter Then
            ' Typing "0" and pressing Enter works as a clear command instead of a lookup.
            If txtBarkod.Text = "0" Then
                BarkodTemizle()
                Exit Sub
            End If

            'Barkod tarat
            If txtBarkod.TextLength = 13 Then
                ' Only 13-character barcodes are looked up; any other length does nothing on
                ' Enter.
                BarkoddanStokGetir()

                ' Stops when the shared stock code is empty after the lookup, so ListedeVarYok is
                ' never run with an empty key.
                If strStokKodu = "" Then Exit Sub

                ' ListedeVarYok prepares dr. In automatic mode Button_Ekle runs at once with
                ' whatever is in txtMiktar, so ListeyeEkle must not also be called here. In manual
                ' mode the user enters a quantity and presses btnEkle.
                If ListedeVarYok() Then
                    If blnMiktarOtomatik Then
                        'stoğu otomatik listeye ekle (altta ListeyeEkle yapılmamalıdır!)
                        Button_Ekle()
                    End If
                End If

            End If


        End If

    End Sub

    'OTOMATİK DAVRANIŞ DEĞİŞTİR
    Private Sub chkMiktar_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMiktar.CheckedChanged
        ' Automatic mode hides the quantity and operations panels and the stock name. A partly
        ' entered barcode is cleared so it is not carried from one mode into the other.
        blnMiktarOtomatik = chkMiktar.Checked
        pnlIslemler.Visible = Not blnMiktarOtomatik
        pnlMiktar.Visible = Not blnMiktarOtomatik
        lblStokAdi.Visible = Not blnMiktarOtomatik

        If txtBarkod.Text <> "" Then
            BarkodTemizle()
        End If
        txtBarkod.Focus()
    End Sub

#End Region

#Region "YENİ"

    'Yeni'ye tıklandığında
    Private Sub btnYeni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYeni.Click
        Button_Yeni()
    End Sub

#End Region

#Region "BARKODDAN STOK GETİR"

    'Barkoddan stok getir
    Private Sub BarkoddanStokGetir()

        ' Asks the web service (call type 0) to run the barcode stored procedure and return a
        ' DataSet whose first table holds the matching stock.
        Dim ds As DataSet = WebServisIslem(0, "sp_EB_BarkoddanStokSec", "@BARKOD", New Object() {txtBarkod.Text})

        ' A Nothing result or an empty first table ends at Cikis. An empty table is first
        ' reported: logged with an empty stock code in automatic mode, or shown in a message box
        ' otherwise.
        If ds Is Nothing Then GoTo Cikis
        If ds.Tables(0).Rows.Count = 0 Then
            If chkMiktar.Checked Then
                RaporEkle("", 0, txtBarkod.Text, "Stok bulunamadı!", "Oku")
            Else
                MsgBox(txtBarkod.Text & " barkodlu stok bulunamadı!", 48, "UYARI")
            End If
            GoTo Cikis
        End If

        Try
            With ds.Tables(0).Rows(0)
                'Stok kodu, ana grup, alt grup, stok adı bul
                strStokKodu = .Item("STOK KODU")
                strStokAnaGrup = .Item("ANAGRUP")
                strStokAltGrup = .Item("ALTGRUP")
                strStokAdi = .Item("STOK ADI")
                If blnMiktarOtomatik = False Then
                    lblStokAdi.Text = strStokAdi
                End If
                'Paket pntr bul - STOKMLZ tablosu
                intBirimPntr = .Item("BIRIM PNTR")
                ' A unit pointer of 0 is treated as 1, the unit that the ADET column counts.
                If intBirimPntr = 0 Then intBirimPntr = 1

                ' pbytParamSipOkutma limits which unit may be scanned. 1 accepts only unit 1, 2
                ' rejects unit 2, and 3 accepts only unit 2; any other value accepts all units.
                ' Example: with setting 3, a barcode whose BIRIM PNTR is 3 is rejected as "Koli
                ' barkodu değil!".
                Select Case pbytParamSipOkutma

                    Case 1
                        If intBirimPntr <> 1 Then
                            If chkMiktar.Checked Then
                                RaporEkle(strStokKodu, 0, txtBarkod.Text, "Adet barkodu değil!", "Oku")
                            Else
                                MsgBox("Adet barkodu değil!", 48, "BARKOD OKU")
                            End If
                            GoTo Cikis
                        End If
                    Case 2
                        If intBirimPntr = 2 Then
                            If chkMiktar.Checked Then
                                RaporEkle("", 0, txtBarkod.Text, "Adet veya paket barkodu değil!", "Oku")
                            Else
                                MsgBox("Adet veya paket barkodu değil!", 48, "BARKOD OKU")
                            End If
                            GoTo Cikis
                        End If
                    Case 3
                        If intBirimPntr <> 2 Then
                            If chkMiktar.Checked Then
                                RaporEkle("", 0, txtBarkod.Text, "Koli barkodu değil!", "Oku")
                            Else
                                MsgBox("Koli barkodu değil!", 48, "BARKOD OKU")
                            End If
                            GoTo Cikis
                        End If
                End Select


                Dim drBirim As DataRow
                Dim intBirimNo As Integer
                ' Appends one dsBirim row for each non-blank column BIRIM1 to BIRIM4, using the
                ' column number as BIRIMPNTR. Example: BIRIM1 and BIRIM3 filled gives rows with
                ' pointers 1 and 3.
                For intBirimNo = 1 To 4
                    If (.Item("BIRIM" & intBirimNo.ToString)).ToString.Trim <> "" Then
                        drBirim = dsBirim.Tables(0).NewRow
                        drBirim.Item("BIRIMPNTR") = intBirimNo
                        drBirim.Item("BIRIM") = .Item("BIRIM" & intBirimNo.ToString)
                        dsBirim.Tables(0).Rows.Add(drBirim)
                    End If
                Next

                ' Preselects the scanned unit by its pointer value. The quantity panel stays
                ' editable only in manual mode.
                cmbBirim.SelectedValue = intBirimPntr
                If pnlMiktar.Visible Then
                    pnlMiktar.Enabled = Not blnMiktarOtomatik
                End If

            End With

        Catch excp As Exception
            ' Any failure while reading the row's columns or filling units ends the same way as a
            ' failed lookup.
            GoTo Cikis
        End Try


        ' The successful path returns here, so BarkodTemizle at Cikis runs only after a failed
        ' lookup or a rejected unit.
        Exit Sub
Cikis:
        BarkodTemizle()
    End Sub

#End Region

#Region "SIPARIS RAPOR EKLE"
    Private Sub RaporEkle(ByVal strStokKodu As String, ByVal dblMiktar As Double, ByVal strStokBarkodu As String, ByVal strAciklama As String, ByVal strEkleCikar As String)
        Try
            ' The names are one pipe-separated string matched to Param by position, so both lists
            ' must keep the same order and length.
            Dim strSPParams As String = "@BARKOD|@EVRAKSERI|@EVRAKNO|@STOKKODU|@MIKTAR|@STOKBARKOD|@ACIKLAMA|@EKLECIKAR|@USERNO|@SIPOKUTMA"
            ' CInt on txtSipNo throws for non-numeric text. The empty Catch below then ends the
            ' call with nothing logged and no message.
            Dim Param() As Object = {txtSipBarkod.Text, txtSipSeri.Text, CInt(txtSipNo.Text), strStokKodu, _
                                    dblMiktar, strStokBarkodu, strAciklama, strEkleCikar, pintUserNo, pbytParamSipOkutma}
            Dim dstReturn As DataSet = WebServisIslem(1, "sp_EB_FenbedorSiparisRaporEkle", strSPParams, Param)
            ' A Nothing reply tells the user the last stock handled: its code, or the scanned
            ' barcode when no code is known.
            If dstReturn Is Nothing Then MsgBox("Son işlem gören stok " & IIf(strStokKodu = "", strStokBarkodu, strStokKodu), 48, "UYARI")
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "STOK LİSTEDE VAR MI"
    'Stok listede var mı?
    Private Function ListedeVarYok() As Boolean
        If pnlIslemler.Visible Then pnlIslemler.Enabled = Not blnMiktarOtomatik
        ' dr is the form-level row that ListeyeEkle and ListedenCikar change later. It is reset
        ' here so a previous stock's row is never reused.
        dr = Nothing
        Try

            Dim consLst() As Object = {strStokAnaGrup, strStokAltGrup, strStokKodu}
            ' Contains and Find take key values by position, so dsListe's primary key must be
            ' ANAGRUP, ALTGRUP, STOK KODU in that order. Example label for an existing row with
            ' ADET 5, PAKET 0, KOLI 2: "5A 2K".
            If dsListe.Tables(0).Rows.Contains(consLst) Then
                dr = dsListe.Tables(0).Rows.Find(consLst)
                If Not blnMiktarOtomatik Then
                    lblOncekiMiktar.Text = IIf(dr.Item("ADET") > 0, dr.Item("ADET") & "A ", "") & _
                                            IIf(dr.Item("PAKET") > 0, dr.Item("PAKET") & "P ", "") & _
                                            IIf(dr.Item("KOLI") > 0, dr.Item("KOLI") & "K", "")
                    btnSil.Enabled = True : btnCikar.Enabled = True : btnGrupSil.Enabled = True
                End If
            Else
                If Not blnMiktarOtomatik Then lblOncekiMiktar.Text = "0"
                ' A new row is only built here, not added. ListeyeEkle adds it to the table after
                ' the save succeeds, so a failed save leaves no empty row.
                dr = dsListe.Tables(0).NewRow()
                dr.Item("STOK KODU") = strStokKodu
                dr.Item("ANAGRUP") = strStokAnaGrup
                dr.Item("ALTGRUP") = strStokAltGrup
                dr.Item("STOK ADI") = strStokAdi
            End If

            btnEkle.Enabled = True
            txtMiktar.Focus()
            ' True is returned for both found and new stock; False only when an exception
            ' occurred.
            Return True
        Catch ex As Exception
            BarkodTemizle()
            Return False
        End Try
    End Function
#End Region

#Region "LİSTEYE EKLE"
    'Listeye ekle
    Private Sub ListeyeEkle()
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Try

            ' Exit Try jumps to the cleanup at the end, so the barcode is still cleared.
            If strStokKodu = "" Then Exit Try
            'hesaplanan miktar 0 gelirse ilgili log ile ilgili değişkeni 0 bas.
            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            Dim dblMiktar As Double
            Try
                ' Non-numeric quantity text becomes 0 and is handled by the zero check below.
                dblMiktar = Convert.ToDouble(txtMiktar.Text)
            Catch ex As Exception
                dblMiktar = 0
            End Try

            If dblMiktar = 0 Then
                If chkMiktar.Checked Then
                    RaporEkle(strStokKodu, dblMiktar, txtBarkod.Text, "Miktar sıfır hesaplandı!", "Ekle")
                Else
                    MsgBox("Miktar sıfır hesaplandı!", 48, "UYARI")
                End If
                Windows.Forms.Cursor.Current = Cursors.Default
                BarkodTemizle()
                Exit Sub
            End If

            ' The result, dblAsilMiktar, is what the stock check and Sakla receive. The row
            ' columns below are still increased by the quantity in the chosen unit, dblMiktar.
            Dim dblAsilMiktar As Double = MiktarHesapla2(strStokKodu, cmbBirim.SelectedValue, dblMiktar, 1)
            If dblAsilMiktar = 0 Then
                If chkMiktar.Checked Then
                    RaporEkle(strStokKodu, Convert.ToDouble(txtMiktar.Text), txtBarkod.Text, "Miktar sıfır hesaplandı!", "Ekle")
                Else
                    MsgBox("Miktar sıfır hesaplandı!", 48, "UYARI")
                End If
                Windows.Forms.Cursor.Current = Cursors.Default
                BarkodTemizle()
                Exit Sub
            End If

            'STOKTA YETERLİ MİKTAR VAR MI? Yeni Yöntem Aktif
            If DepodakiMiktarKontrol(chkMiktar.Checked = False, False, strStokKodu, strStokAdi, 19, dtpIrsTarih.Value, dtpIrsTarih.Value, dblAsilMiktar, 0) Then
                'eğer miktar arttırılıyorsa ve depoda bu belge içinde var ise o çıkarılmalı
                If Sakla(dblAsilMiktar, True) Then
                    ' Runs only after the stock check and Sakla(…, True) succeed. The unit picks
                    ' the column: 1 ADET, 2 KOLI, 3 PAKET. Example: 4 entered in unit 3 adds 4 to
                    ' PAKET; any other unit changes no column.
                    Select Case cmbBirim.SelectedValue
                        Case 1
                            dr.Item("ADET") += dblMiktar
                        Case 2
                            dr.Item("KOLI") += dblMiktar
                        Case 3
                            dr.Item("PAKET") += dblMiktar
                    End Select
                    ' A row already in the table was changed in place. Only the unattached row
                    ' built by ListedeVarYok needs adding.
                    If dsListe.Tables(0).Rows.Contains(New Object() {strStokAnaGrup, strStokAltGrup, strStokKodu}) Then
                    Else
                        dsListe.Tables(0).Rows.Add(dr)
                    End If
                End If
            Else
                ' Only automatic mode logs a failed stock check here; manual mode shows nothing
                ' from this method.
                If chkMiktar.Checked Then RaporEkle(strStokKodu, dblAsilMiktar, txtBarkod.Text, "Depoda yeterli miktar yok!", "Ekle")
            End If

        Catch ex As Exception
            Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:ListeyeEkle" & vbNewLine & "Stok:" & strStokKodu & vbNewLine & ex.Message, 16, "HATA")
        End Try
        ' Every path that reaches the end clears the barcode and resets the cursor: success,
        ' failed check, Exit Try or exception.
        BarkodTemizle()
        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

#End Region

#Region "EKLE"

    Private Sub btnEkle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEkle.Click
        Button_Ekle()
    End Sub

    Private Sub Button_Ekle()
        'Ekle....
        If dtpIrsTarih.Value.Date < pdGnParTarihLimit Then
            ' Dates before pdGnParTarihLimit are blocked; nothing is saved or changed.
            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", 48, "UYARI")
        Else
            'İrsaliye tarihini günceleri. Ok dönüyorsa bişey yapma!
            If IrsaliyeTarihGuncelle() = False Then
                Exit Sub
            End If

            'Siparişi fark listesini karşılaştır, durum bilgilendir
            Select Case FarkKontrol()
                ' FarkKontrol 1 stops, 3 stops and clears the barcode, and 0 or any other value
                ' goes on to ListeyeEkle.
                Case 1
                    Exit Sub
                Case 0
                    'devam
                Case 3
                    BarkodTemizle()
                    Exit Sub
            End Select

            'Listeye ekle
            ListeyeEkle()

        End If
    End Sub

#End Region

#Region "STOK SİL / İRSALİYEDEN ÇIKAR"

    Private Sub btnCikar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikar.Click
        Button_Cikar()
    End Sub

    Private Sub Button_Cikar()
        'Çıkar ve Kısmi sipariş kapatma işlevleri çalışıyordur!
        If btnCikar.Enabled = False Then Exit Sub

        'Çıkar....
        If dtpIrsTarih.Value.Date < pdGnParTarihLimit Then
            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", 48, "UYARI")
        Else
            'İrsaliye tarihini günceleri. Ok dönüyorsa bişey yapma!
            If IrsaliyeTarihGuncelle() = False Then
                Exit Sub
            End If

            'Siparişi fark listesini karşılaştır, durum bilgilendir
            Select Case FarkKontrol()
                Case 1
                    Exit Sub
                Case 0
                    'devam
                Case 3
                    BarkodTemizle()
                    Exit Sub
            End Select

            Dim dblMiktar As Double
            Try
                ' Non-numeric or zero quantity is refused before ListedenCikar, with a message box
                ' even in automatic mode.
                dblMiktar = Convert.ToDouble(txtMiktar.Text)
            Catch ex As Exception
                dblMiktar = 0
            End Try
            If dblMiktar = 0 Then
                Windows.Forms.Cursor.Current = Cursors.Default
                MsgBox("Miktar sıfır olamaz!", 48, "UYARI")
                Exit Sub
            End If
            ListedenCikar(dblMiktar)

        End If
    End Sub


    'Seçilen miktardan girilen sayı kadar çıkar
    Private Sub ListedenCikar(ByVal dblMiktar As Double)
        Try
            If strStokKodu = "" Then Exit Try
            Windows.Forms.Cursor.Current = Cursors.WaitCursor

            'Önce listede herhangi birimden okutulan kadar var mı bakılacak!
            Dim blnListedeMiktarVar As Boolean = False

            'db seçimine göre karşılaştır
            Select Case cmbBirim.SelectedValue
                Case 1
                    ' The amount to remove is compared with the row in the same unit. Example:
                    ' KOLI 2 and removing 3 in unit 2 is refused. A unit other than 1 to 3 leaves
                    ' the flag False and is always refused.
                    blnListedeMiktarVar = (dblMiktar <= dr.Item("ADET"))

                Case 2
                    blnListedeMiktarVar = (dblMiktar <= dr.Item("KOLI"))
                Case 3
                    blnListedeMiktarVar = (dblMiktar <= dr.Item("PAKET"))
            End Select
            'okutulan miktar kadar bile yok ise:
            If blnListedeMiktarVar = False Then
                Windows.Forms.Cursor.Current = Cursors.Default
                MsgBox("Okutulan miktardan fazla!", 48, "UYARI")
                BarkodTemizle()
                Exit Sub
            End If

            Dim dblAsilMiktar As Double = MiktarHesapla2(strStokKodu, cmbBirim.SelectedValue, dblMiktar, 1)
            If dblAsilMiktar = 0 Then
                Windows.Forms.Cursor.Current = Cursors.Default
                MsgBox("Miktar sıfır hesaplandı!", 48, "UYARI")
                BarkodTemizle()
                Exit Sub
            End If

            ''eksiye düştüğünde engel koy! - Yeni Yöntem Aktif
            'STOKTA YETERLİ MİKTAR VAR MI?
            If DepodakiMiktarKontrol(True, False, strStokKodu, strStokAdi, cmbIrsDepo.SelectedValue, dtpIrsTarih.Value.Date, dtpIrsTarih.Value.Date, dblAsilMiktar, dblAsilMiktar) Then
                ' This stock check uses the depot chosen in cmbIrsDepo and date-only values. The
                ' row is reduced only if Sakla(…, False) also succeeds.
                If Sakla(dblAsilMiktar, False) Then
                    Select Case cmbBirim.SelectedValue
                        Case 1
                            dr.Item("ADET") -= dblMiktar
                        Case 2
                            dr.Item("KOLI") -= dblMiktar
                        Case 3
                            dr.Item("PAKET") -= dblMiktar
                    End Select
                    ' The row is deleted only once all three counts reach zero. It stays in the
                    ' table with its key, so Contains/Find treat it differently from a live row.
                    If dr.Item("ADET") = 0 And dr.Item("PAKET") = 0 And dr.Item("KOLI") = 0 Then dr.Delete()
                End If
            End If

        Catch ex As Exception
            Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:ListedenCikar" & vbNewLine & "Stok:" & strStokKodu, 16, "HATA")
        End Try
        BarkodTemizle()
        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

#End Region

#Region "SİL"
    Private Sub btnSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSil.Click
        Button_Sil()
    End Sub

    Private Sub Button_GrupSil()
        'Grubu sil....
        If btnGrupSil.Enabled = False Then Exit Sub

        ' Same date limit and date update as adding and removing. Here FarkKontrol 1 or 3 stops
        ' without clearing the barcode.
        If dtpIrsTarih.Value.Date < pdGnParTarihLimit Then
            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", 48, "UYARI")
        Else
            'İrsaliye tarihini günceleri. Ok dönüyorsa bişey yapma!
            If IrsaliyeTarihGuncelle() = False Then
                Exit Sub
            End If

            'Siparişi fark listesini karşılaştır, durum bilgilendir
            Select Case FarkKontrol()
                Case 1
                    Exit Sub
                Case 3
                    Exit Sub
            End Select

            ' Style 36 asks Yes/No with a question icon; 6 is Yes. A No answer skips straight to
            ' the cleanup.
            If MsgBox(strStokKodu & " kodlu stoğun dahil olduğu gruba ait tüm stokları silmek istediğinize emin misiniz?", 36, "GRUP SİL") = 6 Then
                'tüm grubu sil
                Dim strSonuc As String = ""
                ' Both data preparation steps must return True before the server call. The call's
                ' text result counts as failure when it starts with "Hata".
                If DatasetTabloHazirlaIrsDepoGrupSil() AndAlso SiparisDurumHazirlik(13) Then
                    strSonuc = SiparisIrsaliyeGrupSil(dsGrupSil, dsSipDurum)
                    Windows.Forms.Cursor.Current = Cursors.Default
                    If Not strSonuc.StartsWith("Hata") Then
                        ' After a group delete the dispatch operations panel is disabled, and only
                        ' the local list is brought in line below.
                        pnlIrsaliyeIslemler.Enabled = False
                        MsgBox("Grup silindi.", 64, "GRUP SİL")
                        Dim newDt As New DataTable
                        ' Filters a merged copy of the list table so rows can be deleted from the
                        ' real table while the copy is walked. Single quotes are doubled so group
                        ' names with apostrophes keep the filter valid.
                        newDt.Merge(dsListe.Tables(0))
                        'newDtr filtreleme yap
                        Dim myView As DataView = newDt.DefaultView
                        myView.RowFilter = "ANAGRUP='" & Replace(strStokAnaGrup, "'", "''") & "' AND ALTGRUP='" & Replace(strStokAltGrup, "'", "''") & "'"
                        Dim intCurrRow As Integer
                        ' Each filtered row's three key values are used to find and delete the
                        ' matching row in dsListe.
                        For intCurrRow = 0 To myView.ToTable().Rows.Count - 1
                            Dim cparams(2) As Object
                            cparams(0) = myView.ToTable().Rows(intCurrRow).Item("ANAGRUP")
                            cparams(1) = myView.ToTable().Rows(intCurrRow).Item("ALTGRUP")
                            cparams(2) = myView.ToTable().Rows(intCurrRow).Item("STOK KODU")
                            Dim drSil As DataRow = dsListe.Tables(0).Rows.Find(cparams)
                            If Not drSil Is Nothing Then
                                drSil.Delete()
                            Else
                                ' When a key is not found, the order is cleared and its barcode
                                ' written back after an empty value, so the text really changes.
                                ' The method then returns without the cleanup below.
                                MsgBox("nothing")
                                'gerçi önceki versiyonlarda bazen 'nothing' hatası veriyordu, şimdi verirse, basitçe sipariş işlemini sıfırla, ön temizlik yap
                                Dim strSipNo As String = txtSipBarkod.Text
                                Temizle()
                                txtSipBarkod.Text = ""
                                txtSipBarkod.Text = strSipNo
                                Exit Sub
                            End If
                        Next
                    Else
                        MsgBox("Grup silinemedi!", 16, "HATA")
                    End If
                End If
            End If
            ' Reached after a Yes or a No answer, unless a key was not found above.
            BarkodTemizle()
            Windows.Forms.Cursor.Current = Cursors.Default

        End If
    End Sub
#End Region


End Class
End Namespace
