Imports System.Data.SqlServerCe

Namespace TORTALIX
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_SiparisIrsaliyeHazirlaPakettenParti
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers declared with Handles attach to these controls. Assigning a new
    ''' control to one of these fields moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents pnlButton As System.Windows.Forms.Panel
    ''' <summary>
    ''' Friend makes these controls reachable from any code in the same assembly, not only from this
    ''' form, and each field is Nothing until something assigns it a control.
    ''' </summary>
    Friend WithEvents btnYazdir As System.Windows.Forms.Button
    Friend WithEvents btnCikis As System.Windows.Forms.Button
    Friend WithEvents btnYeni As System.Windows.Forms.Button
    ''' <summary>
    ''' A TabControl shows one TabPage at a time, and SelectedIndex is -1 while it holds no pages,
    ''' so code reading it must allow for that value.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tbPgEvrak As System.Windows.Forms.TabPage
    Friend WithEvents pnlEvrak As System.Windows.Forms.Panel
    Friend WithEvents pnlSiparis As System.Windows.Forms.Panel
    Friend WithEvents lblSipCariAdi As System.Windows.Forms.Label
    Friend WithEvents txtSipCariAdi As System.Windows.Forms.TextBox
    Friend WithEvents lblTeslimTarihi As System.Windows.Forms.Label
    ''' <summary>
    ''' A DateTimePicker Value is a full DateTime that includes the time of day, so comparing it
    ''' with stored dates counts that time part unless the code uses the Date property.
    ''' </summary>
    Friend WithEvents dtpTeslimTarihi As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtSipNo As System.Windows.Forms.TextBox
    Friend WithEvents txtSipSeri As System.Windows.Forms.TextBox
    Friend WithEvents lblSipCari As System.Windows.Forms.Label
    Friend WithEvents lblSipNo As System.Windows.Forms.Label
    Friend WithEvents lblSipTarih As System.Windows.Forms.Label
    Friend WithEvents txtSipCariKodu As System.Windows.Forms.TextBox
    ''' <summary>
    ''' A ComboBox with nothing chosen has SelectedIndex -1 and SelectedItem Nothing, so currency
    ''' and depot lookups from these boxes need that case handled.
    ''' </summary>
    Friend WithEvents cmbSipDoviz As System.Windows.Forms.ComboBox
    Friend WithEvents dtpSipTarih As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblSipDoviz As System.Windows.Forms.Label
    Friend WithEvents lblSipDepo As System.Windows.Forms.Label
    Friend WithEvents cmbSipDepo As System.Windows.Forms.ComboBox
    Friend WithEvents pnlSipBarkod As System.Windows.Forms.Panel
    Friend WithEvents lblSipBarkod As System.Windows.Forms.Label
    Friend WithEvents txtSipBarkod As System.Windows.Forms.TextBox
    Friend WithEvents tbPgIrsaliye As System.Windows.Forms.TabPage
    Friend WithEvents pnlIrsaliye As System.Windows.Forms.Panel
    Friend WithEvents txtIrsNo As System.Windows.Forms.TextBox
    Friend WithEvents txtIrsSeri As System.Windows.Forms.TextBox
    Friend WithEvents lblIrsaliyeNo As System.Windows.Forms.Label
    Friend WithEvents lblIrsCariAdi As System.Windows.Forms.Label
    Friend WithEvents txtIrsCariAdi As System.Windows.Forms.TextBox
    Friend WithEvents lblIrsTarih As System.Windows.Forms.Label
    Friend WithEvents dtpIrsTarih As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblIrsCariKodu As System.Windows.Forms.Label
    Friend WithEvents txtIrsCariKodu As System.Windows.Forms.TextBox
    Friend WithEvents cmbIrsDoviz As System.Windows.Forms.ComboBox
    Friend WithEvents lblIrsDoviz As System.Windows.Forms.Label
    Friend WithEvents lblIrsDepo As System.Windows.Forms.Label
    Friend WithEvents cmbIrsDepo As System.Windows.Forms.ComboBox
    Friend WithEvents pnlIrsaliyeIslemler As System.Windows.Forms.Panel
    Friend WithEvents btnIrsaliyeSil As System.Windows.Forms.Button
    Friend WithEvents tbPgListe As System.Windows.Forms.TabPage
    Friend WithEvents pnlListeyeEkle As System.Windows.Forms.Panel
    ''' <summary>
    ''' DataGrid is the older Windows Forms grid that shows one bound DataTable or DataView at a
    ''' time, and its CurrentRowIndex is -1 when no row is current.
    ''' </summary>
    Friend WithEvents grdListe As System.Windows.Forms.DataGrid
    Friend WithEvents pnlIslemler As System.Windows.Forms.Panel
    Friend WithEvents btnCikar As System.Windows.Forms.Button
    Friend WithEvents btnSil As System.Windows.Forms.Button
    Friend WithEvents btnEkle As System.Windows.Forms.Button
    Friend WithEvents pnlMiktar As System.Windows.Forms.Panel
    Friend WithEvents cmbBirim As System.Windows.Forms.ComboBox
    Friend WithEvents lblOncekiMiktar As System.Windows.Forms.Label
    ''' <summary>
    ''' txtMiktar holds plain text, so any quantity read from it has to be parsed, and empty or
    ''' non-numeric input fails the parse.
    ''' </summary>
    Friend WithEvents txtMiktar As System.Windows.Forms.TextBox
    Friend WithEvents lblMiktar As System.Windows.Forms.Label
    Friend WithEvents btnBarkodSil As System.Windows.Forms.Button
    Friend WithEvents chkMiktar As System.Windows.Forms.CheckBox
    Friend WithEvents txtBarkod As System.Windows.Forms.TextBox
    Friend WithEvents lblBarkod As System.Windows.Forms.Label
    ''' <summary>
    ''' InputPanel controls the on-screen keyboard of a Windows CE device; its Enabled property
    ''' shows or hides the keyboard and its Bounds give the area the keyboard covers.
    ''' </summary>
    Friend WithEvents inputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents lblDurum2 As System.Windows.Forms.Label
    Friend WithEvents lblDurum1 As System.Windows.Forms.Label
    Friend WithEvents btnHata As System.Windows.Forms.Button
    Friend WithEvents lblStokAdi As System.Windows.Forms.Label
    Friend WithEvents btnGrupSil As System.Windows.Forms.Button
    Friend WithEvents btnFark As System.Windows.Forms.Button
    Friend WithEvents txtParti As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnParti As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    ''' <summary>
    ''' A DataGridTableStyle applies to the grid only when its MappingName equals the name of the
    ''' bound table; otherwise the grid falls back to its default column layout.
    ''' </summary>
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle

