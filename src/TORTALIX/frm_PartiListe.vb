' Shows the batches of one stock item in a read-only grid and lets the user pick one. The caller
' sets the public fields, then shows the form. On load it builds the grid columns, then fills the
' grid. When pblnSayimIcin is True the rows come from a local SQL CE query. Otherwise they come
' from a stored procedure run through mod_Genel.WebServisIslem. Double-click, Enter or the select
' button writes the chosen batch back into public fields and closes the form, and the Closing
' handler turns blnSecildi into the DialogResult.
Namespace TORTALIX
Public Class frm_PartiListe
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Inputs read by Liste. pstrStok is used in both modes, while pintDepo and pdTarih are only
    ''' passed to the stored procedure.
    ''' </summary>
    Public pstrStok As String = ""
    Public pintDepo As Integer = 0
    Public pdTarih As Date
    ''' <summary>
    ''' Outputs written by Button_Sec. pintLot is only set outside pblnSayimIcin mode, and both are
    ''' reset to "" and 0 when reading the current row throws.
    ''' </summary>
    Public pstrParti As String
    Public pintLot As Integer
    Public pblnSayimIcin As Boolean = False
    ''' <summary>
    ''' Used only in pblnSayimIcin mode, so it must be non-null then. It is opened if closed and
    ''' left open afterwards.
    ''' </summary>
    Public pssceconn As SqlServerCe.SqlCeConnection

    ''' <summary>
    ''' Becomes True only after Button_Sec has read the row without error. The Closing handler reads
    ''' it.
    ''' </summary>
    Dim blnSecildi As Boolean = False

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.WindowState = mod_Genel.intWindowsState
        'Add any initialization after the InitializeComponent() call

    End Sub
#End Region

    ''' <summary>
    ''' Every close path passes through here, including the exit button and a failed load. So the
    ''' caller sees OK only after a successful selection.
    ''' </summary>
    Private Sub frm_PartiListe_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If blnSecildi Then
            Me.DialogResult = DialogResult.OK
        Else
            Me.DialogResult = DialogResult.Cancel
        End If
    End Sub

    Private Sub frm_PartiListe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.F3
                ' F3 behaves like the exit button and closes with Cancel.
                Button_Cikis()
        End Select
    End Sub

    Private Sub frm_PartiListe_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GridKolonHazirla()
        ' When the list cannot be loaded the form closes during Load, and blnSecildi is still
        ' False, so the result is Cancel.
        If Not Liste() Then Me.Close()
        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub


