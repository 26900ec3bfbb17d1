Namespace FENBEDOR
Public Class frm_Main1
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Both bitmaps are copied once in Load and then used as shared instances: RootEkle gives every
    ''' group icon imgMinus, and PlusMinusClicked tells whether a group is expanded by reference
    ''' identity (Is imgMinus), not by comparing pixels.
    ''' </summary>
    Private imgMinus As Bitmap
    Private imgPlus As Bitmap

#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' Pressing F3 runs the same logout and re-login path as the exit button.
    ''' </summary>
    Private Sub frm_Main1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F3 Then
            Button_Cikis()
        End If
    End Sub
    Private Sub frm_Main1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' If device information cannot be read, the form closes before the login dialog or the
        ' menu is built.
        If CihazBilgileriAl() = False Then
            MsgBox("Cihaz bilgileri alınamadı!", 48, "UYARI")
            Me.Close()
            Exit Sub
        End If

        AssemblyOku()

        Try
            ' The icons come from imageList2 positions 2 and 3, so reordering that list changes
            ' which picture means expanded and which means collapsed.
            imgMinus = New Bitmap(imageList2.Images(2))
            imgPlus = New Bitmap(imageList2.Images(3))
        Catch ex As Exception

        End Try

        Dim Giris As New frm_Giris
        ' The menu is built only after a successful login. If the dialog is cancelled, pnlMenu
        ' stays empty and the user label keeps its designer text.
        If Giris.ShowDialog() = DialogResult.OK Then
            lblKullanici.Text = String.Format("Kullanıcı : {0}", pstrUserName)

            MenuListe()
        End If
        Giris.Dispose()

        Dim strFirma As String = pstrFirma
        ' The company name is cut to 5 characters, e.g. "ABCDEFGH" becomes "ABCDE". The format
        ' string always adds "..", even to shorter names.
        If strFirma.Length > 5 Then
            strFirma = strFirma.Substring(0, 5)
        End If

        lblFirma.Text = String.Format("Firma : {0}.. Yıl : {1}", strFirma, pstrYil)
    End Sub
    ''' <summary>
    ''' This is the click handler for every menu item button made by ChildEkle. It opens a form
    ''' chosen by the button's Name, which holds the ACIKLAMA value from the menu query.
    ''' </summary>
    Private Sub ButtonClicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim lnkButton As Button = CType(sender, Button)

        Cursor.Current = Cursors.WaitCursor

        With lnkButton
            ' Each case opens a new modeless instance, so clicking twice opens two windows. A name
            ' with no matching case does nothing.
            Select Case .Name
                Case "DepoSevk"
                    Dim frm As New frm_DepoSevk
                    ' Only the DepoSevk form gets its fields set before Show, here type 0 and an
                    ' empty document number.
                    frm.pintTur = 0
                    frm.pstrEvrakNo = ""
                    frm.Show()
                Case "DepoSevkKontrolGiris"
                    Dim frm As New frm_DepoSevkKontrolGiris
                    frm.Show()
                Case "AlinanSiparis"
                    Dim frm As New frm_AlinanSiparis
                    frm.Show()
                Case "VerilenSiparis"
                    Dim frm As New frm_VerilenSiparis
                    frm.Show()
                Case "Uretim"
                    Dim frm As New frm_UretimGiris
                    frm.Show()
                Case "UretimOnayli"
                    Dim frm As New frm_UretimOnayliGiris
                    frm.Show()
                Case "UretimPlanli"
                    Dim frm As New frm_UretimPlanli
                    frm.Show()
                Case "ReceteliUretimOnayli"
                    Dim frm As New frm_ReceteliUretimOnayliGiris
                    frm.Show()
                Case "ReceteliUretimOnayli_1"
                    Dim frm As New frm_ReceteliUretimOnayliGiris_1
                    frm.Show()
                Case "UretimListe"
                    Dim frm As New frm_UretimListe
                    frm.Show()
                Case "Sayim"
                    Dim frm As New frm_DepoSayim
                    frm.Show()
                Case "SayimTextDosyaya"
                    Dim frm As New frm_Sayim
                    frm.Show()
                Case "Talep"
                    Dim frm As New frm_TalepFisiGiris
                    frm.Show()
                Case "UretimRapor"
                    Dim frm As New frm_UretimRapor
                    frm.Show()
                Case "ReceteliUretim"
                    Dim frm As New frm_ReceteliUretimGiris
                    frm.Show()
                Case "BarkodKontrol"
                    Dim frm As New frm_BarkodKontrol
                    frm.Show()
                Case "SiparisKabul"
                    Dim frm As New frm_SiparisKabul
                    frm.Show()
                Case "MalKabul"
                    Dim frm As New frm_MalKabul
                    frm.Show()
                Case "MiktarKontrol"
                    Dim frm As New frm_MiktarKontrol
                    frm.Show()
                Case "SiparisHazirla"
                    Dim frm2 As New frm_SiparisIrsaliyeHazirla2
                    frm2.Show()
                Case "DepoSevkOnay"
                    Dim frm As New frm_KarantinaOnay
                    frm.Show()
                Case "AracDurum"
                    Dim frm As New frm_AracDurum
                    frm.Show()
                Case "UrunBozma"
                    Dim frm As New frm_UrunBozmaGiris
                    frm.Show()
                Case "TeslimAlmasizSevkFisi"
                    Dim frm As New frm_DepoSevkFisi
                    frm.Show()
            End Select
        End With

        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' This handler is shared by a group's icon and header button. Both are children of pnlRoot, so
    ''' Parent is pnlRoot and Parent.Parent is the group's pnlAnaMenu.
    ''' </summary>
    Private Sub PlusMinusClicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim ctrlSender As Control = sender
        ' Index 0 is the PictureBox because RootEkle adds it to pnlRoot before the button.
        Dim picImage As PictureBox = ctrlSender.Parent.Controls(0)
        With ctrlSender

            If picImage.Image Is imgMinus Then
                ' In pnlAnaMenu, index 1 is the child panel that RootEkle adds after pnlRoot.
                .Parent.Parent.Controls(1).Visible = False
                .Parent.Parent.Height = 21
                picImage.Image = imgPlus
            Else
                .Parent.Parent.Controls(1).Visible = True
                ' The expanded height is one 21-pixel header plus 21 per item, e.g. 3 items give
                ' 84. This matches the height MenuListe sets.
                .Parent.Parent.Height = 21 * .Parent.Parent.Controls(1).Controls.Count + 21
                picImage.Image = imgMinus
            End If
        End With
    End Sub
    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Button_Cikis()
    End Sub

    ''' <summary>
    ''' The logout is recorded through KullaniciHareketGuncelle(1) before the login dialog opens. If
    ''' the new login is cancelled, the old menu and user label stay on screen.
    ''' </summary>
    Private Sub Button_Cikis()
        Cursor.Current = Cursors.WaitCursor

        Call KullaniciHareketGuncelle(1)

        Dim fGiris As New frm_Giris
        If fGiris.ShowDialog() = DialogResult.OK Then
            lblKullanici.Text = String.Format("Kullanıcı : {0}", pstrUserName)

            MenuListe()
        End If
        fGiris.Dispose()

        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' RootEkle builds a collapsible group header inside pnlParent and returns an empty Fill-docked
    ''' panel that will hold the group's items.
    ''' </summary>
    Private Function RootEkle(ByVal pnlParent As Panel, ByVal strlnkName As String, ByVal strlnkText As String) As Panel
        Dim pnlRoot As New Panel
        With pnlRoot
            .Dock = DockStyle.Top
            .BackColor = Color.White
            ' A 19-pixel icon plus a 219-pixel button docked right fill the 240-pixel row except
            ' for a 2-pixel gap.
            .Size = New Size(240, 21)
        End With

        Dim picImage As New PictureBox
        With picImage
            .Name = "pic" & strlnkName
            .Image = imgMinus
            .Location = New Point(0, 0)
            .Size = New Size(19, 21)
            .SizeMode = PictureBoxSizeMode.StretchImage
            .BackColor = Color.White
            AddHandler .Click, AddressOf PlusMinusClicked
        End With
        pnlRoot.Controls.Add(picImage)

        Dim lnk As New Button

        With lnk
            .Dock = DockStyle.Right
            .Width = 219
            .Font = New Font("Tahoma", 9, FontStyle.Bold)
            .Name = "lnk" & strlnkName
            .Text = strlnkText
            .BackColor = SystemColors.ActiveCaption
            .ForeColor = SystemColors.ActiveCaptionText
            .SendToBack()
            AddHandler .Click, AddressOf PlusMinusClicked
        End With
        pnlRoot.Controls.Add(lnk)

        pnlParent.Controls.Add(pnlRoot)

        ' This panel is added after pnlRoot, so it sits at index 1 in pnlParent, which
        ' PlusMinusClicked relies on.
        Dim pnlChild As New Panel
        pnlChild.Dock = DockStyle.Fill
        pnlChild.BackColor = Color.White
        pnlParent.Controls.Add(pnlChild)

        Return pnlChild
    End Function
    ''' <summary>
    ''' ChildEkle adds one 21-pixel item row to a group's child panel and wires it to ButtonClicked.
    ''' </summary>
    Private Sub ChildEkle(ByVal pnlParent As Panel, ByVal strlnkName As String, ByVal strLnkText As String)
        'Panel
        Dim pnlChild As New Panel
        pnlChild.Dock = DockStyle.Bottom
        pnlChild.BackColor = Color.White
        pnlChild.Size = New Size(240, 21)

        Dim lnk As New Button

        With lnk
            .Dock = DockStyle.Right
            .Width = 219
            .BackColor = SystemColors.Window
            .ForeColor = SystemColors.ActiveCaption
            ' Each button gets its own Font object, which KontrolBirak later disposes.
            .Font = New Font("Tahoma", 9, FontStyle.Bold)
            .Text = strLnkText
            ' The button Name is the key that ButtonClicked's Select Case matches.
            .Name = strlnkName
            AddHandler .Click, AddressOf ButtonClicked
        End With

        pnlChild.Controls.Add(lnk)

        pnlParent.Controls.Add(pnlChild)
    End Sub

    ''' <summary>
    ''' KontrolBirak disposes a control tree depth-first. Disposing a child takes it out of its
    ''' parent's collection, so always taking index 0 empties the collection and ends the loop.
    ''' </summary>
    Private Sub KontrolBirak(ByVal ctl As Control)
        While ctl.Controls.Count > 0
            KontrolBirak(ctl.Controls(0))
        End While
        ' The font is read before Dispose. Only buttons have it disposed, because each button has
        ' its own Font, while other controls may share a parent's font.
        Dim fnt As Font = ctl.Font
        Dim blnButton As Boolean = TypeOf ctl Is Button
        ctl.Dispose()
        If blnButton Then fnt.Dispose()
    End Sub

    ''' <summary>
    ''' MenuListe rebuilds the whole menu from the stored procedure's rows for the current user.
    ''' Each row with MENUSIRA 0 starts a group, and each later row becomes an item in that group.
    ''' </summary>
    Private Sub MenuListe()
        frmStatusMessage.Show("Menüler oluşturuluyor...")

        While pnlMenu.Controls.Count > 0
            KontrolBirak(pnlMenu.Controls(0))
        End While
        pnlMenu.Controls.Clear()

        Dim Sonuc As Boolean = True

        ' Both branches set Sonuc to False, so the body runs only once.
        Do While Sonuc
            Dim ds As DataSet
            Dim Result As Integer
            ' The names in ParamDeger, joined by "|", line up by position with ParamValue: @TIP=0,
            ' @RECNO=0, @USERNO=current user.
            Dim ParamValue(2) As Object

            Dim ParamDeger As String = ""

            ParamDeger = ParamDeger + "@TIP"
            ParamValue(0) = 0

            ParamDeger = ParamDeger + "|@RECNO"
            ParamValue(1) = 0

            ParamDeger = ParamDeger + "|@USERNO"
            ParamValue(2) = pintUserNo

            Result = 0
            ds = WebServisIslem(0, "sp_EB_KullaniciTerminalMenuSec", ParamDeger, ParamValue)

            If Not ds Is Nothing Then
                Dim toplammenuyukseklik As Integer = 0
                Dim intCount As Integer

                ' These start as placeholders that are never added to pnlMenu. Item rows that come
                ' before any header go into them and are not shown.
                Dim pnlTemp As New Panel
                Dim pnlAnaMenu As New Panel

                For intCount = 0 To ds.Tables(0).Rows.Count - 1
                    Dim menuAdi As String = ds.Tables(0).Rows(intCount)("ACIKLAMA")
                    Dim menuText As String = ds.Tables(0).Rows(intCount)("MENUADI")
                    If ds.Tables(0).Rows(intCount)("MENUSIRA") = 0 Then
                        ' When a new header arrives and the previous group got no items, that
                        ' group is disposed, so headers with no items never stay on screen. On the
                        ' first header this disposes the placeholder.
                        If pnlTemp.Controls.Count = 0 Then
                            KontrolBirak(pnlAnaMenu)
                        End If

                        pnlAnaMenu = New Panel
                        With pnlAnaMenu
                            .Dock = DockStyle.Top
                            .BackColor = Color.White
                            .Size = New Size(240, 42)
                        End With

                        pnlMenu.Controls.Add(pnlAnaMenu)

                        pnlTemp = RootEkle(pnlAnaMenu, menuAdi, menuText)
                        ' The counter resets for each group, so a group with 3 items ends at
                        ' 3*21+21 = 84 pixels.
                        toplammenuyukseklik = 0
                    Else
                        toplammenuyukseklik = toplammenuyukseklik + 21
                        ChildEkle(pnlTemp, menuAdi, menuText)
                    End If

                    ' The height is updated after every row, so the last value set is the group's
                    ' final height.
                    pnlAnaMenu.Size = New Size(240, toplammenuyukseklik + 21)
                Next

                ' A trailing group with no items is removed the same way as one inside the loop.
                If pnlTemp.Controls.Count = 0 Then
                    KontrolBirak(pnlAnaMenu)
                End If

                Sonuc = False
            Else
                Sonuc = False

                ' If the service returns no data, the user must log in again. On success the menu
                ' is rebuilt recursively, and the nested call hides the status message itself.
                Dim giris As New frm_Giris
                If giris.ShowDialog() = DialogResult.OK Then
                    giris.Dispose()
                    MenuListe()

                    lblKullanici.Text = String.Format("Kullanıcı : {0}", pstrUserName)
                    Exit Sub
                Else
                    giris.Dispose()
                    frmStatusMessage.Hide()
                    Exit Sub
                End If
            End If
        Loop

        frmStatusMessage.Hide()
    End Sub

#End Region

End Class
End Namespace
