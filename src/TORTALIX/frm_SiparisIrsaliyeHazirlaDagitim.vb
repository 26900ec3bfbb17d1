' Declares the controls of a Windows Forms form (buttons, a combo box with its label, a context
' menu with its items, a grid table style) and the DataSet fields it works with. Dispose releases
' the designer component container before handing off to the base form.
Namespace TORTALIX
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_SiparisIrsaliyeHazirlaDagitim
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' WithEvents lets methods with a Handles clause on these controls receive their events.
    ''' </summary>
    Friend WithEvents btnGrupSil As System.Windows.Forms.Button
    Friend WithEvents btnFark As System.Windows.Forms.Button
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuYeni As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHata As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFark As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTumu As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCikis As System.Windows.Forms.MenuItem
    Friend WithEvents grdTableStyle As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents lblSipDepo As System.Windows.Forms.Label
    Friend WithEvents cmbSipDepo As System.Windows.Forms.ComboBox
    Friend WithEvents btnIrsaliyeBirlestir As System.Windows.Forms.Button
#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The debugger steps over this method when only user code is debugged.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False the call comes from finalization, so managed objects such as
        ' components are left alone.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs on both paths, so the form's own resources are always released.
        MyBase.Dispose(disposing)
    End Sub

#End Region
    ''' <summary>
    ''' As fields, these DataSets live as long as the form, not one method call.
    ''' </summary>
    Private dsBirim As DataSet
    Private dsListe As DataSet
    Private dsFark As DataSet
    Private dsIrsaliye As DataSet
    '***stok hareket dataset'inde satır oluşturmak için kullanıyoruz.
    Private dr As DataRow
    '***Kaydetme için kullanıyoruz.
    Private dsStokHar As DataSet
    Private dsTarih As DataSet
    Private dsDepoFis As DataSet
    Private dsDepoFisSil As DataSet
    Private dsGrupSil As DataSet
    Private dsStokHarSil As DataSet
    Private dsSipDurum As DataSet

    '***ilk kontrol yapıldı mı bilgisi: listeye ekleme sırasında ilk kontrolde sipariş onay durumu ve referans çekmeye yarıyor.
    Private dsBarkod As DataSet

End Class
End Namespace
