' Adds, subtracts, deletes or group-deletes stock lines in the list of a delivery note being
' prepared from an order, for the currently scanned stock. Each action runs the same gate first:
' reject dates before pdGnParTarihLimit, call IrsaliyeTarihGuncelle, act on the FarkKontrol code,
' resolve the lot through StokPartiGetir for lot-tracked stock, then locate the stock with
' ListedeVarYok. The actions share form-level state: the stock, lot and group fields, the current
' list row dr and the dsListe and dsBirim datasets. Subtraction and deletion check the warehouse
' amount and persist through Sakla before they change the in-memory row. Keyboard handlers send
' Enter, F1 and F2 to the same actions, but only while the matching button is enabled.
Namespace TORTALIX
Partial Public Class frm_SiparisIrsaliyeHazirlaPakettenParti
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
#End Region

    Private Sub btnEkle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEkle.Click
        ' The form's current stock, lot and group fields are passed by reference, so lookups
        ' inside Button_Ekle can write their results back to those fields.
        Button_Ekle(strStokBarkodu, strStokKodu, strStokAdi, intBirimPntr, blnStokPartiLotTakip, strPartiKodu, intLotNo, strRaf, strStokAnaGrup, strStokAltGrup)
    End Sub

    Private Sub Button_Ekle(ByRef strStokBarkodu As String, ByRef strStokKodu As String, ByRef strStokAdi As String, ByRef intBirimPntr As String, ByRef blnStokPartiLotTakip As String, ByRef strPartiKodu As String, ByRef intLotNo As String, ByRef strRaf As String, ByRef strStokAnaGrup As String, ByRef strStokAltGrup As String)
        'strStokAnaGrup, strStokAltGrup İRSALİYE ÜRETİLDİKTEN SONRA,
        'EĞER SİPARİŞ KODU VAR İSE ONAYLAMAK İÇİN UPDATE YAPMASI ŞART OLDUĞUNDAN
        'buna ihtiyaç duyulmamakta
        If pdGnParTarihLimit > Me.dtpIrsTarih.Value.Date Then
            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", 48, "UYARI")
            Exit Sub
        End If
        ' A failed note-date update stops the action before any list or stock work is done.
        If IrsaliyeTarihGuncelle() = False Then Exit Sub
        ' Codes 1 and 3 stop here, and code 3 also clears the scanned barcode. Codes 0 and 2 fall
        ' through and the action continues.
        Select Case FarkKontrol() '0:veri yok 1:işleme devam et 2:fark mevcut 3:fark yok stok listede mevcut değil
            Case 1 : Exit Sub
            Case 3 : BarkodTemizle() : Exit Sub
        End Select
        '>>>>>>>>>>>>>Orjinal Ekle Butonu Event İŞLEMLERİ 
        If blnStokPartiLotTakip Then
            ' For lot-tracked stock, the lot must resolve from the barcode and lot code. If it
            ' does not, the barcode is cleared and nothing is added.
            If Me.StokPartiGetir(strStokBarkodu, strStokKodu, strPartiKodu, intLotNo) = False Then
                BarkodTemizle()
                Exit Sub
            End If
        End If
        'intBirimPntr = 0 ve intLotNo = 0 UserControl'deki LoadBirimPntrler() te atanıyor
        If ListedeVarYok(strStokBarkodu, strStokKodu, strStokAdi, intBirimPntr, blnStokPartiLotTakip, strPartiKodu, intLotNo, strRaf, strStokAnaGrup, strStokAltGrup) = False Then
            Exit Sub
        End If
        '>>>>>>>>>>>>>>>>>>>Yeni Ekleme Yapılacak
        ListeyeEkle(strStokBarkodu, strStokKodu, strStokAdi, intBirimPntr, blnStokPartiLotTakip, strPartiKodu, intLotNo, strRaf, strStokAnaGrup, strStokAltGrup)
    End Sub

    Private Sub btnCikar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikar.Click
        Button_Cikar()
    End Sub

    Private Sub Button_Cikar()
        ' This guard covers every caller, so a disabled button can't be bypassed by calling the
        ' method directly.
        If Me.btnCikar.Enabled = False Then Exit Sub
        If pdGnParTarihLimit > Me.dtpIrsTarih.Value.Date Then
            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", 48, "UYARI")
            Exit Sub
        End If
        If IrsaliyeTarihGuncelle() = False Then Exit Sub
        Select Case FarkKontrol() '0:veri yok 1:işleme devam et 2:fark mevcut 3:fark yok stok listede mevcut değil
            Case 1 : Exit Sub
            Case 3 : BarkodTemizle() : Exit Sub
        End Select

        Dim dblMiktar As Double
        Try
            dblMiktar = System.Convert.ToDouble(Me.txtMiktar.Text)
        Catch ex As Exception
            dblMiktar = CDbl(0)
        End Try


        '>>>>>>>Eğer Sayfadaki dblMiktar ile Butona Bastırıldığındaki Miktar Farklı ise o fark alınır
        If dblMiktar = 0 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            MsgBox("Miktar sıfır olamaz!", 48, "UYARI") : Exit Sub
        End If
        '>>>>>>>>>>>>>>>>>>>>>>>>>Parti Miktar Kontrolü YOK!!!!!!!!!!!!!!!!!!!!!!!!!!
        If blnStokPartiLotTakip Then
            If Me.StokPartiGetir(strStokBarkodu, strStokKodu, strPartiKodu, intLotNo) = False Then
                BarkodTemizle()
                Exit Sub
            End If
        End If
        '>>>>>>>>>>>>>Orjinal Ekle Butonu Event İŞLEMLERİ 
        'intBirimPntr = 0 ve intLotNo = 0 UserControl'deki LoadBirimPntrler() te atanıyor
        If ListedeVarYok(strStokBarkodu, strStokKodu, strStokAdi, intBirimPntr, blnStokPartiLotTakip, strPartiKodu, intLotNo, strRaf, strStokAnaGrup, strStokAltGrup) = False Then
            Exit Sub
        End If
        '>>>>>>>>>>>>>>>>>>>Yeni Çıkarma Yapılacak
        ListedenCikar(dblMiktar)
    End Sub

    ''' <summary>
    ''' Subtracts the quantity from the current row dr in the unit chosen in cmbBirim (1 ADET, 2
    ''' KOLI, 3 PAKET). It first checks the row holds at least that much. It then converts the
    ''' quantity with MiktarHesapla2 and checks the warehouse. The row is decremented only after
    ''' Sakla saves. Every exit path clears the barcode.
    ''' </summary>
    Private Sub ListedenCikar(ByVal dblMiktar As Double)
        Try
            ' An empty stock code skips all work, and the method only clears the barcode and
            ' resets the cursor.
            If strStokKodu <> "" Then
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                'Ürün Ambalaj Adetlerine göre listede miktar kontrolü yap
                'şimdi burada stoğun adet/koli/paket oranlarına göre ADET, KOLİ,  PAKET toplam miktarları düzenlenecek
                'toplam ADET olduğu için ADET üzerine düzeltme yapılacak
                Dim blnMiktarKucukEsit As Boolean = False
                ' For any unit value other than 1, 2 or 3 the flag stays False, so the subtraction
                ' is refused. For example, a row holding KOLI 3 refuses a request to subtract 5
                ' KOLI.
                Select Case Me.cmbBirim.SelectedValue
                    Case 1 'ADET
                        blnMiktarKucukEsit = dblMiktar <= dr.Item("ADET")
                    Case 2 'KOLİ
                        blnMiktarKucukEsit = dblMiktar <= dr.Item("KOLI")
                    Case 3 'PAKET
                        blnMiktarKucukEsit = dblMiktar <= dr.Item("PAKET")
                End Select
                If blnMiktarKucukEsit = False Then
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    MsgBox("Okutulan miktardan fazla!", 48, "UYARI") : BarkodTemizle() : Exit Sub
                End If
                'Ürün Ambalaj Adetlerine göre MD.dbo.DEPOSTOK miktar kontrolü yap
                Dim dblMiktarADET As Double = MiktarHesapla2(strStokKodu, Me.cmbBirim.SelectedValue, dblMiktar, 1)
                If dblMiktarADET = 0 Then
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    MsgBox("Miktar sıfır hesaplandı!", 48, "UYARI") : BarkodTemizle() : Exit Sub
                End If

                'Add() Esnasında Siparişste MİKTAR TOPLANACAK
                Dim blnPartiMiktarDepoKontrolOK As Boolean = False
                If blnStokPartiLotTakip Then
                    ' Lot-tracked stock is checked against the specific lot code and lot number.
                    ' Other stock is checked by code and warehouse only. The same amount is passed
                    ' in both quantity arguments.
                    blnPartiMiktarDepoKontrolOK = DepodakiPartiliMiktarKontrol(True, False, strStokKodu, strStokAdi, _
                    Me.cmbIrsDepo.SelectedValue, strPartiKodu, intLotNo, dtpIrsTarih.Value.Date, dtpIrsTarih.Value.Date, dblMiktarADET, dblMiktarADET)
                Else
                    blnPartiMiktarDepoKontrolOK = DepodakiMiktarKontrol(True, False, strStokKodu, strStokAdi, _
                    Me.cmbIrsDepo.SelectedValue, dtpIrsTarih.Value.Date, dtpIrsTarih.Value.Date, dblMiktarADET, dblMiktarADET)
                End If
                If blnPartiMiktarDepoKontrolOK Then
                    'MSSQL listede saklansın
                    Dim blnListeyeEklendi As Boolean = Sakla(strStokKodu, strPartiKodu, intLotNo, dblMiktarADET, False)
                    If blnListeyeEklendi Then
                        Select Case Me.cmbBirim.SelectedValue
                            Case 1 : dr.Item("ADET") -= dblMiktar 'ADET cıkar yap
                            Case 2 : dr.Item("KOLI") -= dblMiktar 'KOLI cıkar yap
                            Case 3 : dr.Item("PAKET") -= dblMiktar 'PAKET cıkar yap
                        End Select
                        ' The row is removed once all three unit columns reach zero. For example,
                        ' ADET 0, PAKET 0, KOLI 2 minus 2 KOLI deletes the row.
                        If dr.Item("ADET") = 0 And dr.Item("PAKET") = 0 And dr.Item("KOLI") = 0 Then dr.Delete()
                    End If
                End If
            End If
        Catch Exc As Exception
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            ' Style 16 shows a critical icon. The stock code is included so the failing item can
            ' be identified.
            MsgBox("Hata! Blok:ListedenCikar" & vbCrLf & "Stok:" & strStokKodu, 16, "HATA")
        End Try
        BarkodTemizle()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub btnSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSil.Click
        Button_Sil()
    End Sub

    Private Sub Button_GrupSil()
        If Me.btnGrupSil.Enabled = False Then Exit Sub

        If pdGnParTarihLimit > Me.dtpIrsTarih.Value.Date Then
            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", 48, "UYARI")
            Exit Sub
        End If
        If IrsaliyeTarihGuncelle() = False Then Exit Sub
        Select Case FarkKontrol() '0:veri yok 1:işleme devam et 2:fark mevcut 3:fark yok stok listede mevcut değil
            Case 1 : Exit Sub
            ' Unlike add and subtract, code 3 here exits without clearing the barcode.
            Case 3 : Exit Sub
        End Select

        '>>>> Bu stokun dahil olduğu gruba ait tüm stokları silmek istediğinize emin misiniz?""   aradaki  strStokKodu var ekle
        If MsgBox(strStokKodu & " kodlu stoğun dahil olduğu gruba ait tüm stokları silmek istediğinize emin misiniz?", 36, "GRUP SİL") = 6 Then

            ' Group deletion goes ahead only if the dataset preparation succeeds and
            ' SiparisDurumHazirlik(13) returns True.
            If Me.DatasetTabloHazirlaIrsDepoGrupSil Then
                If SiparisDurumHazirlik(13) = True Then
                    Dim intResult As String = ""

                    intResult = SiparisIrsaliyeGrupSil(dsGrupSil, dsSipDurum)
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    ' Any result string that does not start with "Hata" counts as success.
                    If intResult.StartsWith("Hata") = False Then
                        Me.pnlIrsaliyeIslemler.Enabled = False '!!!!!!!!!!!!!!silindikten sonra butonlarin da disablelanmasi gerekir.                        
                        MsgBox("Grup silindi.", 64, "GRUP SİL")
                        'Grup silinmişse stoklar silinir. Stoklar silinirken de bir listview doldurulur ve 
                        'her stokla ilgili tekrar bir find edilir ++ Burda bir kez daha find etmekte gerek yok.
                        'ligili stoklar direk siliniyor.
                        Dim dt As New DataTable 'Tekrar copy yapılacak tablo
                        ' The rows are iterated from a merged copy, so deleting rows in dsListe
                        ' does not disturb the filtered view being walked.
                        dt.Merge(dsListe.Tables(0))
                        'DataView oluştur ve güncelle
                        Dim dv As DataView = dt.DefaultView
                        ' Single quotes are doubled so the group names are valid in the RowFilter
                        ' expression. For example, A'B becomes A''B.
                        dv.RowFilter = "ANAGRUP='" & strStokAnaGrup.Replace("'", "''") & "' AND ALTGRUP='" & strStokAltGrup.Replace("'", "''") & "'"
                        Dim drSil As DataRow
                        For i As Integer = 0 To dv.ToTable.Rows.Count - 1
                            ' Rows.Find needs dsListe.Tables(0) to have a five-column primary key
                            ' in this exact order: group, subgroup, stock code, lot code, lot
                            ' number.
                            Dim RowFind(4) As Object
                            With dv.ToTable.Rows(i)
                                RowFind(0) = .Item("ANAGRUP")
                                RowFind(1) = .Item("ALTGRUP")
                                RowFind(2) = .Item("STOK KODU")
                                RowFind(3) = .Item("PARTI")
                                RowFind(4) = .Item("LOT")
                            End With
                            drSil = dsListe.Tables(0).Rows.Find(RowFind)
                            If Not drSil Is Nothing Then
                                drSil.Delete()
                            Else
                                ' When a matching row is not found, the form is reset while the
                                ' order barcode text is kept. Rows already deleted in this loop
                                ' stay deleted.
                                MsgBox("nothing")                        'Çıktı vermedi daha sonra gelecek
                                Dim g1Siparis As String = txtSipBarkod.Text
                                Temizle() : txtSipBarkod.Text = "" : txtSipBarkod.Text = g1Siparis : Exit Sub
                            End If
                        Next
                        '>>>>><<<<<<< ligili stoklar direk siliniyor.
                    Else
                        MsgBox("Grup silinemedi!", 16, "HATA")
                    End If
                End If
            End If
        End If
        BarkodTemizle()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub Button_Sil()
        If Me.btnSil.Enabled = False Then Exit Sub
        If pdGnParTarihLimit > Me.dtpIrsTarih.Value.Date Then
            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", 48, "UYARI")
            Exit Sub
        End If

        If Me.IrsaliyeTarihGuncelle() = False Then Exit Sub
        Select Case FarkKontrol() '0:veri yok 1:işleme devam et 2:fark mevcut 3:fark yok stok listede mevcut değil
            Case 1 : Exit Sub
            Case 3 : Exit Sub
        End Select
        '>>>>>>>>>>>>>Orjinal Ekle Butonu Event İŞLEMLERİ 
        If blnStokPartiLotTakip Then
            If Me.StokPartiGetir(strStokBarkodu, strStokKodu, strPartiKodu, intLotNo) = False Then
                BarkodTemizle()
                Exit Sub
            End If
        End If
        'intBirimPntr = 0 ve intLotNo = 0 UserControl'deki LoadBirimPntrler() te atanıyor
        If ListedeVarYok(strStokBarkodu, strStokKodu, strStokAdi, intBirimPntr, blnStokPartiLotTakip, strPartiKodu, intLotNo, strRaf, strStokAnaGrup, strStokAltGrup) = False Then
            Exit Sub
        End If
        '>>>>>  <<< Silme işlemi için Bu Kod ve Parti (yada lot) nu vardırBir sonraki sorgulanacak>>>
        If MsgBox(strPartiKodu & "lotlu " & strStokKodu & " kodlu stoğu silmek istediğinize emin misiniz?", 36, "STOK SİL") = 6 Then
            Dim dblMiktar As Double = 0
            ' ADET counts toward the total in modes 0, 1 and 2. PAKET is added in modes 0 and 2,
            ' and KOLI in modes 0 and 3. For example, in mode 0 with ADET 4, if MiktarHesapla2
            ' gives 12 for the PAKET column and the KOLI column is 0, the total is 16.
            If pbytParamSipOkutma = 0 Or pbytParamSipOkutma = 1 Or pbytParamSipOkutma = 2 Then
                dblMiktar += dr.Item("ADET")
            End If
            Dim intBirimPkt As Integer = 0, intBirimKoli As Integer = 0
            ' The package and case unit ids are read from dsBirim by unit name. A unit that is not
            ' found keeps id 0, and its column is then skipped.
            For i As Integer = 0 To dsBirim.Tables(0).Rows.Count - 1
                With dsBirim.Tables(0).Rows(i)
                    Select Case .Item("BIRIM")
                        Case "PAKET" : intBirimPkt = CInt(.Item("BIRIMPNTR")) 'stokun PAKET BIRIM_ID'si
                        Case "KOLİ" : intBirimKoli = CInt(.Item("BIRIMPNTR")) 'stokun KOLİ BIRIM_ID'si
                    End Select
                End With
            Next
            If pbytParamSipOkutma = 0 Or pbytParamSipOkutma = 2 Then
                ' A failed conversion stops the deletion, so the row and its amount stay.
                Try
                    If intBirimPkt <> 0 Then
                        dblMiktar += MiktarHesapla2(strStokKodu, intBirimPkt, CDbl(dr.Item("PAKET")), 1)
                    End If
                Catch Exc As Exception
                    MsgBox("Miktar hesaplanamadı. Stok silinemedi!", 48, "STOK SİL") : BarkodTemizle() : Exit Sub
                End Try
            End If
            If pbytParamSipOkutma = 0 Or pbytParamSipOkutma = 3 Then
                Try
                    If intBirimKoli <> 0 Then
                        dblMiktar += MiktarHesapla2(strStokKodu, intBirimKoli, CDbl(dr.Item("KOLI")), 1)
                    End If
                Catch Exc As Exception
                    MsgBox("Miktar hesaplanamadı. Stok silinemedi!", 48, "STOK SİL") : BarkodTemizle() : Exit Sub
                End Try
            End If
            ' A zero total refuses the deletion, so the warehouse check and the save are never
            ' reached.
            If dblMiktar = 0 Then
                MsgBox("Miktar sıfır hesaplandı. Stok silinemedi!", 48, "STOK SİL")
            Else
                'Add() Esnasında Siparişste MİKTAR TOPLANACAK
                Dim blnPartiMiktarDepoKontrolOK As Boolean = False
                If blnStokPartiLotTakip Then
                    blnPartiMiktarDepoKontrolOK = DepodakiPartiliMiktarKontrol(True, False, strStokKodu, strStokAdi, _
                    Me.cmbIrsDepo.SelectedValue, strPartiKodu, intLotNo, dtpIrsTarih.Value.Date, dtpIrsTarih.Value.Date, dblMiktar, dblMiktar)
                Else
                    blnPartiMiktarDepoKontrolOK = DepodakiMiktarKontrol(True, False, strStokKodu, strStokAdi, _
                    Me.cmbIrsDepo.SelectedValue, dtpIrsTarih.Value.Date, dtpIrsTarih.Value.Date, dblMiktar, dblMiktar)
                End If
                If blnPartiMiktarDepoKontrolOK Then
                    Dim blnListeyeEklendi As Boolean
                    blnListeyeEklendi = Sakla(strStokKodu, strPartiKodu, intLotNo, dblMiktar, False)
                    ' The row is deleted only when Sakla saves the full total. Otherwise it stays
                    ' in the list.
                    If blnListeyeEklendi Then dr.Delete()
                End If
            End If
        End If

        BarkodTemizle()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub txtMiktar_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.GotFocus
        ' All text is selected on entry, so a new quantity replaces the old one.
        Me.txtMiktar.Select(0, Me.txtMiktar.TextLength)
        If chkMiktar.Checked = True Then
            inputPanel1.Enabled = False
        Else
            inputPanel1.Enabled = True
        End If
        If blnStokPartiLotTakip Then
            ' The lot code is re-read from txtParti and the lot number is reset to 0 before the
            ' lookup. ListedeVarYok's result is ignored here.
            strPartiKodu = Me.txtParti.Text.Trim : intLotNo = 0
            If Me.StokPartiGetir(strStokBarkodu, strStokKodu, strPartiKodu, intLotNo) = False Then
                BarkodTemizle()
                Exit Sub
            End If
        End If
        Me.ListedeVarYok(strStokBarkodu, strStokKodu, strStokAdi, intBirimPntr, blnStokPartiLotTakip, strPartiKodu, intLotNo, strRaf, strStokAnaGrup, strStokAltGrup)
    End Sub

    Private Sub txtMiktar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMiktar.KeyDown
        ' Enter adds, Escape toggles inputPanel1, F1 subtracts and F2 deletes. Each action runs
        ' only while its button is enabled.
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Enter : If Me.btnEkle.Enabled = True Then Button_Ekle(strStokBarkodu, strStokKodu, strStokAdi, intBirimPntr, blnStokPartiLotTakip, strPartiKodu, intLotNo, strRaf, strStokAnaGrup, strStokAltGrup)
            Case System.Windows.Forms.Keys.Escape : inputPanel1.Enabled = Not inputPanel1.Enabled
            Case System.Windows.Forms.Keys.F1 : If Me.btnCikar.Enabled = True Then Button_Cikar()
            Case System.Windows.Forms.Keys.F2 : If Me.btnSil.Enabled = True Then Button_Sil()
        End Select
    End Sub

    Private Sub txtMiktar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMiktar.KeyPress
        ' When RestrictTxtDecimal returns True, the keystroke is swallowed.
        e.Handled = RestrictTxtDecimal(Asc(e.KeyChar))
    End Sub


    Private Sub txtMiktar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.LostFocus
        inputPanel1.Enabled = False
    End Sub

    Private Sub txtMiktar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.TextChanged
        With Me.txtMiktar
            ' An empty box or a lone comma becomes "1", selected so the next key replaces it. Each
            ' assignment to Text re-enters this handler.
            If .TextLength = 0 Or .Text = "," Then
                .Text = "1"
                .Select(0, 1)
            End If

            ' A leading zero is dropped from a two-digit whole number. For example, "05" becomes
            ' "5" with the caret after it.
            If .Text.IndexOf(",") < 0 And .TextLength = 2 And .Text.StartsWith("0") Then
                .Text = .Text.Substring(1) : .Select(1, 0)
            End If

            ' A second comma is removed by cutting the last character. For example, "1,2," becomes
            ' "1,2".
            If .Text.IndexOf(",") <> .Text.LastIndexOf(",") Then
                .Text = .Text.Substring(0, (Len(Me.txtMiktar.Text) - 1)) : .Select(.TextLength, 0)
            End If

            Dim dblMiktar As Double = 0
            ' Add and subtract are enabled only when a stock code is set and the text parses above
            ' zero. Otherwise both stay disabled.
            Me.btnEkle.Enabled = False : Me.btnCikar.Enabled = False
            If strStokKodu = "" Then Exit Sub

            Try
                dblMiktar = System.Convert.ToDouble(.Text)
                If dblMiktar > 0 Then Me.btnEkle.Enabled = True : Me.btnCikar.Enabled = True
            Catch ex As Exception
            End Try
        End With
    End Sub

    Private Sub chkMiktar_Keydown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkMiktar.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            chkMiktar.Checked = Not chkMiktar.Checked
        End If
    End Sub

    Private Sub cmbBirim_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbBirim.KeyDown
        Select Case e.KeyCode
            ' These are the same shortcuts as the quantity box, without the Escape toggle.
            Case System.Windows.Forms.Keys.Enter : If Me.btnEkle.Enabled = True Then Button_Ekle(strStokBarkodu, strStokKodu, strStokAdi, intBirimPntr, blnStokPartiLotTakip, strPartiKodu, intLotNo, strRaf, strStokAnaGrup, strStokAltGrup)
            Case System.Windows.Forms.Keys.F1 : If Me.btnCikar.Enabled = True Then Button_Cikar()
            Case System.Windows.Forms.Keys.F2 : If Me.btnSil.Enabled = True Then Button_Sil()
        End Select
    End Sub

    Private Sub btnBarkodSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBarkodSil.Click
        BarkodTemizle()
    End Sub
End Class
End Namespace
