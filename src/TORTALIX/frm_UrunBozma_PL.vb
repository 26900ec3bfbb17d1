' Declares the designer-managed part of a Windows CE form: its buttons, label, text box, check
' box, combo box and soft input panel, plus form-level DataSet and date fields, and frees the
' designer's component container when the form is disposed.
Imports System.Data.SqlServerCe
Imports FENBEDOR_WS.MelsaniaWebServisMadenSu

Namespace TORTALIX
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_UrunBozma_PL
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnCikis As System.Windows.Forms.Button
    Friend WithEvents btnSakla As System.Windows.Forms.Button
    Friend WithEvents inputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents lblDurum As System.Windows.Forms.Label
    Friend WithEvents txtUrunParti As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnParti As System.Windows.Forms.Button
    Friend WithEvents chkTamUrunBozma As System.Windows.Forms.CheckBox
    Friend WithEvents btnIptal As System.Windows.Forms.Button
    Friend WithEvents cmbBirimUrun As System.Windows.Forms.ComboBox
    Friend WithEvents btnUrunParti As System.Windows.Forms.Button

#Region " tanimlamalar"

    ''' <summary>
    ''' Fields declared with Dim at class level are Private, so only this class, across its partial
    ''' parts, can reach them.
    ''' </summary>
    Dim mdsListe As DataSet
    Dim mdsStokHar As DataSet
    Dim mdsMuhFis As DataSet
    Dim mdsBirim As DataSet
    Dim mdsBirimUrun As DataSet

    'kayitta evrak diriltilecek mi

    'parti-lot bilgileri

    Dim mdTarih As DateTime
#End Region

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container can be Nothing, and when disposing is False managed objects
        ' must not be touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This base call runs in every case, even when components is Nothing.
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
