Namespace FENBEDOR
Partial Class frm_SiparisIrsaliyeHazirla
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declares the form's controls as WithEvents fields, so that event handlers in other parts of
    ''' this partial class can attach to them with Handles clauses. The controls are buttons,
    ''' panels, three tab pages, text boxes, combo boxes, date pickers, a DataGrid with a table
    ''' style, and a check box. Nothing here creates these controls, so each field holds Nothing
    ''' until it is assigned, and using it before then throws a NullReferenceException. Friend
    ''' access makes these fields visible to all code in the assembly, not just to this form.
    ''' </summary>
    Friend WithEvents pnlButton As System.Windows.Forms.Panel
    Friend WithEvents btnYazdir As System.Windows.Forms.Button
    Friend WithEvents btnCikis As System.Windows.Forms.Button
    Friend WithEvents btnYeni As System.Windows.Forms.Button
    ''' <summary>
    ''' The three TabPage fields below (tbPgEvrak, tbPgIrsaliye, tbPgListe) are pages that can be
    ''' hosted in this TabControl. Which page is selected can be read through its SelectedIndex or
    ''' SelectedTab.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tbPgEvrak As System.Windows.Forms.TabPage
    Friend WithEvents pnlEvrak As System.Windows.Forms.Panel
    Friend WithEvents pnlSiparis As System.Windows.Forms.Panel
    Friend WithEvents lblSipCariAdi As System.Windows.Forms.Label
    Friend WithEvents txtSipCariAdi As System.Windows.Forms.TextBox
    Friend WithEvents lblTeslimTarihi As System.Windows.Forms.Label
    Friend WithEvents dtpTeslimTarihi As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtSipNo As System.Windows.Forms.TextBox
    Friend WithEvents txtSipSeri As System.Windows.Forms.TextBox
    Friend WithEvents lblSipCari As System.Windows.Forms.Label
    Friend WithEvents lblSipNo As System.Windows.Forms.Label
    Friend WithEvents lblSipTarih As System.Windows.Forms.Label
    Friend WithEvents txtSipCariKodu As System.Windows.Forms.TextBox
    Friend WithEvents cmbSipDoviz As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Because these are WithEvents fields, assigning a new control to one detaches the
    ''' Handles-bound handlers from the old instance and attaches them to the new one.
    ''' </summary>
    Friend WithEvents dtpSipTarih As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblSipDoviz As System.Windows.Forms.Label
    Friend WithEvents lblSipDepo As System.Windows.Forms.Label
    Friend WithEvents cmbSipDepo As System.Windows.Forms.ComboBox
    Friend WithEvents pnlSipBarkod As System.Windows.Forms.Panel
    Friend WithEvents lblSipBarkod As System.Windows.Forms.Label
    Friend WithEvents txtSipBarkod As System.Windows.Forms.TextBox
    Friend WithEvents tbPgIrsaliye As System.Windows.Forms.TabPage
    Friend WithEvents pnlIrsaliye As System.Windows.Forms.Panel
    Friend WithEvents txtIrsNo As System.Windows.Forms.TextBox
    Friend WithEvents txtIrsSeri As System.Windows.Forms.TextBox
    Friend WithEvents lblIrsaliyeNo As System.Windows.Forms.Label
    Friend WithEvents lblIrsCariAdi As System.Windows.Forms.Label
    Friend WithEvents txtIrsCariAdi As System.Windows.Forms.TextBox
    Friend WithEvents lblIrsTarih As System.Windows.Forms.Label
    Friend WithEvents dtpIrsTarih As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblIrsCariKodu As System.Windows.Forms.Label
    Friend WithEvents txtIrsCariKodu As System.Windows.Forms.TextBox
    Friend WithEvents cmbIrsDoviz As System.Windows.Forms.ComboBox
    Friend WithEvents lblIrsDoviz As System.Windows.Forms.Label
    Friend WithEvents lblIrsDepo As System.Windows.Forms.Label
    Friend WithEvents cmbIrsDepo As System.Windows.Forms.ComboBox
    Friend WithEvents pnlIrsaliyeIslemler As System.Windows.Forms.Panel
    Friend WithEvents btnIrsaliyeSil As System.Windows.Forms.Button
    Friend WithEvents tbPgListe As System.Windows.Forms.TabPage
    Friend WithEvents pnlListeyeEkle As System.Windows.Forms.Panel
    Friend WithEvents grdListe As System.Windows.Forms.DataGrid
    ''' <summary>
    ''' A DataGridTableStyle only applies to the grid's bound table when its MappingName matches
    ''' that table's name. Otherwise the DataGrid falls back to default columns.
    ''' </summary>
    Friend WithEvents grdTableStyle As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents pnlIslemler As System.Windows.Forms.Panel
    Friend WithEvents btnCikar As System.Windows.Forms.Button
    Friend WithEvents btnSil As System.Windows.Forms.Button
    Friend WithEvents btnEkle As System.Windows.Forms.Button
    Friend WithEvents pnlMiktar As System.Windows.Forms.Panel
    Friend WithEvents cmbBirim As System.Windows.Forms.ComboBox
    Friend WithEvents lblOncekiMiktar As System.Windows.Forms.Label
    Friend WithEvents txtMiktar As System.Windows.Forms.TextBox
    Friend WithEvents lblMiktar As System.Windows.Forms.Label
    ''' <summary>
    ''' Unlike the other fields, this panel is Private, so only code inside this class can reach it.
    ''' </summary>
    Private WithEvents pnlBarkod As System.Windows.Forms.Panel
    Friend WithEvents btnBarkodSil As System.Windows.Forms.Button
    ''' <summary>
    ''' As a WithEvents CheckBox, it lets a handler respond to CheckedChanged through a Handles
    ''' clause.
    ''' </summary>
    Friend WithEvents chkMiktar As System.Windows.Forms.CheckBox
End Class
End Namespace
