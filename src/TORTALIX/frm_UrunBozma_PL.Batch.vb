' Lets the user pick batch and lot numbers for a stock item and for a product from a batch list
' dialog, filtered by the selected warehouse and the date in the date picker. A batch picked for
' the stock item fills its text box and is also copied into the form's mstrPartiKodu and mintLotNo
' fields. A batch picked for the product stays only in txtUrunParti and its Tag. Focus handlers
' turn the on-screen input panel on when the batch box gets focus and off when any of the input
' boxes loses focus.
Namespace TORTALIX
Partial Public Class frm_UrunBozma_PL
    Inherits System.Windows.Forms.Form

    Friend pintEvrakNo As Integer = 0
    Friend pstrEvrakSeri As String = "VRM"


    ''' <summary>
    ''' The dialog is filtered by mstrStokKodu, so the stock item must already be loaded before this
    ''' runs. If the dialog is cancelled, the text box and the fields keep their previous values.
    ''' </summary>
    Private Sub Button_Parti()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Me.txtParti.Focus()
        Using parti_liste As New frm_PartiListe

            parti_liste.pstrStok = mstrStokKodu
            parti_liste.pintDepo = Me.cmbDepo.SelectedValue
            parti_liste.pblnSayimIcin = False
            parti_liste.pdTarih = Me.dtpTarih.Value.Date

            parti_liste.Owner = Me
            If parti_liste.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Me.txtParti.Text = parti_liste.pstrParti
                ' The lot number is kept as a boxed value in Tag and converted back to an Integer
                ' two lines below.
                Me.txtParti.Tag = parti_liste.pintLot
                mstrPartiKodu = Me.txtParti.Text
                mintLotNo = CType(Me.txtParti.Tag, Integer)

                Me.txtMiktar.Focus()
            End If
        End Using
        ' The cursor is reset after the Using block, so the dialog has already been disposed by
        ' this point.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private mblnDuzelt As Boolean = False

    Private Sub txtParti_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtParti.GotFocus
        Me.inputPanel1.Enabled = True
    End Sub


    Private Sub txtParti_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtParti.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            ' Pressing Enter looks up the typed batch through StokPartiGetir instead of opening
            ' the list dialog.
            StokPartiGetir()
        End If
    End Sub
    Private Sub txtParti_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtParti.LostFocus
        Me.inputPanel1.Enabled = False
    End Sub

    Private Sub txtUrunBarkod_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUrunBarkod.LostFocus
        Me.inputPanel1.Enabled = False
    End Sub

    Private mblnUrunPartiLotTakip As Boolean = False
    Private mblnStokPartiLotTakip As Boolean = False
    Private mintBirimPntr As Integer = 0
    Private mintCins As Integer = 0

    Private mdblStokMiktar1 As Double = 0
    Private mdblStokMiktar As Double = 0
    Private mstrStokKodu As String = ""
    Private mstrStokAdi As String = ""
    Private mstrBirim1 As String = ""
    Private mstrStokMuhHesap As String = ""
    Private mstrPartiKodu As String = ""
    Private mintLotNo As Integer = 0
    Private mstrBirim As String = ""
    Private mdblUrunKayitliMiktar As Double = 0
    Private mstrUrunKodu As String = ""
    Private mstrUrunAdi As String = ""
    Private mintUrunBirimPntr As Integer = 0
    Private mstrUrunMuhKod As String = ""
    Private mblnKontrolEvrakAnaBaslik As Boolean = False
    Private mdblUrunMiktar As Double = 0
    Private mblnKaydedildi As Boolean = False

    ''' <summary>
    ''' The window state from intWindowsState is applied only after the controls have been built.
    ''' </summary>
    Public Sub New()
        Me.InitializeComponent()
        Me.WindowState = intWindowsState
    End Sub

    Private mintMuhFisSiraNo As Integer = 51001

    Private Sub btnUrunParti_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUrunParti.Click
        Button_UrunParti()
    End Sub

    Private Sub Button_UrunParti()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Me.txtUrunParti.Focus()
        Using parti_liste As New frm_PartiListe

            ' The dialog is filtered by the trimmed product code typed in txtUrunKodu, not by a
            ' stored field.
            parti_liste.pstrStok = Me.txtUrunKodu.Text.Trim
            parti_liste.pintDepo = Me.cmbDepo.SelectedValue
            parti_liste.pblnSayimIcin = False
            parti_liste.pdTarih = Me.dtpTarih.Value.Date

            parti_liste.Owner = Me
            If parti_liste.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Me.txtUrunParti.Text = parti_liste.pstrParti
                Me.txtUrunParti.Tag = parti_liste.pintLot
            End If
        End Using
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' txtUrunBarkod.LostFocus also runs txtUrunBarkod_LostFocus, and both handlers set the same
    ''' value, so their order does not matter.
    ''' </summary>
    Private Sub txtBarkod_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUrunBarkod.LostFocus, txtBarkod.LostFocus, txtUrunParti.LostFocus
        Me.inputPanel1.Enabled = False
    End Sub


End Class
End Namespace
