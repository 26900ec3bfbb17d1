Namespace TORTALIX
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Giris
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
        Me.lblVersion = New System.Windows.Forms.Label
        Me.lblZimmet = New System.Windows.Forms.Label
        Me.btnTamam = New System.Windows.Forms.Button
        Me.btnVazgec = New System.Windows.Forms.Button
        Me.txtSifre = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtKullanici = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.inputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel
        Me.btnAyarlar = New System.Windows.Forms.Button
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.btnAyarlar)
        Me.Panel1.Controls.Add(Me.lblVersion)
        Me.Panel1.Controls.Add(Me.lblZimmet)
        Me.Panel1.Controls.Add(Me.btnTamam)
        Me.Panel1.Controls.Add(Me.btnVazgec)
        Me.Panel1.Controls.Add(Me.txtSifre)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.txtKullanici)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(240, 294)
        '
        'lblVersion
        '
        Me.lblVersion.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblVersion.Location = New System.Drawing.Point(6, 205)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(230, 20)
        Me.lblVersion.Text = "Versiyon : "
        '
        'lblZimmet
        '
        Me.lblZimmet.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblZimmet.Location = New System.Drawing.Point(5, 225)
        Me.lblZimmet.Name = "lblZimmet"
        Me.lblZimmet.Size = New System.Drawing.Size(230, 20)
        Me.lblZimmet.Text = "Zimmet : "
        '
        'btnTamam
        '
        Me.btnTamam.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnTamam.Enabled = False
        Me.btnTamam.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnTamam.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnTamam.Location = New System.Drawing.Point(101, 139)
        Me.btnTamam.Name = "btnTamam"
        Me.btnTamam.Size = New System.Drawing.Size(53, 21)
        Me.btnTamam.TabIndex = 31
        Me.btnTamam.TabStop = False
        Me.btnTamam.Text = "Tamam"
        '
        'btnVazgec
        '
        Me.btnVazgec.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnVazgec.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnVazgec.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnVazgec.Location = New System.Drawing.Point(157, 139)
        Me.btnVazgec.Name = "btnVazgec"
        Me.btnVazgec.Size = New System.Drawing.Size(53, 21)
        Me.btnVazgec.TabIndex = 28
        Me.btnVazgec.TabStop = False
        Me.btnVazgec.Text = "İptal"
        '
        'txtSifre
        '
        Me.txtSifre.AcceptsReturn = True
        Me.txtSifre.Location = New System.Drawing.Point(101, 115)
        Me.txtSifre.MaxLength = 10
        Me.txtSifre.Name = "txtSifre"
        Me.txtSifre.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSifre.Size = New System.Drawing.Size(109, 21)
        Me.txtSifre.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(29, 115)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 21)
        Me.Label1.Text = "Şifre"
        '
        'txtKullanici
        '
        Me.txtKullanici.Location = New System.Drawing.Point(101, 91)
        Me.txtKullanici.MaxLength = 20
        Me.txtKullanici.Name = "txtKullanici"
        Me.txtKullanici.Size = New System.Drawing.Size(109, 21)
        Me.txtKullanici.TabIndex = 2
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(29, 91)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(70, 21)
        Me.Label7.Text = "Kullanıcı Adı"
        '
        'btnAyarlar
        '
        Me.btnAyarlar.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnAyarlar.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnAyarlar.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnAyarlar.Location = New System.Drawing.Point(157, 166)
        Me.btnAyarlar.Name = "btnAyarlar"
        Me.btnAyarlar.Size = New System.Drawing.Size(53, 21)
        Me.btnAyarlar.TabIndex = 34
        Me.btnAyarlar.TabStop = False
        Me.btnAyarlar.Text = "Ayarlar"
        '
        'frm_Giris
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 294)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "frm_Giris"
        Me.Text = "GİRİŞ"
        Me.TopMost = True
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnTamam As System.Windows.Forms.Button
    Friend WithEvents btnVazgec As System.Windows.Forms.Button
    Friend WithEvents txtSifre As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtKullanici As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents inputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents lblZimmet As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents btnAyarlar As System.Windows.Forms.Button
End Class
End Namespace
