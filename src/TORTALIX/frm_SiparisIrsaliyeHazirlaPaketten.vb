' Declares a designer-generated partial Windows Forms form for a Windows CE device, with a barcode
' text box, status and stock-name labels, three buttons, a soft input panel and a grid table
' style. It also holds private datasets and stock fields that the form's other code shares.
' Dispose releases the component container before the base form cleans up.
Namespace TORTALIX
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_SiparisIrsaliyeHazirlaPaketten
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    'Windows Form Designer bu bölümü kullanıyor
    Private components As System.ComponentModel.IContainer
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on explicit disposal, because managed objects may already
        ' be collected during finalization.
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' The base form is always disposed, whether or not the container exists.
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents txtBarkod As System.Windows.Forms.TextBox
    Friend WithEvents lblBarkod As System.Windows.Forms.Label
    ''' <summary>
    ''' InputPanel is the Windows CE soft keyboard component.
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

    Private dsBirim As DataSet
    Private dsListe As DataSet
    Private dsFark As DataSet
    Private dsIrsaliye As DataSet
    Private intBirimPntr As Integer
    Private strStokKodu As String
    Private strStokAnaGrup As String
    Private strStokAltGrup As String
    Private strStokAdi As String
    Private dr As DataRow     'DataGrid seçilen satırın bilgileri
    Private dsStokHar As DataSet      'Update için sipariş stok hareket
    Private dsTarih As DataSet
    Private dsDepoFis As DataSet      'Depo Fiş Başl.
    Private dsDepoFisSil As DataSet
    Private dsGrupSil As DataSet
    Private dsStokHarSil As DataSet
    Private dsSipDurum As DataSet
    Private blnIlkKontrol As Boolean
    Private dsBarkod As DataSet
    Private strEximKodu As String
    Private bytSatisTipi As Byte
    ''' <summary>
    ''' This is Friend, unlike the private state fields, so other code in the assembly can read or
    ''' set it.
    ''' </summary>
    Friend strSipBarkod As String
End Class
End Namespace
