' Keeps an in-memory list of scanned stock lines in dsListe.Tables(0), keyed by main group,
' subgroup, stock code, batch and lot, with entered quantities split into ADET, PAKET and KOLI
' columns. The add and remove handlers first run the same gate checks: the date limit,
' IrsaliyeTarihGuncelle, FarkKontrol and, for batch-tracked stock, a fresh batch lookup.
' ListedeVarYok then puts the matching or a new row into the shared field dr, which ListeyeEkle or
' ListedenCikar adjusts after converting the quantity, checking warehouse stock and saving through
' Sakla. RaporEkle sends rejected additions to a web-service stored procedure, and Button_GrupSil
' deletes a whole group on the server before removing its rows from the list.
Imports System.Data.SqlServerCe
Imports System.Net.Sockets
Imports OpenNETCF.Net
Imports TORTALIX.mod_Genel

Namespace TORTALIX
Partial Public Class frm_SiparisIrsaliyeHazirlaPL
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Builds a pipe-separated list of parameter names and a matching 12-element value array, then
    ''' passes both to WebServisIslem for the stored procedure. Any exception is swallowed, so a
    ''' failed report, including a non-numeric order number in CInt(txtSipNo.Text), never interrupts
    ''' scanning.
    ''' </summary>
    Private Sub RaporEkle(ByVal strStokKodu As String, ByVal strParti As String, ByVal intLot As Integer, ByVal dblMiktar As Double, ByVal strStokBarkodu As String, ByVal strAciklama As String, ByVal strEkleCikar As String)
        Try
            ' The order of these names must match the indexes of veri below, since names and
            ' values are paired by position.
            Dim strTabloAdlari As String = "@BARKOD|@EVRAKSERI|@EVRAKNO|@STOKKODU|@PARTI|@LOT|@MIKTAR|@STOKBARKOD|@ACIKLAMA|@EKLECIKAR|@USERNO|@SIPOKUTMA"

            Dim veri(11) As Object
            veri(0) = txtSipBarkod.Text
            veri(1) = txtSipSeri.Text
            veri(2) = CInt(txtSipNo.Text)
            veri(3) = strStokKodu
            veri(4) = strParti
            veri(5) = intLot
            veri(6) = dblMiktar
            veri(7) = strStokBarkodu
            veri(8) = strAciklama
            veri(9) = strEkleCikar
            veri(10) = pintUserNo
            veri(11) = pbytParamSipOkutma
            Dim dsGuncelle As DataSet = WebServisIslem(1, "sp_EB_FenbedorSiparisRaporEklePL", strTabloAdlari, veri)
        Catch ex As Exception

        End Try
    End Sub
    Private Sub txtBarkod_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBarkod.TextChanged
    End Sub
    ''' <summary>
    ''' Returns True whenever no exception occurs, whether or not the row already exists. The useful
    ''' output is the shared field dr, which ListeyeEkle and ListedenCikar then read and modify.
    ''' </summary>
    Private Function ListedeVarYok(ByRef strStokBarkodu As String, ByRef strStokKodu As String, ByRef strStokAdi As String, ByRef intBirimPntr As String, ByRef blnStokPartiLotTakip As String, ByRef strPartiKodu As String, ByRef intLotNo As String, ByRef strRaf As String, ByRef strStokAnaGrup As String, ByRef strStokAltGrup As String) As Boolean
        ' Disables the action panel in automatic-quantity mode and enables it in manual mode, but
        ' only while the panel is visible.
        If pnlIslemler.Visible = True Then pnlIslemler.Enabled = Not mblnMiktarOtomatik
        ' Clears dr first so a row from an earlier scan is never reused if the lookup below
        ' throws.
        dr = Nothing
        Try

            ' The key order must match the table's primary key columns, because Rows.Contains and
            ' Rows.Find look up by position.
            Dim dataKey(4) As Object
            dataKey(0) = strStokAnaGrup
            dataKey(1) = strStokAltGrup
            dataKey(2) = strStokKodu
            dataKey(3) = strPartiKodu
            dataKey(4) = intLotNo
            If dsListe.Tables(0).Rows.Contains(dataKey) Then
                dr = dsListe.Tables(0).Rows.Find(dataKey)
                If mblnMiktarOtomatik = False Then
                    ' Shows the quantities already scanned, skipping zero units; for example ADET
                    ' 5, PAKET 0, KOLI 2 gives "5A 2K".
                    lblOncekiMiktar.Text = IIf(dr("ADET") > 0, dr("ADET") & "A ", "") & IIf(dr("PAKET") > 0, dr("PAKET") & "P ", "") & IIf(dr("KOLI") > 0, dr("KOLI") & "K", "")
                    btnSil.Enabled = True
                    btnCikar.Enabled = True
                    btnGrupSil.Enabled = True
                End If
            Else
                If mblnMiktarOtomatik = False Then
                    lblOncekiMiktar.Text = "0"
                End If
                ' The new row is detached here and only fills in its identity columns. ListeyeEkle
                ' adds it to the table after the stock check and save succeed.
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
            ListedeVarYok = True
        Catch ex As Exception
            ' On any failure the barcode input is cleared and False is returned, so both callers
            ' stop before touching dr.
            BarkodTemizle()
            ListedeVarYok = False
        End Try
    End Function
    Private Sub ListeyeEkle(ByRef strStokBarkodu As String, ByRef strStokKodu As String, ByRef strStokAdi As String, ByRef intBirimPntr As String, ByRef blnStokPartiLotTakip As String, ByRef strPartiKodu As String, ByRef intLotNo As String, ByRef strRaf As String, ByRef strStokAnaGrup As String, ByRef strStokAltGrup As String)
        Cursor.Current = Cursors.WaitCursor
        Try
            Dim blnKontrol As Boolean
            ' An empty stock code skips all checks and jumps straight to the barcode cleanup at
            ' Tamamlandi.
            If strStokKodu = "" Then
                GoTo Tamamlandi
            End If

            Cursor.Current = Cursors.WaitCursor
            Dim dblMiktar As Double
            Dim dblCarpan As Double

            Try
                ' Unparsable text is treated as zero, so it is rejected by the zero check below
                ' rather than raising an error.
                dblMiktar = Convert.ToDouble(txtMiktar.Text)
            Catch ex As Exception
                dblMiktar = 0
            End Try

            If dblMiktar = 0 Then
                ' When chkMiktar is checked the problem is logged through RaporEkle without a
                ' dialog; otherwise the user gets a message box.
                If chkMiktar.Checked = True Then
                    RaporEkle(strStokKodu, strPartiKodu, intLotNo, dblMiktar, strStokBarkodu, "Miktar sıfır hesaplandı!", "Ekle")
                Else
                    MsgBox("Miktar sıfır hesaplandı!", MsgBoxStyle.Exclamation, "UYARI")
                End If

                Cursor.Current = Cursors.Default
                BarkodTemizle()

                Exit Sub
            End If

            ' MiktarHesapla2 converts the entered quantity in the selected unit into dblCarpan.
            ' That value drives the stock checks and Sakla, while the row columns below keep the
            ' raw entered amount per unit.
            dblCarpan = MiktarHesapla2(strStokKodu, CInt(cmbBirim.SelectedValue), dblMiktar, 1)

            If dblCarpan = 0 Then
                If chkMiktar.Checked = True Then
                    RaporEkle(strStokKodu, strPartiKodu, intLotNo, Convert.ToDouble(txtMiktar.Text), strStokBarkodu, "Miktar sıfır hesaplandı!", "Ekle")
                Else
                    MsgBox("Miktar sıfır hesaplandı!", MsgBoxStyle.Exclamation, "UYARI")
                End If
                Cursor.Current = Cursors.Default
                BarkodTemizle()
                Exit Sub
            End If

            blnKontrol = True
            ' Batch-tracked stock is checked at batch and lot level, the rest at stock level. The
            ' first argument is the inverse of chkMiktar, and both dates are the delivery-note
            ' date.
            If CBool(blnStokPartiLotTakip) = True Then '---------- Parti kontrolu yapilacaksa
                blnKontrol = DepodakiPartiliMiktarKontrol(Not (chkMiktar.Checked), False, strStokKodu, strStokAdi, cmbSipDepo.SelectedValue, strPartiKodu, intLotNo, dtpIrsTarih.Value, dtpIrsTarih.Value, dblCarpan, 0)

            Else
                blnKontrol = DepodakiMiktarKontrol(Not (chkMiktar.Checked), False, strStokKodu, strStokAdi, cmbSipDepo.SelectedValue, dtpIrsTarih.Value, dtpIrsTarih.Value, dblCarpan, 0)

            End If

            If blnKontrol = True Then '--------- Depoda yeterli miktar varsa
                ' Sakla is called with True for an addition, and the in-memory row is changed only
                ' after it reports success.
                If Sakla(strStokKodu, strPartiKodu, intLotNo, dblCarpan, True) = True Then
                    ' Unit value 1 adds to ADET, 2 to KOLI and 3 to PAKET; for example unit 2 with
                    ' quantity 3 raises KOLI by 3. Any other unit value changes no column.
                    Select Case cmbBirim.SelectedValue
                        Case 1
                            dr("ADET") += dblMiktar
                        Case 2
                            dr("KOLI") += dblMiktar
                        Case 3
                            dr("PAKET") += dblMiktar
                    End Select
                    Dim dataKey(4) As Object
                    dataKey(0) = strStokAnaGrup
                    dataKey(1) = strStokAltGrup
                    dataKey(2) = strStokKodu
                    dataKey(3) = strPartiKodu
                    dataKey(4) = intLotNo
                    ' An existing row was already changed in place through dr, so only a new row
                    ' needs Rows.Add; adding an existing key again would fail.
                    If dsListe.Tables(0).Rows.Contains(dataKey) Then GoTo Tamamlandi
                    dsListe.Tables(0).Rows.Add(dr)
                End If
            Else
                If chkMiktar.Checked = True Then
                    ' The report carries the converted quantity dblCarpan, not the typed amount.
                    RaporEkle(strStokKodu, strPartiKodu, intLotNo, dblCarpan, strStokBarkodu, "Depoda yeterli miktar yok!", "Ekle")
                End If
            End If
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:ListeyeEkle" + Chr(13) + Chr(10) + "Stok:" + strStokKodu + Chr(13) + Chr(10) + ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
' Reached on normal completion and by the GoTo jumps. The early Exit Sub paths skip it, so they
' clear the barcode themselves.
Tamamlandi:
        BarkodTemizle()
        Cursor.Current = Cursors.Default
    End Sub
    Private Sub btnEkle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEkle.Click
        ' The module-level stock fields are passed ByRef, so the called routines can write changes
        ' such as a re-fetched batch or lot back into them.
        Button_Ekle(mstrStokBarkodu, mstrStokKodu, mstrStokAdi, mintBirimPntr, mblnStokPartiLotTakip, mstrPartiKodu, mintLotNo, mstrRaf, mstrStokAnaGrup, mstrStokAltGrup)
    End Sub
    Private Sub Button_Ekle(ByRef strStokBarkodu As String, ByRef strStokKodu As String, ByRef strStokAdi As String, ByRef intBirimPntr As String, ByRef blnStokPartiLotTakip As String, ByRef strPartiKodu As String, ByRef intLotNo As String, ByRef strRaf As String, ByRef strStokAnaGrup As String, ByRef strStokAltGrup As String)
        ' No operation is allowed for a delivery-note date before the global limit date.
        If dtpIrsTarih.Value.Date < pdGnParTarihLimit Then
            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") + " tarihinden öncesine işlem yapamazsınız!", MsgBoxStyle.Exclamation, "UYARI")
            Exit Sub
        End If
        If IrsaliyeTarihGuncelle() = False Then Exit Sub
        ' FarkKontrol result 1 stops, 3 clears the barcode and stops, and 0 or any other value
        ' lets the addition proceed.
        Select Case FarkKontrol()
            Case 1
                Exit Sub
            Case 0
            Case 3
                BarkodTemizle()
                Exit Sub
        End Select
        If CBool(blnStokPartiLotTakip) = True Then 'parti kodu bir kez daha kontrol altına alınıyor
            ' For batch-tracked stock the batch and lot are fetched again just before adding, and
            ' a failed lookup aborts the add.
            If Me.StokPartiGetir(strStokBarkodu, strStokKodu, strPartiKodu, intLotNo) = False Then
                BarkodTemizle()
                Exit Sub
            End If
        End If
        If pstrIniFirma = "FENBEDOR" Then
            ' Uses an ordinary string comparison: stock codes sorting after "A" whose batch ends
            ' in "Z" are blocked unless blnDIR is set.
            If strStokKodu > "A" And strPartiKodu.EndsWith("Z") Then
                If blnDIR = False Then
                    MsgBox("DIR lı ürünü bu müşteriye çıkamazsınız! Kontrol ediniz!", MsgBoxStyle.Exclamation, "UYARI")
                    Exit Sub
                End If
            End If
        End If
        If ListedeVarYok(strStokBarkodu, strStokKodu, strStokAdi, intBirimPntr, blnStokPartiLotTakip, strPartiKodu, intLotNo, strRaf, strStokAnaGrup, strStokAltGrup) = False Then Exit Sub

        ListeyeEkle(strStokBarkodu, strStokKodu, strStokAdi, intBirimPntr, blnStokPartiLotTakip, strPartiKodu, intLotNo, strRaf, strStokAnaGrup, strStokAltGrup)
    End Sub
    Private Sub btnCikar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikar.Click
        Button_Cikar()
    End Sub
    Private Sub Button_Cikar()
        ' Checks the button state because ListedeVarYok enables btnCikar only when the row exists
        ' in manual mode, so the routine refuses to run otherwise.
        If btnCikar.Enabled = False Then Exit Sub

        If dtpIrsTarih.Value.Date < pdGnParTarihLimit Then
            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") + " tarihinden öncesine işlem yapamazsınız!", MsgBoxStyle.Exclamation, "UYARI")
            Exit Sub
        End If
        If IrsaliyeTarihGuncelle() = False Then Exit Sub
        Select Case FarkKontrol()
            Case 1
                Exit Sub
            Case 0
            Case 3
                BarkodTemizle()
                Exit Sub
        End Select
        Dim dblMiktar As Double
        Try
            dblMiktar = Convert.ToDouble(txtMiktar.Text)
        Catch ex As Exception
            dblMiktar = 0
        End Try

        ' A zero or unparsable quantity is rejected before any lookup, unlike the add path, which
        ' can log it through RaporEkle instead.
        If dblMiktar = 0 Then
            Cursor.Current = Cursors.Default
            MsgBox("Miktar sıfır olamaz!", MsgBoxStyle.Exclamation, "UYARI")
            Exit Sub
        End If

        If mblnStokPartiLotTakip = True Then 'parti kodu bir kez daha kontrol altına alınıyor
            If Me.StokPartiGetir(mstrStokBarkodu, mstrStokKodu, mstrPartiKodu, mintLotNo) = False Then
                BarkodTemizle()
                Exit Sub
            End If
        End If

        ' If the row is not in the list, dr becomes a new detached row, and ListedenCikar compares
        ' the quantity against that row's columns.
        If ListedeVarYok(mstrStokBarkodu, mstrStokKodu, mstrStokAdi, mintBirimPntr, mblnStokPartiLotTakip, mstrPartiKodu, mintLotNo, mstrRaf, mstrStokAnaGrup, mstrStokAltGrup) = False Then Exit Sub

        ListedenCikar(dblMiktar)

    End Sub
    Private Sub ListedenCikar(ByVal dblMiktar As Double)
        Try
            Dim blnKontrol As Boolean
            If mstrStokKodu = "" Then
                GoTo Tamamlandi
            End If
            Cursor.Current = Cursors.WaitCursor
            blnKontrol = False
            ' The removal must not exceed what was scanned in the same unit; for example KOLI 2
            ' with a request to remove 3 is refused.
            Select Case cmbBirim.SelectedValue
                Case 1
                    blnKontrol = dblMiktar <= dr("ADET")
                Case 2
                    blnKontrol = dblMiktar <= dr("KOLI")
                Case 3
                    blnKontrol = dblMiktar <= dr("PAKET")
            End Select
            If blnKontrol = False Then '--------- Fazla cıkmaya calısırsa 
                Cursor.Current = Cursors.Default
                MsgBox("Okutulan miktardan fazla!", MsgBoxStyle.Exclamation, "UYARI")
                BarkodTemizle()
                Exit Sub
            End If
            Dim dblCarpan As Double
            Dim _blnIptal As Boolean
            ' Converts the amount to the same base used for the addition, so the server-side
            ' removal through Sakla matches what was added.
            dblCarpan = MiktarHesapla2(mstrStokKodu, cmbBirim.SelectedValue, dblMiktar, 1)
            If dblCarpan = 0 Then
                Cursor.Current = Cursors.Default
                MsgBox("Miktar sıfır hesaplandı!", MsgBoxStyle.Exclamation, "UYARI")
                BarkodTemizle()
                Exit Sub
            End If

            _blnIptal = False
            If mblnStokPartiLotTakip = True Then '---------- Parti kontrolu yapilacaksa
                ' The stock check uses the delivery-note warehouse and passes dblCarpan as both
                ' quantity arguments, and the removal continues only when it returns True.
                _blnIptal = DepodakiPartiliMiktarKontrol(True, False, mstrStokKodu, mstrStokAdi, cmbIrsDepo.SelectedValue, mstrPartiKodu, mintLotNo, dtpIrsTarih.Value.Date, dtpIrsTarih.Value.Date, dblCarpan, dblCarpan)
            Else
                _blnIptal = DepodakiMiktarKontrol(True, False, mstrStokKodu, mstrStokAdi, cmbIrsDepo.SelectedValue, dtpIrsTarih.Value.Date, dtpIrsTarih.Value.Date, dblCarpan, dblCarpan)
            End If

            If _blnIptal = True Then
                ' Sakla is called with False for a removal, and the in-memory row is reduced only
                ' after it reports success.
                If Sakla(mstrStokKodu, mstrPartiKodu, mintLotNo, dblCarpan, False) = True Then '--------- !! Flase gonderirsek Listeden siler
                    Select Case cmbBirim.SelectedValue
                        Case 1
                            dr("ADET") -= dblMiktar
                        Case 2
                            dr("KOLI") -= dblMiktar
                        Case 3
                            dr("PAKET") -= dblMiktar
                    End Select
                    ' A row is dropped from the list only once all three unit columns reach zero.
                    If dr("ADET") = 0 And dr("PAKET") = 0 And dr("KOLI") = 0 Then dr.Delete()
                End If

            End If
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:ListedenCikar" + Chr(13) + Chr(10) + "Stok:" + mstrStokKodu, MsgBoxStyle.Critical, "HATA")
        End Try
