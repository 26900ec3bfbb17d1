Namespace TORTALIX
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Sayim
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
      Me.inputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel
      Me.btnCikis = New System.Windows.Forms.Button
      Me.pnlButton = New System.Windows.Forms.Panel
      Me.btnGonder = New System.Windows.Forms.Button
      Me.btnAc = New System.Windows.Forms.Button
      Me.btnSakla = New System.Windows.Forms.Button
      Me.btnYeni = New System.Windows.Forms.Button
      Me.pnlListeyeEkle = New System.Windows.Forms.Panel
      Me.grdListe = New System.Windows.Forms.DataGrid
      Me.grdTableStyle = New System.Windows.Forms.DataGridTableStyle
      Me.pnlIslemler = New System.Windows.Forms.Panel
      Me.btnCikar = New System.Windows.Forms.Button
      Me.btnSil = New System.Windows.Forms.Button
      Me.btnEkle = New System.Windows.Forms.Button
      Me.pnlToplamMiktar = New System.Windows.Forms.Panel
      Me.lblToplamMiktar = New System.Windows.Forms.Label
      Me.pnlMiktar = New System.Windows.Forms.Panel
      Me.lblOncekiMiktar = New System.Windows.Forms.Label
      Me.txtMiktar = New System.Windows.Forms.TextBox
      Me.lblMiktar = New System.Windows.Forms.Label
      Me.pnlBarkod = New System.Windows.Forms.Panel
      Me.chkMiktar = New System.Windows.Forms.CheckBox
      Me.btnBarkodTemizle = New System.Windows.Forms.Button
      Me.txtBarkod = New System.Windows.Forms.TextBox
      Me.lblBarkod = New System.Windows.Forms.Label
      Me.openfd = New System.Windows.Forms.OpenFileDialog
      Me.savefd = New System.Windows.Forms.SaveFileDialog
      Me.pnlButton.SuspendLayout()
      Me.pnlListeyeEkle.SuspendLayout()
      Me.pnlIslemler.SuspendLayout()
      Me.pnlToplamMiktar.SuspendLayout()
      Me.pnlMiktar.SuspendLayout()
      Me.pnlBarkod.SuspendLayout()
      Me.SuspendLayout()
      '
      'btnCikis
      '
      Me.btnCikis.BackColor = System.Drawing.SystemColors.ActiveCaption
      Me.btnCikis.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
      Me.btnCikis.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
      Me.btnCikis.Location = New System.Drawing.Point(193, 1)
      Me.btnCikis.Name = "btnCikis"
      Me.btnCikis.Size = New System.Drawing.Size(45, 21)
      Me.btnCikis.TabIndex = 4
      Me.btnCikis.TabStop = False
      Me.btnCikis.Text = "Çıkış"
      '
      'pnlButton
      '
      Me.pnlButton.BackColor = System.Drawing.Color.White
      Me.pnlButton.Controls.Add(Me.btnGonder)
      Me.pnlButton.Controls.Add(Me.btnAc)
      Me.pnlButton.Controls.Add(Me.btnSakla)
      Me.pnlButton.Controls.Add(Me.btnCikis)
      Me.pnlButton.Controls.Add(Me.btnYeni)
      Me.pnlButton.Dock = System.Windows.Forms.DockStyle.Bottom
      Me.pnlButton.Location = New System.Drawing.Point(0, 297)
      Me.pnlButton.Name = "pnlButton"
      Me.pnlButton.Size = New System.Drawing.Size(240, 23)
      '
      'btnGonder
      '
      Me.btnGonder.BackColor = System.Drawing.SystemColors.ActiveCaption
      Me.btnGonder.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
      Me.btnGonder.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
      Me.btnGonder.Location = New System.Drawing.Point(140, 1)
      Me.btnGonder.Name = "btnGonder"
      Me.btnGonder.Size = New System.Drawing.Size(52, 21)
      Me.btnGonder.TabIndex = 13
      Me.btnGonder.TabStop = False
      Me.btnGonder.Text = "Gönder"
      '
      'btnAc
      '
      Me.btnAc.BackColor = System.Drawing.SystemColors.ActiveCaption
      Me.btnAc.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
      Me.btnAc.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
      Me.btnAc.Location = New System.Drawing.Point(2, 1)
      Me.btnAc.Name = "btnAc"
      Me.btnAc.Size = New System.Drawing.Size(45, 21)
      Me.btnAc.TabIndex = 11
      Me.btnAc.TabStop = False
      Me.btnAc.Text = "Aç"
      '
      'btnSakla
      '
      Me.btnSakla.BackColor = System.Drawing.SystemColors.ActiveCaption
      Me.btnSakla.Enabled = False
      Me.btnSakla.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
      Me.btnSakla.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
      Me.btnSakla.Location = New System.Drawing.Point(94, 1)
      Me.btnSakla.Name = "btnSakla"
      Me.btnSakla.Size = New System.Drawing.Size(45, 21)
      Me.btnSakla.TabIndex = 10
      Me.btnSakla.TabStop = False
      Me.btnSakla.Text = "Sakla"
      '
      'btnYeni
      '
      Me.btnYeni.BackColor = System.Drawing.SystemColors.ActiveCaption
      Me.btnYeni.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
      Me.btnYeni.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
      Me.btnYeni.Location = New System.Drawing.Point(48, 1)
      Me.btnYeni.Name = "btnYeni"
      Me.btnYeni.Size = New System.Drawing.Size(45, 21)
      Me.btnYeni.TabIndex = 2
      Me.btnYeni.TabStop = False
      Me.btnYeni.Text = "Yeni"
      '
      'pnlListeyeEkle
      '
      Me.pnlListeyeEkle.Controls.Add(Me.grdListe)
      Me.pnlListeyeEkle.Controls.Add(Me.pnlIslemler)
      Me.pnlListeyeEkle.Controls.Add(Me.pnlToplamMiktar)
      Me.pnlListeyeEkle.Controls.Add(Me.pnlMiktar)
      Me.pnlListeyeEkle.Controls.Add(Me.pnlBarkod)
      Me.pnlListeyeEkle.Dock = System.Windows.Forms.DockStyle.Fill
      Me.pnlListeyeEkle.Location = New System.Drawing.Point(0, 0)
      Me.pnlListeyeEkle.Name = "pnlListeyeEkle"
      Me.pnlListeyeEkle.Size = New System.Drawing.Size(240, 297)
      '
      'grdListe
      '
      Me.grdListe.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
      Me.grdListe.Dock = System.Windows.Forms.DockStyle.Fill
      Me.grdListe.GridLineColor = System.Drawing.SystemColors.ActiveCaption
      Me.grdListe.HeaderBackColor = System.Drawing.SystemColors.ActiveCaption
      Me.grdListe.HeaderForeColor = System.Drawing.SystemColors.ActiveCaptionText
      Me.grdListe.Location = New System.Drawing.Point(0, 91)
      Me.grdListe.Name = "grdListe"
      Me.grdListe.RowHeadersVisible = False
      Me.grdListe.Size = New System.Drawing.Size(240, 188)
      Me.grdListe.TabIndex = 52
      Me.grdListe.TableStyles.Add(Me.grdTableStyle)
      '
      'grdTableStyle
      '
      Me.grdTableStyle.MappingName = "STOKHAR"
      '
      'pnlIslemler
      '
      Me.pnlIslemler.BackColor = System.Drawing.Color.White
      Me.pnlIslemler.Controls.Add(Me.btnCikar)
      Me.pnlIslemler.Controls.Add(Me.btnSil)
      Me.pnlIslemler.Controls.Add(Me.btnEkle)
      Me.pnlIslemler.Dock = System.Windows.Forms.DockStyle.Top
      Me.pnlIslemler.Enabled = False
      Me.pnlIslemler.Location = New System.Drawing.Point(0, 68)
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
      'pnlToplamMiktar
      '
      Me.pnlToplamMiktar.BackColor = System.Drawing.Color.White
      Me.pnlToplamMiktar.Controls.Add(Me.lblToplamMiktar)
      Me.pnlToplamMiktar.Dock = System.Windows.Forms.DockStyle.Bottom
      Me.pnlToplamMiktar.Location = New System.Drawing.Point(0, 279)
      Me.pnlToplamMiktar.Name = "pnlToplamMiktar"
      Me.pnlToplamMiktar.Size = New System.Drawing.Size(240, 18)
      '
      'lblToplamMiktar
      '
      Me.lblToplamMiktar.Dock = System.Windows.Forms.DockStyle.Fill
      Me.lblToplamMiktar.ForeColor = System.Drawing.Color.Red
      Me.lblToplamMiktar.Location = New System.Drawing.Point(0, 0)
      Me.lblToplamMiktar.Name = "lblToplamMiktar"
      Me.lblToplamMiktar.Size = New System.Drawing.Size(240, 18)
      Me.lblToplamMiktar.Text = "Satır:{0} - Miktar:{1} "
      Me.lblToplamMiktar.TextAlign = System.Drawing.ContentAlignment.TopRight
      '
      'pnlMiktar
      '
      Me.pnlMiktar.BackColor = System.Drawing.Color.White
      Me.pnlMiktar.Controls.Add(Me.lblOncekiMiktar)
      Me.pnlMiktar.Controls.Add(Me.txtMiktar)
      Me.pnlMiktar.Controls.Add(Me.lblMiktar)
      Me.pnlMiktar.Dock = System.Windows.Forms.DockStyle.Top
      Me.pnlMiktar.Enabled = False
      Me.pnlMiktar.Location = New System.Drawing.Point(0, 44)
      Me.pnlMiktar.Name = "pnlMiktar"
      Me.pnlMiktar.Size = New System.Drawing.Size(240, 24)
      '
      'lblOncekiMiktar
      '
      Me.lblOncekiMiktar.ForeColor = System.Drawing.Color.Red
      Me.lblOncekiMiktar.Location = New System.Drawing.Point(117, 1)
      Me.lblOncekiMiktar.Name = "lblOncekiMiktar"
      Me.lblOncekiMiktar.Size = New System.Drawing.Size(108, 17)
      Me.lblOncekiMiktar.Text = "Miktar : 0"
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
      Me.lblMiktar.Location = New System.Drawing.Point(4, 1)
      Me.lblMiktar.Name = "lblMiktar"
      Me.lblMiktar.Size = New System.Drawing.Size(45, 17)
      Me.lblMiktar.Text = "Miktar"
      '
      'pnlBarkod
      '
      Me.pnlBarkod.BackColor = System.Drawing.Color.White
      Me.pnlBarkod.Controls.Add(Me.chkMiktar)
      Me.pnlBarkod.Controls.Add(Me.btnBarkodTemizle)
      Me.pnlBarkod.Controls.Add(Me.txtBarkod)
      Me.pnlBarkod.Controls.Add(Me.lblBarkod)
      Me.pnlBarkod.Dock = System.Windows.Forms.DockStyle.Top
      Me.pnlBarkod.Location = New System.Drawing.Point(0, 0)
      Me.pnlBarkod.Name = "pnlBarkod"
      Me.pnlBarkod.Size = New System.Drawing.Size(240, 44)
      '
      'chkMiktar
      '
      Me.chkMiktar.Location = New System.Drawing.Point(52, 2)
      Me.chkMiktar.Name = "chkMiktar"
      Me.chkMiktar.Size = New System.Drawing.Size(160, 17)
      Me.chkMiktar.TabIndex = 40
      Me.chkMiktar.Text = "Miktar otomatik eklensin"
      '
      'btnBarkodTemizle
      '
      Me.btnBarkodTemizle.BackColor = System.Drawing.SystemColors.ActiveCaption
      Me.btnBarkodTemizle.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
      Me.btnBarkodTemizle.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
      Me.btnBarkodTemizle.Location = New System.Drawing.Point(206, 20)
      Me.btnBarkodTemizle.Name = "btnBarkodTemizle"
      Me.btnBarkodTemizle.Size = New System.Drawing.Size(21, 23)
      Me.btnBarkodTemizle.TabIndex = 38
      Me.btnBarkodTemizle.TabStop = False
      Me.btnBarkodTemizle.Text = "T"
      '
      'txtBarkod
      '
      Me.txtBarkod.AcceptsReturn = True
      Me.txtBarkod.Location = New System.Drawing.Point(52, 20)
      Me.txtBarkod.Name = "txtBarkod"
      Me.txtBarkod.Size = New System.Drawing.Size(152, 21)
      Me.txtBarkod.TabIndex = 2
      '
      'lblBarkod
      '
      Me.lblBarkod.Location = New System.Drawing.Point(4, 22)
      Me.lblBarkod.Name = "lblBarkod"
      Me.lblBarkod.Size = New System.Drawing.Size(43, 15)
      Me.lblBarkod.Text = "Barkod"
      '
      'openfd
      '
      Me.openfd.FileName = "fenbedor_sayim.txt"
      Me.openfd.Filter = "Text Dosyaları|*.txt"
      '
      'savefd
      '
      Me.savefd.FileName = "fenbedor_sayim"
      Me.savefd.Filter = "Text Dosyaları|*.txt"
      '
      'frm_Sayim
      '
      Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
      Me.AutoScroll = True
      Me.ClientSize = New System.Drawing.Size(240, 320)
      Me.ControlBox = False
      Me.Controls.Add(Me.pnlListeyeEkle)
      Me.Controls.Add(Me.pnlButton)
      Me.KeyPreview = True
      Me.Location = New System.Drawing.Point(0, 0)
      Me.Name = "frm_Sayim"
      Me.Text = "Sayım"
      Me.TopMost = True
      Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
      Me.pnlButton.ResumeLayout(False)
      Me.pnlListeyeEkle.ResumeLayout(False)
      Me.pnlIslemler.ResumeLayout(False)
      Me.pnlToplamMiktar.ResumeLayout(False)
      Me.pnlMiktar.ResumeLayout(False)
      Me.pnlBarkod.ResumeLayout(False)
      Me.ResumeLayout(False)

   End Sub
   Friend WithEvents inputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
   Friend WithEvents btnCikis As System.Windows.Forms.Button
   Friend WithEvents pnlButton As System.Windows.Forms.Panel
   Friend WithEvents btnSakla As System.Windows.Forms.Button
   Friend WithEvents pnlListeyeEkle As System.Windows.Forms.Panel
   Friend WithEvents pnlMiktar As System.Windows.Forms.Panel
   Friend WithEvents txtMiktar As System.Windows.Forms.TextBox
   Friend WithEvents lblMiktar As System.Windows.Forms.Label
   Private WithEvents pnlBarkod As System.Windows.Forms.Panel
   Friend WithEvents txtBarkod As System.Windows.Forms.TextBox
   Friend WithEvents lblBarkod As System.Windows.Forms.Label
   Friend WithEvents btnYeni As System.Windows.Forms.Button
   Friend WithEvents btnBarkodTemizle As System.Windows.Forms.Button
   Friend WithEvents btnAc As System.Windows.Forms.Button
   Friend WithEvents openfd As System.Windows.Forms.OpenFileDialog
   Friend WithEvents savefd As System.Windows.Forms.SaveFileDialog
   Friend WithEvents pnlToplamMiktar As System.Windows.Forms.Panel
   Friend WithEvents lblToplamMiktar As System.Windows.Forms.Label
   Friend WithEvents chkMiktar As System.Windows.Forms.CheckBox
   Friend WithEvents btnGonder As System.Windows.Forms.Button
   Friend WithEvents grdListe As System.Windows.Forms.DataGrid
   Friend WithEvents grdTableStyle As System.Windows.Forms.DataGridTableStyle
   Friend WithEvents pnlIslemler As System.Windows.Forms.Panel
   Friend WithEvents btnEkle As System.Windows.Forms.Button
   Friend WithEvents btnCikar As System.Windows.Forms.Button
   Friend WithEvents btnSil As System.Windows.Forms.Button
   Friend WithEvents lblOncekiMiktar As System.Windows.Forms.Label
End Class
End Namespace
