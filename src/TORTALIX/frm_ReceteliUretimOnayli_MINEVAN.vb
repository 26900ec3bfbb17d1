' Declares the designer-side portion of a Windows CE form: the Windows Forms controls it shows,
' the public fields that take values from outside the form, and the private fields that hold its
' working state. Dispose releases the designer's component container before handing off to the
' base Form. All fields are declared without initializers, so each starts at its type's default
' until code assigns it.
Imports System.Data.SqlServerCe

Namespace TORTALIX
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_ReceteliUretimOnayli_MINEVAN
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is disposed only on the explicit path (disposing True) and only if it
        ' exists; AndAlso short-circuits, so a Nothing container is never dereferenced.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on both the explicit and finalizer paths, after the container, so the base Form
        ' always releases its own handle and child controls.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Controls are WithEvents so handlers can attach through Handles clauses, and Friend so any
    ''' code in the same assembly can reach them.
    ''' </summary>
    Friend WithEvents btnYazdir As System.Windows.Forms.Button
    Friend WithEvents btnCikis As System.Windows.Forms.Button
    Friend WithEvents btnSakla As System.Windows.Forms.Button
    ''' <summary>
    ''' InputPanel is the Windows CE soft keyboard component from Microsoft.WindowsCE.Forms, kept
    ''' with the other controls so its events can be handled.
    ''' </summary>
    Friend WithEvents inputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents lblToplam As System.Windows.Forms.Label
    Friend WithEvents lblDurum As System.Windows.Forms.Label
    Friend WithEvents txtUrunParti As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnParti As System.Windows.Forms.Button
    Friend WithEvents tbPgMakine As System.Windows.Forms.TabPage
    ''' <summary>
    ''' A DataGrid shows columns through a DataGridTableStyle whose MappingName matches the bound
    ''' table's name; three table styles are declared for the three grids grdMakine, grdFire and
    ''' grdFireStok.
    ''' </summary>
    Friend WithEvents grdMakine As System.Windows.Forms.DataGrid
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Four DateTimePicker fields are declared, so a start and an end can each have a separate date
    ''' and time picker.
    ''' </summary>
    Friend WithEvents dtpBitTarih As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents dtpBasTarih As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents dtpBasSaat As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpBitSaat As System.Windows.Forms.DateTimePicker
    Friend WithEvents cmbSevkDepo As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbPersonel As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cmbMakine As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents btnUrtEkle As System.Windows.Forms.Button
    Friend WithEvents btnUrtTemizle As System.Windows.Forms.Button
    Friend WithEvents btnUrtSil As System.Windows.Forms.Button
    Friend WithEvents pnlUretimBilgileri As System.Windows.Forms.Panel
    Friend WithEvents btnUrtKaydet As System.Windows.Forms.Button
    Friend WithEvents cmbRecete As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents cmbRenk As System.Windows.Forms.ComboBox
    Friend WithEvents cmbBeden As System.Windows.Forms.ComboBox
    Friend WithEvents lblRenkBeden As System.Windows.Forms.Label
    Friend WithEvents tbPgFire As System.Windows.Forms.TabPage
    Friend WithEvents cmbNeden As System.Windows.Forms.ComboBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtFireMiktar As System.Windows.Forms.TextBox
    Friend WithEvents grdFire As System.Windows.Forms.DataGrid
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents pnlFire As System.Windows.Forms.Panel
    Friend WithEvents grdFireStok As System.Windows.Forms.DataGrid
    Friend WithEvents btnFireYeni As System.Windows.Forms.Button
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents btnFireEkle As System.Windows.Forms.Button
    Friend WithEvents btnFireSatirSil As System.Windows.Forms.Button
    Friend WithEvents DataGridTableStyle2 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle3 As System.Windows.Forms.DataGridTableStyle

#Region " Vars "

    'Modüle Alınan Değerler.
    Public pstrIsEmriKodu As String
    ''' <summary>
    ''' Public fields with no initializer: strings start as Nothing, Int32 and Double as 0, and
    ''' pdtTarih as Date.MinValue until something outside the form assigns them.
    ''' </summary>
    Public pintEvrakNo As Int32
    Public pstrEvrakSeri As String
    Public pstrUrunBarkod As String
    Public pstrUrunParti As String
    Public pintUrunLot As Int32
    Public pstrUrunKodu As String
    Public pstrUrunAdi As String
    Public pdtTarih As Date
    Public pintSevkDepo As Int32
    Public pdblUrunMiktar As Double


    ''' <summary>
    ''' mintEvrakNo is a separate field from the public pintEvrakNo, so assigning one never changes
    ''' the other.
    ''' </summary>
    Private mintEvrakNo As Int32
    Private mstrUrunKodu As String
    Private mstrRenkKodu As String
    Private mstrBedenKodu As String
    Private mstrUrunMuhGrpKod As String
    Private mstrUrunMuhKod As String
    Private mstrUrunAdi As String
    Private mstrStokKodu As String
    Private mstrStokAdi As String
    Private mstrBirim1 As String
    Private mstrPartiKodu As String
    ''' <summary>
    ''' Each saved parti and lot value is kept in a field apart from its current counterpart, so the
    ''' two can be compared later.
    ''' </summary>
    Private mstrKayitliPartiKodu As String
    Private mintLotNo As Int32
    Private mintKayitliLotNo As Int32
    Private mstrStokMuhHesap As String
    Private mstrStokMuhArtikel As String
    Private mdblStokMiktar As Double
    Private mdblStokMiktar1 As Double
    Private mdblUrunMiktar As Double
    Private mintStokHarRecNo As Int32
    Private mintBirimPntr As Int32
    Private mintUrunBirimPntr As Int32
    Private mblnStokPartiLotTakip As Boolean
    ''' <summary>
    ''' The five DataSet fields start as Nothing and hold no tables until each is assigned.
    ''' </summary>
    Private mdsListe As DataSet
    Private mdsPlanlama As DataSet
    Private mdsStokHar As DataSet
    Private mdsIsEmri As DataSet
    Private mdsUretimBilgi As DataSet
    ''' <summary>
    ''' Boolean flags start False, so every state they track begins unset when the form is created.
    ''' </summary>
    Private mblnDuzelt As Boolean
    Private mblnKaydedildi As Boolean
    Private mblnKontrolEvrakAnaBaslik As Boolean
    Private mdsBirim As DataSet
    Private mstrBirim As String
    ''' <summary>
    ''' Two Double fields start at 0 and hold earlier and saved quantities, separate from the
    ''' current mdblUrunMiktar.
    ''' </summary>
    Private mdblOncekiMiktar As Double
    Private mdblKayitliMiktar As Double
    ''' <summary>
    ''' blnFormLoaded also starts False, like the other Boolean flags.
    ''' </summary>
    Private blnFormLoaded As Boolean

#End Region

End Class
End Namespace
