' Shows, for a stock item found by barcode, how much of it sits in each warehouse, lot and shelf,
' in a read-only grid. On load, GridKolonHazirla builds the grid's column style once, then Temizle
' calls DatasetTabloHazirla to bind a fresh, empty "MIKTAR" table. Pressing Enter on a
' 13-character barcode runs BarkoddanStokGetir, which fills the stock labels and hands the stock
' code to MiktarListe to reload the grid. The dsMiktar field is shared by these steps, and Temizle
' must have created it before MiktarListe clears its rows.
Option Strict Off
Option Explicit On 
Imports DataGridCustomColumns

Namespace TORTALIX
Public Class frm_MiktarKontrol

    ''' <summary>
    ''' Holds the data behind grdMiktar; it is replaced on every clear and on every quantity lookup,
    ''' so no reference to it should be kept.
    ''' </summary>
    Private dsMiktar As DataSet

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.WindowState = intWindowsState
    End Sub

    Private Sub GridKolonHazirla()
        Try
            Dim clrAlternate As Color

            clrAlternate = pclrAlternate

            ' Clearing first means calling this again does not add the columns twice.
            grdTableStyle.GridColumnStyles.Clear()

            Dim txtNo As New DataGridCustomTextBoxColumn
            With txtNo
                .Owner = grdMiktar
                .HeaderText = "No"
                .MappingName = "DEPONO"
                ' A width of zero keeps the warehouse number bound but hidden.
                .Width = 0
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(txtNo)

            Dim txtDepo As New DataGridCustomTextBoxColumn
            With txtDepo
                .Owner = grdMiktar
                .HeaderText = "Depo"
                .MappingName = "DEPOADI"
                ' The four visible columns each take a quarter of the grid's width, so a 240-pixel
                ' grid gives 60 pixels each.
                .Width = CInt(grdMiktar.Width * 25 / 100)
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(txtDepo)

            Dim txtParti As New DataGridCustomTextBoxColumn
            With txtParti
                .Owner = grdMiktar
                .HeaderText = "Parti"
                .MappingName = "PARTI"
                .Width = CInt(grdMiktar.Width * 25 / 100)
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(txtParti)

            Dim txtRaf As New DataGridCustomTextBoxColumn
            With txtRaf
                .Owner = grdMiktar
                .HeaderText = "Raf"
                .MappingName = "RAF"
                .Width = CInt(grdMiktar.Width * 25 / 100)
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(txtRaf)

            Dim txtMiktar As New DataGridCustomTextBoxColumn
            With txtMiktar
                .Owner = grdMiktar
                .HeaderText = "Miktar"
                .MappingName = "MIKTAR"
                .Width = CInt(grdMiktar.Width * 25 / 100)
                .AlternatingBackColor = clrAlternate
                .Alignment = HorizontalAlignment.Right
                ' Shows four decimals with thousands grouping, so 1234.5 appears as 1,234.5000
                ' under an English culture.
                .Format = "#,##0.0000"
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(txtMiktar)

            ' The style applies only to a table named "MIKTAR", which is why both
            ' DatasetTabloHazirla and MiktarListe use that name.
            grdTableStyle.MappingName = "MIKTAR"

        Catch ex As Exception
            MsgBox("Hata! Blok:GridKolonHazirla" & vbNewLine & "Mesaj:" & ex.Message, _
                   MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    ''' <summary>
    ''' Asks the web service for the current user's quantities of the given stock code and binds the
    ''' returned table to the grid.
    ''' </summary>
    Private Sub MiktarListe(ByVal strStokKodu As String)

        Dim objParam(1) As Object
        ' The parameter names are pipe-separated and match objParam by position.
        Dim strParamName As String = "@USERNO|@STOKKODU"
        objParam(0) = pintUserNo
        objParam(1) = strStokKodu

        'veriler silinerek yeniden çekiliyor.
        dsMiktar.Tables(0).Rows.Clear()
        ' The service result replaces dsMiktar entirely; if it returns Nothing, the grid keeps
        ' showing the emptied old table.
        dsMiktar = WebServisIslem(0, "sp_EB_KullaniciDepoMiktarPartili", strParamName, objParam)

        If dsMiktar Is Nothing = False Then

            ' The returned table is renamed so that the grid's table style still matches it.
            dsMiktar.Tables(0).TableName = "MIKTAR"
            Dim dvDetay As DataView = dsMiktar.Tables(0).DefaultView
            dvDetay.AllowDelete = False
            grdMiktar.DataSource = dvDetay

        End If

    End Sub

    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Me.Close()
    End Sub

    Private Sub txtBarkod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBarkod.KeyDown

        ' Key code 13 is Enter.
        If e.KeyCode = 13 Then

            ' Entering "0" works as a shortcut to clear the form.
            If txtBarkod.Text = "0" Then
                Call Temizle()
                Exit Sub
            End If

            ' Only 13-character input triggers a lookup; other lengths are ignored and stay in the
            ' box.
            If txtBarkod.TextLength = 13 Then
                Call BarkoddanStokGetir()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Looks up the stock by barcode; on success it fills the labels, loads quantities and returns
    ''' early, keeping the form's state.
    ''' </summary>
    Private Sub BarkoddanStokGetir()

        Dim dsStok As DataSet
        Dim objParam(0) As Object
        Dim strParamName As String = "@BARKOD"
        objParam(0) = txtBarkod.Text
        Cursor.Current = Cursors.WaitCursor
        dsStok = WebServisIslem(0, "sp_EB_BarkoddanStokSec", strParamName, objParam)

        If dsStok Is Nothing = False Then

            If dsStok.Tables(0).Rows.Count > 0 Then

                Try
                    ' Clearing first also empties the barcode box and builds a new dsMiktar, which
                    ' MiktarListe relies on.
                    Temizle()
                    txtBarkod.Focus()

                    With dsStok.Tables(0).Rows(0)
                        Me.lblBirim.Text = .Item("BIRIM")
                        Me.lblStokKodu.Text = .Item("STOK KODU")
                        Me.lblStokAdi.Text = .Item("STOK ADI")

                        'Miktar
                        Call MiktarListe(.Item("STOK KODU"))

                    End With
                    Cursor.Current = Cursors.Default
                    ' Skipping the final Temizle keeps the labels and grid just filled.
                    Exit Sub

                Catch ex As Exception
                    Cursor.Current = Cursors.Default
                    MsgBox("Hata! Blok:BarkoddanStokGetir" & vbNewLine & "Mesaj:" & ex.Message, _
                           MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "HATA")
                End Try

            Else
                Cursor.Current = Cursors.Default
                MsgBox("Stok bulunamadı!", _
                       MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "UYARI")
            End If
        End If
        ' Reached when the service returns Nothing, when no stock matches, or after an error; each
        ' case ends with a cleared form.
        Cursor.Current = Cursors.Default
        Call Temizle()
    End Sub

    ''' <summary>
    ''' Resets the form to its empty state with a newly created, empty quantity table bound to the
    ''' grid.
    ''' </summary>
    Private Sub Temizle()

        Call DatasetTabloHazirla()
        txtBarkod.Text = ""
        Me.lblBirim.Text = ""
        Me.lblStokAdi.Text = ""
        Me.lblStokKodu.Text = ""

        ' The table was just created empty, so this clear changes nothing here.
        dsMiktar.Tables(0).Rows.Clear()
        txtBarkod.Focus()
    End Sub

    Private Sub frm_MiktarKontrol_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Windows.Forms.Keys.F3 Then
            Me.Close()
        End If
    End Sub

    Private Sub frm_MiktarKontrol_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Call GridKolonHazirla()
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
                ' The column names and types match the MappingName values set in GridKolonHazirla.
                .Columns.Add("DEPONO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("DEPOADI", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("PARTI", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("RAF", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("MIKTAR", System.Type.GetType("System.Double")).DefaultValue = 0
            End With

            Dim dvDetay As DataView = dsMiktar.Tables(0).DefaultView
            ' Row deletion is blocked, which together with the read-only columns keeps the grid
            ' display-only.
            dvDetay.AllowDelete = False
            grdMiktar.DataSource = dvDetay
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirla" & vbNewLine & "Mesaj:" & ex.Message, _
                   MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "HATA")
        End Try

    End Sub
End Class
End Namespace
