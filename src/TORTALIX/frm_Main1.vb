' Main menu form: loading it sets the window title, loads the plus/minus images, runs the update
' form when the updater program is missing, asks for sign-in and then builds the user's menu from
' a web service call. MenuListe turns the returned rows into collapsible groups through RootEkle
' and ChildEkle, and each child button's Name carries the row's ACIKLAMA value, which
' ButtonClicked matches to pick the form to open. PlusMinusClicked collapses or expands a group by
' finding its panels through fixed child indexes, so it depends on the order in which RootEkle
' adds controls. Every row, picture and height is a multiple of btnCikis.Height. F3 and the exit
' button sign the user out and back in, which rebuilds the menu for the new user.
Namespace TORTALIX
Public Class frm_Main1

#Region "Tanımlamalar"
    ''' <summary>
    ''' Group pictures are set to exactly these instances, because PlusMinusClicked decides the
    ''' state by reference comparison (Is), not by image content.
    ''' </summary>
    Private imgMinus As Bitmap
    Private imgPlus As Bitmap

#End Region

    Public Sub New()
        InitializeComponent()
        ' intWindowsState is cast straight to the enum, so it must hold a valid FormWindowState
        ' number (0 normal, 1 minimized, 2 maximized).
        WindowState = CType(intWindowsState, FormWindowState)
    End Sub