#Region " Grid Hazırlama "
    Private Sub GridKolonHazirla()
        Try
            Dim clrAlternate As Color = pclrAlternate

            'Önce yeni shape lerin formatını tanımlıyalım
            grdTableStyle.GridColumnStyles.Clear()

            ' Ilk kolon
            Dim txtPARTI As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With txtPARTI
                .Owner = grdListe
                .HeaderText = "Parti"
                .MappingName = "PARTI"
                ' Widths are percentages of the grid width. For example, a grid 240 wide gives
                ' Parti 72, Miktar 96 and SKT 48.
                .Width = grdListe.Width * 30 / 100
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(txtPARTI)

            ' In pblnSayimIcin mode only the PARTI column is added, which matches the single
            ' column the local query returns.
            If Not pblnSayimIcin Then   'Sayımda yoksa lot da gözükür
                Dim txtLOT As New DataGridCustomColumns.DataGridCustomTextBoxColumn
                With txtLOT
                    .Owner = grdListe
                    .HeaderText = "Lot"
                    .MappingName = "LOT"
                    ' Width 0 hides Lot but keeps it as grid column 1, which Button_Sec reads as
                    ' the lot number.
                    .Width = 0
                    .AlternatingBackColor = clrAlternate
                    .ReadOnly = True
                End With
                grdTableStyle.GridColumnStyles.Add(txtLOT)

                Dim txtMiktar As New DataGridCustomColumns.DataGridCustomTextBoxColumn
                With txtMiktar
                    .Owner = grdListe
                    .HeaderText = "Miktar"
                    .MappingName = "MIKTAR"
                    .Format = "#,##0.0000"
                    .Width = grdListe.Width * 40 / 100
                    .Alignment = HorizontalAlignment.Right
                    .AlternatingBackColor = clrAlternate
                    .ReadOnly = True
                End With
                grdTableStyle.GridColumnStyles.Add(txtMiktar)

                Dim txtSKT As New DataGridCustomColumns.DataGridCustomTextBoxColumn
                With txtSKT
                    .Owner = grdListe
                    .HeaderText = "SKT"
                    .MappingName = "SKT"
                    .Width = grdListe.Width * 20 / 100
                    .AlternatingBackColor = clrAlternate
                    .ReadOnly = True
                End With
                grdTableStyle.GridColumnStyles.Add(txtSKT)
            End If
            ' Demek ki sorgumuzun TableName e göre çalışması lazım
            grdTableStyle.MappingName = "PARTI"
        Catch ex As Exception
            MsgBox("Hata! Blok:GridKolonHazirla" & vbNewLine & _
                   "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try

    End Sub

#End Region
#Region " Liste "
    Private Function Liste() As Boolean
        If Me.pblnSayimIcin Then
            Return StokPartiListesiSayimIcin()
        Else
            Return StokPartiListesi()
        End If
    End Function
    Private Function StokPartiListesi() As Boolean
        ' The parameter names are pipe-separated and line up by position with aParamValues indexes
        ' 0 to 3. The batch code is sent as an empty string.
        Const cnstParams As String = "@STOKKODU|@PARTIKODU|@DEPO|@TARIH"
        Dim aParamValues(3) As Object
        grdListe.DataSource = Nothing
        aParamValues(0) = pstrStok
        aParamValues(1) = ""
        aParamValues(2) = pintDepo
        aParamValues(3) = Me.pdTarih
        ' A Nothing result makes this function return False, and Load then closes the form.
        Dim sc As DataSet = mod_Genel.WebServisIslem(0, "sp_EB_StokPartiLotListesi_2", cnstParams, aParamValues)
        If Not sc Is Nothing Then
            sc.Tables(0).TableName = "PARTI"
            Dim tview As DataView = sc.Tables(0).DefaultView
            tview.AllowDelete = False
            grdListe.DataSource = tview
            ' Highlights the initially current row when the result has any rows.
            If Me.grdListe.CurrentRowIndex >= 0 Then
                Me.grdListe.Select(Me.grdListe.CurrentRowIndex)
            End If
            Return True
        End If
        Return False
    End Function
    Private Function StokPartiListesiSayimIcin() As Boolean
        ' There is no Try here, so an error opening the connection or filling the adapter
        ' propagates out of the Load handler.
        If pssceconn.State = ConnectionState.Closed Then pssceconn.Open()
        Dim strSqlCmd As String = Cmd_StokPartiSecCumlesi()
        Using cmd As SqlServerCe.SqlCeCommand = pssceconn.CreateCommand
            cmd.CommandText = strSqlCmd
            cmd.Parameters.AddWithValue("@STOKKODU", pstrStok)
            Using sc As New DataSet
                Using da As New SqlServerCe.SqlCeDataAdapter(cmd)
                    da.Fill(sc)
                    If Not sc Is Nothing Then
                        sc.Tables(0).TableName = "PARTI"
                        Dim tview As DataView = sc.Tables(0).DefaultView
                        tview.AllowDelete = False
                        grdListe.DataSource = tview
                        If Me.grdListe.CurrentRowIndex >= 0 Then
                            Me.grdListe.Select(Me.grdListe.CurrentRowIndex)
                        End If
                        Return True
                    End If
                    Return False
                End Using
            End Using
        End Using
    End Function
    Private Function Cmd_StokPartiSecCumlesi() As String
        Dim strCmd As String
        ' The column is aliased to PARTI so it matches the grid's MappingName, and the rows follow
        ' pl_sira order.
        strCmd = "SELECT pl_partikodu AS PARTI " & _
                 "FROM PARTI " & _
                 " WHERE pl_stokkodu=@STOKKODU ORDER BY pl_sira"
        Cmd_StokPartiSecCumlesi = strCmd
    End Function
#End Region

#Region " Buttonlar "
    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Button_Cikis()
    End Sub
    Private Sub Button_Cikis()
        ' The exit path always clears the flag, so closing this way yields Cancel.
        blnSecildi = False
        Me.Close()
    End Sub

    Private Sub grdListe_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.CurrentCellChanged
        ' Reselects the whole current row whenever the current cell moves, so the highlight
        ' follows the cursor.
        Me.grdListe.Select(Me.grdListe.CurrentRowIndex)
    End Sub

    Private Sub grdListe_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.DoubleClick
        Button_Sec()
    End Sub

    Private Sub Button_Sec()
        ' The flag is cleared first, so a read that throws leaves it False and the form stays
        ' open.
        blnSecildi = False
        Try
            ' Column 0 is PARTI. An empty grid (CurrentRowIndex -1) or a lot value CInt cannot
            ' convert throws here, and the Catch resets the outputs.
            Me.pstrParti = grdListe.Item(grdListe.CurrentRowIndex, 0).ToString()

            If Not pblnSayimIcin Then Me.pintLot = CInt(grdListe.Item(grdListe.CurrentRowIndex, 1))
            blnSecildi = True
            Me.Close()
        Catch ex As Exception
            pstrParti = ""
            pintLot = 0
        End Try
    End Sub

    Private Sub btnSec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSec.Click
        Button_Sec()
    End Sub
#End Region

    Private Sub grdListe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdListe.KeyDown
        Select Case e.KeyCode
            ' Enter in the grid makes the same selection as a double-click or the select button.
            Case System.Windows.Forms.Keys.Enter
                Button_Sec()
        End Select

    End Sub
End Class
End Namespace
