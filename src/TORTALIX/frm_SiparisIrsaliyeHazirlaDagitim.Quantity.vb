' Removes scanned stock from a delivery note being prepared from an order. It supports partial
' removal by quantity, deletion of one whole stock line, and deletion of a whole stock group. It
' also handles the quantity box and its keyboard shortcuts, and saves changes through Sakla.
' Shared form state ties the pieces together: strStokKodu, the list row dr, the unit combo
' cmbBirim, dsListe and bytOkutmaParam. Each removal follows the same order. It validates the
' amount, converts it to one quantity, checks depot stock, saves, and only after a successful save
' changes the on-screen rows of dsListe.
Namespace TORTALIX
Partial Public Class frm_SiparisIrsaliyeHazirlaDagitim
    Inherits System.Windows.Forms.Form


#Region "BUTTON_CIKAR"

    ''' <summary>
    ''' Removes dblMiktar, given in the unit chosen in cmbBirim, from the current list row dr. The
    ''' on-screen row is only reduced after Sakla reports that the removal was saved.
    ''' </summary>
    Private Sub ListedenCikar(ByVal dblMiktar As Double)


        Try
            ' Exit Try jumps past the Catch to the shared cleanup at the end, so with no stock
            ' selected only the barcode is cleared and the cursor restored.
            If strStokKodu = "" Then Exit Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor


            Dim blnTamamı As Boolean = False

            ' Unit values 1, 2 and 3 map to the ADET, KOLI and PAKET columns. Any other value
            ' leaves blnTamamı False and so triggers the warning. For example, with KOLI at 3,
            ' unit 2 and an amount of 4, the test 4 <= 3 fails and the removal is refused.
            Select Case cmbBirim.SelectedValue
                Case 1
                    ' adet seçiliyse
                    blnTamamı = dblMiktar <= dr.Item("ADET")
                Case 2
                    ' koli seçiliyse
                    blnTamamı = dblMiktar <= dr.Item("KOLI")
                Case 3
                    ' paket seçiliyse
                    blnTamamı = dblMiktar <= dr.Item("PAKET")
            End Select

            ' Exit Sub inside the Try skips the trailing cleanup, so the barcode is cleared here
            ' before leaving.
            If Not blnTamamı Then
                System.Windows.Forms.Cursor.Current = Cursors.Default
                MsgBox("Okutulan miktardan fazla!", 48, "UYARI")
                Call BarkodTemizle()
                Exit Sub
            End If

            Dim dblMiktarBirim As Double
            ' The converted amount goes to the depot check and to Sakla. The row columns below are
            ' still reduced by the unconverted dblMiktar in the chosen unit.
            dblMiktarBirim = MiktarHesapla2(strStokKodu, CInt(cmbBirim.SelectedValue), dblMiktar, 1)

            If dblMiktarBirim = 0 Then
                System.Windows.Forms.Cursor.Current = Cursors.Default
                MsgBox("Miktar sıfır hesaplandı!", 48, "UYARI")
                Call BarkodTemizle()
                Exit Sub
            End If

            ' When the depot check fails, nothing is saved and the row stays as it was. The same
            ' amount and the same date are passed for both pairs of arguments.
            If DepodakiMiktarKontrol(True, False, strStokKodu, strStokAdi, CInt(cmbIrsDepo.SelectedValue), _
                                  dtpIrsTarih.Value.Date, dtpIrsTarih.Value.Date, dblMiktarBirim, dblMiktarBirim) Then

                ' önce eskiyi kaydet
                ' sonra okutulan ürünü ekle yada eksilt

                If Sakla(dblMiktarBirim, False) Then
                    ' Sipariş ve miktara göre kaydedildi yeniri karşılanan miktarlar düzeltilsin
                    Select Case cmbBirim.SelectedValue
                        ' These changes run only after a successful save, so the grid never shows
                        ' a removal that the save rejected.
                        Case 1
                            ' adet seçiliyse
                            dr("ADET") -= dblMiktar
                        Case 2
                            ' koli seçiliyse
                            dr("KOLI") -= dblMiktar
                        Case 3
                            ' paket seçiliyse
                            dr("PAKET") -= dblMiktar
                    End Select

                    ' The row disappears only when all three counters reach zero. For example,
                    ' ADET 0, KOLI 0 and PAKET 1 keeps the row.
                    If dr.Item("ADET") = 0 And dr.Item("PAKET") = 0 And dr.Item("KOLI") = 0 Then
                        dr.Delete()
                    End If

                End If


            End If


        Catch ex As Exception
            System.Windows.Forms.Cursor.Current = Cursors.Default
            ' Any exception during checking or saving ends up here, and execution then falls
            ' through to the shared cleanup below.
            MsgBox("Hata! Blok:ListedenCikar" & vbNewLine & "Stok:" & strStokKodu, 16, "HATA")

        End Try

        ' This cleanup runs on the normal path and after the Catch alike.
        Call BarkodTemizle()
        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

