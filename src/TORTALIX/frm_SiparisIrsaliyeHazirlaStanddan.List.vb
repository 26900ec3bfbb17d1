' Runs the barcode-scanning screen that fills a list of stock quantities for an order loaded from
' an order barcode. A scanned stock barcode is looked up through WebServisIslem and checked
' against the scan mode in pbytParamSipOkutma. The matching row in dsListe, keyed by main group,
' sub group and stock code, is then found or staged. Adding, removing and group deletion share a
' gate of date limit, IrsaliyeTarihGuncelle and FarkKontrol. The grid row changes only after Sakla
' or the group-delete call succeeds. BarkoddanStokGetir and ListedeVarYok must fill strStokKodu,
' the stock fields and the form-level dr before ListeyeEkle or ListedenCikar run. When chkMiktar
' is checked, most scan problems are logged through RaporEkle instead of shown in a message box.
Imports DataGridCustomColumns
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Data.SqlServerCe
Namespace TORTALIX
Partial Public Class frm_SiparisIrsaliyeHazirlaStanddan
    Inherits System.Windows.Forms.Form

#Region "Sub Rutinler"
    ''' <summary>
    ''' When blnSiparisKapandi is True, the closed branch runs and the second If is skipped, so only
    ''' the closed message appears even if blnIrsHazir is also True.
    ''' </summary>
    Private Sub EkranDuzenle()
        TabControl1.SelectedIndex = 2
        BarkodTemizle()

        ' A closed order hides or locks every entry panel, while print, difference and error
        ' buttons stay enabled in both states.
        pnlListeyeEkle.Enabled = Not blnSiparisKapandi
        pnlIslemler.Visible = Not blnSiparisKapandi
        pnlMiktar.Visible = Not blnSiparisKapandi
        pnlBarkod.Visible = Not blnSiparisKapandi
        btnYazdir.Enabled = True
        btnFark.Enabled = True
        btnHata.Enabled = True
        ' The order barcode panel is locked here, so no other order can be scanned while this
        ' screen is set up.
        pnlSipBarkod.Enabled = False
        ' Both status texts are cleared first, so a status from the previous order is never left
        ' showing.
        lblDurum1.Text = ""
        lblDurum2.Text = ""
        lblDurum1.Visible = blnIrsHazir
        lblDurum2.Visible = blnIrsHazir
        If blnSiparisKapandi = True Then
            pnlIrsaliyeIslemler.Enabled = False
            lblDurum2.Text = "Sipariş kapanmıştır."
            MsgBox("Sipariş kapanmıştır. İşlem yapılamaz!", MsgBoxStyle.Information, "BİLGİ")
        End If
        If blnIrsHazir And blnSiparisKapandi = False Then
            lblDurum2.Text = "İrsaliye tamamlandı."
            MsgBox("İrsaliye tamamlandı olarak işaretlenmiştir!", MsgBoxStyle.Information, "BİLGİ")
        End If
    End Sub
#End Region

#Region "Butonlar"
#Region "Barkod"
    ''' <summary>
    ''' In automatic mode the stock name label is hidden again when the cursor returns to the
    ''' barcode box. The grid row is unselected so it does not look like the current item.
    ''' </summary>
    Private Sub txtBarkod_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBarkod.GotFocus
        If blnMiktarOtomatik = True And lblStokAdi.Visible = True Then
            lblStokAdi.Visible = False
        End If
        If grdListe.CurrentRowIndex > -1 Then
            grdListe.UnSelect(grdListe.CurrentRowIndex)
        End If
    End Sub
    Private Sub txtBarkod_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBarkod.KeyDown
        If Keys.Enter = e.KeyCode Then
            ' Entering "0" acts as a clear command. Only a 13-character entry triggers a lookup,
            ' and other lengths are ignored on Enter.
            If txtBarkod.Text = "0" Then
                BarkodTemizle()
            ElseIf txtBarkod.TextLength = 13 Then
                BarkoddanStokGetir()
                If strStokKodu = "" Then Exit Sub 'hatalı veya ekli olmayan barkoddur
                ' In automatic mode a found stock goes straight to Button_Ekle, so it passes the
                ' same date, balance and stock checks as a press of the Ekle button.
                If ListedeVarYok() Then
                    If blnMiktarOtomatik = True Then
                        Button_Ekle()
                    End If
                End If
            End If
        End If
    End Sub
    Private Sub txtSipBarkod_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSipBarkod.KeyDown
        If Keys.Enter = e.KeyCode Then
            ' If IrsaliyeTarihGuncelle refuses the loaded order, the form is reset and the order
            ' box emptied, ready for the next scan.
            If txtSipBarkod.TextLength = 13 Then
                BarkoddanSiparisGetir()
                If IrsaliyeTarihGuncelle() = False Then
                    Temizle()
                    txtSipBarkod.Text = ""
                End If
            End If
        End If
    End Sub
