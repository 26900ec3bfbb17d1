' Declares two panel fields on the form; WithEvents lets the class bind their events with Handles
' clauses.
Imports OpenNETCF.Net
Imports System.Data.SqlServerCe

Namespace TORTALIX
Partial Public Class frm_ReceteliUretim
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Private WithEvents pnlPartiLot As System.Windows.Forms.Panel
    Private WithEvents pnlBarkod As System.Windows.Forms.Panel
#End Region


End Class
End Namespace