#End Region

#Region "BUTTON_SİL"

    ''' <summary>
    ''' Delegates to Button_Sil, the same routine that F2 reaches from the quantity and unit boxes.
    ''' </summary>
    Private Sub btnSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSil.Click

        Button_Sil()

    End Sub

    ''' <summary>
    ''' Deletes every stock of the current stock's main group and subgroup from the delivery note,
    ''' then removes the matching rows from dsListe.
    ''' </summary>
    Private Sub Button_GrupSil()
        ' The routine does nothing while the button is disabled, whoever calls it.
        If Not btnGrupSil.Enabled Then Exit Sub

        Dim dtIrsalTarih As Date = dtpIrsTarih.Value.Date

        ' Only the date part is compared, so any date on or after the limit is allowed.
        If dtIrsalTarih < pdGnParTarihLimit Then
            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", vbOKOnly + vbExclamation, "UYARI")
            Exit Sub
        End If

        If Not IrsaliyeTarihGuncelle() Then Exit Sub

        ' A result of 0 continues, and 1 or 3 stops. Any value not listed here, for example 2,
        ' also continues.
        Dim iKalanMiktar As Integer = FarkKontrol()
        Select Case iKalanMiktar
            Case 0
                ' eşitse
                ' işlemeye devam et
            Case 1
                ' fazlaysa
                Exit Sub
            Case 3
                ' miktar kontrol problemi varsa
                Exit Sub
        End Select



        If MsgBox("" & strStokKodu & " kodlu stoğun dahil olduğu gruba ait tüm stokları silmek istediğinize emin misiniz?", vbYesNo + vbQuestion, "GRUP SİL") <> vbYes Then
            Call BarkodTemizle()
            System.Windows.Forms.Cursor.Current = Cursors.Default
            Exit Sub
        End If
        'Stok bazında grup silme rutinlerini doldur
        ' tablo oluştur
        If Not DatasetTabloHazirlaIrsDepoGrupSil() Then
            Call BarkodTemizle()
            System.Windows.Forms.Cursor.Current = Cursors.Default
            Exit Sub
        End If

        ' ilgili alanlara atamalar yap
        If Not SiparisDurumHazirlik(13) Then
            Call BarkodTemizle()
            System.Windows.Forms.Cursor.Current = Cursors.Default
            Exit Sub
        End If

        'Daha sonra ekranda gruplu olan tüm kayıtları sil ve ekrandakileri de düşürmek sureti ile
        'sipariş karşılamaya devam et.

        Dim strReturn As String = ""

        ' Sends dsGrupSil (the group parameters) and dsSipDurum (prepared by
        ' SiparisDurumHazirlik(13)). A result beginning with "Hata" means failure, and any other
        ' text means success.
        strReturn = SiparisIrsaliyeGrupSil(dsGrupSil, dsSipDurum)

        System.Windows.Forms.Cursor.Current = Cursors.Default

        If Not strReturn.StartsWith("Hata") Then

            MsgBox("Grup silindi.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "GRUP SİL")

            Dim dtClone As DataTable = New DataTable
            ' Merging into an empty table makes a separate copy, so filtering and looping run on a
            ' snapshot while the rows of dsListe are marked deleted.
            dtClone.Merge(dsListe.Tables(0))
            Dim dvClone As DataView = dtClone.DefaultView

            ' Single quotes are doubled so that group names containing an apostrophe stay valid
            ' RowFilter literals. For example, O'K becomes 'O''K'.
            dvClone.RowFilter = "ANAGRUP='" & strStokAnaGrup.Replace("'", "''") & "' AND ALTGRUP='" & strStokAltGrup.Replace("'", "''") & "'"

            ' iAdet is the last index. An empty filter result gives -1, and the loop then does not
            ' run.
            Dim iAdet As Integer = dvClone.ToTable.Rows.Count - 1
            Dim elem(2) As Object
            Dim dataRow As DataRow

            For i As Integer = 0 To iAdet
                elem(0) = dvClone.ToTable.Rows(i)("ANAGRUP")
                elem(1) = dvClone.ToTable.Rows(i)("ALTGRUP")
                elem(2) = dvClone.ToTable.Rows(i)("STOK KODU")

                ' Rows.Find needs one value per primary key column, in key order. That order is
                ' assumed to be ANAGRUP, ALTGRUP, STOK KODU.
                dataRow = dsListe.Tables(0).Rows.Find(elem)
                If Not dataRow Is Nothing Then
                    dataRow.Delete()
                Else
                    MsgBox("nothing")
                    ' The order barcode is saved before Temizle, set to empty and then restored,
                    ' so the text really changes and the box's TextChanged handling runs again.
                    ' Rows already deleted in this loop stay deleted.
                    Dim strSipBarkod As String = txtSipBarkod.Text
                    Call Temizle()
                    txtSipBarkod.Text = ""
                    txtSipBarkod.Text = strSipBarkod


                    Exit Sub
                End If
            Next

        Else
            ' On failure, no rows are removed from the list.
            MsgBox("Grup silinemedi!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "HATA")
        End If

        Call BarkodTemizle()
        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub



    ''' <summary>
    ''' Deletes the whole current stock line. It adds up the scanned counters, converted to one
    ''' quantity, and saves that amount as a removal.
    ''' </summary>
    Private Sub Button_Sil()
        If Not btnSil.Enabled Then Exit Sub

        ' Same date-limit rule as the group delete. The full value is read, and the date part is
        ' compared below.
        Dim dtIrsalTarih As Date = dtpIrsTarih.Value
        If dtIrsalTarih.Date < pdGnParTarihLimit Then
            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", vbOKOnly + vbExclamation, "UYARI")
            Exit Sub
        End If

        If Not IrsaliyeTarihGuncelle() Then Exit Sub

        Dim iKalanMiktar As Integer = FarkKontrol()
        Select Case iKalanMiktar
            Case 0
                ' eşitse
                ' işlemeye devam et
            Case 1
                ' fazlaysa
                Exit Sub
            Case 3
                ' miktar kontrol problemi varsa
                Exit Sub
        End Select


        If MsgBox("" & strStokKodu & " kodlu stoğu silmek istediğinize emin misiniz?", vbYesNo + vbQuestion, "STOK SİL") <> vbYes Then
            Call BarkodTemizle()
            System.Windows.Forms.Cursor.Current = Cursors.Default
            Exit Sub
        End If


        Dim dblMiktar As Double = 0.0

        ' bytOkutmaParam decides which counters are counted: 0 counts all three, 1 counts ADET
        ' only, 2 counts ADET and PAKET, and 3 counts KOLI only. ADET is added as is, without
        ' conversion.
        If (bytOkutmaParam = 0 Or bytOkutmaParam = 1 Or bytOkutmaParam = 2) Then
            dblMiktar += dr("ADET")
        End If


        Dim intPaketPntr As Integer = 0
        Dim intKoliPntr As Integer = 0

        ' Finds the unit pointers by exact text, where the case unit must read "KOLİ" with a
        ' dotted capital İ. A unit that is absent leaves its pointer at 0, and its counter is then
        ' skipped.
        For i As Integer = 0 To dsBirim.Tables(0).Rows.Count - 1
            With dsBirim.Tables(0).Rows(i)
                Select Case .Item("BIRIM")
                    Case "PAKET"
                        intPaketPntr = .Item("BIRIMPNTR")
                    Case "KOLİ"
                        intKoliPntr = .Item("BIRIMPNTR")
                End Select
            End With
        Next

        ' Example with param 0: ADET 5, PAKET 2 converting to 12, and KOLI 1 converting to 24
        ' gives dblMiktar = 5 + 12 + 24 = 41.
        If (bytOkutmaParam = 0 Or bytOkutmaParam = 2) Then
            ' A failed conversion stops the process, so nothing is saved or deleted.
            Try
                If intPaketPntr <> 0 Then
                    dblMiktar += MiktarHesapla2(strStokKodu, intPaketPntr, dr.Item("PAKET"), 1)
                End If
            Catch ex As Exception
                MsgBox("Miktar hesaplanamadı. Stok silinemedi!", 48, "STOK SİL")
                Call BarkodTemizle()
                System.Windows.Forms.Cursor.Current = Cursors.Default
                Exit Sub
            End Try
        End If

        If (bytOkutmaParam = 0 Or bytOkutmaParam = 3) Then
            Try
                If intKoliPntr <> 0 Then
                    dblMiktar += MiktarHesapla2(strStokKodu, intKoliPntr, dr.Item("KOLI"), 1)
                End If
            Catch ex As Exception
                MsgBox("Miktar hesaplanamadı. Stok silinemedi!", 48, "STOK SİL")
                Call BarkodTemizle()
                System.Windows.Forms.Cursor.Current = Cursors.Default
                Exit Sub
            End Try
        End If

        ' Zero arises, for example, when param 3 is set and dsBirim has no KOLİ unit, or when
        ' every counted column is 0.
        If dblMiktar = 0 Then
            MsgBox("Miktar sıfır hesaplandı. Stok silinemedi!", 48, "STOK SİL")
            Call BarkodTemizle()
            System.Windows.Forms.Cursor.Current = Cursors.Default
            Exit Sub
        End If

        ' Same depot check as ListedenCikar, but with the total amount of the line.
        If Not DepodakiMiktarKontrol(True, False, strStokKodu, strStokAdi, CInt(cmbIrsDepo.SelectedValue), _
                              dtpIrsTarih.Value.Date, dtpIrsTarih.Value.Date, dblMiktar, dblMiktar) Then
            Call BarkodTemizle()
            System.Windows.Forms.Cursor.Current = Cursors.Default
            Exit Sub
        End If

        ' The row is removed only when the save succeeds. On failure, Sakla has already shown the
        ' error and the row stays.
        If Sakla(dblMiktar, False) Then
            dr.Delete()
        End If
        Call BarkodTemizle()
        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

#End Region

#Region "MİKTAR EVENTLERİ"

    ''' <summary>
    ''' Selecting all the text lets the next keystroke replace it. The soft keyboard opens only
    ''' while chkMiktar is unchecked.
    ''' </summary>
    Private Sub txtMiktar_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.GotFocus
        txtMiktar.Select(0, txtMiktar.TextLength)
        Me.inputPanel1.Enabled = Not Me.chkMiktar.Checked
    End Sub

    ''' <summary>
    ''' Each shortcut runs only if its button is enabled, and txtMiktar_TextChanged switches Ekle
    ''' and Çıkar on or off.
    ''' </summary>
    Private Sub txtMiktar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMiktar.KeyDown

        Select Case e.KeyCode
            Case Keys.Enter
                ' (ENTER) Ekle butonunu işlet
                If btnEkle.Enabled Then Call Button_Ekle()

            Case Keys.Escape
                ' (ESC) klavyeyi aç / kapat
                Me.inputPanel1.Enabled = Not Me.inputPanel1.Enabled

            Case Keys.F1
                ' (F1) Çıkar butonunu işlet
                If btnCikar.Enabled Then Call Button_Cikar()

            Case Keys.F2
                ' (F2) Sil butonunu işlet
                If btnSil.Enabled Then Call Button_Sil()

        End Select

    End Sub

    Private Sub txtMiktar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMiktar.KeyPress

        ' When RestrictTxtDecimal returns True, the keystroke is marked handled and the character
        ' is not inserted.
        e.Handled = RestrictTxtDecimal(Asc(e.KeyChar))

    End Sub

    Private Sub txtMiktar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.LostFocus
        Me.inputPanel1.Enabled = False
    End Sub

    ''' <summary>
    ''' Normalises the amount text. Each assignment to .Text re-enters this handler, so the
    ''' corrected text passes through the same checks again.
    ''' </summary>
    Private Sub txtMiktar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.TextChanged
        With txtMiktar

            ' An empty box or a lone comma becomes "1", selected so that the next digit overwrites
            ' it.
            If _
             .TextLength = 0 Or _
             .Text = "," Then
                .Text = "1"
                .Select(0, 1)
            End If

            ' Drops a leading zero from two-character whole numbers, so "05" becomes "5". Text
            ' such as "0,5" is left untouched.
            If _
             .Text.IndexOf(",") < 0 And _
             .TextLength = 2 And _
             .Text.StartsWith("0") Then
                .Text = .Text.Substring(1)
                .Select(1, 0)
            End If

            ' Different first and last positions mean a second comma is present, so the last
            ' character is removed. For example, "1,5," becomes "1,5".
            If .Text.IndexOf(",") <> .Text.LastIndexOf(",") Then
                .Text = .Text.Substring(0, Len(.Text) - 1)
                .Select(.TextLength, 0)
            End If

            Dim Miktar As Double = 0.0

            ' Both buttons start disabled, so no stock, an unparsable amount or a zero amount
            ' leaves them off.
            btnEkle.Enabled = False
            btnCikar.Enabled = False

            If strStokKodu = "" Then Exit Sub

            Try

                Miktar = Convert.ToDouble(.Text)
                If Miktar > 0 Then
                    btnEkle.Enabled = True
                    btnCikar.Enabled = True
                End If

            Catch ex As Exception

            End Try

        End With

    End Sub

    Private Sub chkMiktar_Keydown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkMiktar.KeyDown

        ' Enter toggles the checkbox, whose state txtMiktar_GotFocus reads to decide on the soft
        ' keyboard.
        If e.KeyCode = Keys.Enter Then
            Me.chkMiktar.Checked = Not Me.chkMiktar.Checked
        End If

    End Sub

#End Region

#Region "BIRIM_CHANGED"


    ''' <summary>
    ''' Same shortcuts as the quantity box, except that Escape does not toggle the keyboard here.
    ''' </summary>
    Private Sub cmbBirim_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbBirim.KeyDown

        Select Case e.KeyCode
            Case Keys.Enter
                If btnEkle.Enabled Then Call Button_Ekle()

            Case Keys.F1
                ' (F1) Çıkar butonunu işlet
                If btnCikar.Enabled Then Call Button_Cikar()

            Case Keys.F2
                ' ('F2') Sil butonunu işlet
                If btnSil.Enabled Then Call Button_Sil()

        End Select

    End Sub

