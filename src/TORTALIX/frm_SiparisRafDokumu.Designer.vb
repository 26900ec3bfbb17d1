Namespace TORTALIX
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_SiparisRafDokumu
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
        Me.txtSipBarkod = New System.Windows.Forms.TextBox
        Me.pnlButton = New System.Windows.Forms.Panel
        Me.btnCikis = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnTemizle = New System.Windows.Forms.Button
        Me.grdRaf = New System.Windows.Forms.DataGrid
        Me.grdTableStyle = New System.Windows.Forms.DataGridTableStyle
        Me.ınputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel
        Me.btnYazdir = New System.Windows.Forms.Button
        Me.pnlButton.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtSipBarkod
        '
        Me.txtSipBarkod.Location = New System.Drawing.Point(10, 5)
        Me.txtSipBarkod.MaxLength = 13
        Me.txtSipBarkod.Name = "txtSipBarkod"
        Me.txtSipBarkod.Size = New System.Drawing.Size(145, 21)
        Me.txtSipBarkod.TabIndex = 0
        '
        'pnlButton
        '
        Me.pnlButton.BackColor = System.Drawing.Color.White
        Me.pnlButton.Controls.Add(Me.btnYazdir)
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
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.btnTemizle)
        Me.Panel1.Controls.Add(Me.txtSipBarkod)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(240, 50)
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(10, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(227, 15)
        '
        'btnTemizle
        '
        Me.btnTemizle.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnTemizle.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnTemizle.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnTemizle.Location = New System.Drawing.Point(161, 5)
        Me.btnTemizle.Name = "btnTemizle"
        Me.btnTemizle.Size = New System.Drawing.Size(52, 22)
        Me.btnTemizle.TabIndex = 11
        Me.btnTemizle.TabStop = False
        Me.btnTemizle.Text = "Temizle"
        '
        'grdRaf
        '
        Me.grdRaf.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.grdRaf.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdRaf.Location = New System.Drawing.Point(0, 50)
        Me.grdRaf.Name = "grdRaf"
        Me.grdRaf.RowHeadersVisible = False
        Me.grdRaf.Size = New System.Drawing.Size(240, 221)
        Me.grdRaf.TabIndex = 12
        Me.grdRaf.TableStyles.Add(Me.grdTableStyle)
        '
        'btnYazdir
        '
        Me.btnYazdir.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnYazdir.Enabled = False
        Me.btnYazdir.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.btnYazdir.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnYazdir.Location = New System.Drawing.Point(3, 1)
        Me.btnYazdir.Name = "btnYazdir"
        Me.btnYazdir.Size = New System.Drawing.Size(103, 21)
        Me.btnYazdir.TabIndex = 4
        Me.btnYazdir.TabStop = False
        Me.btnYazdir.Text = "Yazdır"
        '
        'frm_SiparisRafDokumu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(240, 294)
        Me.ControlBox = False
        Me.Controls.Add(Me.grdRaf)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlButton)
        Me.KeyPreview = True
        Me.Name = "frm_SiparisRafDokumu"
        Me.Text = "Sipariş Raf Dökümü"
        Me.TopMost = True
        Me.pnlButton.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtSipBarkod As System.Windows.Forms.TextBox
    Friend WithEvents pnlButton As System.Windows.Forms.Panel
    Friend WithEvents btnCikis As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents grdRaf As System.Windows.Forms.DataGrid
    Friend WithEvents grdTableStyle As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents btnTemizle As System.Windows.Forms.Button
    Friend WithEvents ınputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnYazdir As System.Windows.Forms.Button
End Class
End Namespace
