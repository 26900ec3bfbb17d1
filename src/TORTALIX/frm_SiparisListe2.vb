' Shows a pick list of orders fetched through WebServisIslem from the stored procedure
' sp_EB_SiparisSec_2. The caller sets the public filter fields before the form opens, and the load
' handler uses them to build the grid columns and then bind the result. Double-click, Enter or the
' select button calls Button_Sec, which writes the row's series and number back into public fields
' and closes the form. The Closing handler turns the blnSecildi flag into OK or Cancel for the
' caller.
Imports TORTALIX.mod_Genel
Imports System.ComponentModel
Imports System.Data
Imports DataGridCustomColumns

Namespace TORTALIX
Public Class frm_SiparisListe2

#Region " Global Değerler..."
    ''' <summary>
    ''' pstrCari, pstrEvrakSeri, pintTip and pintCins are inputs that become the four stored
    ''' procedure parameters in SiparisListe. pstrEvrakSeri and pintEvrakNo also carry the chosen
    ''' row back to the caller.
    ''' </summary>
    Public pstrCari As String = ""
    Public pstrEvrakSeri As String = ""
    Public pintEvrakNo As Int32 = 0
    Public pintTip As Integer = 0
    Public pintCins As Integer = 0
    ''' <summary>
    ''' Set to True only after Button_Sec has read both cells, just before the form closes.
    ''' </summary>
    Private blnSecildi As Boolean = False
    Dim ds As DataSet
#End Region

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.WindowState = intWindowsState
    End Sub

#End Region

    ''' <summary>
    ''' Every way of closing the form passes through here, so any close without a successful
    ''' selection reports Cancel.
    ''' </summary>
    Private Sub frm_SiparisListe_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If blnSecildi = True Then
            Me.DialogResult = DialogResult.OK
        Else
            Me.DialogResult = DialogResult.Cancel
        End If

    End Sub

    Private Sub frm_SiparisListe2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F3 closes the form the same way as the exit button, which clears the selection flag
        ' first.
        If e.KeyCode = Keys.F3 Then Button_Cikis()
    End Sub

    Private Sub frm_SiparisListe_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GridKolonHazirla()

        SiparisListe()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub GridKolonHazirla()
        Try
            Dim clr As Color = pclrAlternate

            ' Clearing first means a repeated call rebuilds the columns instead of adding
            ' duplicates.
            grdTableStyle.GridColumnStyles.Clear()

            Dim txtKolon As New DataGridCustomTextBoxColumn
            With txtKolon
                .Owner = grdListe
                .HeaderText = "Seri"
                .MappingName = "SERI"
                ' Widths are percentages of the grid's width. For example, a 400-pixel grid gives
                ' Seri 400 * 15 / 100 = 60 pixels.
                .Width = grdListe.Width * 15 / 100
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(txtKolon)

            txtKolon = New DataGridCustomTextBoxColumn
            With txtKolon
                .Owner = grdListe
                .HeaderText = "No"
                .MappingName = "SIRA NO"
                .Width = grdListe.Width * 20 / 100
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(txtKolon)

            txtKolon = New DataGridCustomTextBoxColumn
            With txtKolon
                .Owner = grdListe
                .HeaderText = "Tarih"
                .MappingName = "SIPARIS TARIHI"
                .Format = "dd.MM.yyyy"
                .Width = grdListe.Width * 25 / 100
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(txtKolon)

            txtKolon = New DataGridCustomTextBoxColumn
            With txtKolon
                .Owner = grdListe
                .HeaderText = "Cari Adı"
                .MappingName = "CARI ADI"
                .Width = grdListe.Width * 40 / 100
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(txtKolon)

            txtKolon = New DataGridCustomTextBoxColumn
            With txtKolon
                .Owner = grdListe
                .HeaderText = "Miktar"
                .MappingName = "MIKTAR"
                .Alignment = HorizontalAlignment.Right
                .Width = grdListe.Width * 20 / 100
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(txtKolon)

            ' This must equal the table name set in SiparisListe, or the grid will not use these
            ' column styles.
            grdTableStyle.MappingName = "SIPARIS"

        Catch ex As Exception
            MsgBox("Hata! Blok:GridKolonHazirla" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    Private Sub SiparisListe()
        ' values(3) has four slots, indices 0 to 3, which match the four names in the
        ' pipe-separated list "@CARI|@SERI|@TIP|@CINS" in the same order.
        Dim values(3) As Object
        Dim paramList As String = ""

        paramList += "@CARI"
        values(0) = Me.pstrCari

        paramList += "|@SERI"
        values(1) = Me.pstrEvrakSeri

        paramList += "|@TIP"
        values(2) = Me.pintTip

        paramList += "|@CINS"
        values(3) = Me.pintCins

        ' Unbinding before the call leaves the grid empty if the service returns Nothing.
        grdListe.DataSource = Nothing


        ds = WebServisIslem(0, "sp_EB_SiparisSec_2", paramList, values)
        If ds Is Nothing Then Exit Sub

        ' Renaming the table lets grdTableStyle, mapped to "SIPARIS", apply to it.
        ds.Tables(0).TableName = "SIPARIS"
        Dim dtv As DataView
        dtv = ds.Tables(0).DefaultView
        ' The user can browse the view but cannot delete rows from it.
        dtv.AllowDelete = False
        grdListe.DataSource = dtv

        If grdListe.CurrentRowIndex >= 0 Then
            grdListe.Select(grdListe.CurrentRowIndex)
        End If
    End Sub

    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Button_Cikis()
    End Sub


    Private Sub Button_Cikis()
        blnSecildi = False
        Me.Close()
    End Sub

    Private Sub grdListe_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.CurrentCellChanged
        ' Highlights the whole row whenever the current cell moves.
        grdListe.Select(grdListe.CurrentRowIndex)
    End Sub

    Private Sub grdListe_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.DoubleClick
        Button_Sec()
    End Sub

    Private Sub Button_Sec()
        ' Resetting the flag first means a failed read leaves the form open with no selection.
        blnSecildi = False

        Try
            ' Column 0 is SERI and column 1 is SIRA NO because of the order in which
            ' GridKolonHazirla adds the styles. If reading a cell or converting it with CInt
            ' throws, the catch block clears both outputs.
            pstrEvrakSeri = grdListe.Item(grdListe.CurrentRowIndex, 0).ToString()
            pintEvrakNo = CInt(grdListe.Item(grdListe.CurrentRowIndex, 1))
            blnSecildi = True
            Me.Close()

        Catch ex As Exception
            pstrEvrakSeri = ""
            pintEvrakNo = 0
        End Try
    End Sub

    Private Sub btnSec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSec.Click
        Button_Sec()
    End Sub

    Private Sub grdListe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdListe.KeyDown
        ' Enter on the grid selects the current row, like a double-click.
        If e.KeyCode = Keys.Enter Then Button_Sec()
    End Sub
End Class
End Namespace
