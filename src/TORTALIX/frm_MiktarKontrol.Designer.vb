Namespace TORTALIX
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_MiktarKontrol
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
        Me.lblBirim = New System.Windows.Forms.Label
        Me.lblStokKodu = New System.Windows.Forms.Label
        Me.lblStokAdi = New System.Windows.Forms.Label
        Me.txtBarkod = New System.Windows.Forms.TextBox
        Me.pnlButton = New System.Windows.Forms.Panel
        Me.btnCikis = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnTemizle = New System.Windows.Forms.Button
        Me.grdMiktar = New System.Windows.Forms.DataGrid
        Me.grdTableStyle = New System.Windows.Forms.DataGridTableStyle
        Me.pnlButton.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblBirim
        '
        Me.lblBirim.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblBirim.Location = New System.Drawing.Point(10, 32)
        Me.lblBirim.Name = "lblBirim"
        Me.lblBirim.Size = New System.Drawing.Size(145, 20)
        Me.lblBirim.Text = "ADET"
        '
        'lblStokKodu
        '
        Me.lblStokKodu.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblStokKodu.Location = New System.Drawing.Point(10, 52)
        Me.lblStokKodu.Name = "lblStokKodu"
        Me.lblStokKodu.Size = New System.Drawing.Size(145, 20)
        Me.lblStokKodu.Text = "1HA.R.PSH.208Ü"
        '
        'lblStokAdi
        '
        Me.lblStokAdi.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblStokAdi.ForeColor = System.Drawing.Color.Red
        Me.lblStokAdi.Location = New System.Drawing.Point(10, 72)
        Me.lblStokAdi.Name = "lblStokAdi"
        Me.lblStokAdi.Size = New System.Drawing.Size(217, 47)
        Me.lblStokAdi.Text = "G.R. BEAUTY ULTRA DIAMONDS VOLUME LIPGLOSS NO:101"
        '
        'txtBarkod
        '
        Me.txtBarkod.Location = New System.Drawing.Point(10, 8)
        Me.txtBarkod.MaxLength = 13
        Me.txtBarkod.Name = "txtBarkod"
        Me.txtBarkod.Size = New System.Drawing.Size(145, 21)
        Me.txtBarkod.TabIndex = 0
        Me.txtBarkod.Text = "8691190090210"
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
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.btnTemizle)
        Me.Panel1.Controls.Add(Me.txtBarkod)
        Me.Panel1.Controls.Add(Me.lblStokAdi)
        Me.Panel1.Controls.Add(Me.lblStokKodu)
        Me.Panel1.Controls.Add(Me.lblBirim)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(240, 125)
        '
        'btnTemizle
        '
        Me.btnTemizle.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnTemizle.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnTemizle.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnTemizle.Location = New System.Drawing.Point(161, 8)
        Me.btnTemizle.Name = "btnTemizle"
        Me.btnTemizle.Size = New System.Drawing.Size(52, 22)
        Me.btnTemizle.TabIndex = 11
        Me.btnTemizle.TabStop = False
        Me.btnTemizle.Text = "Temizle"
        '
        'grdMiktar
        '
        Me.grdMiktar.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.grdMiktar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdMiktar.Location = New System.Drawing.Point(0, 125)
        Me.grdMiktar.Name = "grdMiktar"
        Me.grdMiktar.RowHeadersVisible = False
        Me.grdMiktar.Size = New System.Drawing.Size(240, 146)
        Me.grdMiktar.TabIndex = 12
        Me.grdMiktar.TableStyles.Add(Me.grdTableStyle)
        '
        'frm_MiktarKontrol
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(240, 294)
        Me.ControlBox = False
        Me.Controls.Add(Me.grdMiktar)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlButton)
        Me.KeyPreview = True
        Me.Name = "frm_MiktarKontrol"
        Me.Text = "Miktar Kontrol"
        Me.TopMost = True
        Me.pnlButton.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblBirim As System.Windows.Forms.Label
    Friend WithEvents lblStokKodu As System.Windows.Forms.Label
    Friend WithEvents lblStokAdi As System.Windows.Forms.Label
    Friend WithEvents txtBarkod As System.Windows.Forms.TextBox
    Friend WithEvents pnlButton As System.Windows.Forms.Panel
    Friend WithEvents btnCikis As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents grdMiktar As System.Windows.Forms.DataGrid
    Friend WithEvents grdTableStyle As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents btnTemizle As System.Windows.Forms.Button
End Class
End Namespace
