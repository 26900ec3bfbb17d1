Namespace TORTALIX
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_UrunBozmaGiris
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
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnTamam = New System.Windows.Forms.Button
        Me.btnEvrakNo = New System.Windows.Forms.Button
        Me.txtEvrakNo = New System.Windows.Forms.TextBox
        Me.lblEvrakNo = New System.Windows.Forms.Label
        Me.txtEvrakSeri = New System.Windows.Forms.TextBox
        Me.lblBarkod = New System.Windows.Forms.Label
        Me.txtBarkod = New System.Windows.Forms.TextBox
        Me.pnlButton.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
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
        'btnYeni
        '
        Me.btnYeni.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnYeni.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnYeni.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnYeni.Location = New System.Drawing.Point(121, 1)
        Me.btnYeni.Name = "btnYeni"
        Me.btnYeni.Size = New System.Drawing.Size(72, 21)
        Me.btnYeni.TabIndex = 2
        Me.btnYeni.TabStop = False
        Me.btnYeni.Text = "Yeni Giriş"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.btnTamam)
        Me.Panel1.Controls.Add(Me.btnEvrakNo)
        Me.Panel1.Controls.Add(Me.txtEvrakNo)
        Me.Panel1.Controls.Add(Me.lblEvrakNo)
        Me.Panel1.Controls.Add(Me.txtEvrakSeri)
        Me.Panel1.Controls.Add(Me.lblBarkod)
        Me.Panel1.Controls.Add(Me.txtBarkod)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(240, 271)
        '
        'btnTamam
        '
        Me.btnTamam.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnTamam.Enabled = False
        Me.btnTamam.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnTamam.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnTamam.Location = New System.Drawing.Point(105, 184)
        Me.btnTamam.Name = "btnTamam"
        Me.btnTamam.Size = New System.Drawing.Size(68, 21)
        Me.btnTamam.TabIndex = 18
        Me.btnTamam.TabStop = False
        Me.btnTamam.Text = "Tamam"
        Me.btnTamam.Visible = False
        '
        'btnEvrakNo
        '
        Me.btnEvrakNo.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnEvrakNo.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnEvrakNo.Location = New System.Drawing.Point(174, 157)
        Me.btnEvrakNo.Name = "btnEvrakNo"
        Me.btnEvrakNo.Size = New System.Drawing.Size(21, 23)
        Me.btnEvrakNo.TabIndex = 15
        Me.btnEvrakNo.TabStop = False
        Me.btnEvrakNo.Text = "..."
        '
        'txtEvrakNo
        '
        Me.txtEvrakNo.Location = New System.Drawing.Point(105, 157)
        Me.txtEvrakNo.MaxLength = 10
        Me.txtEvrakNo.Name = "txtEvrakNo"
        Me.txtEvrakNo.Size = New System.Drawing.Size(68, 21)
        Me.txtEvrakNo.TabIndex = 11
        '
        'lblEvrakNo
        '
        Me.lblEvrakNo.Location = New System.Drawing.Point(15, 136)
        Me.lblEvrakNo.Name = "lblEvrakNo"
        Me.lblEvrakNo.Size = New System.Drawing.Size(199, 18)
        Me.lblEvrakNo.Text = "Evrak Numarasından Fiş Çağırma"
        '
        'txtEvrakSeri
        '
        Me.txtEvrakSeri.Location = New System.Drawing.Point(38, 157)
        Me.txtEvrakSeri.MaxLength = 10
        Me.txtEvrakSeri.Name = "txtEvrakSeri"
        Me.txtEvrakSeri.ReadOnly = True
        Me.txtEvrakSeri.Size = New System.Drawing.Size(61, 21)
        Me.txtEvrakSeri.TabIndex = 9
        Me.txtEvrakSeri.Text = "VRM"
        '
        'lblBarkod
        '
        Me.lblBarkod.Location = New System.Drawing.Point(15, 85)
        Me.lblBarkod.Name = "lblBarkod"
        Me.lblBarkod.Size = New System.Drawing.Size(176, 19)
        Me.lblBarkod.Text = "Barkoddan Fiş Çağırma"
        '
        'txtBarkod
        '
        Me.txtBarkod.AcceptsReturn = True
        Me.txtBarkod.Location = New System.Drawing.Point(38, 107)
        Me.txtBarkod.MaxLength = 13
        Me.txtBarkod.Name = "txtBarkod"
        Me.txtBarkod.Size = New System.Drawing.Size(157, 21)
        Me.txtBarkod.TabIndex = 8
        '
        'frm_UrunBozmaGiris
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
        Me.Name = "frm_UrunBozmaGiris"
        Me.Text = "Ürün Bozma"
        Me.TopMost = True
        Me.pnlButton.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlButton As System.Windows.Forms.Panel
    Friend WithEvents btnCikis As System.Windows.Forms.Button
    Friend WithEvents btnYeni As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtEvrakNo As System.Windows.Forms.TextBox
    Friend WithEvents lblEvrakNo As System.Windows.Forms.Label
    Friend WithEvents txtEvrakSeri As System.Windows.Forms.TextBox
    Friend WithEvents lblBarkod As System.Windows.Forms.Label
    Friend WithEvents txtBarkod As System.Windows.Forms.TextBox
    Friend WithEvents btnEvrakNo As System.Windows.Forms.Button
    Friend WithEvents btnTamam As System.Windows.Forms.Button
End Class
End Namespace
