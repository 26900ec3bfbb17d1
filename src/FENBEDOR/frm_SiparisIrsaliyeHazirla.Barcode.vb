' Drives the preparation of a dispatch note (irsaliye) for a sales order by barcode scanning. A
' 13-character order barcode loads the order header rows into dsBarkod through WebServisIslem and
' fills the order and dispatch fields. SiparisleriGetir then loads the lines for each header row
' into dsListe and binds them to the grid. A 13-character stock barcode loads the stock and its
' units. ListedeVarYok collects the matching list rows into objSatir and totals their quantities
' in form-level fields, and ListeyeEkle or ListedenCikar relies on those values, so ListedeVarYok
' must run immediately before either of them.
Imports FENBEDOR.mod_Genel
Namespace FENBEDOR
Partial Public Class frm_SiparisIrsaliyeHazirla
    Inherits System.Windows.Forms.Form

#Region " Değişken Tanımlamaları "

#End Region

#Region " Kontroller "

#End Region

#Region " Procedures "
    Private Sub BarkoddanSiparisGetir()
        Cursor.Current = Cursors.WaitCursor
        Dim strParamAdi As String = "@BARKOD"
        Dim objParamDegeri(0) As Object
        objParamDegeri(0) = txtSipBarkod.Text.Trim
        ' Parameter names go in as one pipe-separated string, with values in an object array in
        ' the same order.
        dsBarkod = WebServisIslem(0, "sp_EB_FenbedorSiparisBaslik_1_SecBarkoddan", strParamAdi, objParamDegeri)
        If Not dsBarkod Is Nothing Then
            If dsBarkod.Tables(0).Rows.Count > 0 Then
                ' FarkKontrol's result decides the flow. On 1 the form and barcode are cleared. On
                ' 3 the method returns before anything is filled. On 0, or any value without a
                ' Case, it goes on.
                Select Case FarkKontrol()
                    Case 1
                        Cursor.Current = Cursors.Default
                        Temizle()
                        txtSipBarkod.Text = ""
                        Exit Sub
                    Case 0
                    Case 3
                        Exit Sub
                End Select
                ' Only the first header row fills the fields. SiparisleriGetir later reads every
                ' row.
                With dsBarkod.Tables(0).Rows(0)
                    strEximKodu = .Item("EXIMKODU")
                    bytSatisTipi = .Item("SATISTIPI")
                    'Burada Sipariş bilgileri Textbox'lara yazdırılacak...
                    dtpSipTarih.Value = .Item("TARIH")
                    dtpTeslimTarihi.Value = .Item("TESLIMTARIHI")
                    txtSipCariKodu.Text = .Item("ASILMUSKODU")
                    txtSipCariAdi.Text = .Item("ASILMUSADI")
                    txtSipNo.Text = .Item("EVRAKNO")
                    txtSipSeri.Text = .Item("EVRAKSERI")
                    cmbSipDoviz.SelectedValue = .Item("DOVIZCINSI")
                    cmbSipDepo.SelectedValue = .Item("DEPO")
                    'İrsaliye bilgileri yazılacak
                    txtIrsCariKodu.Text = .Item("FATMUSKODU")
                    txtIrsCariAdi.Text = .Item("FATMUSADI")
                    ' The dispatch series and depot come from the global parameters, not from the
                    ' order. Number "0" marks a dispatch note that has not been chosen yet.
                    txtIrsSeri.Text = pstrParamSipIrsSeri
                    txtIrsNo.Text = "0"
                    cmbIrsDepo.SelectedValue = pintGnParSipKarsilamaDepo
                    cmbIrsDoviz.SelectedValue = .Item("DOVIZCINSI")
                    dtpIrsTarih.Value = .Item("TESLIMTARIHI")
                End With
                txtIrsNo.Text = "0"
                ' If IrsaliyeSec returns False, the screen is reset so a new order barcode can be
                ' scanned.
                If IrsaliyeSec() = False Then
                    Cursor.Current = Cursors.Default
                    Temizle()
                    txtSipBarkod.Text = ""
                    Exit Sub
                End If
                SiparisleriGetir()
                SiparisDurumHazirlik(11)
            Else
                Cursor.Current = Cursors.Default
                MsgBox("Kayıt bulunamadı!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "UYARI")
                Temizle()
                txtSipBarkod.Text = ""
            End If
        End If
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub SiparisleriGetir()
        ' Emptying the rows makes SiparisListesi take its first-load branch for the first header
        ' row, so it replaces dsListe. Later rows are merged into it.
        If Not dsListe Is Nothing Then dsListe.Tables(0).Rows.Clear()
        blnIrsHazir = False : blnSiparisKapandi = False
        ' Each flag becomes True if any header row is marked as prepared or closed. Once set, a
        ' flag stays set for the rest of the loop.
        For intCounter As Integer = 0 To dsBarkod.Tables(0).Rows.Count - 1
            With dsBarkod.Tables(0).Rows(intCounter)
                ' Eğer daha önce bulunmamışsa gerekli kontrolleri yap.
                If Not blnIrsHazir And .Item("IRSALIYEDURUM") = IrsaliyeDurum.Hazirlandi Then blnIrsHazir = True
                If Not blnSiparisKapandi And .Item("DURUM") = SiparisDurum.Kapandi Then blnSiparisKapandi = True
                ' If a line fetch fails, the method leaves without binding the grid or changing
                ' the panels.
                If Not SiparisListesi(.Item("EVRAKSERI"), .Item("EVRAKNO"), .Item("TIP"), .Item("CINS")) Then
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If
            End With
        Next
        ' Sorting by stock code keeps the rows of one stock together in the grid. The view blocks
        ' deletes.
        Dim dvListe As DataView = dsListe.Tables(0).DefaultView
        dvListe.AllowDelete = False
        dvListe.Sort = "STOK KODU"
        grdListe.DataSource = dvListe
        If dsListe.Tables(0).Rows.Count > 0 Then
            TabControl1.SelectedIndex = 2
            BarkodTemizle()
            ' A closed order disables adding and hides the scanning, quantity and action panels.
            pnlListeyeEkle.Enabled = Not blnSiparisKapandi
            pnlIslemler.Visible = Not blnSiparisKapandi
            pnlMiktar.Visible = Not blnSiparisKapandi
            pnlBarkod.Visible = Not blnSiparisKapandi
            btnYazdir.Enabled = True
            btnAracDurum.Enabled = True
            pnlSipBarkod.Enabled = False
            ' The label for the closed message is visible only when blnIrsHazir is set. On a
            ' closed order with no prepared row, the text is set but stays hidden.
            btnCekiList.Enabled = blnIrsHazir
            lblDurum1.Visible = blnIrsHazir
            lblDurum2.Visible = blnIrsHazir
            ' If the dispatch is prepared but the order is still open, only the completion message
            ' appears. A closed order shows the closed message and disables dispatch actions.
            If blnIrsHazir And Not blnSiparisKapandi Then
                lblDurum2.Text = "İrsaliye tamamlandı."
                MsgBox("İrsaliye tamamlandı olarak işaretlenmiştir!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "BİLGİ")
            End If
            If blnSiparisKapandi Then
                pnlIrsaliyeIslemler.Enabled = False
                lblDurum2.Text = "Sipariş kapanmıştır."
                MsgBox("Sipariş kapanmıştır. İşlem yapılamaz!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "BİLGİ")
            End If
        Else
            Cursor.Current = Cursors.Default
            MsgBox("Kayıt bulunamadı!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "UYARI")
            Temizle()
            txtSipBarkod.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Fetches the lines of one order row with sp_EB_SiparisSec_7 and puts them into dsListe. It
    ''' returns False when the web service call returns Nothing.
    ''' </summary>
    Private Function SiparisListesi(ByVal strSeri As String, ByVal intNo As Integer, ByVal intTip As Integer, ByVal intCins As Integer) As Boolean
        Dim dsTmp As New DataSet
        Dim strParamAdi As String = "@SERI|@NO|@TIP|@CINS|@IRSSERI|@IRSNO"
        Dim objParamDegeri(5) As Object
        objParamDegeri(0) = strSeri
        objParamDegeri(1) = intNo
        objParamDegeri(2) = intTip
        objParamDegeri(3) = intCins
        objParamDegeri(4) = txtIrsSeri.Text.Trim
        ' @IRSNO is -1 when the dispatch number box is empty. Otherwise the box is converted with
        ' CInt.
        objParamDegeri(5) = -1
        If txtIrsNo.Text <> "" Then objParamDegeri(5) = CInt(txtIrsNo.Text)
        If dsListe.Tables(0).Rows.Count = 0 Then
            dsListe = WebServisIslem(0, "sp_EB_SiparisSec_7", strParamAdi, objParamDegeri)
            If Not dsListe Is Nothing Then
                ' The table is renamed to "IRSALIYE" so that a later Merge matches tables by this
                ' name and appends rows to the same table.
                dsListe.Tables(0).TableName = "IRSALIYE"
                Return True
            Else
                ' dsListe was just set to Nothing, so DatasetTabloHazirla is called before
                ' returning False.
                DatasetTabloHazirla()
                Return False
            End If
        Else
            dsTmp = WebServisIslem(0, "sp_EB_SiparisSec_7", strParamAdi, objParamDegeri)
            If Not dsTmp Is Nothing Then
                dsTmp.Tables(0).TableName = "IRSALIYE"
                dsListe.Merge(dsTmp)
                Return True
            Else
                Return False
            End If
        End If
    End Function

    Private Sub BarkoddanStokGetir()
        ' Clearing the stock code first lets callers treat an empty strStokKodu as "no stock
        ' found".
        strStokKodu = ""
        strBarkod = ""
        dsBirim.Tables(0).Rows.Clear()
        Dim strParamAdi As String = "@BARKOD"
        Dim objParamDegeri(0) As Object
        objParamDegeri(0) = txtBarkod.Text
        Dim dsTmp As DataSet = WebServisIslem(0, "sp_EB_BarkoddanStokSec", strParamAdi, objParamDegeri)
        If Not dsTmp Is Nothing Then
            If dsTmp.Tables(0).Rows.Count > 0 Then
                Dim i As Integer
                Dim drNew, dr As DataRow
                Try
                    dr = dsTmp.Tables(0).Rows(0)
                    strBarkod = txtBarkod.Text.Trim
                    strStokKodu = dr.Item("STOK KODU")
                    strStokAdi = dr.Item("STOK ADI")
                    ' Only non-blank unit columns BIRIM1 to BIRIM4 become rows, each keyed by its
                    ' column index. For example, BIRIM1="AD", BIRIM2="", BIRIM3="KOLI" gives rows
                    ' (1, AD) and (3, KOLI).
                    For i = 1 To 4
                        If dr.Item("BIRIM" & i.ToString()).ToString().Trim() <> "" Then
                            drNew = dsBirim.Tables(0).NewRow
                            drNew("BIRIMPNTR") = i
                            drNew("BIRIM") = dr.Item("BIRIM" & i.ToString())
                            dsBirim.Tables(0).Rows.Add(drNew)
                        End If
                    Next
                    intBirimPntr = dr.Item("BIRIM PNTR")
                    ' A stored unit pointer of 0 is treated as the first unit.
                    If intBirimPntr = 0 Then intBirimPntr = 1
                    cmbBirim.SelectedValue = intBirimPntr
                    pnlMiktar.Enabled = Not blnMiktarOtomatik
                    ' Leaving here skips BarkodTemizle, so the scanned barcode stays in the box
                    ' after a successful read.
                    Exit Sub
                Catch ex As Exception
                End Try
            Else
                ' An unknown stock barcode is written to the report log with action "Oku". It is
                ' not shown as a message box.
                RaporEkle("", 0, txtBarkod.Text, "Stok bulunamadı!", "Oku")
            End If
        End If
        BarkodTemizle()
    End Sub

    ''' <summary>
    ''' Writes a log row for the current order barcode, series and number through WebServisIslem
    ''' mode 1. The strStokKodu parameter hides the form field of the same name. Any exception,
    ''' including CInt on an empty order number, is swallowed.
    ''' </summary>
    Private Sub RaporEkle(ByVal strStokKodu As String, ByVal dblMiktar As Double, ByVal strStokBarkodu As String, ByVal strAciklama As String, ByVal strEkleCikar As String)
        Try
            Dim dsTmp As DataSet
            Dim strParamAdi As String = "@BARKOD|@EVRAKSERI|@EVRAKNO|@STOKKODU|@MIKTAR|@STOKBARKOD|@ACIKLAMA|@EKLECIKAR"
            Dim objParamDegeri(7) As Object
            objParamDegeri(0) = txtSipBarkod.Text
            objParamDegeri(1) = txtSipSeri.Text
            objParamDegeri(2) = CInt(txtSipNo.Text)
            objParamDegeri(3) = strStokKodu
            objParamDegeri(4) = dblMiktar
            objParamDegeri(5) = strStokBarkodu
            objParamDegeri(6) = strAciklama
            objParamDegeri(7) = strEkleCikar
            dsTmp = WebServisIslem(1, "sp_EB_FenbedorSiparisRaporEkle", strParamAdi, objParamDegeri)
            If dsTmp Is Nothing Then
                ' Nothing from the web service is the only failure shown to the user. The message
                ' names the stock being processed.
                MsgBox("Son işlem gören stok " & strStokKodu, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "UYARI")
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Scans every list row for strStokKodu. It keeps the matching rows in objSatir, growing the
    ''' array one slot at a time, and sums their dispatch, covered and ordered quantities into the
    ''' form fields. For example, rows with ordered 10/5, covered 10/2 and dispatch 3/2 give totals
    ''' of 15, 12 and 5.
    ''' </summary>
    Private Function ListedeVarYok() As Boolean
        pnlIslemler.Enabled = True
        Dim blnTmp As Boolean = False : Dim iRowCount As Integer = -1
        objSatir = Nothing : dblIrsaliyeMiktar = 0 : dblKarsilananMiktar = 0 : dblSiparisMiktar = 0
        For i As Integer = 0 To dsListe.Tables(0).Rows.Count - 1
            With dsListe.Tables(0).Rows(i)
                'Burada stok kodu kontrol yapılıyor... Varsa true, yoksa false dönüyor...
                If .Item("STOK KODU") = strStokKodu Then
                    iRowCount += 1 : ReDim Preserve objSatir(iRowCount) : objSatir(iRowCount) = dsListe.Tables(0).Rows(i)
                    blnTmp = True
                    dblIrsaliyeMiktar += .Item("IRSALIYE MIKTAR")
                    dblKarsilananMiktar += .Item("KARSILANAN MIKTAR")
                    dblSiparisMiktar += .Item("SIPARIS MIKTAR")
                End If
            End With
        Next
        If blnTmp Then
            lblOncekiMiktar.Text = String.Format("{0}", FormatNumber(dblIrsaliyeMiktar, 2))
            ' Delete is enabled only when something of this stock is already on the dispatch note.
            btnEkle.Enabled = True : btnSil.Enabled = dblIrsaliyeMiktar > 0 : btnCikar.Enabled = True
            pnlMiktar.Enabled = True
            txtMiktar.Focus()
            Return True
        Else
            objSatir = Nothing
            ' In automatic quantity mode, a stock missing from the list is only logged, so
            ' scanning is not interrupted by a dialog.
            If chkMiktar.Checked Then
                RaporEkle(strStokKodu, 0, txtBarkod.Text, "Sipariş listesinde yok!", "Ekle")
            Else
                MsgBox(String.Format("{0} sipariş listesinde yok!", strStokKodu), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "UYARI")
            End If
            BarkodTemizle()
            Return False
        End If
    End Function

    Private Sub ListeyeEkle()
        Cursor.Current = Cursors.WaitCursor
        Dim strIrsNo As String = txtIrsNo.Text
        Try
            ' Exit Try still runs the IrsaliyeSec check and barcode clearing after the Try block.
            If strStokKodu = "" Then Exit Try
            'burada birim hesaplanacak.. 
            ' ilk önce miktar normallestirilecek
            Cursor.Current = Cursors.WaitCursor
            Dim dblTmpMiktar As Double
            Try
                ' Text that cannot be converted counts as 0, which the zero check below rejects.
                dblTmpMiktar = Convert.ToDouble(txtMiktar.Text)
            Catch ex As Exception
                dblTmpMiktar = 0
            End Try
            Dim dblGirilenMiktar As Double = dblTmpMiktar
            ' MiktarHesapla converts the entered amount by the selected unit. FormatNumber rounds
            ' the result to 2 decimals before it is converted back to Double.
            dblTmpMiktar = FormatNumber(MiktarHesapla(strStokKodu, cmbBirim.SelectedValue, dblTmpMiktar), 2)
            If dblTmpMiktar = 0 Then
                RaporEkle(strStokKodu, dblGirilenMiktar, txtBarkod.Text, "Miktar sıfır hesaplandı!", "Ekle")
                Cursor.Current = Cursors.Default
                ' This Exit Sub also skips the IrsaliyeSec call at the end of the method.
                BarkodTemizle() : Exit Sub
            End If
            ' The total covered amount plus the new amount must not exceed the total ordered
            ' across all rows of the stock. Otherwise the attempt is only logged.
            If dblKarsilananMiktar + dblTmpMiktar > dblSiparisMiktar Then
                Cursor.Current = Cursors.Default
                RaporEkle(strStokKodu, dblTmpMiktar, txtBarkod.Text, "Sipariş miktarını aşıyor!", "Ekle")
                Exit Try
            End If
            'burda önce depodaki miktar kontrolü yapılacak...
            If DepodakiMiktarKontrol(False, False, strStokKodu, strStokAdi, cmbSipDepo.SelectedValue, _
                                        dtpIrsTarih.Value, dtpIrsTarih.Value, _
                                        dblTmpMiktar, dblIrsaliyeMiktar) Then
                ' Spreads the amount over the matching rows in list order. Example: row A has
                ' ordered 10 and covered 8, row B has ordered 5 and covered 0, and 4 is added. A
                ' takes 2 and is filled to 10, the remaining 2 goes to B, and the loop stops. A
                ' row already at its ordered amount passes the whole amount on, but Sakla is still
                ' called for it with 0.
                For i As Integer = 0 To objSatir.GetUpperBound(0)
                    With CType(objSatir(i), DataRow)
                        ' With a single matching row, the overflow branch is never taken, so the
                        ' whole amount goes to that row.
                        If ((.Item("KARSILANAN MIKTAR") + dblTmpMiktar) > .Item("SIPARIS MIKTAR")) And (objSatir.GetLength(0) > 1) Then
                            dblTmpMiktar = ((.Item("KARSILANAN MIKTAR") + dblTmpMiktar) - .Item("SIPARIS MIKTAR"))
                            'Sadece son satırdaki kalan miktar kadar stok düşecek. Aradaki satırlardaki miktar otomatik aktarılacak...
                            If Sakla(dsListe.Tables(0).Rows.IndexOf(CType(objSatir(i), DataRow)), _
                                        .Item("SIPARIS MIKTAR") - .Item("KARSILANAN MIKTAR"), _
                                        .Item("IRSALIYE MIKTAR") + (.Item("SIPARIS MIKTAR") - .Item("KARSILANAN MIKTAR")), _
                                        .Item("SIPARIS MIKTAR"), True) Then
                                ' The in-memory row is changed only after Sakla reports success.
                                ' If Sakla fails, the whole operation stops, and rows updated
                                ' earlier in the loop keep their new values.
                                .Item("KALAN MIKTAR") -= (.Item("SIPARIS MIKTAR") - .Item("KARSILANAN MIKTAR"))
                                .Item("IRSALIYE MIKTAR") += (.Item("SIPARIS MIKTAR") - .Item("KARSILANAN MIKTAR"))
                                .Item("KARSILANAN MIKTAR") = .Item("SIPARIS MIKTAR")
                            Else
                                Exit Try
                            End If
                        Else
                            'Burada miktar sipariş miktarından küçük veye eşit ise sıradaki satıra bakmadan bu satıra yazılmalı...
                            If Sakla(dsListe.Tables(0).Rows.IndexOf(CType(objSatir(i), DataRow)), dblTmpMiktar, dblTmpMiktar + .Item("IRSALIYE MIKTAR"), dblTmpMiktar + .Item("KARSILANAN MIKTAR"), True) Then
                                .Item("KARSILANAN MIKTAR") += dblTmpMiktar
                                .Item("IRSALIYE MIKTAR") += dblTmpMiktar
                                .Item("KALAN MIKTAR") -= dblTmpMiktar
                                Exit For
                            Else
                                Exit Try
                            End If
                        End If
                    End With
                Next
            Else
                RaporEkle(strStokKodu, dblTmpMiktar, txtBarkod.Text, "Depoda yeterli miktar yok!", "Ekle")
            End If
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:ListeyeEkle" & vbNewLine & "Stok:" & strStokKodu, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "HATA")
        End Try
        ' strIrsNo was read at entry, so this checks whether the dispatch number was still "0"
        ' before this pass.
        If strIrsNo = "0" Then IrsaliyeSec()
        BarkodTemizle()
        Cursor.Current = Cursors.Default
    End Sub

#End Region

#Region " Events "

    Private Sub txtSipBarkod_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSipBarkod.KeyPress, txtBarkod.KeyPress
        ' Both barcode boxes share this handler. RestrictTxtNumeric's result decides whether the
        ' key is suppressed.
        e.Handled = RestrictTxtNumeric(Asc(e.KeyChar))
    End Sub

    Private Sub txtSipBarkod_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSipBarkod.TextChanged
        ' The order lookup fires only at exactly 13 characters. Fewer, or more after a paste, do
        ' nothing.
        If txtSipBarkod.TextLength = 13 Then
            BarkoddanSiparisGetir()
            ' After the order is loaded, the dispatch date is checked. A False result resets the
            ' screen.
            If IrsaliyeTarihGuncelle() = False Then
                Temizle()
                txtSipBarkod.Text = ""
            End If
        End If
    End Sub

    Private Sub chkMiktar_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMiktar.CheckedChanged
        ' Automatic mode hides the quantity and action panels, so every valid stock scan is added
        ' without typing a quantity.
        blnMiktarOtomatik = chkMiktar.Checked
        pnlIslemler.Visible = Not blnMiktarOtomatik
        pnlMiktar.Visible = Not blnMiktarOtomatik
        txtBarkod.Focus()
    End Sub

    Private Sub btnYeni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYeni.Click
        Button_Yeni()
    End Sub

    Private Sub txtBarkod_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBarkod.TextChanged
        ' Typing "0" works as a manual clear of the stock barcode.
        If txtBarkod.Text = "0" Then
            BarkodTemizle()
            Exit Sub
        End If
        If txtBarkod.TextLength = 13 Then
            BarkoddanStokGetir()
            ' An empty stock code means the lookup failed. BarkoddanStokGetir has already logged
            ' the failure and cleared the box.
            If strStokKodu = "" Then Exit Sub
            ' burada birim hesaplanabilir..
            If ListedeVarYok() = True Then
                If blnMiktarOtomatik Then
                    ' Button_Ekle runs ListedeVarYok again, so the row match is done twice on an
                    ' automatic scan.
                    Button_Ekle()
                End If
            End If
        End If
    End Sub


    Private Sub btnEkle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEkle.Click
        Button_Ekle()
    End Sub

    Private Sub Button_Ekle()
        If IrsaliyeTarihGuncelle() = False Then Exit Sub
        ' Compared by date only. Dates before the global limit are refused.
        If dtpIrsTarih.Value.Date < pdGnParTarihLimit Then
            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "UYARI")
            Exit Sub
        End If
        ' Same FarkKontrol handling as the order load, except that 3 also clears the stock barcode
        ' here.
        Select Case FarkKontrol()
            Case 1
                Exit Sub
            Case 0
            Case 3
                BarkodTemizle() : Exit Sub
        End Select
        ' ListedeVarYok is called again so objSatir and the totals match the current stock code
        ' and list before anything is added.
        If ListedeVarYok() = True Then ListeyeEkle()
    End Sub

    Private Sub btnCikar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikar.Click
        Button_Cikar()
    End Sub

    Private Sub Button_Cikar()
        If IrsaliyeTarihGuncelle() = False Then Exit Sub
        If dtpIrsTarih.Value.Date < pdGnParTarihLimit Then
            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "UYARI")
            Exit Sub
        End If
        Select Case FarkKontrol()
            Case 1
                Exit Sub
            Case 0
            Case 3
                BarkodTemizle() : Exit Sub
        End Select
        Dim dblTmpMiktar As Double
        Try
            ' The typed amount is passed to ListedenCikar as entered. No unit conversion happens
            ' here.
            dblTmpMiktar = Convert.ToDouble(txtMiktar.Text)
        Catch ex As Exception
            dblTmpMiktar = 0
        End Try
        ' A zero or unreadable amount is rejected before the list is searched.
        If dblTmpMiktar = 0 Then
            Cursor.Current = Cursors.Default
            MsgBox("Miktar sıfır olamaz!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "UYARI")
            Exit Sub
        End If
        If ListedeVarYok() = True Then ListedenCikar(dblTmpMiktar)
    End Sub

#End Region


End Class
End Namespace
