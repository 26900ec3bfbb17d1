' Drives order-waybill preparation by barcode. Scanning an order barcode loads its header through
' WebServisIslem, fills both the order and waybill headers, binds the dsListe grid, runs
' IrsaliyeSec and FarkKontrol, and marks the waybill as being prepared. Scanning a stock barcode
' looks the stock up, checks its unit against bytOkutmaParam, then finds or prepares a dsListe row
' in the shared field dr. Button_Ekle and ListeyeEkle convert and check the quantity before adding
' it to that row, and Button_Cikar hands a quantity to ListedenCikar. The fields strStokKodu, dr,
' blnMiktarOtomatik and the order flags carry state between these steps, so the stock lookup must
' run before ListedeVarYok, and ListedeVarYok before any add.
Namespace TORTALIX
Partial Public Class frm_SiparisIrsaliyeHazirlaDagitim
    Inherits System.Windows.Forms.Form

    Private Sub BarkoddanSiparisGetir()
        Cursor.Current = Cursors.WaitCursor

        'Oku
        dsBarkod = WebServisIslem(0, "sp_EB_FenbedorSiparisBaslik_1_SecBarkoddan", "@BARKOD", New Object() {txtSipBarkod.Text.Trim})

        'dsBarkod _____________________________________________________________________________
        If Not dsBarkod Is Nothing Then

            If dsBarkod.Tables(0).Rows.Count > 0 Then
                Dim drCek As DataRow = dsBarkod.Tables(0).Rows(0)
                ' The three flags are set from the first row only, and every later branch in this
                ' method and in EkranDuzenle reads them.
                blnIrsHazir = (drCek.Item("IRSALIYEDURUM") = IrsaliyeDurum.Hazirlandi)
                blnSiparisKapandi = (drCek.Item("DURUM") = SiparisDurum.Kapandi)
                blnSiparisSilindi = (drCek.Item("DURUM") = SiparisDurum.Silindi)
                drCek = Nothing

                'sipariş silinmişse ___________________________________________________________________
                If blnSiparisSilindi Then
                    Cursor.Current = Cursors.Default
                    ' A deleted order is rejected before any header field or grid binding changes.
                    MsgBox("Sipariş silinmiştir. İşlem yapılamaz!", 64, "BİLGİ")
                    Temizle()
                    Exit Sub
                End If

                ' The waybill header reuses the order's series, number and depot, but takes its
                ' customer from the FATMUS columns and its date from TESLIMTARIHI.
                With dsBarkod.Tables(0).Rows(0)
                    'siparis icin header doldur
                    strEximKodu = .Item("EXIMKODU")
                    bytSatisTipi = .Item("SATISTIPI")
                    dtpSipTarih.Value = .Item("TARIH")
                    txtSipCariKodu.Text = .Item("ASILMUSKODU") & " " & .Item("ASILMUSADI") 'ASILMUS veya FATMUS
                    txtSipNo.Text = .Item("EVRAKNO")
                    txtSipSeri.Text = .Item("EVRAKSERI")
                    cmbSipDepo.SelectedValue = .Item("DEPO")

                    'irsaliye icin header doldur
                    txtIrsCariKodu.Text = .Item("FATMUSKODU")
                    txtIrsCariAdi.Text = .Item("FATMUSADI")
                    txtIrsSeri.Text = .Item("EVRAKSERI")
                    txtIrsNo.Text = .Item("EVRAKNO")
                    cmbIrsDepo.SelectedValue = .Item("DEPO")
                    cmbIrsDoviz.SelectedValue = .Item("DOVIZCINSI")
                    dtpIrsTarih.Value = .Item("TESLIMTARIHI")
                End With

                ' The grid shows dsListe sorted by stock code. Rows cannot be deleted through the
                ' view, so removal has to go through ListedenCikar.
                Dim dv As DataView = dsListe.Tables(0).DefaultView
                dv.AllowDelete = False
                dv.Sort = "STOK KODU"
                grdListe.DataSource = dv

                ' If IrsaliyeSec fails, the form is cleared. For an open order, a FarkKontrol
                ' result of 1 also clears the form. A result of 3 leaves the loaded header in
                ' place and exits. A result of 0, or any other value, continues. Closed orders
                ' skip the difference check so they can still be viewed.
                If Not IrsaliyeSec() Then
                    Cursor.Current = Cursors.Default
                    Temizle()
                    txtSipBarkod.Text = ""
                    Exit Sub
                Else
                    If Not blnSiparisKapandi Then
                        'listede kalan olmaması lazım ____________________________________________________________
                        Select Case FarkKontrol()
                            Case 1
                                Cursor.Current = Cursors.Default
                                Temizle()
                                txtSipBarkod.Text = ""
                                Exit Sub
                            Case 0
                                'ok
                            Case 3 'Hayır
                                Cursor.Current = Cursors.Default
                                Exit Sub
                        End Select
                    End If
                End If

                'sipariş icin ekran duzenle _____________________________________________________________
                EkranDuzenle()

                'sipariş hazırlanıyor yap _______________________________________________________________
                SiparisDurumHazirlik(IrsaliyeDurum.Hazirlaniyor)
                ' Focus moves to the stock barcode box, where the stock-scanning path starts.
                txtBarkod.Focus()
            Else 'KAYIT BULUNAMADI
                Cursor.Current = Cursors.Default
                MsgBox("Kayıt bulunamadı!", 48, "UYARI")
                Temizle()
                txtSipBarkod.Text = ""
            End If 'DataSet dolu mu

        End If 'DataSet Null mı

        ' When WebServisIslem returns Nothing, no message is shown here and only the cursor is
        ' reset.
        Cursor.Current = Cursors.Default
    End Sub

