' A modal picker form that fills a grid from the stored procedure called in DepoSevkListesi and
' lets the user pick one row by double-click, Enter or the select button. Button_Sec copies the
' row's first column into pstrEvrakNo and sets blnSecildi before closing. The Closing handler
' turns that flag into the DialogResult, so the caller reads pstrEvrakNo only when it gets OK. F3
' or the exit button clears the flag and closes, which yields Cancel.
Imports System.Data.SqlServerCe

Namespace TORTALIX
Public Class frm_DepoSevkListe

    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.WindowState = mod_Genel.intWindowsState
    End Sub

#End Region

    ''' <summary>
    ''' Read by the caller after the form closes; it holds the first grid column of the chosen row,
    ''' or is reset to empty when reading the row fails.
    ''' </summary>
    Public pstrEvrakNo As String = ""
    ''' <summary>
    ''' Set only by Button_Sec on success; every close path goes through the Closing handler, which
    ''' reads it.
    ''' </summary>
    Dim blnSecildi As Boolean = False

    ''' <summary>
    ''' Also runs when Load closes the form after a failed fetch or the window is closed directly,
    ''' so those cases report Cancel.
    ''' </summary>
    Private Sub frm_DepoSevkListe_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If blnSecildi = True Then
            Me.DialogResult = DialogResult.OK
        Else
            Me.DialogResult = DialogResult.Cancel
        End If
    End Sub

    Private Sub frm_DepoSevkListe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' F3 behaves exactly like the exit button.
        If e.KeyCode = Keys.F3 Then
            Me.Button_Cikis()
        End If
    End Sub

    Private Sub frm_DepoSevkListe_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'grid kolonlari hazirlaniyor
        Call GridKolonHazirla()

        'depo sevk listesi
        If DepoSevkListesi() = False Then
            ' A failed fetch closes the form at once; blnSecildi is still False, so the caller
            ' gets Cancel.
            Me.Close()
        End If

        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Private Sub GridKolonHazirla()
        Try
            Dim Renk = mod_Genel.pclrAlternate
            grdTableStyle.GridColumnStyles.Clear()


            'Evrak No
            Dim col0 As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With col0
                .Owner = grdListe
                .HeaderText = "Evrak No"
                .MappingName = "EVRAK NO"
                ' The four widths are 35, 20, 20 and 25 percent, summing to the full grid width; a
                ' 240-pixel grid gives 84, 48, 48 and 60.
                .Width = grdListe.Width * 35 / 100
                .AlternatingBackColor = Renk
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(col0)

            'Kaynak Depo
            Dim col3 As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With col3
                .Owner = grdListe
                .HeaderText = "Kaynak Depo"
                .MappingName = "KAYNAK DEPO"
                .Width = grdListe.Width * 20 / 100
                .AlternatingBackColor = Renk
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(col3)


            'Hedef Depo
            Dim col2 As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With col2
                .Owner = grdListe
                .HeaderText = "Hedef Depo"
                .MappingName = "HEDEF DEPO"
                .Width = grdListe.Width * 20 / 100
                .AlternatingBackColor = Renk
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(col2)


            'Olusturan
            Dim col1 As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With col1
                .Owner = grdListe
                .HeaderText = "Hazırlayan"
                .MappingName = "OLUSTURAN"
                .Width = grdListe.Width * 25 / 100
                .AlternatingBackColor = Renk
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(col1)


            ' Must equal the table name assigned in DepoSevkListesi, or the grid ignores these
            ' column styles.
            grdTableStyle.MappingName = "STOKHAR"

        Catch ex As Exception
            MsgBox("Hata! Blok:GridKolonHazirla" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    Private Function DepoSevkListesi() As Boolean
        Dim veriseti As DataSet
        Dim sWhere As String
        Dim prms As Object()

        sWhere = ""
        prms = Nothing

        ' Cleared first so a failed fetch leaves an empty grid rather than stale rows.
        grdListe.DataSource = Nothing

        ' No filter text and no parameters are passed, so the list depends only on what the
        ' procedure returns.
        veriseti = mod_Genel.WebServisIslem(0, "sp_EB_DepoNakliyeBekleyenSec", sWhere, prms)

        If Not veriseti Is Nothing Then
            ' Renamed to match grdTableStyle.MappingName so the custom columns bind.
            veriseti.Tables(0).TableName = "STOKHAR"

            Dim dView As DataView = veriseti.Tables(0).DefaultView()
            ' Rows cannot be deleted through the grid's view.
            dView.AllowDelete = False


            grdListe.DataSource = dView

            ' CurrentRowIndex is -1 when the table is empty, so no row is highlighted then.
            If grdListe.CurrentRowIndex >= 0 Then
                grdListe.Select(grdListe.CurrentRowIndex)
            End If
            Return True
        Else
            Return False
        End If

    End Function

    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Call Button_Cikis()
    End Sub

    Private Sub Button_Cikis()
        blnSecildi = False
        Close()
    End Sub

    Private Sub grdListe_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.CurrentCellChanged
        ' Keeps the whole row highlighted as the current cell moves.
        grdListe.Select(grdListe.CurrentRowIndex)
    End Sub

    Private Sub grdListe_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.DoubleClick
        Button_Sec()
    End Sub

    Private Sub Button_Sec()
        blnSecildi = False
        Try
            ' Column 0 is the first column style, the document number. With no current row, Item
            ' throws, the catch empties pstrEvrakNo and the form stays open.
            pstrEvrakNo = grdListe.Item(grdListe.CurrentRowIndex, 0).ToString
            blnSecildi = True
            Me.Close()
        Catch ex As Exception
            pstrEvrakNo = ""
        End Try
    End Sub

    Private Sub btnSec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSec.Click
        Button_Sec()
    End Sub

    Private Sub grdListe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdListe.KeyDown
        'enter tusu kontrolü
        If e.KeyCode = Keys.Enter Then
            ' Enter picks the current row, same as double-click.
            Button_Sec()
        End If
    End Sub

End Class
End Namespace
