' Shows the current user's pending requests in a read-only grid, fetched through a web-service
' call, and hands the chosen document number back to the caller. On load the column styles are
' built first and the list is fetched next; if the fetch returns nothing the form closes at once.
' Double-click, Enter or the select button copies the first column of the current row into
' pstrEvrakNo and closes. F3 and the exit button close without a choice. The flag blnSecildi
' carries the outcome to the Closing handler, which turns it into the dialog result.
Option Strict Off
Option Explicit On

Imports DataGridCustomColumns

Namespace TORTALIX
Public Class frm_TalepListe

    ''' <summary>
    ''' Result for the caller: the first-column value of the chosen row after an OK close, reset to
    ''' empty if reading the cell failed.
    ''' </summary>
    Public pstrEvrakNo As String = ""
    ''' <summary>
    ''' Set true only after a successful read in Button_Sec, so any other way of closing, including
    ''' the window's close box, ends as Cancel.
    ''' </summary>
    Dim blnSecildi As Boolean = False

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.WindowState = intWindowsState

    End Sub

#End Region

#Region "FRM.CLOSING"

    ''' <summary>
    ''' Setting DialogResult here gives every close path, whether button, key or window frame, its
    ''' result from one place.
    ''' </summary>
    Private Sub frm_TalepListe_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        If blnSecildi Then
            DialogResult = Windows.Forms.DialogResult.OK
        Else
            DialogResult = Windows.Forms.DialogResult.Cancel
        End If

    End Sub

#End Region

#Region "FRM.KEYDOWN"

    Private Sub frm_TalepListe_KeyDown( _
ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        If e.KeyCode = Keys.F3 Then
            Call Button_Cikis()
        End If

    End Sub

#End Region

#Region "FRM.LOAD"

    Private Sub frm_TalepListe_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Call GridKolonHazirla()

        ' GridKolonHazirla must run first so the TALEPHAR table style already exists when the
        ' renamed table is bound.
        If TalepListesi() = False Then
            Me.Close()
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

#End Region

#Region "GRİD KOLONLARIN HAZIRLANMASI"

    Private Sub GridKolonHazirla()

        Try
            Dim clrAlternate As Color = pclrAlternate

            grdTableStyle.GridColumnStyles.Clear()

            Dim txtEvrakNo As New DataGridCustomTextBoxColumn()

            With txtEvrakNo
                .Owner = grdListe
                .HeaderText = "Evrak No"
                .MappingName = "EVRAKNO"
                ' Widths are shares of the grid width: 35, 25, 20 and 20 percent sum to 100, so a
                ' 400-pixel grid gives columns of 140, 100, 80 and 80.
                .Width = grdListe.Width * 35 / 100
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(txtEvrakNo)

            Dim txtHazLoginName As New DataGridCustomTextBoxColumn()

            With txtHazLoginName
                .Owner = grdListe
                .HeaderText = "Hazırlayan"
                .MappingName = "GONDEREN"
                .Width = grdListe.Width * 25 / 100
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(txtHazLoginName)

            Dim txtKaynakDepo As New DataGridCustomTextBoxColumn()

            With txtKaynakDepo
                .Owner = grdListe
                .HeaderText = "Kaynak Depo"
                .MappingName = "KAYNAK DEPO"
                .Width = grdListe.Width * 20 / 100
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(txtKaynakDepo)

            Dim txtHedefDepo As New DataGridCustomTextBoxColumn()

            With txtHedefDepo
                .Owner = grdListe
                .HeaderText = "Hedef Depo"
                .MappingName = "HEDEF DEPO"
                .Width = grdListe.Width * 20 / 100
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(txtHedefDepo)

            ' The style applies only to a table named TALEPHAR, which is why TalepListesi renames
            ' the returned table to match.
            grdTableStyle.MappingName = "TALEPHAR"

        Catch ex As Exception
            MsgBox("Hata! Blok:GridKolonHazirla" & vbCrLf _
                & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try

    End Sub

#End Region

#Region "TALEP LİSTESİNİN GETİRİLMESİ"

    Private Function TalepListesi() As Boolean

        Dim strParamAd As String
        Dim strParamDeger(0) As Object

        strParamAd = "@USERNO"
        strParamDeger(0) = pintUserNo

        grdListe.DataSource = Nothing

        ' Sends the current user's number as the single @USERNO parameter. A Nothing result counts
        ' as failure, and the load handler then closes the form.
        Dim dstTalep As DataSet = WebServisIslem(0, "sp_EB_DepoTalepBekleyenSecKulGore", _
                                    strParamAd, strParamDeger)

        If IsNothing(dstTalep) = False Then

            dstTalep.Tables(0).TableName = "TALEPHAR"

            Dim dtvTalepHar As DataView = dstTalep.Tables(0).DefaultView
            dtvTalepHar.AllowDelete = False

            grdListe.DataSource = dtvTalepHar
            ' Highlights the initial current row; the check skips selection when the index is
            ' negative.
            If grdListe.CurrentRowIndex >= 0 Then
                grdListe.Select(grdListe.CurrentRowIndex)
            End If

            Return True

        Else
            Return False
        End If

    End Function

#End Region

#Region "ÇIKIŞ BUTONU"

    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Call Button_Cikis()
    End Sub


    Private Sub Button_Cikis()
        blnSecildi = False
        Me.Close()
    End Sub


#End Region

#Region "GRİD CURRENT CELL CHANGED"

    Private Sub grdListe_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.CurrentCellChanged
        ' Selects the whole row whenever the current cell moves, so the highlight always matches
        ' the row Button_Sec will read.
        grdListe.Select(grdListe.CurrentRowIndex)
    End Sub

#End Region

#Region "GRİD DOUBLE CLICK"

    Private Sub grdListe_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.DoubleClick
        Call Button_Sec()
    End Sub

#End Region

#Region "SEÇ BUTONU"

    Private Sub Button_Sec()
        ' Cleared before the read so that a failed attempt cannot leave an earlier true in place.
        blnSecildi = False

        Try
            ' Column 0 is EVRAKNO by the style order. If the read throws, the catch empties the
            ' result and the form stays open.
            pstrEvrakNo = Me.grdListe.Item( _
                            Me.grdListe.CurrentRowIndex, 0).ToString
            blnSecildi = True
            Me.Close()

        Catch ex As Exception

            pstrEvrakNo = ""


        End Try
    End Sub

    Private Sub btnSec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSec.Click
        Call Button_Sec()
    End Sub

    Private Sub grdListe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdListe.KeyDown
        If e.KeyCode = Keys.Enter Then
            Call Button_Sec()
        End If

    End Sub

#End Region

End Class
End Namespace
