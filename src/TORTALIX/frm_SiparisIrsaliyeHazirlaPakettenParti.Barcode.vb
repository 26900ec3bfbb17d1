' Turns two kinds of scanned barcode into form state for preparing an order's waybill. A
' 13-character order barcode in txtSipBarkod loads the order header through WebServisIslem, fills
' the order and waybill fields, binds the item grid and applies the deleted, closed and prepared
' checks. Item barcodes in txtBarkod are split into a 13-character stock barcode and a trailing
' party code, looked up, and either added at once (automatic mode, chkMiktar checked) or left for
' a typed quantity. In automatic mode most problems are logged through RaporEkle instead of shown
' in a message box. ListeyeEkle adds to the form-level row dr without setting it, so ListedeVarYok
' must first point dr at the row for the same key.
Imports System.Data.SqlServerCe

Namespace TORTALIX
Partial Public Class frm_SiparisIrsaliyeHazirlaPakettenParti
    Inherits System.Windows.Forms.Form

#Region "Değişkenler"

#End Region

#Region "Local Fonksiyonlar"

    ''' <summary>
    ''' Loads the order for the barcode in txtSipBarkod and passes it through a series of gates. A
    ''' deleted order clears the form. A failed IrsaliyeSec clears the form and the barcode.
    ''' FarkKontrol runs only for open orders. Only an order that passes every gate reaches
    ''' EkranDuzenle and gets focus on the item barcode box.
    ''' </summary>
    Private Sub BarkoddanSiparisGetir()
        Cursor.Current = Cursors.WaitCursor

        'sp_EB_FenbedorSiparisBaslik_1_SecBarkoddan (@BARKOD nvarchar(50))
        Const strParamAdi As String = "@BARKOD"
        ' Parameter names and values are matched by position, so a single name needs a one-element
        ' value array.
        Dim intParamDegeri(0) As Object

        intParamDegeri(0) = txtSipBarkod.Text.Trim
        ' The result is kept in the form-level dsBarkod. If it is Nothing, everything below is
        ' skipped except the cursor reset, and no message is shown.
        dsBarkod = WebServisIslem(0, "sp_EB_FenbedorSiparisBaslik_1_SecBarkoddan", strParamAdi, intParamDegeri)

        If Not dsBarkod Is Nothing Then

            If dsBarkod.Tables(0).Rows.Count > 0 Then

                With dsBarkod.Tables(0).Rows(0)

                    ' These flags are form-level state. EkranDuzenle reads them later to decide
                    ' which panels and messages to show.
                    blnIrsHazir = (.Item("IRSALIYEDURUM") = IrsaliyeDurum.Hazirlandi)
                    blnSiparisKapandi = (.Item("DURUM") = SiparisDurum.Kapandi)
                    blnSiparisSilindi = (.Item("DURUM") = SiparisDurum.Silindi)

                End With

                ' A deleted order stops here, before any field is filled.
                If blnSiparisSilindi = True Then
                    Cursor.Current = Cursors.Default
                    MsgBox("Sipariş silinmiştir. İşlem yapılamaz!", MsgBoxStyle.Information, "BİLGİ")
                    Temizle()
                    Exit Sub
                End If

                With dsBarkod.Tables(0).Rows(0)

                    strEximKodu = .Item("EXIMKODU")

                    bytSatisTipi = .Item("SATISTIPI")

                    dtpSipTarih.Value = .Item("TARIH")
                    dtpTeslimTarihi.Value = .Item("TESLIMTARIHI")

                    txtSipCariKodu.Text = .Item("ASILMUSKODU")
                    txtSipCariAdi.Text = .Item("ASILMUSADI")

                    txtSipNo.Text = .Item("EVRAKNO")
                    txtSipSeri.Text = .Item("EVRAKSERI")

                    cmbSipDoviz.SelectedValue = .Item("DOVIZCINSI")
                    ' The order depot is always set to 19, whatever the record holds. The waybill
                    ' depot below comes from pintGnParSipKarsilamaDepo instead.
                    cmbSipDepo.SelectedValue = 19


                    txtIrsCariKodu.Text = .Item("FATMUSKODU")
                    txtIrsCariAdi.Text = .Item("FATMUSADI")

                    ' The waybill reuses the order number, and its series is the order series with
                    ' "I" in front. For example, series "A" with number 120 gives waybill series
                    ' "IA" and number 120.
                    txtIrsSeri.Text = "I" & .Item("EVRAKSERI")
                    txtIrsNo.Text = .Item("EVRAKNO")

                    cmbIrsDepo.SelectedValue = pintGnParSipKarsilamaDepo
                    cmbIrsDoviz.SelectedValue = .Item("DOVIZCINSI")
                    ' The waybill date is taken from the delivery date, not the order date.
                    dtpIrsTarih.Value = .Item("TESLIMTARIHI")

                End With

                'Datagrid'i sipariş bekleyene göre çağırıyor
                Dim dvList As DataView = dsListe.Tables(0).DefaultView
                ' The grid binds to dsListe's default view sorted by stock code. Because deleting
                ' is turned off, rows cannot be removed through the bound view.
                dvList.AllowDelete = False

                dvList.Sort = "STOK KODU"
                grdListe.DataSource = dvList


                ' If IrsaliyeSec returns False, both the form and the order barcode are cleared,
                ' so the next scan starts fresh.
                If Not IrsaliyeSec() Then
                    Cursor.Current = Cursors.Default
                    Temizle()
                    txtSipBarkod.Text = ""
                    Exit Sub
                End If

                '*********************************************
                If blnSiparisKapandi = False Then
                    ' Only the values 1 and 3 stop here. A result of 1 clears the form. A result
                    ' of 3 stops but keeps the loaded order on screen. Any other value, including
                    ' 0, goes on to screen setup.
                    Select Case FarkKontrol()
                        Case 1
                            Cursor.Current = Cursors.Default
                            Temizle()
                            txtSipBarkod.Text = ""
                            Exit Sub

                        Case 0

                        Case 3
                            Cursor.Current = Cursors.Default
                            Exit Sub

                    End Select
                End If
                '*********************************************

                EkranDuzenle()
                ' Runs only after every gate above has passed.
                SiparisDurumHazirlik(11)

                txtBarkod.Focus()
            Else
                ' No matching row means a warning, and the order barcode is emptied for a new
                ' scan.
                Cursor.Current = Cursors.Default
                MsgBox("Kayıt bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
                Temizle()
                txtSipBarkod.Text = ""
            End If

        End If

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Switches to the third tab, clears the item barcode and locks the order barcode panel. The
    ''' item-entry panels are enabled or shown only for open orders. A closed order also disables
    ''' the waybill operations and shows only the closed message. The "prepared" message appears
    ''' only when the waybill is prepared and the order is still open.
    ''' </summary>
    Private Sub EkranDuzenle()

        'Sekme
        TabControl1.SelectedIndex = 2

        'Barkod Temizle
        BarkodTemizle()

        'Panel
        pnlListeyeEkle.Enabled = Not blnSiparisKapandi
        pnlIslemler.Visible = Not blnSiparisKapandi
        pnlMiktar.Visible = Not blnSiparisKapandi
        pnlBarkod.Visible = Not blnSiparisKapandi

        'Buttonlar
        btnYazdir.Enabled = True
        btnFark.Enabled = True
        btnHata.Enabled = True

        'Panel
        pnlSipBarkod.Enabled = False

        'Durum
        lblDurum1.Text = ""
        lblDurum2.Text = ""

        ' The status labels are visible only when the waybill is marked prepared. So the
        ' closed-order text set below can be seen only when both flags hold.
        lblDurum1.Visible = blnIrsHazir
        lblDurum2.Visible = blnIrsHazir

        'Durum'a göre yapılacak işlemler...
        '------------------------------------------------------------
        If blnSiparisKapandi = True Then
            pnlIrsaliyeIslemler.Enabled = False
            lblDurum2.Text = "Sipariş kapanmıştır."
            MsgBox("Sipariş kapanmıştır. İşlem yapılamaz!", MsgBoxStyle.Information, "BİLGİ")
        End If

        If blnIrsHazir And Not blnSiparisKapandi Then
            lblDurum2.Text = "İrsaliye tamamlandı."
            MsgBox("İrsaliye tamamlandı olarak işaretlenmiştir!", MsgBoxStyle.Information, "BİLGİ")
        End If


    End Sub

#End Region

#Region "Button Events"

#End Region

#Region "Textbox Events"

    ''' <summary>
    ''' In automatic mode the stock name label is hidden on focus. The current grid row is also
    ''' deselected, so no old row stays highlighted during scanning.
    ''' </summary>
    Private Sub txtBarkod_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBarkod.GotFocus

        If blnMiktarOtomatik And lblStokAdi.Visible Then
            lblStokAdi.Visible = False
        End If

        If grdListe.CurrentRowIndex > -1 Then
            grdListe.UnSelect(grdListe.CurrentRowIndex)
        End If

    End Sub

    ''' <summary>
    ''' Enter is the end-of-scan signal that triggers processing.
    ''' </summary>
    Private Sub txtBarkod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBarkod.KeyDown
        If e.KeyCode = Keys.Enter Then
            BarkodOkundu()
        End If
    End Sub

    ''' <summary>
    ''' Splits the scanned text into a stock barcode and a party code. For example,
    ''' "1234567890123P01" gives stock barcode "1234567890123" and party "P01". Text shorter than 13
    ''' characters is cleared. Exactly 13 characters is cleared in automatic mode. In manual mode it
    ''' continues with whatever strPartiKodu holds after BarkodTemizle1.
    ''' </summary>
    Private Sub BarkodOkundu()

        Dim intSonBirimPntr As Integer = 0
        Dim intSonLotNo As Integer = 0

        Call BarkodTemizle1()

        'Gelen barkod kısmını temizle
        If txtBarkod.TextLength >= 13 Then
            strStokBarkodu = txtBarkod.Text.Substring(0, 13)
            strStokBarkodu = txtBarkod.Text.Substring(0, 13)
        Else
            BarkodTemizle()
            Exit Sub
        End If

        'Partilot barkodu ayır
        If txtBarkod.TextLength > 13 Then
            strPartiKodu = txtBarkod.Text.Substring(13)
            strPartiKodu = txtBarkod.Text.Substring(13)
        Else
            If chkMiktar.Checked = True Then
                BarkodTemizle()
                Exit Sub
            End If
        End If

        ' The box is rewritten to hold only the stock barcode. The party part is shown separately
        ' in txtParti.
        txtBarkod.Text = strStokBarkodu

        ' The lookup returns its results through ByRef parameters typed As String. The Integer
        ' locals are converted on the way in and converted back when the call returns.
        If BarkoddanStokGetir(strStokBarkodu, strStokKodu, strStokAdi, intSonBirimPntr, blnStokPartiLotTakip, strPartiKodu, intSonLotNo, strRaf, strStokAnaGrup, strStokAltGrup) Then

            ' A lot-tracked stock opens the party panel. It is added automatically only when a
            ' party code was scanned and automatic mode is on; otherwise the user completes the
            ' party entry. A stock without lot tracking is added at once in automatic mode, or
            ' opens the quantity panel in manual mode.
            If blnStokPartiLotTakip Then

                pnlPartiLot.Enabled = True
                txtParti.Focus()

                txtParti.Text = strPartiKodu
                txtParti.Tag = 0

                If strPartiKodu <> "" And blnMiktarOtomatik Then
                    Call Button_Ekle(strStokBarkodu, strStokKodu, strStokAdi, intSonBirimPntr, blnStokPartiLotTakip, strPartiKodu, intSonLotNo, strRaf, strStokAnaGrup, strStokAltGrup)
                End If

            Else

                pnlPartiLot.Enabled = False

                If blnMiktarOtomatik Then
                    Call Button_Ekle(strStokBarkodu, strStokKodu, strStokAdi, intSonBirimPntr, blnStokPartiLotTakip, strPartiKodu, intSonLotNo, strRaf, strStokAnaGrup, strStokAltGrup)
                Else
                    pnlMiktar.Visible = True
                    pnlMiktar.Enabled = True
                    txtMiktar.Focus()
                End If

            End If


        End If

    End Sub

    ''' <summary>
    ''' Only a barcode of exactly 13 characters is processed on Enter. IrsaliyeTarihGuncelle runs
    ''' after the load whether or not the load succeeded, and False clears the form.
    ''' </summary>
    Private Sub txtSipBarkod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSipBarkod.KeyDown

        If e.KeyCode = Keys.Enter Then

            If txtSipBarkod.TextLength = 13 Then

                BarkoddanSiparisGetir()

                If Not IrsaliyeTarihGuncelle() Then
                    Temizle()
                    txtSipBarkod.Text = ""
                    Exit Sub
                End If

            End If

        End If

    End Sub

    Private Sub txtSipBarkod_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSipBarkod.TextChanged

    End Sub

#End Region

#Region "CheckBox Events"

    ''' <summary>
    ''' Turning on automatic mode hides the manual quantity and operation panels and the stock name.
    ''' Any half-processed item barcode is cleared, so the next scan follows the new mode.
    ''' </summary>
    Private Sub chkMiktar_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMiktar.CheckedChanged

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

#Region "MenuItem Events"

    ''' <summary>
    ''' Delegates entirely to Button_Yeni.
    ''' </summary>
    Private Sub btnYeni_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnYeni.Click
        Button_Yeni()
    End Sub

#End Region

#Region "Fonksiyonlar"

    ''' <summary>
    ''' Looks up a stock by barcode and fills the ByRef outputs. For the FENBEDOR firm it checks the
    ''' unit pointer against pbytParamSipOkutma. Mode 1 requires 1, mode 2 rejects 2, mode 3
    ''' requires 2, and other modes skip the check. A rejection, an exception or a missing row all
    ''' fall through to BarkodTemizle and end without a Return, so the function gives False. Success
    ''' returns True before that clearing runs.
    ''' </summary>
    Private Function BarkoddanStokGetir(ByRef strStokBarkodu As String, ByRef strStokKodu As String, ByRef strStokAdi As String, ByRef intBirimPntr As String, _
                                        ByRef blnStokPartiLotTakip As String, ByRef strPartiKodu As String, ByRef intLotNo As String, ByRef strRaf As String, _
                                        ByRef strStokAnaGrup As String, ByRef strStokAltGrup As String) As Boolean

        'sp_EB_BarkoddanStokSec (@BARKOD NVARCHAR(50))
        Dim dsStok As DataSet
        Const strParamAdi As String = "@BARKOD"
        Dim strDegerler(0) As Object
        strDegerler(0) = strStokBarkodu
        dsStok = WebServisIslem(0, "sp_EB_BarkoddanStokSec", strParamAdi, strDegerler)

        If Not dsStok Is Nothing Then

            If dsStok.Tables(0).Rows.Count > 0 Then

                Try

                    With dsStok.Tables(0).Rows(0)

                        strStokKodu = .Item("STOK KODU")
                        strStokAnaGrup = .Item("ANAGRUP")
                        strStokAltGrup = .Item("ALTGRUP")
                        strStokAdi = .Item("STOK ADI")

                        If Not blnMiktarOtomatik Then
                            lblStokAdi.Text = strStokAdi
                        End If

                        intBirimPntr = .Item("BIRIM PNTR")

                        ' A unit pointer of 0 is treated as 1, so a stock whose row holds 0 is
                        ' handled as unit 1 by the mode checks and the combo.
                        If CDbl(intBirimPntr) = 0 Then
                            intBirimPntr = 1
                        End If
                        intBirimPntr = intBirimPntr

                        If pstrIniFirma = "FENBEDOR" Then

                            Select Case pbytParamSipOkutma

                                Case 1

                                    If intBirimPntr <> 1 Then
                                        If chkMiktar.Checked = True Then
                                            Call RaporEkle(strStokKodu, "", 0, 0, strStokBarkodu, "Adet barkodu değil!", "Oku")
                                        Else
                                            MsgBox("Adet barkodu değil!", MsgBoxStyle.Exclamation, "BARKOD OKU")
                                        End If
                                        Exit Try
                                    End If

                                Case 2

                                    If intBirimPntr = 2 Then 'paket
                                        If chkMiktar.Checked = True Then
                                            Call RaporEkle(strStokKodu, "", 0, 0, strStokBarkodu, "Adet veya paket barkodu değil!", "Oku")
                                        Else
                                            MsgBox("Adet veya paket barkodu değil!", MsgBoxStyle.Exclamation, "BARKOD OKU")
                                        End If
                                        Exit Try
                                    End If

                                Case 3

                                    If intBirimPntr <> 2 Then 'koli
                                        If chkMiktar.Checked = True Then
                                            Call RaporEkle(strStokKodu, "", 0, 0, strStokBarkodu, "Koli barkodu değil!", "Oku")
                                        Else
                                            MsgBox("Koli barkodu değil!", MsgBoxStyle.Exclamation, "BARKOD OKU")
                                        End If
                                        Exit Try
                                    End If

                            End Select

                        End If


                        'Birimleri datatable'e aktar
                        For intSayac As Integer = 1 To 4

                            If .Item("BIRIM" & intSayac.ToString).ToString.Trim <> "" Then

                                Dim dr As DataRow
                                dr = dsBirim.Tables(0).NewRow

                                dr("BIRIMPNTR") = intSayac
                                dr("BIRIM") = .Item("BIRIM" & intSayac.ToString)

                                dsBirim.Tables(0).Rows.Add(dr)

                            End If

                        Next

                        ' The unit combo is set to the stock's own unit pointer. Lot tracking is
                        ' on only when DETAY TAKIP equals 2.
                        cmbBirim.SelectedValue = CInt(intBirimPntr)
                        blnStokPartiLotTakip = (.Item("DETAY TAKIP") = 2)
                        blnStokPartiLotTakip = blnStokPartiLotTakip

                    End With

                    Return True

                Catch ex As Exception
                    ' An error is logged in automatic mode and shown with its message in manual
                    ' mode. The function then returns False.
                    If chkMiktar.Checked = True Then
                        Call RaporEkle(strStokKodu, "", 0, 0, strStokBarkodu, "Hata! Blok:BarkoddanStokGetir", "Oku")
                    Else
                        MsgBox("Hata! Blok:BarkoddanStokGetir" & vbCrLf & _
                               "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
                    End If
                    Exit Try
                End Try

            Else
                ' In manual mode the message uses the full txtBarkod text, which by now holds only
                ' the 13-character stock barcode.
                If chkMiktar.Checked = True Then
                    Call RaporEkle(strStokKodu, "", 0, 0, strStokBarkodu, "Stok bulunamadı!", "Oku")
                Else
                    MsgBox(txtBarkod.Text & " barkodlu stok bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
                End If
            End If

        End If

        BarkodTemizle()

    End Function

    ''' <summary>
    ''' Sends one log line to the server. Each of the twelve pipe-separated parameter names pairs
    ''' with the value at the same index. The order number goes through CInt, so non-numeric text
    ''' throws. Any exception here is swallowed, so logging never interrupts scanning.
    ''' </summary>
    Private Sub RaporEkle(ByVal strStokKodu As String, ByVal strParti As String, ByVal intLot As Integer, ByVal dblMiktar As Double, ByVal strStokBarkodu As String, ByVal strAciklama As String, ByVal strEkleCikar As String)

        Try
            'sp_EB_FenbedorSiparisRaporEklePL
            Const strParamAdi As String = "@BARKOD|@EVRAKSERI|@EVRAKNO|@STOKKODU|@PARTI|@LOT|@MIKTAR|@STOKBARKOD|@ACIKLAMA|@EKLECIKAR|@USERNO|@SIPOKUTMA"
            Dim strDegerler(11) As Object
            strDegerler(0) = txtSipBarkod.Text
            strDegerler(1) = txtSipSeri.Text
            strDegerler(2) = CInt(txtSipNo.Text)
            strDegerler(3) = strStokKodu
            strDegerler(4) = strParti
            strDegerler(5) = intLot
            strDegerler(6) = dblMiktar
            strDegerler(7) = strStokBarkodu
            strDegerler(8) = strAciklama
            strDegerler(9) = strEkleCikar
            strDegerler(10) = pintUserNo
            strDegerler(11) = pbytParamSipOkutma
            WebServisIslem(1, "sp_EB_FenbedorSiparisRaporEklePL", strParamAdi, strDegerler)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtBarkod_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBarkod.TextChanged
    End Sub

    ''' <summary>
    ''' Builds a five-part key from main group, sub group, stock code, party and lot. Rows.Contains
    ''' and Rows.Find need dsListe's primary key to be these columns in this order. If a row with
    ''' the key exists, dr points to it and the earlier quantities are shown, e.g. ADET 5 and PAKET
    ''' 2 give "5A 2P ". If not, dr becomes a new row with the identity fields filled but is not
    ''' added to the table yet.
    ''' </summary>
    Private Function ListedeVarYok(ByRef strStokBarkodu As String, ByRef strStokKodu As String, ByRef strStokAdi As String, ByRef intBirimPntr As String, _
                                   ByRef blnStokPartiLotTakip As String, ByRef strPartiKodu As String, ByRef intLotNo As String, ByRef strRaf As String, _
                                   ByRef strStokAnaGrup As String, ByRef strStokAltGrup As String) As Boolean

        ' The panel is enabled only in manual mode, and only while it is visible.
        If pnlIslemler.Visible = True Then
            pnlIslemler.Enabled = Not blnMiktarOtomatik
        End If

        ' Reset first, so a failure below cannot leave the row from the previous scan in dr.
        dr = Nothing

        Try

            Dim oKeyFields(4) As Object
            oKeyFields(0) = strStokAnaGrup
            oKeyFields(1) = strStokAltGrup
            oKeyFields(2) = strStokKodu
            oKeyFields(3) = strPartiKodu
            oKeyFields(4) = intLotNo

            'Eğer listede varsa
            If dsListe.Tables(0).Rows.Contains(oKeyFields) Then

                'Eleman listede var, birikime devam
                dr = dsListe.Tables(0).Rows.Find(oKeyFields)

                If Not blnMiktarOtomatik Then
                    lblOncekiMiktar.Text = IIf(dr("ADET") > 0, dr("ADET") & "A ", "") & IIf(dr("PAKET") > 0, dr("PAKET") & "P ", "") & IIf(dr("KOLI") > 0, dr("KOLI") & "K", "")
                    btnSil.Enabled = True
                    btnCikar.Enabled = True
                    btnGrupSil.Enabled = True
                End If

            Else

                'Eleman listede yok, yeni bir satır aç
                If Not blnMiktarOtomatik Then
                    lblOncekiMiktar.Text = "0"
                End If

                dr = dsListe.Tables(0).NewRow

                dr("STOK KODU") = strStokKodu
                dr("ANAGRUP") = strStokAnaGrup
                dr("ALTGRUP") = strStokAltGrup
                dr("STOK ADI") = strStokAdi
                dr("PARTI") = strPartiKodu
                dr("LOT") = intLotNo

            End If

            btnEkle.Enabled = True
            txtMiktar.Focus()

            Return True

        Catch ex As Exception
            BarkodTemizle()
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Parses the typed quantity and converts it to the main unit with MiktarHesapla2. It checks
    ''' depot stock and calls Sakla. Only then does it add the quantity to dr in the column that
    ''' matches the selected unit. A zero at either step, before or after conversion, aborts with a
    ''' report or message.
    ''' </summary>
    Private Sub ListeyeEkle(ByRef strStokBarkodu As String, ByRef strStokKodu As String, ByRef strStokAdi As String, ByRef intBirimPntr As String, _
                            ByRef blnStokPartiLotTakip As String, ByRef strPartiKodu As String, ByRef intLotNo As String, ByRef strRaf As String, _
                            ByRef strStokAnaGrup As String, ByRef strStokAltGrup As String)

        Cursor.Current = Cursors.WaitCursor

        Try

            If strStokKodu = "" Then
                Exit Try
            End If

            Cursor.Current = Cursors.WaitCursor

            Dim dblMiktar1 As Double 'Birimdeki değer
            Try
                ' Text that cannot be parsed counts as 0 and takes the zero-quantity exit below.
                dblMiktar1 = Convert.ToDouble(txtMiktar.Text)
            Catch ex As Exception
                dblMiktar1 = 0
            End Try

            If dblMiktar1 = 0 Then
                If chkMiktar.Checked = True Then
                    Call RaporEkle(strStokKodu, strPartiKodu, CInt(intLotNo), Convert.ToDouble(txtMiktar.Text), strStokBarkodu, "Miktar sıfır hesaplandı!", "Ekle")
                Else
                    MsgBox("Miktar sıfır hesaplandı!", MsgBoxStyle.Exclamation, "UYARI")
                End If
                Cursor.Current = Cursors.Default
                BarkodTemizle()
                Exit Sub
            End If

            Dim dblMiktar2 As Double 'AnaBirim Pntr Gönderiliyor
            ' The depot check and Sakla receive this main-unit value, while the list columns
            ' receive the quantity in the entered unit.
            dblMiktar2 = MiktarHesapla2(strStokKodu, cmbBirim.SelectedValue, dblMiktar1, 1)

            If dblMiktar2 = 0 Then
                If chkMiktar.Checked = True Then
                    Call RaporEkle(strStokKodu, strPartiKodu, CInt(intLotNo), Convert.ToDouble(txtMiktar.Text), strStokBarkodu, "Miktar sıfır hesaplandı!", "Ekle")
                Else
                    MsgBox("Miktar sıfır hesaplandı!", MsgBoxStyle.Exclamation, "UYARI")
                End If
                Cursor.Current = Cursors.Default
                BarkodTemizle()
                Exit Sub
            End If

            ''Eğer istenilen miktar depodaki miktardan fazla ise...
            ''miktar kontrol ediliyor..OK!
            ''MIKTAR1 : ç. birimdeki miktar
            ''MIKTAR2 : anabirimdeki miktar
            If DepodakiMiktarKontrol(Not chkMiktar.Checked, False, strStokKodu, strStokAdi, cmbSipDepo.SelectedValue, dtpIrsTarih.Value, dtpIrsTarih.Value, dblMiktar2, 0) Then

                'GEÇİCİ LİSTEYE PARTİ HATASI OLRAK EKLENİYOR
                'PARTİDEKİ MİKTAR STOĞUN ANABİRİMİNDE TUTULUYOR
                If Sakla(strStokKodu, strPartiKodu, intLotNo, dblMiktar2, True) Then

                    'Eğer eleman listede varsa...
                    'miktarı artır
                    'yoksa
                    'listeye ekle...

                    Select Case cmbBirim.SelectedValue

                        ' Unit 1 adds to ADET, 2 to KOLI and 3 to PAKET; any other unit adds
                        ' nothing. For example, an existing ADET of 4 plus an entry of 3 under
                        ' unit 1 gives 7.
                        Case 1
                            dr("ADET") += dblMiktar1

                        Case 2
                            dr("KOLI") += dblMiktar1

                        Case 3
                            dr("PAKET") += dblMiktar1

                    End Select


                    'ESKİ SİPARİŞ SATIRLARI
                    Dim oKeyFields(4) As Object
                    ' The key is checked again. If it is absent, dr is the unattached row made by
                    ' ListedeVarYok, and it joins the table only now, after the stock check and
                    ' Sakla have both succeeded.
                    oKeyFields(0) = strStokAnaGrup
                    oKeyFields(1) = strStokAltGrup
                    oKeyFields(2) = strStokKodu
                    oKeyFields(3) = strPartiKodu
                    oKeyFields(4) = intLotNo

                    If dsListe.Tables(0).Rows.Contains(oKeyFields) Then

                        'Eleman listede var, birikime devam
                        'LISTEDE VAR...

                    Else

                        'Eleman listede yok, yeni bir satır aç
                        dsListe.Tables(0).Rows.Add(dr)

                    End If

                End If

            Else
                ' Insufficient stock is logged only in automatic mode. In manual mode nothing is
                ' shown here.
                If chkMiktar.Checked = True Then
                    Call RaporEkle(strStokKodu, strPartiKodu, CInt(intLotNo), dblMiktar2, strStokBarkodu, "Depoda yeterli miktar yok!", "Ekle")
                End If
            End If


        Catch ex As Exception
            ' Unexpected errors are always shown in a message box, even in automatic mode.
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:ListeyeEkle" & vbCrLf & _
                   "Stok:" & strStokKodu & vbCrLf & _
                   ex.Message, MsgBoxStyle.Critical, "HATA")

        End Try

        ' Every path that reaches the end clears the item barcode, including those that leave
        ' through Exit Try. The Exit Sub paths above clear it themselves.
        BarkodTemizle()
        Cursor.Current = Cursors.Default

    End Sub

#End Region

End Class
End Namespace
