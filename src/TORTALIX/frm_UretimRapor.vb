' Shows a form where the user picks a cmbDepo entry and a date, then sends the report
' rpt_Uretim_1.rpt to the current printer. On load, it reads user parameters and fills cmbDepo
' through a web service call keyed on pstrParamKaynakDepo. It then sets the date picker to the
' server date. The report button requires a selection and builds a pipe-separated list of
' parameter names that pairs by position with a value array. Both are passed to RaporCrystal_2.
Namespace TORTALIX
Public Class frm_UretimRapor

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Me.WindowState = intWindowsState

    End Sub

    Private Sub frm_UretimRapor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F3 Then
            Me.Close()
        End If
    End Sub

    Private Sub frm_UretimRapor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Called before ComboDepoDoldur, which sends pstrParamKaynakDepo as its only
        ' stored-procedure value.
        KullaniciParametreAl()

        Call ComboDepoDoldur()
        Call Temizle()
    End Sub

    Private Sub ComboDepoDoldur()
        Dim MyDs As DataSet
        Dim DegerDizi() As Object
        Dim strSPKodu As String = "@DEPOLAR"

        ReDim DegerDizi(0)
        DegerDizi(0) = pstrParamKaynakDepo

        ' Clearing the source first leaves the combo empty if the call throws or returns Nothing.
        cmbDepo.DataSource = Nothing

        Try
            MyDs = WebServisIslem(0, "sp_EB_DepoSecNodan", strSPKodu, DegerDizi)

            If MyDs IsNot Nothing Then
                cmbDepo.DataSource = MyDs.Tables(0)
                cmbDepo.DisplayMember = "DEPO ADI"
                cmbDepo.ValueMember = "DEPO NO"
                ' Index -1 leaves nothing selected, so Button_Rapor refuses to run until the user
                ' chooses an entry.
                cmbDepo.SelectedIndex = -1
            End If

        Catch ex As Exception
            MsgBox("Hata! Blok:ComboDepoDoldur" & vbCrLf & "Mesaj:" & ex.Message)
        End Try

    End Sub

    Private Sub Temizle()
        ' Returning here leaves the date picker unchanged when the version check fails or
        ' pblnGuncelle is True.
        If VersiyonKontrol() = False Then Exit Sub
        If pblnGuncelle = True Then Exit Sub

        Dim dtTarih As Date
        dtTarih = ServerTarihi()
        ' A result equal to the default Date closes the form instead of filling the picker.
        If dtTarih = CDate(Nothing) Then
            Me.Close()
            Exit Sub
        Else
            ' Dropping the time part means a server time of 14:30 becomes midnight of the same
            ' day.
            dtTarih = dtTarih.Date
        End If

        dtpTarih.Value = dtTarih

        cmbDepo.SelectedIndex = -1
        cmbDepo.SelectedIndex = -1
    End Sub

    Private Sub btnRapor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRapor.Click
        Call Button_Rapor()
    End Sub

    Private Sub Button_Rapor()

        If cmbDepo.SelectedIndex = -1 Then
            MsgBox("Depo seçiniz!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "UYARI")
            cmbDepo.Focus()
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor
        KullaniciParametreAl()

        Try
            Dim strDegerGonder As String
            Dim strSPKodu() As Object

            strDegerGonder = ""
            ReDim strSPKodu(4)

            ' Names and values pair by position: KULLANICI with index 0 through @USERNO with index
            ' 4. Adding a parameter needs a new name, a new slot and a larger ReDim bound.
            strDegerGonder = strDegerGonder & "KULLANICI"
            strSPKodu(0) = pstrUserName

            strDegerGonder = strDegerGonder & "|FIRMAADI"
            strSPKodu(1) = pstrFirma

            strDegerGonder = strDegerGonder & "|@TARIH"
            strSPKodu(2) = dtpTarih.Value.Date

            strDegerGonder = strDegerGonder & "|@DEPO"
            strSPKodu(3) = cmbDepo.SelectedValue

            strDegerGonder = strDegerGonder & "|@USERNO"
            strSPKodu(4) = pintUserNo

            ' On a False result, only the cursor is restored and no confirmation is shown.
            If RaporCrystal_2("rpt_Uretim_1.rpt", strDegerGonder, pstrParamCurrentPrinter, 1, strSPKodu) = False Then
                Cursor.Current = Cursors.Default
                Exit Sub
            End If

            Cursor.Current = Cursors.Default
            frmStatusMessage.Hide()

            MsgBox("Yazıcıya gönderildi.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "BİLGİ")

        Catch ex As Exception
            Cursor.Current = Cursors.Default
            frmStatusMessage.Hide()
            MsgBox("Hata! Blok:Button_Yazdir " & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "HATA")
        End Try

    End Sub

    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Me.Close()
    End Sub

    Private Sub cmbDepo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbDepo.KeyDown
        If e.KeyCode = Keys.Enter Then
            dtpTarih.Focus()
        End If
    End Sub

    Private Sub dtpTarih_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtpTarih.KeyPress
        ' Chr(13) is Enter. Marking it handled stops the picker from processing it further, so
        ' Enter moves focus back and forth between the two controls.
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            cmbDepo.Focus()
        End If
    End Sub
End Class
End Namespace
