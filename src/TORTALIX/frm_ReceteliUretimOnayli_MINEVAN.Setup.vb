' Loads an approved recipe-based production record for the work order in pstrIsEmriKodu from the
' web service and fills the form's fields, grids and combo boxes. UrunGirisGetir is the entry
' point: it copies the first returned row into the form-level p fields, then calls EvrakGetir,
' UretimBilgileriGetir, FireStokGetir and FireKayitGetir, and these read those fields. EvrakGetir
' and UretimBilgileriGetir merge their results into mdsListe and mdsUretimBilgi, which they never
' create. DatasetTabloHazirla and DatasetTabloHazirlaUretimBilgileri must therefore build those
' datasets and bind their grids before any load. The combo fillers bind lookup lists and report
' whether the service returned data, and GridKolonHazirla defines how the STOKHAR table is shown
' in grdListe.
Imports DataGridCustomColumns

Namespace TORTALIX
Partial Public Class frm_ReceteliUretimOnayli_MINEVAN
    Inherits System.Windows.Forms.Form

#Region " Değişkenler "

#End Region

#Region "Üretim Girişi"

    ''' <summary>
    ''' Every service call in this file goes through WebServisIslem with 0 as its first argument, a
    ''' parameter name in strWhere and the matching value at the same position in strParams. Here
    ''' the work order code is the only parameter.
    ''' </summary>
    Private Sub UrunGirisGetir()

        Cursor.Current = Cursors.WaitCursor

        Dim strWhere As String
        Dim strParams(0) As Object
        Dim ds As DataSet

        strWhere = ""
        strWhere &= "@ISEMRI"
        strParams(0) = pstrIsEmriKodu

        ds = WebServisIslem(0, "sp_EB_UrunGirisSecOnayli", strWhere, strParams)

        ' When the service returns Nothing, the form is left exactly as it was, and only the
        ' cursor is restored.
        If Not ds Is Nothing Then

            If ds.Tables(0).Rows.Count > 0 Then

                ' Only the first row is read, so any further rows in the result are ignored.
                With ds.Tables(0).Rows(0)

                    ' Each conversion throws if its column holds DBNull, so the row must have
                    ' every one of these columns filled.
                    pdtTarih = CDate(.Item("TARIH"))
                    pintSevkDepo = CType(.Item("SEVK DEPO"), Integer)
                    ' CINS is used directly as an index, so it must lie between -1 and cmbRecete's
                    ' item count minus one, or the assignment throws.
                    cmbRecete.SelectedIndex = CType(.Item("CINS"), Integer)
                    pstrUrunBarkod = CType(.Item("BARKOD"), String)
                    pstrUrunParti = CType(.Item("PARTI KODU"), String)
                    pintUrunLot = CType(.Item("LOT NO"), Integer)
                    pdblUrunMiktar = CType(.Item("MIKTAR"), Double)
                    pintEvrakNo = CType(.Item("EVRAK NO"), Integer)
                    pstrEvrakSeri = CType(.Item("EVRAK SERI"), String)
                    pstrUrunKodu = CType(.Item("STOK KODU"), String)
                    pstrUrunAdi = CType(.Item("STOK ADI"), String)

                End With

                ' EvrakGetir runs first because it writes lblTxtIsEmri, and UretimBilgileriGetir
                ' checks that label when it decides whether btnUrtKaydet is shown.
                EvrakGetir()
                UretimBilgileriGetir()
                FireStokGetir()
                FireKayitGetir()

                pnlFire.Enabled = True

            Else

                ' A result with no rows hands control to Button_Yeni instead of filling the form.
                Button_Yeni()

            End If

        End If

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub UretimBilgileriGetir()

        ' The panel is enabled, and the query below runs, only when pintSevkDepo is 28. For any
        ' other depot the grid is left empty by the Clear that follows.
        pnlUretimBilgileri.Enabled = pintSevkDepo = 28
        ' Clear removes rows but keeps the URETIM schema and primary key, so a reload does not mix
        ' in rows from the previous work order.
        mdsUretimBilgi.Clear()

        If pintSevkDepo = 28 Then

            Dim strWhere As String
            Dim strParams(0) As Object
            Dim ds As DataSet

            strWhere = ""
            strWhere &= "@ISEMRI"
            strParams(0) = pstrIsEmriKodu

            ds = WebServisIslem(0, "sp_EB_FenbedorUretimBilgileriSec", strWhere, strParams)

            If Not ds Is Nothing Then

                ' DataSet.Merge matches tables by name. Renaming the result to URETIM makes its
                ' rows land in the existing table instead of a new second table.
                ds.Tables(0).TableName = "URETIM"
                mdsUretimBilgi.Merge(ds)

                ' The button appears only when at least one production row exists and the work
                ' order label is not blank. For example, three rows with a label of " " leave it
                ' hidden. With And, both sides are always evaluated.
                btnUrtKaydet.Visible = mdsUretimBilgi.Tables(0).Rows.Count <> 0 And lblTxtIsEmri.Text.Trim <> ""


            End If
        End If

    End Sub

    ''' <summary>
    ''' Shows the header fields already held in the p fields and merges the stock lines of the work
    ''' order into mdsListe. It also sets lblDurum from the first row's DURUM, loads the document
    ''' movements and switches to the second tab.
    ''' </summary>
    Private Sub EvrakGetir()

        Cursor.Current = Cursors.WaitCursor

        Dim ds As DataSet
        Dim strWhere As String
        Dim strParams(0) As Object

        strWhere = ""
        strWhere &= "@ISEMRI"
        strParams(0) = pstrIsEmriKodu

        ds = WebServisIslem(0, "sp_EB_UretimeSevkSecOnayli", strWhere, strParams)

        If Not ds Is Nothing Then

            ' These fields are filled whenever the service returns a dataset, even one with no
            ' rows.
            dtpTarih.Value = pdtTarih
            ' The depot must exist in cmbSevkDepo's bound list. Otherwise SelectedValue stays
            ' Nothing and the ToString in the check below throws. That check wraps both sides in
            ' commas, so "12,28," matches depot 28 as ",28,". A list written "12,28" does not
            ' match 28, because its last entry has no trailing comma.
            cmbSevkDepo.SelectedValue = CType(pintSevkDepo, Integer)

            'Paketleme vs depo
            If ("," & pstrGnParUrtSureTkpDepo).IndexOf("," & cmbSevkDepo.SelectedValue.ToString() & ",") <> -1 Then

                ' The page is inserted only when it is absent, so repeated loads do not add it
                ' twice. Insert at index 2 requires at least two pages to be present already.
                If Not TabControl1.TabPages.Contains(tbPgMakine) Then TabControl1.TabPages.Insert(2, tbPgMakine)

            Else

                TabControl1.TabPages.Remove(tbPgMakine)

            End If

            txtUrunBarkod.Text = pstrUrunBarkod

            'ürün açıklamasını getir
            UrunGetir()

            txtUrunParti.Text = pstrUrunParti
            ' The parti code goes in Text and the lot number in Tag as an Integer, so both parts
            ' of the key travel with one control.
            txtUrunParti.Tag = CType(pintUrunLot, Integer)
            txtUrunMiktar.Text = CType(pdblUrunMiktar, String)
            lblTxtIsEmri.Text = pstrIsEmriKodu
            lblTxtEvrakNo.Text = CType(pintEvrakNo, String)
            lblTxtEvrakSeri.Text = pstrEvrakSeri

            pnlEvrakNo.Visible = True

            btnSakla.Enabled = True
            btnYazdir.Enabled = True

            If ds.Tables(0).Rows.Count > 0 Then

                ds.Tables(0).TableName = "STOKHAR"

                ' Merge matches rows on the primary key (BARKOD, PARTI KODU, LOT NO), so a
                ' returned row with an existing key updates that row instead of adding a
                ' duplicate. mdsListe is not cleared here, so rows from an earlier load remain
                ' unless the service returns them again.
                ' Mono's DataGrid takes the merged rows only once it has a window handle, which a grid on a
                ' tab not shown yet lacks; the handle is made here, before the merge.
                Dim hndListe As IntPtr = grdListe.Handle
                mdsListe.Merge(ds)

            End If

            ' The panel starts disabled and stays that way when there are no rows or when DURUM is
            ' outside 0 to 2.
            pnlFire.Enabled = False
            If ds.Tables(0).Rows.Count > 0 Then
                With ds.Tables(0).Rows(0)
                    ' A DURUM value other than 0, 1 or 2 matches no case, so lblDurum keeps the
                    ' text from the previous load.
                    Select Case .Item("DURUM")
                        Case 0
                            lblDurum.Text = "Onay bekliyor."
                            pnlFire.Enabled = True
                        Case 1
                            lblDurum.Text = "Üretim onaylanmıştır."
                            pnlFire.Enabled = False
                        Case 2
                            lblDurum.Text = "Üretim reddedilmiştir."
                            pnlFire.Enabled = False
                    End Select
                End With
            End If

            lblToplam.Text = ToplamMiktar()
            ' lblTxtEvrakNo was set from pintEvrakNo, so the round trip through Integer succeeds.
            ' It would throw if the label held non-numeric text.
            EvrakHareketleri(5, 2, lblTxtIsEmri.Text, CStr(CType(lblTxtEvrakNo.Text, Integer)), lblTxtEvrakSeri.Text, "")

            TabControl1.SelectedIndex = 1

        Else
            ' When the service returns Nothing, the form is reset through Button_Yeni. The p
            ' fields set by UrunGirisGetir stay as they were.
            Button_Yeni()
        End If

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Binds cmb to the depots that sp_EB_DepoSecNodan returns for strParam, showing DEPO ADI and
    ''' using DEPO NO as the value. It returns True when bound. On Nothing it unbinds the combo and
    ''' returns False.
    ''' </summary>
    Private Function ComboDepoDoldur(ByVal cmb As ComboBox, ByVal strParam As String) As Boolean

        Dim ds As DataSet
        Dim strWhere As String
        Dim strParams(0) As Object

        strWhere = "@DEPOLAR"
        strParams(0) = strParam

        ds = WebServisIslem(0, "sp_EB_DepoSecNodan", strWhere, strParams)

        If Not ds Is Nothing Then

            cmb.DataSource = ds.Tables(0)
            cmb.DisplayMember = "DEPO ADI"
            cmb.ValueMember = "DEPO NO"
            ' No depot is preselected. EvrakGetir later picks one by assigning SelectedValue.
            cmb.SelectedIndex = -1

            Return True

        Else

            cmb.DataSource = Nothing

        End If

        Return False

    End Function

    ''' <summary>
    ''' Binds the machine list, which needs no parameters, so an empty strWhere and Nothing are
    ''' passed. The return value follows the same rule as ComboDepoDoldur.
    ''' </summary>
    Private Function ComboMakineDoldur() As Boolean

        Dim ds As DataSet

        ds = WebServisIslem(0, "sp_EB_MakineSec", "", Nothing)

        If Not ds Is Nothing Then

            cmbMakine.DataSource = ds.Tables(0)
            cmbMakine.DisplayMember = "ADI"
            cmbMakine.ValueMember = "KODU"
            cmbMakine.SelectedIndex = -1

            Return True

        Else

            cmbMakine.DataSource = Nothing

        End If

        Return False

    End Function

    ''' <summary>
    ''' Binds the waste-reason list with the same pattern: ADI shown, KODU as value, nothing
    ''' preselected. It returns False and unbinds when the service returns Nothing.
    ''' </summary>
    Private Function ComboNedenDoldur() As Boolean

        Dim ds As DataSet

        ds = WebServisIslem(0, "sp_EB_FireNedeniSec", "", Nothing)

        If Not ds Is Nothing Then

            cmbNeden.DataSource = ds.Tables(0)
            cmbNeden.DisplayMember = "ADI"
            cmbNeden.ValueMember = "KODU"
            cmbNeden.SelectedIndex = -1

            Return True

        Else

            cmbNeden.DataSource = Nothing

        End If

        Return False

    End Function

    Private Function ComboPersonelDoldur() As Boolean

        Dim strParams(0) As Object
        Dim ds As DataSet

        strParams(0) = "BLK"

        ds = WebServisIslem(0, "sp_EB_CalisanSec", "@GRUP", strParams)

        If Not ds Is Nothing Then

            cmbPersonel.DataSource = ds.Tables(0)
            cmbPersonel.DisplayMember = "ADI"
            cmbPersonel.ValueMember = "KODU"
            cmbPersonel.SelectedIndex = -1

            Return True

        Else

            cmbPersonel.DataSource = Nothing

        End If

        Return False

    End Function

    ''' <summary>
    ''' Each call builds a new empty BIRIM table and rebinds cmbBirim to it, so any rows in the
    ''' earlier table are dropped from the combo. Rows have to be added to mdsBirim after this call.
    ''' </summary>
    Private Sub DatasetTabloHazirlaBirim()

        mdsBirim = New DataSet

        mdsBirim.Tables.Add("BIRIM")

        With mdsBirim.Tables(0)

            .Columns.Add("BIRIMPNTR", System.Type.GetType("System.Int32")).DefaultValue = 0
            .Columns.Add("BIRIM", System.Type.GetType("System.String")).DefaultValue = ""

        End With

        cmbBirim.DataSource = mdsBirim.Tables(0)
        cmbBirim.DisplayMember = "BIRIM"
        cmbBirim.ValueMember = "BIRIMPNTR"

    End Sub

    Private Sub DatasetTabloHazirlaPlanlama()

        Try

            mdsPlanlama = New DataSet

            mdsPlanlama.Tables.Add("PLANLAMA")

            With mdsPlanlama.Tables("PLANLAMA")

                .Columns.Add("@ID", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@ISEMRIKOD", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@TARIH", System.Type.GetType("System.DateTime"))
                .Columns.Add("@SATIRNO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@URETIMTUKETIM", System.Type.GetType("System.Byte")).DefaultValue = 1
                .Columns.Add("@STOKKODU", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@PARTI", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@LOT", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@MIKTAR", System.Type.GetType("System.Double")).DefaultValue = 0.0
                .Columns.Add("@DEPO", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@URUNKODU", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@URUNMIKTAR", System.Type.GetType("System.Double")).DefaultValue = 0.0
                .Columns.Add("@URUNADI", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@BIRIMPNTR", System.Type.GetType("System.Byte")).DefaultValue = 1
                .Columns.Add("@KATSAYI", System.Type.GetType("System.String")).DefaultValue = "0"
                ' The Boolean columns take their numeric defaults by conversion, so 1 becomes True
                ' here and 0 becomes False for @SABITMI.
                .Columns.Add("@RECETEDENMI", System.Type.GetType("System.Boolean")).DefaultValue = 1
                .Columns.Add("@BAGLISTOK", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@SABITMI", System.Type.GetType("System.Boolean")).DefaultValue = 0
                .Columns.Add("@URETIMTIPI", System.Type.GetType("System.Byte")).DefaultValue = 4
                .Columns.Add("@RECETECINSI", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@USERNO", System.Type.GetType("System.Int32")).DefaultValue = 0

            End With

        Catch ex As Exception

            ' On failure the message is shown and the form goes on, with mdsPlanlama possibly
            ' holding only part of its columns.
            MsgBox("Hata! Blok:DatasetTabloHazirlamdsPlanlama" + vbNewLine + "Mesaj:" + ex.Message, MsgBoxStyle.Critical, "HATA")

        End Try

    End Sub

    ''' <summary>
    ''' Builds the STOKHAR table that EvrakGetir merges into and binds grdListe to its DefaultView.
    ''' The names match the result columns, so merged values fill these typed columns.
    ''' </summary>
    Private Sub DatasetTabloHazirla()

        Try

            mdsListe = New DataSet

            mdsListe.Tables.Add("STOKHAR")

            With mdsListe.Tables("STOKHAR")

                .Columns.Add("SATIR NO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("BARKOD", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("STOK KODU", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("STOK ADI", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("PARTI KODU", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("LOT NO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("BIRIM", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("KAYITLIMIKTAR", System.Type.GetType("System.Double")).DefaultValue = 0.0
                .Columns.Add("MIKTAR", System.Type.GetType("System.Double")).DefaultValue = 0.0
                .Columns.Add("CIKIS DEPO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("CIKIS DEPO ADI", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("KAYITLI CIKIS DEPO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("MUHHESAP", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("ARTIKEL", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("RECETELI", System.Type.GetType("System.Byte")).DefaultValue = 1

                ' The key allows one row per barcode, parti and lot. For example, adding a second
                ' row with barcode X, parti P and lot 3 throws a ConstraintException, while a
                ' merged row with that key updates the first row.
                .PrimaryKey = New DataColumn() {.Columns("BARKOD"), .Columns("PARTI KODU"), .Columns("LOT NO")}

            End With

            With mdsListe.Tables(0).DefaultView

                ' Turning off AllowDelete on the view stops rows from being deleted through the
                ' bound grid. Code can still delete rows in the table directly.
                .AllowDelete = False

                grdListe.DataSource = mdsListe.Tables(0).DefaultView

            End With

        Catch ex As Exception

            MsgBox("Hata! Blok:DatasetTabloHazirla" + vbNewLine + "Mesaj:" + ex.Message, MsgBoxStyle.Critical, "HATA")

        End Try

    End Sub

    ''' <summary>
    ''' Builds the URETIM table that UretimBilgileriGetir clears and merges into, and binds
    ''' grdMakine to it. The key spans both dates, the machine and the staff member.
    ''' </summary>
    Private Sub DatasetTabloHazirlaUretimBilgileri()

        Try

            mdsUretimBilgi = New DataSet

            mdsUretimBilgi.Tables.Add("URETIM")

            With mdsUretimBilgi.Tables("URETIM")

                .Columns.Add("@ISEMRI", System.Type.GetType("System.String")).DefaultValue = ""
                ' The defaults copy dtpTarih.Value and pintUserNo at the moment this method runs.
                ' Changing the picker or user later does not change the defaults of new rows.
                .Columns.Add("@BASTARIH", System.Type.GetType("System.DateTime")).DefaultValue = dtpTarih.Value
                .Columns.Add("@BITTARIH", System.Type.GetType("System.DateTime")).DefaultValue = dtpTarih.Value
                .Columns.Add("@MAKINE", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("MAKINEADI", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@PERSONEL", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("PERSONELADI", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@USERNO", System.Type.GetType("System.Int32")).DefaultValue = pintUserNo

                .PrimaryKey = New DataColumn() {.Columns("@BASTARIH"), .Columns("@BITTARIH"), .Columns("@MAKINE"), .Columns("@PERSONEL")}

            End With

            With mdsUretimBilgi.Tables(0).DefaultView

                .AllowDelete = False

                grdMakine.DataSource = mdsUretimBilgi.Tables(0).DefaultView

            End With

        Catch ex As Exception

            MsgBox("Hata! Blok:DatasetTabloHazirlaUretimBilgileri" + vbNewLine + "Mesaj:" + ex.Message, MsgBoxStyle.Critical, "HATA")

        End Try

    End Sub

    ''' <summary>
    ''' Columns with Width 0 are hidden. The visible ones take 35, 8, 30, 25 and 15 percent of
    ''' grdListe.Width, computed once here, so resizing the grid later does not rescale them. The
    ''' style binds only to a table named STOKHAR, the name used both by DatasetTabloHazirla and by
    ''' EvrakGetir for merged results.
    ''' </summary>
    Private Sub GridKolonHazirla()

        Try

            Dim clrAlternate As Color = pclrAlternate
            Dim clmSevkDepo As DataGridCustomTextBoxColumn
            Dim clmBarkod As DataGridCustomTextBoxColumn
            Dim clmKod As DataGridCustomTextBoxColumn
            Dim clmAd As DataGridCustomTextBoxColumn
            Dim clmMiktar As DataGridCustomTextBoxColumn
            Dim clmBirim As DataGridCustomTextBoxColumn
            Dim clmParti As DataGridCustomTextBoxColumn
            Dim clmLot As DataGridCustomTextBoxColumn
            Dim clmDepo As DataGridCustomTextBoxColumn

            ' Clearing first lets this method run again without adding every column style twice.
            grdTableStyle.GridColumnStyles.Clear()

            '-----------------------------------------------------------------------------------

            clmSevkDepo = New DataGridCustomTextBoxColumn

            With clmSevkDepo

                .Owner = grdListe
                .HeaderText = "Depo"
                .MappingName = "CIKIS DEPO"
                .Width = 0
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True

            End With

            grdTableStyle.GridColumnStyles.Add(clmSevkDepo)

            '-----------------------------------------------------------------------------------

            clmBarkod = New DataGridCustomTextBoxColumn

            With clmBarkod

                .Owner = grdListe
                .HeaderText = "Barkod"
                .MappingName = "BARKOD"
                .Width = 0
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True

            End With

            grdTableStyle.GridColumnStyles.Add(clmBarkod)

            '-----------------------------------------------------------------------------------

            clmKod = New DataGridCustomTextBoxColumn

            With clmKod

                .Owner = grdListe
                .HeaderText = "Kodu"
                .MappingName = "STOK KODU"
                ' The division yields a Double, and CType rounds it to the nearest Integer. A
                ' 401-pixel grid gives 140.35, so the column is 140 pixels wide.
                .Width = CType((grdListe.Width * 35 / 100), Integer)
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True

            End With

            grdTableStyle.GridColumnStyles.Add(clmKod)

            '-----------------------------------------------------------------------------------

            clmAd = New DataGridCustomTextBoxColumn

            With clmAd

                .Owner = grdListe
                .HeaderText = "Adı"
                .MappingName = "STOK ADI"
                .Width = 0
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True

            End With

            grdTableStyle.GridColumnStyles.Add(clmAd)

            '-----------------------------------------------------------------------------------

            clmBirim = New DataGridCustomTextBoxColumn

            With clmBirim

                .Owner = grdListe
                .HeaderText = "Br"
                .MappingName = "BIRIM"
                .Width = CType((grdListe.Width * 8 / 100), Integer)
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True

            End With

            grdTableStyle.GridColumnStyles.Add(clmBirim)

            '-----------------------------------------------------------------------------------

            clmMiktar = New DataGridCustomTextBoxColumn

            With clmMiktar

                .Owner = grdListe
                .HeaderText = "Miktar"
                .MappingName = "MIKTAR"
                ' The format always shows five decimals with group separators. For example, 1234.5
                ' is shown as 1,234.50000 under a culture that uses a comma for groups and a
                ' period for decimals.
                .Format = "#,##0.00000"
                .Width = CType((grdListe.Width * 30 / 100), Integer)
                .Alignment = HorizontalAlignment.Right
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True

            End With

            grdTableStyle.GridColumnStyles.Add(clmMiktar)

            '-----------------------------------------------------------------------------------

            clmDepo = New DataGridCustomTextBoxColumn

            With clmDepo

                .Owner = grdListe
                .HeaderText = "Depo"
                .MappingName = "DEPO"
                .Width = 0
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True

            End With

            grdTableStyle.GridColumnStyles.Add(clmDepo)

            '-----------------------------------------------------------------------------------

            clmParti = New DataGridCustomTextBoxColumn

            With clmParti

                .Owner = grdListe
                .HeaderText = "Parti"
                .MappingName = "PARTI KODU"
                .Width = CType((grdListe.Width * 25 / 100), Integer)
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True

            End With

            grdTableStyle.GridColumnStyles.Add(clmParti)

            '-----------------------------------------------------------------------------------

            clmLot = New DataGridCustomTextBoxColumn

            With clmLot

                .Owner = grdListe
                .HeaderText = "Lot"
                .MappingName = "LOT NO"
                .Width = CType((grdListe.Width * 15 / 100), Integer)
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True

            End With

            grdTableStyle.GridColumnStyles.Add(clmLot)

            '-----------------------------------------------------------------------------------

            grdTableStyle.MappingName = "STOKHAR"

        Catch ex As Exception

            ' On failure grdTableStyle may hold only the columns added before the error.
            MsgBox("Hata! Blok:GridKolonHazirla" + vbNewLine + "Mesaj:" + ex.Message, MsgBoxStyle.Critical, "HATA")

        End Try

    End Sub

#End Region

End Class
End Namespace
