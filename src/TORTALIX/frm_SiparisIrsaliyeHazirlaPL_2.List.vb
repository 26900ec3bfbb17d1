' Handles the buttons and barcode steps that add, remove and group-delete stock lines in an
' order-to-dispatch-note list held in dsListe. Add and remove share one gate: a date floor,
' IrsaliyeTarihGuncelle, then FarkKontrol. After the gate, ListedeVarYok leaves the shared field
' dr pointing at the matching list row, or at a new unattached row. ListeyeEkle or ListedenCikar
' then check warehouse stock, call Sakla and change dr's ADET, KOLI or PAKET column. Rejected
' entries go to RaporEkle when chkMiktar is checked and to a message box otherwise. Most paths end
' in BarkodTemizle.
Imports System
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Data
Imports System.Data.SqlServerCe

Namespace TORTALIX
Partial Public Class frm_SiparisIrsaliyeHazirlaPL_2
    Inherits System.Windows.Forms.Form

#Region "Değişken Tanımalamaları"

#End Region

#Region "RaporEkle"

    ''' <summary>
    ''' Logs a rejected scan through the web service. Parameter names are one pipe-separated string,
    ''' and the values sit in a 12-slot array in the same order, so both must change together. Any
    ''' exception is swallowed. That includes a non-numeric txtSipNo failing CInt, in which case no
    ''' report is sent and the caller is not told.
    ''' </summary>
    Private Sub RaporEkle(ByVal strStokKodu As String, ByVal strParti As String, ByVal intLot As Integer, ByVal dblMiktar As Double, ByVal strStokBarkodu As String, ByVal strAciklama As String, ByVal strEkleCikar As String)
        Try
            Dim ds As DataSet
            ' Positions here must match strDegerler indexes 0 to 11; @LOT is index 5, for example.
            Dim strParamaterler As String = "@BARKOD|@EVRAKSERI|@EVRAKNO|@STOKKODU|@PARTI|@LOT|@MIKTAR|@STOKBARKOD|@ACIKLAMA|@EKLECIKAR|@USERNO|@SIPOKUTMA"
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
            strDegerler(10) = TORTALIX.mod_Genel.pintUserNo
            strDegerler(11) = pbytParamSipOkutma

            ' The first argument 1 and the procedure name are passed straight through; the
            ' returned DataSet is not read here.
            ds = WebServisIslem(1, "sp_EB_FenbedorSiparisRaporEklePL", strParamaterler, strDegerler)
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "Form Karakter-Stok Kartı Okutma"

    Private Sub txtBarkod_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBarkod.TextChanged
    End Sub

#End Region

