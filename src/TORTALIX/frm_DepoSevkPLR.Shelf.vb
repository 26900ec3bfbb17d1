' Holds the shelf, reason and quantity steps of a depot transfer entry form, plus document
' correction and the lot and shelf pick lists. Shelf codes and depot shelf tracking are both
' checked through the sp_EB_DepoRafSec procedure via WebServisIslem. Pressing Enter on the shelf
' box runs RafGetir, which validates the shelf with RafKontrol and then hands off to NedenKontrol.
' NedenKontrol then goes to the reason step, adds the line at once, or waits for a typed quantity.
' The shared flag mblnMiktarOtomatik, set only by the quantity checkbox, decides whether a line is
' added without a typed quantity.
Imports System.Drawing.Drawing2D
Imports System.Data.SqlServerCe
Imports System.Threading.Thread
Imports OpenNETCF.ComponentModel


Namespace TORTALIX
Partial Public Class frm_DepoSevkPLR
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
        ' The stored window-state number is converted to a FormWindowState, so it must be a valid
        ' member of that enumeration.
        WindowState = CType(intWindowsState, FormWindowState)
    End Sub

#Region "Değişkenler"
    Public pblnDepoDetayTakip As Boolean = False
    Public pstrEvrakNo As String = ""
    Public pblnDegistir As Boolean = False
    Dim mblnDegistir As Boolean = False
    Public pbytTip As Byte = 0
    Dim mbytTip As Byte = 0
    Dim mstrNeden As String = ""
    Dim mdblStokMiktar As Double = 0
    Dim mdblStokMiktar1 As Double = 0
    Dim mstrRaf As String = ""
    Dim mstrBarkod As String = ""

    Dim mstrStokKodu As String = ""
    Dim mstrStokAdi As String = ""
    Dim mstrBirim1 As String = ""
    Dim mstrBirim As String = ""
    Dim mstrPartiKodu As String = ""
    Dim mintSatirNo As Integer = -1
    Dim mintLotNo As Integer = 0
    Dim mintBirimPntr As Integer = 0

    'Ürüne ait varsayılanlar
    Dim mblnStokPartiLotTakip As Boolean = False
    Dim mblnDegisiklikVar As Boolean = False
    Dim mblnMiktarOtomatik As Boolean = False
    Dim mblnRafTakip As Boolean = False
    Dim mblnNeden As Boolean = False
    Dim dsIndx As Integer = 0
    Dim blnFormLoaded As Boolean = False
    Dim blnEvrakDuzelt As Boolean = False
    Dim blnGonderildi As Boolean = False
#End Region

