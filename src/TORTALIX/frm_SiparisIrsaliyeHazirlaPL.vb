' Declares the fields of a Windows CE form: text boxes, labels and buttons, a soft input panel and
' a grid table style. It also holds private DataSet fields and a DataRow field, none of which are
' assigned here. Dispose releases the designer component container before the base form.
Namespace TORTALIX
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_SiparisIrsaliyeHazirlaPL
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Windows Form Designer destekli kod bu kısımdır
    'Bu kısmı kod düzenleyicisi ile değiştirmeyin.
    Friend WithEvents txtBarkod As System.Windows.Forms.TextBox
    Friend WithEvents lblBarkod As System.Windows.Forms.Label
    ''' <summary>
    ''' InputPanel comes from Microsoft.WindowsCE.Forms, so this form targets the .NET Compact
    ''' Framework.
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
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle

    'Form, bileşen listesini temizlemek için dispose metodunu geçersiz kılar.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The component container is released only on an explicit Dispose call, not when the
        ' finalizer runs.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base form is disposed on both paths, so its own cleanup always runs.
        MyBase.Dispose(disposing)
    End Sub

    'Windows Form Tasarımcısı tarafından gerekli
    Private components As System.ComponentModel.IContainer

#End Region

    ''' <summary>
    ''' Each DataSet field starts as Nothing, so code that reads one must assign it first.
    ''' </summary>
    Private dsBirim As DataSet
    Private dsListe As DataSet
    Private dsFark As DataSet
    Private dsIrsaliye As DataSet

    Private dr As DataRow

    Private dsStokHar As DataSet
    Private dsTarih As DataSet
    Private dsDepoFis As DataSet
    Private dsDepoFisSil As DataSet
    Private dsGrupSil As DataSet

    Private dsStokHarSil As DataSet

    Private dsSipDurum As DataSet

    Private dsBarkod As DataSet

End Class
End Namespace