#End Region

#Region "BARKOD_SİL"

    Private Sub btnBarkodSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBarkodSil.Click

        BarkodTemizle()

    End Sub

#End Region

#Region "SAKLA"

    ''' <summary>
    ''' Builds the stock movement data for dblMiktar and saves it together with the order status.
    ''' blnEkle is False for every removal in this part. Returns True only when the save reports
    ''' success.
    ''' </summary>
    Private Function Sakla(ByVal dblMiktar As Double, ByVal blnEkle As Boolean) As Boolean
        ' depofis tablosu dolduruluyor
        ' stokhar tablosu dolduruluyor

        Dim strSonuc As String = ""

        ' If StokHarHazirlik fails, control reaches End Function, which returns the default False
        ' without showing a message here.
        If StokHarHazirlik(dblMiktar, blnEkle) Then
            Dim strQR As String = ""

            strQR = dsBarkod.Tables(0).Rows(0)("ASILMUSKODU")
            Dim strSaticiKODU As String = dsBarkod.Tables(0).Rows(0)("SATICIKODU")

            ' A result beginning with "Hata" is treated as an error, and any other text as
            ' success.
            strSonuc = SiparisIrsaliyeKaydet_4(dsDepoFis, dsStokHar, dsSipDurum)

            System.Windows.Forms.Cursor.Current = Cursors.Default

            If Not strSonuc.StartsWith("Hata") Then
                ' After any successful save, the note can be merged or deleted as a whole.
                btnIrsaliyeBirlestir.Enabled = True
                btnIrsaliyeSil.Enabled = True

                Return True

            Else
                System.Windows.Forms.Cursor.Current = Cursors.Default
                MsgBox(strSonuc & vbNewLine & "Stok :" & strStokKodu, 16, "HATA")
                Return False
            End If
        End If

    End Function

#End Region

#Region "SİPARİŞ KALEMİ SEÇİLDİĞİNDE"

    ''' <summary>
    ''' Selects the whole clicked row and shows the stock name of the matching dsListe row.
    ''' </summary>
    Private Sub grdListe_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.CurrentCellChanged
        grdListe.Select(Me.grdListe.CurrentCell.RowNumber)

        ' This local dr hides the class-level dr used by ListedenCikar and Button_Sil, so this
        ' handler changes only the label.
        Dim dr As DataRow
        Dim elem(2) As Object
        elem(0) = grdListe.Item(grdListe.CurrentCell.RowNumber, 0)
        elem(1) = grdListe.Item(grdListe.CurrentCell.RowNumber, 1)
        elem(2) = grdListe.Item(grdListe.CurrentCell.RowNumber, 2)
        ' Grid columns 0 to 2 form the key. When no row matches, the label is blanked rather than
        ' hidden.
        dr = dsListe.Tables(0).Rows.Find(elem)

        If Not lblStokAdi.Visible Then lblStokAdi.Visible = True
        If Not dr Is Nothing Then
            lblStokAdi.Text = dr("STOK ADI")
        Else
            lblStokAdi.Text = ""
        End If
    End Sub