#Region "ListeyeEkle Fonksiyonları"

    'ListeyeEkle fonksiyonu ortaklaştırılıyor.
    Private Overloads Function ListedeVarYok(ByRef strStokBarkodu As String, ByRef strStokKodu As String, ByRef strStokAdi As String, ByRef intBirimPntr As String, _
                    ByRef blnStokPartiLotTakip As String, ByRef strPartiKodu As String, ByRef intLotNo As String, ByRef strRaf As String, ByRef strStokAnaGrup As String, ByRef strStokAltGrup As String) As Boolean

        ' When quantities are filled in automatically, the operations panel is disabled so the
        ' user cannot edit them by hand.
        If pnlIslemler.Visible Then pnlIslemler.Enabled = Not mblnMiktarOtomatik

        ' dr is cleared first so a failure below cannot leave the previous item's row in place for
        ' later callers.
        dr = Nothing

        Try
            ' The five key values must follow the table's primary key column order (main group,
            ' sub group, stock code, batch, lot), or Contains and Find will not match.
            Dim strPrimeryKeys(4) As Object
            strPrimeryKeys(0) = strStokAnaGrup
            strPrimeryKeys(1) = strStokAltGrup
            strPrimeryKeys(2) = strStokKodu
            strPrimeryKeys(3) = strPartiKodu
            strPrimeryKeys(4) = intLotNo

            If dsListe.Tables(0).Rows.Contains(strPrimeryKeys) Then
                dr = dsListe.Tables(0).Rows.Find(strPrimeryKeys)


                If Not mblnMiktarOtomatik Then
                    ' Builds a summary of what was already scanned, skipping zero units. For
                    ' example ADET 5, PAKET 0, KOLI 2 gives "5A 2K".
                    lblOncekiMiktar.Text = IIf(dr.Item("ADET") > 0, (dr.Item("ADET") & "A "), "") _
                    & IIf(dr.Item("PAKET") > 0, (dr.Item("PAKET") & "P "), "") _
                    & IIf(dr.Item("KOLI") > 0, (dr.Item("KOLI") & "K"), "")

                    ' Remove, delete and group delete are enabled only when the item already
                    ' exists in the list, and only in manual-quantity mode.
                    btnSil.Enabled = True
                    btnCikar.Enabled = True
                    btnGrupSil.Enabled = True

                End If

            Else
                If Not mblnMiktarOtomatik Then lblOncekiMiktar.Text = "0"
                ' A new row is only created here, not added. ListeyeEkle adds it to the table
                ' after Sakla succeeds, so a failed save leaves no empty line.
                dr = dsListe.Tables(0).NewRow
                dr.Item("STOK KODU") = strStokKodu
                dr.Item("ANAGRUP") = strStokAnaGrup
                dr.Item("ALTGRUP") = strStokAltGrup
                dr.Item("STOK ADI") = strStokAdi
                dr.Item("PARTI") = strPartiKodu
                dr.Item("LOT") = intLotNo

            End If

            btnEkle.Enabled = True
            txtMiktar.Focus()

            Return True
        Catch ex As Exception
            ' Returning False makes both callers stop after the barcode is cleared.
            BarkodTemizle()
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Adds the typed quantity to the row that ListedeVarYok left in dr, so ListedeVarYok must run
    ''' first. All parameters are ByRef. When called from btnEkle they are the form's m-prefixed
    ''' fields, so any assignment to them would change those fields.
    ''' </summary>
    Private Overloads Sub ListeyeEkle(ByRef strStokBarkodu As String, ByRef strStokKodu As String, ByRef strStokAdi As String, ByRef intBirimPntr As String, _
                    ByRef blnStokPartiLotTakip As String, ByRef strPartiKodu As String, ByRef intLotNo As String, ByRef strRaf As String, ByRef strStokAnaGrup As String, ByRef strStokAltGrup As String)

        Cursor.Current = Cursors.WaitCursor

        Try

            ' Exit Try still reaches the BarkodTemizle and cursor reset after the Try block.
            If strStokKodu = "" Then Exit Try

            Cursor.Current = Cursors.WaitCursor

            Dim blnDevamEt As Boolean

            'Get Miktar From txtMiktar ****************************************************************************
            Dim dblMiktar As Double
            Try
                ' Text that cannot be parsed is treated as zero, so it takes the same rejection
                ' path as a typed 0.
                dblMiktar = Convert.ToDouble(txtMiktar.Text)
            Catch ex As Exception
                dblMiktar = 0
            End Try
            If dblMiktar = 0 Then
                ' With chkMiktar checked, a rejection is reported through the web service instead
                ' of stopping the user with a dialog.
                If chkMiktar.Checked Then
                    RaporEkle(strStokKodu, strPartiKodu, intLotNo, dblMiktar, strStokBarkodu, "Miktar sıfır hesaplandı!", "Ekle")
                Else
                    MsgBox("Miktar sıfır hesaplandı!", 48, "UYARI")
                End If
                Cursor.Current = Cursors.Default
                BarkodTemizle()
                Exit Sub
            End If
            '******************************************************************************************************

            'BirimFactor Hesaplanıyor ******************************************************************
            Dim dblBirimFactor As Double
            ' dblBirimFactor is the amount returned by MiktarHesapla2 for this stock, unit and
            ' quantity. That value, not the raw quantity, is what the stock checks and Sakla
            ' receive.
            dblBirimFactor = mod_Genel.MiktarHesapla2(strStokKodu, cmbBirim.SelectedValue, dblMiktar, 1)
            If dblBirimFactor = 0 Then
                If chkMiktar.Checked Then
                    RaporEkle(strStokKodu, strPartiKodu, intLotNo, Convert.ToDouble(txtMiktar.Text), strStokBarkodu, "Miktar sıfır hesaplandı!", "Ekle")
                Else
                    MsgBox("Miktar sıfır hesaplandı!", 48, "UYARI")
                End If
                Cursor.Current = Cursors.Default
                BarkodTemizle()
                Exit Sub
            End If
            '*************************************************************************************************

            'Depodaki Çıkacak Miktar  Kontrol Ediliyor *********************************************
            blnDevamEt = True
            ' The tracking flag is a String converted implicitly to Boolean. "True" or "False"
            ' work, but any other text throws and lands in the Catch below.
            If blnStokPartiLotTakip Then
                ' Batch-tracked stock is checked per batch and lot in the order warehouse on the
                ' note date. Passing Not chkMiktar.Checked ties the first argument to whether
                ' dialogs or web reports are in use.
                blnDevamEt = mod_Genel.DepodakiPartiliMiktarKontrol(Not chkMiktar.Checked, False, strStokKodu, strStokAdi, cmbSipDepo.SelectedValue, strPartiKodu, intLotNo, dtpIrsTarih.Value, dtpIrsTarih.Value, dblBirimFactor, 0)
            Else
                blnDevamEt = mod_Genel.DepodakiMiktarKontrol(Not chkMiktar.Checked, False, strStokKodu, strStokAdi, cmbSipDepo.SelectedValue, dtpIrsTarih.Value, dtpIrsTarih.Value, dblBirimFactor, 0)
            End If

            '*****************************************************************************************
            If blnDevamEt Then
                ' True means an addition. The list is changed only if Sakla reports success, so
                ' the grid never runs ahead of what was saved.
                If Sakla(strStokKodu, strPartiKodu, intLotNo, dblBirimFactor, True) Then

                    ' The unit codes map as 1 = ADET, 2 = KOLI, 3 = PAKET. Any other value saves
                    ' but leaves every column unchanged.
                    Select Case cmbBirim.SelectedValue
                        Case 1
                            dr.Item("ADET") += dblMiktar
                        Case 2
                            dr.Item("KOLI") += dblMiktar
                        Case 3
                            dr.Item("PAKET") += dblMiktar
                    End Select

                    Dim strPrimeryKeys(4) As Object
                    strPrimeryKeys(0) = strStokAnaGrup
                    strPrimeryKeys(1) = strStokAltGrup
                    strPrimeryKeys(2) = strStokKodu
                    strPrimeryKeys(3) = strPartiKodu
                    strPrimeryKeys(4) = intLotNo

                    ' The key check stops a row found by ListedeVarYok from being added twice;
                    ' only the new unattached row gets added.
                    If Not dsListe.Tables(0).Rows.Contains(strPrimeryKeys) Then
                        dsListe.Tables(0).Rows.Add(dr)
                    End If
                End If
            Else
                If chkMiktar.Checked Then
                    ' A failed stock check is reported only when chkMiktar is checked. Otherwise
                    ' the check call itself is given the chance to warn, through its first
                    ' argument.
                    RaporEkle(strStokKodu, strPartiKodu, intLotNo, dblBirimFactor, strStokBarkodu, "Depoda yeterli miktar yok!", "Ekle")
                End If
            End If
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:ListeyeEkle" & vbCrLf & "Stok:" & strStokKodu & vbCrLf & ex.Message, 16, "HATA")
        End Try

        BarkodTemizle()
        Cursor.Current = Cursors.Default

    End Sub

#End Region

#Region "EkleButtonu"
    'Button ve Barcode ortaklaştırılıyor. Button'dan girilen dahil blok barcode tarafına taşınıyor.
    Private Sub btnEkle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEkle.Click

        ' Passes the form fields ByRef, so StokPartiGetir and ListedeVarYok work on the same
        ' values the other buttons use.
        Button_Ekle(mstrStokBarkodu, mstrStokKodu, mstrStokAdi, mintBirimPntr, mblnStokPartiLotTakip, mstrPartiKodu, mintLotNo, mstrRaf, mstrStokAnaGrup, mstrStokAltGrup)

    End Sub

    Private Sub Button_Ekle(ByRef strStokBarkodu As String, ByRef strStokKodu As String, ByRef strStokAdi As String, ByRef intBirimPntr As String, _
                    ByRef blnStokPartiLotTakip As String, ByRef strPartiKodu As String, ByRef intLotNo As String, ByRef strRaf As String, ByRef strStokAnaGrup As String, ByRef strStokAltGrup As String)

        ' Entries dated before the global limit are refused before anything is saved or changed.
        If dtpIrsTarih.Value.Date < mod_Genel.pdGnParTarihLimit Then
            MsgBox(Format(mod_Genel.pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", 48, "UYARI")
            Exit Sub
        End If

        'Hareket Tarihi Değişikliği Yapılıyor.
        If Not IrsaliyeTarihGuncelle() Then Exit Sub

        'MiktarFarkKontrolü Yapılıyor.
        Select Case FarkKontrol()
            ' FarkYok falls through to the add steps. FarkTamamlandi means the difference check
            ' has dealt with the scan, so only the barcode is cleared.
            Case FarkSonuc.Hata
                Exit Sub
            Case FarkSonuc.FarkYok
            Case FarkSonuc.FarkTamamlandi
                BarkodTemizle()
                Exit Sub
        End Select

        If blnStokPartiLotTakip Then
            ' For batch-tracked stock, batch and lot are resolved before the list lookup, because
            ' both are part of the row key.
            If Not StokPartiGetir(strStokBarkodu, strStokKodu, strPartiKodu, intLotNo) Then
                BarkodTemizle() : Exit Sub
            End If
        End If

        If pstrIniFirma = "FENBEDOR" Then
            ' Under FENBEDOR, a stock code that sorts after "A" with a batch code ending in "Z" is
            ' refused unless blnDIR is set.
            If strStokKodu > "A" And strPartiKodu.EndsWith("Z") AndAlso blnDIR = False Then
                MsgBox("DIR lı ürünü bu müşteriye çıkamazsınız! Kontrol ediniz!", 48, "UYARI")
                Exit Sub
            End If
        End If

        ' This must run before ListeyeEkle because it sets dr and fills lblOncekiMiktar.
        If Not ListedeVarYok(strStokBarkodu, strStokKodu, strStokAdi, intBirimPntr, blnStokPartiLotTakip, strPartiKodu, intLotNo, strRaf, strStokAnaGrup, strStokAltGrup) Then Exit Sub

        ListeyeEkle(strStokBarkodu, strStokKodu, strStokAdi, intBirimPntr, blnStokPartiLotTakip, strPartiKodu, intLotNo, strRaf, strStokAnaGrup, strStokAltGrup)
    End Sub

#End Region

#Region "ÇıkarButonu"
    'Button ve Barcode ortaklaştırılıyor. Button'dan girilen dahil blok barcode tarafına taşınıyor.
    Private Sub btnCikar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikar.Click
        Button_Cikar()
    End Sub

    Private Sub Button_Cikar()

        ' The Enabled check keeps direct callers to the same rule as the button. ListedeVarYok
        ' enables the button only for items already in the list.
        If btnCikar.Enabled = False Then
            Exit Sub
        End If

        If dtpIrsTarih.Value.Date < mod_Genel.pdGnParTarihLimit Then
            MsgBox(Format(mod_Genel.pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", 48, "UYARI")
            Exit Sub
        End If

        If Not IrsaliyeTarihGuncelle() Then Exit Sub

        'MiktarFarkKontrolü Yapılıyor.
        Select Case FarkKontrol()
            Case FarkSonuc.Hata
                Exit Sub
            Case FarkSonuc.FarkYok
            Case FarkSonuc.FarkTamamlandi
                BarkodTemizle()
                Exit Sub
        End Select

        'Get Miktar From txtMiktar ****************************************************************************
        Dim dblMiktar As Double
        Try
            dblMiktar = Convert.ToDouble(txtMiktar.Text)
        Catch ex As Exception
            dblMiktar = 0
        End Try
        ' Unlike adding, a zero quantity here always shows a dialog and is never sent to
        ' RaporEkle.
        If dblMiktar = 0 Then
            Cursor.Current = Cursors.Default
            MsgBox("Miktar sıfır olamaz!", 48, "UYARI")
            Exit Sub
        End If
        '******************************************************************************************************

        If mblnStokPartiLotTakip = True Then
            If Not StokPartiGetir(mstrStokBarkodu, mstrStokKodu, mstrPartiKodu, mintLotNo) Then
                BarkodTemizle()
                Exit Sub
            End If
        End If

        ' dr must point at the item's row before ListedenCikar compares against and subtracts from
        ' its columns.
        If Not ListedeVarYok(mstrStokBarkodu, mstrStokKodu, mstrStokAdi, mintBirimPntr, mblnStokPartiLotTakip, mstrPartiKodu, mintLotNo, mstrRaf, mstrStokAnaGrup, mstrStokAltGrup) Then
            Exit Sub
        End If

        ListedenCikar(dblMiktar)

    End Sub

    ''' <summary>
    ''' Removes dblMiktar from the unit column of dr. A removal is refused if it exceeds what was
    ''' scanned: with ADET 5, removing 3 leaves 2, while removing 6 is refused.
    ''' </summary>
    Private Sub ListedenCikar(ByVal dblMiktar As Double)

        Try

            If mstrStokKodu = "" Then Exit Try

            'Miktarı kontrol et bakalım fazla miktar var mı?
            Cursor.Current = Cursors.WaitCursor
            Dim blnMiktarKontrolFark As Boolean
            Dim blnMiktarKontrol As Boolean

            blnMiktarKontrolFark = False

            ' An unit code outside 1 to 3 leaves the flag False, so it is refused as an
            ' over-removal.
            Select Case cmbBirim.SelectedValue
                Case 1
                    blnMiktarKontrolFark = dblMiktar <= dr.Item("ADET")
                Case 2
                    blnMiktarKontrolFark = dblMiktar <= dr.Item("KOLI")
                Case 3
                    blnMiktarKontrolFark = dblMiktar <= dr.Item("PAKET")
            End Select

            If Not blnMiktarKontrolFark Then
                Cursor.Current = Cursors.Default
                MsgBox("Okutulan miktardan fazla!", 48, "UYARI")
                BarkodTemizle()
                Exit Sub
            End If

            Dim dblBirimFactor As Double
            dblBirimFactor = mod_Genel.MiktarHesapla2(mstrStokKodu, cmbBirim.SelectedValue, dblMiktar, 1)
            If dblBirimFactor = 0 Then
                Cursor.Current = Cursors.Default
                MsgBox("Miktar sıfır hesaplandı!", 48, "UYARI")
                BarkodTemizle()
                Exit Sub
            End If
            '*************************************************************************************************

            'Depodaki Çıkacak Miktar Kontrol Ediliyor ******************************************************
            blnMiktarKontrol = False
            If mblnStokPartiLotTakip Then
                ' Unlike adding, this check uses the dispatch warehouse cmbIrsDepo and the date
                ' part only, and passes the factor in both amount arguments.
                blnMiktarKontrol = mod_Genel.DepodakiPartiliMiktarKontrol(True, False, mstrStokKodu, mstrStokAdi, cmbIrsDepo.SelectedValue, mstrPartiKodu, mintLotNo, dtpIrsTarih.Value.Date, dtpIrsTarih.Value.Date, dblBirimFactor, dblBirimFactor)
            Else
                blnMiktarKontrol = mod_Genel.DepodakiMiktarKontrol(True, False, mstrStokKodu, mstrStokAdi, cmbIrsDepo.SelectedValue, dtpIrsTarih.Value.Date, dtpIrsTarih.Value.Date, dblBirimFactor, dblBirimFactor)
            End If

            If blnMiktarKontrol Then

                ' False tells Sakla this is a removal. The row changes only after a successful
                ' save.
                If Sakla(mstrStokKodu, mstrPartiKodu, mintLotNo, dblBirimFactor, False) Then
                    Select Case cmbBirim.SelectedValue
                        Case 1
                            dr.Item("ADET") -= dblMiktar
                        Case 2
                            dr.Item("KOLI") -= dblMiktar
                        Case 3
                            dr.Item("PAKET") -= dblMiktar
                    End Select

                    ' A row whose three unit columns all reach zero is deleted, so empty lines do
                    ' not stay in the list.
                    If dr.Item("ADET") = 0 And dr.Item("PAKET") = 0 And dr.Item("KOLI") = 0 Then
                        dr.Delete()
                    End If

                End If
            End If

        Catch ex As Exception
            Cursor.Current = Cursors.Default
            ' This message leaves out ex.Message, unlike the one in ListeyeEkle.
            MsgBox("Hata! Blok:ListedenCikar" & vbCrLf & "Stok:" & mstrStokKodu, 16, "HATA")
        End Try

        BarkodTemizle()
        Cursor.Current = Cursors.Default

    End Sub

#End Region

#Region "SilButonu"
    'Button ve Barcode ortaklaştırılıyor. Button'dan girilen dahil blok barcode tarafına taşınıyor.
    Private Sub btnSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSil.Click
        Button_Sil()
    End Sub

#End Region

#Region "Grup Sil"
    ''' <summary>
    ''' Deletes, in one service call, every list item sharing the current item's main and sub group,
    ''' then removes those rows from dsListe.
    ''' </summary>
    Private Sub Button_GrupSil()

        If btnGrupSil.Enabled = False Then
            Exit Sub
        End If


        If dtpIrsTarih.Value.Date < mod_Genel.pdGnParTarihLimit Then
            MsgBox(Format(mod_Genel.pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", 48, "UYARI")
            Exit Sub
        End If

        If Not IrsaliyeTarihGuncelle() Then Exit Sub

        Select Case FarkKontrol()
            Case FarkSonuc.Hata
                Exit Sub
            Case FarkSonuc.FarkYok
            Case FarkSonuc.FarkTamamlandi
                ' Unlike adding and removing, FarkTamamlandi here leaves without clearing the
                ' barcode.
                Exit Sub
        End Select
        ' Style 36 is Yes/No with a question icon; any answer other than Yes skips straight to
        ' clearing the barcode.
        If MsgBox(mstrStokKodu & " kodlu stoğun dahil olduğu gruba ait tüm stokları silmek istediğinize emin misiniz?", 36, "GRUP SİL") = MsgBoxResult.Yes Then


            ' Both preparation steps must succeed before SiparisIrsaliyeGrupSil is called with
            ' dsGrupSil and dsSipDurum.
            If DatasetTabloHazirlaIrsDepoGrupSil() Then
                If SiparisDurumHazirlik(IrsaliyeDurum.Silindi) Then


                    Dim strSilHata As String = ""

                    strSilHata = mod_Genel.SiparisIrsaliyeGrupSil(dsGrupSil, dsSipDurum)

                    Cursor.Current = Cursors.Default

                    ' Failure is detected only by the returned text starting with "Hata"; any
                    ' other text counts as success.
                    If Not strSilHata.StartsWith("Hata") Then

                        pnlIrsaliyeIslemler.Enabled = False

                        MsgBox("Grup silindi.", 64, "GRUP SİL")

                        Dim dt As DataTable
                        dt = New DataTable()

                        ' Filtering happens on a merged copy, so deleting rows from dsListe during
                        ' the loop does not shift the rows being read.
                        dt.Merge(dsListe.Tables(0))
                        Dim dv As DataView = dt.DefaultView
                        ' Single quotes are doubled so group names containing apostrophes do not
                        ' break the filter expression.
                        dv.RowFilter = "ANAGRUP='" & mstrStokAnaGrup.Replace("'", "''") & "' AND ALTGRUP='" & mstrStokAltGrup.Replace("'", "''") & "'"

                        ' The loop bound is taken once, but ToTable builds a new table from the
                        ' view on each iteration.
                        For i As Integer = 0 To dv.ToTable.Rows.Count - 1
                            Dim drSil As DataRow
                            Dim pk(4) As Object
                            With dv.ToTable.Rows(i)
                                pk(0) = .Item("ANAGRUP")
                                pk(1) = .Item("ALTGRUP")
                                pk(2) = .Item("STOK KODU")
                                pk(3) = .Item("PARTI")
                                pk(4) = .Item("LOT")
                            End With

                            ' Each filtered row is found again in the real table by its
                            ' five-column key.
                            drSil = dsListe.Tables(0).Rows.Find(pk)

                            If Not drSil Is Nothing Then
                                drSil.Delete()
                            Else
                                Dim strSipNo As String

                                MsgBox("nothing")
                                ' When a row cannot be found, the form is cleared and reloaded.
                                ' The order barcode is set to empty and then restored so the
                                ' restored text differs from the current text, which raises
                                ' TextChanged again. Exit Sub then skips the final BarkodTemizle.
                                strSipNo = txtSipBarkod.Text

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

        End If
        BarkodTemizle()
        Cursor.Current = Cursors.Default

    End Sub

#End Region

End Class
End Namespace
