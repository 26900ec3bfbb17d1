Namespace TORTALIX
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_ModulaSiparisEsleme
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
        Me.btnGetir = New System.Windows.Forms.Button
        Me.btnTemizle = New System.Windows.Forms.Button
        Me.btnSil = New System.Windows.Forms.Button
        Me.btnEkle = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtKutu = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtSiparis = New System.Windows.Forms.TextBox
        Me.lblEvrakNo = New System.Windows.Forms.Label
        Me.txtIstasyon = New System.Windows.Forms.TextBox
        Me.grdListe = New System.Windows.Forms.DataGrid
        Me.grdTableStyle = New System.Windows.Forms.DataGridTableStyle
        Me.inputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel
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
        Me.btnYeni.Text = "Yeni"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.btnGetir)
        Me.Panel1.Controls.Add(Me.btnTemizle)
        Me.Panel1.Controls.Add(Me.btnSil)
        Me.Panel1.Controls.Add(Me.btnEkle)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.txtKutu)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.txtSiparis)
        Me.Panel1.Controls.Add(Me.lblEvrakNo)
        Me.Panel1.Controls.Add(Me.txtIstasyon)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(240, 105)
        '
        'btnGetir
        '
        Me.btnGetir.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnGetir.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnGetir.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnGetir.Location = New System.Drawing.Point(196, 6)
        Me.btnGetir.Name = "btnGetir"
        Me.btnGetir.Size = New System.Drawing.Size(41, 71)
        Me.btnGetir.TabIndex = 28
        Me.btnGetir.TabStop = False
        Me.btnGetir.Text = "Listele"
        '
        'btnTemizle
        '
        Me.btnTemizle.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnTemizle.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnTemizle.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnTemizle.Location = New System.Drawing.Point(163, 80)
        Me.btnTemizle.Name = "btnTemizle"
        Me.btnTemizle.Size = New System.Drawing.Size(51, 21)
        Me.btnTemizle.TabIndex = 24
        Me.btnTemizle.TabStop = False
        Me.btnTemizle.Text = "Temizle"
        '
        'btnSil
        '
        Me.btnSil.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnSil.Enabled = False
        Me.btnSil.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnSil.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnSil.Location = New System.Drawing.Point(117, 80)
        Me.btnSil.Name = "btnSil"
        Me.btnSil.Size = New System.Drawing.Size(43, 21)
        Me.btnSil.TabIndex = 23
        Me.btnSil.TabStop = False
        Me.btnSil.Text = "Sil"
        '
        'btnEkle
        '
        Me.btnEkle.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnEkle.Enabled = False
        Me.btnEkle.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnEkle.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnEkle.Location = New System.Drawing.Point(71, 80)
        Me.btnEkle.Name = "btnEkle"
        Me.btnEkle.Size = New System.Drawing.Size(43, 21)
        Me.btnEkle.TabIndex = 22
        Me.btnEkle.TabStop = False
        Me.btnEkle.Text = "Ekle"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(11, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 21)
        Me.Label2.Text = "Kutu"
        '
        'txtKutu
        '
        Me.txtKutu.Location = New System.Drawing.Point(71, 31)
        Me.txtKutu.MaxLength = 13
        Me.txtKutu.Name = "txtKutu"
        Me.txtKutu.Size = New System.Drawing.Size(122, 21)
        Me.txtKutu.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(11, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 21)
        Me.Label1.Text = "Sipariş"
        '
        'txtSiparis
        '
        Me.txtSiparis.Location = New System.Drawing.Point(71, 56)
        Me.txtSiparis.MaxLength = 13
        Me.txtSiparis.Name = "txtSiparis"
        Me.txtSiparis.Size = New System.Drawing.Size(122, 21)
        Me.txtSiparis.TabIndex = 5
        '
        'lblEvrakNo
        '
        Me.lblEvrakNo.Location = New System.Drawing.Point(11, 6)
        Me.lblEvrakNo.Name = "lblEvrakNo"
        Me.lblEvrakNo.Size = New System.Drawing.Size(54, 21)
        Me.lblEvrakNo.Text = "İstasyon"
        '
        'txtIstasyon
        '
        Me.txtIstasyon.Location = New System.Drawing.Point(71, 6)
        Me.txtIstasyon.MaxLength = 13
        Me.txtIstasyon.Name = "txtIstasyon"
        Me.txtIstasyon.Size = New System.Drawing.Size(122, 21)
        Me.txtIstasyon.TabIndex = 3
        '
        'grdListe
        '
        Me.grdListe.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.grdListe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdListe.Location = New System.Drawing.Point(0, 105)
        Me.grdListe.Name = "grdListe"
        Me.grdListe.RowHeadersVisible = False
        Me.grdListe.Size = New System.Drawing.Size(240, 166)
        Me.grdListe.TabIndex = 13
        Me.grdListe.TableStyles.Add(Me.grdTableStyle)
        Me.grdListe.TabStop = False
        '
        'frm_ModulaSiparisEsleme
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 294)
        Me.ControlBox = False
        Me.Controls.Add(Me.grdListe)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlButton)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "frm_ModulaSiparisEsleme"
        Me.Text = "Sipariş Modula Eşleme"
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
    Friend WithEvents txtIstasyon As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtKutu As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtSiparis As System.Windows.Forms.TextBox
    Friend WithEvents grdListe As System.Windows.Forms.DataGrid
    Friend WithEvents grdTableStyle As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents btnTemizle As System.Windows.Forms.Button
    Friend WithEvents btnSil As System.Windows.Forms.Button
    Friend WithEvents btnEkle As System.Windows.Forms.Button
    Friend WithEvents btnGetir As System.Windows.Forms.Button
    Friend WithEvents inputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
End Class
End Namespace
