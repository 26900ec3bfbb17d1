Namespace TORTALIX
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_DepoPLRSayimGiris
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
        Me.btnRaf = New System.Windows.Forms.Button
        Me.txtRafKodu = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmbDepo = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.btnEvrakNo = New System.Windows.Forms.Button
        Me.lblEvrakNo = New System.Windows.Forms.Label
        Me.txtEvrakNo = New System.Windows.Forms.TextBox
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
        Me.Panel1.Controls.Add(Me.btnRaf)
        Me.Panel1.Controls.Add(Me.txtRafKodu)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.cmbDepo)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.btnEvrakNo)
        Me.Panel1.Controls.Add(Me.lblEvrakNo)
        Me.Panel1.Controls.Add(Me.txtEvrakNo)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(240, 271)
        '
        'btnRaf
        '
        Me.btnRaf.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnRaf.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnRaf.Location = New System.Drawing.Point(202, 109)
        Me.btnRaf.Name = "btnRaf"
        Me.btnRaf.Size = New System.Drawing.Size(21, 22)
        Me.btnRaf.TabIndex = 30
        Me.btnRaf.TabStop = False
        Me.btnRaf.Text = "..."
        '
        'txtRafKodu
        '
        Me.txtRafKodu.Location = New System.Drawing.Point(69, 109)
        Me.txtRafKodu.MaxLength = 11
        Me.txtRafKodu.Name = "txtRafKodu"
        Me.txtRafKodu.Size = New System.Drawing.Size(131, 21)
        Me.txtRafKodu.TabIndex = 29
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 109)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 19)
        Me.Label4.Text = "Raf"
        '
        'cmbDepo
        '
        Me.cmbDepo.Location = New System.Drawing.Point(69, 84)
        Me.cmbDepo.Name = "cmbDepo"
        Me.cmbDepo.Size = New System.Drawing.Size(155, 22)
        Me.cmbDepo.TabIndex = 28
        '
        'Label5
        '
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(8, 84)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(76, 21)
        Me.Label5.Text = "Depo"
        '
        'btnEvrakNo
        '
        Me.btnEvrakNo.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnEvrakNo.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnEvrakNo.Location = New System.Drawing.Point(202, 133)
        Me.btnEvrakNo.Name = "btnEvrakNo"
        Me.btnEvrakNo.Size = New System.Drawing.Size(21, 22)
        Me.btnEvrakNo.TabIndex = 14
        Me.btnEvrakNo.TabStop = False
        Me.btnEvrakNo.Text = "..."
        '
        'lblEvrakNo
        '
        Me.lblEvrakNo.Location = New System.Drawing.Point(8, 133)
        Me.lblEvrakNo.Name = "lblEvrakNo"
        Me.lblEvrakNo.Size = New System.Drawing.Size(54, 21)
        Me.lblEvrakNo.Text = "Evrak No"
        '
        'txtEvrakNo
        '
        Me.txtEvrakNo.Location = New System.Drawing.Point(69, 133)
        Me.txtEvrakNo.MaxLength = 13
        Me.txtEvrakNo.Name = "txtEvrakNo"
        Me.txtEvrakNo.Size = New System.Drawing.Size(131, 21)
        Me.txtEvrakNo.TabIndex = 3
        '
        'frm_DepoPLRSayimGiris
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
        Me.Name = "frm_DepoPLRSayimGiris"
        Me.Text = "Depo Raf Sayımı"
        Me.TopMost = True
        Me.pnlButton.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlButton As System.Windows.Forms.Panel
    Friend WithEvents btnCikis As System.Windows.Forms.Button
    Friend WithEvents btnYeni As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblEvrakNo As System.Windows.Forms.Label
    Friend WithEvents txtEvrakNo As System.Windows.Forms.TextBox
    Friend WithEvents btnEvrakNo As System.Windows.Forms.Button
    Friend WithEvents btnRaf As System.Windows.Forms.Button
    Friend WithEvents txtRafKodu As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbDepo As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label

End Class
End Namespace
