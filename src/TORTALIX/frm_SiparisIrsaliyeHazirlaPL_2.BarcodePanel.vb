' Adds one panel field to a partial Windows Forms class.
Imports System.Data.SqlServerCe
Imports System.Windows.Forms.DataGridTableStyle
Imports System.Windows.Forms.DataGridColumnStyle
Imports OpenNETCF.Net.NetworkInformation


Namespace TORTALIX
Partial Public Class frm_SiparisIrsaliyeHazirlaPL_2
    Inherits System.Windows.Forms.Form


#Region "Designer Kısmı"
    ''' <summary>
    ''' WithEvents lets methods of this class handle the panel's events through Handles clauses.
    ''' </summary>
    Private WithEvents pnlBarkod As System.Windows.Forms.Panel
#End Region
End Class
End Namespace
