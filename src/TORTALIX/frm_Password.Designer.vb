Namespace TORTALIX
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Password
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.btnTamam = New System.Windows.Forms.Button
        Me.btnVazgec = New System.Windows.Forms.Button
        Me.inputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(63, 91)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(124, 21)
        Me.Label1.Text = "Yönetici şifresi giriniz"
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(42, 115)
        Me.txtPassword.MaxLength = 13
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(157, 21)
        Me.txtPassword.TabIndex = 4
        '
        'btnTamam
        '
        Me.btnTamam.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnTamam.Enabled = False
        Me.btnTamam.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnTamam.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnTamam.Location = New System.Drawing.Point(66, 142)
        Me.btnTamam.Name = "btnTamam"
        Me.btnTamam.Size = New System.Drawing.Size(53, 21)
        Me.btnTamam.TabIndex = 32
        Me.btnTamam.TabStop = False
        Me.btnTamam.Text = "Tamam"
        '
        'btnVazgec
        '
        Me.btnVazgec.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnVazgec.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnVazgec.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnVazgec.Location = New System.Drawing.Point(125, 142)
        Me.btnVazgec.Name = "btnVazgec"
        Me.btnVazgec.Size = New System.Drawing.Size(53, 21)
        Me.btnVazgec.TabIndex = 34
        Me.btnVazgec.TabStop = False
        Me.btnVazgec.Text = "İptal"
        '
        'inputPanel1
        '
        Me.inputPanel1.Enabled = True
        '
        'frm_Password
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(240, 294)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnVazgec)
        Me.Controls.Add(Me.btnTamam)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.Label1)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "frm_Password"
        Me.Text = "ÇIKIŞ"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents btnTamam As System.Windows.Forms.Button
    Friend WithEvents btnVazgec As System.Windows.Forms.Button
    Friend WithEvents inputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
End Class
End Namespace
