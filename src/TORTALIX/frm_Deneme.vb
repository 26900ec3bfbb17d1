' A barcode counting form. Scanning a 13-character barcode and pressing Enter looks up the stock
' through WebServisIslem with sp_EB_BarkoddanStokSec and shows its unit, code and name. It then
' adds one to that barcode's quantity in an in-memory table shown in grdMiktar. On load the grid
' column styles are built first, then the DataSet table keyed by BARKOD is created and bound, then
' the inputs are cleared. The chkDegisken checkbox picks which of the two lookup paths runs, and
' each path ends in Temizle, which resets the entry fields. The counts are held in dsMiktar and
' are emptied by btnSil.
Imports DataGridCustomColumns

Namespace TORTALIX
Public Class frm_Deneme

    ''' <summary>
    ''' Holds the MIKTAR table of barcode counts, created in DatasetTabloHazirla, so the add methods
    ''' rely on Load having run first.
    ''' </summary>
    Private dsMiktar As DataSet
    ''' <summary>
    ''' Barcode captured by the chkDegisken path for Button_EkleDegisken to read; Temizle resets it
    ''' to empty.
    ''' </summary>
    Private strBarkod As String = ""
    ''' <summary>
    ''' Last row touched by an add; Temizle sets it back to Nothing.
    ''' </summary>
    Private dr As DataRow

    Sub New()
        MyBase.New()
        InitializeComponent()
        Me.WindowState = intWindowsState

    End Sub

    Private Sub GridKolonHazirla()
        Try
            Dim ColorAlternate As Color = pclrAlternate
            grdTableStyle.GridColumnStyles.Clear()

            'BARKOD
            Dim clmBarkod As New DataGridCustomTextBoxColumn
            With clmBarkod
                .Owner = grdMiktar
                .HeaderText = "Barkod"
                .MappingName = "BARKOD"
                ' Each of the two columns takes half the grid width, e.g. a 240-pixel grid gives
                ' 120 pixels per column.
                .Width = grdMiktar.Width * 50 / 100
                .AlternatingBackColor = ColorAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(clmBarkod)

            'MIKTAR
            Dim clmMiktar As New DataGridCustomTextBoxColumn
            With clmMiktar

                .Owner = grdMiktar
                .HeaderText = "Miktar"
                .MappingName = "MIKTAR"
                .Width = grdMiktar.Width * 50 / 100
                .AlternatingBackColor = ColorAlternate
                .Alignment = HorizontalAlignment.Right
                ' Shows quantities with thousands separators and four decimals, e.g. 1234 as
                ' 1,234.0000.
                .Format = "#,##0.0000"
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(clmMiktar)

            ' This must match the table name "MIKTAR" given in DatasetTabloHazirla, or the grid
            ' does not apply these column styles.
            grdTableStyle.MappingName = "MIKTAR"
        Catch ex As Exception
            MsgBox("Hata! Blok:GridKolonHazirla" & vbCrLf & "Mesaj:" & ex.Message, 16, "HATA")
        End Try
    End Sub

    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Me.Close()
    End Sub

    Private Sub txtBarkod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBarkod.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Typing "0" acts as a clear command instead of a lookup.
            If txtBarkod.Text = "0" Then
                Temizle()
            Else
                ' Text of any other length is ignored and stays in the box.
                If txtBarkod.TextLength = 13 Then

                    If chkDegisken.Checked = True Then
                        BarkoddanStokGetirDegisken()
                    Else
                        BarkoddanStokGetir()
                    End If
                End If

            End If
        End If
    End Sub

    Private Sub BarkoddanStokGetir()
        Dim dsSonuc As DataSet
        Dim sProc As String = "@BARKOD"
        Dim Deger() As Object = {txtBarkod.Text}

        Cursor.Current = Cursors.WaitCursor

        ' The typed text is sent untrimmed as @BARKOD; a Nothing result shows no message and just
        ' clears the inputs.
        dsSonuc = WebServisIslem(0, "sp_EB_BarkoddanStokSec", sProc, Deger)

        If dsSonuc IsNot Nothing Then

            ' A missing BIRIM, STOK KODU or STOK ADI column, or a null in one, throws here, shows
            ' the error and then falls through to Temizle.
            If dsSonuc.Tables(0).Rows.Count > 0 Then
                Try
                    With dsSonuc.Tables(0).Rows(0)
                        lblBirim.Text = .Item("BIRIM")
                        lblStokKodu.Text = .Item("STOK KODU")
                        lblStokAdi.Text = .Item("STOK ADI")
                    End With
                    Button_Ekle()
                    Cursor.Current = Cursors.Default
                    ' Leaves before the final Temizle, because Button_Ekle has already cleared the
                    ' inputs.
                    Exit Sub
                Catch ex As Exception
                    Cursor.Current = Cursors.Default
                    MsgBox("Hata! Blok:BarkoddanStokGetir" & vbCrLf & "Mesaj:" & ex.Message, 16, "HATA")
                End Try
            Else
                Cursor.Current = Cursors.Default
                MsgBox("Stok bulunamadı!", 48, "UYARI")
            End If

        End If
        Cursor.Current = Cursors.Default
        Temizle()

    End Sub

    Private Sub BarkoddanStokGetirDegisken()
        Dim dsSonuc As DataSet
        Dim sProc As String = "@BARKOD"
        Dim Deger() As Object = {txtBarkod.Text}

        Cursor.Current = Cursors.WaitCursor

        dsSonuc = WebServisIslem(0, "sp_EB_BarkoddanStokSec", sProc, Deger)

        If dsSonuc IsNot Nothing Then

            If dsSonuc.Tables(0).Rows.Count > 0 Then
                Try
                    ' Stored before the labels are filled because Button_EkleDegisken reads this
                    ' field, not the text box.
                    strBarkod = txtBarkod.Text.Trim
                    With dsSonuc.Tables(0).Rows(0)
                        lblBirim.Text = .Item("BIRIM")
                        lblStokKodu.Text = .Item("STOK KODU")
                        lblStokAdi.Text = .Item("STOK ADI")
                    End With
                    Button_EkleDegisken()
                    Cursor.Current = Cursors.Default
                    Exit Sub
                Catch ex As Exception
                    Cursor.Current = Cursors.Default
                    MsgBox("Hata! Blok:BarkoddanStokGetir" & vbCrLf & "Mesaj:" & ex.Message, 16, "HATA")
                End Try
            Else
                Cursor.Current = Cursors.Default
                MsgBox("Stok bulunamadı!", 48, "UYARI")
            End If

        End If
        Cursor.Current = Cursors.Default
        Temizle()

    End Sub

    Private Sub Button_EkleDegisken()
        Dim key() As Object = {strBarkod}
        ' Contains and Find use the BARKOD primary key, so a repeated scan raises the existing
        ' row: the first scan adds a row with 1, the second makes it 2.
        If dsMiktar.Tables(0).Rows.Contains(key) Then
            dr = dsMiktar.Tables(0).Rows.Find(key)
            ' Column 1 is the Double MIKTAR column, so this adds one to the current count.
            dr.Item(1) += 1
        Else
            dr = dsMiktar.Tables(0).NewRow
            dr.Item(0) = strBarkod
            dr.Item(1) = 1
            dsMiktar.Tables(0).Rows.Add(dr)
        End If
        Temizle()
    End Sub

    Private Sub Button_Ekle()
        ' The key is the trimmed text, while the lookup sent the untrimmed text.
        Dim key() As Object = {txtBarkod.Text.Trim}
        If dsMiktar.Tables(0).Rows.Contains(key) Then
            dr = dsMiktar.Tables(0).Rows.Find(key)
            dr.Item(1) += 1
        Else
            dr = dsMiktar.Tables(0).NewRow
            dr.Item(0) = txtBarkod.Text.Trim
            dr.Item(1) = 1
            dsMiktar.Tables(0).Rows.Add(dr)
        End If
        Temizle()
    End Sub

    Private Sub Temizle()
        dr = Nothing
        strBarkod = ""
        txtBarkod.Text = ""
        lblBirim.Text = ""
        lblStokAdi.Text = ""
        lblStokKodu.Text = ""
        ' Puts the cursor back in the barcode box so the next scan can be typed straight away.
        txtBarkod.Focus()
    End Sub

    Private Sub frm_MiktarKontrol_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F3 Then
            Me.Close()
        End If
    End Sub

    Private Sub frm_MiktarKontrol_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Column styles come first, then the table and its binding, then the cleared fields.
        GridKolonHazirla()
        DatasetTabloHazirla()
        Temizle()
    End Sub

    Private Sub btnTemizle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTemizle.Click
        Temizle()
    End Sub

    Private Sub DatasetTabloHazirla()
        Try

            dsMiktar = New DataSet
            dsMiktar.Tables.Add("MIKTAR")
            With dsMiktar.Tables("MIKTAR")
                ' New rows default to an empty barcode and a quantity of 0.
                .Columns.Add("BARKOD", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("MIKTAR", System.Type.GetType("System.Double")).DefaultValue = 0
                ' The primary key lets Rows.Contains and Find work in the add methods and rejects
                ' a second row with the same barcode.
                .PrimaryKey = New DataColumn() {.Columns("BARKOD")}
            End With

            Dim dv As DataView = dsMiktar.Tables(0).DefaultView
            ' Rows cannot be deleted through the grid; btnSil empties the table instead.
            dv.AllowDelete = False

            grdMiktar.DataSource = dv
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirla" & vbCrLf & "Mesaj:" & ex.Message, 16, "HATA")
        End Try

    End Sub

    Private Sub btnSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSil.Click
        Temizle()
        ' Removes every counted row while the table and its grid binding stay in place.
        dsMiktar.Tables(0).Rows.Clear()
    End Sub
End Class
End Namespace
