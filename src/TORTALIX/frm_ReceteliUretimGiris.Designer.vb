Namespace TORTALIX
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_ReceteliUretimGiris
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
        Me.btnYeni = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtIsEmriNo = New System.Windows.Forms.TextBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblIsEmriNo = New System.Windows.Forms.Label
        Me.txtIsEmriNoBar = New System.Windows.Forms.TextBox
        Me.pnlButton.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlButton
        '
        Me.pnlButton.BackColor = System.Drawing.Color.White
        Me.pnlButton.Controls.Add(Me.btnCikis)
        Me.pnlButton.Controls.Add(Me.btnYeni)
        Me.pnlButton.Location = New System.Drawing.Point(0, 206)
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
        'btnYeni
        '
        Me.btnYeni.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnYeni.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnYeni.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnYeni.Location = New System.Drawing.Point(70, 1)
        Me.btnYeni.Name = "btnYeni"
        Me.btnYeni.Size = New System.Drawing.Size(123, 21)
        Me.btnYeni.TabIndex = 2
        Me.btnYeni.TabStop = False
        Me.btnYeni.Text = "Yeni Üretim Fiş Girişi"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(38, 136)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(164, 18)
        Me.Label1.Text = "Koddan İş Emri Çağırma"
        '
        'txtIsEmriNo
        '
        Me.txtIsEmriNo.Location = New System.Drawing.Point(38, 156)
        Me.txtIsEmriNo.MaxLength = 10
        Me.txtIsEmriNo.Name = "txtIsEmriNo"
        Me.txtIsEmriNo.Size = New System.Drawing.Size(157, 21)
        Me.txtIsEmriNo.TabIndex = 9
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.txtIsEmriNo)
        Me.Panel1.Controls.Add(Me.lblIsEmriNo)
        Me.Panel1.Controls.Add(Me.txtIsEmriNoBar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(240, 294)
        '
        'lblIsEmriNo
        '
        Me.lblIsEmriNo.Location = New System.Drawing.Point(38, 86)
        Me.lblIsEmriNo.Name = "lblIsEmriNo"
        Me.lblIsEmriNo.Size = New System.Drawing.Size(176, 19)
        Me.lblIsEmriNo.Text = "Barkoddan İş Emri Çağırma"
        '
        'txtIsEmriNoBar
        '
        Me.txtIsEmriNoBar.AcceptsReturn = True
        Me.txtIsEmriNoBar.Location = New System.Drawing.Point(38, 107)
        Me.txtIsEmriNoBar.MaxLength = 13
        Me.txtIsEmriNoBar.Name = "txtIsEmriNoBar"
        Me.txtIsEmriNoBar.Size = New System.Drawing.Size(157, 21)
        Me.txtIsEmriNoBar.TabIndex = 8
        '
        'frm_ReceteliUretimGiris
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 294)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlButton)
        Me.Controls.Add(Me.Panel1)
        Me.KeyPreview = True
        Me.Name = "frm_ReceteliUretimGiris"
        Me.Text = "Reçeteli Üretim"
        Me.TopMost = True
        Me.pnlButton.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlButton As System.Windows.Forms.Panel
    Friend WithEvents btnCikis As System.Windows.Forms.Button
    Friend WithEvents btnYeni As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtIsEmriNo As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblIsEmriNo As System.Windows.Forms.Label
    Friend WithEvents txtIsEmriNoBar As System.Windows.Forms.TextBox
End Class
End Namespace