#End Region

    Private Sub chkMiktar_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMiktar.CheckedChanged
        ' Switching modes clears any half-read barcode, so a stock looked up in one mode is never
        ' added in the other.
        blnMiktarOtomatik = chkMiktar.Checked
        pnlIslemler.Visible = Not blnMiktarOtomatik
        pnlMiktar.Visible = Not blnMiktarOtomatik
        lblStokAdi.Visible = Not blnMiktarOtomatik
        If txtBarkod.Text <> "" Then
            BarkodTemizle()
        End If
        txtBarkod.Focus()
    End Sub

#Region "Yeni-Ekle-Cikar"
    Private Sub btnYeni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYeni.Click
        Button_Yeni()
    End Sub
    ''' <summary>
    ''' Only a successful, accepted lookup leaves through the Exit Sub inside the Try with the stock
    ''' fields filled. A rejected unit clears and exits, and a missing stock or an exception falls
    ''' through to the final BarkodTemizle. If the web service returns Nothing, the barcode is
    ''' cleared with no message.
    ''' </summary>
    Private Sub BarkoddanStokGetir()
        Dim dsStok As DataSet
        dsStok = WebServisIslem(0, "sp_EB_BarkoddanStokSec", "@BARKOD", New Object() {txtBarkod.Text})

        If dsStok IsNot Nothing Then
            If dsStok.Tables(0).Rows.Count > 0 Then
                Try

                    Dim drStok As DataRow = dsStok.Tables(0).Rows(0)
                    strStokKodu = drStok.Item("STOK KODU")
                    strStokAnaGrup = drStok.Item("ANAGRUP")
                    strStokAltGrup = drStok.Item("ALTGRUP")
                    strStokAdi = drStok.Item("STOK ADI")
                    If blnMiktarOtomatik = False Then
                        lblStokAdi.Text = strStokAdi
                    End If
                    intBirimPntr = drStok.Item("BIRIM PNTR")
                    ' A unit pointer of 0 is treated as 1, the single-unit case in the checks
                    ' below.
                    If intBirimPntr = 0 Then intBirimPntr = 1

                    ' The scan mode decides which unit barcodes are accepted. For example, with
                    ' mode 3 a barcode whose BIRIM PNTR is 1 is rejected. Cases 2 and 3 log with
                    ' an empty stock code, so RaporEkle falls back to the barcode in its message.
                    Select Case pbytParamSipOkutma
                        Case 1 '1-sadece adet
                            If intBirimPntr <> 1 Then '2-Koli, 3-Paket
                                If chkMiktar.Checked Then
                                    RaporEkle(strStokKodu, 0, txtBarkod.Text, "Adet barkodu değil!", "Oku")
                                Else
                                    MsgBox("Adet barkodu değil!", MsgBoxStyle.Exclamation, "BARKOD OKU")
                                End If
                                BarkodTemizle()
                                Exit Sub
                            End If
                        Case 2 '2-adet veya paket
                            If intBirimPntr = 2 Then '2-Koli
                                If chkMiktar.Checked Then
                                    RaporEkle("", 0, txtBarkod.Text, "Adet veya paket barkodu değil!", "Oku")
                                Else
                                    MsgBox("Adet veya paket barkodu değil!", MsgBoxStyle.Exclamation, "BARKOD OKU")
                                End If
                                BarkodTemizle()
                                Exit Sub
                            End If
                        Case 3 '3-sadece koli
                            If intBirimPntr <> 2 Then '1-Adet, 3-Paket
                                If chkMiktar.Checked Then
                                    RaporEkle("", 0, txtBarkod.Text, "Koli barkodu değil!", "Oku")
                                Else
                                    MsgBox("Koli barkodu değil!", MsgBoxStyle.Exclamation, "BARKOD OKU")
                                End If
                                BarkodTemizle()
                                Exit Sub
                            End If
                    End Select

                    ' Each non-blank column BIRIM1 to BIRIM4 becomes a dsBirim row whose BIRIMPNTR
                    ' is the column number. cmbBirim then selects the scanned unit from those
                    ' rows.
                    For i As Integer = 1 To 4
                        If dsStok.Tables(0).Rows(0)("BIRIM" & i.ToString).ToString.Trim <> "" Then
                            Dim dr As DataRow = dsBirim.Tables(0).NewRow
                            dr("BIRIMPNTR") = i
                            dr("BIRIM") = dsStok.Tables(0).Rows(0)("BIRIM" & i.ToString)
                            dsBirim.Tables(0).Rows.Add(dr)
                        End If
                    Next
                    cmbBirim.SelectedValue = intBirimPntr
                    ' The quantity panel is enabled only when it is visible and the mode is
                    ' manual.
                    If pnlMiktar.Visible = True Then pnlMiktar.Enabled = Not blnMiktarOtomatik
                    Exit Sub

                Catch ex As Exception

                End Try
            Else
                If chkMiktar.Checked Then
                    RaporEkle("", 0, txtBarkod.Text, "Stok bulunamadı!", "Oku")
                Else
                    MsgBox(txtBarkod.Text & " barkodlu stok bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
                End If
            End If
        End If
        BarkodTemizle()
    End Sub
    ''' <summary>
    ''' Sends one log row holding the order barcode, series, number, stock, quantity, note, action,
    ''' user and scan mode. A non-numeric txtSipNo makes CInt throw, which the empty Catch swallows,
    ''' so nothing is logged or shown. A Nothing result shows the stock code, or the barcode when
    ''' the code is empty.
    ''' </summary>
    Private Sub RaporEkle(ByVal strStokKodu As String, ByVal dblMiktar As Double, ByVal strStokBarkodu As String, ByVal strAciklama As String, ByVal strEkleCikar As String)
        Try
            Dim DsEkle As DataSet

            DsEkle = WebServisIslem(1, "sp_EB_FenbedorSiparisRaporEkle", "@BARKOD|@EVRAKSERI|@EVRAKNO|@STOKKODU|@MIKTAR|@STOKBARKOD|@ACIKLAMA|@EKLECIKAR|@USERNO|@SIPOKUTMA", New Object() {Me.txtSipBarkod.Text, Me.txtSipSeri.Text, CInt(Me.txtSipNo.Text), strStokKodu, dblMiktar, _
            strStokBarkodu, strAciklama, strEkleCikar, pintUserNo, pbytParamSipOkutma})

            If DsEkle Is Nothing Then
                MsgBox("Son işlem gören stok " & IIf(strStokKodu = "", strStokBarkodu, strStokKodu), MsgBoxStyle.Exclamation, "UYARI")
            End If

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Points the form-level dr at either the existing list row for the three-part key or a new
    ''' detached row filled with the stock fields. The new row is added to the table only after a
    ''' successful add in ListeyeEkle. Rows.Contains throws when the table has no primary key, and
    ''' that path clears the barcode and returns False.
    ''' </summary>
    Private Function ListedeVarYok() As Boolean
        If pnlIslemler.Visible Then pnlIslemler.Enabled = Not blnMiktarOtomatik
        dr = Nothing
        Try
            If dsListe.Tables(0).Rows.Contains(New Object() {strStokAnaGrup, strStokAltGrup, strStokKodu}) Then
                dr = dsListe.Tables(0).Rows.Find(New Object() {strStokAnaGrup, strStokAltGrup, strStokKodu})
                If blnMiktarOtomatik = False Then
                    ' For example, ADET 5, PAKET 0 and KOLI 2 shows "5A 2K".
                    lblOncekiMiktar.Text = IIf(dr("ADET") > 0, dr("ADET") & "A ", "") & IIf(dr("PAKET") > 0, dr("PAKET") & "P ", "") & IIf(dr("KOLI") > 0, dr("KOLI") & "K", "")
                    ' The remove buttons are enabled only in manual mode and only for a row
                    ' already in the list.
                    btnSil.Enabled = True
                    btnCikar.Enabled = True
                    btnGrupSil.Enabled = True
                End If
            Else
                If blnMiktarOtomatik = False Then
                    lblOncekiMiktar.Text = "0"
                End If
                dr = dsListe.Tables(0).NewRow
                dr("STOK KODU") = strStokKodu
                dr("ANAGRUP") = strStokAnaGrup
                dr("ALTGRUP") = strStokAltGrup
                dr("STOK ADI") = strStokAdi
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
    ''' An unparsable quantity becomes 0. Each zero branch clears and exits itself because it skips
    ''' the Devam label. The scanned-unit amount is kept for the grid, while the converted amount
    ''' from MiktarHesapla2 goes to the stock check and Sakla.
    ''' </summary>
    Private Sub ListeyeEkle()
        Cursor.Current = Cursors.WaitCursor
        Dim dblMiktar As Double, dblMiktarFenbedor As Double
        Try
            If strStokKodu = "" Then GoTo Devam 'hatalı veya ekli olmayan barkoddur
            Cursor.Current = Cursors.WaitCursor
            Try
                dblMiktar = Convert.ToDouble(txtMiktar.Text)
            Catch ex As Exception
                dblMiktar = 0
            End Try
            If dblMiktar = 0 Then
                If chkMiktar.Checked Then
                    RaporEkle(strStokKodu, dblMiktar, txtBarkod.Text, "Miktar sıfır hesaplandı!", "Ekle")
                Else
                    MsgBox("Miktar sıfır hesaplandı!", MsgBoxStyle.Exclamation, "UYARI")
                End If
                Cursor.Current = Cursors.Default
                BarkodTemizle()
                Exit Sub
            End If
            dblMiktarFenbedor = MiktarHesapla2(strStokKodu, CInt(cmbBirim.SelectedValue), dblMiktar, 1)
            If dblMiktarFenbedor = 0 Then
                If chkMiktar.Checked Then
                    RaporEkle(strStokKodu, Convert.ToDouble(txtMiktar.Text), txtBarkod.Text, "Miktar sıfır hesaplandı!", "Ekle")
                Else
                    MsgBox("Miktar sıfır hesaplandı!", MsgBoxStyle.Exclamation, "UYARI")
                End If
                Cursor.Current = Cursors.Default
                BarkodTemizle()
                Exit Sub
            End If
            ' Adding passes the fixed code 54 and 0 as the last argument. Removing passes the
            ' selected depot and the converted amount twice.
            If DepodakiMiktarKontrol(Not chkMiktar.Checked, False, strStokKodu, strStokAdi, 54, dtpIrsTarih.Value, dtpIrsTarih.Value, dblMiktarFenbedor, 0) Then 'sipariş irsaliye=54
                ' The grid changes only after Sakla succeeds, so it follows what was saved. Unit 2
                ' adds to KOLI and unit 3 adds to PAKET.
                If Sakla(dblMiktarFenbedor, True) Then
                    Select Case cmbBirim.SelectedValue
                        Case 1
                            dr.Item("ADET") += dblMiktar
                        Case 2
                            dr.Item("KOLI") += dblMiktar
                        Case 3
                            dr.Item("PAKET") += dblMiktar
                    End Select
                    ' dr may already be the row found in the table, and adding it again would
                    ' throw, so the key is checked first.
                    If Not dsListe.Tables(0).Rows.Contains(New Object() {strStokAnaGrup, strStokAltGrup, strStokKodu}) Then
                        dsListe.Tables(0).Rows.Add(dr)
                    End If
                End If
            Else
                ' Only automatic mode logs a shortage here.
                If chkMiktar.Checked Then RaporEkle(strStokKodu, dblMiktarFenbedor, txtBarkod.Text, "Depoda yeterli miktar yok!", "Ekle")
            End If
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:ListeyeEkle" & vbCrLf & _
            "Stok:" & strStokKodu & vbCrLf & _
            ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
' The empty-code path, the normal end and the Catch path all reach this label, which clears the
' barcode and restores the cursor.
Devam:
        BarkodTemizle()
        Cursor.Current = Cursors.Default
    End Sub
    Private Sub btnEkle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEkle.Click

        Button_Ekle()

    End Sub
    ''' <summary>
    ''' FarkKontrol result 1 exits with the barcode kept, and 3 exits with it cleared. Any other
    ''' value, not just 0, goes on to ListeyeEkle.
    ''' </summary>
    Private Sub Button_Ekle()
        ' The comparison uses the date part only, so a date equal to the limit is allowed.
        If dtpIrsTarih.Value.Date < pdGnParTarihLimit Then
            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", MsgBoxStyle.Exclamation, "UYARI")
            Exit Sub
        End If
        If Not IrsaliyeTarihGuncelle() Then Exit Sub
        Select Case FarkKontrol()
            Case 0 'bakiye var ekleyebilir
            Case 1 'bakiye aşılmış ekleyemez (cikabilir)
                Exit Sub
            Case 3 'bakiye yok
                BarkodTemizle()
                Exit Sub
        End Select
        ListeyeEkle()
    End Sub
    Private Sub btnCikar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikar.Click

        Button_Cikar()

    End Sub
    ''' <summary>
    ''' Does nothing while btnCikar is disabled; ListedeVarYok enables it only for an existing row
    ''' in manual mode.
    ''' </summary>
    Private Sub Button_Cikar()
        If Not btnCikar.Enabled Then Exit Sub
        If dtpIrsTarih.Value.Date < pdGnParTarihLimit Then
            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", MsgBoxStyle.Exclamation, "UYARI")
            Exit Sub
        End If
        If Not IrsaliyeTarihGuncelle() Then Exit Sub
        Select Case FarkKontrol()
            Case 0 'bakiye var ekleyebilir
            Case 1 'bakiye aşılmış ekleyemez (cikabilir)
                Exit Sub
            Case 3 'bakiye yok
                BarkodTemizle()
                Exit Sub
        End Select
        Dim dblMiktar As Double
        Try
            dblMiktar = Convert.ToDouble(txtMiktar.Text)
        Catch ex As Exception
            dblMiktar = 0
        End Try
        ' A zero or unparsable quantity stops before any lookup, and the barcode is kept so the
        ' quantity can be corrected.
        If dblMiktar = 0 Then
            Cursor.Current = Cursors.Default
            MsgBox("Miktar sıfır olamaz!", MsgBoxStyle.Exclamation, "UYARI")
            Exit Sub
        End If
        ListedenCikar(dblMiktar)
    End Sub
    ''' <summary>
    ''' The requested amount must not exceed the row's count in the chosen unit. For example, with
    ''' KOLI 2, removing 3 in unit 2 is refused. After a successful save the amount is subtracted,
    ''' and the row is deleted once ADET, PAKET and KOLI are all 0.
    ''' </summary>
    Private Sub ListedenCikar(ByVal dblMiktar As Double)
        Try
            If strStokKodu = "" Then GoTo Devam
            Cursor.Current = Cursors.WaitCursor
            Dim blnMiktarUygun As Boolean = False
            ' A unit value other than 1, 2 or 3 leaves blnMiktarUygun False, so the removal is
            ' refused.
            Select Case cmbBirim.SelectedValue
                Case 1
                    blnMiktarUygun = dblMiktar <= dr.Item("ADET")
                Case 2
                    blnMiktarUygun = dblMiktar <= dr.Item("KOLI")
                Case 3
                    blnMiktarUygun = dblMiktar <= dr.Item("PAKET")
            End Select
            If Not blnMiktarUygun Then
                Cursor.Current = Cursors.Default
                MsgBox("Okutulan miktardan fazla!", MsgBoxStyle.Exclamation, "UYARI")
                BarkodTemizle()
                Exit Sub
            End If

            Dim dblMiktarFenbedor As Double
            dblMiktarFenbedor = MiktarHesapla2(strStokKodu, CInt(cmbBirim.SelectedValue), dblMiktar, 1)
            If dblMiktarFenbedor = 0 Then
                Cursor.Current = Cursors.Default
                MsgBox("Miktar sıfır hesaplandı!", MsgBoxStyle.Exclamation, "UYARI")
                BarkodTemizle()
                Exit Sub
            End If
            If DepodakiMiktarKontrol(True, False, strStokKodu, strStokAdi, CInt(cmbIrsDepo.SelectedValue), dtpIrsTarih.Value.Date, dtpIrsTarih.Value.Date, dblMiktarFenbedor, dblMiktarFenbedor) Then
                ' Passing False marks this save as a removal, the opposite of the True used by
                ' ListeyeEkle.
                If Sakla(dblMiktarFenbedor, False) Then
                    Select Case cmbBirim.SelectedValue
                        Case 1
                            dr.Item("ADET") -= dblMiktar
                        Case 2
                            dr.Item("KOLI") -= dblMiktar
                        Case 3
                            dr.Item("PAKET") -= dblMiktar
                    End Select
                    If dr.Item("ADET") = 0 And dr.Item("PAKET") = 0 And dr.Item("KOLI") = 0 Then dr.Delete()
                End If
            End If

        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:ListedenCikar" & vbCrLf & _
            "Stok:" & strStokKodu, MsgBoxStyle.Critical, "HATA")
        End Try
Devam:
        BarkodTemizle()
        Cursor.Current = Cursors.Default
    End Sub
#End Region
    Private Sub btnSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSil.Click

        Button_Sil()

    End Sub
    ''' <summary>
    ''' Results 1 and 3 both exit without clearing the barcode, and any other value goes on to
    ''' confirmation. The group delete runs only when both preparation steps return True, with
    ''' status 13 passed to SiparisDurumHazirlik. A result starting with "Hata" counts as failure.
    ''' </summary>
    Private Sub Button_GrupSil()

        If Not btnGrupSil.Enabled Then Exit Sub
        If dtpIrsTarih.Value.Date < pdGnParTarihLimit Then
            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", MsgBoxStyle.Exclamation, "UYARI")
            Exit Sub
        End If
        If Not IrsaliyeTarihGuncelle() Then Exit Sub
        Select Case FarkKontrol()
            Case 1, 3 'bakiye yok çıkarılamaz ; miktar sıfırsa exit
                Exit Sub
            Case Else 'bakiye var ekleyebilir
                If MsgBox(strStokKodu & " kodlu stoğun dahil olduğu gruba ait tüm stokları silmek istediğinize emin misiniz?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "GRUP SİL") <> MsgBoxResult.Yes Then
                    BarkodTemizle()
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If
                If DatasetTabloHazirlaIrsDepoGrupSil() Then
                    If SiparisDurumHazirlik(13) Then
                        Dim strSonuc As String = ""
                        strSonuc = SiparisIrsaliyeGrupSil(dsGrupSil, dsSipDurum)
                        Cursor.Current = Cursors.Default
                        If Not strSonuc.StartsWith("Hata") Then
                            ' After a successful group delete, the panel for further operations on
                            ' this order is locked.
                            pnlIrsaliyeIslemler.Enabled = False
                            MsgBox("Grup silindi.", MsgBoxStyle.Information, "GRUP SİL")
                            ' The loop works on a merged copy filtered to the current main and sub
                            ' group, so deleting rows from dsListe does not disturb the rows being
                            ' looped over.
                            Dim dttDetay As New DataTable
                            dttDetay.Merge(dsListe.Tables(0))
                            Dim dvDetay As DataView = dttDetay.DefaultView
                            ' Single quotes are doubled to keep the filter literal valid. For
                            ' example, a group O'K becomes 'O''K'.
                            dvDetay.RowFilter = "ANAGRUP='" & strStokAnaGrup.Replace("'", "''") & "' AND ALTGRUP='" & strStokAltGrup.Replace("'", "''") & "'"
                            For i As Integer = 0 To dvDetay.ToTable.Rows.Count - 1
                                Dim arrAnahtar(2) As Object
                                With dvDetay.ToTable.Rows(i)
                                    arrAnahtar(0) = .Item("ANAGRUP")
                                    arrAnahtar(1) = .Item("ALTGRUP")
                                    arrAnahtar(2) = .Item("STOK KODU")
                                End With
                                Dim drSil As DataRow = dsListe.Tables(0).Rows.Find(arrAnahtar)
                                ' If a grouped row cannot be found in dsListe, the form is reset.
                                ' The saved order barcode is put back afterwards, so Temizle does
                                ' not wipe it. Exit Sub skips the barcode clearing at the end.
                                If drSil Is Nothing = False Then
                                    drSil.Delete()
                                Else
                                    MsgBox("nothing")
                                    Dim strSip As String = txtSipBarkod.Text
                                    Temizle()
                                    txtSipBarkod.Text = ""
                                    txtSipBarkod.Text = strSip
                                    Exit Sub
                                End If
                            Next
                        Else
                            MsgBox("Grup silinemedi!", MsgBoxStyle.Critical, "HATA")
                        End If
                    End If
                End If
                ' Every path after confirmation ends here, whether the delete succeeded, failed or
                ' a preparation step returned False.
                BarkodTemizle()
                Cursor.Current = Cursors.Default
                Exit Sub
        End Select
    End Sub
#End Region

End Class
End Namespace
