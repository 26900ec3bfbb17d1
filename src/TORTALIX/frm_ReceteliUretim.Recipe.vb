' Runs parts of a recipe-based production form: cancelling the production tied to a work order,
' offering to reopen a document the user could not print, checking product codes against the
' selected dispatch warehouse, and loading a product's recipe into the list. Server work goes
' through WebServisIslem with a stored procedure name, a pipe-separated string of parameter names
' and an object array of values in the same order. The methods share the form fields
' pstrIsEmriKodu, mstrUrunKodu, mdblUrunMiktar and mdsListe.
Namespace TORTALIX
Partial Public Class frm_ReceteliUretim
    Inherits System.Windows.Forms.Form

#Region " Degiskenler "

#End Region

#Region " Iptal "
    Private Sub Button_Iptal()
        Dim dsTemp As DataSet
        Dim strDegerler() As Object

        Dim strExec As String

        GenelParametreler()

        ' Only the date part is compared, so the time is ignored and a date equal to the limit is
        ' allowed.
        If dtpTarih.Value.Date < pdGnParTarihLimit Then
            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") + " tarihinden öncesine işlem yapamazsınız!", MsgBoxStyle.Exclamation, "UYARI")
            Exit Sub
        End If

        If MsgBox(pstrIsEmriKodu + " no'lu iş emrine bağlı üretimi iptal etmek istiyor musunuz?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "ÜRETİM İPTAL") = MsgBoxResult.Yes Then
            Cursor.Current = Cursors.WaitCursor

            ' The quantity check must pass before anything is sent to the server; on failure the
            ' wait cursor is reset and the cancel stops.
            If Not UrunMiktarKontrol(True) Then
                Cursor.Current = Cursors.Default
                Exit Sub
            End If

            strExec = ""
            ReDim strDegerler(0)
            strExec = strExec + "@ISEMRI"
            strDegerler(0) = pstrIsEmriKodu

            dsTemp = WebServisIslem(1, "sp_EB_UretimIptal", strExec, strDegerler)

            If Not dsTemp Is Nothing Then
                ' The first cell of the first returned row is a status code: 0 means success and
                ' any other value shows the failure message.
                If dsTemp.Tables(0).Rows(0).Item(0) = 0 Then
                    'evrak hareketleri işlemi gerçekleştir
                    EvrakHareketleri(5, 1, lblTxtIsEmri.Text, CInt(lblTxtEvrakNo.Text), lblTxtEvrakSeri.Text, "")
                    Cursor.Current = Cursors.Default
                    MsgBox(pstrIsEmriKodu + " no'lu iş emrine bağlı üretim iptal edildi.", MsgBoxStyle.Information, "ÜRETİM İPTAL")
                    ' Button_Yeni runs only after a successful cancel and document movement.
                    Button_Yeni()
                Else
                    Cursor.Current = Cursors.Default
                    MsgBox("Oluşan hata nedeniyle üretim iptal edilemedi!", MsgBoxStyle.Exclamation, "ÜRETİM İPTAL")
                End If
            End If

        End If

    End Sub
#End Region

#Region " Birim KeyDown "
    Private Sub cmbBirim_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbBirim.KeyDown
        ' Pressing Enter in the unit box triggers the same add step as the add button.
        If e.KeyCode = Keys.Enter Then
            Button_Ekle()
        End If
    End Sub
#End Region

#Region " Yazdirilamayan Evrak Kontrol "

    Private Sub YazdirilamayanEvrakKontrol()
        Dim dsTemp As DataSet

        Dim strDegerler() As Object

        Dim strExec As String

        ' ReDim(2) gives three slots, one for each of the three names in strExec.
        ReDim strDegerler(2)
        strExec = "@EVRAKTIPI|@ISLEMTIPI|@USERNO"
        strDegerler(0) = 5
        strDegerler(1) = 7
        strDegerler(2) = pintUserNo

        dsTemp = WebServisIslem(0, "sp_EB_EvrakHareketleriSec", strExec, strDegerler)

        If Not dsTemp Is Nothing Then
            If dsTemp.Tables(0).Rows.Count > 0 Then
                ' Only the first returned row is checked, and it must have ISLEMTIPI 7 before the
                ' user is asked.
                If dsTemp.Tables(0).Rows(0).Item("ISLEMTIPI") = 7 Then
                    If MsgBox("Yazdırılamayan evrağınız var! Evrağı görmek ister misiniz?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "UYARI") = MsgBoxResult.Yes Then
                        ' The document number becomes the current work order code, so
                        ' UrunGirisGetir loads that document.
                        pstrIsEmriKodu = dsTemp.Tables(0).Rows(0).Item("EVRAKNO")
                        If pstrIsEmriKodu <> "" Then
                            UrunGirisGetir()
                        End If
                    End If
                End If
            End If
        End If

    End Sub

#End Region

#Region " Ürün Kontrol "
    ''' <summary>
    ''' Returns True when there is nothing to check. For warehouse 6 the code must not start with a
    ''' digit. For 31 or 28 it must start with one, so "12AB" passes there but fails for 6.
    ''' </summary>
    Private Function UrunKontrol() As Boolean
        If cmbSevkDepo.SelectedIndex = -1 Then
            Return True
        End If

        If txtUrunKodu.Text = "" Then
            Return True
        End If

        Select Case cmbSevkDepo.SelectedValue
            Case 6
                If IsNumeric(txtUrunKodu.Text.Substring(0, 1)) Then
                    Return False
                End If
                Return True

            Case 31, 28
                If IsNumeric(txtUrunKodu.Text.Substring(0, 1)) Then
                    Return True
                End If
                Return False

            Case Else
                Return True
        End Select

    End Function

    ''' <summary>
    ''' Here all three warehouses 6, 31 and 28 require mstrStokKodu to start with a digit. Any other
    ''' warehouse, or none selected, passes.
    ''' </summary>
    Private Function TuketilenKontrol() As Boolean
        If cmbSevkDepo.SelectedIndex = -1 Then
            Return True
        End If

        Select Case cmbSevkDepo.SelectedValue
            Case 6, 31, 28
                If IsNumeric(mstrStokKodu.Substring(0, 1)) Then
                    Return True
                End If
                Return False
            Case Else
                Return True
        End Select
    End Function


    Private Sub cmbSevkDepo_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSevkDepo.SelectedValueChanged
        ' A product that does not fit the newly chosen warehouse is cleared through
        ' UrunBulundu(False).
        If Not UrunKontrol() Then
            MsgBox("Lütfen ürünü kontrol ediniz!", MsgBoxStyle.Exclamation, "UYARI")
            UrunBulundu(False)
        End If
    End Sub

    Private Sub btnUrunBarSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUrunBarSil.Click
        UrunBulundu(False)
    End Sub
#End Region

#Region " Recete "

    Private Sub btnRecete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRecete.Click
        ReceteyiGetir()
    End Sub

    ''' <summary>
    ''' Validates the recipe type and quantity, converts the quantity with MiktarHesapla using the
    ''' product's unit, then loads the recipe rows into mdsListe and shows them on the second tab.
    ''' </summary>
    Private Sub ReceteyiGetir()
        Dim dsTemp As DataSet
        Dim strDegerler() As Object
        Dim strExec As String

        If cmbRecete.SelectedIndex = -1 Then
            MsgBox("Reçete türü seçiniz.", MsgBoxStyle.Exclamation, "UYARI")
            cmbRecete.Focus()
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor

        If txtUrunMiktar.Text = "" Then
            Cursor.Current = Cursors.Default
            MsgBox("Ürün miktarını giriniz.", MsgBoxStyle.Exclamation, "UYARI")
            txtUrunMiktar.Focus()
            Exit Sub
        End If

        ' A text that cannot be converted, such as "abc", lands in the Catch. A value that becomes
        ' 0 after unit conversion is rejected separately.
        Try
            mdblUrunMiktar = Convert.ToDouble(txtUrunMiktar.Text)
            mdblUrunMiktar = MiktarHesapla(mstrUrunKodu, mintUrunBirimPntr, mdblUrunMiktar)

            If mdblUrunMiktar = 0 Then
                Cursor.Current = Cursors.Default
                MsgBox("Ürün miktarı sıfır olamaz.", MsgBoxStyle.Exclamation, "UYARI")
                txtUrunMiktar.Focus()
                Exit Sub
            End If

        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Ürün miktarı hatalı.", MsgBoxStyle.Exclamation, "UYARI")
            txtUrunMiktar.Focus()
            Exit Sub
        End Try

        ' The list is cleared before the server call, so a failed or empty lookup leaves it empty.
        mdsListe.Clear()

        strExec = "@URUN|@MIKTAR|@CINS"
        ReDim strDegerler(2)
        strDegerler(0) = mstrUrunKodu
        strDegerler(1) = mdblUrunMiktar
        ' The combo's position is sent, not its value, so the order of items in cmbRecete sets the
        ' recipe type.
        strDegerler(2) = cmbRecete.SelectedIndex

        dsTemp = WebServisIslem(0, "sp_EB_UrunReceteGetirCinseGore", strExec, strDegerler)
        If dsTemp Is Nothing Then
            Cursor.Current = Cursors.Default
            Exit Sub
        End If
        If dsTemp.Tables(0).Rows.Count = 0 Then
            Cursor.Current = Cursors.Default
            MsgBox(mstrUrunKodu + " kodlu ürüne ait " + cmbRecete.GetItemText(cmbRecete.SelectedItem) + " reçete bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            Exit Sub
        End If

        ' Merge matches tables by name, so renaming puts the rows into the STOKHAR table of
        ' mdsListe.
        dsTemp.Tables(0).TableName = "STOKHAR"
        mdsListe.Merge(dsTemp)

        TabControl1.SelectedIndex = 1

        ' Saving is enabled only when the merged list holds at least one row.
        If mdsListe.Tables(0).Rows.Count > 0 Then
            btnSakla.Enabled = True
        End If

        Cursor.Current = Cursors.Default

    End Sub
#End Region

#Region " Pnl Urun Focus "

    Private Sub pnlUrun_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlUrun.GotFocus

    End Sub

#End Region

    Private Delegate Sub MyDelegate(ByVal strSonuc As String)

End Class
End Namespace
