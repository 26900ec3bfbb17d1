' Declares a Windows CE form as a designer-generated partial class. The constructor builds the
' controls through InitializeComponent, and Dispose releases the designer's component container
' before the base form is disposed. The control fields are WithEvents references that the form's
' event handlers attach to. The public fields below are writable by any code that holds the form.
' The private fields hold the form's own working state, including several DataSet references and
' fixed-size arrays, all of which start at their declared defaults.
Imports DataGridCustomColumns
Imports System.Data.SqlServerCe
Imports Microsoft.WindowsCE.Forms
Imports OpenNETCF.Net.NetworkInformation


Namespace TORTALIX
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_ReceteliUretim
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Every control field below stays Nothing until InitializeComponent runs, so nothing may touch
    ''' the controls before this call completes.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Under the standard dispose pattern, disposing is True only for an explicit Dispose call.
        ' On the finalizer path it is False, and other managed objects such as the component
        ' container must not be touched.
        If disposing Then
            ' The container can be Nothing when no designer component was registered, and this
            ' check avoids a NullReferenceException in that case.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base form is disposed whether or not disposing is True, so the form's own resources
        ' are released on both paths.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are declared WithEvents, any Handles clause is attached when a control
    ''' is assigned. Assigning a new control to a field detaches the handlers from the previous one.
    ''' </summary>
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblUrunMiktar As System.Windows.Forms.Label
    Friend WithEvents txtUrunAdi As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnUrunBarSil As System.Windows.Forms.Button
    Friend WithEvents pnlListeyeEkle As System.Windows.Forms.Panel
    Friend WithEvents grdListe As System.Windows.Forms.DataGrid
    Friend WithEvents grdTableStyle As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents pnlMiktar As System.Windows.Forms.Panel
    Friend WithEvents cmbBirim As System.Windows.Forms.ComboBox
    Friend WithEvents btnBarkodTemizle As System.Windows.Forms.Button
    Friend WithEvents cmbCikisDepo As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtMiktar As System.Windows.Forms.TextBox
    Friend WithEvents btnEkle As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtLot As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtParti As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtBarkod As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbPgListe As System.Windows.Forms.TabPage
    Friend WithEvents pnlTarih As System.Windows.Forms.Panel
    Friend WithEvents dtpTarih As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtUrunParti As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmbSevkDepo As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtUrunKodu As System.Windows.Forms.TextBox
    ''' <summary>
    ''' InputPanel is the Windows CE soft keyboard component, exposed here so the form can react to
    ''' it.
    ''' </summary>
    Friend WithEvents inputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents pnlIptal As System.Windows.Forms.Panel
    Friend WithEvents btnIptal As System.Windows.Forms.Button
    Friend WithEvents tbPgEvrak As System.Windows.Forms.TabPage
    Friend WithEvents pnlEvrak As System.Windows.Forms.Panel
    Friend WithEvents pnlEvrakNo As System.Windows.Forms.Panel
    Friend WithEvents lblTxtIsEmri As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents lblTxtEvrakNo As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents lblTxtEvrakSeri As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents lblEvrakNo As System.Windows.Forms.Label
    Friend WithEvents pnlUrun As System.Windows.Forms.Panel
    Friend WithEvents lblUrunBirim As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtUrunBarkod As System.Windows.Forms.TextBox
    Friend WithEvents txtUrunMiktar As System.Windows.Forms.TextBox
    Friend WithEvents pnlParti As System.Windows.Forms.Panel
    Friend WithEvents btnSakla As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents btnSatirSil As System.Windows.Forms.Button
    Friend WithEvents btnYazdir As System.Windows.Forms.Button
    Friend WithEvents btnCikis As System.Windows.Forms.Button
    Friend WithEvents pnlButton As System.Windows.Forms.Panel
    Friend WithEvents btnDuzelt As System.Windows.Forms.Button
    Friend WithEvents btnYeni As System.Windows.Forms.Button
    Friend WithEvents btnRecete As System.Windows.Forms.Button
    Friend WithEvents lblToplam As System.Windows.Forms.Label
    Friend WithEvents txtAciklama As System.Windows.Forms.TextBox
    Friend WithEvents lblAciklama As System.Windows.Forms.Label
    Friend WithEvents cmbRecete As System.Windows.Forms.ComboBox
#End Region


    ''' <summary>
    ''' The public String fields start as "" rather than Nothing, so comparing or concatenating them
    ''' works before any caller sets them.
    ''' </summary>
    Public pstrIsEmriKodu As String = ""
    Public pstrUrunParti As String = ""
    ''' <summary>
    ''' pintEvrakNo has no initializer, so it starts at 0. pdtTarih likewise starts at the default
    ''' Date value until it is assigned.
    ''' </summary>
    Public pintEvrakNo As Integer
    Public pstrEvrakSeri As String = ""
    Public pstrUrunBarkod As String = ""
    Public pstrUrunKodu As String = ""
    Public pstrUrunAdi As String = ""

    Public pdtTarih As Date
    ''' <summary>
    ''' pintSevkDepo starts at -1 rather than the Integer default of 0, so an unset value can be
    ''' told apart from a real 0.
    ''' </summary>
    Public pintSevkDepo As Integer = -1
    Public pdblUrunMiktar As Double = 0
    Public pstrAciklama As String = ""
    ''' <summary>
    ''' Each instance of the form gets its own copies of these private fields, and opening the form
    ''' again starts them over from these values.
    ''' </summary>
    Private mintEvrakNo As Integer = 0
    Private mstrUrunKodu As String = ""
    Private mstrUrunMuhGrpKod As String = ""
    Private mstrUrunMuhKod As String = ""
    Private mstrUrunAdi As String = ""
    Private mstrStokKodu As String = ""
    Private mstrStokAdi As String = ""
    Private mstrBirim1 As String = ""
    Private mstrPartiKodu As String = ""
    Private mstrStokMuhHesap As String = ""
    Private mstrStokMuhArtikel As String = ""
    Private mdblStokMiktar As Double = 0
    Private mdblStokMiktar1 As Double = 0
    Private mdblUrunMiktar As Double = 0
    Private mintStokHarRecNo As Integer = 0
    Private mintLotNo As Integer = 0
    Private mintBirimPntr As Integer = 0
    Private mintUrunBirimPntr As Integer = 0
    Private mblnStokPartiLotTakip As Boolean = False
    ''' <summary>
    ''' These two counters start at fixed values per form instance rather than being shared across
    ''' instances.
    ''' </summary>
    Private mintUretimeSevkFisSiraNo As Integer = 58001
    Private mintUrunGirisFisSiraNo As Integer = 59001
    ''' <summary>
    ''' The DataSet fields are declared without New, so they remain Nothing until code assigns them
    ''' and must be checked or filled before use.
    ''' </summary>
    Private mdsListe As DataSet
    Private mintYevmiyeNo As Integer = 0
    Private mstrMuhStokBirikim As String = ""
    Private mstrMuhStokYansitma As String = ""
    Private mdblIsMalAna As Double = 0
    Private mdblUrtMalAna As Double = 0
    Private mdblBirimMasrafIs As Double = 0
    Private mdblBirimMasrafUrt As Double = 0
    ''' <summary>
    ''' A Visual Basic bound of 9 creates ten elements, indexes 0 through 9. The Double arrays start
    ''' as all zeros.
    ''' </summary>
    Private mdblMalParam(9) As Double
    Private mdblMalCarpan(9) As Double
    ''' <summary>
    ''' Unlike the scalar String fields, the elements of this array start as Nothing, not "".
    ''' </summary>
    Private mstrMuhHesap(9) As String
    Private mdblUretimeSevkToplam As Double = 0
    Private mstrBorcYuvarlama As String = ""
    Private mstrAlacakYuvarlama As String = ""
    Private mdsStokHar As DataSet
    Private mdsIsEmriHar As DataSet
    Private mdsMuhFis As DataSet
    Private mdsIsEmri As DataSet
    Private mdsPlanlama As DataSet
    ''' <summary>
    ''' The Boolean flags all start False and keep their values for the life of this form instance.
    ''' </summary>
    Private mblnDuzelt As Boolean = False
    Private mblnKaydedildi As Boolean = False
    Private mblnKontrolEvrakAnaBaslik As Boolean = False
    Private mdsBirim As DataSet
    Private mstrBirim As String = ""
    ''' <summary>
    ''' Both values start at 0, so any difference computed from them is 0 before either is set.
    ''' </summary>
    Private mdblOncekiMiktar As Double = 0
    Private mdblKayitliMiktar As Double = 0
End Class
End Namespace
