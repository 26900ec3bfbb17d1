' Declares the controls and data holders of a Windows CE form, and how the form releases its
' resources. The form has a bottom button panel and a TabControl with three pages, each holding
' its own fields. Rows on the third page are shown in a DataGrid. The System.Data and SqlServerCe
' imports let the class work with DataSet objects and SQL Server Compact types by their short
' names. The DataSet fields are class-level, so every method of this partial class shares them,
' and each starts as Nothing until some code assigns it.
Imports System.Data
Imports System.Data.SqlServerCe
Namespace TORTALIX
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_SiparisIrsaliyeHazirlaPL_2
    Inherits System.Windows.Forms.Form

    'Windows Form Designer generated code
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend lets any code in the same assembly reach each control, and WithEvents lets methods
    ''' bind to its events through Handles clauses. If a declaration is removed or renamed, every
    ''' Handles clause that names it stops compiling.
    ''' </summary>
    Friend WithEvents pnlButton As System.Windows.Forms.Panel
    Friend WithEvents btnYazdir As System.Windows.Forms.Button
    Friend WithEvents btnCikis As System.Windows.Forms.Button
    Friend WithEvents btnYeni As System.Windows.Forms.Button
    ''' <summary>
    ''' This control is the container for the three TabPage fields below. Because controls are
    ''' grouped by page, moving a control to another page means changing its parent in the designer,
    ''' not just this declaration.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tbPgEvrak As System.Windows.Forms.TabPage
    Friend WithEvents pnlEvrak As System.Windows.Forms.Panel
    Friend WithEvents pnlSiparis As System.Windows.Forms.Panel
    Friend WithEvents lblSipCariAdi As System.Windows.Forms.Label
    Friend WithEvents txtSipCariAdi As System.Windows.Forms.TextBox
    Friend WithEvents lblTeslimTarihi As System.Windows.Forms.Label
    Friend WithEvents dtpTeslimTarihi As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtSipNo As System.Windows.Forms.TextBox
    Friend WithEvents txtSipSeri As System.Windows.Forms.TextBox
    Friend WithEvents lblSipCari As System.Windows.Forms.Label
    Friend WithEvents lblSipNo As System.Windows.Forms.Label
    Friend WithEvents lblSipTarih As System.Windows.Forms.Label
    Friend WithEvents txtSipCariKodu As System.Windows.Forms.TextBox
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
    ''' DataGrid is the older Compact Framework grid control. It has no per-column editing of its
    ''' own, so its columns are laid out through the DataGridTableStyle declared further down.
    ''' </summary>
    Friend WithEvents grdListe As System.Windows.Forms.DataGrid
    Friend WithEvents pnlIslemler As System.Windows.Forms.Panel
    Friend WithEvents btnCikar As System.Windows.Forms.Button
    Friend WithEvents btnSil As System.Windows.Forms.Button
    Friend WithEvents btnEkle As System.Windows.Forms.Button
    Friend WithEvents pnlMiktar As System.Windows.Forms.Panel
    Friend WithEvents cmbBirim As System.Windows.Forms.ComboBox
    Friend WithEvents lblOncekiMiktar As System.Windows.Forms.Label
    Friend WithEvents txtMiktar As System.Windows.Forms.TextBox
    Friend WithEvents lblMiktar As System.Windows.Forms.Label
    Friend WithEvents btnBarkodSil As System.Windows.Forms.Button
    Friend WithEvents chkMiktar As System.Windows.Forms.CheckBox
    Friend WithEvents txtBarkod As System.Windows.Forms.TextBox
    Friend WithEvents lblBarkod As System.Windows.Forms.Label
    ''' <summary>
    ''' InputPanel is the on-screen keyboard of Windows CE. Its events let the form react when the
    ''' keyboard is shown or hidden on a device without a hardware keyboard.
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
    ''' A table style only affects the grid if its MappingName matches the name of the DataTable
    ''' bound to the grid.
    ''' </summary>
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle

    ''' <summary>
    ''' These Dim fields at class level are Private, so only this class's methods can read or
    ''' replace them.
    ''' </summary>
    Dim dsBirim As DataSet
    Dim dsListe As DataSet
    Dim dsFark As DataSet
    Dim dsIrsaliye As DataSet

    ''' <summary>
    ''' A single DataRow field shared by every method. Any method that assigns it overwrites the row
    ''' another method may still expect to find there.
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

    '16.00.00 (20.07.2018) - Sipariş numarası ve seri no için ekleme (irsaliye)

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is False when the finalizer calls this method, and then managed objects must
        ' not be touched. components can also be Nothing when the form has no container-owned
        ' components, so both checks are needed to avoid a NullReferenceException.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Form dispose must run in every case so the form's own window and child controls
        ' are released.
        MyBase.Dispose(disposing)
    End Sub
End Class
End Namespace
