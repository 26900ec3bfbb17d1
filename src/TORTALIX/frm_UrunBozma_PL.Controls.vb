Namespace TORTALIX
Partial Class frm_UrunBozma_PL
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each control field here is declared WithEvents, so assigning a new instance to any of them
    ''' moves the Handles-clause event handlers elsewhere in the partial class onto that new
    ''' instance and detaches them from the old one.
    ''' </summary>
    Friend WithEvents lbltxtEvrakBarkod As System.Windows.Forms.Label
    Friend WithEvents pnlTarih As System.Windows.Forms.Panel
    Friend WithEvents dtpTarih As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents lblTxtEvrakNo As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents pnlEvrakNo As System.Windows.Forms.Panel
    Friend WithEvents lblTxtEvrakSeri As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents lblEvrakNo As System.Windows.Forms.Label
    Friend WithEvents pnlEvrak As System.Windows.Forms.Panel
    Friend WithEvents pnlRecete As System.Windows.Forms.Panel
    Friend WithEvents btnRecete As System.Windows.Forms.Button
    Friend WithEvents pnlUrun As System.Windows.Forms.Panel
    Friend WithEvents btnUrunBarSil As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblUrunMiktar As System.Windows.Forms.Label
    Friend WithEvents txtUrunAdi As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmbDepo As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtUrunKodu As System.Windows.Forms.TextBox
    Friend WithEvents txtUrunBarkod As System.Windows.Forms.TextBox
    ''' <summary>
    ''' TextBox holds only a string, so any quantity read from txtUrunMiktar, or later txtMiktar,
    ''' has to be parsed from Text before arithmetic.
    ''' </summary>
    Friend WithEvents txtUrunMiktar As System.Windows.Forms.TextBox
    ''' <summary>
    ''' tbPgEvrak and tbPgListe only appear once added to a TabControl's TabPages collection, such
    ''' as TabControl1's.
    ''' </summary>
    Friend WithEvents tbPgEvrak As System.Windows.Forms.TabPage
    Friend WithEvents btnYeni As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tbPgListe As System.Windows.Forms.TabPage
    Friend WithEvents pnlListeyeEkle As System.Windows.Forms.Panel
    ''' <summary>
    ''' grdListe is the older DataGrid control rather than DataGridView; grdTableStyle shapes its
    ''' columns only while it sits in grdListe.TableStyles with a MappingName equal to the bound
    ''' list or table name, otherwise default columns are shown.
    ''' </summary>
    Friend WithEvents grdListe As System.Windows.Forms.DataGrid
    Friend WithEvents grdTableStyle As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents pnlMiktar As System.Windows.Forms.Panel
    Friend WithEvents cmbBirim As System.Windows.Forms.ComboBox
    Friend WithEvents btnBarkodTemizle As System.Windows.Forms.Button
    Friend WithEvents txtMiktar As System.Windows.Forms.TextBox
    Friend WithEvents btnEkle As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    ''' <summary>
    ''' Unlike most fields here, pnlPartiLot is Private, so other classes in the assembly cannot
    ''' reach it; only code in this partial class can show, hide or resize it.
    ''' </summary>
    Private WithEvents pnlPartiLot As System.Windows.Forms.Panel
    Friend WithEvents txtParti As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' Also Private, so code outside the form cannot touch pnlBarkod directly, while txtBarkod
    ''' inside it stays Friend and reachable.
    ''' </summary>
    Private WithEvents pnlBarkod As System.Windows.Forms.Panel
    Friend WithEvents txtBarkod As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents btnDuzelt As System.Windows.Forms.Button
    Friend WithEvents pnlButton As System.Windows.Forms.Panel
    Friend WithEvents btnSatirSil As System.Windows.Forms.Button
    Friend WithEvents btnYazdir As System.Windows.Forms.Button

End Class
End Namespace
