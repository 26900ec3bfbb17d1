' Declares the state of a Windows CE form built for barcode entry: a barcode text box, status and
' stock labels, action buttons, an input panel and a grid table style. It also holds a set of
' form-level DataSets and one DataRow. Dispose releases the designer component container before
' disposing the base form.
Imports System.Data.SqlServerCe
Imports System.Net.Mail
Imports OpenNETCF.Net.Mail
Imports System.Net.Sockets


Namespace TORTALIX
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_SiparisIrsaliyeHazirlaStanddan
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "


    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit dispose, not when the runtime
        ' finalizes the form.
        If disposing Then
            ' The container stays Nothing when no designer components were created, so it is
            ' checked first.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base form is disposed whatever the disposing flag is.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtBarkod As System.Windows.Forms.TextBox
    Friend WithEvents lblBarkod As System.Windows.Forms.Label
    ''' <summary>
    ''' InputPanel is the Windows CE on-screen keyboard.
    ''' </summary>
    Friend WithEvents inputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents lblDurum2 As System.Windows.Forms.Label
    Friend WithEvents lblDurum1 As System.Windows.Forms.Label
    Friend WithEvents btnHata As System.Windows.Forms.Button
    Friend WithEvents lblStokAdi As System.Windows.Forms.Label
    Friend WithEvents btnGrupSil As System.Windows.Forms.Button
    Friend WithEvents btnFark As System.Windows.Forms.Button
    Friend WithEvents grdTableStyle As System.Windows.Forms.DataGridTableStyle

#End Region

    ''' <summary>
    ''' These DataSets are fields rather than locals, so each keeps its contents between event
    ''' handlers until it is reassigned.
    ''' </summary>
    Dim dsBirim As DataSet
    Dim dsListe As DataSet
    Dim dsFark As DataSet
    Dim dsIrsaliye As DataSet
    ''' <summary>
    ''' This one DataRow is shared across the form and refers to whichever row was last assigned to
    ''' it.
    ''' </summary>
    Dim dr As DataRow
    Dim dsStokHar As DataSet
    Dim dsTarih As DataSet
    Dim dsDepoFis As DataSet
    Dim dsDepoFisSil As DataSet
    Dim dsGrupSil As DataSet
    Dim dsStokHarSil As DataSet
    Dim dsSipDurum As DataSet
    Dim dsBarkod As DataSet


End Class
End Namespace
