' Looks up an order from a 13-character barcode and shows its shelf listing in a read-only grid.
' Pressing Enter in the barcode box calls BarkoddanSiparisGetir, which fetches the order header
' through WebServisIslem and refuses deleted or closed orders. Any other order's series and number
' go to MiktarListe, which refills dsRaf and binds it to grdRaf. Temizle resets the barcode,
' label, data and print button. Load builds the grid columns before that first reset.
Namespace TORTALIX
Public Class frm_SiparisRafDokumu

    ''' <summary>
    ''' Holds the shelf listing shown in grdRaf; MiktarListe replaces it on each lookup and Temizle
    ''' clears it.
    ''' </summary>
    Dim dsRaf As New DataSet

    ''' <summary>
    ''' Builds four read-only columns sharing the alternate back colour, sized at 30, 20, 10 and 40
    ''' percent of the grid width so they fill it exactly; a 240-pixel grid gives 72, 48, 24 and 96
    ''' pixels. Each MappingName must match a column name in the shelf listing result.
    ''' </summary>
    Private Sub GridKolonHazirla()
        Dim col As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Dim clr As Color
        Try
            clr = pclrAlternate
            grdTableStyle.GridColumnStyles.Clear()

            '----------------------------------------------------------------------------------------
            col = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With col
                .Owner = grdRaf
                .HeaderText = "Kodu"
                .MappingName = "STOK KODU"
                .Width = CInt(Me.grdRaf.Width * 30 / 100)
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(col)
            '----------------------------------------------------------------------------------------
            col = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With col
                .Owner = grdRaf
                .HeaderText = "Adı"
                .MappingName = "KISA ADI"
                .Width = CInt(Me.grdRaf.Width * 20 / 100)
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(col)
            '----------------------------------------------------------------------------------------
            col = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With col
                .Owner = grdRaf
                .HeaderText = "Koli"
                .MappingName = "KOLI"
                .Width = CInt(Me.grdRaf.Width * 10 / 100)
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(col)

            col = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With col
                .Owner = grdRaf
                .HeaderText = "Raf"
                .MappingName = "RAF"
                .Width = CInt(Me.grdRaf.Width * 40 / 100)
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(col)


            ' Must equal the table name that MiktarListe assigns, or the grid will not apply these
            ' columns.
            grdTableStyle.MappingName = "RAF"
        Catch ex As Exception
            MsgBox("Hata! Blok:GridKolonHazirla" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    ''' <summary>
    ''' A Nothing result shows no message and leaves the barcode text as typed; an empty result
    ''' warns and clears the form.
    ''' </summary>
    Private Sub BarkoddanSiparisGetir()

        Dim ds As DataSet
        Cursor.Current = Cursors.WaitCursor
        ds = WebServisIslem(0, "sp_EB_FenbedorSiparisBaslik_1_SecBarkoddan", "@BARKOD", txtSipBarkod.Text.Trim)
        If ds Is Nothing = False Then
            If ds.Tables(0).Rows.Count > 0 Then
                With ds.Tables(0).Rows(0)
                    Label1.Text = String.Format("{0}-{1} / {2}", .Item("EVRAKSERI"), .Item("EVRAKNO"), .Item("ASILMUSKODU"))

                    ' Deleted and closed orders are refused and the form is cleared before any
                    ' shelf data is loaded.
                    If .Item("DURUM") = SiparisDurum.Silindi Then
                        MsgBox("Sipariş silinmiştir. İşlem yapılamaz!", MsgBoxStyle.Information, "BİLGİ")
                        Temizle()
                        Exit Sub
                    End If

                    If .Item("DURUM") = SiparisDurum.Kapandi Then
                        MsgBox("Sipariş kapanmıştır. İşlem yapılamaz!", MsgBoxStyle.Information, "BİLGİ")
                        Temizle()
                        Exit Sub
                    End If
                    ' Only an order in neither status reaches this point; the header row supplies
                    ' the series and number that key the shelf listing.
                    MiktarListe(.Item("EVRAKSERI"), .Item("EVRAKNO"))
                End With
            Else
                Cursor.Current = Cursors.Default
                MsgBox("Kayıt bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
                Temizle()
                txtSipBarkod.Text = ""
            End If
        End If
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub MiktarListe(ByVal strSeri As String, ByVal intNo As Integer)

        Dim strVeri As String
        strVeri = "@EVRAKSERI|@EVRAKNO"
        Dim blc(1) As Object
        blc(0) = strSeri
        blc(1) = intNo
        dsRaf.Clear()
        dsRaf = WebServisIslem(0, "sp_EB_SiparisRafDokümü", strVeri, blc)
        If dsRaf Is Nothing = False Then
            ' Renaming the table to "RAF" ties it to the grid style built in GridKolonHazirla.
            dsRaf.Tables(0).TableName = "RAF"
            With dsRaf.Tables(0)
                Dim dv As DataView
                dv = .DefaultView
                dv.AllowDelete = False
                grdRaf.DataSource = dv

                ' Printing is allowed only when the listing has at least one row.
                btnYazdir.Enabled = (dsRaf.Tables(0).Rows.Count > 0)
            End With

        Else

            btnYazdir.Enabled = False

        End If
        ' The barcode box is emptied after every lookup so the next scan starts clean.
        txtSipBarkod.Text = ""


    End Sub


    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click

        Me.Close()

    End Sub


    ''' <summary>
    ''' The input panel is shown while the barcode box has focus and hidden again when it loses
    ''' focus.
    ''' </summary>
    Private Sub txtRaf_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSipBarkod.GotFocus

        ınputPanel1.Enabled = True

    End Sub

    Private Sub txtBarkod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSipBarkod.KeyDown

        If e.KeyCode = Keys.Enter Then
            ' Enter starts a lookup only for exactly 13 characters; any other length is ignored
            ' without a message.
            If txtSipBarkod.TextLength = 13 Then

                BarkoddanSiparisGetir()


            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns focus to the barcode box so scanning can resume at once.
    ''' </summary>
    Private Sub Temizle()
        txtSipBarkod.Text = ""
        dsRaf.Clear()
        Label1.Text = ""
        btnYazdir.Enabled = False
        txtSipBarkod.Focus()

    End Sub

    ''' <summary>
    ''' F3 closes the form, the same as the exit button.
    ''' </summary>
    Private Sub frm_MiktarKontrol_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Keys.F3 Then Me.Close()

    End Sub


    ''' <summary>
    ''' Columns are built first so the style already exists when data is bound.
    ''' </summary>
    Private Sub frm_MiktarKontrol_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        GridKolonHazirla()
        Temizle()

    End Sub

    Private Sub btnTemizle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTemizle.Click
        Temizle()
    End Sub

    Private Sub txtRaf_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSipBarkod.LostFocus

        ınputPanel1.Enabled = False

    End Sub

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ' The window state comes from the shared intWindowsState value.
        Me.WindowState = CType(intWindowsState, FormWindowState)

    End Sub
End Class
End Namespace
