' Lets the user pick a work order either by typing its number or by scanning a barcode, looks it
' up through the web service procedure sp_EB_UrunGirisSecOnayli, and opens frm_UretimOnayli
' prefilled from the first returned row. The lookup form then closes itself. The New button opens
' frm_UretimOnayli with an empty work order code instead. F3 or the exit button closes the form.
Imports System.Windows.Forms.ToolBarButton


Namespace TORTALIX
Public Class frm_UretimOnayliGiris
#Region "Form Olay İşlemleri"
    Sub New()
        MyBase.New()
        InitializeComponent()
        Me.WindowState = intWindowsState

    End Sub

    Private Sub frm_UretimGiris_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        If e.KeyCode = System.Windows.Forms.Keys.F3 Then
            Me.Close()
        End If

    End Sub

    Private Sub frm_UretimGiris_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.txtIsEmriNo.Text = ""
        Me.txtIsEmriNoBar.Text = ""
        ' Focus starts in the barcode box, so scanner input lands there first.
        Me.txtIsEmriNoBar.Focus()

    End Sub
#End Region

#Region "Denetimler Olay İşlemleri"
    Private Sub txtIsEmriNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIsEmriNo.KeyDown

        '********************* Belgeyi Getir *************************
        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            ' A typed number must be exactly 10 characters. Any other length clears both boxes and
            ' sends focus back to the barcode box.
            If Me.txtIsEmriNo.TextLength = 10 Then
                EvrakGetir(Me.txtIsEmriNo.Text)
            Else
                Me.txtIsEmriNo.Text = "" : Me.txtIsEmriNoBar.Text = "" : Me.txtIsEmriNoBar.Focus()
            End If
        End If

    End Sub

    Private Sub txtIsEmriNoBar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIsEmriNoBar.KeyDown
        '********************* Belgeyi Getir *************************
        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            If Me.txtIsEmriNoBar.TextLength = 13 Then
                ' A scanned code must be 13 characters, and only characters 2 to 11 form the work
                ' order number. For example, "AB1234567890C" yields "1234567890", dropping the two
                ' leading characters and the last one.
                EvrakGetir(Me.txtIsEmriNoBar.Text.Substring(2, 10))
            Else
                ' On a bad scan, focus moves to the manual box, the reverse of the typed-number
                ' case.
                Me.txtIsEmriNo.Text = "" : Me.txtIsEmriNoBar.Text = "" : Me.txtIsEmriNo.Focus()
            End If
        End If

    End Sub

    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        '****************  Önceki Sayfa Butonu *********************
        Me.Close()

    End Sub

    Private Sub btnYeni_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnYeni.Click

        Dim frm As frm_UretimOnayli
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        frm = New frm_UretimOnayli
        ' Passes an empty code, whereas EvrakGetir passes the looked-up number together with the
        ' row fields.
        frm.pstrIsEmriKodu = ""
        frm.Show()
        Me.Close()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
#End Region

#Region "Veri Doldurma Fonksiyonları"
    Private Sub EvrakGetir(ByVal strIsEmriNo As String)
        Dim frm As frm_UretimOnayli
        Dim ds As DataSet
        Dim params(0) As Object
        Dim strParamName As String = ""

        ' The lookup stops silently here, and the text boxes keep their contents.
        If VersiyonKontrol() = False Then Exit Sub
        If pblnGuncelle = True Then Exit Sub

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        strParamName += "@ISEMRI"
        params(0) = strIsEmriNo

        ' Parameter names and values are matched by position, so the single name goes with
        ' params(0).
        ds = WebServisIslem(0, "sp_EB_UrunGirisSecOnayli", strParamName, params)

        ' A Nothing result shows no message; it only resets the cursor and clears the boxes below.
        If Not ds Is Nothing Then
            If ds.Tables(0).Rows.Count > 0 Then
                Try
                    frm = New frm_UretimOnayli
                    frm.pstrIsEmriKodu = strIsEmriNo
                    ' Only the first row is read. A failed conversion, such as a null column,
                    ' jumps to Catch, so the new form is never shown and this form stays open.
                    With ds.Tables(0).Rows(0)
                        frm.pdtTarih = CDate(.Item("TARIH"))
                        frm.pintSevkDepo = CInt(.Item("SEVK DEPO"))
                        frm.pstrUrunBarkod = CStr(.Item("BARKOD"))
                        frm.pdblUrunMiktar = CDbl(.Item("MIKTAR"))
                        frm.pintEvrakNo = CInt(.Item("EVRAK NO"))
                        frm.pstrEvrakSeri = CStr(.Item("EVRAK SERI"))
                        frm.pstrUrunKodu = CStr(.Item("STOK KODU"))
                        frm.pstrUrunAdi = CStr(.Item("STOK ADI"))
                        frm.pstrUrunParti = CStr(.Item("PARTI KODU"))
                        frm.pintUrunLot = CInt(.Item("LOT NO"))
                    End With
                    frm.Show()
                    Me.Close()
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    ' Leaving here skips the box clearing below, because this form is already
                    ' closed.
                    Exit Sub
                Catch exp As Exception
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    MsgBox("Hata! Blok:EvrakGetir" & Chr(13) & Chr(10) & _
                           "Mesaj: " & exp.Message, MsgBoxStyle.Exclamation, "UYARI")
                End Try
            Else
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                MsgBox(strIsEmriNo & " no'lu iş emri bulunamadı.", MsgBoxStyle.Exclamation, "UYARI")
            End If
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        ' Reached after not-found, error or Nothing results, so the user can enter or scan again.
        Me.txtIsEmriNo.Text = "" : Me.txtIsEmriNoBar.Text = ""
    End Sub
#End Region

End Class
End Namespace
