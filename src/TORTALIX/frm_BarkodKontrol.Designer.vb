Namespace TORTALIX
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_BarkodKontrol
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
        Me.btnCikis = New System.Windows.Forms.Button
        Me.pnlButton = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.lblBarkod = New System.Windows.Forms.Label
        Me.lblBirim = New System.Windows.Forms.Label
        Me.lblStokKodu = New System.Windows.Forms.Label
        Me.lblStokAdi = New System.Windows.Forms.Label
        Me.txtBarkod = New System.Windows.Forms.TextBox
        Me.pnlButton.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCikis
        '
        Me.btnCikis.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnCikis.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnCikis.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnCikis.Location = New System.Drawing.Point(190, 1)
        Me.btnCikis.Name = "btnCikis"
        Me.btnCikis.Size = New System.Drawing.Size(45, 21)
        Me.btnCikis.TabIndex = 3
        Me.btnCikis.TabStop = False
        Me.btnCikis.Text = "Çıkış"
        '
        'pnlButton
        '
        Me.pnlButton.BackColor = System.Drawing.Color.White
        Me.pnlButton.Controls.Add(Me.btnCikis)
        Me.pnlButton.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButton.Location = New System.Drawing.Point(0, 271)
        Me.pnlButton.Name = "pnlButton"
        Me.pnlButton.Size = New System.Drawing.Size(240, 23)
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Black
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Location = New System.Drawing.Point(17, 17)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(196, 199)
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BackColor = System.Drawing.Color.White
        Me.Panel3.Controls.Add(Me.lblBarkod)
        Me.Panel3.Controls.Add(Me.lblBirim)
        Me.Panel3.Controls.Add(Me.lblStokKodu)
        Me.Panel3.Controls.Add(Me.lblStokAdi)
        Me.Panel3.Controls.Add(Me.txtBarkod)
        Me.Panel3.Location = New System.Drawing.Point(1, 1)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(194, 197)
        '
        'lblBarkod
        '
        Me.lblBarkod.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblBarkod.Location = New System.Drawing.Point(24, 42)
        Me.lblBarkod.Name = "lblBarkod"
        Me.lblBarkod.Size = New System.Drawing.Size(145, 20)
        Me.lblBarkod.Text = "8691190090210"
        '
        'lblBirim
        '
        Me.lblBirim.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblBirim.Location = New System.Drawing.Point(24, 62)
        Me.lblBirim.Name = "lblBirim"
        Me.lblBirim.Size = New System.Drawing.Size(145, 20)
        Me.lblBirim.Text = "ADET"
        '
        'lblStokKodu
        '
        Me.lblStokKodu.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblStokKodu.Location = New System.Drawing.Point(24, 82)
        Me.lblStokKodu.Name = "lblStokKodu"
        Me.lblStokKodu.Size = New System.Drawing.Size(145, 20)
        Me.lblStokKodu.Text = "1HA.R.PSH.208Ü"
        '
        'lblStokAdi
        '
        Me.lblStokAdi.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblStokAdi.ForeColor = System.Drawing.Color.Red
        Me.lblStokAdi.Location = New System.Drawing.Point(24, 102)
        Me.lblStokAdi.Name = "lblStokAdi"
        Me.lblStokAdi.Size = New System.Drawing.Size(145, 93)
        Me.lblStokAdi.Text = "G.R. BEAUTY ULTRA DIAMONDS VOLUME LIPGLOSS NO:101"
        '
        'txtBarkod
        '
        Me.txtBarkod.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtBarkod.Location = New System.Drawing.Point(24, 18)
        Me.txtBarkod.MaxLength = 13
        Me.txtBarkod.Name = "txtBarkod"
        Me.txtBarkod.Size = New System.Drawing.Size(145, 21)
        Me.txtBarkod.TabIndex = 0
        Me.txtBarkod.Text = "8691190090210"
        '
        'frm_BarkodKontrol
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(240, 294)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlButton)
        Me.Controls.Add(Me.Panel2)
        Me.KeyPreview = True
        Me.Name = "frm_BarkodKontrol"
        Me.Text = "Barkod Kontrol"
        Me.TopMost = True
        Me.pnlButton.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCikis As System.Windows.Forms.Button
    Friend WithEvents pnlButton As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents lblStokAdi As System.Windows.Forms.Label
    Friend WithEvents txtBarkod As System.Windows.Forms.TextBox
    Friend WithEvents lblStokKodu As System.Windows.Forms.Label
    Friend WithEvents lblBirim As System.Windows.Forms.Label
    Friend WithEvents lblBarkod As System.Windows.Forms.Label
End Class
End Namespace
