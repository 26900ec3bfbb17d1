Imports TORTALIX.mod_Genel
Namespace TORTALIX
Public Class frm_Giris

    ''' <summary>
    ''' Set to True only after the user row, the activity update and both parameter loads have all
    ''' succeeded; the Closing handler reads it to pick the dialog result.
    ''' </summary>
    Private blnTamam As Boolean = False
    Public Sub New()
        ' The window state is taken from the shared intWindowsState value rather than from the
        ' designer, so each instance of the form opens in that state.
        Me.InitializeComponent()
        Me.WindowState = intWindowsState
    End Sub
    Private Sub frm_Giris_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' The result is OK only when login finished and a user number was stored. If either is
        ' missing, closing by any route reports Cancel to whoever showed the dialog.
        If Not blnTamam Or pintUserNo = 0 Then
            Me.DialogResult = DialogResult.Cancel
        Else
            Me.DialogResult = DialogResult.OK
        End If
    End Sub
    Private Sub txtKullanici_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtKullanici.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Button_Tamam returns at once while the password box is blank. So on a fresh
                ' form, Enter here only moves focus to the password. If both boxes are filled, a
                ' full login attempt runs first.
                Call Me.Button_Tamam()
                Me.txtSifre.Focus()
            Case Keys.Escape
                ' Escape switches the input panel on or off without changing focus.
                Me.inputPanel1.Enabled = Not Me.inputPanel1.Enabled
        End Select
    End Sub
    Private Sub txtSifre_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSifre.GotFocus
        ' The input panel is forced on while the password box has focus and forced off again in
        ' LostFocus.
        Me.inputPanel1.Enabled = True
    End Sub
    Private Sub txtSifre_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSifre.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Call Me.Button_Tamam()
                ' After a login attempt from the password box, focus goes back to the user box. On
                ' success the form has already been closed by then.
                Me.txtKullanici.Focus()
            Case Keys.Escape
                Me.inputPanel1.Enabled = Not Me.inputPanel1.Enabled
        End Select
    End Sub
    Private Sub txtSifre_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSifre.LostFocus
        Me.inputPanel1.Enabled = False
    End Sub
    Private Sub txtKullanici_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtKullanici.TextChanged, txtSifre.TextChanged
        ' One handler serves both text boxes. The OK button is usable only while both trimmed
        ' texts are non-empty, so text made only of spaces keeps it disabled.
        If Me.txtKullanici.Text.Trim.Length > 0 And Me.txtSifre.Text.Trim.Length > 0 Then
            Me.btnTamam.Enabled = True
        Else
            Me.btnTamam.Enabled = False
        End If
    End Sub
    Private Sub btnTamam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTamam.Click
        Call Me.Button_Tamam()
    End Sub
    Private Sub Button_Tamam()
        ' These early exits repeat the button-enable rule, because the Enter key paths reach here
        ' without going through the button.
        If Me.txtKullanici.Text.Trim.Length = 0 Then Exit Sub
        If Me.txtSifre.Text.Trim.Length = 0 Then Exit Sub
        If Not VersiyonKontrol() Then Exit Sub
        If pblnGuncelle Then Exit Sub

        ' Session values from any earlier login are cleared. A failed attempt leaves pintUserNo at
        ' 0, which makes the Closing handler return Cancel.
        pstrParamCikisDepo = ""
        pstrParamCurrentPrinter = ""
        pstrParamHedefDepo = ""
        pstrParamKaynakDepo = ""
        pstrParamSevkDepo = ""
        pstrUserName = ""
        pintUserNo = 0

        ' Versiyon Kontrolünü yap
        pintEWS = 1
        ' The settings string is read with pintEWS at 1. On an exception, if pstrURL2 is set,
        ' pintEWS is flipped and WebServiceTanimla runs again for one retry. If there is no second
        ' URL or the retry also fails, the application exits.
        WebServiceTanimla()
        Dim strVersiyon As String = ""
        Try
            strVersiyon = FenbedorWebService.IniFileOku()
        Catch ex As Exception
            If Not pstrURL2 = "" Then
                Select Case pintEWS
                    Case 1
                        pintEWS = 2
                    Case 2
                        pintEWS = 1
                End Select
                WebServiceTanimla()
                Try
                    strVersiyon = FenbedorWebService.IniFileOku()
                Catch ex2 As Exception
                    Windows.Forms.Cursor.Current = Cursors.Default
                    MsgBox("Sunucuya ulaşılamadı.", MsgBoxStyle.Exclamation, "VERSİYON KONTROL")
                    Application.Exit()
                    Exit Sub
                End Try
            Else
                Windows.Forms.Cursor.Current = Cursors.Default
                MsgBox("Sunucuya ulaşılamadı.", MsgBoxStyle.Exclamation, "VERSİYON KONTROL")
                Application.Exit()
                Exit Sub
            End If
        End Try


        ' The string is pipe-separated and needs at least three fields. For "X|7|Y", pstrDb
        ' becomes "X", pintFirmaNo becomes 7 and pstrYil becomes "Y".
        pstrDb = strVersiyon.Split("|").GetValue(0)
        pintFirmaNo = strVersiyon.Split("|").GetValue(1)
        pstrYil = strVersiyon.Split("|").GetValue(2)

        ' pintEWS is put back to 1 and WebServiceTanimla rerun, so the following service calls
        ' start from the first setting even if the retry path was used.
        pintEWS = 1
        WebServiceTanimla()
        Me.btnTamam.Enabled = False
        ' The typed password goes through Sifrele before anything is sent. Only this result is
        ' compared with the stored SIFRE value further down.
        Dim strSifre As String = Sifrele(Me.txtSifre.Text)
        frmStatusMessage.Show("Bağlanıyor...")

        ' Database_Kontrol must succeed before the firm lookup, because it stores the database ID
        ' in txtKullanici.Tag, and that ID is passed as @FIRMANO below.
        If Database_Kontrol() Then
            ' Firma ve Veritabanı değişkenini doldur
            Dim objDs As DataSet
            Dim strParam As String
            Dim objValues() As Object
            Dim dsEB_k As DataSet
            Dim strParamEB_k As String
            Dim objValuesEB_k() As Object

            strParam = ""
            ReDim objValues(0)
            ' Stored-procedure parameters are passed as a name string plus a value array in the
            ' same order. Several names are joined with "|", for example "@USERNO|@FIRMANO" with
            ' two values.
            strParam &= "@KOD"
            objValues(0) = pintFirmaNo
            ' The firm is looked up by the number taken from the settings string. Its "FIRMA ADI"
            ' column becomes pstrFirma.
            objDs = WebServisIslem(0, "sp_EB_FirmaSec", strParam, objValues)

            If Not objDs Is Nothing Then
                If objDs.Tables(0).Rows.Count > 0 Then
                    ' Firma değişkenini doldur
                    pstrFirma = objDs.Tables(0).Rows(0).Item("FIRMA ADI")


                    ' Kullanıcıyı kontrol et
                    strParamEB_k = ""
                    ReDim objValuesEB_k(1)
                    strParamEB_k &= "@USERNO"
                    objValuesEB_k(0) = Me.txtKullanici.Text
                    strParamEB_k &= "|@FIRMANO"
                    objValuesEB_k(1) = Me.txtKullanici.Tag

                    frmStatusMessage.Hide()
                    dsEB_k = WebServisIslem(0, "sp_EB_DBYetkiSec", strParamEB_k, objValuesEB_k)
                    If Not dsEB_k Is Nothing Then
                        If dsEB_k.Tables(0).Rows.Count > 0 Then
                            ' Access is granted only when the first returned row has ERISIM True.
                            ' A missing row or a False value both show the no-access message and
                            ' open the settings form.
                            If dsEB_k.Tables(0).Rows(0).Item("ERISIM") = True Then

                                strParamEB_k = ""
                                ReDim objValuesEB_k(1)
                                strParamEB_k &= "@NO"
                                objValuesEB_k(0) = 0
                                strParamEB_k &= "|@ADI"
                                objValuesEB_k(1) = Me.txtKullanici.Text
                                ' The user is fetched by name, with @NO sent as 0. Only the first
                                ' returned row is used for the password check and the session
                                ' values.
                                dsEB_k = WebServisIslem(0, "sp_EB_KullaniciSec", strParamEB_k, objValuesEB_k)
                                If Not dsEB_k Is Nothing Then
                                    If dsEB_k.Tables(0).Rows.Count > 0 Then
                                        ' Şifre
                                        If strSifre <> dsEB_k.Tables(0).Rows(0).Item("SIFRE") Then
                                            frmStatusMessage.Hide()
                                            MsgBox("Hatalı şifre!", MsgBoxStyle.Exclamation, "UYARI")
                                            Me.txtSifre.Text = ""
                                            Me.txtSifre.Focus()
                                            Me.btnTamam.Enabled = True
                                        Else
                                            ' GENEL PARAMETRELER
                                            pintUserNo = dsEB_k.Tables(0).Rows(0).Item("NO")
                                            pstrUserName = dsEB_k.Tables(0).Rows(0).Item("UZUNADI")
                                            ' These three calls run in order and each must return
                                            ' True. A failure at any step shows its own message
                                            ' and re-enables the button, leaving blnTamam False.
                                            If KullaniciHareketGuncelle(0) Then
                                                If KullaniciParametreAl() Then
                                                    If GenelParametreler() Then
                                                        blnTamam = True
                                                        Dim strFirmakısa As String = pstrFirma
                                                        ' The firm name is cut to five characters for the
                                                        ' main form label. For example "ABCDEFG" becomes
                                                        ' "ABCDE", giving "Firma : ABCDE.. Yıl : " followed
                                                        ' by pstrYil.
                                                        If strFirmakısa.Length > 5 Then
                                                            strFirmakısa = strFirmakısa.Substring(0, 5)
                                                        End If
                                                        frm_Main1.lblFirma.Text = String.Format("Firma : {0}.. Yıl : {1}", strFirmakısa, pstrYil)
                                                        ' Closing here fires frm_Giris_Closing with blnTamam
                                                        ' True and a non-zero pintUserNo, so the dialog
                                                        ' returns OK.
                                                        Me.Close()
                                                        Exit Sub
                                                    Else
                                                        MsgBox("Genel parametreler okunamadı!", MsgBoxStyle.Exclamation, "UYARI")
                                                        Me.btnTamam.Enabled = True
                                                    End If
                                                Else
                                                    MsgBox("Kullanıcı parametreleri okunamadı!", MsgBoxStyle.Exclamation, "UYARI")
                                                    Me.btnTamam.Enabled = True
                                                End If
                                            Else
                                                MsgBox("Kullanıcı giriş bilgileri kaydedilemedi!", MsgBoxStyle.Exclamation, "UYARI")
                                                Me.btnTamam.Enabled = True
                                            End If
                                        End If
                                    Else
                                        frmStatusMessage.Hide()
                                        MsgBox("Kullanıcı bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
                                        ' An unknown user clears both boxes. The button stays
                                        ' disabled until the TextChanged handler enables it again.
                                        Me.txtKullanici.Text = ""
                                        Me.txtSifre.Text = ""
                                        Me.txtKullanici.Focus()
                                    End If
                                Else
                                    Me.btnTamam.Enabled = True
                                End If
                            Else
                                frmStatusMessage.Hide()
                                MsgBox("Veritabanına erişim hakkınız yok!", MsgBoxStyle.Exclamation, "UYARI")
                                ' On denied access the settings form is opened, and the login form
                                ' stays open behind it.
                                Call Button_Ayarlar()
                                Exit Sub
                            End If
                        Else
                            frmStatusMessage.Hide()
                            MsgBox("Veritabanına erişim hakkınız yok!", MsgBoxStyle.Exclamation, "UYARI")
                            Call Button_Ayarlar()
                            Exit Sub
                        End If
                    Else
                        Me.btnTamam.Enabled = True
                    End If

                Else
                    frmStatusMessage.Hide()
                    MsgBox("Firma bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
                    Me.btnTamam.Enabled = True
                End If
            Else
                Me.btnTamam.Enabled = True
            End If
        Else
            Me.btnTamam.Enabled = True
        End If
        ' Reached on every failure path that does not exit early, so the status message never
        ' stays on screen after a failed attempt.
        frmStatusMessage.Hide()
    End Sub
    Private Function Database_Kontrol() As Boolean
        Dim blnSonuc As Boolean
        Dim objDs As DataSet
        Dim strParam As String
        Dim objValues() As Object

        strParam = ""
        ReDim objValues(0)
        strParam &= "@DB"
        objValues(0) = pstrDb
        ' The database name is checked in two steps. First sp_EB_DatabaseSec must find pstrDb,
        ' then sp_EB_VeritabaniSec looks up the same name without its fixed prefix. For example
        ' "MikroDB_V15_ABC" is looked up as "ABC".
        objDs = WebServisIslem(0, "sp_EB_DatabaseSec", strParam, objValues)

        If Not objDs Is Nothing Then
            If objDs.Tables(0).Rows.Count = 0 Then
                frmStatusMessage.Hide()
                MsgBox("(" & pstrDb & ") veritabanı bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
                blnSonuc = False
            Else

                strParam = "@KOD"
                objValues(0) = pstrDb.Replace("MikroDB_V15_", "")
                objDs = WebServisIslem(0, "sp_EB_VeritabaniSec", strParam, objValues)

                If Not objDs Is Nothing Then
                    If objDs.Tables(0).Rows.Count > 0 Then
                        ' Veritabanı ID değişkenini doldur
                        Me.txtKullanici.Tag = objDs.Tables(0).Rows(0).Item("ID")
                        blnSonuc = True
                    Else
                        Me.txtKullanici.Tag = 0
                        frmStatusMessage.Hide()
                        MsgBox("(" & pstrDb & ") veritabanı bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
                        blnSonuc = False
                    End If
                Else
                    ' A Nothing result from the service shows no message here and is simply
                    ' treated as failure.
                    blnSonuc = False
                End If
            End If
        Else
            blnSonuc = False
        End If
        ' Any failure clears both boxes and focuses the user box. As a result, the OK button is
        ' disabled again through TextChanged.
        If Not blnSonuc Then
            Me.txtKullanici.Text = ""
            Me.txtSifre.Text = ""
            Me.txtKullanici.Focus()
        End If
        Return blnSonuc
    End Function
    Private Sub btnVazgec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVazgec.Click
        Call Me.Button_Vazgec()
    End Sub
    Private Sub Button_Vazgec()
        Me.txtKullanici.Focus()
        Dim frmUygulamaSifre As New frm_Password
        ' The password form is shown without waiting, and this form stays open. Button_Vazgec is
        ' also reached with F3.
        frmUygulamaSifre.Show()
        Exit Sub
    End Sub
    Private Sub frm_Giris_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F3 Then
            Call Button_Vazgec()
        End If
    End Sub
    Private Sub frm_Giris_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Version
        Me.lblVersion.Text = String.Format("Versiyon : {0}", pAsName.Version.ToString)
        ' CihazBilgileriAl runs before the device lookup below, which sends pstrMAC as @MAC.
        CihazBilgileriAl()

        ' Load repeats the same reset, settings read and endpoint retry as Button_Tamam. Because
        ' of this, pstrDb, pintFirmaNo and pstrYil are set before the user presses OK.
        pstrParamCikisDepo = ""
        pstrParamCurrentPrinter = ""
        pstrParamHedefDepo = ""
        pstrParamKaynakDepo = ""
        pstrParamSevkDepo = ""
        pstrUserName = ""
        pintUserNo = 0

        ' Versiyon Kontrolünü yap
        pintEWS = 1
        WebServiceTanimla()
        Dim strVersiyon As String = ""
        Try
            strVersiyon = FenbedorWebService.IniFileOku()
        Catch ex As Exception
            If Not pstrURL2 = "" Then
                Select Case pintEWS
                    Case 1
                        pintEWS = 2
                    Case 2
                        pintEWS = 1
                End Select
                WebServiceTanimla()
                Try
                    strVersiyon = FenbedorWebService.IniFileOku()
                Catch ex2 As Exception
                    Windows.Forms.Cursor.Current = Cursors.Default
                    MsgBox("Sunucuya ulaşılamadı.", MsgBoxStyle.Exclamation, "VERSİYON KONTROL")
                    Application.Exit()
                    Exit Sub
                End Try
            Else
                Windows.Forms.Cursor.Current = Cursors.Default
                MsgBox("Sunucuya ulaşılamadı.", MsgBoxStyle.Exclamation, "VERSİYON KONTROL")
                Application.Exit()
                Exit Sub
            End If
        End Try


        pstrDb = strVersiyon.Split("|").GetValue(0)
        pintFirmaNo = strVersiyon.Split("|").GetValue(1)
        pstrYil = strVersiyon.Split("|").GetValue(2)

        pintEWS = 1
        WebServiceTanimla()

        Dim objDs As DataSet
        Dim objValues() As Object

        ReDim objValues(0)
        objValues(0) = pstrMAC

        ' The assignment label is filled only when a row is found for this device. Otherwise it
        ' keeps its designer text and pstrZimmet is left unchanged.
        objDs = WebServisIslem(0, "sp_EB_CihazZimmetSec", "@MAC", objValues)
        If Not objDs Is Nothing Then
            If objDs.Tables(0).Rows.Count > 0 Then
                pstrZimmet = objDs.Tables(0).Rows(0).Item("ZIMMETKISI")
                Me.lblZimmet.Text = String.Format("Zimmet : {0}", pstrZimmet)
            End If
        End If

        ' Sets the cursor back to the default once loading ends.
        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub
    Private Sub frm_Giris_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LostFocus
    End Sub
    Private Sub btnAyarlar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAyarlar.Click
        Call Me.Button_Ayarlar()
    End Sub
    Private Sub Button_Ayarlar()
        Dim frmParametre As New frm_Parametre
        ' The settings form is shown without waiting, so this method returns at once. Callers in
        ' Button_Tamam then exit with the login form still open.
        frmParametre.Show()
    End Sub
End Class
End Namespace