#End Region

#Region "SİPARİSİRSALIYE SİL"


    ''' <summary>
    ''' Builds a one-row parameter table whose column names carry the "@" parameter names and whose
    ''' values come from each column's DefaultValue. Returns False, with a message, on any error.
    ''' </summary>
    Private Function DatasetTabloHazirlaIrsDepoFisSil() As Boolean

        Try
            ' dataset nesnesine tablo oluştur
            dsDepoFisSil = New DataSet
            dsDepoFisSil.Tables.Add("STOKHAR")

            With dsDepoFisSil.Tables("STOKHAR")
                ' Defaults must be set before NewRow at the end, because a new row takes its
                ' defaults when it is created. A non-numeric document number makes CInt throw,
                ' which the Catch turns into False.
                .Columns.Add("@SERI", Type.GetType("System.String")).DefaultValue = txtIrsSeri.Text
                .Columns.Add("@EVRAKNO", Type.GetType("System.Int32")).DefaultValue = CInt(txtIrsNo.Text)

                ' 0 Giriş 1 Çıkış olarak musteri hareketlerinin tipi belirlenir
                .Columns.Add("@TIP", Type.GetType("System.Byte")).DefaultValue = 1


                ' bytSatisTipi 2 or 3 gives 12, 1 gives 2, and 0 gives 0. Any other value adds no
                ' @CINS column at all.
                Select Case Me.bytSatisTipi
                    Case 2, 3
                        .Columns.Add("@CINS", Type.GetType("System.Byte")).DefaultValue = 12
                    Case 1
                        .Columns.Add("@CINS", Type.GetType("System.Byte")).DefaultValue = 2
                    Case 0
                        .Columns.Add("@CINS", Type.GetType("System.Byte")).DefaultValue = 0
                End Select


                'Tablo normali 0  Ayni tabloda eski kayıtlar 1 Silinecek eski kayıtlar 2 olacak
                .Columns.Add("@NORMALIADE", Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@EVRAKTIP", Type.GetType("System.Byte")).DefaultValue = 1
                .Columns.Add("@USERNO", Type.GetType("System.Int32")).DefaultValue = pintUserNo
                .Columns.Add("@SIPOKUTMA", Type.GetType("System.Byte")).DefaultValue = bytOkutmaParam
            End With
            ' Exactly one row is added, holding every default above.
            dsDepoFisSil.Tables(0).Rows.Add(dsDepoFisSil.Tables(0).NewRow)

            Return True

        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlaDepoFisSil" & vbNewLine & "Mesaj:" & ex.Message, 16, "HATA")
            Return False

        End Try

    End Function

    ' grup silmek için kullanılan striki bilerek ayrı yapıyorum
    ' silme fonksiyonlarını stok bazlı veya grup bazlı olarak düzenlemediğim için
    ' böyle oldu

    Private Function DatasetTabloHazirlaIrsDepoGrupSil() As Boolean

        ' Builds the same parameter table as DatasetTabloHazirlaIrsDepoFisSil but stores it in
        ' dsGrupSil, adding the current stock's main group and subgroup so the delete covers the
        ' whole group.
        Try

            ' dataset nesnesine tablo oluştur
            dsGrupSil = New DataSet
            dsGrupSil.Tables.Add("STOKHAR")

            With dsGrupSil.Tables("STOKHAR")
                .Columns.Add("@SERI", Type.GetType("System.String")).DefaultValue = txtIrsSeri.Text
                .Columns.Add("@EVRAKNO", Type.GetType("System.Int32")).DefaultValue = CInt(txtIrsNo.Text)

                ' 0 Giriş 1 Çıkış olarak musteri hareketlerinin tipi belirlenir
                .Columns.Add("@TIP", Type.GetType("System.Byte")).DefaultValue = 1


                Select Case Me.bytSatisTipi
                    Case 2, 3
                        .Columns.Add("@CINS", Type.GetType("System.Byte")).DefaultValue = 12
                    Case 1
                        .Columns.Add("@CINS", Type.GetType("System.Byte")).DefaultValue = 2
                    Case 0
                        .Columns.Add("@CINS", Type.GetType("System.Byte")).DefaultValue = 0
                End Select

                'Tablo normali 0  Ayni tabloda eski kayıtlar 1 Silinecek eski kayıtlar 2 olacak
                .Columns.Add("@NORMALIADE", Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@EVRAKTIP", Type.GetType("System.Byte")).DefaultValue = 1
                ' These values are read when the row is created below, so strStokAnaGrup and
                ' strStokAltGrup must already belong to the selected stock.
                .Columns.Add("@ANAGRUP", Type.GetType("System.String")).DefaultValue = strStokAnaGrup
                .Columns.Add("@ALTGRUP", Type.GetType("System.String")).DefaultValue = strStokAltGrup
                .Columns.Add("@USERNO", Type.GetType("System.Int32")).DefaultValue = pintUserNo
                .Columns.Add("@SIPOKUTMA", Type.GetType("System.Byte")).DefaultValue = bytOkutmaParam
            End With
            dsGrupSil.Tables(0).Rows.Add(dsGrupSil.Tables(0).NewRow)

            Return True

        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlaIrsDepoGrupSil" & vbNewLine & "Mesaj:" & ex.Message, 16, "HATA")
            Return False

        End Try

    End Function

#End Region

End Class
End Namespace
