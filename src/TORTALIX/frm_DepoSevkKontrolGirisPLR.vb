' Takes a shipment document number, typed into the box or picked from a list dialog, and fetches
' that document's status through a web-service stored procedure. EvrakGetir does the main work.
' From the returned row it reads the shipment type, the flag and the creator, then opens either
' the control form or the shipment form, together with an edit permission it works out.
' TeslimAlinacak and DepoOnayParametreler handle the depot-approval part of that decision. Each
' route that opens another form closes this one, and routes without permission leave it open.
Imports TORTALIX.mod_Genel
Namespace TORTALIX
Public Class frm_DepoSevkKontrolGirisPLR

    Private Sub frm_DepoSevkKontrolGiris_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' F3 closes the form from anywhere on it, because the form receives key events before its
        ' controls.
        If e.KeyCode = Keys.F3 Then
            Me.Close()
        End If
    End Sub

    Private Sub frm_DepoSevkKontrolGiris_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtEvrakNo.Focus()
    End Sub

    Private Sub txtEvrakNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEvrakNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter is ignored unless the entry is exactly 13 or 16 characters long, and no
            ' message is shown for other lengths.
            If txtEvrakNo.TextLength = 13 Or txtEvrakNo.TextLength = 16 Then
                EvrakGetir(txtEvrakNo.Text)
            End If
        End If
    End Sub

    Private Sub EvrakGetir(ByVal strEvrakNo As String)

        ' Returns silently before the wait cursor is set, so a failed version check or an update
        ' in progress needs no cursor reset.
        If VersiyonKontrol() = False Then Exit Sub
        If pblnGuncelle Then Exit Sub
        Cursor.Current = Cursors.WaitCursor

        ' Clears the box for the next scan; the number stays in strEvrakNo for the rest of the
        ' method.
        txtEvrakNo.Text = ""

        Dim ds As DataSet

        Dim strParam As String = ""
        Dim ParamDegerler(0) As Object

        strParam &= "@EVRAKNO"
        ParamDegerler(0) = strEvrakNo

        ' Parameter names and ParamDegerler values are paired by position. A Nothing result only
        ' clears the box at the Else branch below.
        ds = WebServisIslem(0, "sp_EB_DepoNakliyeEvrakDurumSec", strParam, ParamDegerler)

        If Not ds Is Nothing Then
            If ds.Tables(0).Rows.Count > 0 Then

                Try

                    ' Called for every document that is found, before routing, even when no form
                    ' ends up opening.
                    EvrakHareketleri(1, 2, strEvrakNo, 0, "", "")


                    Dim SevkTipi As Byte = CType(ds.Tables(0).Rows(0).Item("SEVKTIPI"), Byte)
                    Dim Iade As Byte = CType(ds.Tables(0).Rows(0).Item("IADE"), Byte)
                    ' True only when the signed-in user is the one who created the document.
                    Dim blnOlusturan As Boolean = (pintUserNo = ds.Tables(0).Rows(0).Item("OLUSTURAN"))
                    Dim Flag As Integer = CType(ds.Tables(0).Rows(0).Item("FLAG"), Integer)
                    Dim blnStokAlinacak As Boolean = False

                    ' blnStokAlinacak is computed only for type 2 and stays False otherwise; it is
                    ' used only in the type 2 rules below.
                    If SevkTipi = 2 Then 'DepoOnay
                        blnStokAlinacak = TeslimAlinacak(CType(ds.Tables(0).Rows(0).Item("KAYNAK DEPO"), Integer), CType(ds.Tables(0).Rows(0).Item("HEDEF DEPO"), Integer))
                    End If

                    ' If the control permission is missing, the document falls through to the
                    ' normal routing below instead of being rejected.
                    If Flag = 0 And blnOlusturan = False Then
                        'Depo Sevk Kontrol sayfasına gönderilecek (Evrak flag'i 0 olmalı ve kendim oluşturmuş olmamalıyım)
                        If YetkiKontrol("Depolararası Sevk Fişi Kontrolü PLR") Then

                            ' An empty working-depot setting skips the depot check entirely.
                            If pstrParamCalistigiDepo <> "" Then
                                Dim HedefDepoNo As Integer = CType(ds.Tables(0).Rows(0).Item("HEDEF DEPO"), Integer)
                                Dim HedefDepoAdi As String = CType(ds.Tables(0).Rows(0).Item("HEDEF DEPO ADI"), String)

                                ' Wraps every depot number in pipes so the InStr below matches
                                ' whole numbers only: "3,7" becomes "|3||7|", which contains "|7|"
                                ' but not "|17|".
                                Dim CalistigiDepo As String = "|" & IIf(pstrParamCalistigiDepo.IndexOf(",") > -1, pstrParamCalistigiDepo.Replace(",", "||"), pstrParamCalistigiDepo) & "|"

                                If InStr(CalistigiDepo, "|" & HedefDepoNo.ToString & "|") = 0 Then
                                    Cursor.Current = Cursors.Default
                                    MsgBox("Evrağın hedef deposu sizin deponuzdan farklı! Lüften evrağı kontrol ediniz.", MsgBoxStyle.OkOnly, "UYARI")
                                    txtEvrakNo.Text = ""
                                    Exit Sub
                                End If
                            End If

                            Dim frm As New frm_DepoSevkKontrolPLR
                            frm.pstrEvrakNo = strEvrakNo
                            ' The series and sequence columns are passed separately, alongside the
                            ' full document number.
                            frm.pstrSeri = CType(ds.Tables(0).Rows(0).Item("EVRAKNO SERI"), String)
                            frm.pintNo = CType(ds.Tables(0).Rows(0).Item("EVRAKNO SIRA"), Integer)

                            frm.Show()
                            Cursor.Current = Cursors.Default
                            Me.Close()
                            Exit Sub
                        End If
                    End If

                    ' Types other than 0, 1 and 2 leave this False, so no form opens.
                    Dim blnYetkiVarmi As Boolean = False
                    Select Case SevkTipi
                        Case 0
                            blnYetkiVarmi = YetkiKontrol("Depolararası Sevk Fişi PLR")
                        Case 1
                            blnYetkiVarmi = YetkiKontrol("Teslim Almasız Sevk Fişi PLR")
                        Case 2
                            blnYetkiVarmi = YetkiKontrol("Depo Onay Formu PLR")
                    End Select
                    Dim blnDegistir As Boolean = False

                    ' The rules run in order, starting from False, and only the creator ever gets
                    ' True. Example: type 2, creator, target depot listed as auto-ship
                    ' (blnStokAlinacak False) gives True whatever the flag is. Type 2, creator,
                    ' blnStokAlinacak True and flag 2 matches no rule and stays False.
                    If SevkTipi = 0 And Flag = 1 Then blnDegistir = False
                    If SevkTipi = 0 And Flag = 0 And blnOlusturan = True Then blnDegistir = True
                    If SevkTipi = 0 And Flag = 0 And blnOlusturan = False Then blnDegistir = False
                    If SevkTipi = 1 And blnOlusturan = True Then blnDegistir = True
                    If SevkTipi = 1 And blnOlusturan = False Then blnDegistir = False
                    If SevkTipi = 2 And blnOlusturan = True And blnStokAlinacak = True And Flag = 1 Then blnDegistir = False
                    If SevkTipi = 2 And blnOlusturan = True And blnStokAlinacak = True And Flag = 0 Then blnDegistir = True
                    If SevkTipi = 2 And blnOlusturan = True And blnStokAlinacak = False Then blnDegistir = True
                    If SevkTipi = 2 And blnOlusturan = False Then blnDegistir = False

                    ' Without permission, the form stays open with no message, and the cursor is
                    ' reset at the end.
                    If blnYetkiVarmi Then

                        Dim frm As New frm_DepoSevkPLR
                        frm.pbytTip = SevkTipi
                        frm.pstrEvrakNo = strEvrakNo
                        frm.pblnDegistir = blnDegistir
                        frm.Show()
                        Cursor.Current = Cursors.Default
                        Me.Close()
                        Exit Sub
                    End If

                Catch ex As Exception
                    ' Catches failures in the column reads and casts above, such as a missing
                    ' column or a null value, and leaves this form open.
                    Cursor.Current = Cursors.Default
                    MsgBox("Hata! Blok:EvrakListeGetir" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
                End Try
            Else
                Cursor.Current = Cursors.Default
                MsgBox(strEvrakNo & " no'lu evrak bulunamadı.", MsgBoxStyle.Exclamation, "UYARI")
            End If
        Else
            txtEvrakNo.Text = ""
        End If

        Cursor.Current = Cursors.Default

    End Sub

    Private Function TeslimAlinacak(ByVal intKaynakDepo As Integer, ByVal intHedefDepo As Integer) As Boolean

        Dim ds As DataSet = DepoOnayParametreler(intKaynakDepo, True)
        ' Returns True when there are no approval parameters for the source depot, so receipt is
        ' then treated as required.
        If ds Is Nothing OrElse ds.Tables.Count = 0 OrElse ds.Tables(0).Rows.Count = 0 Then Return True

        Dim OtoSevkDepolariStr As String = ds.Tables(0).Rows(0).Item("OTOSEVKDEPOLARI").ToString
        ' Entries are compared as exact text, so with "4,9" a target of 9 gives False but " 9"
        ' with a space would not match. An empty setting splits to one empty entry, which the next
        ' branch catches.
        Dim arrOtoSevkDepolari() As String = OtoSevkDepolariStr.Split(",")

        If arrOtoSevkDepolari Is Nothing Then
            Return True
        ElseIf arrOtoSevkDepolari(0) = "" Then
            Return True
        Else
            For i As Integer = 0 To arrOtoSevkDepolari.GetUpperBound(0)
                If intHedefDepo.ToString = arrOtoSevkDepolari(i) Then
                    Return False
                End If
            Next i

            Return True
        End If


    End Function

    Public Function DepoOnayParametreler(ByVal intDepoNo As Integer, ByVal blnKaynakmi As Boolean) As DataSet
        Dim ds As DataSet

        Dim strParam As String = ""
        Dim ParamDegerler(2) As Object

        strParam = "@DEPONO|@KAYNAKMI|@DB"
        ParamDegerler(0) = intDepoNo
        ParamDegerler(1) = blnKaynakmi
        ParamDegerler(2) = pstrIniFirma

        ds = WebServisIslem(0, "sp_EB_DepoOnayParamSecDB", strParam, ParamDegerler)

        Return ds

    End Function

    ''' <summary>
    ''' Opens an empty type 0 shipment form and closes this one, but only with shipment-slip
    ''' permission.
    ''' </summary>
    Private Sub btnYeni_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnYeni.Click
        If YetkiKontrol("Depolararası Sevk Fişi PLR") Then
            Dim frm As New frm_DepoSevkPLR
            frm.pbytTip = 0
            frm.pstrEvrakNo = ""
            frm.Show()
            Me.Close()
        End If
    End Sub

    Private Sub btnCikis_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Me.Close()
        ' Brings the main form forward after this one closes.
        frm_Main1.Activate()
    End Sub

    ''' <summary>
    ''' Shows the document list as a modal dialog owned by this form. A lookup runs only when the
    ''' dialog returns OK with a non-empty number.
    ''' </summary>
    Private Sub Button_EvrakNo()

        Cursor.Current = Cursors.WaitCursor

        Me.txtEvrakNo.Focus()
        ' Using disposes the dialog after its chosen number has been read.
        Using frm As New frm_DepoSevkListe
            frm.Owner = Me

            If frm.ShowDialog = DialogResult.OK Then
                Dim strEvrakNo As String = frm.pstrEvrakNo
                If strEvrakNo <> "" Then
                    EvrakGetir(strEvrakNo)
                End If
            End If
        End Using

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub btnEvrakNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEvrakNo.Click
        Button_EvrakNo()
    End Sub

    ''' <summary>
    ''' Applies the shared window state after the designer controls are built.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Me.WindowState = intWindowsState
    End Sub
End Class
End Namespace
