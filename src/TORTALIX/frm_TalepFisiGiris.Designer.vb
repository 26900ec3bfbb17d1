Namespace TORTALIX
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_TalepFisiGiris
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
        Me.btnEvrakNo = New System.Windows.Forms.Button
        Me.lblEvrakNo = New System.Windows.Forms.Label
        Me.txtEvrakNo = New System.Windows.Forms.TextBox
        Me.btnYeni = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.pnlButton = New System.Windows.Forms.Panel
        Me.btnCikis = New System.Windows.Forms.Button
        Me.Panel1.SuspendLayout()
        Me.pnlButton.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnEvrakNo
        '
        Me.btnEvrakNo.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnEvrakNo.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnEvrakNo.Location = New System.Drawing.Point(200, 140)
        Me.btnEvrakNo.Name = "btnEvrakNo"
        Me.btnEvrakNo.Size = New System.Drawing.Size(21, 23)
        Me.btnEvrakNo.TabIndex = 14
        Me.btnEvrakNo.TabStop = False
        Me.btnEvrakNo.Text = "..."
        Me.btnEvrakNo.Visible = False
        '
        'lblEvrakNo
        '
        Me.lblEvrakNo.Location = New System.Drawing.Point(96, 116)
        Me.lblEvrakNo.Name = "lblEvrakNo"
        Me.lblEvrakNo.Size = New System.Drawing.Size(54, 21)
        Me.lblEvrakNo.Text = "Evrak No"
        '
        'txtEvrakNo
        '
        Me.txtEvrakNo.Location = New System.Drawing.Point(42, 140)
        Me.txtEvrakNo.MaxLength = 13
        Me.txtEvrakNo.Name = "txtEvrakNo"
        Me.txtEvrakNo.Size = New System.Drawing.Size(157, 21)
        Me.txtEvrakNo.TabIndex = 3
        '
        'btnYeni
        '
        Me.btnYeni.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnYeni.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnYeni.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnYeni.Location = New System.Drawing.Point(103, 1)
        Me.btnYeni.Name = "btnYeni"
        Me.btnYeni.Size = New System.Drawing.Size(90, 21)
        Me.btnYeni.TabIndex = 2
        Me.btnYeni.TabStop = False
        Me.btnYeni.Text = "Yeni Fiş Girişi"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.btnEvrakNo)
        Me.Panel1.Controls.Add(Me.lblEvrakNo)
        Me.Panel1.Controls.Add(Me.txtEvrakNo)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(240, 271)
        '
        'pnlButton
        '
        Me.pnlButton.BackColor = System.Drawing.Color.White
        Me.pnlButton.Controls.Add(Me.btnCikis)
        Me.pnlButton.Controls.Add(Me.btnYeni)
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
        Me.btnCikis.Location = New System.Drawing.Point(194, 1)
        Me.btnCikis.Name = "btnCikis"
        Me.btnCikis.Size = New System.Drawing.Size(45, 21)
        Me.btnCikis.TabIndex = 3
        Me.btnCikis.TabStop = False
        Me.btnCikis.Text = "Çıkış"
        '
        'frm_TalepFisiGiris
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 294)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlButton)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "frm_TalepFisiGiris"
        Me.Text = "Talep Fişi Girişi"
        Me.TopMost = True
        Me.Panel1.ResumeLayout(False)
        Me.pnlButton.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnEvrakNo As System.Windows.Forms.Button
    Friend WithEvents lblEvrakNo As System.Windows.Forms.Label
    Friend WithEvents txtEvrakNo As System.Windows.Forms.TextBox
    Friend WithEvents btnYeni As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pnlButton As System.Windows.Forms.Panel
    Friend WithEvents btnCikis As System.Windows.Forms.Button
End Class
End Namespace
