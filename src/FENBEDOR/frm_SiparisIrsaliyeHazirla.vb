' Declares a Windows CE form class whose constructor builds its controls through
' InitializeComponent and whose Dispose releases the designer's component container. The rest of
' the class holds control references and form-level state kept in private fields between events.
Namespace FENBEDOR
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_SiparisIrsaliyeHazirla
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' MyBase.New and the field initializers run first, so the WithEvents controls stay Nothing
    ''' until InitializeComponent assigns them.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Friend WithEvents txtBarkod As System.Windows.Forms.TextBox
    Friend WithEvents lblBarkod As System.Windows.Forms.Label
    ''' <summary>
    ''' An InputPanel controls the device's on-screen keyboard.
    ''' </summary>
    Friend WithEvents inputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents btnIrsaliyeyiBitir As System.Windows.Forms.Button
    Friend WithEvents btnAracDurum As System.Windows.Forms.Button
    Friend WithEvents btnCekiList As System.Windows.Forms.Button
    Friend WithEvents lblDurum2 As System.Windows.Forms.Label
    Friend WithEvents lblDurum1 As System.Windows.Forms.Label
    Friend WithEvents btnRapor As System.Windows.Forms.Button
    Friend WithEvents btnRapSil As System.Windows.Forms.Button

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on an explicit Dispose, and the Nothing check covers a
        ' form whose container was never created.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#End Region

    ''' <summary>
    ''' Every Boolean flag starts False except blnIrsTarihGuncelle, which starts True.
    ''' </summary>
    Private blnMiktarOtomatik As Boolean = False
    Private dsBirim As DataSet
    Private dsListe As DataSet
    Private dsFark As DataSet
    Private dsIrsaliye As DataSet
    Private blnIrsHazir As Boolean = False
    Private blnSiparisKapandi As Boolean = False
    Private blnIrsTarihGuncelle As Boolean = True
    Private intBirimPntr As Integer = 0
    Private strStokKodu As String = ""
    Private strBarkod As String = ""
    Private strStokAdi As String = ""
    ''' <summary>
    ''' It is declared without bounds, so the array is Nothing until code assigns one.
    ''' </summary>
    Private objSatir() As Object

    Private dblKarsilananMiktar As Double = 0
    Private dblIrsaliyeMiktar As Double = 0
    Private dblSiparisMiktar As Double = 0

    ' Eklenen kodlar ------------------------
    Private dsStokHar As DataSet
    Private dsTarih As DataSet
    Private dsDepoFis As DataSet
    Private dsStokHarSil As DataSet
    Private dsSip As DataSet
    Private dsSipDurum As DataSet
    Private blnIlkKontrol As Boolean = False
    Private dsBarkod As DataSet
    Private strEximKodu As String = ""
    Private bytSatisTipi As Byte = 3
    Private blnSec As Boolean = False
    ''' <summary>
    ''' Friend access lets other code in the same assembly read or set this value on a form
    ''' instance.
    ''' </summary>
    Friend strSipBarkod As String = ""

End Class
End Namespace
