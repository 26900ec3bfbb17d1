' Declares the designer-managed part of a partial Windows CE form: its input controls, the
' container disposed with it, and private fields shared across the class. Those fields are several
' SQL Server CE-style datasets, Boolean flags and current-stock strings. The constructor builds
' the controls before any of this state is used.
Imports System.Data.SqlServerCe
Imports DataGridCustomColumns

Namespace FENBEDOR
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_SiparisIrsaliyeHazirla2
   Inherits System.Windows.Forms.Form

   Private components As System.ComponentModel.IContainer

   <System.Diagnostics.DebuggerNonUserCode()> _
   Protected Overrides Sub Dispose(ByVal disposing As Boolean)
      ' The container is released only on an explicit dispose. A finalizer call passes False, and
      ' managed objects must not be touched then. The base class is disposed in both cases.
      If disposing Then
         If Not (components Is Nothing) Then
            components.Dispose()
         End If
      End If
      MyBase.Dispose(disposing)
   End Sub

   Friend WithEvents txtBarkod As System.Windows.Forms.TextBox
   Friend WithEvents lblBarkod As System.Windows.Forms.Label
   ''' <summary>
   ''' The Windows CE soft keyboard panel. WithEvents lets the class handle its events.
   ''' </summary>
   Friend WithEvents inputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
   Friend WithEvents lblDurum2 As System.Windows.Forms.Label
   Friend WithEvents lblDurum1 As System.Windows.Forms.Label
   Friend WithEvents btnRapor As System.Windows.Forms.Button
   Friend WithEvents btnRapSil As System.Windows.Forms.Button

   Private blnMiktarOtomatik As Boolean = False
   Private dsBirim As System.Data.DataSet
   Private dsListe As System.Data.DataSet
   Private dsFark As System.Data.DataSet
   Private dsIrsaliye As System.Data.DataSet
   Private blnIrsHazir As Boolean = False
   Private blnSiparisKapandi As Boolean = False
   ''' <summary>
   ''' This flag starts True, while the other flags start False.
   ''' </summary>
   Private blnIrsTarihGuncelle As Boolean = True
   Private intBirimPntr As Integer = 0
   Private strStokKodu As String = ""
   Private strBarkod As String = ""
   Private strStokAdi As String = ""
   Private dr As System.Data.DataRow
   Private dsStokHar As System.Data.DataSet
   Private dsTarih As System.Data.DataSet
   Private dsDepoFis As System.Data.DataSet
   Private dsDepoFisSil As System.Data.DataSet
   Private dsStokHarSil As System.Data.DataSet
   Private dsSipDurum As System.Data.DataSet
   Private blnIlkKontrol As Boolean = False
   Private dsBarkod As System.Data.DataSet
   Private strEximKodu As String = ""
   Private bytSatisTipi As Byte = 3
   Private blnSec As Boolean = False
   ''' <summary>
   ''' Friend rather than Private, so other code in the same assembly can set it. It is the only
   ''' field here with that wider access.
   ''' </summary>
   Friend strSipBarkod As String = ""

   ''' <summary>
   ''' InitializeComponent must run first so the WithEvents controls exist before any handler or
   ''' field logic touches them.
   ''' </summary>
   Public Sub New()
      InitializeComponent()
   End Sub
End Class
End Namespace