#Region "Sipariş İrsaliye Birlştirilmiş"


    ''' <summary>
    ''' The form is laid out for the loaded order. Editing panels are shown only while the order is
    ''' open, and the order barcode panel is disabled so another order cannot be scanned over this
    ''' one.
    ''' </summary>
    Private Sub EkranDuzenle()
        TabControl1.SelectedIndex = 2 'listeye sekmesine zorla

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
        ' The status labels appear only for a waybill already marked as prepared. The closed-order
        ' message takes precedence, because the prepared message is skipped when the order is
        ' closed.
        lblDurum1.Visible = blnIrsHazir
        lblDurum2.Visible = blnIrsHazir

        'blnSipris kapandıysa ________________________________________________________
        If blnSiparisKapandi Then
            btnIrsaliyeBirlestir.Enabled = False
            btnIrsaliyeSil.Enabled = False
            lblDurum2.Text = "Sipariş kapanmıştır."
            MsgBox("Sipariş kapanmıştır. İşlem yapılamaz!", 64, "BİLGİ")
        End If

        'blnIrsHazir ise _____________________________________________________________
        If blnIrsHazir And Not blnSiparisKapandi Then
            lblDurum2.Text = "İrsaliye tamamlandı."
            MsgBox("İrsaliye tamamlandı olarak işaretlenmiştir!", 64, "BİLGİ")
        End If
    End Sub

    Private Sub txtBarkod_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBarkod.GotFocus
        ' In automatic-quantity mode the stock name label is hidden when the barcode box gets
        ' focus, and the grid's current row is unselected so a new scan does not look bound to it.
        If blnMiktarOtomatik And lblStokAdi.Visible Then lblStokAdi.Visible = False

        If grdListe.CurrentRowIndex > -1 Then grdListe.UnSelect(grdListe.CurrentRowIndex)
    End Sub

    Private Sub txtBarkod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBarkod.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Entering "0" clears the stock fields instead of looking anything up.
            If txtBarkod.Text = "0" Then
                BarkodTemizle()
                Exit Sub
            End If

            ' Only text exactly 13 characters long triggers a lookup, and a failed lookup is
            ' detected only through strStokKodu being empty. In automatic mode a found row is
            ' added at once. Otherwise the user types a quantity and presses btnEkle.
            If txtBarkod.TextLength = 13 Then

                BarkoddanStokGetir()
                If strStokKodu = "" Then
                    Exit Sub
                End If

                If ListedeVarYok() Then
                    If blnMiktarOtomatik Then
                        Button_Ekle()
                    End If
                End If
            End If
        End If

    End Sub

    Private Sub txtSipBarkod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSipBarkod.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' IrsaliyeTarihGuncelle runs after every 13-character order scan, even when the load
            ' was rejected, and a False result clears the form again.
            If txtSipBarkod.TextLength = 13 Then
                BarkoddanSiparisGetir()
                If Not IrsaliyeTarihGuncelle() Then
                    Temizle()
                    txtSipBarkod.Text = ""
                End If
            End If
        End If
    End Sub

    Private Sub chkMiktar_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMiktar.CheckedChanged
        ' Automatic mode hides the manual quantity and action panels, because each scan is added
        ' without a typed quantity.
        blnMiktarOtomatik = chkMiktar.Checked
        pnlIslemler.Visible = Not blnMiktarOtomatik
        pnlMiktar.Visible = Not blnMiktarOtomatik
        lblStokAdi.Visible = Not blnMiktarOtomatik
        If txtBarkod.Text <> "" Then BarkodTemizle()

        txtBarkod.Focus()
    End Sub

    Private Sub btnYeni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYeni.Click
        Button_Yeni()
    End Sub

#End Region 'Sipariş İrsaliye Birlştirilmiş

#Region "İrsaliyeye Ekle"

    ''' <summary>
    ''' The stock is looked up by the scanned barcode, and the stock fields used by ListedeVarYok
    ''' and ListeyeEkle are filled from the first row. A successful lookup leaves through Exit Sub,
    ''' keeping the barcode. Rejections, exceptions and a missing stock fall through to
    ''' BarkodTemizle.
    ''' </summary>
    Private Sub BarkoddanStokGetir()
        'Oku
        Dim objParam() As Object = {txtBarkod.Text}
        Dim ds As DataSet = WebServisIslem(0, "sp_EB_BarkoddanStokSec", "@BARKOD", objParam)

        'ds _________________________________________________________________
        If Not ds Is Nothing Then

            If ds.Tables(0).Rows.Count > 0 Then
                Try

                    With ds.Tables(0).Rows(0)
                        strStokKodu = .Item("STOK KODU")
                        strStokAnaGrup = .Item("ANAGRUP")
                        strStokAltGrup = .Item("ALTGRUP")
                        strStokAdi = .Item("STOK ADI")
                        If Not blnMiktarOtomatik Then lblStokAdi.Text = strStokAdi
                        intBirimPntr = .Item("BIRIM PNTR")
                        ' A unit pointer of 0 is treated as 1, so it passes the mode 1 check.
                        If intBirimPntr = 0 Then intBirimPntr = 1 '0-l, bir olabilir..!!

                        ' bytOkutmaParam restricts which unit may be scanned. Mode 1 accepts only
                        ' pointer 1, mode 2 accepts anything but 2, and mode 3 accepts only 2. For
                        ' example, mode 3 with BIRIM PNTR 3 is rejected as not a box barcode. In
                        ' automatic mode a rejection is logged through RaporEkle, and only mode 1
                        ' passes the stock code. In manual mode a message box is shown instead.
                        Select Case bytOkutmaParam
                            Case 1 'adet
                                If intBirimPntr <> 1 Then
                                    If chkMiktar.Checked Then
                                        RaporEkle(strStokKodu, 0, txtBarkod.Text, "Adet barkodu değil!", "Oku")
                                    Else
                                        MsgBox("Adet barkodu değil!", 48, "BARKOD OKU")
                                    End If
                                    ' Exit Try skips the unit list and the Exit Sub below, so the
                                    ' barcode is cleared.
                                    Exit Try
                                End If
                            Case 2 'paket
                                If intBirimPntr = 2 Then
                                    If chkMiktar.Checked Then
                                        RaporEkle("", 0, txtBarkod.Text, "Adet veya paket barkodu değil!", "Oku")
                                    Else
                                        MsgBox("Adet veya paket barkodu değil!", 48, "BARKOD OKU")
                                    End If
                                    Exit Try
                                End If
                            Case 3 'koli
                                If intBirimPntr <> 2 Then
                                    If chkMiktar.Checked Then
                                        RaporEkle("", 0, txtBarkod.Text, "Koli barkodu değil!", "Oku")
                                    Else
                                        MsgBox("Koli barkodu değil!", 48, "BARKOD OKU")
                                    End If
                                    Exit Try
                                End If
                        End Select

                        ' Each non-blank BIRIM1 to BIRIM4 column adds a row to dsBirim, whose
                        ' pointer is the column's digit. cmbBirim is then set to the stock's own
                        ' unit.
                        For Birim As Integer = 1 To 4 'birimler kocaman bir kuyruk yapıp ondan sonra binding..!!
                            If .Item("BIRIM" & Birim.ToString).ToString.Trim <> "" Then
                                Dim dr2 As DataRow = dsBirim.Tables(0).NewRow
                                dr2.Item("BIRIMPNTR") = Birim
                                dr2.Item("BIRIM") = .Item("BIRIM" & Birim.ToString)
                                dsBirim.Tables(0).Rows.Add(dr2)
                            End If
                        Next
                        cmbBirim.SelectedValue = intBirimPntr

                        'miktarlar _____________________________________________________
                        If pnlMiktar.Visible Then pnlMiktar.Enabled = Not blnMiktarOtomatik
                    End With
                    Exit Sub

                Catch ex As Exception
                End Try
            Else
                ' When no stock is found, automatic mode logs the miss and manual mode shows a
                ' message.
                If chkMiktar.Checked Then
                    RaporEkle("", 0, txtBarkod.Text, "Stok bulunamadı!", "Oku")
                Else
                    MsgBox(txtBarkod.Text & " barkodlu stok bulunamadı!", 48, "UYARI")
                End If
            End If 'ds nın datatable ını kontrol

        End If 'ds null mı kontrol

        BarkodTemizle()
    End Sub

    ''' <summary>
    ''' Sends one log row for the current order to the web service, carrying the stock, quantity,
    ''' reason, action, user and scan mode. CInt on txtSipNo throws for a non-numeric number, and
    ''' any exception is swallowed. When no DataSet comes back, a warning names the stock code, or
    ''' the barcode when the code is empty.
    ''' </summary>
    Private Sub RaporEkle(ByVal strStokKodu As String, ByVal dblMiktar As Double, ByVal strStokBarkodu As String, ByVal strAciklama As String, ByVal strEkleCikar As String)
        Try
            'Rapora Ekle _______________________________________________________
            Dim dsWSRapor As DataSet = WebServisIslem(1, "sp_EB_FenbedorSiparisRaporEkle", _
                    "@BARKOD|@EVRAKSERI|@EVRAKNO|@STOKKODU|@MIKTAR|@STOKBARKOD|@ACIKLAMA|@EKLECIKAR|@USERNO|@SIPOKUTMA", _
                    New Object() {txtSipBarkod.Text, txtSipSeri.Text, CInt(txtSipNo.Text), strStokKodu, dblMiktar, strStokBarkodu, _
                     strAciklama, strEkleCikar, pintUserNo, bytOkutmaParam})

            If dsWSRapor Is Nothing Then
                MsgBox("Son işlem gören stok " & IIf(strStokKodu = "", strStokBarkodu, strStokKodu), 48, "UYARI")
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Finds the scanned stock in dsListe, or prepares a new detached row, and leaves it in dr for
    ''' ListeyeEkle. It returns False, after clearing the barcode, only when an exception occurs.
    ''' </summary>
    Private Function ListedeVarYok() As Boolean

        If pnlIslemler.Visible Then pnlIslemler.Enabled = Not blnMiktarOtomatik
        dr = Nothing

        Try
            Dim pk(2) As Object
            ' Rows.Contains and Find with this array need dsListe's primary key to be ANAGRUP,
            ' ALTGRUP and STOK KODU, in that order.
            pk(0) = strStokAnaGrup : pk(1) = strStokAltGrup : pk(2) = strStokKodu

            If dsListe.Tables(0).Rows.Contains(pk) Then
                dr = dsListe.Tables(0).Rows.Find(pk)
                If Not blnMiktarOtomatik Then
                    ' Only non-zero counts are shown in the previous-quantity label. For example,
                    ' ADET 5, PAKET 0 and KOLI 2 produce "5A 2K".
                    lblOncekiMiktar.Text = CStr(IIf(dr("ADET") > 0, dr("ADET") & "A ", "") & _
                                        IIf(dr("PAKET") > 0, dr("PAKET") & "P ", "") & _
                                        IIf(dr("KOLI") > 0, dr("KOLI") & "K", ""))
                    btnSil.Enabled = True
                    btnCikar.Enabled = True
                    btnGrupSil.Enabled = True
                End If
            Else
                If Not blnMiktarOtomatik Then lblOncekiMiktar.Text = "0"
                ' The new row is not added to the table here. It is added in ListeyeEkle only
                ' after Sakla succeeds, so abandoned scans leave no empty rows.
                dr = dsListe.Tables(0).NewRow
                dr("STOK KODU") = strStokKodu
                dr("ANAGRUP") = strStokAnaGrup
                dr("ALTGRUP") = strStokAltGrup
                dr("STOK ADI") = strStokAdi
            End If

            btnEkle.Enabled = True
            txtMiktar.Focus()
            ListedeVarYok = True
        Catch ex As Exception
            BarkodTemizle()
            ListedeVarYok = False
        End Try
    End Function

    ''' <summary>
    ''' Validates the typed quantity, converts it to the base unit, checks depot stock, saves it,
    ''' and then adds the entered quantity to the unit column of dr.
    ''' </summary>
    Private Sub ListeyeEkle()
        Cursor.Current = Cursors.WaitCursor

        Try
            If strStokKodu = "" Then Exit Try
            Cursor.Current = Cursors.WaitCursor

            Dim dblMiktar As Double
            Try
                dblMiktar = Convert.ToDouble(txtMiktar.Text)
            Catch ex As Exception
                dblMiktar = 0
            End Try
            ' Text that cannot be parsed becomes 0 and is rejected like a typed zero. It is logged
            ' in automatic mode and shown in manual mode.
            If dblMiktar = 0 Then
                If chkMiktar.Checked Then
                    RaporEkle(strStokKodu, dblMiktar, txtBarkod.Text, "Miktar sıfır hesaplandı!", "Ekle")
                Else
                    MsgBox("Miktar sıfır hesaplandı!", 48, "UYARI")
                End If
                Cursor.Current = Cursors.Default
                BarkodTemizle()
                Exit Sub
            End If

            ' MiktarHesapla2 converts the quantity in the selected unit to the base unit, and a
            ' result of 0 is rejected the same way.
            Dim dblAnaBirimMiktar As Double = MiktarHesapla2(strStokKodu, cmbBirim.SelectedValue, dblMiktar, 1)
            If dblAnaBirimMiktar = 0 Then
                If chkMiktar.Checked Then
                    RaporEkle(strStokKodu, Convert.ToDouble(txtMiktar.Text), txtBarkod.Text, "Miktar sıfır hesaplandı!", "Ekle")
                Else
                    MsgBox("Miktar sıfır hesaplandı!", 48, "UYARI")
                End If
                Cursor.Current = Cursors.Default
                BarkodTemizle()
                Exit Sub
            End If

            ' The depot check and Sakla work on the base-unit quantity. The first argument is True
            ' only in manual mode.
            If DepodakiMiktarKontrol(Not chkMiktar.Checked, False, strStokKodu, strStokAdi, cmbSipDepo.SelectedValue, dtpIrsTarih.Value, dtpIrsTarih.Value, dblAnaBirimMiktar, 0) Then
                If Sakla(dblAnaBirimMiktar, True) Then
                    Select Case cmbBirim.SelectedValue
                        ' The entered quantity, not the base-unit one, is added to the column.
                        ' Unit 1 goes to ADET, 2 to KOLI and 3 to PAKET, and any other unit adds
                        ' nothing. For example, 4 in unit 3 adds 4 to PAKET.
                        Case 1 : dr("ADET") += dblMiktar
                        Case 2 : dr("KOLI") += dblMiktar
                        Case 3 : dr("PAKET") += dblMiktar
                    End Select

                    Dim pk(2) As Object
                    pk(0) = strStokAnaGrup : pk(1) = strStokAltGrup : pk(2) = strStokKodu
                    ' A row found by ListedeVarYok is already in the table, so the += above
                    ' updates it in place. Only a new row needs adding.
                    If Not dsListe.Tables(0).Rows.Contains(pk) Then
                        dsListe.Tables(0).Rows.Add(dr)
                    Else
                        'ilk stoktan sonra dr değişmiyor.
                    End If
                End If
            Else
                ' A failed depot check is logged here only in automatic mode.
                If chkMiktar.Checked Then
                    RaporEkle(strStokKodu, dblAnaBirimMiktar, txtBarkod.Text, "Depoda yeterli miktar yok!", "Ekle")
                End If
            End If

        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:ListeyeEkle" & vbNewLine & "Stok:" & strStokKodu & vbNewLine & ex.Message, 16, "HATA")
        End Try

        ' The barcode is cleared on every path that reaches the end, including after an error
        ' message.
        BarkodTemizle()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnEkle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEkle.Click
        Button_Ekle()
    End Sub

    ''' <summary>
    ''' Adding is refused for a waybill date before pdGnParTarihLimit, or when IrsaliyeTarihGuncelle
    ''' fails. FarkKontrol then decides: 1 exits and keeps the scanned barcode, 3 clears it, and 0
    ''' or any other value continues.
    ''' </summary>
    Private Sub Button_Ekle()
        If dtpIrsTarih.Value.Date < pdGnParTarihLimit Then
            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", 48, "UYARI")
            Exit Sub
        End If
        If Not IrsaliyeTarihGuncelle() Then Exit Sub

        Select Case FarkKontrol()
            Case 1
                Exit Sub
            Case 0
                'ok
            Case 3 'Hayır
                BarkodTemizle()
                Exit Sub
        End Select

        ListeyeEkle()
    End Sub