#Region "Diğer Fonksiyonlar"

    ''' <summary>
    ''' F3 runs the same sign-out and sign-in path as the exit button.
    ''' </summary>
    Private Sub frm_Main1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F3 Then
            Button_Cikis()
        End If
    End Sub

#End Region

#Region "Form Kontrolleri"

    Private Sub frm_Main1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        AssemblyOku()
        Me.Text = pstrIniFirma + " KOZMETİK"

        ' Copies of images 2 and 3 are kept; if loading throws, the exception is swallowed and
        ' both fields stay Nothing, so the Is test in PlusMinusClicked then always takes the
        ' collapse branch.
        Try
            imgMinus = New Bitmap(imageList2.Images(2))
            imgPlus = New Bitmap(imageList2.Images(3))
        Catch ex As Exception

        End Try

        ' Güncelleme VAR MI YOK MU
        If Not System.IO.File.Exists(GetCurrentDirectory() + "\FENBEDOR_GUNCELLEME.exe") Then
            ' The update form runs modally before sign-in and only when the updater program is
            ' absent from the current directory.
            Dim frm As New frm_Update
            frm.DownloadDir = GetCurrentDirectory()
            frm.UpdateFile = "FENBEDOR_GUNCELLEME.exe"
            frm.ShowDialog()
        End If

        ' On cancel the menu is not built, and the form stays up with an empty menu unless sign-in
        ' disposed it.
        Using frm As New frm_Giris
            frm.Owner = Me
            If frm.ShowDialog() = DialogResult.OK Then
                lblKullanici.Text = String.Format("Kullanıcı : {0}", pstrUserName)
                MenuListe()
            End If
        End Using
        ' Application.Exit in sign-in (exit password, update) closed every window; under Mono the
        ' dialog's loop took its quit, so the program is ended here.
        If Me.IsDisposed Then End


        ' Set whatever the sign-in result was.
        lblFirma.Text = String.Format("Zimmet : {0}", pstrZimmet)

    End Sub

#End Region

#Region "Kontroller"

    ''' <summary>
    ''' Dispatches on the button's Name, which ChildEkle copies from the ACIKLAMA column; a name
    ''' with no matching Case opens nothing. Forms open modeless with Show, so the wait cursor is
    ''' reset as soon as Show returns and several forms can be open at once.
    ''' </summary>
    Private Sub ButtonClicked(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim btn As Button = DirectCast(sender, Button)

        Cursor.Current = Cursors.WaitCursor

        Select Case btn.Name
            ' Each sevk name and its PLR twin open the same frm_DepoSevkPLR; only pbytTip differs
            ' by group: 0 here, 2 for DepoSevkOnay and 1 for TeslimAlmasizSevkFisi.
            Case "DepoSevk"
                Dim SevkForm = New frm_DepoSevkPLR
                SevkForm.pbytTip = 0
                SevkForm.pstrEvrakNo = ""
                SevkForm.Show()

            Case "DepoSevkPLR"
                Dim SevkForm = New frm_DepoSevkPLR
                SevkForm.pbytTip = 0
                SevkForm.pstrEvrakNo = ""
                SevkForm.Show()

            Case "DepoSevkKontrolGiris"
                Dim FIsListe As New frm_DepoSevkKontrolGirisPLR
                FIsListe.Show()

            Case "DepoSevkKontrolGirisPLR"
                Dim FIsListe As New frm_DepoSevkKontrolGirisPLR
                FIsListe.Show()

            Case "AlinanSiparis"
                Dim frm As New frm_AlinanSiparis()
                frm.Show()

            Case "AlinanSiparisPL"
                Dim frm As New frm_AlinanSiparis2()
                frm.Show()

            Case "VerilenSiparis"
                Dim frm As New frm_VerilenSiparis()
                frm.Show()

            Case "UretimOnayli"
                Dim frm As New frm_UretimOnayliGiris()
                frm.Show()

            Case "ReceteliUretimOnayliPL"
                Dim frm As New frm_ReceteliUretimOnayliGiris_PL()
                frm.Show()

            Case "UretimListe"
                Dim frm As New frm_UretimListe()
                frm.Show()

            Case "Sayim"
                Dim frm As New frm_DepoSayim()
                frm.Show()

            Case "SayimPLR"

                ' The new connection object goes into the shared ssceconn field before any check,
                ' and the mobile database is created first if its file is missing.
                ssceconn = New SqlServerCe.SqlCeConnection(mstrConnString)
                If Not System.IO.File.Exists(mstrSayimFile) Then
                    Cmd_MobilVeritabaniOlustur()

                End If

                ' Either empty table sends the user to the download form instead of the count
                ' form; for example, a filled stock table with an empty lot table gives
                ' pblnLotIndir True and opens frm_DepoSayimPLRUpdate.
                pblnStokIndir = Not StokTablosuDolu()
                pblnLotIndir = Not LotTablosuDolu()

                If pblnStokIndir Or pblnLotIndir Then
                    Dim frm As New frm_DepoSayimPLRUpdate()
                    frm.Show()
                Else
                    Dim frm As New frm_DepoSayimPLR()
                    frm.Show()
                End If

            Case "SayimTextDosyaya"
                Dim frm As New frm_Sayim()
                frm.Show()

            Case "Talep"
                Dim frm As New frm_TalepFisiGiris()
                frm.Show()

            Case "UretimRapor"
                Dim frm As New frm_UretimRapor()
                frm.Show()

            Case "ReceteliUretim"
                Dim frm As New frm_ReceteliUretimGiris()
                frm.Show()

            Case "BarkodKontrol"
                Dim frm As New frm_BarkodKontrol()
                frm.Show()

            Case "SiparisKabul"
                Dim frm As New frm_SiparisKabul()
                frm.Show()

            Case "MalKabul"
                Dim frm As New frm_MalKabul()
                frm.Show()

            Case "MiktarKontrol"
                Dim frm As New frm_MiktarKontrol()
                frm.Show()

            Case "StokDepoDurumlari"
                Dim frm As New frm_MiktarKontrol2()
                frm.Show()

            Case "SiparisHazirlaPL"
                Dim frm As New frm_SiparisIrsaliyeHazirlaPL()
                frm.Show()

            Case "SiparisHazirlaPL_2"
                Dim frm As New frm_SiparisIrsaliyeHazirlaPL_2()
                frm.Show()

            Case "SiparisModulaEsleme"
                Dim frm As New frm_ModulaSiparisEsleme()
                frm.Show()

            Case "SiparisHazirlaPaketten"
                Dim frm As New frm_SiparisIrsaliyeHazirlaPaketten()
                frm.Show()

            Case "SiparisHazirlaPakettenPartili"
                Dim frm As New frm_SiparisIrsaliyeHazirlaPakettenParti()
                frm.Show()

            Case "SiparisHazirlaStanddan"
                Dim frm As New frm_SiparisIrsaliyeHazirlaStanddan()
                frm.Show()

            Case "SiparisHazirlaDagitim"
                Dim frm As New frm_SiparisIrsaliyeHazirlaDagitim()
                frm.Show()

            Case "DepoSevkOnay"
                Dim SevkForm = New frm_DepoSevkPLR
                SevkForm.pbytTip = 2
                SevkForm.pstrEvrakNo = ""
                SevkForm.Show()

            Case "DepoSevkOnayPLR"
                Dim SevkForm = New frm_DepoSevkPLR
                SevkForm.pbytTip = 2
                SevkForm.pstrEvrakNo = ""
                SevkForm.Show()

            Case "AracDurum"
                Dim frm As New frm_AracDurum()
                frm.Show()

            Case "UrunBozma"
                Dim frm As New frm_UrunBozmaGiris()
                frm.Show()

            Case "TeslimAlmasizSevkFisi"
                Dim SevkForm = New frm_DepoSevkPLR
                SevkForm.pbytTip = 1
                SevkForm.pstrEvrakNo = ""
                SevkForm.Show()

            Case "TeslimAlmasizSevkFisiPLR"
                Dim SevkForm = New frm_DepoSevkPLR
                SevkForm.pbytTip = 1
                SevkForm.pstrEvrakNo = ""
                SevkForm.Show()

            Case "Plc"
                Dim frm As New frm_PLC()
                frm.Show()
            Case "PlcEnj"
                Dim frm As New frm_EnjPLC()
                frm.Show()
            Case "RafYerlestirme"
                Dim frm As New frm_RafSevkGiris()
                frm.Show()

            Case "RafSayim"
                Dim frm As New frm_DepoPLRSayimGiris()
                frm.Show()

            Case "RafKontrol"
                Dim frm As New frm_RafKontrol()
                frm.Show()


            Case "BarkodDeneme"
                Dim frm As New frm_Deneme()
                frm.Show()

            Case "CekiListesi"
                Dim frm As New frm_CekiListesi()
                frm.Show()
        End Select

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' The sender is either a group's picture or its header button; both sit in the header panel,
    ''' whose Controls(0) is the picture because RootEkle adds it first. Parent.Parent is the group
    ''' panel, and its Controls(1) is the child panel, which has one row panel per child.
    ''' </summary>
    Private Sub PlusMinusClicked(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim pnl As Control = DirectCast(sender, Control)
        Dim pic As PictureBox = DirectCast(pnl.Parent.Controls(0), PictureBox)

        If pic.Image Is imgMinus Then
            pnl.Parent.Parent.Controls(1).Visible = False
            pnl.Parent.Parent.Height = btnCikis.Height
            pic.Image = imgPlus
        Else
            pnl.Parent.Parent.Controls(1).Visible = True
            ' Height comes back as one row per child plus the header; with a row height of 30 and
            ' three children that is 30 * 3 + 30 = 120.
            pnl.Parent.Parent.Height = btnCikis.Height * pnl.Parent.Parent.Controls(1).Controls.Count + btnCikis.Height
            pic.Image = imgMinus
        End If

    End Sub

#End Region

#Region "Butonlar"

    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Button_Cikis()
    End Sub

    Private Sub Button_Cikis()
        Cursor.Current = Cursors.WaitCursor
        ' Called before the sign-in dialog, so it runs even if the same user signs back in or
        ' cancels.
        KullaniciHareketGuncelle(1)

        Using frm As New frm_Giris
            frm.Owner = Me
            ' On cancel the previous user's menu and label stay as they were.
            If frm.ShowDialog() = DialogResult.OK Then
                lblKullanici.Text = String.Format("Kullanıcı : {0}", pstrUserName)
                MenuListe()
            End If
        End Using
        ' Ended as in frm_Main1_Load.
        If Me.IsDisposed Then End
        Cursor.Current = Cursors.Default
    End Sub
#End Region

#Region "MENU OLUSTUR | Root Ekle | Child Ekle | Menü Listele"

    ''' <summary>
    ''' Builds one group header inside pnlParent: a top-docked row holding a square picture at the
    ''' left and a button docked right over the remaining width. It then adds a fill-docked child
    ''' panel and returns it for ChildEkle. The add order (header before child panel, picture before
    ''' button) fixes the indexes PlusMinusClicked reads.
    ''' </summary>
    Private Function RootEkle(ByVal pnlParent As Panel, ByVal strlnkName As String, ByVal strlnkText As String) As Panel
        Dim btn As Button
        Dim pic As PictureBox
        Dim pnlMaster As New Panel
        With pnlMaster
            .Dock = DockStyle.Top
            .BackColor = Color.White
            .Size = New Size(pnlParent.Width, btnCikis.Height)
        End With

        pic = New PictureBox
        With pic
            .Name = "pic" + strlnkName
            ' Groups start expanded, which matches MenuListe sizing each group to its full height.
            .Image = imgMinus
            .Location = New Point(0, 0)
            .Size = New Size(btnCikis.Height, btnCikis.Height)
            .SizeMode = PictureBoxSizeMode.StretchImage
            .BackColor = Color.White
            AddHandler .Click, AddressOf PlusMinusClicked
        End With
        pnlMaster.Controls.Add(pic)

        btn = New Button
        With btn
            .Dock = DockStyle.Right
            .Width = pnlParent.Width - btnCikis.Height
            .Font = New Font("Tahoma", 9, FontStyle.Bold)
            ' The lnk prefix keeps header names apart from child names, so ButtonClicked never
            ' matches a header.
            .Name = "lnk" + strlnkName
            .Text = strlnkText
            .BackColor = SystemColors.ActiveCaption
            .ForeColor = SystemColors.ActiveCaptionText
            .SendToBack()
            AddHandler .Click, AddressOf PlusMinusClicked
        End With
        pnlMaster.Controls.Add(btn)

        pnlParent.Controls.Add(pnlMaster)

        Dim pnlChild As New Panel
        With pnlChild
            .Dock = DockStyle.Fill
            .BackColor = Color.White
        End With
        pnlParent.Controls.Add(pnlChild)
        Return pnlChild

    End Function

    ''' <summary>
    ''' Adds one bottom-docked row with a button whose Name is the raw menu key that ButtonClicked
    ''' matches; the button gets its own Font, which KontrolBirak disposes with it.
    ''' </summary>
    Private Sub ChildEkle(ByVal pnlParent As Panel, ByVal strlnkName As String, _
                            ByVal strLnkText As String)

        Dim btn As Button
        Dim pnlMaster As New Panel
        With pnlMaster
            .Dock = DockStyle.Bottom
            .BackColor = Color.White
            .Size = New Size(pnlParent.Width, btnCikis.Height)
        End With


        btn = New Button
        With btn
            .Dock = DockStyle.Right
            .Width = pnlParent.Width - btnCikis.Height
            .BackColor = SystemColors.Window
            .ForeColor = SystemColors.ActiveCaption
            .Font = New Font("Tahoma", 9, FontStyle.Bold)
            .Text = strLnkText
            .Name = strlnkName
            AddHandler .Click, AddressOf ButtonClicked
        End With
        pnlMaster.Controls.Add(btn)

        pnlParent.Controls.Add(pnlMaster)

    End Sub

    ''' <summary>
    ''' Rows are read in order; a row with MENUSIRA 0 starts a new group and every other row becomes
    ''' a child of the latest group.
    ''' </summary>
    Private Sub MenuListe()

        frmStatusMessage.Show("Menüler oluşturuluyor...")
        ' Dispose removes the control from pnlMenu, so taking Controls(0) each pass empties the
        ' panel.
        While pnlMenu.Controls.Count > 0
            KontrolBirak(pnlMenu.Controls(0))
        End While

        Dim blnContiniu As Boolean = True

        While blnContiniu

            Dim strParam As String = ""
            Dim vParam() As Object = {}

            ' Parameter names go pipe-separated in one string and their values in an array at the
            ' same positions; TIP and RECNO are sent as 0.
            strParam = strParam & "@TIP" : ReDim Preserve vParam(0) : vParam(0) = 0
            strParam = strParam & "|@RECNO" : ReDim Preserve vParam(1) : vParam(1) = 0
            strParam = strParam & "|@USERNO" : ReDim Preserve vParam(2) : vParam(2) = pintUserNo

            Dim kk As Integer = 0

            Dim ds As DataSet = WebServisIslem(0, "sp_EB_KullaniciTerminalMenuSec", strParam, vParam)

            If Not ds Is Nothing Then
                Dim intRootToplam As Integer = 0
                ' These start as unattached placeholders: on the first header row the empty
                ' placeholder child panel makes the placeholder group be disposed, and child rows
                ' that come before any header land in this placeholder and never show.
                Dim childPnl As New Panel
                Dim rootPnl As New Panel

                For kk = 0 To ds.Tables(0).Rows.Count - 1

                    Dim strlnkName As String = CStr(ds.Tables(0).Rows(kk)("ACIKLAMA"))
                    Dim strLnkText As String = CStr(ds.Tables(0).Rows(kk)("MENUADI"))

                    'Eğer Yeni bir Root Eklenecekse
                    If ds.Tables(0).Rows(kk)("MENUSIRA") = 0 Then
                        'Önceki menünün Childı yoksa kaldırılıyor.
                        If childPnl.Controls.Count = 0 Then
                            ' Drops the previous group when it ended up with no children.
                            KontrolBirak(rootPnl)
                        End If
                        'Yeniden yeni bir pnlParent Oluştur.
                        rootPnl = New Panel()
                        With rootPnl
                            .Dock = DockStyle.Top
                            .BackColor = Color.White
                            .Height = btnCikis.Height
                        End With
                        pnlMenu.Controls.Add(rootPnl)
                        childPnl = RootEkle(rootPnl, strlnkName, strLnkText)
                        intRootToplam = 0
                    Else
                        ' The height grows by one row per child; with rows of 30, a header and two
                        ' children give 30, 60, then 90.
                        intRootToplam = intRootToplam + btnCikis.Height
                        ChildEkle(childPnl, strlnkName, strLnkText)
                    End If

                    rootPnl.Height = intRootToplam + btnCikis.Height
                Next

                ' Applies the same empty-group rule to the last group; with zero rows it only
                ' disposes the placeholder.
                If childPnl.Controls.Count = 0 Then
                    KontrolBirak(rootPnl)
                End If

                blnContiniu = False

            Else
                ' A Nothing result means the call failed; the user is asked to sign in again, and
                ' on OK the menu is rebuilt by a recursive call.
                blnContiniu = False
                frmStatusMessage.Hide()

                Using frm As New frm_Giris
                    frm.Owner = Me
                    If frm.ShowDialog() = DialogResult.OK Then
                        MenuListe()
                        lblKullanici.Text = String.Format("Kullanıcı : {0}", pstrUserName)
                    End If
                End Using

                ' The message is hidden before the sign-in dialog, and a nested call shows and
                ' hides it again.
                Exit Sub

            End If
        End While

        frmStatusMessage.Hide()

    End Sub

    ''' <summary>
    ''' Disposes depth-first, children before parent; the loop ends because each Dispose removes the
    ''' child from ctl.Controls.
    ''' </summary>
    Private Sub KontrolBirak(ByVal ctl As Control)
        While ctl.Controls.Count > 0
            KontrolBirak(ctl.Controls(0))
        End While
        ' The font is read before Dispose and freed only for buttons, because RootEkle and
        ' ChildEkle give each button its own Font while the panels and pictures are not given one.
        Dim fnt As Font = ctl.Font
        Dim blnButton As Boolean = TypeOf ctl Is Button
        ctl.Dispose()
        If blnButton Then fnt.Dispose()
    End Sub
#End Region

End Class
End Namespace
