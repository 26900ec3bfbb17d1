' Adds one panel field to the partial form class.
Namespace TORTALIX
Partial Class frm_SiparisIrsaliyeHazirlaPakettenParti
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to this panel's events.
    ''' </summary>
    Private WithEvents pnlBarkod As System.Windows.Forms.Panel
End Class
End Namespace
