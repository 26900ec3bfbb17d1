' Prepares the stock-breakdown form when it opens and closes it on F3. Load runs in a fixed order:
' grid column styles, user parameters, the warehouse combo filled through the web service, then
' five in-memory DataSets held in form fields (the item list, two unit lists, accounting slip rows
' and stock movement rows), then Temizle, and finally an existing document when a document number
' is set. If the warehouse list can't be fetched, the form closes before any DataSet is built. The
' grid style and the item list table are linked only by the shared table name "STOKHAR".
Namespace TORTALIX
Partial Public Class frm_UrunBozma_PL
    Inherits System.Windows.Forms.Form

#Region " BTN Çarpı-Kapat-Çık "

    '************************************************************************************************

    Private Sub frm_ReceteliUretim_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F3 is the only key handled here; every other key passes through with no action.
        If e.KeyCode = Windows.Forms.Keys.F3 Then 'C - Çarpı : Kapat
            Button_Cikis()
        End If
    End Sub

    '************************************************************************************************


#End Region

#Region " Form Load "

    '************************************************************************************************

    Private Sub frm_Uretim_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The column styles are built before any table exists; they match a table by name later,
        ' so this order is harmless.
        GridKolonHazirla()

        ' ComboDepoDoldur runs after this call, so pstrParamSevkDepo is read as it stands once
        ' KullaniciParametreAl has returned.
        KullaniciParametreAl()

        ' A Nothing result from the web service means the warehouse list is unavailable, so the
        ' form closes. Exit Sub is needed because Close does not stop the running method, and the
        ' DataSet fields would otherwise still be built for a closing form.
        If ComboDepoDoldur(cmbDepo, pstrParamSevkDepo) = False Then
            Me.Close()
            Exit Sub
        End If

        DatasetTabloHazirla()
        DatasetTabloHazirlaBirim()
        DatasetTabloHazirlaBirimUrun()
        DatasetTabloHazirlaMuhFis()
        DatasetTabloHazirlaStokHar()
        ' Temizle is called only after every DataSet field has been created, so anything it does
        ' on them finds the tables present.
        Temizle()

        ' If pintEvrakNo is numeric, comparing it with Nothing compares it with zero, so document
        ' number 0 counts as no document and nothing is loaded.
        If Not pintEvrakNo = Nothing Then
            EvrakGetir()
        End If

    End Sub

    '************************************************************************************************



    '************************************************************************************************

    Private Function ComboDepoDoldur(ByVal cmb As ComboBox, ByVal strParam As String) As Boolean
        Dim mdsParam As DataSet
        ' The stored procedure gets the raw parameter string as @DEPOLAR; a Nothing DataSet is the
        ' only failure signal checked here.
        mdsParam = WebServisIslem(0, "sp_EB_DepoSecNodan", "@DEPOLAR", strParam)
        If Not mdsParam Is Nothing Then
            cmb.DataSource = mdsParam.Tables(0)
            ' DisplayMember and ValueMember must match the column names the procedure returns, or
            ' the combo shows the row type name instead of warehouse names.
            cmb.DisplayMember = "DEPO ADI"
            cmb.ValueMember = "DEPO NO"
            ' Binding a DataSource selects the first row automatically; setting -1 leaves no
            ' warehouse chosen, so the user has to pick one.
            cmb.SelectedIndex = -1
            Return True
        Else
            ' On failure the binding is cleared so the combo holds no stale list when the form
            ' closes.
            cmb.DataSource = Nothing
            Return False
        End If
    End Function

    '************************************************************************************************

    '************************************************************************************************

    Private Sub DatasetTabloHazirlaBirim()
        Dim dtb As DataTable
        ' Each call replaces mdsBirim with a new, empty table, so any rows added earlier are
        ' dropped and the combo is rebound to the empty list.
        mdsBirim = New DataSet
        mdsBirim.Tables.Add("BIRIM")
        dtb = mdsBirim.Tables(0)
        dtb.Columns.Add("BIRIMPNTR", System.Type.GetType("System.Int32")).DefaultValue = 0
        dtb.Columns.Add("BIRIM", System.Type.GetType("System.String")).DefaultValue = ""

        ' Only the local reference is dropped; the table itself stays owned by mdsBirim and stays
        ' bound to the combo.
        dtb = Nothing
        cmbBirim.DataSource = mdsBirim.Tables(0)
        cmbBirim.DisplayMember = "BIRIM"
        cmbBirim.ValueMember = "BIRIMPNTR"
    End Sub

    '************************************************************************************************

    Private Sub DatasetTabloHazirlaBirimUrun()
        Dim dtb As DataTable
        ' Same layout as the BIRIM table in mdsBirim, but held in a separate DataSet so cmbBirim
        ' and cmbBirimUrun get separate binding positions and choosing a unit in one doesn't move
        ' the other.
        mdsBirimUrun = New DataSet
        mdsBirimUrun.Tables.Add("BIRIM")
        dtb = mdsBirimUrun.Tables(0)
        dtb.Columns.Add("BIRIMPNTR", System.Type.GetType("System.Int32")).DefaultValue = 0
        dtb.Columns.Add("BIRIM", System.Type.GetType("System.String")).DefaultValue = ""

        dtb = Nothing
        cmbBirimUrun.DataSource = mdsBirimUrun.Tables(0)
        cmbBirimUrun.DisplayMember = "BIRIM"
        cmbBirimUrun.ValueMember = "BIRIMPNTR"
    End Sub

    '************************************************************************************************

    Private Sub DatasetTabloHazirla()

        ' Input:    -
        ' Output:   datasette "STOKHAR" adinda bir tablo olusturur.
        '           sonra bu tabloyu bir dataview'e baglar
        '           ve dataview'u da datagrid'e baglar.

        Try

            ' Builds the item list that the grid shows; each call discards the previous list.
            mdsListe = New DataSet
            mdsListe.Tables.Add("STOKHAR")
            With mdsListe.Tables("STOKHAR")
                ' New rows default to -1 here unless code supplies a row number.
                .Columns.Add("SATIR NO", System.Type.GetType("System.Int32")).DefaultValue = -1
                .Columns.Add("BARKOD", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("STOK KODU", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("STOK ADI", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("PARTI KODU", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("LOT NO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("BIRIM", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("MIKTAR", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("DEPO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("CINS", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("MUHHESAP", System.Type.GetType("System.String")).DefaultValue = ""

                ' The composite key makes barcode, batch and lot unique together. Key columns
                ' can't hold null, and the defaults "" and 0 count as real values: adding barcode
                ' X with empty batch and lot 0 twice raises a constraint error on the second Add.
                .PrimaryKey = New System.Data.DataColumn() {.Columns("BARKOD"), .Columns("PARTI KODU"), .Columns("LOT NO")}

            End With

            Dim dtvPers As DataView
            dtvPers = mdsListe.Tables(0).DefaultView()
            ' This blocks deleting rows through the grid's view; code can still remove rows from
            ' the table directly.
            dtvPers.AllowDelete = False

            ' The table is named "STOKHAR", the same as grdTableStyle.MappingName, which is what
            ' lets the custom column styles apply to this source.
            grdListe.DataSource = dtvPers

        Catch ex As Exception
            ' On error a message is shown and the method returns; Form Load still goes on to the
            ' next steps with mdsListe possibly half built.
            MsgBox("Hata! Blok:DatasetTabloHazirla" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try

    End Sub

    '************************************************************************************************

    Private Sub DatasetTabloHazirlaStokHar()

        ' Input:    -
        ' Output:   datasette "STOKHAR" adinda bir tablo olusturur.

        Try

            ' The column names are written as stored-procedure parameter names, prefix included.
            ' There is no primary key and no grid binding, so duplicate rows are allowed and
            ' nothing here is shown to the user.
            mdsStokHar = New DataSet
            mdsStokHar.Tables.Add("STOKHAR")
            With mdsStokHar.Tables("STOKHAR")
                .Columns.Add("@FIRMANO", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@SERI", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@EVRAKNO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@TIP", System.Type.GetType("System.Byte")).DefaultValue = 0
                ' @CINS defaults to 3 and @EVRAKTIP to 6, so rows carry those values unless the
                ' code overwrites them.
                .Columns.Add("@CINS", System.Type.GetType("System.Byte")).DefaultValue = 3
                .Columns.Add("@NORMALIADE", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@EVRAKTIP", System.Type.GetType("System.Byte")).DefaultValue = 6
                ' @HARTARIH and @BELGETARIHI have no default, so new rows hold DBNull in them
                ' until a date is assigned.
                .Columns.Add("@HARTARIH", System.Type.GetType("System.DateTime"))
                .Columns.Add("@BELGENO", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@BELGETARIHI", System.Type.GetType("System.DateTime"))
                ' Both warehouse columns are Byte, so they accept only 0 to 255; assigning 300
                ' raises an error, while the DEPO column of the item list is Int32.
                .Columns.Add("@KAYNAKDEPO", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@HEDEFDEPO", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@ISEMRIKOD", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@SATIRNO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@STOKKODU", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@PARTI", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@LOT", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@MIKTAR", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@TUTAR", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@USERNO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@ACIKLAMA", System.Type.GetType("System.String")).DefaultValue = ""
                ' Four groups of five Double columns follow (PARSTDIS, PARGNURT, STDIS, GNURT),
                ' all defaulting to 0.
                .Columns.Add("@PARSTDIS1", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@PARSTDIS2", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@PARSTDIS3", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@PARSTDIS4", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@PARSTDIS5", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@PARGNURT1", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@PARGNURT2", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@PARGNURT3", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@PARGNURT4", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@PARGNURT5", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@STDIS1", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@STDIS2", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@STDIS3", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@STDIS4", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@STDIS5", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@GNURT1", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@GNURT2", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@GNURT3", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@GNURT4", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@GNURT5", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@CARICINS", System.Type.GetType("System.Byte")).DefaultValue = 0
            End With

        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlaStokHar" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try

    End Sub

    '************************************************************************************************

    Private Sub DatasetTabloHazirlaMuhFis()

        ' Input:    -
        ' Output:   datasette "MUHFIS" adinda bir tablo olusturur.

        Try

            ' Rows for the accounting slip; the @STOKHAR… columns hold values that identify a
            ' stock movement row by type, record number, series and sequence.
            mdsMuhFis = New DataSet
            mdsMuhFis.Tables.Add("MUHFIS")
            With mdsMuhFis.Tables("MUHFIS")
                .Columns.Add("@FIRMANO", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@YIL", System.Type.GetType("System.Int32")).DefaultValue = 0
                ' No default is set, so a new row holds DBNull for the date until one is assigned.
                .Columns.Add("@HARTARIH", System.Type.GetType("System.DateTime"))
                .Columns.Add("@FISSIRANO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@HESAP", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@YEVMIYENO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@MIKTAR", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@TUTAR", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@STOKHAREVRAKTIP", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@STOKHARRECNO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@STOKHARSERI", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@STOKHARSIRA", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@STOKKODU", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@URUNMIKTAR", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@USERNO", System.Type.GetType("System.Int32")).DefaultValue = 0
            End With

        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlaMuhFis" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try

    End Sub

    '************************************************************************************************

    '************************************************************************************************

    Private Sub GridKolonHazirla()

        ' Input:    -
        ' Output:   - datagrid'in dis görünümünü ayarlamak icin,
        '             bütün kolonlarini bir datagridtablestyle icinde cagirir.
        '           - Her bir kolon icin
        '               1. bir textbox kolon
        '               2. boyu
        '               3. basligi
        '               4. datasetteki data field ismi
        '             verir.

        Try

            ' Every column below shares this alternating row color.
            Dim clrAlt As System.Drawing.Color
            clrAlt = pclrAlternate

            ' Clearing first means a repeated call rebuilds the columns instead of appending
            ' duplicates.
            grdTableStyle.GridColumnStyles.Clear()

            ' DEPO'NUN KOLONU
            Dim txtDepoNo As New DataGridCustomColumns.DataGridCustomTextBoxColumn()
            With txtDepoNo
                .Owner = grdListe
                .HeaderText = "Depo"
                .MappingName = "DEPO"
                ' A width of 0 keeps the column mapped but hidden; DEPO, BARKOD, STOK ADI and LOT
                ' NO are all hidden this way.
                .Width = 0
                .AlternatingBackColor = clrAlt
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(txtDepoNo)

            ' BARKOD'UN KOLONU
            Dim txtBarkod As New DataGridCustomColumns.DataGridCustomTextBoxColumn()
            With txtBarkod
                .Owner = grdListe
                .HeaderText = "Barkod"
                .MappingName = "BARKOD"
                .Width = 0
                .AlternatingBackColor = clrAlt
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(txtBarkod)

            ' STOK KODU'NUN KOLONU
            Dim txtUrunOzelKod As New DataGridCustomColumns.DataGridCustomTextBoxColumn()
            With txtUrunOzelKod
                .Owner = grdListe
                .HeaderText = "Kodu"
                .MappingName = "STOK KODU"
                ' Visible widths are shares of the grid width at the moment of the call: 35, 10,
                ' 30 and 20 percent, 95 percent in all. On a 400-pixel grid that gives 140, 40,
                ' 120 and 80. The Double result is converted to an integer on assignment, so 333 ×
                ' 35 / 100 = 116.55 becomes 117.
                .Width = grdListe.Width * 35 / 100
                .AlternatingBackColor = clrAlt
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(txtUrunOzelKod)

            ' STOK ADI'NIN KOLONU
            Dim txtUrunAd As New DataGridCustomColumns.DataGridCustomTextBoxColumn()
            With txtUrunAd
                .Owner = grdListe
                .HeaderText = "Adı"
                .MappingName = "STOK ADI"
                .Width = 0
                .AlternatingBackColor = clrAlt
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(txtUrunAd)

            ' BİRİM'İN KOLONU
            Dim txtUrunBirim As New DataGridCustomColumns.DataGridCustomTextBoxColumn()
            With txtUrunBirim
                .Owner = grdListe
                .HeaderText = "Br."
                .MappingName = "BIRIM"
                .Width = grdListe.Width * 10 / 100
                .AlternatingBackColor = clrAlt
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(txtUrunBirim)

            ' MIKTAR'IN KOLONU
            Dim txtUrunMiktar As New DataGridCustomColumns.DataGridCustomTextBoxColumn()
            With txtUrunMiktar
                .Owner = grdListe
                .HeaderText = "Miktar"
                .MappingName = "MIKTAR"
                ' Shows group separators and exactly four decimals, so 1234.5 displays as
                ' 1,234.5000, with the separators taken from the current culture.
                .Format = "#,##0.0000"
                .Width = grdListe.Width * 30 / 100
                .Alignment = HorizontalAlignment.Right
                .AlternatingBackColor = clrAlt
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(txtUrunMiktar)

            ' PARTI KODUNUN KOLONU
            Dim txtUrunBelgeNo As New DataGridCustomColumns.DataGridCustomTextBoxColumn()
            With txtUrunBelgeNo
                .Owner = grdListe
                .HeaderText = "Parti"
                .MappingName = "PARTI KODU"
                .Width = grdListe.Width * 20 / 100
                .AlternatingBackColor = clrAlt
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(txtUrunBelgeNo)

            ' LOT NO'NUN KOLONU
            Dim txtUrunLotNo As New DataGridCustomColumns.DataGridCustomTextBoxColumn()
            With txtUrunLotNo
                .Owner = grdListe
                .HeaderText = "Lot"
                .MappingName = "LOT NO"
                .Width = 0
                .AlternatingBackColor = clrAlt
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(txtUrunLotNo)

            ' The style takes effect only for a table whose name equals this string, which is the
            ' name DatasetTabloHazirla gives the item list table.
            grdTableStyle.MappingName = "STOKHAR"

        Catch ex As Exception
            ' On error the message names this block; the styles added so far remain in
            ' grdTableStyle.
            MsgBox("Hata! Blok:GridKolonHazirla" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try

    End Sub

    '************************************************************************************************

#End Region

End Class
End Namespace
