' The code handles the quantity side of building a waybill from order lines on a Windows CE form:
' it checks the typed amount, picks a stock line from the grid and takes amounts back off the
' waybill. Picking a grid row (Button_Sec) sets strStokKodu, and the quantity box enables the add
' and remove buttons only once that code is set and the amount is positive. Removal walks the
' lines in objSatir from last to first and saves each change through Sakla before updating the
' in-memory row. Sakla either deletes a line or re-saves it with a smaller quantity, and then
' refreshes the waybill number and panels. DatasetTabloHazirlaStokHar builds the parameter tables,
' whose defaults come from the date, depot, customer and currency controls.
Imports System.Data
Imports System.Data.SqlServerCe
Imports Microsoft.WindowsCE.Forms

Namespace FENBEDOR
Partial Public Class frm_SiparisIrsaliyeHazirla
    Inherits System.Windows.Forms.Form


#Region "Stok Giris Cikis Kaydet"

#End Region

    ''' <summary>
    ''' Converts the amount from the unit in cmbBirim with MiktarHesapla, then, if it does not
    ''' exceed dblIrsaliyeMiktar and the depot check passes, takes it off the lines in objSatir.
    ''' Rejections are logged through RaporEkle rather than shown in a dialog. On every path,
    ''' including errors, the barcode is cleared and the cursor restored after the Try block.
    ''' </summary>
    Private Sub ListedenCikar(ByVal dblMiktar As Double)

        Try

            Dim objSatirIrs As DataRow

            Dim i As Integer
            Dim x As Integer

            If strStokKodu <> "" Then

                Cursor.Current = Cursors.WaitCursor

                ' FormatNumber returns a string, and assigning it back to the Double keeps only
                ' two decimals, so a converted 2.456 becomes 2.46 before any comparison.
                dblMiktar = FormatNumber(MiktarHesapla(strStokKodu, Me.cmbBirim.SelectedValue, dblMiktar), 2)
                If dblMiktar > dblIrsaliyeMiktar Then
                    'Stok miktarı irs miktarından fazla olamaz!!!
                    Call RaporEkle(strStokKodu, dblMiktar, Me.txtBarkod.Text, "İrsaliye miktarından fazla!", "Çıkar")
                Else

                    If DepodakiMiktarKontrol(False, False, strStokKodu, strStokAdi, CInt(Me.cmbIrsDepo.SelectedValue), Me.dtpIrsTarih.Value.Date, Me.dtpIrsTarih.Value.Date, dblMiktar, dblIrsaliyeMiktar) Then

                        ' Walks from the last line to the first, so later lines are emptied first.
                        ' Example: lines A=3 and B=5, removing 6: B goes to 0 with 1 left over,
                        ' then A drops to 2 and the loop ends.
                        For i = objSatir.GetUpperBound(0) To 0 Step -1
                            objSatirIrs = CType(objSatir(i), DataRow)

                            ' Lines with nothing on the waybill are skipped and use up none of the
                            ' amount.
                            If objSatirIrs.Item("IRSALIYE MIKTAR") > 0 Then

                                ' The amount is larger than this line holds, so the whole line is
                                ' taken and the rest carries on to earlier lines.
                                If dblMiktar > objSatirIrs.Item("IRSALIYE MIKTAR") Then

                                    dblMiktar = dblMiktar - objSatirIrs.Item("IRSALIYE MIKTAR")

                                    ' Passing 0 as the new waybill quantity sends Sakla down its
                                    ' delete path, and the delivered figure drops by the line's
                                    ' whole quantity.
                                    If Sakla(Me.dsListe.Tables(0).Rows.IndexOf(objSatirIrs),
                                             objSatirIrs.Item("IRSALIYE MIKTAR"),
                                            0,
                                             objSatirIrs.Item("KARSILANAN MIKTAR") - objSatirIrs.Item("IRSALIYE MIKTAR"),
                                             False) = True Then

                                        ' The row is changed only after Sakla succeeds, so the
                                        ' grid matches what was stored; KALAN gains exactly what
                                        ' KARSILANAN and IRSALIYE lose.
                                        objSatirIrs.Item("KALAN MIKTAR") += objSatirIrs.Item("IRSALIYE MIKTAR")
                                        objSatirIrs.Item("KARSILANAN MIKTAR") = objSatirIrs.Item("KARSILANAN MIKTAR") - objSatirIrs.Item("IRSALIYE MIKTAR")
                                        objSatirIrs.Item("IRSALIYE MIKTAR") = 0
                                    Else

                                        ' A failed save jumps past the loop; rows already handled
                                        ' keep their updates and the rest of the amount is not
                                        ' applied.
                                        GoTo CikisYap

                                    End If

                                Else

                                    ' The line keeps IRSALIYE minus the amount. When the amount
                                    ' equals the line exactly, that new quantity is 0 and Sakla
                                    ' deletes the line instead of re-saving it.
                                    If Sakla(Me.dsListe.Tables(0).Rows.IndexOf(objSatirIrs),
                                              dblMiktar,
                                              objSatirIrs.Item("IRSALIYE MIKTAR") - dblMiktar,
                                              objSatirIrs.Item("KARSILANAN MIKTAR") - dblMiktar,
                                              False) = True Then

                                        objSatirIrs.Item("KARSILANAN MIKTAR") -= dblMiktar
                                        objSatirIrs.Item("IRSALIYE MIKTAR") -= dblMiktar
                                        objSatirIrs.Item("KALAN MIKTAR") += dblMiktar

                                    Else

                                        GoTo CikisYap

                                    End If

                                    ' The amount is fully used here, so earlier lines are left
                                    ' untouched.
                                    Exit For

                                End If

                            End If

                        Next

                    Else
                        'Yeterli miktar yok!!!
                        Call RaporEkle(strStokKodu, dblMiktar, Me.txtBarkod.Text, "Depoda yeterli miktar yok!", "Çıkar")
                    End If

                End If

            End If

