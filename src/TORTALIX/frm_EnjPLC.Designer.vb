Namespace TORTALIX
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_EnjPLC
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
        Me.txtCalGoz = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.btnCikis = New System.Windows.Forms.Button
        Me.txtTopGoz = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.lblTxtPer2Adi = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblTxtPer1Adi = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.btnPer2Sil = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtPer2 = New System.Windows.Forms.TextBox
        Me.btnPer1Sil = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtPer1 = New System.Windows.Forms.TextBox
        Me.btnGonder = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblTxtUrun = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.btnTemizle = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnUrunSil = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtUrunBarkod = New System.Windows.Forms.TextBox
        Me.pnlButton = New System.Windows.Forms.Panel
        Me.txtMakine = New System.Windows.Forms.TextBox
        Me.btnMakineSil = New System.Windows.Forms.Button
        Me.lbltxtMakine = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.pnlButton.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtCalGoz
        '
        Me.txtCalGoz.Location = New System.Drawing.Point(128, 235)
        Me.txtCalGoz.MaxLength = 13
        Me.txtCalGoz.Name = "txtCalGoz"
        Me.txtCalGoz.Size = New System.Drawing.Size(102, 21)
        Me.txtCalGoz.TabIndex = 5
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(3, 235)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(118, 21)
        Me.Label10.Text = "Çalışan Göz Sayısı"
        '
        'btnCikis
        '
        Me.btnCikis.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnCikis.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnCikis.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnCikis.Location = New System.Drawing.Point(194, 1)
        Me.btnCikis.Name = "btnCikis"
        Me.btnCikis.Size = New System.Drawing.Size(45, 21)
        Me.btnCikis.TabIndex = 4
        Me.btnCikis.TabStop = False
        Me.btnCikis.Text = "Çıkış"
        '
        'txtTopGoz
        '
        Me.txtTopGoz.Location = New System.Drawing.Point(128, 213)
        Me.txtTopGoz.MaxLength = 13
        Me.txtTopGoz.Name = "txtTopGoz"
        Me.txtTopGoz.Size = New System.Drawing.Size(102, 21)
        Me.txtTopGoz.TabIndex = 4
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(3, 214)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(118, 21)
        Me.Label7.Text = "Toplam Göz Sayısı"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(2, 189)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(58, 21)
        Me.Label9.Text = "Adı"
        '
        'lblTxtPer2Adi
        '
        Me.lblTxtPer2Adi.ForeColor = System.Drawing.Color.Red
        Me.lblTxtPer2Adi.Location = New System.Drawing.Point(71, 190)
        Me.lblTxtPer2Adi.Name = "lblTxtPer2Adi"
        Me.lblTxtPer2Adi.Size = New System.Drawing.Size(158, 21)
        Me.lblTxtPer2Adi.Tag = "0"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(70, 189)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(160, 23)
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(3, 143)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(58, 21)
        Me.Label5.Text = "Adı"
        '
        'lblTxtPer1Adi
        '
        Me.lblTxtPer1Adi.ForeColor = System.Drawing.Color.Red
        Me.lblTxtPer1Adi.Location = New System.Drawing.Point(71, 143)
        Me.lblTxtPer1Adi.Name = "lblTxtPer1Adi"
        Me.lblTxtPer1Adi.Size = New System.Drawing.Size(158, 21)
        Me.lblTxtPer1Adi.Tag = "0"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(70, 142)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(160, 23)
        '
        'btnPer2Sil
        '
        Me.btnPer2Sil.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnPer2Sil.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnPer2Sil.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnPer2Sil.Location = New System.Drawing.Point(204, 166)
        Me.btnPer2Sil.Name = "btnPer2Sil"
        Me.btnPer2Sil.Size = New System.Drawing.Size(26, 23)
        Me.btnPer2Sil.TabIndex = 124
        Me.btnPer2Sil.TabStop = False
        Me.btnPer2Sil.Text = "Sil"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(2, 165)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(62, 21)
        Me.Label4.Text = "Personel 2"
        '
        'txtPer2
        '
        Me.txtPer2.Location = New System.Drawing.Point(70, 166)
        Me.txtPer2.MaxLength = 13
        Me.txtPer2.Name = "txtPer2"
        Me.txtPer2.Size = New System.Drawing.Size(132, 21)
        Me.txtPer2.TabIndex = 3
        '
        'btnPer1Sil
        '
        Me.btnPer1Sil.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnPer1Sil.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnPer1Sil.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnPer1Sil.Location = New System.Drawing.Point(204, 119)
        Me.btnPer1Sil.Name = "btnPer1Sil"
        Me.btnPer1Sil.Size = New System.Drawing.Size(26, 23)
        Me.btnPer1Sil.TabIndex = 123
        Me.btnPer1Sil.TabStop = False
        Me.btnPer1Sil.Text = "Sil"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(3, 119)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 21)
        Me.Label3.Text = "Personel 1"
        '
        'txtPer1
        '
        Me.txtPer1.Location = New System.Drawing.Point(70, 119)
        Me.txtPer1.MaxLength = 13
        Me.txtPer1.Name = "txtPer1"
        Me.txtPer1.Size = New System.Drawing.Size(132, 21)
        Me.txtPer1.TabIndex = 2
        '
        'btnGonder
        '
        Me.btnGonder.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnGonder.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnGonder.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnGonder.Location = New System.Drawing.Point(132, 1)
        Me.btnGonder.Name = "btnGonder"
        Me.btnGonder.Size = New System.Drawing.Size(60, 21)
        Me.btnGonder.TabIndex = 3
        Me.btnGonder.TabStop = False
        Me.btnGonder.Text = "Gönder"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(4, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 46)
        Me.Label2.Text = "Kodu" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Adı"
        '
        'lblTxtUrun
        '
        Me.lblTxtUrun.ForeColor = System.Drawing.Color.Red
        Me.lblTxtUrun.Location = New System.Drawing.Point(71, 72)
        Me.lblTxtUrun.Name = "lblTxtUrun"
        Me.lblTxtUrun.Size = New System.Drawing.Size(158, 45)
        Me.lblTxtUrun.Tag = "0"
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(70, 71)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(160, 47)
        '
        'btnTemizle
        '
        Me.btnTemizle.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnTemizle.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnTemizle.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnTemizle.Location = New System.Drawing.Point(70, 1)
        Me.btnTemizle.Name = "btnTemizle"
        Me.btnTemizle.Size = New System.Drawing.Size(60, 21)
        Me.btnTemizle.TabIndex = 5
        Me.btnTemizle.TabStop = False
        Me.btnTemizle.Text = "Temizle"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(3, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 21)
        Me.Label1.Text = "Makine"
        '
        'btnUrunSil
        '
        Me.btnUrunSil.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnUrunSil.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnUrunSil.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnUrunSil.Location = New System.Drawing.Point(204, 48)
        Me.btnUrunSil.Name = "btnUrunSil"
        Me.btnUrunSil.Size = New System.Drawing.Size(26, 23)
        Me.btnUrunSil.TabIndex = 122
        Me.btnUrunSil.TabStop = False
        Me.btnUrunSil.Text = "Sil"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(3, 48)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(58, 21)
        Me.Label6.Text = "Ürün"
        '
        'txtUrunBarkod
        '
        Me.txtUrunBarkod.Location = New System.Drawing.Point(70, 48)
        Me.txtUrunBarkod.MaxLength = 13
        Me.txtUrunBarkod.Name = "txtUrunBarkod"
        Me.txtUrunBarkod.Size = New System.Drawing.Size(132, 21)
        Me.txtUrunBarkod.TabIndex = 1
        '
        'pnlButton
        '
        Me.pnlButton.BackColor = System.Drawing.Color.White
        Me.pnlButton.Controls.Add(Me.btnTemizle)
        Me.pnlButton.Controls.Add(Me.btnGonder)
        Me.pnlButton.Controls.Add(Me.btnCikis)
        Me.pnlButton.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButton.Location = New System.Drawing.Point(0, 297)
        Me.pnlButton.Name = "pnlButton"
        Me.pnlButton.Size = New System.Drawing.Size(240, 23)
        '
        'txtMakine
        '
        Me.txtMakine.Location = New System.Drawing.Point(70, 1)
        Me.txtMakine.MaxLength = 13
        Me.txtMakine.Name = "txtMakine"
        Me.txtMakine.Size = New System.Drawing.Size(132, 21)
        Me.txtMakine.TabIndex = 0
        '
        'btnMakineSil
        '
        Me.btnMakineSil.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnMakineSil.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnMakineSil.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnMakineSil.Location = New System.Drawing.Point(204, 1)
        Me.btnMakineSil.Name = "btnMakineSil"
        Me.btnMakineSil.Size = New System.Drawing.Size(26, 23)
        Me.btnMakineSil.TabIndex = 144
        Me.btnMakineSil.TabStop = False
        Me.btnMakineSil.Text = "Sil"
        '
        'lbltxtMakine
        '
        Me.lbltxtMakine.ForeColor = System.Drawing.Color.Red
        Me.lbltxtMakine.Location = New System.Drawing.Point(71, 25)
        Me.lbltxtMakine.Name = "lbltxtMakine"
        Me.lbltxtMakine.Size = New System.Drawing.Size(158, 21)
        Me.lbltxtMakine.Tag = "0"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(70, 24)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(160, 23)
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(4, 25)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(58, 21)
        Me.Label12.Text = "Adı"
        '
        'frm_EnjPLC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(240, 320)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.lbltxtMakine)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.btnMakineSil)
        Me.Controls.Add(Me.txtMakine)
        Me.Controls.Add(Me.txtCalGoz)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtTopGoz)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.lblTxtPer2Adi)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblTxtPer1Adi)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.btnPer2Sil)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtPer2)
        Me.Controls.Add(Me.btnPer1Sil)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtPer1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblTxtUrun)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnUrunSil)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtUrunBarkod)
        Me.Controls.Add(Me.pnlButton)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(0, 0)
        Me.Name = "frm_EnjPLC"
        Me.Text = "PLC Veri Girişi"
        Me.TopMost = True
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.pnlButton.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtCalGoz As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents btnCikis As System.Windows.Forms.Button
    Friend WithEvents txtTopGoz As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblTxtPer2Adi As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblTxtPer1Adi As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnPer2Sil As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtPer2 As System.Windows.Forms.TextBox
    Friend WithEvents btnPer1Sil As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtPer1 As System.Windows.Forms.TextBox
    Friend WithEvents btnGonder As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblTxtUrun As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents btnTemizle As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnUrunSil As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtUrunBarkod As System.Windows.Forms.TextBox
    Friend WithEvents pnlButton As System.Windows.Forms.Panel
    Friend WithEvents txtMakine As System.Windows.Forms.TextBox
    Friend WithEvents btnMakineSil As System.Windows.Forms.Button
    Friend WithEvents lbltxtMakine As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
End Class
End Namespace