#Region "Fonksiyonlar"

    ''' <summary>
    ''' Asks for the selected source depot's shelves with an empty shelf code; any returned row
    ''' counts as shelf tracking. No selected depot, a Nothing result or an exception, which is
    ''' shown in a message box first, all give False.
    ''' </summary>
    Private Function DepodaRafTakibiVar() As Boolean
        If cmbKaynakDepo.SelectedIndex = -1 Then
            Return False
        Else
            Try
                Dim objParam As DataSet
                Dim strParamName As String
                Dim values() As Object
                strParamName = "@DEPO|@RAFKODU"
                ReDim values(1)
                values(0) = cmbKaynakDepo.SelectedValue
                values(1) = ""

                objParam = WebServisIslem(0, "sp_EB_DepoRafSec", strParamName, values)
                If objParam IsNot Nothing Then
                    Return objParam.Tables(0).Rows.Count > 0
                Else
                    Return False
                End If
            Catch ex As Exception
                MsgBox("Hata! Blok:RafTakibiVar" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
                Return False
            End Try
        End If

    End Function
#Region "Evrak Düzelt"
    Private Sub btnEvrakDüzelt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEvrakDüzelt.Click
        Button_EvrakDuzelt()
    End Sub
    ''' <summary>
    ''' Sends series, number and document number in that order, matching the pipe-separated
    ''' parameter names. A first column above zero in the first row counts as success.
    ''' </summary>
    Private Sub Button_EvrakDuzelt()

        Dim objDS As DataSet
        Dim strParamname As String = ""
        Dim strDeger() As Object
        ReDim strDeger(2)

        strParamname &= "@EVRAKSERI"
        strDeger(0) = lblTxtEvrakSeri.Text
        strParamname &= "|@EVRAKNO"
        strDeger(1) = lblTxtEvrakNo.Text
        strParamname &= "|@BELGENO"
        strDeger(2) = txtBelgeNo.Text
        objDS = WebServisIslem(1, "sp_EB_DepoNakliyeEvrakDuzelt", strParamname, strDeger)
        If objDS IsNot Nothing Then
            Dim objRow As DataRow
            objRow = objDS.Tables(0).Rows(0)
            If objRow(0) > 0 Then
                ' Only after a successful status change is the correction logged and the form
                ' switched to editing on the second tab.
                EvrakHareketleri(1, 10, txtBelgeNo.Text, lblTxtEvrakNo.Text, lblTxtEvrakSeri.Text, "")

                mblnDegisiklikVar = True

                MsgBox(txtBelgeNo.Text & " no'lu fiş durumu değiştirildi. Düzeltme yapılabilir.", MsgBoxStyle.Information, "BİLGİ")
                FormDurumu_Ekle_SatirSil_EvrakDuzelt()
                TabControl1.SelectedIndex = 1
            Else
                Cursor.Current = Cursors.Default
                MsgBox(txtBelgeNo.Text & " no'lu fiş durumu değiştirilemedi. Düzeltme yapılamaz.", MsgBoxStyle.Critical, "HATA")
            End If
        Else

            Cursor.Current = Cursors.Default
        End If


    End Sub

#End Region

    ''' <summary>
    ''' Reason entry takes priority whenever its panel is visible. Otherwise automatic quantity adds
    ''' the line straight away, and manual quantity moves focus to the quantity box.
    ''' </summary>
    Private Sub NedenKontrol()
        If pnlNeden.Visible Then
            NedenGetir()
            Exit Sub
        End If
        If mblnMiktarOtomatik Then
            Button_Ekle()
        Else
            txtMiktar.Focus()
        End If

    End Sub
    ''' <summary>
    ''' Stops at a failed shelf check, so the reason and add steps never see an unvalidated shelf.
    ''' </summary>
    Private Sub RafGetir()
        If RafKontrol() = False Then
            Exit Sub
        End If
        NedenKontrol()
    End Sub
    ''' <summary>
    ''' After ListedeVarsaNedenGetir, mstrNeden decides the next step. If it is empty, the user must
    ''' pick a reason. If it is set, automatic quantity adds the line and manual quantity still
    ''' focuses the reason combo.
    ''' </summary>
    Private Sub NedenGetir()
        ListedeVarsaNedenGetir()

        pnlNeden.Enabled = True

        If mstrNeden = "" Then
            cmbNeden.Focus()
        Else
            If mblnMiktarOtomatik Then
                Button_Ekle()
            Else
                cmbNeden.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns True only when the procedure returns at least one row for this depot and shelf. An
    ''' unknown shelf warns, clears the box and refocuses it. A Nothing result clears and refocuses
    ''' without a message.
    ''' </summary>
    Private Function RafKontrol() As Boolean
        ' The trimmed text is kept in mstrRaf for the later steps.
        mstrRaf = txtRaf.Text.Trim
        If mstrRaf = "" Then
            MsgBox("Lütfen raf giriniz!", MsgBoxStyle.Exclamation, "UYARI")
            ' Unchecking raises CheckedChanged, which turns automatic quantity off and shows
            ' the quantity panel, so later steps won't add a line without a typed quantity.
            chkMiktar.Checked = False
            ' Focus has to come after unchecking, because the checkbox's CheckedChanged handler
            ' moves focus to the barcode box.
            txtRaf.Focus()
            Return False
        End If

        Dim objParam As DataSet
        Dim strParamName As String
        Dim values() As Object
        strParamName = "@DEPO|@RAFKODU"
        ReDim values(1)
        values(0) = cmbKaynakDepo.SelectedValue
        values(1) = txtRaf.Text

        objParam = WebServisIslem(0, "sp_EB_DepoRafSec", strParamName, values)
        If objParam IsNot Nothing Then
            If objParam.Tables(0).Rows.Count > 0 Then
                Return True
            End If
            MsgBox("Raf sistemde tanımlı değil!", MsgBoxStyle.Exclamation, "UYARI")
            txtRaf.Text = ""
            txtRaf.Focus()
        Else
            txtRaf.Text = ""
            txtRaf.Focus()
        End If

        Return False
    End Function


