' Designer half of a Windows CE form that releases its component container on disposal and
' declares a check box, a button, a grid table style and three DataSet fields.
Option Explicit On 

Imports TORTALIX.Tablo
Imports TORTALIX.Class_Ortak
Imports System
Imports System.Data
Imports System.Data.SqlServerCe
Imports TORTALIX.Class_Sistem
Imports Microsoft.WindowsCE.Forms
Imports TORTALIX.Class_SqlOrtak
Imports System.Drawing.Color
Imports TORTALIX.Class_Nedenler

Namespace TORTALIX
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_DepoSevkPLR
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is disposed only on an explicit Dispose call, and only when one was
        ' created, so a Nothing container is skipped.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in both cases, whatever the value of disposing.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods bind to these controls' events through Handles clauses.
    ''' </summary>
    Friend WithEvents chkMiktar As System.Windows.Forms.CheckBox
    Friend WithEvents btnRaf As System.Windows.Forms.Button
    Friend WithEvents grdTableStyle As System.Windows.Forms.DataGridTableStyle


    Private mdsListe As DataSet
    Private mdsBirim As DataSet
    Private dsDepoOnay As DataSet

End Class
End Namespace
