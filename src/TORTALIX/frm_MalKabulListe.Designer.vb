Namespace TORTALIX
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_MalKabulListe
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_MalKabulListe))
        Me.btnCikis = New System.Windows.Forms.Button
        Me.grdTableStyle = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
        Me.grdListe = New System.Windows.Forms.DataGrid
        Me.pnlButton = New System.Windows.Forms.Panel
        Me.btnSec = New System.Windows.Forms.Button
        Me.pnlButton.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCikis
        '
        Me.btnCikis.BackColor = System.Drawing.SystemColors.ActiveCaption
        resources.ApplyResources(Me.btnCikis, "btnCikis")
        Me.btnCikis.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnCikis.Name = "btnCikis"
        Me.btnCikis.TabStop = False
        '
        'grdListe
        '
        Me.grdListe.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        resources.ApplyResources(Me.grdListe, "grdListe")
        Me.grdListe.GridLineColor = System.Drawing.SystemColors.ActiveCaption
        Me.grdListe.HeaderForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.grdListe.Name = "grdListe"
        Me.grdListe.TableStyles.Add(Me.grdTableStyle)
        '
        'pnlButton
        '
        Me.pnlButton.BackColor = System.Drawing.Color.White
        Me.pnlButton.Controls.Add(Me.btnSec)
        Me.pnlButton.Controls.Add(Me.btnCikis)
        resources.ApplyResources(Me.pnlButton, "pnlButton")
        Me.pnlButton.Name = "pnlButton"
        '
        'btnSec
        '
        Me.btnSec.BackColor = System.Drawing.SystemColors.ActiveCaption
        resources.ApplyResources(Me.btnSec, "btnSec")
        Me.btnSec.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnSec.Name = "btnSec"
        Me.btnSec.TabStop = False
        '
        'frm_MalKabulListe
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        resources.ApplyResources(Me, "$this")
        Me.ControlBox = False
        Me.Controls.Add(Me.grdListe)
        Me.Controls.Add(Me.pnlButton)
        Me.KeyPreview = True
        Me.Name = "frm_MalKabulListe"
        Me.TopMost = True
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.pnlButton.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCikis As System.Windows.Forms.Button
    Friend WithEvents grdTableStyle As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents grdListe As System.Windows.Forms.DataGrid
    Friend WithEvents pnlButton As System.Windows.Forms.Panel
    Friend WithEvents btnSec As System.Windows.Forms.Button

End Class
End Namespace
