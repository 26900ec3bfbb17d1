' The form looks up a stock item by a 13-character barcode, shows that item's quantities per
' warehouse in a grid, and can print the same data as a report. On load it builds the grid columns
' if the user parameters load, sets the date from the server, and clears the screen. Pressing
' Enter in the barcode box runs BarkoddanStokGetir, which fills the labels and both group codes
' and then calls MiktarListe to bind the quantity table. The group-code fields are shared state:
' MiktarListe and the print button read them, and Temizle resets them to empty.
Namespace TORTALIX
Public Class frm_MiktarKontrol2

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Set after InitializeComponent, so this value replaces whatever window state the designer
        ' code assigned.
        Me.WindowState = intWindowsState
        'Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Holds the last quantity result. Temizle empties its first table's rows rather than dropping
    ''' the DataSet, so the grid stays bound to the same view.
    ''' </summary>
    Private dsMiktar As DataSet = Nothing
    ''' <summary>
    ''' Both group codes stay empty until a barcode lookup succeeds and again after Temizle. Their
    ''' current values are sent to the quantity query and to the report.
    ''' </summary>
    Private strAnaGrupKodu As String = ""
    Private strAltGrupKodu As String = ""

    ''' <summary>
    ''' Columns are cleared first, so a repeated call rebuilds the style without duplicates. Each
    ''' warehouse column's MappingName is the "DEPO ADI" value, so a column shows data only if the
    ''' quantity result has a column with exactly that warehouse name.
    ''' </summary>
    Private Sub GridKolonHazirla()
        Try
            '-----------------------------------------------------------------
            Dim clrAlternate As System.Drawing.Color = mod_Genel.pclrAlternate
            grdTableStyle.GridColumnStyles.Clear()
            '----------------------------------------------------------------------------------
            Dim txtKodu As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With txtKodu
                .Owner = grdMiktar
                .HeaderText = "Kodu"
                .MappingName = "KODU"
                .Width = 60
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(txtKodu)
            '-----------------------------------------------------------------
            Dim txtAdi As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With txtAdi
                .Owner = grdMiktar
                .HeaderText = "Adı"
                .MappingName = "ADI"
                .Width = 10
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(txtAdi)
            '-----------------------------------------------------------------
            Dim dsDepo As DataSet = Nothing
            Dim strDepolar(0) As Object
            If pstrParamGorduguDepo = "" Then
                strDepolar(0) = ""
            Else
                strDepolar(0) = pstrParamGorduguDepo
            End If
            ' If this returns Nothing, the loop below throws, the Catch shows the error, and the
            ' grid keeps only the code and name columns.
            dsDepo = mod_Genel.WebServisIslem(0, "sp_EB_DepoSecNodan", "@DEPOLAR", strDepolar)
            '-----------------------------------------------------------------
            Dim txtDepoMiktar As DataGridCustomColumns.DataGridCustomTextBoxColumn
            For intRow As Integer = 0 To dsDepo.Tables(0).Rows.Count - 1
                txtDepoMiktar = New DataGridCustomColumns.DataGridCustomTextBoxColumn
                With txtDepoMiktar
                    .Owner = grdMiktar
                    .HeaderText = CType(dsDepo.Tables(0).Rows(intRow)("DEPO ADI"), String)
                    .MappingName = CType(dsDepo.Tables(0).Rows(intRow)("DEPO ADI"), String)
                    .Width = 30
                    .AlternatingBackColor = clrAlternate
                    .ReadOnly = True
                End With
                grdTableStyle.GridColumnStyles.Add(txtDepoMiktar)
            Next
            '-----------------------------------------------------------------
            grdTableStyle.MappingName = "MIKTAR"
        Catch ex As Exception
            MsgBox("Hata! Blok:" & "GridKolonHazirla" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    Private Sub MiktarListe()
        ' Names are pipe-separated and must stay in the same order as the four values below.
        Dim strParamName As String = "@TARIH|@USERNO|@ANAGRUPKODU|@ALTGRUPKODU"
        Dim strParamValue(3) As Object
        ' Only the date part is sent, so the time of day on the picker has no effect.
        strParamValue(0) = dtpTarih.Value.Date
        strParamValue(1) = mod_Genel.pintUserNo
        strParamValue(2) = strAnaGrupKodu
        strParamValue(3) = strAltGrupKodu
        '-----------------------------------------------------------------
        dsMiktar = mod_Genel.WebServisIslem(0, "sp_EB_KullaniciDepoMiktar2", strParamName, strParamValue)
        '-----------------------------------------------------------------
        If dsMiktar Is Nothing = False Then
            dsMiktar.Tables(0).TableName = "MIKTAR"
            Dim dvMiktar As DataView = dsMiktar.Tables(0).DefaultView
            dvMiktar.AllowDelete = False
            grdMiktar.DataSource = dvMiktar
        End If
    End Sub

    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Me.Close()
    End Sub

    Private Sub txtBarkod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBarkod.KeyDown
        ' "0" followed by Enter clears the screen. A 13-character entry triggers a lookup. Any
        ' other length is ignored and the text stays in the box.
        If e.KeyCode = Keys.Enter Then
            If txtBarkod.Text = "0" Then
                Call Temizle()
            Else
                If txtBarkod.TextLength = 13 Then
                    Call BarkoddanStokGetir()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' On a found row, the results stay on screen because Exit Sub skips the final clear. No row, a
    ''' Nothing result, or an exception all fall through to the Temizle at the end, which also wipes
    ''' the typed barcode.
    ''' </summary>
    Private Sub BarkoddanStokGetir()
        Dim ds As DataSet = Nothing
        Dim strParamName As String = "@BARKOD"
        Dim strParamValue(0) As Object
        strParamValue(0) = txtBarkod.Text
        '-----------------------------------------------------------------
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ds = WebServisIslem(0, "sp_EB_BarkoddanStokSec_1", strParamName, strParamValue)
        If ds Is Nothing = False Then
            If ds.Tables(0).Rows.Count > 0 Then
                Try
                    ' Runs before the group codes are assigned, because Temizle resets them to
                    ' empty; in the reverse order MiktarListe would query with blank codes.
                    Call Temizle()
                    Me.txtBarkod.Focus()
                    With ds.Tables(0).Rows(0)
                        lblStokKodu.Text = CType(.Item("STOK KODU"), String)
                        lblStokAdi.Text = CType(.Item("ALTGRUPADI"), String)
                        strAnaGrupKodu = CType(.Item("ANAGRUPKODU"), String)
                        strAltGrupKodu = CType(.Item("ALTGRUPKODU"), String)
                        Call MiktarListe()
                    End With
                    System.Windows.Forms.Cursor.Current = Cursors.Default
                    Exit Sub
                Catch ex As Exception
                    System.Windows.Forms.Cursor.Current = Cursors.Default
                    MsgBox("Hata! Blok:" & "BarkoddanStokGetir" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
                End Try
            Else
                System.Windows.Forms.Cursor.Current = Cursors.Default
                MsgBox("Stok bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            End If
        End If
        System.Windows.Forms.Cursor.Current = Cursors.Default
        Call Temizle()
    End Sub

    ''' <summary>
    ''' Clearing the rows, not the table, empties the bound grid but keeps the table, so its columns
    ''' and the grid's table style remain in place.
    ''' </summary>
    Private Sub Temizle()
        txtBarkod.Text = ""
        lblStokAdi.Text = ""
        lblStokKodu.Text = ""
        strAnaGrupKodu = ""
        strAltGrupKodu = ""
        If dsMiktar Is Nothing = False Then
            dsMiktar.Tables(0).Rows.Clear()
        End If
        txtBarkod.Focus()
    End Sub

    Private Sub frm_MiktarKontrol_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F3 Then
            Me.Close()
        End If
    End Sub

    Private Sub frm_MiktarKontrol_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Grid columns are built only when the user parameters load; otherwise the grid has no
        ' custom column style.
        If mod_Genel.KullaniciParametreAl Then
            Call GridKolonHazirla()
        End If
        Dim dtServer As DateTime = mod_Genel.ServerTarihi()
        ' Comparing with Nothing tests against the default DateTime, so a failed server date
        ' leaves the picker's current value.
        If dtServer <> Nothing Then
            dtpTarih.Value = dtServer.Date
        End If
        ' At load dsMiktar is still Nothing, so this only resets the fields and focuses the
        ' barcode box.
        Call Temizle()
    End Sub

    Private Sub btnTemizle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTemizle.Click
        Call Temizle()
    End Sub

    Private Sub btnYazdir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYazdir.Click
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Try
            ' Called again before each print; its return value is ignored here, unlike in Load.
            mod_Genel.KullaniciParametreAl()
            Dim strParamName As String = ""
            Dim strParamValue(5) As Object
            ' The first two names have no @ prefix and the rest do; the six names are pipe-joined
            ' in the same order as the six values.
            strParamName = "KULLANICI"
            strParamValue(0) = mod_Genel.pstrUserName
            strParamName += "|FIRMAADI"
            strParamValue(1) = mod_Genel.pstrFirma
            strParamName += "|@TARIH"
            strParamValue(2) = dtpTarih.Value.Date
            strParamName += "|@ANAGRUPKODU"
            ' After Temizle these codes are empty, so printing without a successful lookup sends
            ' empty group codes.
            strParamValue(3) = strAnaGrupKodu
            strParamName += "|@ALTGRUPKODU"
            strParamValue(4) = strAltGrupKodu
            strParamName += "|@USERNO"
            strParamValue(5) = mod_Genel.pintUserNo
            ' A False result ends silently with no message; only True shows the confirmation.
            If mod_Genel.RaporCrystal_2("rpt_StokDepoDurum.rpt", strParamName, mod_Genel.pstrParamCurrentPrinter, 1, strParamValue) = False Then
                System.Windows.Forms.Cursor.Current = Cursors.Default
                Exit Sub
            Else
                System.Windows.Forms.Cursor.Current = Cursors.Default
                MsgBox("Yazıcıya gönderildi.", MsgBoxStyle.Information, "BİLGİ")
            End If
        Catch ex As Exception
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:" & "Yazdır" & " " & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            Exit Sub
        End Try
    End Sub

End Class
End Namespace