#End Region 'İrsaliyeye Ekle

#Region "İrsaliyeden Sil"

    Private Sub btnCikar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikar.Click
        Button_Cikar()
    End Sub

    Private Sub Button_Cikar()
        ' Button_Cikar checks btnCikar.Enabled itself, so calls that do not come from a click are
        ' refused while ListedeVarYok has not enabled removal.
        If Not btnCikar.Enabled Then Exit Sub

        If dtpIrsTarih.Value.Date < pdGnParTarihLimit Then
            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", 48, "UYARI")
            Exit Sub
        End If
        If Not IrsaliyeTarihGuncelle() Then Exit Sub

        ' The same date and difference checks as Button_Ekle apply before anything is removed.
        Select Case FarkKontrol()
            Case 1
                Exit Sub
            Case 0
                'ok
            Case 3 'Hayır
                BarkodTemizle()
                Exit Sub
        End Select

        Dim dblMiktar As Double
        Try
            dblMiktar = Convert.ToDouble(txtMiktar.Text)
        Catch ex As Exception
            dblMiktar = 0
        End Try

        ' Unparsable text becomes 0 and is refused, and the quantity goes to ListedenCikar as
        ' typed, in the selected unit.
        If dblMiktar = 0 Then
            Cursor.Current = Cursors.Default
            MsgBox("Miktar sıfır olamaz!", 48, "UYARI")
            Exit Sub
        End If

        ListedenCikar(dblMiktar)
    End Sub

#End Region 'İrsaliyeden Sil

End Class
End Namespace