#End Region

#Region "Parti Liste Çağır"
    ''' <summary>
    ''' Shared by the lot and shelf boxes, so leaving either one disables the input panel.
    ''' </summary>
    Private Sub txtParti_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtParti.LostFocus, txtRaf.LostFocus
        inputPanel1.Enabled = False
    End Sub
    Private Sub btnParti_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnParti.Click
        Button_Parti()
    End Sub
    Private Sub Button_Parti()
        Cursor.Current = Cursors.WaitCursor
        txtParti.Focus()
        ' The list is filtered by the current stock code, the source depot and the document date,
        ' and it is not opened for counting.
        Using frmList As New frm_PartiListe
            frmList.pstrStok = mstrStokKodu
            frmList.pintDepo = cmbKaynakDepo.SelectedValue

            frmList.pblnSayimIcin = False
            frmList.pdTarih = dtpTarih.Value.Date
            frmList.Owner = Me
            If frmList.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The lot text goes into the box, and the lot number is kept in its Tag for later
                ' use.
                txtParti.Text = frmList.pstrParti
                txtParti.Tag = frmList.pintLot
                txtMiktar.Focus()
                ' NedenKontrol runs after focusing quantity, so it can move focus on to the reason
                ' combo or add the line at once.
                NedenKontrol()
            End If
        End Using
        Cursor.Current = Cursors.Default
    End Sub
#End Region

#Region "Chk Miktar Focusta"
    Private Sub chkMiktar_Keydown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkMiktar.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter toggles the box so it can be set from the keypad; the toggle raises
            ' CheckedChanged.
            chkMiktar.Checked = Not chkMiktar.Checked
        End If
    End Sub
    ''' <summary>
    ''' Every toggle resets the panels from the current product settings. The shelf panel shows only
    ''' when both pblnRafTakibi and the product's mblnRafTakip are true.
    ''' </summary>
    Private Sub chkMiktar_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMiktar.CheckedChanged
        mblnMiktarOtomatik = chkMiktar.Checked
        pnlMiktar.Visible = Not mblnMiktarOtomatik
        pnlPartiLot.Enabled = mblnStokPartiLotTakip

        pnlRaf.Visible = pblnRafTakibi And mblnRafTakip
        txtBarkod.Focus()
        ' A 13-character barcode already in the box is added as soon as automatic quantity is
        ' switched on. For example, checking the box with a full 13-digit barcode entered adds the
        ' line immediately, while a 12-character entry just waits.
        If mblnMiktarOtomatik And txtBarkod.TextLength = 13 Then
            Button_Ekle()
        End If
    End Sub
#End Region

#Region "Raf Liste Çağır"
    Private Sub btnRaf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRaf.Click
        Button_Raf()
    End Sub
    Private Sub Button_Raf()
        Cursor.Current = Cursors.WaitCursor
        txtParti.Focus()
        Using frm As New frm_RafListe
            ' The current lot text is passed along, so the shelf list can be narrowed to that lot.
            frm.pintDepo = cmbKaynakDepo.SelectedValue
            frm.pstrStok = mstrStokKodu
            frm.pstrParti = txtParti.Text.Trim
            frm.Owner = Me
            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                txtRaf.Text = frm.pstrRaf
                ' A chosen shelf goes straight to NedenKontrol without RafKontrol, so it counts as
                ' valid because it came from the list.
                NedenKontrol()
            End If
        End Using
        Cursor.Current = Cursors.Default
    End Sub
    Private Sub txtRaf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRaf.KeyDown
        If e.KeyCode = Keys.Enter Then
            RafGetir()
        End If
    End Sub

#End Region

End Class
End Namespace