#Region "Degiskenler"
    ''' <summary>
    ''' These DataSet fields are Nothing until assigned, and each one is a separate container, so a
    ''' table filled into one is not visible through another.
    ''' </summary>
    Private dsBirim As DataSet
    Private dsListe As DataSet
    Private dsFark As DataSet
    Private dsIrsaliye As DataSet
    ''' <summary>
    ''' dr is a single row reference shared by the whole form, and a DataRow belongs to exactly one
    ''' DataTable, so it cannot be added to a different table without ImportRow or copying its
    ''' values.
    ''' </summary>
    Private dr As DataRow
    Private dsStokHar As DataSet
    Private dsTarih As DataSet
    Private dsDepoFis As DataSet
    Private dsDepoFisSil As DataSet
    Private dsGrupSil As DataSet
    Private dsStokHarSil As DataSet
    Private dsSipDurum As DataSet
    Private dsBarkod As DataSet
#End Region

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when the designer adds nothing that needs disposing, so it is
        ' checked first. Managed members are disposed only when disposing is True, because on the
        ' finalizer path the objects they refer to may already have been finalized.
        If disposing AndAlso components IsNot Nothing Then
            ' Container.Dispose disposes every component that was added to the container, such as
            ' non-visual components, while the child controls are disposed later by the base call.
            components.Dispose()
        End If
        ' The base call runs last and on both paths, so the form and its child controls are
        ' released even when components is Nothing.
        MyBase.Dispose(disposing)
    End Sub
End Class
End Namespace
