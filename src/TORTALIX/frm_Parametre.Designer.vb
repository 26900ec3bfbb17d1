Namespace TORTALIX
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Parametre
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
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.optMinerex = New System.Windows.Forms.RadioButton
        Me.optGolden = New System.Windows.Forms.RadioButton
        Me.lblIP = New System.Windows.Forms.Label
        Me.btnTest2 = New System.Windows.Forms.Button
        Me.txtIP2 = New System.Windows.Forms.TextBox
        Me.btnIptal = New System.Windows.Forms.Button
        Me.btnTamam = New System.Windows.Forms.Button
        Me.btnTest1 = New System.Windows.Forms.Button
        Me.txtIP1 = New System.Windows.Forms.TextBox
        Me.lblBarkod = New System.Windows.Forms.Label
        Me.inputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel
        Me.optKimya = New System.Windows.Forms.RadioButton
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.optKimya)
        Me.Panel1.Controls.Add(Me.optMinerex)
        Me.Panel1.Controls.Add(Me.optGolden)
        Me.Panel1.Controls.Add(Me.lblIP)
        Me.Panel1.Controls.Add(Me.btnTest2)
        Me.Panel1.Controls.Add(Me.txtIP2)
        Me.Panel1.Controls.Add(Me.btnIptal)
        Me.Panel1.Controls.Add(Me.btnTamam)
        Me.Panel1.Controls.Add(Me.btnTest1)
        Me.Panel1.Controls.Add(Me.txtIP1)
        Me.Panel1.Controls.Add(Me.lblBarkod)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(240, 294)
        '
        'optMinerex
        '
        Me.optMinerex.Location = New System.Drawing.Point(49, 47)
        Me.optMinerex.Name = "optMinerex"
        Me.optMinerex.Size = New System.Drawing.Size(100, 20)
        Me.optMinerex.TabIndex = 14
        Me.optMinerex.TabStop = False
        Me.optMinerex.Tag = "GALVENEX"
        Me.optMinerex.Text = "MINEREX"
        '
        'optGolden
        '
        Me.optGolden.Checked = True
        Me.optGolden.Location = New System.Drawing.Point(49, 21)
        Me.optGolden.Name = "optGolden"
        Me.optGolden.Size = New System.Drawing.Size(100, 20)
        Me.optGolden.TabIndex = 13
        Me.optGolden.TabStop = False
        Me.optGolden.Tag = "GOLDEN"
        Me.optGolden.Text = "FENBEDOR"
        '
        'lblIP
        '
        Me.lblIP.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblIP.Location = New System.Drawing.Point(5, 235)
        Me.lblIP.Name = "lblIP"
        Me.lblIP.Size = New System.Drawing.Size(230, 20)
        Me.lblIP.Text = "IP : "
        '
        'btnTest2
        '
        Me.btnTest2.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnTest2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnTest2.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnTest2.Location = New System.Drawing.Point(164, 156)
        Me.btnTest2.Name = "btnTest2"
        Me.btnTest2.Size = New System.Drawing.Size(48, 21)
        Me.btnTest2.TabIndex = 11
        Me.btnTest2.TabStop = False
        Me.btnTest2.Text = "Test Et"
        '
        'txtIP2
        '
        Me.txtIP2.AcceptsReturn = True
        Me.txtIP2.Location = New System.Drawing.Point(49, 156)
        Me.txtIP2.Name = "txtIP2"
        Me.txtIP2.Size = New System.Drawing.Size(109, 21)
        Me.txtIP2.TabIndex = 10
        Me.txtIP2.Text = "192.168.10.160"
        '
        'btnIptal
        '
        Me.btnIptal.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnIptal.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnIptal.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnIptal.Location = New System.Drawing.Point(106, 183)
        Me.btnIptal.Name = "btnIptal"
        Me.btnIptal.Size = New System.Drawing.Size(52, 21)
        Me.btnIptal.TabIndex = 8
        Me.btnIptal.TabStop = False
        Me.btnIptal.Text = "İptal"
        '
        'btnTamam
        '
        Me.btnTamam.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnTamam.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnTamam.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnTamam.Location = New System.Drawing.Point(49, 183)
        Me.btnTamam.Name = "btnTamam"
        Me.btnTamam.Size = New System.Drawing.Size(52, 21)
        Me.btnTamam.TabIndex = 7
        Me.btnTamam.TabStop = False
        Me.btnTamam.Text = "Tamam"
        '
        'btnTest1
        '
        Me.btnTest1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnTest1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnTest1.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnTest1.Location = New System.Drawing.Point(164, 129)
        Me.btnTest1.Name = "btnTest1"
        Me.btnTest1.Size = New System.Drawing.Size(48, 21)
        Me.btnTest1.TabIndex = 6
        Me.btnTest1.TabStop = False
        Me.btnTest1.Text = "Test Et"
        '
        'txtIP1
        '
        Me.txtIP1.AcceptsReturn = True
        Me.txtIP1.Location = New System.Drawing.Point(49, 129)
        Me.txtIP1.Name = "txtIP1"
        Me.txtIP1.Size = New System.Drawing.Size(109, 21)
        Me.txtIP1.TabIndex = 4
        Me.txtIP1.Text = "192.168.10.2"
        '
        'lblBarkod
        '
        Me.lblBarkod.Location = New System.Drawing.Point(49, 107)
        Me.lblBarkod.Name = "lblBarkod"
        Me.lblBarkod.Size = New System.Drawing.Size(109, 19)
        Me.lblBarkod.Text = "Server IP"
        Me.lblBarkod.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'optKimya
        '
        Me.optKimya.Location = New System.Drawing.Point(49, 73)
        Me.optKimya.Name = "optKimya"
        Me.optKimya.Size = New System.Drawing.Size(100, 20)
        Me.optKimya.TabIndex = 17
        Me.optKimya.TabStop = False
        Me.optKimya.Tag = "ERKULKIMYA"
        Me.optKimya.Text = "FENBEDOR KIMYA"
        '
        'frm_Parametre
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 294)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.KeyPreview = True
        Me.Name = "frm_Parametre"
        Me.Text = "Parametre"
        Me.TopMost = True
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtIP1 As System.Windows.Forms.TextBox
    Friend WithEvents lblBarkod As System.Windows.Forms.Label
    Friend WithEvents btnTest1 As System.Windows.Forms.Button
    Friend WithEvents btnIptal As System.Windows.Forms.Button
    Friend WithEvents btnTamam As System.Windows.Forms.Button
    Friend WithEvents inputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents btnTest2 As System.Windows.Forms.Button
    Friend WithEvents txtIP2 As System.Windows.Forms.TextBox
    Friend WithEvents lblIP As System.Windows.Forms.Label
    Friend WithEvents optMinerex As System.Windows.Forms.RadioButton
    Friend WithEvents optGolden As System.Windows.Forms.RadioButton
    Friend WithEvents optKimya As System.Windows.Forms.RadioButton
End Class
End Namespace