Tamamlandi:
        BarkodTemizle()
        Cursor.Current = Cursors.Default
    End Sub


    Private Sub btnSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSil.Click
        Button_Sil()
    End Sub
    Private Sub Button_GrupSil()
        If btnGrupSil.Enabled = False Then Exit Sub
        If dtpIrsTarih.Value.Date < pdGnParTarihLimit Then
            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") + " tarihinden öncesine işlem yapamazsınız!", MsgBoxStyle.Exclamation, "UYARI")
            Exit Sub
        End If
        If IrsaliyeTarihGuncelle() = False Then Exit Sub
        ' Results 1 and 3 both stop here without clearing the barcode.
        Select Case FarkKontrol()
            Case 1, 3
                Exit Sub
            Case 0
        End Select
        If MsgBox(mstrStokKodu + " kodlu stoğun dahil olduğu gruba ait tüm stokları silmek istediğinize emin misiniz?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "GRUP SİL") = MsgBoxResult.Yes Then
            ' The data set for the group delete and the order-status data are prepared first;
            ' SiparisIrsaliyeGrupSil sends dsGrupSil and dsSipDurum and reports failure with a
            ' result starting with "Hata".
            If DatasetTabloHazirlaIrsDepoGrupSil() = True Then
                If SiparisDurumHazirlik(13) Then
                    Dim strOldu As String = ""
                    strOldu = SiparisIrsaliyeGrupSil(dsGrupSil, dsSipDurum)
                    Cursor.Current = Cursors.Default

                    If strOldu.StartsWith("Hata") = False Then
                        ' After a successful group delete the delivery-note panel is disabled.
                        pnlIrsaliyeIslemler.Enabled = False
                        MsgBox("Grup silindi.", MsgBoxStyle.Information, "GRUP SİL")

                        '-------------------------------- Listeden sil --------------
                        Dim dv As DataView
                        ' Filters a merged copy of the table rather than dsListe itself, so
                        ' deleting rows from dsListe does not change the view being looped over.
                        Dim dt As New DataTable
                        dt.Merge(dsListe.Tables(0))
                        dv = dt.DefaultView
                        ' Single quotes are doubled so group names containing an apostrophe stay
                        ' valid inside the RowFilter string literal.
                        dv.RowFilter = "ANAGRUP='" + mstrStokAnaGrup.Replace("'", "''") + "' AND ALTGRUP='" + mstrStokAltGrup.Replace("'", "''") + "'"
                        Dim intSayac As Integer
                        ' dv.ToTable builds a new table on each call, but its row count stays
                        ' fixed because the copy dt is never changed.
                        For intSayac = 0 To dv.ToTable.Rows.Count - 1
                            Dim datakey(4) As Object
                            With dv.ToTable.Rows(intSayac)

                                datakey(0) = .Item("ANAGRUP")
                                datakey(1) = .Item("ALTGRUP")
                                datakey(2) = .Item("STOK KODU")
                                datakey(3) = .Item("PARTI")
                                datakey(4) = .Item("LOT")
                            End With
                            ' Each filtered row is found in the real list by its full primary key
                            ' and marked deleted there.
                            Dim _dr As DataRow = dsListe.Tables(0).Rows.Find(datakey)
                            If Not _dr Is Nothing Then
                                _dr.Delete()
                            Else
                                ' If any key is missing the form is cleared. The order barcode is
                                ' then set to empty and back, which raises its TextChanged event
                                ' again, and rows already deleted in earlier iterations stay
                                ' deleted.
                                MsgBox("nothing")
                                Dim _strBarkod As String = txtSipBarkod.Text
                                Temizle()
                                txtSipBarkod.Text = ""
                                txtSipBarkod.Text = _strBarkod
                                Exit Sub
                            End If
                        Next
                    Else
                        MsgBox("Grup silinemedi!", MsgBoxStyle.Critical, "HATA")
                    End If

                End If
            End If
        End If
        ' Reached after every confirmed or declined outcome, but not after the early Exit Sub
        ' paths above.
        BarkodTemizle()
        Cursor.Current = Cursors.Default
    End Sub

End Class
End Namespace
