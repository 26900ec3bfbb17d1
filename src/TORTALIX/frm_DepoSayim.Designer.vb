Namespace TORTALIX
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_DepoSayim
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlButton = New System.Windows.Forms.Panel
        Me.btnCikis = New System.Windows.Forms.Button
        Me.btnTemizle = New System.Windows.Forms.Button
        Me.btnSakla = New System.Windows.Forms.Button
        Me.btnYazdir = New System.Windows.Forms.Button
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tbPgEvrak = New System.Windows.Forms.TabPage
        Me.pnlEvrak = New System.Windows.Forms.Panel
        Me.grdSayim = New System.Windows.Forms.DataGrid
        Me.grdTableStyleSayim = New System.Windows.Forms.DataGridTableStyle
        Me.cmbDepo = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblSayim = New System.Windows.Forms.Label
        Me.pnlEvrakSil = New System.Windows.Forms.Panel
        Me.btnYeni = New System.Windows.Forms.Button
        Me.btnSayimSil = New System.Windows.Forms.Button
        Me.tbPgListe = New System.Windows.Forms.TabPage
        Me.pnlListeyeEkle = New System.Windows.Forms.Panel
        Me.grdListe = New System.Windows.Forms.DataGrid
        Me.grdTableStyleListe = New System.Windows.Forms.DataGridTableStyle
        Me.pnlIslemler = New System.Windows.Forms.Panel
        Me.btnCikar = New System.Windows.Forms.Button
        Me.btnSil = New System.Windows.Forms.Button
        Me.btnEkle = New System.Windows.Forms.Button
        Me.pnlMiktar = New System.Windows.Forms.Panel
        Me.lblOncekiMiktar = New System.Windows.Forms.Label
        Me.txtMiktar = New System.Windows.Forms.TextBox
        Me.lblMiktar = New System.Windows.Forms.Label
        Me.pnlPartiLot = New System.Windows.Forms.Panel
        Me.txtLot = New System.Windows.Forms.TextBox
        Me.lblLot = New System.Windows.Forms.Label
        Me.txtParti = New System.Windows.Forms.TextBox
        Me.lblParti = New System.Windows.Forms.Label
        Me.pnlBarkod = New System.Windows.Forms.Panel
        Me.chkMiktar = New System.Windows.Forms.CheckBox
        Me.txtBarkod = New System.Windows.Forms.TextBox
        Me.lblBarkod = New System.Windows.Forms.Label
        Me.inputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel
        Me.pnlButton.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tbPgEvrak.SuspendLayout()
        Me.pnlEvrak.SuspendLayout()
        Me.pnlEvrakSil.SuspendLayout()
        Me.tbPgListe.SuspendLayout()
        Me.pnlListeyeEkle.SuspendLayout()
        Me.pnlIslemler.SuspendLayout()
        Me.pnlMiktar.SuspendLayout()
        Me.pnlPartiLot.SuspendLayout()
        Me.pnlBarkod.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlButton
        '
        Me.pnlButton.BackColor = System.Drawing.Color.White
        Me.pnlButton.Controls.Add(Me.btnCikis)
        Me.pnlButton.Controls.Add(Me.btnTemizle)
        Me.pnlButton.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButton.Location = New System.Drawing.Point(0, 271)
        Me.pnlButton.Name = "pnlButton"
        Me.pnlButton.Size = New System.Drawing.Size(240, 23)
        '
        'btnCikis
        '
        Me.btnCikis.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnCikis.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnCikis.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnCikis.Location = New System.Drawing.Point(185, 1)
        Me.btnCikis.Name = "btnCikis"
        Me.btnCikis.Size = New System.Drawing.Size(52, 21)
        Me.btnCikis.TabIndex = 4
        Me.btnCikis.TabStop = False
        Me.btnCikis.Text = "Çıkış"
        '
        'btnTemizle
        '
        Me.btnTemizle.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnTemizle.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnTemizle.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnTemizle.Location = New System.Drawing.Point(132, 1)
        Me.btnTemizle.Name = "btnTemizle"
        Me.btnTemizle.Size = New System.Drawing.Size(52, 21)
        Me.btnTemizle.TabIndex = 2
        Me.btnTemizle.TabStop = False
        Me.btnTemizle.Text = "Temizle"
        '
        'btnSakla
        '
        Me.btnSakla.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnSakla.Enabled = False
        Me.btnSakla.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnSakla.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnSakla.Location = New System.Drawing.Point(50, 1)
        Me.btnSakla.Name = "btnSakla"
        Me.btnSakla.Size = New System.Drawing.Size(75, 21)
        Me.btnSakla.TabIndex = 10
        Me.btnSakla.TabStop = False
        Me.btnSakla.Text = "Sayımı Bitir"
        '
        'btnYazdir
        '
        Me.btnYazdir.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnYazdir.Enabled = False
        Me.btnYazdir.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnYazdir.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnYazdir.Location = New System.Drawing.Point(126, 1)
        Me.btnYazdir.Name = "btnYazdir"
        Me.btnYazdir.Size = New System.Drawing.Size(52, 21)
        Me.btnYazdir.TabIndex = 7
        Me.btnYazdir.TabStop = False
        Me.btnYazdir.Text = "Yazdır"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tbPgEvrak)
        Me.TabControl1.Controls.Add(Me.tbPgListe)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(240, 271)
        Me.TabControl1.TabIndex = 3
        '
        'tbPgEvrak
        '
        Me.tbPgEvrak.Controls.Add(Me.pnlEvrak)
        Me.tbPgEvrak.Controls.Add(Me.pnlEvrakSil)
        Me.tbPgEvrak.Location = New System.Drawing.Point(0, 0)
        Me.tbPgEvrak.Name = "tbPgEvrak"
        Me.tbPgEvrak.Size = New System.Drawing.Size(240, 248)
        Me.tbPgEvrak.Text = "Depo"
        '
        'pnlEvrak
        '
        Me.pnlEvrak.BackColor = System.Drawing.Color.White
        Me.pnlEvrak.Controls.Add(Me.grdSayim)
        Me.pnlEvrak.Controls.Add(Me.cmbDepo)
        Me.pnlEvrak.Controls.Add(Me.Label5)
        Me.pnlEvrak.Controls.Add(Me.lblSayim)
        Me.pnlEvrak.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlEvrak.Location = New System.Drawing.Point(0, 0)
        Me.pnlEvrak.Name = "pnlEvrak"
        Me.pnlEvrak.Size = New System.Drawing.Size(240, 225)
        '
        'grdSayim
        '
        Me.grdSayim.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdSayim.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.grdSayim.HeaderBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.grdSayim.HeaderForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.grdSayim.Location = New System.Drawing.Point(5, 48)
        Me.grdSayim.Name = "grdSayim"
        Me.grdSayim.Size = New System.Drawing.Size(230, 136)
        Me.grdSayim.TabIndex = 9
        Me.grdSayim.TableStyles.Add(Me.grdTableStyleSayim)
        '
        'grdTableStyleSayim
        '
        Me.grdTableStyleSayim.MappingName = "SAYIM"
        '
        'cmbDepo
        '
        Me.cmbDepo.Location = New System.Drawing.Point(21, 23)
        Me.cmbDepo.Name = "cmbDepo"
        Me.cmbDepo.Size = New System.Drawing.Size(199, 22)
        Me.cmbDepo.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(21, 5)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(54, 21)
        Me.Label5.Text = "Depo"
        '
        'lblSayim
        '
        Me.lblSayim.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSayim.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblSayim.ForeColor = System.Drawing.Color.Red
        Me.lblSayim.Location = New System.Drawing.Point(5, 190)
        Me.lblSayim.Name = "lblSayim"
        Me.lblSayim.Size = New System.Drawing.Size(228, 16)
        Me.lblSayim.Text = "SAYIM NO : 1"
        '
        'pnlEvrakSil
        '
        Me.pnlEvrakSil.BackColor = System.Drawing.Color.White
        Me.pnlEvrakSil.Controls.Add(Me.btnSakla)
        Me.pnlEvrakSil.Controls.Add(Me.btnYeni)
        Me.pnlEvrakSil.Controls.Add(Me.btnYazdir)
        Me.pnlEvrakSil.Controls.Add(Me.btnSayimSil)
        Me.pnlEvrakSil.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlEvrakSil.Location = New System.Drawing.Point(0, 225)
        Me.pnlEvrakSil.Name = "pnlEvrakSil"
        Me.pnlEvrakSil.Size = New System.Drawing.Size(240, 23)
        '
        'btnYeni
        '
        Me.btnYeni.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnYeni.Enabled = False
        Me.btnYeni.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnYeni.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnYeni.Location = New System.Drawing.Point(1, 1)
        Me.btnYeni.Name = "btnYeni"
        Me.btnYeni.Size = New System.Drawing.Size(48, 21)
        Me.btnYeni.TabIndex = 8
        Me.btnYeni.TabStop = False
        Me.btnYeni.Text = "Yeni"
        '
        'btnSayimSil
        '
        Me.btnSayimSil.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnSayimSil.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnSayimSil.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnSayimSil.Location = New System.Drawing.Point(179, 1)
        Me.btnSayimSil.Name = "btnSayimSil"
        Me.btnSayimSil.Size = New System.Drawing.Size(52, 21)
        Me.btnSayimSil.TabIndex = 1
        Me.btnSayimSil.TabStop = False
        Me.btnSayimSil.Text = "Sil"
        '
        'tbPgListe
        '
        Me.tbPgListe.Controls.Add(Me.pnlListeyeEkle)
        Me.tbPgListe.Location = New System.Drawing.Point(0, 0)
        Me.tbPgListe.Name = "tbPgListe"
        Me.tbPgListe.Size = New System.Drawing.Size(240, 248)
        Me.tbPgListe.Text = "Liste"
        '
        'pnlListeyeEkle
        '
        Me.pnlListeyeEkle.Controls.Add(Me.grdListe)
        Me.pnlListeyeEkle.Controls.Add(Me.pnlIslemler)
        Me.pnlListeyeEkle.Controls.Add(Me.pnlMiktar)
        Me.pnlListeyeEkle.Controls.Add(Me.pnlPartiLot)
        Me.pnlListeyeEkle.Controls.Add(Me.pnlBarkod)
        Me.pnlListeyeEkle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlListeyeEkle.Location = New System.Drawing.Point(0, 0)
        Me.pnlListeyeEkle.Name = "pnlListeyeEkle"
        Me.pnlListeyeEkle.Size = New System.Drawing.Size(240, 248)
        '
        'grdListe
        '
        Me.grdListe.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.grdListe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdListe.HeaderBackColor = System.Drawing.SystemColors.ActiveCaption
        Me.grdListe.HeaderForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.grdListe.Location = New System.Drawing.Point(0, 139)
        Me.grdListe.Name = "grdListe"
        Me.grdListe.RowHeadersVisible = False
        Me.grdListe.Size = New System.Drawing.Size(240, 109)
        Me.grdListe.TabIndex = 47
        Me.grdListe.TableStyles.Add(Me.grdTableStyleListe)
        '
        'grdTableStyleListe
        '
        Me.grdTableStyleListe.MappingName = "LISTE"
        '
        'pnlIslemler
        '
        Me.pnlIslemler.BackColor = System.Drawing.Color.White
        Me.pnlIslemler.Controls.Add(Me.btnCikar)
        Me.pnlIslemler.Controls.Add(Me.btnSil)
        Me.pnlIslemler.Controls.Add(Me.btnEkle)
        Me.pnlIslemler.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlIslemler.Enabled = False
        Me.pnlIslemler.Location = New System.Drawing.Point(0, 116)
        Me.pnlIslemler.Name = "pnlIslemler"
        Me.pnlIslemler.Size = New System.Drawing.Size(240, 23)
        '
        'btnCikar
        '
        Me.btnCikar.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnCikar.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnCikar.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnCikar.Location = New System.Drawing.Point(116, 0)
        Me.btnCikar.Name = "btnCikar"
        Me.btnCikar.Size = New System.Drawing.Size(60, 21)
        Me.btnCikar.TabIndex = 40
        Me.btnCikar.TabStop = False
        Me.btnCikar.Text = "Çıkar (F1)"
        '
        'btnSil
        '
        Me.btnSil.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnSil.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnSil.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnSil.Location = New System.Drawing.Point(177, 0)
        Me.btnSil.Name = "btnSil"
        Me.btnSil.Size = New System.Drawing.Size(50, 21)
        Me.btnSil.TabIndex = 39
        Me.btnSil.TabStop = False
        Me.btnSil.Text = "Sil (F2)"
        '
        'btnEkle
        '
        Me.btnEkle.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnEkle.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnEkle.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnEkle.Location = New System.Drawing.Point(52, 0)
        Me.btnEkle.Name = "btnEkle"
        Me.btnEkle.Size = New System.Drawing.Size(63, 21)
        Me.btnEkle.TabIndex = 38
        Me.btnEkle.TabStop = False
        Me.btnEkle.Text = "Ekle (Ent)"
        '
        'pnlMiktar
        '
        Me.pnlMiktar.BackColor = System.Drawing.Color.White
        Me.pnlMiktar.Controls.Add(Me.lblOncekiMiktar)
        Me.pnlMiktar.Controls.Add(Me.txtMiktar)
        Me.pnlMiktar.Controls.Add(Me.lblMiktar)
        Me.pnlMiktar.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMiktar.Enabled = False
        Me.pnlMiktar.Location = New System.Drawing.Point(0, 92)
        Me.pnlMiktar.Name = "pnlMiktar"
        Me.pnlMiktar.Size = New System.Drawing.Size(240, 24)
        '
        'lblOncekiMiktar
        '
        Me.lblOncekiMiktar.ForeColor = System.Drawing.Color.Red
        Me.lblOncekiMiktar.Location = New System.Drawing.Point(116, 2)
        Me.lblOncekiMiktar.Name = "lblOncekiMiktar"
        Me.lblOncekiMiktar.Size = New System.Drawing.Size(111, 17)
        Me.lblOncekiMiktar.Text = "0"
        '
        'txtMiktar
        '
        Me.txtMiktar.AcceptsReturn = True
        Me.txtMiktar.Location = New System.Drawing.Point(52, 0)
        Me.txtMiktar.MaxLength = 18
        Me.txtMiktar.Name = "txtMiktar"
        Me.txtMiktar.Size = New System.Drawing.Size(63, 21)
        Me.txtMiktar.TabIndex = 10
        Me.txtMiktar.Text = "1"
        '
        'lblMiktar
        '
        Me.lblMiktar.Location = New System.Drawing.Point(4, 0)
        Me.lblMiktar.Name = "lblMiktar"
        Me.lblMiktar.Size = New System.Drawing.Size(45, 19)
        Me.lblMiktar.Text = "Miktar"
        '
        'pnlPartiLot
        '
        Me.pnlPartiLot.BackColor = System.Drawing.Color.White
        Me.pnlPartiLot.Controls.Add(Me.txtLot)
        Me.pnlPartiLot.Controls.Add(Me.lblLot)
        Me.pnlPartiLot.Controls.Add(Me.txtParti)
        Me.pnlPartiLot.Controls.Add(Me.lblParti)
        Me.pnlPartiLot.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlPartiLot.Location = New System.Drawing.Point(0, 44)
        Me.pnlPartiLot.Name = "pnlPartiLot"
        Me.pnlPartiLot.Size = New System.Drawing.Size(240, 48)
        Me.pnlPartiLot.Visible = False
        '
        'txtLot
        '
        Me.txtLot.AcceptsReturn = True
        Me.txtLot.Location = New System.Drawing.Point(52, 24)
        Me.txtLot.MaxLength = 3
        Me.txtLot.Name = "txtLot"
        Me.txtLot.Size = New System.Drawing.Size(175, 21)
        Me.txtLot.TabIndex = 14
        '
        'lblLot
        '
        Me.lblLot.Location = New System.Drawing.Point(4, 22)
        Me.lblLot.Name = "lblLot"
        Me.lblLot.Size = New System.Drawing.Size(43, 19)
        Me.lblLot.Text = "Lot"
        '
        'txtParti
        '
        Me.txtParti.Location = New System.Drawing.Point(52, 0)
        Me.txtParti.MaxLength = 5
        Me.txtParti.Name = "txtParti"
        Me.txtParti.Size = New System.Drawing.Size(175, 21)
        Me.txtParti.TabIndex = 3
        '
        'lblParti
        '
        Me.lblParti.Location = New System.Drawing.Point(4, 0)
        Me.lblParti.Name = "lblParti"
        Me.lblParti.Size = New System.Drawing.Size(43, 19)
        Me.lblParti.Text = "Parti"
        '
        'pnlBarkod
        '
        Me.pnlBarkod.BackColor = System.Drawing.Color.White
        Me.pnlBarkod.Controls.Add(Me.chkMiktar)
        Me.pnlBarkod.Controls.Add(Me.txtBarkod)
        Me.pnlBarkod.Controls.Add(Me.lblBarkod)
        Me.pnlBarkod.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlBarkod.Location = New System.Drawing.Point(0, 0)
        Me.pnlBarkod.Name = "pnlBarkod"
        Me.pnlBarkod.Size = New System.Drawing.Size(240, 44)
        '
        'chkMiktar
        '
        Me.chkMiktar.Location = New System.Drawing.Point(52, 3)
        Me.chkMiktar.Name = "chkMiktar"
        Me.chkMiktar.Size = New System.Drawing.Size(175, 17)
        Me.chkMiktar.TabIndex = 9
        Me.chkMiktar.TabStop = False
        Me.chkMiktar.Text = "Miktar otomatik 1 eklensin"
        '
        'txtBarkod
        '
        Me.txtBarkod.AcceptsReturn = True
        Me.txtBarkod.Location = New System.Drawing.Point(52, 20)
        Me.txtBarkod.MaxLength = 13
        Me.txtBarkod.Name = "txtBarkod"
        Me.txtBarkod.Size = New System.Drawing.Size(175, 21)
        Me.txtBarkod.TabIndex = 2
        '
        'lblBarkod
        '
        Me.lblBarkod.Location = New System.Drawing.Point(4, 20)
        Me.lblBarkod.Name = "lblBarkod"
        Me.lblBarkod.Size = New System.Drawing.Size(43, 19)
        Me.lblBarkod.Text = "Barkod"
        '
        'frm_DepoSayim
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 294)
        Me.ControlBox = False
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.pnlButton)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "frm_DepoSayim"
        Me.Text = "Sayım"
        Me.TopMost = True
        Me.pnlButton.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.tbPgEvrak.ResumeLayout(False)
        Me.pnlEvrak.ResumeLayout(False)
        Me.pnlEvrakSil.ResumeLayout(False)
        Me.tbPgListe.ResumeLayout(False)
        Me.pnlListeyeEkle.ResumeLayout(False)
        Me.pnlIslemler.ResumeLayout(False)
        Me.pnlMiktar.ResumeLayout(False)
        Me.pnlPartiLot.ResumeLayout(False)
        Me.pnlBarkod.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlButton As System.Windows.Forms.Panel
    Friend WithEvents btnYazdir As System.Windows.Forms.Button
    Friend WithEvents btnCikis As System.Windows.Forms.Button
    Friend WithEvents btnTemizle As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tbPgEvrak As System.Windows.Forms.TabPage
    Friend WithEvents pnlEvrak As System.Windows.Forms.Panel
    Friend WithEvents cmbDepo As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents pnlEvrakSil As System.Windows.Forms.Panel
    Friend WithEvents btnSayimSil As System.Windows.Forms.Button
    Friend WithEvents tbPgListe As System.Windows.Forms.TabPage
    Friend WithEvents pnlListeyeEkle As System.Windows.Forms.Panel
    Friend WithEvents pnlMiktar As System.Windows.Forms.Panel
    Friend WithEvents txtMiktar As System.Windows.Forms.TextBox
    Friend WithEvents lblMiktar As System.Windows.Forms.Label
    Private WithEvents pnlBarkod As System.Windows.Forms.Panel
    Friend WithEvents txtBarkod As System.Windows.Forms.TextBox
    Friend WithEvents lblBarkod As System.Windows.Forms.Label
    Private WithEvents pnlPartiLot As System.Windows.Forms.Panel
    Friend WithEvents txtLot As System.Windows.Forms.TextBox
    Friend WithEvents lblLot As System.Windows.Forms.Label
    Friend WithEvents txtParti As System.Windows.Forms.TextBox
    Friend WithEvents lblParti As System.Windows.Forms.Label
    Friend WithEvents inputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents btnSakla As System.Windows.Forms.Button
    Friend WithEvents pnlIslemler As System.Windows.Forms.Panel
    Friend WithEvents btnCikar As System.Windows.Forms.Button
    Friend WithEvents btnSil As System.Windows.Forms.Button
    Friend WithEvents btnEkle As System.Windows.Forms.Button
    Friend WithEvents grdListe As System.Windows.Forms.DataGrid
    Friend WithEvents lblOncekiMiktar As System.Windows.Forms.Label
    Friend WithEvents grdSayim As System.Windows.Forms.DataGrid
    Friend WithEvents btnYeni As System.Windows.Forms.Button
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents lblSayim As System.Windows.Forms.Label
    Friend WithEvents chkMiktar As System.Windows.Forms.CheckBox
    Friend WithEvents grdTableStyleSayim As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents grdTableStyleListe As System.Windows.Forms.DataGridTableStyle
End Class
End Namespace
