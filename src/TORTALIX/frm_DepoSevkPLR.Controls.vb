Namespace TORTALIX
Partial Class frm_DepoSevkPLR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents on each control field lets methods of this class bind to the control's events
    ''' with Handles clauses, and assigning a new instance to the field moves those bindings to that
    ''' new object.
    ''' </summary>
    Friend WithEvents pnlButton As System.Windows.Forms.Panel
    Friend WithEvents btnYazdir As System.Windows.Forms.Button
    Friend WithEvents btnCikis As System.Windows.Forms.Button
    Friend WithEvents btnYeni As System.Windows.Forms.Button
    Friend WithEvents btnSakla As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tbPgEvrak As System.Windows.Forms.TabPage
    Friend WithEvents pnlEvrak As System.Windows.Forms.Panel
    Friend WithEvents lblEvrakNo As System.Windows.Forms.Label
    Friend WithEvents cmbHedefDepo As System.Windows.Forms.ComboBox
    Friend WithEvents cmbKaynakDepo As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents dtpTarih As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtBelgeNo As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbPgListe As System.Windows.Forms.TabPage
    Friend WithEvents pnlListeyeEkle As System.Windows.Forms.Panel
    ''' <summary>
    ''' System.Windows.Forms.DataGrid is the older grid control; it shows rows from whatever is
    ''' assigned to its DataSource rather than storing rows of its own.
    ''' </summary>
    Friend WithEvents grdListe As System.Windows.Forms.DataGrid
    Friend WithEvents pnlMiktar As System.Windows.Forms.Panel
    Friend WithEvents txtMiktar As System.Windows.Forms.TextBox
    Friend WithEvents btnEkle As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtParti As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' Declared Private, not Friend like most controls here, so only code inside frm_DepoSevkPLR
    ''' can reach this panel; other code in the assembly cannot.
    ''' </summary>
    Private WithEvents pnlBarkod As System.Windows.Forms.Panel
    Friend WithEvents txtBarkod As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    ''' <summary>
    ''' Private like pnlBarkod, so only frm_DepoSevkPLR itself can reach this panel.
    ''' </summary>
    Private WithEvents pnlPartiLot As System.Windows.Forms.Panel
    ''' <summary>
    ''' InputPanel, from the Windows CE forms library of the .NET Compact Framework, represents the
    ''' device's on-screen keyboard; WithEvents lets the form react to its EnabledChanged event when
    ''' the keyboard is shown or hidden.
    ''' </summary>
    Friend WithEvents inputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents btnSatirSil As System.Windows.Forms.Button
    Friend WithEvents pnlEvrakSil As System.Windows.Forms.Panel
    Friend WithEvents btnEvrakSil As System.Windows.Forms.Button
    Friend WithEvents lblDurum As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmbBirim As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtTalepNo As System.Windows.Forms.TextBox
    Friend WithEvents pnlNeden As System.Windows.Forms.Panel
    Friend WithEvents cmbNeden As System.Windows.Forms.ComboBox
    Friend WithEvents lblNeden As System.Windows.Forms.Label
    Friend WithEvents lblTxtEvrakNo As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lblTxtEvrakSeri As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    ''' <summary>
    ''' This identifier contains the non-ASCII letter ü, which Visual Basic accepts, so every
    ''' reference to the button must spell it the same way.
    ''' </summary>
    Friend WithEvents btnEvrakDüzelt As System.Windows.Forms.Button
    ''' <summary>
    ''' Private like pnlBarkod and pnlPartiLot, so it cannot be reached from outside this class.
    ''' </summary>
    Private WithEvents pnlRaf As System.Windows.Forms.Panel
    Friend WithEvents txtRaf As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnParti As System.Windows.Forms.Button

End Class
End Namespace