CikisYap:

        Catch ex As Exception
            ' The cursor is reset before the modal message so the wait cursor does not stay on
            ' behind the dialog.
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:ListedenCikar" & vbCrLf & "Stok:" & strStokKodu, MsgBoxStyle.Critical, "HATA")
        End Try

        BarkodTemizle()
        Cursor.Current = Cursors.Default

    End Sub

    Private Sub btnSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSil.Click
        Button_Sil()
    End Sub

    ''' <summary>
    ''' Removes the stock's whole waybill quantity. After the date and difference checks it totals
    ''' the lines, expresses the total in the selected unit and hands it to ListedenCikar, which
    ''' converts it back and empties every line.
    ''' </summary>
    Private Sub Button_Sil()

        ' If IrsaliyeTarihGuncelle returns False, nothing else is checked or changed.
        If IrsaliyeTarihGuncelle() = False Then
            Exit Sub
        End If

        ' Dates before pdGnParTarihLimit are closed for changes; only the date part of the picker
        ' is compared.
        If Me.dtpIrsTarih.Value.Date < pdGnParTarihLimit Then
            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", MsgBoxStyle.Exclamation, "UYARI")
            Exit Sub
        End If

        ' Results 1 and 3 from FarkKontrol stop the deletion; any other result lets it continue.
        Select Case FarkKontrol()

            Case 1
                Exit Sub
            Case 3
                Exit Sub
            Case Else
                'devam et
        End Select

        Dim dblMiktar As Double
        Dim objSatirIrs As DataRow
        Dim i As Integer

        If Not (objSatir Is Nothing) Then

            dblMiktar = 0
            ' Totals IRSALIYE MIKTAR over all lines of the stock. Example: lines of 24 and 12 give
            ' 36, and with a unit factor of 12 from MiktarHesapla this becomes 3 before it is
            ' passed on.
            For i = objSatir.GetUpperBound(0) To 0 Step -1

                objSatirIrs = CType(objSatir(i), DataRow)
                dblMiktar = dblMiktar + objSatirIrs.Item("IRSALIYE MIKTAR")

            Next

            ' ListedenCikar converts from the unit in cmbBirim, so the base-unit sum is expressed
            ' in that unit first.
            dblMiktar = dblMiktar / MiktarHesapla(strStokKodu, Me.cmbBirim.SelectedValue, 1)

            ' When ListedeVarYok returns False nothing is removed, but the barcode is still
            ' cleared below.
            If ListedeVarYok() = True Then
                ListedenCikar(dblMiktar)
            End If

        Else

            ' Without objSatir there are no lines to total, so the user is warned and the entry is
            ' reset.
            MsgBox("Stok bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            Cursor.Current = Cursors.Default
            BarkodTemizle()
            Exit Sub

        End If

        BarkodTemizle()
        Cursor.Current = Cursors.Default

    End Sub

    Private Sub txtMiktar_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.GotFocus
        ' Selecting all the text lets the first typed digit replace the old amount.
        txtMiktar.Select(0, txtMiktar.TextLength)
        ' The soft keyboard is enabled only when chkMiktar is unchecked.
        Me.inputPanel1.Enabled = Not Me.chkMiktar.Checked
    End Sub

    ''' <summary>
    ''' The shortcuts work only when the matching button is enabled, so the keyboard follows the
    ''' same rules that TextChanged applies to the buttons.
    ''' </summary>
    Private Sub txtMiktar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMiktar.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                If Me.btnEkle.Enabled Then Button_Ekle()

            Case Keys.Escape
                ' Escape shows or hides the soft keyboard.
                Me.inputPanel1.Enabled = Not Me.inputPanel1.Enabled

            Case Keys.F1
                If Me.btnCikar.Enabled Then Button_Cikar()

            Case Keys.F2
                If Me.btnSil.Enabled Then Button_Sil()

        End Select

    End Sub

    Private Sub txtMiktar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMiktar.KeyPress
        ' RestrictTxtDecimal gets the character code, and a True result swallows the key.
        e.Handled = RestrictTxtDecimal(Asc(e.KeyChar))
    End Sub

    Private Sub txtMiktar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.LostFocus
        ' The soft keyboard is turned off whenever the quantity box loses focus.
        Me.inputPanel1.Enabled = False
    End Sub

    ''' <summary>
    ''' Setting .Text here raises TextChanged again. Each corrected value ("1", "5", "1,5") passes
    ''' all three checks, so the event settles after one extra pass.
    ''' </summary>
    Private Sub txtMiktar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.TextChanged

        With txtMiktar

            ' An empty box or a lone comma becomes "1", fully selected, so the next digit replaces
            ' it.
            If .TextLength = 0 Or .Text = "," Then
                .Text = "1"
                .Select(0, 1)
            End If

            ' "05" becomes "5" with the caret after it. The check only fires at two characters, so
            ' a leading zero is dropped as soon as a second digit is typed.
            If ((.Text).IndexOf(",") < 0) And (.TextLength = 2) And (.Text.StartsWith("0")) Then
                .Text = (.Text).Substring(1)
                .Select(1, 0)
            End If

            ' A second comma is removed by cutting the last character, which is the new comma when
            ' it was typed at the end, e.g. "1,5," becomes "1,5".
            If (.Text).IndexOf(",") <> (.Text).LastIndexOf(",") Then
                .Text = (.Text).Substring(0, Len(.Text) - 1)
                .Select(.TextLength, 0)
            End If

            Dim dblMiktar As Double = 0

            ' Both buttons start disabled and come back only when a stock is chosen and the text
            ' converts to a positive number; a failed conversion is ignored, so they stay
            ' disabled.
            Me.btnEkle.Enabled = False
            Me.btnCikar.Enabled = False

            If strStokKodu <> "" Then

                Try
                    dblMiktar = System.Convert.ToDouble(.Text)

                    If dblMiktar > 0 Then
                        Me.btnEkle.Enabled = True
                        Me.btnCikar.Enabled = True
                    End If

                Catch ex As Exception

                End Try

            End If

        End With

    End Sub

    Private Sub chkMiktar_Keydown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkMiktar.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter toggles the checkbox so it can be changed from the keypad.
            Me.chkMiktar.Checked = Not Me.chkMiktar.Checked
        End If
    End Sub

    ''' <summary>
    ''' Uses the same shortcuts as the quantity box, except Escape.
    ''' </summary>
    Private Sub cmbBirim_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbBirim.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                If Me.btnEkle.Enabled Then Button_Ekle()
            Case Keys.F1
                If Me.btnCikar.Enabled Then Button_Cikar()

            Case Keys.F2
                If Me.btnSil.Enabled Then Button_Sil()
        End Select
    End Sub


    Private Sub btnBarkodSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBarkodSil.Click
        BarkodTemizle()
    End Sub

    ''' <summary>
    ''' Saves one line change for row i of dsListe's first table. Here dblIrsaliyeMiktar is the
    ''' parameter (the line's new waybill quantity), which hides the same-named member; zero chooses
    ''' the delete path. It returns True only when the data call's result does not start with
    ''' "Hata". If either preparation step returns False, the function ends without a Return, yields
    ''' False, and ListedenCikar treats that as a failure.
    ''' </summary>
    Private Function Sakla(ByVal i As Integer,
                           ByVal dblMiktar As Double,
                           ByVal dblIrsaliyeMiktar As Double,
                           ByVal dblSipTeslimMiktar As Double,
                           ByVal blnEkle As Boolean) As Boolean

        ' dblSipTeslimMiktar is used only on the save path; deletion ignores it.
        If dblIrsaliyeMiktar = 0 Then
            'sade sıl
            If DepoFisHazirlik(i, dblMiktar, blnEkle) = True Then
                If StokHarSilHazirlik(i) = True Then

                    Dim strDeger As String = ""
                    strDeger = SiparisIrsaliyeSilSatirBazinda(Me.dsDepoFis, Me.dsStokHarSil, Me.dsSip, Me.dsSipDurum)

                    Cursor.Current = Cursors.Default

                    If strDeger.StartsWith("Hata") = False Then

                        ' A "Yok" result resets the waybill number to "0" and disables the waybill
                        ' panel. Any other result that is not an error enables the panel and
                        ' disables btnCekiList.
                        If strDeger = "Yok" Then

                            Me.txtIrsNo.Text = "0"
                            Me.pnlIrsaliyeIslemler.Enabled = False

                        Else
                            Me.pnlIrsaliyeIslemler.Enabled = True
                            Me.btnCekiList.Enabled = False
                        End If

                        Return True

                    Else

                        Cursor.Current = Cursors.Default
                        MsgBox(strDeger & vbCrLf & "Stok :" & strStokKodu, MsgBoxStyle.Critical, "HATA")

                        Return False

                    End If

                End If
            End If
        Else
            'Kaydet+ kaydetirken hareket gir ve siparişi çıkar
            If DepoFisHazirlik(i, dblMiktar, blnEkle) = True Then
                If StokHarHazirlik(i, dblIrsaliyeMiktar, dblSipTeslimMiktar) = True Then

                    Dim strDeger As String = ""
                    strDeger = SiparisIrsaliyeKaydet_2(Me.dsDepoFis, Me.dsStokHar, Me.dsSip, Me.dsSipDurum)

                    Cursor.Current = Cursors.Default

                    If strDeger.StartsWith("Hata") = False Then

                        ' On the save path, the returned string is shown as the waybill number.
                        Me.txtIrsNo.Text = strDeger
                        Me.pnlIrsaliyeIslemler.Enabled = True
                        Me.btnCekiList.Enabled = False

                        Return True

                    Else

                        Cursor.Current = Cursors.Default
                        MsgBox(strDeger & vbCrLf & "Stok :" & strStokKodu, MsgBoxStyle.Critical, "HATA")

                        Return False

                    End If

                End If
            End If

        End If

    End Function

    Private Sub grdListe_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.CurrentCellChanged
        ' Highlights the whole row. Setting blnSec makes Button_Sec respond from now on.
        Me.grdListe.Select(Me.grdListe.CurrentCell.RowNumber)
        Me.blnSec = True
    End Sub

    Private Sub grdListe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdListe.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter selects only when there is a current row.
            If Me.grdListe.CurrentRowIndex > -1 Then Button_Sec()
        End If
    End Sub

    ''' <summary>
    ''' Loads the current grid row's barcode (column 0) and stock code (column 1) and opens the
    ''' quantity and action panels for input.
    ''' </summary>
    Private Sub Button_Sec()
        ' blnSec is set only by CurrentCellChanged, so Enter does nothing until a cell has
        ' changed.
        If Me.blnSec = False Then Exit Sub

        Cursor.Current = Cursors.WaitCursor

        Dim intIndex As Integer
        intIndex = Me.grdListe.CurrentRowIndex

        blnMiktarOtomatik = False
        Me.txtBarkod.Text = Me.grdListe.Item(intIndex, 0)
        ' strStokKodu is set before the barcode check so the warning can name the stock;
        ' TextChanged also needs it before the amount buttons can be enabled.
        strStokKodu = Me.grdListe.Item(intIndex, 1)

        ' A missing barcode only warns; the selection still goes ahead.
        If Me.grdListe.Item(intIndex, 0) = "" Then
            MsgBox(String.Format("{0} kodlu stoğun barkodu tanımlı değil!", strStokKodu), MsgBoxStyle.Exclamation, "UYARI")
        End If

        Me.pnlMiktar.Visible = True
        Me.pnlIslemler.Visible = True
        ' With chkMiktar unchecked, the Focus call below raises GotFocus, which turns the soft
        ' keyboard on.
        Me.chkMiktar.Checked = False
        Me.txtMiktar.Focus()

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Builds two single-table datasets, both with the table named "STOKHAR", whose columns are
    ''' @-named parameters with defaults, so new rows only need the fields that differ. dsStokHar is
    ''' the set Sakla passes to the save call, and dsDepoFis is passed on both paths.
    ''' </summary>
    Private Sub DatasetTabloHazirlaStokHar()
        Try

            ' Each call creates new datasets, dropping any rows prepared before.
            Me.dsStokHar = New DataSet
            Me.dsStokHar.Tables.Add("STOKHAR")

            With Me.dsStokHar.Tables("STOKHAR")
                .Columns.Add("@FIRMANO", GetType(System.Byte)).DefaultValue = pintFirmaNo
                .Columns.Add("@SERI", GetType(System.String)).DefaultValue = pstrParamSipIrsSeri
                .Columns.Add("@EVRAKNO", GetType(System.Int32)).DefaultValue = 0
                .Columns.Add("@TIP", GetType(System.Byte)).DefaultValue = 1
                .Columns.Add("@CINS", GetType(System.Byte)).DefaultValue = 12
                .Columns.Add("@NORMALIADE", GetType(System.Byte)).DefaultValue = 0
                .Columns.Add("@EVRAKTIP", GetType(System.Byte)).DefaultValue = 1
                ' Defaults are read from the controls at this moment; later changes to the date,
                ' depot, customer or currency do not reach the columns until this method runs
                ' again.
                .Columns.Add("@HARTARIH", GetType(System.DateTime)).DefaultValue = Me.dtpIrsTarih.Value.Date
                .Columns.Add("@BELGENO", GetType(System.String)).DefaultValue = ""
                .Columns.Add("@BELGETARIHI", GetType(System.DateTime)).DefaultValue = Me.dtpIrsTarih.Value.Date
                .Columns.Add("@KAYNAKDEPO", GetType(System.Byte)).DefaultValue = Me.cmbIrsDepo.SelectedValue
                .Columns.Add("@HEDEFDEPO", GetType(System.Byte)).DefaultValue = Me.cmbIrsDepo.SelectedValue
                .Columns.Add("@ISEMRIKOD", GetType(System.String)).DefaultValue = ""
                .Columns.Add("@SATIRNO", GetType(System.Int32)).DefaultValue = 0
                .Columns.Add("@STOKKODU", GetType(System.String)).DefaultValue = ""
                .Columns.Add("@PARTI", GetType(System.String)).DefaultValue = ""
                .Columns.Add("@LOT", GetType(System.Int32)).DefaultValue = 0
                .Columns.Add("@MIKTAR", GetType(System.Double)).DefaultValue = 0
                .Columns.Add("@TUTAR", GetType(System.Double)).DefaultValue = 0
                .Columns.Add("@USERNO", GetType(System.Int32)).DefaultValue = pintUserNo
                .Columns.Add("@ACIKLAMA", GetType(System.String)).DefaultValue = ""
                .Columns.Add("@PARSTDIS1", GetType(System.Double)).DefaultValue = 0
                .Columns.Add("@PARSTDIS2", GetType(System.Double)).DefaultValue = 0
                .Columns.Add("@PARSTDIS3", GetType(System.Double)).DefaultValue = 0
                .Columns.Add("@PARSTDIS4", GetType(System.Double)).DefaultValue = 0
                .Columns.Add("@PARSTDIS5", GetType(System.Double)).DefaultValue = 0
                .Columns.Add("@PARGNURT1", GetType(System.Double)).DefaultValue = 0
                .Columns.Add("@PARGNURT2", GetType(System.Double)).DefaultValue = 0
                .Columns.Add("@PARGNURT3", GetType(System.Double)).DefaultValue = 0
                .Columns.Add("@PARGNURT4", GetType(System.Double)).DefaultValue = 0
                .Columns.Add("@PARGNURT5", GetType(System.Double)).DefaultValue = 0
                .Columns.Add("@STDIS1", GetType(System.Double)).DefaultValue = 0
                .Columns.Add("@STDIS2", GetType(System.Double)).DefaultValue = 0
                .Columns.Add("@STDIS3", GetType(System.Double)).DefaultValue = 0
                .Columns.Add("@STDIS4", GetType(System.Double)).DefaultValue = 0
                .Columns.Add("@STDIS5", GetType(System.Double)).DefaultValue = 0
                .Columns.Add("@GNURT1", GetType(System.Double)).DefaultValue = 0
                .Columns.Add("@GNURT2", GetType(System.Double)).DefaultValue = 0
                .Columns.Add("@GNURT3", GetType(System.Double)).DefaultValue = 0
                .Columns.Add("@GNURT4", GetType(System.Double)).DefaultValue = 0
                .Columns.Add("@GNURT5", GetType(System.Double)).DefaultValue = 0
                .Columns.Add("@CARICINS", GetType(System.Byte)).DefaultValue = 0
                .Columns.Add("@CARIKODU", GetType(System.String)).DefaultValue = Me.txtIrsCariKodu.Text
                .Columns.Add("@DVZCINSI", GetType(System.Byte)).DefaultValue = Me.cmbIrsDoviz.SelectedValue
                .Columns.Add("@SIPRECNO", GetType(System.Int32)).DefaultValue = 0
                .Columns.Add("@FATRECNO", GetType(System.Int32)).DefaultValue = 0
                .Columns.Add("@ODEME", GetType(System.Int32)).DefaultValue = 0
                .Columns.Add("@GELENDVZCINSI", GetType(System.Byte)).DefaultValue = Me.cmbSipDoviz.SelectedValue
                .Columns.Add("@EXIMKODU", GetType(System.String)).DefaultValue = ""
                .Columns.Add("@FIYATLISTENO", GetType(System.Int32)).DefaultValue = 0
                .Columns.Add("@KILITLI", GetType(System.Boolean)).DefaultValue = True
                .Columns.Add("@PLASIYERKODU", GetType(System.String)).DefaultValue = ""
                .Columns.Add("@ISKONTO1", GetType(System.Double)).DefaultValue = 0.0
                .Columns.Add("@ISKONTO2", GetType(System.Double)).DefaultValue = 0.0
                .Columns.Add("@ISKONTO3", GetType(System.Double)).DefaultValue = 0.0
                .Columns.Add("@DEPOSEVKNEDEN", GetType(System.String)).DefaultValue = ""

            End With

            ' Same column layout with different defaults: TIP 2, CINS 6, EVRAKTIP 2, SATIRNO -1,
            ' an empty series, depots 0 and no customer or currency.
            Me.dsDepoFis = New DataSet
            Me.dsDepoFis.Tables.Add("STOKHAR")

            With Me.dsDepoFis.Tables("STOKHAR")
                .Columns.Add("@FIRMANO", GetType(System.Byte)).DefaultValue = pintFirmaNo
                .Columns.Add("@SERI", GetType(System.String)).DefaultValue = ""
                .Columns.Add("@EVRAKNO", GetType(System.Int32)).DefaultValue = 0
                .Columns.Add("@TIP", GetType(System.Byte)).DefaultValue = 2
                .Columns.Add("@CINS", GetType(System.Byte)).DefaultValue = 6
                .Columns.Add("@NORMALIADE", GetType(System.Byte)).DefaultValue = 0
                .Columns.Add("@EVRAKTIP", GetType(System.Byte)).DefaultValue = 2
                .Columns.Add("@HARTARIH", GetType(System.DateTime)).DefaultValue = Me.dtpIrsTarih.Value.Date
                .Columns.Add("@BELGENO", GetType(System.String)).DefaultValue = ""
                .Columns.Add("@BELGETARIHI", GetType(System.DateTime)).DefaultValue = Me.dtpIrsTarih.Value.Date
                .Columns.Add("@KAYNAKDEPO", GetType(System.Byte)).DefaultValue = 0
                .Columns.Add("@HEDEFDEPO", GetType(System.Byte)).DefaultValue = 0
                .Columns.Add("@ISEMRIKOD", GetType(System.String)).DefaultValue = ""
                .Columns.Add("@SATIRNO", GetType(System.Int32)).DefaultValue = -1
                .Columns.Add("@STOKKODU", GetType(System.String)).DefaultValue = ""
                .Columns.Add("@PARTI", GetType(System.String)).DefaultValue = ""
                .Columns.Add("@LOT", GetType(System.Int32)).DefaultValue = 0
                .Columns.Add("@MIKTAR", GetType(System.Double)).DefaultValue = 0
                .Columns.Add("@TUTAR", GetType(System.Double)).DefaultValue = 0
                .Columns.Add("@USERNO", GetType(System.Int32)).DefaultValue = pintUserNo
                .Columns.Add("@ACIKLAMA", GetType(System.String)).DefaultValue = ""
                .Columns.Add("@PARSTDIS1", GetType(System.Double)).DefaultValue = 0
                .Columns.Add("@PARSTDIS2", GetType(System.Double)).DefaultValue = 0
                .Columns.Add("@PARSTDIS3", GetType(System.Double)).DefaultValue = 0
                .Columns.Add("@PARSTDIS4", GetType(System.Double)).DefaultValue = 0
                .Columns.Add("@PARSTDIS5", GetType(System.Double)).DefaultValue = 0
                .Columns.Add("@PARGNURT1", GetType(System.Double)).DefaultValue = 0
                .Columns.Add("@PARGNURT2", GetType(System.Double)).DefaultValue = 0
                .Columns.Add("@PARGNURT3", GetType(System.Double)).DefaultValue = 0
                .Columns.Add("@PARGNURT4", GetType(System.Double)).DefaultValue = 0
                .Columns.Add("@PARGNURT5", GetType(System.Double)).DefaultValue = 0
                .Columns.Add("@STDIS1", GetType(System.Double)).DefaultValue = 0
                .Columns.Add("@STDIS2", GetType(System.Double)).DefaultValue = 0
                .Columns.Add("@STDIS3", GetType(System.Double)).DefaultValue = 0
                .Columns.Add("@STDIS4", GetType(System.Double)).DefaultValue = 0
                .Columns.Add("@STDIS5", GetType(System.Double)).DefaultValue = 0
                .Columns.Add("@GNURT1", GetType(System.Double)).DefaultValue = 0
                .Columns.Add("@GNURT2", GetType(System.Double)).DefaultValue = 0
                .Columns.Add("@GNURT3", GetType(System.Double)).DefaultValue = 0
                .Columns.Add("@GNURT4", GetType(System.Double)).DefaultValue = 0
                .Columns.Add("@GNURT5", GetType(System.Double)).DefaultValue = 0
                .Columns.Add("@CARICINS", GetType(System.Byte)).DefaultValue = 0
                .Columns.Add("@CARIKODU", GetType(System.String)).DefaultValue = ""
                .Columns.Add("@DVZCINSI", GetType(System.Byte)).DefaultValue = 0
                .Columns.Add("@SIPRECNO", GetType(System.Int32)).DefaultValue = 0
                .Columns.Add("@FATRECNO", GetType(System.Int32)).DefaultValue = 0
                .Columns.Add("@ODEME", GetType(System.Int32)).DefaultValue = 0
                .Columns.Add("@GELENDVZCINSI", GetType(System.Byte)).DefaultValue = 0
                .Columns.Add("@EXIMKODU", GetType(System.String)).DefaultValue = ""
                .Columns.Add("@FIYATLISTENO", GetType(System.Int32)).DefaultValue = 0
                .Columns.Add("@KILITLI", GetType(System.Boolean)).DefaultValue = True
                .Columns.Add("@PLASIYERKODU", GetType(System.String)).DefaultValue = ""
                .Columns.Add("@ISKONTO1", GetType(System.Double)).DefaultValue = 0.0
                .Columns.Add("@ISKONTO2", GetType(System.Double)).DefaultValue = 0.0
                .Columns.Add("@ISKONTO3", GetType(System.Double)).DefaultValue = 0.0
                .Columns.Add("@DEPOSEVKNEDEN", GetType(System.String)).DefaultValue = ""
            End With

        Catch ex As Exception
            ' If a column fails, the message appears, and dsStokHar may already be replaced while
            ' dsDepoFis is missing or only partly built.
            MsgBox("Hata! Blok:DatasetTabloHazirlaStokHar" & vbCrLf &
                      "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try

    End Sub


End Class
End Namespace
