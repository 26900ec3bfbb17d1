' Shows the shelves of one warehouse in a grid and hands the one the user picks back to the
' caller. The caller sets pintDepo, and optionally pstrStok and pstrParti, before showing the
' form. Load first builds the grid columns and then fetches and binds the rows; if no data comes
' back, the form closes at once. Double-click, Enter or btnSec stores column 0 of the current row
' in pstrRaf, while F3 or btnCikis leave without a choice. Closing turns the blnSecildi flag into
' DialogResult, so only a completed selection reports OK.
Namespace TORTALIX
Public Class frm_RafListe

    ' Parametre olarak gönderilecek public değişkenler:        
    Public pintDepo As Integer = 0
    ' ---------------------------------------------------------
    ' Geriye gönderilecek Public değişkenler:
    Public pstrRaf As String
    ' ---------------------------------------------------------

    ' Parametre olarak gönderilecek alanları belirleterek raf listesini getirmek için eklendi...
    Public pstrStok As String = ""
    Public pstrParti As String = ""

    ''' <summary>
    ''' Only Button_Sec sets this True, and only after pstrRaf has been filled; every other way of
    ''' closing leaves it False.
    ''' </summary>
    Private blnSecildi As Boolean = False

    Private Sub frm_RafListe_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If blnSecildi = True Then
            ' Setting the result here means every path to Close, including the one from Load when
            ' no data arrives, ends in OK or Cancel according to blnSecildi alone.
            Me.DialogResult = DialogResult.OK
        Else
            Me.DialogResult = DialogResult.Cancel
        End If
    End Sub

    Private Sub frm_RafListe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Windows.Forms.Keys.F3 Then
            Button_Cikis()
            Exit Sub
        End If
    End Sub

    Private Sub frm_RafListe_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' An empty stock code gives the single shelf column; any stock code gives the four-column
        ' layout with lot, quantity and stock.
        If pstrStok = "" Then
            Call GridKolonHazirla_1()
        Else
            Call GridKolonHazirla_2()
        End If

        ' Rafları listelemek için fonksiyona gönderiliyor...
        If Not DepoRafListesi() Then Me.Close()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub GridKolonHazirla_1()
        Dim clrAlternate As Color
        Dim dgColumn As DataGridCustomColumns.DataGridCustomTextBoxColumn

        Try
            clrAlternate = pclrAlternate
            grdTableStyle.GridColumnStyles.Clear()

            dgColumn = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With dgColumn
                .Owner = grdListe
                .HeaderText = "Raf"
                .MappingName = "RAFKODU"
                ' The width follows the grid, so a 240-pixel grid gives a 120-pixel column.
                .Width = grdListe.Width * 50 / 100
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(dgColumn)
            ' The style only applies when this name matches the table name, which DepoRafListesi
            ' sets to "RAF" before binding.
            grdTableStyle.MappingName = "RAF"

        Catch Hata As Exception
            MsgBox("Hata! Blok:GridKolonHazirla" & vbCrLf & "Mesaj:" & Hata.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    Private Sub GridKolonHazirla_2()
        Dim clrAlternate As Color
        Dim dgColumn1 As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Dim dgColumn2 As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Dim dgColumn3 As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Dim dgColumn4 As DataGridCustomColumns.DataGridCustomTextBoxColumn

        Try
            clrAlternate = pclrAlternate
            grdTableStyle.GridColumnStyles.Clear()

            dgColumn1 = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With dgColumn1
                .Owner = grdListe
                .HeaderText = "Raf"
                .MappingName = "RAFKODU"
                ' The share is computed from the grid width: a 240-pixel grid gives 72 here, and
                ' 60 for the 25 percent columns.
                .Width = grdListe.Width * 30 / 100
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(dgColumn1)

            dgColumn2 = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With dgColumn2
                .Owner = grdListe
                .HeaderText = "Parti"
                .MappingName = "PARTI"
                .Width = grdListe.Width * 25 / 100
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(dgColumn2)

            dgColumn3 = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With dgColumn3
                .Owner = grdListe
                .HeaderText = "Miktar"
                .MappingName = "MIKTAR"
                .Format = "#,##0.0000"
                .Width = grdListe.Width * 30 / 100
                .Alignment = HorizontalAlignment.Right
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(dgColumn3)


            dgColumn4 = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With dgColumn4
                .Owner = grdListe
                .HeaderText = "Stok"
                .MappingName = "STOK"
                .Width = grdListe.Width * 25 / 100
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(dgColumn4)
            ' Matches the "RAF" table name given to the result table in DepoRafListesi.
            grdTableStyle.MappingName = "RAF"

        Catch Hata As Exception
            MsgBox("Hata! Blok:GridKolonHazirla" & vbCrLf & "Mesaj:" & Hata.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub


    Private Function DepoRafListesi() As Boolean
        ' WebServise gönderilecek alanları belirleterek raf listesini getirmek için eklendi...
        Dim objDS As DataSet
        ' Declaring with upper bound 3 gives four slots, 0 to 3, in the same order as the four
        ' names in strParam.
        Dim aryParam(3) As Object
        ' The names are split by "|" and paired with aryParam by position, so adding a parameter
        ' means changing both together.
        Dim strParam As String = "@DEPO|@RAFKODU|@STOKKODU|@PARTI"

        ' Unbinding first leaves the grid empty if the call below returns Nothing.
        grdListe.DataSource = Nothing

        aryParam(0) = pintDepo
        aryParam(1) = "" ' Raf boş geliyor.
        aryParam(2) = pstrStok
        aryParam(3) = pstrParti

        objDS = WebServisIslem(0, "sp_EB_DepoRafStokPartiSec", strParam, aryParam)

        ' When the service gives no DataSet, the function returns False and Load closes the form
        ' with a Cancel result.
        If objDS Is Nothing = False Then
            objDS.Tables(0).TableName = "RAF"
            ' Tablo yapısı kullanılarak dataview oluşturulur.
            Dim objView As DataView = objDS.Tables(0).DefaultView()
            objView.AllowDelete = False ' Silmeye kapalı olacak.
            ' Tabloyu gridde başlık yapısı kullanılarak görüntülenir.
            grdListe.DataSource = objView
            ' Seçilmiş olan rafın index değeri grid'e uygulanıyor...
            If grdListe.CurrentRowIndex >= 0 Then grdListe.Select(grdListe.CurrentRowIndex)
            Return True
        End If
        Return False
    End Function

    Private Sub btnCikis_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Button_Cikis()
    End Sub

    Private Sub Button_Cikis()
        blnSecildi = False
        Me.Close()
    End Sub

    Private Sub grdListe_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.CurrentCellChanged
        ' Keeps the whole row highlighted as the current cell moves, so the user sees which row
        ' Button_Sec will read.
        grdListe.Select(grdListe.CurrentRowIndex)
    End Sub

    Private Sub grdListe_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.DoubleClick
        Button_Sec()
    End Sub

    Private Sub Button_Sec()
        ' Cleared first so a failed read below can never leave the flag True from an earlier
        ' attempt.
        blnSecildi = False
        ' Parametre olarak gönderilecek değişkenleri aktarmak için eklendi...
        Try
            ' Column 0 is RAFKODU in both layouts, so the shelf code is returned whichever layout
            ' is showing.
            pstrRaf = grdListe.Item(grdListe.CurrentRowIndex, 0).ToString
            blnSecildi = True
            Me.Close()

        Catch ex As Exception
            ' If reading the cell throws, pstrRaf is emptied and the form stays open with
            ' blnSecildi still False.
            pstrRaf = ""
        End Try
    End Sub

    Private Sub btnSec_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSec.Click
        Button_Sec()
    End Sub

    Private Sub grdListe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdListe.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Enter Then Button_Sec()
        Exit Sub
    End Sub

    ''' <summary>
    ''' The window state is taken from intWindowsState after InitializeComponent has run, so it
    ''' replaces the value set by the designer.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Bu çağrı Windows Form Tasarımcısı için gereklidir.
        InitializeComponent()

        'InitializeComponent() çağrısından sonra yapılacak herhangi bir başlatma kodunu buraya ekleyin.
        Me.WindowState = intWindowsState

    End Sub

End Class
End Namespace
