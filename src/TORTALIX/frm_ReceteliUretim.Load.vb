' Loads and shows a production document keyed by pstrIsEmriKodu, fetching its data through
' WebServisIslem calls to stored procedures. Form load runs in a fixed order: it sets up grid
' column styles, reads user parameters, fills the two warehouse combos, builds empty in-memory
' tables and clears the screen, then loads the document if a code is already set. Header values
' pass through the p-prefixed fields into the controls. Line rows are merged into mdsListe, which
' grdListe shows through its default view. Both the table and the grid style use the name
' "STOKHAR", so incoming tables must carry that name.
Namespace TORTALIX
Partial Public Class frm_ReceteliUretim
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' F3 leaves the form through Button_Cikis.
    ''' </summary>
    Private Sub frm_ReceteliUretim_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F3 Then
            Button_Cikis()
        End If
    End Sub

    ''' <summary>
    ''' KullaniciParametreAl runs before the combos are filled because pstrParamSevkDepo and
    ''' pstrParamCikisDepo are read there. The tables must exist before EvrakGetir merges rows into
    ''' mdsListe.
    ''' </summary>
    Private Sub frm_Uretim_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Pins the total label 5 px inside the top-right corner of the tab control, so a tab
        ' control whose Right is 300 and a label 80 wide give X = 215.
        lblToplam.Location = New Point(TabControl1.Right - lblToplam.Width - 5, TabControl1.Top + 5)

        '---------------------------------------------------------------------------
        GridKolonHazirla()

        '---------------------------------------------------------------------------
        KullaniciParametreAl()

        'combo doldurma fonksiyonu
        If Not ComboDepoDoldur(cmbSevkDepo, pstrParamSevkDepo) Then
            ' Close inside Load does not end this handler, so Exit Sub stops the remaining setup
            ' from running on a form that is closing.
            Me.Close()
            Exit Sub
        End If
        ' Unlike the combo above, a failed fill here does not close the form; the combo is left
        ' with no data source.
        ComboDepoDoldur(cmbCikisDepo, pstrParamCikisDepo)

        '--------------------------------------------------------------------dataset--'
        DatasetTabloHazirla()
        DatasetTabloHazirlaIsEmri()
        DatasetTabloHazirlaStokHar()
        DatasetTabloHazirlaIsEmriHar()
        DatasetTabloHazirlaPlanlama()
        DatasetTabloHazirlaMuhFis()
        DatasetTabloHazirlaBirim()
        '---------------------------------------------------------------------------
        Temizle()

        txtUrunBarkod.Focus()

        ' An empty code means a new document, so only the date is taken from the picker.
        If pstrIsEmriKodu <> "" Then
            EvrakGetir()
        Else
            pdtTarih = dtpTarih.Value
        End If
    End Sub

    ''' <summary>
    ''' Reads the header for pstrIsEmriKodu from sp_EB_UrunGirisSec into the fields, then calls
    ''' EvrakGetir to push those fields into the controls and load the rows. An empty result starts
    ''' a new document; a Nothing result changes nothing. Each column read below must be non-null,
    ''' because CType of DBNull raises InvalidCastException.
    ''' </summary>
    Private Sub UrunGirisGetir()
        Cursor.Current = Cursors.WaitCursor
        Dim ds As DataSet
        Dim paramad As String = ""
        Dim paramdeger(0) As Object
        paramad = paramad & "@ISEMRI"
        paramdeger(0) = pstrIsEmriKodu

        ds = WebServisIslem(0, "sp_EB_UrunGirisSec", paramad, paramdeger)

        If Not ds Is Nothing Then
            If ds.Tables(0).Rows.Count > 0 Then
                pstrIsEmriKodu = pstrIsEmriKodu
                With ds.Tables(0).Rows(0)
                    pdtTarih = CType(.Item("TARIH"), Date)
                    pintSevkDepo = CType(.Item("SEVK DEPO"), Integer)
                    ' CINS is used directly as a list index, so it must fall within cmbRecete's
                    ' item count.
                    cmbRecete.SelectedIndex = CType(.Item("CINS"), Integer)
                    pstrUrunBarkod = CType(.Item("BARKOD"), String)
                    pstrUrunParti = CType(.Item("PARTI KODU"), String)
                    pdblUrunMiktar = CType(.Item("MIKTAR"), Double)
                    pintEvrakNo = CType(.Item("EVRAK NO"), Integer)
                    pstrEvrakSeri = CType(.Item("EVRAK SERI"), String)
                    pstrUrunKodu = CType(.Item("STOK KODU"), String)
                    pstrUrunAdi = CType(.Item("STOK ADI"), String)
                    pstrAciklama = CType(.Item("ACIKLAMA"), String)
                End With

                EvrakGetir()
            Else
                Button_Yeni()
            End If
        End If

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Fills the header controls from the fields set earlier, not from this result. Only the line
    ''' rows come from sp_EB_UretimeSevkSec. A Nothing result falls back to Button_Yeni.
    ''' </summary>
    Private Sub EvrakGetir()
        Cursor.Current = Cursors.WaitCursor
        Dim ds As DataSet
        Dim paramad As String = ""
        Dim paramdeger(0) As Object
        paramad = paramad & "@ISEMRI"
        paramdeger(0) = pstrIsEmriKodu

        ds = WebServisIslem(0, "sp_EB_UretimeSevkSec", paramad, paramdeger)

        If Not ds Is Nothing Then
            dtpTarih.Value = pdtTarih
            ' Matches against the "DEPO NO" value member that ComboDepoDoldur binds.
            cmbSevkDepo.SelectedValue = pintSevkDepo
            txtUrunBarkod.Text = pstrUrunBarkod
            txtUrunMiktar.Text = CStr(pdblUrunMiktar)
            txtUrunParti.Text = pstrUrunParti
            txtAciklama.Text = pstrAciklama

            lblTxtIsEmri.Text = pstrIsEmriKodu
            lblTxtEvrakNo.Text = CStr(pintEvrakNo)
            lblTxtEvrakSeri.Text = pstrEvrakSeri

            pnlEvrakNo.Visible = True
            btnSakla.Enabled = True
            btnYazdir.Enabled = True
            ' Cancel ends up enabled only when both flags are True; for example, a general flag of
            ' True with a user flag of False leaves it disabled.
            btnIptal.Enabled = pblnGnParUretimSilebilir
            If pblnGnParUretimSilebilir = True Then
                btnIptal.Enabled = pblnParamUretimSilebilir
            End If

            If ds.Tables(0).Rows.Count > 0 Then
                ' Renaming lets Merge fill the existing STOKHAR table, which the grid style maps
                ' to. Rows are matched on its BARKOD, PARTI KODU and LOT NO key, so a repeated key
                ' updates the row instead of adding a second one.
                ds.Tables(0).TableName = "STOKHAR"
                ' Mono's DataGrid takes the merged rows only once it has a window handle, which a grid on a
                ' tab not shown yet lacks; the handle is made here, before the merge.
                Dim hndListe As IntPtr = grdListe.Handle
                mdsListe.Merge(ds)
            End If

            lblToplam.Text = ToplamMiktar()

            ' Passes the document identity as shown in the labels; CInt needs the evrak number
            ' label to hold numeric text.
            EvrakHareketleri(5, 2, lblTxtIsEmri.Text, CInt(lblTxtEvrakNo.Text), lblTxtEvrakSeri.Text, "")

            ' Switches to the second tab, where the merged rows are shown.
            TabControl1.SelectedIndex = 1
        Else
            Button_Yeni()
        End If

        Cursor.Current = Cursors.Default
    End Sub

    Private Function ComboDepoDoldur(ByVal cmb As ComboBox, ByVal strParam As String) As Boolean
        Dim ds As DataSet
        Dim paramad As String = "@DEPOLAR"
        Dim paramdeger(0) As Object
        paramdeger(0) = strParam

        ds = WebServisIslem(0, "sp_EB_DepoSecNodan", paramad, paramdeger)

        If Not ds Is Nothing Then
            cmb.DataSource = ds.Tables(0)
            cmb.DisplayMember = "DEPO ADI"
            cmb.ValueMember = "DEPO NO"
            ' Binding selects the first row on its own, so the index is reset to leave no
            ' warehouse chosen.
            cmb.SelectedIndex = -1
            Return True
        Else
            cmb.DataSource = Nothing
            Return False
        End If
    End Function

    ''' <summary>
    ''' Creates an empty two-column unit table and binds cmbBirim to it; this method adds no rows.
    ''' </summary>
    Private Sub DatasetTabloHazirlaBirim()
        mdsBirim = New DataSet()
        mdsBirim.Tables.Add("BIRIM")
        With mdsBirim.Tables(0)
            .Columns.Add("BIRIMPNTR", Type.GetType("System.Int32")).DefaultValue = 0
            .Columns.Add("BIRIM", Type.GetType("System.String")).DefaultValue = ""
        End With

        cmbBirim.DataSource = mdsBirim.Tables(0)
        cmbBirim.DisplayMember = "BIRIM"
        cmbBirim.ValueMember = "BIRIMPNTR"
    End Sub

    ''' <summary>
    ''' Rebuilds mdsListe from scratch, so any rows already loaded are discarded each time this
    ''' runs.
    ''' </summary>
    Private Sub DatasetTabloHazirla()
        Try
            mdsListe = New DataSet()
            mdsListe.Tables.Add("STOKHAR")

            With mdsListe.Tables("STOKHAR")
                .Columns.Add("SATIR NO", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("BARKOD", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("STOK KODU", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("STOK ADI", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("PARTI KODU", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("LOT NO", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("BIRIM", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("KAYITLIMIKTAR", Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("MIKTAR", Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("CIKIS DEPO", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("KAYITLI CIKIS DEPO", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("CIKIS DEPO ADI", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("MUHHESAP", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("ARTIKEL", Type.GetType("System.String")).DefaultValue = ""

                Dim pk(2) As DataColumn
                pk(0) = .Columns("BARKOD")
                pk(1) = .Columns("PARTI KODU")
                pk(2) = .Columns("LOT NO")

                ' The composite key allows one row per barcode, parti and lot; adding a duplicate
                ' raises ConstraintException.
                .PrimaryKey = pk
            End With

            Dim dview As DataView
            dview = mdsListe.Tables(0).DefaultView
            ' Stops deletions through the grid's view only; code can still remove rows from the
            ' table itself.
            dview.AllowDelete = False

            grdListe.DataSource = dview
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirla" & vbCrLf & _
                   "Mesaj:" & ex.Message, 16, "HATA")
        End Try
    End Sub

    ''' <summary>
    ''' Widths are percentages of the grid width at the time this runs. The visible columns add up
    ''' to 128% of it, or 163% with parti and lot. The zero-width columns stay mapped but hidden.
    ''' </summary>
    Private Sub GridKolonHazirla()
        Try
            Dim clrAlternate As Color = pclrAlternate

            grdTableStyle.GridColumnStyles.Clear()

            Dim DepoKol As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With DepoKol
                .Owner = grdListe
                .HeaderText = "Depo"
                .MappingName = "CIKIS DEPO"
                ' Zero width keeps the warehouse number bound but out of sight, while the next
                ' column shows the warehouse name instead.
                .Width = 0
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(DepoKol)

            Dim barKodKol As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With barKodKol
                .Owner = grdListe
                .HeaderText = "Barkod"
                .MappingName = "BARKOD"
                .Width = 0
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(barKodKol)

            Dim StokKol As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With StokKol
                .Owner = grdListe
                .HeaderText = "Kodu"
                .MappingName = "STOK KODU"
                ' A grid 400 px wide gives this column CInt(400 * 35 / 100) = 140 px.
                .Width = CInt(grdListe.Width * 35 / 100)
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(StokKol)

            Dim StokAdiKol As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With StokAdiKol
                .Owner = grdListe
                .HeaderText = "Adı"
                .MappingName = "STOK ADI"
                .Width = CInt(grdListe.Width * 20 / 100)
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(StokAdiKol)

            Dim BirimKol As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With BirimKol
                .Owner = grdListe
                .HeaderText = "Br."
                .MappingName = "BIRIM"
                .Width = CInt(grdListe.Width * 8 / 100)
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(BirimKol)

            Dim MiktarKol As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With MiktarKol
                .Owner = grdListe
                .HeaderText = "Miktar"
                .MappingName = "MIKTAR"
                ' Shows quantities with thousands separators and five decimals, so 1234.5 appears
                ' as 1,234.50000.
                .Format = "#,##0.00000"
                .Width = CInt(grdListe.Width * 30 / 100)
                .Alignment = HorizontalAlignment.Right
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(MiktarKol)

            Dim CinsKol As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With CinsKol
                .Owner = grdListe
                .HeaderText = "Depo"
                .MappingName = "CIKIS DEPO ADI"
                .Width = CInt(grdListe.Width * 35 / 100)
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(CinsKol)

            ' The parti and lot columns are added only when pblnPartiLotTakip is on; the table
            ' keeps those fields either way.
            If pblnPartiLotTakip = True Then
                Dim PartiKol As New DataGridCustomColumns.DataGridCustomTextBoxColumn
                With PartiKol
                    .Owner = grdListe
                    .HeaderText = "Parti"
                    .MappingName = "PARTI KODU"
                    .Width = CInt(grdListe.Width * 20 / 100)
                    .AlternatingBackColor = clrAlternate
                    .ReadOnly = True
                End With
                grdTableStyle.GridColumnStyles.Add(PartiKol)

                Dim LotKol As New DataGridCustomColumns.DataGridCustomTextBoxColumn
                With LotKol
                    .Owner = grdListe
                    .HeaderText = "Lot"
                    .MappingName = "LOT NO"
                    .Width = CInt(grdListe.Width * 15 / 100)
                    .AlternatingBackColor = clrAlternate
                    .ReadOnly = True
                End With
                grdTableStyle.GridColumnStyles.Add(LotKol)
            End If

            ' The style applies only to a table with this exact name, which is why EvrakGetir
            ' renames the incoming table before merging.
            grdTableStyle.MappingName = "STOKHAR"
        Catch ex As Exception
            MsgBox("Hata! Blok:GridKolonHazirla" & vbCrLf & _
                   "Mesaj:" & ex.Message, 16, "HATA")
        End Try
    End Sub

End Class
End Namespace
