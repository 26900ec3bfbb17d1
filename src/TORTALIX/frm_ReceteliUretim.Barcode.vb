' Handles barcode lookups and saving for a production form. A 13-character code in txtUrunBarkod
' picks the item to produce and checks its accounting codes. A 13-character code in txtBarkod
' followed by Enter loads one line's stock data into the entry fields. Both lookups call the same
' stored procedure through WebServisIslem. Temizle resets the whole form and ends in
' BarkodTemizle, while UrunBulundu empties mdsListe whenever the top item is accepted or rejected.
' Saving adds one work-order row to mdsIsEmri, then starts an asynchronous service call whose
' callback hands the result back to the UI thread.
Imports System.Data.SqlServerCe
Imports TORTALIX.mod_Genel
Imports TORTALIX.mod_Yazici
Imports DataGridCustomColumns

Namespace TORTALIX
Partial Public Class frm_ReceteliUretim
    Inherits System.Windows.Forms.Form


#Region "Barkoddan Urun Getir"
    ''' <summary>
    ''' Fills the m-fields for the item to produce from the first returned row, then runs four gates
    ''' in order: UrunKontrol, the group code, the account code and EntegrasyonMuhasebeKodlari. The
    ''' first failing gate shows a warning and calls UrunBulundu(False). That clears txtUrunBarkod,
    ''' which fires TextChanged again, but with length 0, so no second lookup runs.
    ''' </summary>
    Private Sub UrunGetir()

        Dim myDataSet As DataSet
        Dim strParamName As String = "@BARKOD"
        Dim strParamValue(0) As Object
        strParamValue(0) = Me.txtUrunBarkod.Text

        myDataSet = WebServisIslem(0, "sp_EB_BarkoddanStokSec", strParamName, strParamValue)

        ' A Nothing dataset resets the fields without a message, unlike an empty result, which
        ' warns with "Stok bulunamadı!".
        If Not (myDataSet Is Nothing) Then
            If myDataSet.Tables(0).Rows.Count > 0 Then

                With myDataSet.Tables(0).Rows(0)
                    Try
                        mstrUrunKodu = .Item("STOK KODU")
                        Me.txtUrunKodu.Text = mstrUrunKodu

                        mstrUrunAdi = .Item("STOK ADI")
                        Me.txtUrunAdi.Text = mstrUrunAdi

                        Me.lblUrunBirim.Text = .Item("BIRIMILK")

                        ' The unit pointer is always set to 1 here, whatever unit the service
                        ' returns.
                        mintUrunBirimPntr = 1

                        mstrUrunMuhGrpKod = DegerGetir(.Item("MUHGRPKOD"))   '#Muhasebe (Servisten Urunun Muhasebe Grup Kodunu Al)
                        mstrUrunMuhKod = DegerGetir(.Item("MUHHESAP"))       '#Muhasebe (Servisten Urunun Muhasebe Kodunu Al)
                    Catch ex As Exception
                        MsgBox("Hata : UrunGetirAtama!" & Chr(13) & Chr(10) & _
                               "Mesaj : " & ex.Message, MsgBoxStyle.Exclamation, "UYARI")
                        UrunBulundu(False)
                        Exit Sub
                    End Try
                End With


                If UrunKontrol() = False Then
                    MsgBox("Lütfen ürünü kontrol ediniz!", MsgBoxStyle.Exclamation, "UYARI")
                    UrunBulundu(False)
                    Exit Sub
                End If

                If mstrUrunMuhGrpKod = "" Then   '#Muhasebe (Muhasebe Grup Kodu Girilmemisse Uyar ?)
                    MsgBox("Ürünün iş emri muhasebe grup kodu boş olamaz!", MsgBoxStyle.Exclamation, "UYARI")
                    UrunBulundu(False)
                    Exit Sub
                End If

                If mstrUrunMuhKod = "" Then   '#Muhasebe (Ana Hesap Kodu Girilmemisse Uyar ?)
                    MsgBox("Ürünün muhasebe kodu boş olamaz!", MsgBoxStyle.Exclamation, "UYARI")
                    UrunBulundu(False)
                    Exit Sub
                End If

                If EntegrasyonMuhasebeKodlari() = False Then  '#Muhasebe (Muhasebe Entegre Kodlari Girilmemisse Uyar ?)
                    MsgBox("Muhasebe entegrasyon hesap kodları boş olamaz!", MsgBoxStyle.Exclamation, "UYARI")
                    UrunBulundu(False)
                    Exit Sub
                End If

                UrunBulundu(True)
            Else
                MsgBox("Stok bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
                UrunBulundu(False)
            End If
        Else
            UrunBulundu(False)
        End If

    End Sub
#End Region

#Region "Is Emri Hazirlik"
    Private Function IsEmriHazirlik() As Boolean '#Muhasebe
        Dim strGunAy As String
        Try
            ' "0#" pads to two digits, so the 5th day of the 3rd month gives "05" & "03" = "0503".
            ' lblTxtEvrakSeri in Temizle uses the same pattern.
            strGunAy = Format(Me.dtpTarih.Value.Day, "0#") & Format(Me.dtpTarih.Value.Month, "0#")

            ' The columns carry the stored-procedure parameter names, so this single row serves as
            ' the parameter set for creating the work order on the service side.
            With mdsIsEmri.Tables(0)
                Dim drow As DataRow
                drow = .NewRow()
                drow("@FIRMANO") = pintFirmaNo
                drow("@GUNAY") = strGunAy
                drow("@ISEMRIKOD") = Me.pstrIsEmriKodu
                drow("@ISEMRIADI") = mstrUrunAdi
                drow("@MUHGRPKOD") = mstrUrunMuhGrpKod
                drow("@USERNO") = pintUserNo
                .Rows.Add(drow)
            End With
            IsEmriHazirlik = True
        Catch ex As Exception
            ' Resets the cursor and hides the status message here because Button_Sakla exits at
            ' once on False and would otherwise leave them showing.
            Cursor.Current = Cursors.Default
            frmStatusMessage.Hide()
            MsgBox("Hata! Blok:IsEmriHazirlik" & Chr(13) & Chr(10) & _
                   "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            IsEmriHazirlik = False
        End Try
    End Function

#End Region

#Region "Temizle"
    Private Sub Temizle()

        ' In update mode (pblnGuncelle) the form keeps its loaded data, and nothing below runs.
        If VersiyonKontrol() = False Then Exit Sub
        If pblnGuncelle = True Then Exit Sub

        Me.dtpTarih.Enabled = pblnParamUrtTarihEnabled

        Dim dtSistemTarihi As Date
        dtSistemTarihi = ServerTarihi()
        ' Comparing with Nothing compares with Date.MinValue, so a failed server-date lookup
        ' closes the form instead of leaving a bogus date in dtpTarih.
        If Date.Compare(dtSistemTarihi, Nothing) = 0 Then
            Me.Close()
            Exit Sub
        Else
            dtSistemTarihi = dtSistemTarihi.Date
        End If
        Me.dtpTarih.Value = dtSistemTarihi

        Me.lblToplam.Text = "0,00000"

        mblnKontrolEvrakAnaBaslik = False

        Me.TabControl1.SelectedIndex = 0
        mblnKaydedildi = False
        Me.btnIptal.Enabled = False
        Me.btnRecete.Enabled = False
        Me.pnlListeyeEkle.Enabled = False
        Me.pnlEvrak.Enabled = True
        Me.pnlEvrakNo.Visible = False

        Me.lblTxtEvrakNo.Text = ""
        Me.lblTxtEvrakSeri.Text = Format(Me.dtpTarih.Value.Day, "0#") & Format(Me.dtpTarih.Value.Month, "0#")

        Me.txtUrunParti.Text = ""
        Try
            ' Tries to preselect the depot whose value is 6. If that assignment throws, the combo
            ' is left with no selection.
            Me.cmbSevkDepo.SelectedValue = 6
        Catch ex As Exception
            Me.cmbSevkDepo.SelectedIndex = -1
            Me.cmbSevkDepo.SelectedIndex = -1
        End Try
        mdblKayitliMiktar = 0
        mdblOncekiMiktar = 0
        mintUrunBirimPntr = 0
        Me.lblUrunBirim.Text = ""
        mdblUrunMiktar = 0
        Me.txtUrunBarkod.Text = ""
        Me.txtUrunParti.Text = ""
        mstrUrunKodu = ""
        Me.txtUrunKodu.Text = ""
        Me.txtUrunAdi.Text = ""

        Me.lblTxtIsEmri.Text = ""
        Me.txtUrunMiktar.Text = "1"
        Me.txtAciklama.Text = ""

        '//////////////////////////////////////
        Me.txtUrunBarkod.Visible = True
        ' Enabled here, but BarkodTemizle at the end sets btnSakla again from the list's row
        ' count, which is zero after the clear just above.
        Me.btnSakla.Enabled = True
        Me.btnYazdir.Enabled = False

        mintStokHarRecNo = 0
        mintYevmiyeNo = 0
        mintEvrakNo = 0

        mstrMuhStokBirikim = ""   '#Muhasebe
        mstrMuhStokYansitma = ""  '#Muhasebe

        mdblIsMalAna = 0  '#Muhasebe
        mdblUrtMalAna = 0  '#Muhasebe
        mdblBirimMasrafIs = 0  '#Muhasebe
        mdblBirimMasrafUrt = 0  '#Muhasebe

        mdblUretimeSevkToplam = 0

        mdsStokHar.Clear()
        mdsMuhFis.Clear()
        mdsIsEmri.Clear()
        mdsIsEmriHar.Clear()
        mdsPlanlama.Clear()

        Me.cmbRecete.SelectedIndex = 0

        ' Preserve keeps any existing values and makes sure each array has indices 0 through 9.
        ReDim Preserve mdblMalParam(9)     '#Muhasebe
        ReDim Preserve mdblMalCarpan(9)  '#Muhasebe
        ReDim Preserve mstrMuhHesap(9)      '#Muhasebe

        If mdsListe IsNot Nothing Then
            mdsListe.Tables(0).Rows.Clear()
        End If

        BarkodTemizle()

    End Sub
#End Region

#Region "Barkod Bilgilerini Temizle"
    ''' <summary>
    ''' Resets only the per-line entry state (stock, unit, batch and lot, quantities, output depot)
    ''' and leaves the item to produce and the list intact. It reads mdsListe.Tables(0) directly, so
    ''' mdsListe must already exist when it runs.
    ''' </summary>
    Private Sub BarkodTemizle()

        mblnDuzelt = False

        mblnStokPartiLotTakip = False

        Me.pnlBarkod.Visible = True

        Me.pnlMiktar.Visible = True

        Me.pnlPartiLot.Visible = False
        Me.txtBarkod.Enabled = True

        mintBirimPntr = 0

        mdblOncekiMiktar = 0

        mdblStokMiktar1 = 0
        mdblStokMiktar = 0

        mstrStokKodu = ""
        mstrStokAdi = ""
        mstrBirim1 = ""
        mstrStokMuhHesap = ""
        mstrStokMuhArtikel = ""
        mstrPartiKodu = ""
        mintLotNo = 0

        mstrBirim = ""
        mdsBirim.Clear()

        Me.txtMiktar.Text = 1
        Me.txtBarkod.Text = ""

        Me.txtParti.Text = ""
        Me.txtLot.Text = ""

        Me.cmbCikisDepo.SelectedIndex = -1
        Me.cmbCikisDepo.SelectedIndex = -1

        Me.pnlMiktar.Enabled = False
        Me.btnDuzelt.Enabled = False
        Me.btnSatirSil.Enabled = False

        ' The add button reads "Gncll" while a line is being edited. Restoring "Ekle" returns it
        ' to add mode.
        If Me.btnEkle.Text = "Gncll" Then
            Me.btnEkle.Text = "Ekle"
        End If

        If (grdListe.CurrentRowIndex >= 0) Then
            grdListe.UnSelect(grdListe.CurrentRowIndex)
        End If

        ' Saving is possible only while the list holds at least one line.
        If mdsListe.Tables(0).Rows.Count = 0 Then
            Me.btnSakla.Enabled = False
        Else
            Me.btnSakla.Enabled = True
        End If

        Me.txtBarkod.Focus()

    End Sub
#End Region

#Region "Urun Kodu Bulundu"
    Private Sub UrunBulundu(ByVal blnBulundu As Boolean)

        ' The list is emptied on both outcomes, so lines entered for one item to produce never
        ' carry over to another.
        mdsListe.Clear()

        If blnBulundu = True Then
            Me.txtUrunMiktar.Focus()
            Me.btnRecete.Enabled = True
            Me.btnUrunBarSil.Enabled = True
        Else
            Me.txtUrunBarkod.Text = ""
            Me.txtUrunParti.Text = ""
            Me.txtUrunKodu.Text = ""
            Me.txtUrunAdi.Text = ""
            Me.lblUrunBirim.Text = ""
            Me.txtUrunBarkod.Focus()
            Me.btnRecete.Enabled = False
            Me.btnUrunBarSil.Enabled = False
            BarkodTemizle()
        End If

    End Sub
#End Region

#Region "txtUrunBarkod_TextChanged"
    Private Sub txtUrunBarkod_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUrunBarkod.TextChanged
        ' Fires only at exactly 13 characters. A 14th keystroke does not call it again, but
        ' deleting back to 13 does.
        If Me.txtUrunBarkod.TextLength = 13 Then UrunGetir()
    End Sub
#End Region

#Region "btnCikis_Click"
    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Button_Cikis()
    End Sub
    ''' <summary>
    ''' Closes the form only after a Yes answer.
    ''' </summary>
    Private Sub Button_Cikis()
        If MsgBox("Çıkmak istediğinize emin misiniz?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Çıkış") = MsgBoxResult.Yes Then
            Me.Close()
        End If
    End Sub
#End Region

#Region "btnYeni_Click"
    Private Sub btnYeni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYeni.Click
        Button_Yeni()
    End Sub
    Private Sub Button_Yeni()
        Temizle()

        'Servis Taleplerinden Gelen Degerleri Doldur
        pstrAciklama = ""
        ' Blanking these previous-save values makes the next save count as new. With pstrUrunKodu
        ' "" and pdblUrunMiktar 0, UrunMiktarKontrol returns True at once. They are blanked even
        ' when Temizle exited early in update mode.
        pstrIsEmriKodu = ""
        pstrUrunParti = ""
        pdtTarih = Me.dtpTarih.Value
        pdblUrunMiktar = 0
        pstrUrunKodu = ""
        pstrUrunAdi = ""
        pintSevkDepo = -1


    End Sub
#End Region

#Region "txtBarkod_KeyDown"
    Private Sub txtBarkod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBarkod.KeyDown
        ' Unlike the top barcode, this lookup needs Enter as well as exactly 13 characters.
        If e.KeyCode = Keys.Enter AndAlso Me.txtBarkod.TextLength = 13 Then
            BarkoddanStokGetir()
        End If
    End Sub
#End Region

#Region "txtBarkod_KeyPress"
    Private Sub txtBarkod_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBarkod.KeyPress, txtUrunBarkod.KeyPress

        ' Shared by both barcode boxes. A True result from RestrictTxtNumeric marks the key
        ' handled, which drops the character.
        e.Handled = RestrictTxtNumeric(Asc(e.KeyChar))

    End Sub
#End Region

#Region "Barkoddan GetStok"
    ''' <summary>
    ''' On success it returns from inside the Try, keeping the loaded values. Every failure path
    ''' (Nothing dataset, no rows, failed TuketilenKontrol, exception) ends in BarkodTemizle.
    ''' </summary>
    Private Sub BarkoddanStokGetir()

        mstrStokKodu = ""

        Dim myDataSet As DataSet
        Dim strParamName As String = "@BARKOD"
        Dim strParamValue(0) As Object
        strParamValue(0) = Me.txtBarkod.Text

        myDataSet = WebServisIslem(0, "sp_EB_BarkoddanStokSec", strParamName, strParamValue)

        If Not (myDataSet Is Nothing) Then
            If myDataSet.Tables(0).Rows.Count > 0 Then

                Dim blnVarmi As Boolean
                Dim drow As DataRow

                Try
                    With myDataSet.Tables(0).Rows(0)
                        'BARKODDAN GELEN STOK BILGILERI
                        mstrStokKodu = .Item("STOK KODU")
                        mstrStokAdi = .Item("STOK ADI")

                        If TuketilenKontrol() = False Then 'Stok Kontrol Fonk. Girilen Stogu Kontrol Ediyor
                            MsgBox("Lütfen stoğu kontrol ediniz!", MsgBoxStyle.Exclamation, "UYARI")
                            BarkodTemizle()
                            Exit Sub
                        End If

                        'Servisten Gelen Stogun Birimlerini Al
                        mdsBirim.Clear()
                        ' Builds the unit list from BIRIM1 to BIRIM4, skipping blanks but keeping
                        ' the original index as BIRIMPNTR. For example, "KG", "", "AD", "" gives
                        ' two rows with pointers 1 and 3.
                        For i As Integer = 1 To 4
                            If .Item("BIRIM" & i.ToString).ToString.Trim <> "" Then
                                Dim newRow As DataRow
                                newRow = mdsBirim.Tables(0).NewRow
                                newRow("BIRIMPNTR") = i
                                newRow("BIRIM") = .Item("BIRIM" & i.ToString)
                                mdsBirim.Tables(0).Rows.Add(newRow)
                            End If
                        Next

                        mstrBirim1 = .Item("BIRIM1")
                        mstrBirim = .Item("BIRIM")

                        mintBirimPntr = .Item("BIRIM PNTR")
                        ' A stored pointer of 0 falls back to the first unit.
                        If mintBirimPntr = 0 Then
                            mintBirimPntr = 1
                        End If

                        'Setlenen Stogun Biriminin Index'ine gore BirimAta
                        Me.cmbBirim.SelectedValue = mintBirimPntr

                        mstrStokMuhHesap = .Item("MUHHESAP")     '#Muhasebe
                        mstrStokMuhArtikel = .Item("ARTIKEL")    '#Muhasebe

                        Me.pnlMiktar.Enabled = True

                        Dim varArr(2) As Object
                        varArr(0) = Me.txtBarkod.Text
                        varArr(1) = mstrPartiKodu
                        varArr(2) = mintLotNo
                        ' Rows.Contains with an array needs a three-column primary key on the list
                        ' table in this order: barcode, batch, lot. After BarkodTemizle, batch is
                        ' "" and lot is 0 unless set elsewhere. A match loads that line's current
                        ' and saved quantities.
                        blnVarmi = mdsListe.Tables(0).Rows.Contains(varArr)
                        If blnVarmi = True Then
                            drow = mdsListe.Tables(0).Rows.Find(varArr)
                            mdblOncekiMiktar = drow.Item("MIKTAR")
                            mdblKayitliMiktar = drow.Item("KAYITLIMIKTAR")
                        Else
                            mdblOncekiMiktar = 0
                            mdblKayitliMiktar = 0
                        End If

                        Try
                            ' Defaults to the first output depot only when not editing. An
                            ' exception from an empty combo is ignored so the lookup still
                            ' succeeds.
                            If mblnDuzelt = False Then
                                Me.cmbCikisDepo.SelectedIndex = 0
                            End If
                        Catch ex As Exception
                        End Try
                        Me.txtMiktar.Focus()

                        'partiLot
                        If pblnPartiLotTakip = True Then
                            ' The batch/lot panel appears only when the global setting is on and
                            ' this stock's DETAY TAKIP is 2.
                            If .Item("DETAY TAKIP") = 2 Then  'parti-lot takip
                                mblnStokPartiLotTakip = True
                                Me.pnlPartiLot.Visible = True
                            Else
                                mblnStokPartiLotTakip = False
                                Me.pnlPartiLot.Visible = False
                            End If
                        Else
                            Me.pnlPartiLot.Visible = False
                        End If
                        ' Locks the barcode so the loaded stock cannot change until BarkodTemizle
                        ' re-enables it.
                        Me.txtBarkod.Enabled = False

                    End With
                    Exit Sub

                Catch ex As Exception
                    MsgBox("Hata! Blok:BarkoddanStokGetir" & Chr(13) & Chr(10) & _
                           "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
                    BarkodTemizle()
                    Exit Sub
                End Try

            Else
                MsgBox("Stok bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            End If
        End If

        BarkodTemizle()

    End Sub
#End Region

#Region "btnSakla_Click"
    Private Sub btnSakla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSakla.Click
        Button_Sakla()
    End Sub

    ''' <summary>
    ''' The p-values describe the previously saved item, depot, date and quantity. Old quantities go
    ''' to DepodakiMiktarKontrol as positive numbers, and the new txtUrunMiktar amount goes as a
    ''' negative one. With blnIptal True, only the old amount is checked. If the item changed and
    ''' the old quantity is not 0, the old amount is checked, then the new one. For the same item,
    ''' the old depot is checked only if the depot changed, and the new depot is checked with
    ''' -pdblUrunMiktar as the last argument. If the item changed and the old quantity is 0, no
    ''' check runs.
    ''' </summary>
    Private Function UrunMiktarKontrol(ByVal blnIptal As Boolean) As Boolean
        If blnIptal = True Then
            If DepodakiMiktarKontrol(True, True, pstrUrunKodu, pstrUrunAdi, pintSevkDepo, pdtTarih, pdtTarih, pdblUrunMiktar, 0) = False Then Return False
        Else
            If pstrUrunKodu = "" And pdblUrunMiktar = 0 Then
                Return True
            End If
            If pstrUrunKodu <> mstrUrunKodu And pdblUrunMiktar <> 0 Then  'evvelki miktari 0 a cek sonra yenisini kontrol et
                If DepodakiMiktarKontrol(True, True, pstrUrunKodu, pstrUrunAdi, pintSevkDepo, pdtTarih, pdtTarih, pdblUrunMiktar, 0) = False Then Return False
                If DepodakiMiktarKontrol(True, False, mstrUrunKodu, mstrUrunAdi, Me.cmbSevkDepo.SelectedValue, Me.dtpTarih.Value, Me.dtpTarih.Value, -1 * CDbl(Me.txtUrunMiktar.Text.Trim), 0) = False Then Return False
            End If
            If pstrUrunKodu = mstrUrunKodu Then
                If pintSevkDepo <> Me.cmbSevkDepo.SelectedValue Then 'ilk eski depoyu arttır
                    If DepodakiMiktarKontrol(True, True, pstrUrunKodu, pstrUrunAdi, pintSevkDepo, pdtTarih, pdtTarih, pdblUrunMiktar, 0) = False Then Return False
                End If
                'simdi yeni depoyu azalt
                If DepodakiMiktarKontrol(True, False, mstrUrunKodu, mstrUrunAdi, Me.cmbSevkDepo.SelectedValue, Me.dtpTarih.Value, pdtTarih, -1 * CDbl(Me.txtUrunMiktar.Text.Trim), -1 * pdblUrunMiktar) = False Then Return False
            End If
        End If
        Return True
    End Function

    Private Sub Button_Sakla()

        GenelParametreler()
        ' Only the date part is compared, so any time on the limit day is allowed and any earlier
        ' day is refused.
        If Date.Compare(Me.dtpTarih.Value.Date, pdGnParTarihLimit) < 0 Then
            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", MsgBoxStyle.Exclamation, "UYARI")
            Exit Sub
        End If

        mblnKontrolEvrakAnaBaslik = KontrolEvrakAnaBaslik()

        If mblnKontrolEvrakAnaBaslik = False Then
            Exit Sub
        End If

        ' Both the date limit and the header check run before this test.
        If mdsListe Is Nothing Then
            Exit Sub
        End If

        If MsgBox("Üretim kaydedilsin mi?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "ÜRETİM") = MsgBoxResult.Yes Then

            frmStatusMessage.Show("Üretim işlemleri yapılıyor.Lütfen bekleyiniz...")

            'iş emri ve stok hareketlerini siliyoruz, muhasebe fişinin silinmesi gerekmez çünkü
            'iş emr kodu verildigi icin (satış irsaliyesinde oldugu gibi) zaten 2. defa kayıt yapılarak güncelleme işlemi yapılmıyor.
            mdsIsEmri.Clear()
            mdsIsEmriHar.Clear()
            mdsMuhFis.Clear()
            mdsStokHar.Clear()
            mdsPlanlama.Clear()

            ' An empty list hides the status message and exits without calling the service.
            If mdsListe.Tables(0).Rows.Count = 0 Then
                Cursor.Current = Cursors.Default
                frmStatusMessage.Hide()
                Exit Sub
            Else
                Cursor.Current = Cursors.WaitCursor
                If IsEmriHazirlik() = False Then : Exit Sub : End If

                ' The service object goes in as the async state, so the callback can call
                ' EndUretim_4 on the same instance. The form returns right away, and the status
                ' message stays up until the callback delivers its result.
                Dim objAsyncCallBack As New AsyncCallback(AddressOf UretimCallback)
                Dim iAsyncResult As IAsyncResult
                ' The recipe goes as the combo's SelectedIndex, not a value. The previous-save
                ' p-values go alongside the current entries.
                iAsyncResult = FenbedorWebService.BeginUretim_4(mdsListe, mdsIsEmri, mdsStokHar, mdsIsEmriHar, mdsMuhFis, mdsPlanlama, pintFirmaNo, pstrYil, pintUserNo, Me.cmbRecete.SelectedIndex, _
                                                             pstrIsEmriKodu, mstrUrunMuhGrpKod, mstrUrunKodu, mstrUrunAdi, Me.txtUrunParti.Text.Trim, CDbl(Me.txtUrunMiktar.Text.Trim), _
                                                             Me.cmbSevkDepo.SelectedValue, Me.dtpTarih.Value.Date, _
                                                             pstrUrunKodu, pstrUrunAdi, pdblUrunMiktar, pintSevkDepo, pdtTarih, _
                                                             mstrUrunMuhKod, Me.txtUrunBarkod.Text, Me.txtAciklama.Text, objAsyncCallBack, FenbedorWebService)
                Cursor.Current = Cursors.WaitCursor
            End If

        End If

    End Sub

#End Region

#Region "UretimCallback"
    ''' <summary>
    ''' Runs on a worker thread when BeginUretim_4 finishes, so the UI work in IslemTamamlandi goes
    ''' through Invoke. When EndUretim_4 throws, IslemTamamlandi receives "*" followed by the
    ''' error message and shows it.
    ''' </summary>
    Private Sub UretimCallback(ByVal ar As IAsyncResult)

        ' If the jump to IslemBitti is taken, IslemTamamlandi receives just the bare "*" with no
        ' message text.
        Dim Mesaj As String = "*"
        ' This fresh instance is replaced by the one from AsyncState, which is the object the
        ' Begin call ran on.
        Dim myWebService As EWS.Service = New EWS.Service
        Try
            myWebService = CType(ar.AsyncState, EWS.Service)
        Catch err As Net.WebException
            frmStatusMessage.Hide()
            MsgBox(err.Message, MsgBoxStyle.Exclamation, "UYARI")
            GoTo IslemBitti
        End Try

        Try
            Mesaj = myWebService.EndUretim_4(ar)
        Catch err As Exception
            Mesaj = "*" & err.Message
        End Try

IslemBitti:
        If Me.InvokeRequired Then
            Dim d As New MyDelegate(AddressOf IslemTamamlandi)
            ' Invoke blocks this worker thread until IslemTamamlandi has finished on the UI
            ' thread.
            Me.Invoke(d, New Object() {Mesaj})
        Else
            IslemTamamlandi(Mesaj)
        End If

    End Sub

#End Region

End Class
End Namespace
