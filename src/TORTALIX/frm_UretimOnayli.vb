' Collects a header item with its batch, quantity, dispatch depot and date on the first tab, and a
' list of consumed stock lines on the second tab, then sends both to a web service in one
' asynchronous call and reloads the stored record from the result. Load builds the grid style, the
' depot combos and the four DataSets, then clears the form; when pstrIsEmriKodu is already set,
' UrunGirisGetir reads the header and EvrakGetir reads the lines. A line is entered through
' BarkodOkundu, BarkoddanStokGetir, StokPartiGetir, Button_Ekle and ListeyeEkle, and BarkodTemizle
' resets the per-line fields after each step. Saving goes through KontrolEvrakAnaBaslik,
' IsEmriHazirlik and BeginOnayliUretim, and UretimCallback hands the result to IslemTamamlandi on
' the UI thread. The m-prefixed fields hold the line being entered, mblnDuzelt switches between
' adding and editing a row, and mblnKontrolEvrakAnaBaslik caches a passed header check until
' Temizle resets it.
Imports System.Data.SqlServerCe
Namespace TORTALIX
''' <summary>
''' A form whose state lives in the fields below; the p-prefixed public ones can be set by the
''' opener before Load, and a non-empty pstrIsEmriKodu makes Load fetch an existing record instead
''' of starting a blank one.
''' </summary>
Public Class frm_UretimOnayli

#Region "Globals"
    ''' <summary>
    ''' When this is non-empty at Load, UrunGirisGetir loads that record. IslemTamamlandi also sets
    ''' it to the code returned by a successful send, and Button_Yeni empties it.
    ''' </summary>
    Public pstrIsEmriKodu As String = ""
    Public pintEvrakNo As Integer
    Public pstrEvrakSeri As String = ""
    Public pstrUrunBarkod As String = ""
    Public pstrUrunParti As String = ""
    Public pintUrunLot As Integer = 0
    Public pstrUrunKodu As String = ""
    Public pstrUrunAdi As String = ""
    ''' <summary>
    ''' The p-fields from pdtTarih down hold the values as loaded. Button_Sakla sends them alongside
    ''' the values currently in the controls, so Button_Yeni resets them before a fresh entry.
    ''' </summary>
    Public pdtTarih As Date
    ''' <summary>
    ''' -1 stands for no dispatch depot chosen. EvrakGetir assigns it to cmbSevkDepo.SelectedValue.
    ''' </summary>
    Public pintSevkDepo As Integer = -1
    Public pdblUrunMiktar As Double = 0

    ''' <summary>
    ''' Filled from the MUHGRPKOD column by UrunGetir. An empty value makes UrunGetir reject the
    ''' item, and the value is copied into the ISEMRI row by IsEmriHazirlik.
    ''' </summary>
    Private mstrUrunMuhGrpKod As String = ""

    Private mintEvrakNo As Integer = 0
    ''' <summary>
    ''' The header item's code and name as last looked up by UrunGetir. Button_Sakla refreshes them
    ''' just before sending.
    ''' </summary>
    Private mstrUrunKodu As String = ""
    Private mstrUrunAdi As String = ""
    ''' <summary>
    ''' The fields from here to mstrBirim describe the stock line being entered on the second tab.
    ''' BarkoddanStokGetir fills them, and BarkodTemizle clears them after every add, edit, delete
    ''' or failure.
    ''' </summary>
    Private mstrStokKodu As String = ""
    Private mstrStokAdi As String = ""
    Private mstrBirim1 As String = ""
    Private mstrPartiKodu As String = ""
    ''' <summary>
    ''' The batch and lot of the grid row opened by Button_Duzelt. ListeyeEkle uses them as the
    ''' lookup key while editing, so the row is still found after the user changes the batch text.
    ''' </summary>
    Private mstrKayitliPartiKodu As String = ""
    Private mintLotNo As Integer = 0
    Private mintKayitliLotNo As Integer = 0
    ''' <summary>
    ''' mdblStokMiktar is the typed amount after MiktarHesapla2. mdblStokMiktar1 is that result
    ''' passed through MiktarHesapla, and it is the value written to MIKTAR.
    ''' </summary>
    Private mdblStokMiktar As Double = 0
    Private mdblStokMiktar1 As Double = 0
    Private mdblUrunMiktar As Double = 0
    ''' <summary>
    ''' Unit pointer from the stock record's BIRIM PNTR column, with 0 replaced by 1. It preselects
    ''' cmbBirim and feeds both quantity conversions in Button_Ekle.
    ''' </summary>
    Private mintBirimPntr As Integer = 0
    Private mintUrunBirimPntr As Integer = 0
    ''' <summary>
    ''' True when the scanned stock has DETAY TAKIP = 2. This enables the batch panel and makes
    ''' Button_Ekle demand a valid batch through StokPartiGetir.
    ''' </summary>
    Private mblnStokPartiLotTakip As Boolean = False
    ''' <summary>
    ''' Rows of the STOKHAR table, keyed by barcode, batch and lot. Bound to grdListe and sent as
    ''' the line data on save.
    ''' </summary>
    Private mdsListe As DataSet
    ''' <summary>
    ''' Cleared before each send and passed to the service. This form adds no rows to it, so only
    ''' its schema travels.
    ''' </summary>
    Private mdsPlanlama As DataSet
    ''' <summary>
    ''' Holds the single row built by IsEmriHazirlik for each send.
    ''' </summary>
    Private mdsIsEmri As DataSet

    ''' <summary>
    ''' Edit mode, set by Button_Duzelt and cleared by BarkodTemizle. In edit mode the entered
    ''' quantity replaces the row's quantity instead of adding to it.
    ''' </summary>
    Private mblnDuzelt As Boolean = False
    Private mblnKaydedildi As Boolean = False
    ''' <summary>
    ''' Once True, KontrolEvrakAnaBaslik returns True at once without re-running its checks. Only
    ''' Temizle sets it back to False.
    ''' </summary>
    Private mblnKontrolEvrakAnaBaslik As Boolean = False

    ''' <summary>
    ''' Unit choices for cmbBirim, rebuilt per scanned stock from its BIRIM1 to BIRIM4 columns.
    ''' </summary>
    Private mdsBirim As DataSet

    Private mstrBirim As String = ""
    ''' <summary>
    ''' mdblOncekiMiktar is the MIKTAR already listed under the same key. mdblKayitliMiktar is that
    ''' row's KAYITLIMIKTAR. Both go to the depot stock check in Button_Ekle.
    ''' </summary>
    Private mdblOncekiMiktar As Double = 0
    Private mdblKayitliMiktar As Double = 0

    Private mdblUretimeSevkToplam As Double = 0
#End Region

    ''' <summary>
    ''' F3 on the form goes through the same yes/no exit prompt as the exit button.
    ''' </summary>
    Private Sub frm_Uretim_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F3 Then
            Button_Cikis()
        End If
    End Sub

    ''' <summary>
    ''' The order is required. BarkodTemizle, reached through Temizle, calls mdsBirim.Clear and
    ''' reads mdsListe.Tables(0), so all DataSets must exist before Temizle runs.
    ''' </summary>
    Private Sub frm_Uretim_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Pins the total label to the top-right of the tab control, 5 pixels in. For example, with
        ' the tab control's right edge at 240 and a label width of 80, X comes out as 155.
        lblToplam.Location = New Point(TabControl1.Right - lblToplam.Width - 5, TabControl1.Top + 5)
        GridKolonHazirla()
        KullaniciParametreAl()
        ' Both depot combos are filled using parameter strings read after KullaniciParametreAl.
        ' Only a failure on the dispatch combo closes the form; the exit combo's result is
        ' ignored.
        If Not ComboDepoDoldur(cmbSevkDepo, pstrParamSevkDepo) Then
            Me.Close()
            Exit Sub
        End If

        ComboDepoDoldur(cmbCikisDepo, pstrParamCikisDepo)
        DatasetTabloHazirla()
        DatasetTabloHazirlaPlanlama()
        DatasetTabloHazirlaIsEmri()
        DatasetTabloHazirlaBirim()
        Call Temizle()
        txtUrunBarkod.Focus()
        ' A preset code loads the stored record; otherwise pdtTarih takes the date Temizle put
        ' into dtpTarih.
        If pstrIsEmriKodu <> "" Then
            UrunGirisGetir()
        Else
            pdtTarih = dtpTarih.Value
        End If
    End Sub
    ''' <summary>
    ''' Reads the header of the record named by pstrIsEmriKodu into the p-fields and then calls
    ''' EvrakGetir to show it. With no rows it falls back to Button_Yeni. A Nothing result leaves
    ''' the form untouched.
    ''' </summary>
    Private Sub UrunGirisGetir()
        Cursor.Current = Cursors.WaitCursor
        Dim mdsGetir As DataSet = Nothing

        Dim strSQLString As String = ""
        Dim paramValues(0) As Object

        strSQLString = "@ISEMRI"
        paramValues(0) = pstrIsEmriKodu
        mdsGetir = WebServisIslem(0, "sp_EB_UrunGirisSecOnayli", strSQLString, paramValues)

        If Not mdsGetir Is Nothing Then
            If mdsGetir.Tables(0).Rows.Count > 0 Then
                ' Only the first row is read. The CDate, CInt and CStr conversions throw on
                ' DBNull, so every one of these columns must be filled.
                With mdsGetir.Tables(0).Rows(0)
                    Me.pdtTarih = CDate(.Item("TARIH"))
                    Me.pintSevkDepo = CInt(.Item("SEVK DEPO"))
                    Me.pstrUrunBarkod = CStr(.Item("BARKOD"))
                    Me.pstrUrunParti = CStr(.Item("PARTI KODU"))
                    Me.pintUrunLot = CInt(.Item("LOT NO"))
                    Me.pdblUrunMiktar = CDbl(.Item("MIKTAR"))
                    Me.pintEvrakNo = CInt(.Item("EVRAK NO"))
                    Me.pstrEvrakSeri = CStr(.Item("EVRAK SERI"))
                    Me.pstrUrunKodu = CStr(.Item("STOK KODU"))
                    Me.pstrUrunAdi = CStr(.Item("STOK ADI"))
                End With
                EvrakGetir()
            Else
                Button_Yeni()
            End If
        End If

        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Reads the record's stock lines, pushes the p-field values into the controls and merges the
    ''' lines into mdsListe. A Nothing result resets the form through Button_Yeni.
    ''' </summary>
    Private Sub EvrakGetir()
        Cursor.Current = Cursors.WaitCursor
        Dim mdsGetir As DataSet = Nothing

        Dim strSQLString As String = ""
        Dim paramValues(0) As Object

        strSQLString = "@ISEMRI"
        paramValues(0) = pstrIsEmriKodu
        mdsGetir = WebServisIslem(0, "sp_EB_UretimeSevkSecOnayli", strSQLString, paramValues)
        If Not mdsGetir Is Nothing Then

            dtpTarih.Value = pdtTarih
            cmbSevkDepo.SelectedValue = pintSevkDepo
            Me.txtUrunBarkod.Text = Me.pstrUrunBarkod
            ' Looks up the header item again without moving focus. That refreshes mstrUrunKodu and
            ' mstrUrunMuhGrpKod, and a failed lookup clears the header text boxes.
            UrunGetir(False, (Me.txtUrunBarkod.Text).Trim)
            Me.txtUrunParti.Text = Me.pstrUrunParti
            ' The lot number travels in the Tag, while the Text shows only the batch code.
            Me.txtUrunParti.Tag = Me.pintUrunLot
            Me.txtUrunMiktar.Text = CStr(Me.pdblUrunMiktar)
            Me.lblTxtIsEmri.Text = Me.pstrIsEmriKodu
            Me.lblTxtEvrakNo.Text = CStr(Me.pintEvrakNo)
            Me.lblTxtEvrakSeri.Text = Me.pstrEvrakSeri
            Me.pnlEvrakNo.Visible = True
            btnSakla.Enabled = True
            btnYazdir.Enabled = True
            If mdsGetir.Tables(0).Rows.Count > 0 Then
                ' DataSet.Merge matches tables by name, so renaming the result table to STOKHAR
                ' makes the rows land in the grid's bound table rather than in a new table.
                mdsGetir.Tables(0).TableName = "STOKHAR"
                ' Mono's DataGrid takes the merged rows only once it has a window handle, which a grid on a
                ' tab not shown yet lacks; the handle is made here, before the merge.
                Dim hndListe As IntPtr = grdListe.Handle
                mdsListe.Merge(mdsGetir)
            End If
            ' The total is recomputed after the merge, so it shows 0 when no lines came back.
            lblToplam.Text = ToplamMiktar()
            If mdsGetir.Tables(0).Rows.Count > 0 Then
                ' Only DURUM of the first line sets the status text. Values other than 0, 1 or 2
                ' leave lblDurum as it was.
                Select Case mdsGetir.Tables(0).Rows(0).Item("DURUM")
                    Case 0
                        Me.lblDurum.Text = "Onay bekliyor."
                    Case 1
                        Me.lblDurum.Text = "Üretim onaylanmıştır."
                    Case 2
                        Me.lblDurum.Text = "Üretim reddedilmiştir."
                End Select
            End If

            ' Called with the loaded record's keys each time a record is shown. Button_Yazdir uses
            ' the same call with 6 after a successful print and 7 after a failed one.
            EvrakHareketleri(5, 2, Me.lblTxtIsEmri.Text, CInt(Me.lblTxtEvrakNo.Text), Me.lblTxtEvrakSeri.Text, "")

            ' Switching to the line tab fires TabControl1_SelectedIndexChanged, which runs the
            ' header check and enables the line entry panel.
            TabControl1.SelectedIndex = 1

        Else
            Button_Yeni()
        End If
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Binds the depots returned for strParam to cmb, showing DEPO ADI and using DEPO NO as the
    ''' value. It returns False and unbinds when the service gives Nothing.
    ''' </summary>
    Private Function ComboDepoDoldur(ByVal cmb As ComboBox, ByVal strParam As String) As Boolean
        Dim dsTemp As DataSet = Nothing

        Dim strSQLString As String = "@DEPOLAR"
        Dim paramValues(0) As Object
        paramValues(0) = strParam
        dsTemp = WebServisIslem(0, "sp_EB_DepoSecNodan", strSQLString, paramValues)

        If Not dsTemp Is Nothing Then
            cmb.DataSource = dsTemp.Tables(0)
            cmb.DisplayMember = "DEPO ADI"
            cmb.ValueMember = "DEPO NO"
            ' Leaves no depot chosen. This also fires SelectedValueChanged, and UrunKontrol passes
            ' while the index is -1.
            cmb.SelectedIndex = -1
            Return True
        Else
            cmb.DataSource = Nothing
            Return False
        End If
    End Function
    ''' <summary>
    ''' cmbBirim stays bound to this table for the form's life, so rows added or cleared in
    ''' BarkoddanStokGetir and BarkodTemizle change the combo's choices directly.
    ''' </summary>
    Private Sub DatasetTabloHazirlaBirim()
        mdsBirim = New DataSet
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
    ''' Column names keep their leading @ exactly as the service receives them in mdsPlanlama.
    ''' Defaults apply only to rows created with NewRow.
    ''' </summary>
    Private Sub DatasetTabloHazirlaPlanlama()
        Try
            mdsPlanlama = New DataSet
            mdsPlanlama.Tables.Add("PLANLAMA")
            With mdsPlanlama.Tables("PLANLAMA")
                .Columns.Add("@ID", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@ISEMRIKOD", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@TARIH", Type.GetType("System.DateTime"))
                .Columns.Add("@SATIRNO", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@URETIMTUKETIM", Type.GetType("System.Byte")).DefaultValue = 1
                .Columns.Add("@STOKKODU", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@PARTI", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@LOT", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@MIKTAR", Type.GetType("System.Double")).DefaultValue = 0.0#
                .Columns.Add("@DEPO", Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@URUNKODU", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@URUNMIKTAR", Type.GetType("System.Double")).DefaultValue = 0.0#
                .Columns.Add("@URUNADI", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@BIRIMPNTR", Type.GetType("System.Byte")).DefaultValue = 1
                .Columns.Add("@KATSAYI", Type.GetType("System.String")).DefaultValue = "0"
                .Columns.Add("@RECETEDENMI", Type.GetType("System.Boolean")).DefaultValue = True
                .Columns.Add("@BAGLISTOK", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@SABITMI", Type.GetType("System.Boolean")).DefaultValue = False
                .Columns.Add("@URETIMTIPI", Type.GetType("System.Byte")).DefaultValue = 2
                .Columns.Add("@USERNO", Type.GetType("System.Int32")).DefaultValue = 0
            End With
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlamdsPlanlama" & ControlChars.NewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub
    ''' <summary>
    ''' Builds the STOKHAR table behind grdListe. Its name must match grdTableStyle.MappingName and
    ''' the table name EvrakGetir merges into.
    ''' </summary>
    Private Sub DatasetTabloHazirla()
        Try
            mdsListe = New DataSet
            mdsListe.Tables.Add("STOKHAR")
            With mdsListe.Tables("STOKHAR")
                .Columns.Add("SATIR NO", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("BARKOD", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("STOK KODU", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("STOK ADI", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("PARTI KODU", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("LOT NO", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("BIRIM", Type.GetType("System.String")).DefaultValue = ""
                ' KAYITLIMIKTAR is filled only by rows merged in EvrakGetir; rows added in
                ' ListeyeEkle keep the default 0.
                .Columns.Add("KAYITLIMIKTAR", Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("MIKTAR", Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("CIKIS DEPO", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("CIKIS DEPO ADI", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("KAYITLI CIKIS DEPO", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("MUHHESAP", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("ARTIKEL", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("RECETELI", Type.GetType("System.Byte")).DefaultValue = 0
                ' The composite key makes repeat scans of the same barcode, batch and lot add to
                ' one row. For example, two scans of 2 and 3 of an item without batch give one row
                ' with MIKTAR 5.
                .PrimaryKey = New DataColumn() {.Columns("BARKOD"), .Columns("PARTI KODU"), .Columns("LOT NO")}
            End With
            With mdsListe.Tables(0).DefaultView
                ' Blocks deleting through the bound view, so rows are removed only by
                ' Button_SatirSil working on the table.
                .AllowDelete = False
            End With
            grdListe.DataSource = mdsListe.Tables(0).DefaultView
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirla" & ControlChars.NewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub
    ''' <summary>
    ''' Builds the column styles in a fixed order. Grid column indices are read back elsewhere: 0
    ''' depot, 1 barcode, 2 code, 3 name, 4 unit, 5 quantity, 6 batch, 7 lot. Button_Duzelt and
    ''' Button_SatirSil depend on this order.
    ''' </summary>
    Private Sub GridKolonHazirla()
        Dim clrAlternate As Color
        Dim csTextKodu As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Dim csTextDepoNo As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Dim csTextDepoAdi As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Dim csTextKayitliMiktar As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Dim csTextMiktar As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Dim csTextBirim As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Dim csTextBarkod As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Dim csTextAdi As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Dim csTextParti As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Dim csTextLot As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Try
            clrAlternate = pclrAlternate

            grdTableStyle.GridColumnStyles.Clear()

            csTextDepoNo = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With csTextDepoNo
                .Owner = grdListe
                .HeaderText = "Depo"
                .MappingName = "CIKIS DEPO"
                ' A width of 0 hides the depot and barcode columns while their values stay
                ' readable through grdListe.Item.
                .Width = 0
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(csTextDepoNo)

            csTextBarkod = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With csTextBarkod
                .Owner = grdListe
                .HeaderText = "Barkod"
                .MappingName = "BARKOD"
                .Width = 0
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(csTextBarkod)

            csTextKodu = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With csTextKodu
                .Owner = grdListe
                .HeaderText = "Kodu"
                .MappingName = "STOK KODU"
                ' Widths are percentages of the grid width and add up to 128 percent. For example,
                ' a grid 240 wide gives 84, 48, 19, 72, 48 and 36.
                .Width = CInt(grdListe.Width * 35 / 100)
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(csTextKodu)

            csTextAdi = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With csTextAdi
                .Owner = grdListe
                .HeaderText = "Adı"
                .MappingName = "STOK ADI"
                .Width = CInt(grdListe.Width * 20 / 100)
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(csTextAdi)

            csTextBirim = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With csTextBirim
                .Owner = grdListe
                .HeaderText = "Br."
                .MappingName = "BIRIM"
                .Width = CInt(grdListe.Width * 8 / 100)
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(csTextBirim)

            csTextMiktar = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With csTextMiktar
                .Owner = grdListe
                .HeaderText = "Miktar"
                .MappingName = "MIKTAR"
                ' Shows five decimals with thousands grouping, matching the five decimals
                ' ToplamMiktar returns.
                .Format = "#,##0.00000"
                .Width = CInt(grdListe.Width * 30 / 100)
                .Alignment = HorizontalAlignment.Right
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(csTextMiktar)

            csTextParti = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With csTextParti
                .Owner = grdListe
                .HeaderText = "Parti"
                .MappingName = "PARTI KODU"
                .Width = CInt(grdListe.Width * 20 / 100)
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(csTextParti)

            csTextLot = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With csTextLot
                .Owner = grdListe
                .HeaderText = "Lot"
                .MappingName = "LOT NO"
                .Width = CInt(grdListe.Width * 15 / 100)
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With

            grdTableStyle.GridColumnStyles.Add(csTextLot)


            ' Ties this style to the table named STOKHAR in mdsListe.
            grdTableStyle.MappingName = "STOKHAR"

        Catch ex As Exception
            MsgBox("Hata! Blok:GridKolonHazirla" & ControlChars.NewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub
    ''' <summary>
    ''' Looks up the header item by barcode and accepts it only if the fields load, UrunKontrol
    ''' passes for the chosen dispatch depot and the group code is non-empty. Every failure clears
    ''' the header fields through UrunBulundu and returns False. blnFocus decides whether focus
    ''' moves.
    ''' </summary>
    Private Function UrunGetir(ByVal blnFocus As Boolean, ByVal strUrunBarkod As String) As Boolean
        Dim mdsGetir As DataSet = Nothing

        Dim strSQLString As String = "@BARKOD"
        Dim paramValues(0) As Object
        paramValues(0) = strUrunBarkod
        mdsGetir = WebServisIslem(0, "sp_EB_BarkoddanStokSec", strSQLString, paramValues)

        If Not mdsGetir Is Nothing Then
            If mdsGetir.Tables(0).Rows.Count > 0 Then
                With mdsGetir.Tables(0).Rows(0)
                    Try
                        mstrUrunKodu = CStr(.Item("STOK KODU"))
                        ' txtUrunKodu must be filled before UrunKontrol runs, because that check
                        ' reads the text box and not mstrUrunKodu.
                        txtUrunKodu.Text = mstrUrunKodu

                        mstrUrunAdi = CStr(.Item("STOK ADI"))
                        txtUrunAdi.Text = mstrUrunAdi

                        lblUrunBirim.Text = CStr(.Item("BIRIMILK"))
                        ' The header item's unit pointer is always 1, and KontrolEvrakAnaBaslik
                        ' passes it to MiktarHesapla.
                        mintUrunBirimPntr = 1
                        mstrUrunMuhGrpKod = CStr(DegerGetir(.Item("MUHGRPKOD")))
                    Catch ex As Exception
                        frmStatusMessage.Hide()
                        Cursor.Current = Cursors.Default
                        MsgBox("Hata : UrunGetirAtama!" & ControlChars.NewLine & "Mesaj : " & ex.Message, MsgBoxStyle.Exclamation, "UYARI")
                        UrunBulundu(blnFocus, False)
                        Return False
                    End Try
                    If Not UrunKontrol() Then
                        frmStatusMessage.Hide()
                        MsgBox("Lütfen ürünü kontrol ediniz!", MsgBoxStyle.Exclamation, "UYARI")
                        UrunBulundu(blnFocus, False)
                        Return False
                    End If
                    If mstrUrunMuhGrpKod = "" Then
                        frmStatusMessage.Hide()
                        MsgBox("Ürünün iş emri muhasebe grup kodu boş olamaz!", MsgBoxStyle.Exclamation, "UYARI")
                        UrunBulundu(blnFocus, False)
                        Return False
                    End If
                    UrunBulundu(blnFocus, True)
                    Return True
                End With
            Else
                frmStatusMessage.Hide()
                MsgBox("Stok bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
                UrunBulundu(blnFocus, False)
                Return False
            End If
        Else
            UrunBulundu(blnFocus, False)
            Return False
        End If
    End Function

    ''' <summary>
    ''' Resets the whole form for a new entry. It does nothing when VersiyonKontrol fails or
    ''' pblnGuncelle is set, and it closes the form when no server date can be read.
    ''' </summary>
    Private Sub Temizle()

        If Not VersiyonKontrol() Then Exit Sub
        If pblnGuncelle Then Exit Sub

        dtpTarih.Enabled = pblnParamUrtTarihEnabled

        lblDurum.Text = ""
        Dim dMerkezTarihi As Date = ServerTarihi()
        ' A Date compared with Nothing is compared with its default value, so only the default
        ' date counts as a failed read. Otherwise the time part is dropped.
        If dMerkezTarihi = Nothing Then
            Me.Close()
            Exit Sub
        Else
            dMerkezTarihi = dMerkezTarihi.Date
        End If
        dtpTarih.Value = dMerkezTarihi
        lblToplam.Text = "0,00000"
        ' Clearing the cached flag makes the next header check run in full.
        mblnKontrolEvrakAnaBaslik = False
        TabControl1.SelectedIndex = 0
        mblnKaydedildi = False
        pnlListeyeEkle.Enabled = False
        pnlEvrak.Enabled = True
        pnlEvrakNo.Visible = False
        lblTxtEvrakNo.Text = ""
        ' The series label is the day and month, each padded to two digits. For example, day 5 and
        ' month 3 give 0503.
        lblTxtEvrakSeri.Text = Format(dtpTarih.Value.Day, "0#") & Format(dtpTarih.Value.Month, "0#")
        Try
            ' Preselects depot 6 when the bound list has that value. If the assignment throws, the
            ' combo is left with nothing chosen.
            cmbSevkDepo.SelectedValue = 6
        Catch ex As Exception
            cmbSevkDepo.SelectedIndex = -1
            cmbSevkDepo.SelectedIndex = -1
        End Try

        mdblKayitliMiktar = 0
        mdblOncekiMiktar = 0
        mintUrunBirimPntr = 0
        lblUrunBirim.Text = ""
        mdblUrunMiktar = 0
        txtUrunBarkod.Text = ""
        txtUrunParti.Text = ""
        txtUrunParti.Tag = 0
        mstrUrunKodu = ""
        txtUrunKodu.Text = ""
        txtUrunAdi.Text = ""
        lblTxtIsEmri.Text = ""
        txtUrunMiktar.Text = "1"
        txtUrunBarkod.Visible = True
        btnSakla.Enabled = True
        btnYazdir.Enabled = False
        mintEvrakNo = 0
        mdblUretimeSevkToplam = 0

        ' Guarded because Temizle can be reached before mdsListe exists; BarkodTemizle below reads
        ' mdsListe without such a guard.
        If Not mdsListe Is Nothing Then mdsListe.Tables(0).Rows.Clear()

        BarkodTemizle()
    End Sub
    ''' <summary>
    ''' Resets only the line-entry state: edit mode, batch tracking, quantities, unit choices, batch
    ''' text and the exit depot. The save button is enabled only when the list already holds rows.
    ''' </summary>
    Private Sub BarkodTemizle()
        mblnDuzelt = False
        mblnStokPartiLotTakip = False
        pnlBarkod.Visible = True
        pnlMiktar.Visible = True
        pnlPartiLot.Visible = True
        pnlPartiLot.Enabled = False
        txtBarkod.Enabled = True
        mintBirimPntr = 0
        mdblStokMiktar1 = 0
        mdblStokMiktar = 0
        mstrStokKodu = ""
        mstrStokAdi = ""
        mstrBirim1 = ""
        mstrPartiKodu = ""
        mintLotNo = 0
        mstrKayitliPartiKodu = ""
        mintKayitliLotNo = 0
        mstrBirim = ""

        mdsBirim.Clear()

        txtMiktar.Text = CStr(1)
        txtBarkod.Text = ""
        txtParti.Text = ""
        txtParti.Tag = 0
        cmbCikisDepo.SelectedIndex = -1
        cmbCikisDepo.SelectedIndex = -1
        pnlMiktar.Enabled = False
        btnDuzelt.Enabled = False
        btnSatirSil.Enabled = False
        ' Undoes the caption Button_Duzelt sets for edit mode.
        If btnEkle.Text = "Gncll" Then btnEkle.Text = "Ekle"

        ' Drops the highlight left by grdListe_CurrentCellChanged or IslemTamamlandi.
        If grdListe.CurrentRowIndex >= 0 Then grdListe.UnSelect(grdListe.CurrentRowIndex)

        If mdsListe.Tables(0).Rows.Count = 0 Then
            btnSakla.Enabled = False
        Else
            btnSakla.Enabled = True
        End If

        txtBarkod.Focus()
    End Sub
    ''' <summary>
    ''' On success it enables the clear button and, if asked, moves focus to the quantity. On
    ''' failure it empties every header item field, so later checks on txtUrunKodu see no item.
    ''' </summary>
    Private Sub UrunBulundu(ByVal blnFocus As Boolean, ByVal blnBulundu As Boolean)
        If blnBulundu Then
            If blnFocus Then txtUrunMiktar.Focus()
            btnUrunBarSil.Enabled = True
        Else
            txtUrunBarkod.Text = ""
            txtUrunParti.Text = ""
            txtUrunParti.Tag = 0
            txtUrunKodu.Text = ""
            txtUrunAdi.Text = ""
            lblUrunBirim.Text = ""
            If blnFocus Then txtUrunBarkod.Focus()
            btnUrunBarSil.Enabled = False
        End If
        Cursor.Current = Cursors.Default
        Exit Sub
    End Sub
    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Button_Cikis()
    End Sub
    Private Sub Button_Cikis()
        If MsgBox("Çıkmak istediğinize emin misiniz?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Çıkış") = MsgBoxResult.Yes Then
            Me.Close()
        End If
    End Sub
    Private Sub btnYeni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYeni.Click
        Button_Yeni()
    End Sub
    ''' <summary>
    ''' Temizle clears the controls; the p-fields are also reset so the next send carries no values
    ''' from a previously loaded record.
    ''' </summary>
    Private Sub Button_Yeni()
        Temizle()
        pstrIsEmriKodu = ""
        pstrUrunParti = ""
        pintUrunLot = 0
        pdtTarih = dtpTarih.Value
        pdblUrunMiktar = 0
        pstrUrunKodu = ""
        pstrUrunAdi = ""
        pintSevkDepo = -1
    End Sub
    Private Sub txtBarkod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBarkod.KeyDown
        If e.KeyCode = Keys.Enter Then BarkodOkundu()
    End Sub
    ''' <summary>
    ''' Splits the scan so the first 13 characters are the barcode and the rest is the batch. For
    ''' example, a 13-digit code followed by ABC12 gives batch ABC12. Shorter input clears the line.
    ''' </summary>
    Private Sub BarkodOkundu()
        Dim strBarkod As String = ""
        Dim strParti As String = ""
        If txtBarkod.TextLength >= 13 Then
            strBarkod = txtBarkod.Text.Substring(0, 13)
        Else
            BarkodTemizle()
            Exit Sub
        End If
        If txtBarkod.TextLength > 13 Then strParti = txtBarkod.Text.Substring(13)
        txtBarkod.Text = strBarkod
        BarkoddanStokGetir()
        ' The batch part is applied only to items with batch tracking, and it is checked through
        ' StokPartiGetir only when non-empty.
        If mblnStokPartiLotTakip Then
            txtParti.Text = strParti
            If strParti <> "" Then
                StokPartiGetir()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Resolves the batch text for the current stock into mstrPartiKodu and mintLotNo, taking the
    ''' lot from the first returned row's LOT. Both are cleared first, so every failure leaves them
    ''' empty and 0.
    ''' </summary>
    Private Function StokPartiGetir() As Boolean
        mstrPartiKodu = ""
        mintLotNo = 0
        If txtParti.Text.Trim = "" Then
            txtParti.Tag = 0
            Cursor.Current = Cursors.Default
            MsgBox("Lütfen parti giriniz!", MsgBoxStyle.Exclamation, "UYARI")
            txtParti.Focus()
            Return False
        End If

        Dim mdsGetir As DataSet = Nothing

        Dim strSQLString As String = ""
        Dim paramValues(1) As Object

        strSQLString = "@STOKKODU|@PARTIKODU"
        paramValues(0) = mstrStokKodu
        paramValues(1) = txtParti.Text
        mdsGetir = WebServisIslem(0, "sp_EB_StokPartiLotGetir", strSQLString, paramValues)
        If Not mdsGetir Is Nothing Then
            If mdsGetir.Tables(0).Rows.Count > 0 Then
                mstrPartiKodu = txtParti.Text
                txtParti.Tag = mdsGetir.Tables(0).Rows(0).Item("LOT")
                mintLotNo = CInt(mdsGetir.Tables(0).Rows(0).Item("LOT"))
                txtMiktar.Focus()
                Return True
            Else
                MsgBox(String.Format("{0} {1} kodlu stoğa ait bir parti kodu değil. Kontrol ediniz!", txtParti.Text, mstrStokKodu), MsgBoxStyle.Exclamation, "UYARI")
                mstrPartiKodu = ""
                mintLotNo = 0
                txtParti.Text = ""
                txtParti.Tag = 0
                txtParti.Focus()
                Return False
            End If
        Else
            ' When the service returns Nothing, the typed batch text stays while the resolved
            ' batch and lot remain cleared.
            Return False
        End If
    End Function

    Private Sub txtUrunBarkod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUrunBarkod.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Only exactly 13 characters start the lookup; other lengths are ignored on Enter.
            If txtUrunBarkod.TextLength = 13 Then UrunGetir(True, (txtUrunBarkod.Text).Trim)
        End If

    End Sub
    ''' <summary>
    ''' Loads the scanned stock into the line fields, rebuilds the unit choices, finds any listed
    ''' row under the current batch and lot, and sets focus by batch tracking. Every failure ends in
    ''' BarkodTemizle. Success leaves through the Exit Sub after the With block, so that reset is
    ''' skipped.
    ''' </summary>
    Private Sub BarkoddanStokGetir()
        mstrStokKodu = ""
        Dim mdsGetir As DataSet = Nothing

        Dim strSQLString As String = "@BARKOD"
        Dim paramValues(0) As Object
        paramValues(0) = txtBarkod.Text
        mdsGetir = WebServisIslem(0, "sp_EB_BarkoddanStokSec", strSQLString, paramValues)
        If Not mdsGetir Is Nothing Then
            If mdsGetir.Tables(0).Rows.Count > 0 Then
                Dim drTemp As DataRow
                With mdsGetir.Tables(0).Rows(0)
                    Try
                        mstrStokKodu = CStr(.Item("STOK KODU"))
                        mstrStokAdi = CStr(.Item("STOK ADI"))
                        mdsBirim.Clear()
                        ' One unit row per non-blank BIRIM1 to BIRIM4 column, with the column's
                        ' number as its pointer. For example, AD, blank, KG, blank gives rows (1,
                        ' AD) and (3, KG).
                        For intSayac As Integer = 1 To 4
                            If .Item("BIRIM" & intSayac.ToString).ToString.Trim <> "" Then
                                Dim dNewRow As DataRow = mdsBirim.Tables(0).NewRow
                                dNewRow("BIRIMPNTR") = intSayac
                                dNewRow("BIRIM") = .Item("BIRIM" & intSayac.ToString)
                                mdsBirim.Tables(0).Rows.Add(dNewRow)
                            End If
                        Next
                        mstrBirim1 = CStr(.Item("BIRIM1"))
                        mstrBirim = CStr(.Item("BIRIM"))
                        mintBirimPntr = CInt(.Item("BIRIM PNTR"))
                        If mintBirimPntr = 0 Then mintBirimPntr = 1
                        cmbBirim.SelectedValue = mintBirimPntr
                        pnlMiktar.Enabled = True
                        ' The key uses whatever batch and lot are set at this moment.
                        ' Button_Duzelt sets them from the row being edited, and after a plain
                        ' scan they are empty and 0. For batch items, Button_Ekle repeats the
                        ' lookup once the batch is resolved.
                        Dim varKey(2) As Object
                        varKey(0) = txtBarkod.Text
                        varKey(1) = mstrPartiKodu
                        varKey(2) = mintLotNo

                        If mdsListe.Tables(0).Rows.Contains(varKey) Then
                            drTemp = mdsListe.Tables(0).Rows.Find(varKey)
                            mdblOncekiMiktar = CDbl(drTemp("MIKTAR"))
                            mdblKayitliMiktar = CDbl(drTemp("KAYITLIMIKTAR"))
                            btnDuzelt.Enabled = True
                            btnSatirSil.Enabled = True
                        Else
                            mdblOncekiMiktar = 0
                            mdblKayitliMiktar = 0
                        End If
                        Try
                            ' Picks the first exit depot only for new lines, because Button_Duzelt
                            ' sets the row's own depot after this call. The empty Catch covers a
                            ' combo with no rows.
                            If Not mblnDuzelt Then cmbCikisDepo.SelectedIndex = 0
                        Catch ex As Exception

                        End Try
                        ' This focus is replaced at once below: batch items go to the batch box,
                        ' others to the exit depot.
                        txtMiktar.Focus()
                        mblnStokPartiLotTakip = (.Item("DETAY TAKIP") = 2)
                        If mblnStokPartiLotTakip Then
                            pnlPartiLot.Enabled = True
                            txtParti.Focus()
                        Else
                            pnlPartiLot.Enabled = False
                            cmbCikisDepo.Focus()
                        End If
                        txtBarkod.Enabled = False
                    Catch ex As Exception
                        MsgBox("Hata! Blok:BarkoddanStokGetir" & ControlChars.NewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
                        ' BarkodTemizle also clears mblnDuzelt, and Button_Duzelt checks that flag
                        ' after calling here to tell that loading failed.
                        BarkodTemizle()
                        Exit Sub
                    End Try
                End With
                Exit Sub
            Else
                MsgBox("Stok bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            End If
        End If
        BarkodTemizle()
    End Sub
    Private Sub btnSakla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSakla.Click
        Button_Sakla()
    End Sub
    ''' <summary>
    ''' Checks the date limit, the header, the confirmation prompt and a non-empty list, then
    ''' refreshes the header item, builds the ISEMRI row and starts the asynchronous send. The
    ''' outcome arrives in UretimCallback, not here.
    ''' </summary>
    Private Sub Button_Sakla()
        ' Called before the date is compared with pdGnParTarihLimit.
        GenelParametreler()

        If dtpTarih.Value.Date < pdGnParTarihLimit Then
            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", MsgBoxStyle.Exclamation, "UYARI")
            Exit Sub
        End If

        mblnKontrolEvrakAnaBaslik = KontrolEvrakAnaBaslik()
        If Not mblnKontrolEvrakAnaBaslik Then Exit Sub
        If mdsListe Is Nothing Then Exit Sub

        If MsgBox("Üretim onaya gönderilsin mi?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "ÜRETİM") = MsgBoxResult.Yes Then

            frmStatusMessage.Show("Üretim işlemleri yapılıyor.Lütfen bekleyiniz...")

            mdsPlanlama.Clear()

            ' Cleared so IsEmriHazirlik adds the only row of this send.
            mdsIsEmri.Clear()

            If mdsListe.Tables(0).Rows.Count = 0 Then
                frmStatusMessage.Hide()
                Exit Sub
            End If

            Cursor.Current = Cursors.WaitCursor

            ' Looks up the header barcode again so the item fields and group code sent match the
            ' current text, and stops the save if the item no longer passes.
            If Not UrunGetir(False, txtUrunBarkod.Text) Then Exit Sub

            If Not IsEmriHazirlik() Then Exit Sub

            Dim myCallback As New AsyncCallback(AddressOf UretimCallback)
            ' The service proxy itself is passed as the async state, so UretimCallback can end the
            ' call on the same object. Current control values and the p-fields loaded earlier are
            ' sent side by side.
            Dim myRes As IAsyncResult = FenbedorWebService.BeginOnayliUretim(mdsListe, mdsPlanlama, mdsIsEmri, pintFirmaNo, pstrYil, pintUserNo, pstrIsEmriKodu, CStr(Me.txtUrunBarkod.Text), Me.mstrUrunKodu, Me.mstrUrunAdi, Me.txtUrunParti.Text.Trim, CDbl(Me.txtUrunMiktar.Text.Trim), CInt(cmbSevkDepo.SelectedValue), dtpTarih.Value.Date, Me.pstrUrunKodu, Me.pstrUrunAdi, Me.pdblUrunMiktar, Me.pintSevkDepo, Me.pdtTarih, myCallback, FenbedorWebService)

            Cursor.Current = Cursors.WaitCursor

        End If
    End Sub
    ''' <summary>
    ''' This runs on a worker thread when the asynchronous call ends. strSonuc starts as "*", so a
    ''' failed EndOnayliUretim is handled as an error further on, with its message after the "*".
    ''' Controls may only be touched on the UI thread, which is why IslemTamamlandi is reached
    ''' through Invoke.
    ''' </summary>
    Private Sub UretimCallback(ByVal ar As IAsyncResult)
        Dim strSonuc As String = "*"
        Dim wsTemp As New EWS.Service
        Try
            wsTemp = CType(ar.AsyncState, EWS.Service)

            Try
                strSonuc = wsTemp.EndOnayliUretim(ar)
            Catch ex As Exception
                strSonuc = "*" & ex.Message
            End Try
        Catch ex As System.Net.WebException
            frmStatusMessage.Hide()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "UYARI")
        End Try

        If Me.InvokeRequired Then
            Dim myDelegate As New MyDelegate(AddressOf IslemTamamlandi)
            Me.Invoke(myDelegate, New Object() {CStr(strSonuc)})
        Else
            IslemTamamlandi(strSonuc)
        End If

    End Sub
    ''' <summary>
    ''' Runs on the UI thread with the service's reply. Text not starting with * is the record code:
    ''' it is stored, and UrunGirisGetir reloads the record from the server, which fills the
    ''' document number and the lines.
    ''' </summary>
    Private Sub IslemTamamlandi(ByVal strSonuc As String)
        If Not strSonuc.StartsWith("*") Then

            mblnKaydedildi = True

            Dim strEvrakSeri As String = Format(dtpTarih.Value.Day, "0#") & Format(dtpTarih.Value.Month, "0#")
            Me.lblTxtEvrakSeri.Text = strEvrakSeri
            Me.lblTxtIsEmri.Text = strSonuc
            pstrIsEmriKodu = Me.lblTxtIsEmri.Text
            TabControl1.SelectedIndex = 0
            btnDuzelt.Enabled = False
            btnSatirSil.Enabled = False
            pnlPartiLot.Visible = False
            btnYazdir.Enabled = True
            pnlEvrakNo.Visible = True
            Cursor.Current = Cursors.Default
            MsgBox("Üretim onaya gönderildi!", MsgBoxStyle.Information, "BİLGİ")
            Me.lblDurum.Text = "Üretim onaya gönderildi."
            UrunGirisGetir()
            frmStatusMessage.Hide()
        Else
            frmStatusMessage.Hide()
            Cursor.Current = Cursors.Default
            ' An error with a bar is split into a message and a grid row index. For example,
            ' *msg|3 shows *msg and selects row 3. The asterisk stays in the message text.
            If strSonuc.IndexOf("|") > -1 Then
                MsgBox(strSonuc.Split("|"c).GetValue(0), MsgBoxStyle.Exclamation, "UYARI")
                Dim intIndex As Integer = CInt(strSonuc.Split("|"c).GetValue(1))
                If grdListe.CurrentRowIndex > -1 Then grdListe.UnSelect(grdListe.CurrentRowIndex)
                grdListe.Select(intIndex)
                grdListe.CurrentRowIndex = intIndex
            Else
                MsgBox(strSonuc, MsgBoxStyle.Exclamation, "UYARI")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes the current line into mdsListe. In edit mode it finds the row by the saved batch and
    ''' lot and overwrites quantity, depot, batch and lot, even when they are key columns. Otherwise
    ''' an existing key gets the quantity added and a new key gets a new row.
    ''' </summary>
    Private Sub ListeyeEkle()
        Try
            If mstrStokKodu = "" Then Exit Sub
            Dim drTemp As DataRow

            Dim varKey(2) As Object
            varKey(0) = txtBarkod.Text
            If mblnDuzelt Then
                varKey(1) = mstrKayitliPartiKodu
                varKey(2) = mintKayitliLotNo
            Else
                varKey(1) = mstrPartiKodu
                varKey(2) = mintLotNo
            End If

            If mdsListe.Tables(0).Rows.Contains(varKey) Then
                drTemp = mdsListe.Tables(0).Rows.Find(varKey)
                If mblnDuzelt Then
                    drTemp("MIKTAR") = mdblStokMiktar1
                    drTemp("CIKIS DEPO") = cmbCikisDepo.SelectedValue
                    drTemp("PARTI KODU") = txtParti.Text
                    drTemp("LOT NO") = CInt(txtParti.Tag)
                Else
                    ' Adding to a listed line accumulates. For example, a row holding 4 becomes 6
                    ' when 2 more are added; in edit mode the same input would set it to 2.
                    drTemp("MIKTAR") += CDbl(mdblStokMiktar1)
                End If
            Else
                drTemp = mdsListe.Tables(0).NewRow
                With drTemp
                    .Item("BARKOD") = txtBarkod.Text
                    .Item("STOK KODU") = mstrStokKodu
                    .Item("STOK ADI") = mstrStokAdi
                    .Item("PARTI KODU") = mstrPartiKodu
                    .Item("LOT NO") = mintLotNo
                    .Item("BIRIM") = mstrBirim1
                    .Item("MIKTAR") = CDbl(mdblStokMiktar1)
                    .Item("CIKIS DEPO") = cmbCikisDepo.SelectedValue
                End With
                mdsListe.Tables(0).Rows.Add(drTemp)
            End If
            ' Committing right away keeps every row Unchanged, so the table holds only current
            ' values when it is sent.
            mdsListe.AcceptChanges()
            lblToplam.Text = ToplamMiktar()
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:ListeyeEkle" & ControlChars.NewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
        ' Runs even after an error, so the line-entry area is always reset.
        BarkodTemizle()
    End Sub
    ''' <summary>
    ''' Sums MIKTAR over all rows and formats it with five decimals through FormatNumber, which
    ''' follows the current culture. For example, 2 and 3.5 give 5,50000 under a comma-decimal
    ''' culture. Any exception returns 0,000.
    ''' </summary>
    Private Function ToplamMiktar() As String
        Dim dblToplam As Double = 0
        Try
            For intSayac As Integer = 0 To mdsListe.Tables(0).Rows.Count - 1
                dblToplam += (mdsListe.Tables(0).Rows(intSayac).Item("MIKTAR"))
            Next
            Return FormatNumber(dblToplam, 5)
        Catch ex As Exception
            Return "0,000"
        End Try
    End Function
    ''' <summary>
    ''' Checks the header in order: year not before CInt(pstrYil), dispatch depot chosen, item
    ''' present, quantity filled, numeric and non-zero after MiktarHesapla, and a batch for codes
    ''' not starting with 3. A passed check is cached in mblnKontrolEvrakAnaBaslik.
    ''' </summary>
    Private Function KontrolEvrakAnaBaslik() As Boolean
        If mblnKontrolEvrakAnaBaslik Then Return True
        Cursor.Current = Cursors.WaitCursor
        If dtpTarih.Value.Year < CInt(pstrYil) Then
            Cursor.Current = Cursors.Default
            MsgBox("Geçmiş yıla veri girilemez.", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 0
            dtpTarih.Focus()
            Return False
        End If
        If cmbSevkDepo.SelectedIndex = -1 Then
            Cursor.Current = Cursors.Default
            MsgBox("Depo seçiniz.", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 0
            cmbSevkDepo.Focus()
            ' Exit Function returns the default False, the same as an explicit Return False.
            Exit Function
        End If
        If txtUrunKodu.Text = "" Then
            Cursor.Current = Cursors.Default
            MsgBox("Ürün giriniz.", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 0
            UrunBulundu(True, False)
            Exit Function
        End If
        If txtUrunMiktar.Text = "" Then
            Cursor.Current = Cursors.Default
            MsgBox("Ürün miktarını giriniz.", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 0
            txtUrunMiktar.Focus() : Exit Function
        Else
            Try
                ' The converted header quantity is used in this form only for the zero test;
                ' Button_Sakla sends the raw text converted with CDbl.
                mdblUrunMiktar = Convert.ToDouble(txtUrunMiktar.Text)
                mdblUrunMiktar = MiktarHesapla(mstrUrunKodu, mintUrunBirimPntr, mdblUrunMiktar)
                If mdblUrunMiktar = 0 Then
                    Cursor.Current = Cursors.Default
                    MsgBox("Ürün miktarı sıfır olamaz.", MsgBoxStyle.Exclamation, "UYARI")
                    TabControl1.SelectedIndex = 0
                    txtUrunMiktar.Focus() : Exit Function
                End If
            Catch ex As Exception
                Cursor.Current = Cursors.Default
                MsgBox("Ürün miktarı hatalı.", MsgBoxStyle.Exclamation, "UYARI")
                TabControl1.SelectedIndex = 0
                txtUrunMiktar.Focus() : Exit Function
            End Try
        End If
        ' Item codes starting with 3 need no batch; every other code does.
        If Not txtUrunKodu.Text.StartsWith("3") Then
            If txtUrunParti.Text = "" Then
                Cursor.Current = Cursors.Default
                MsgBox("Parti kodu giriniz!", MsgBoxStyle.Exclamation, "UYARI")
                TabControl1.SelectedIndex = 0
                txtUrunParti.Focus()
                Return False
            End If
        End If
        Cursor.Current = Cursors.Default
        Return True
    End Function
    ''' <summary>
    ''' Selecting all the text lets the next keystroke replace the value, and the input panel is
    ''' shown while one of these boxes has focus.
    ''' </summary>
    Private Sub txtMiktar_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.GotFocus, txtUrunMiktar.GotFocus, txtUrunParti.GotFocus
        Dim txtTemp As TextBox = CType(sender, TextBox)
        txtTemp.Select(0, txtTemp.TextLength)
        InputPanel1.Enabled = True
    End Sub
    Private Sub txtUrunMiktar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUrunMiktar.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                txtUrunParti.Focus()

            Case Keys.Escape
                InputPanel1.Enabled = Not (InputPanel1.Enabled)
        End Select
    End Sub
    Private Sub txtMiktar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMiktar.KeyPress, txtUrunMiktar.KeyPress
        ' Setting e.Handled to True discards the key, so RestrictTxtDecimal decides which
        ' characters reach both quantity boxes.
        e.Handled = RestrictTxtDecimal(Asc(e.KeyChar))
    End Sub
    Private Sub txtMiktar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMiktar.KeyDown

        Select Case e.KeyCode
            Case Keys.Enter
                Button_Ekle()

            Case Keys.Escape
                InputPanel1.Enabled = Not (InputPanel1.Enabled)
        End Select
    End Sub
    Private Sub txtUrunParti_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUrunParti.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter on the batch box runs the header check and moves to the line tab only when
                ' it passes.
                mblnKontrolEvrakAnaBaslik = KontrolEvrakAnaBaslik()
                If mblnKontrolEvrakAnaBaslik Then
                    TabControl1.SelectedIndex = 1
                    txtBarkod.Focus()
                End If

            Case Keys.Escape
                InputPanel1.Enabled = Not (InputPanel1.Enabled)
        End Select
    End Sub
    Private Sub txtMiktar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.LostFocus, txtUrunMiktar.LostFocus, txtUrunParti.LostFocus
        InputPanel1.Enabled = False
    End Sub
    ''' <summary>
    ''' Keeps the quantity text well-formed. Empty text or a lone comma becomes 1, selected so the
    ''' next digit replaces it. 05 becomes 5. A second comma is removed, so 1,2, becomes 1,2. Each
    ''' assignment fires this handler again, and each rule leaves text that the others accept.
    ''' </summary>
    Private Sub txtMiktar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.TextChanged
        With txtMiktar
            If .TextLength = 0 Or .Text = "," Then
                .Text = CStr(1)
                .Select(0, 1)
            End If
            If .Text.IndexOf(",") < 0 And .TextLength = 2 And .Text.StartsWith("0") Then
                .Text = .Text.Substring(1)
                .Select(1, 0)
            End If
            If .Text.IndexOf(",") <> .Text.LastIndexOf(",") Then
                .Text = .Text.Substring(0, Len(.Text) - 1)
                .Select(.TextLength, 0)
            End If
        End With
    End Sub
    Private Sub btnEkle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEkle.Click
        Button_Ekle()
    End Sub
    ''' <summary>
    ''' Validates the exit depot and quantity, converts the quantity through MiktarHesapla2 and then
    ''' MiktarHesapla, resolves the batch when tracked, and passes the resulting total to the depot
    ''' stock check. The line is added when the check passes and discarded when it fails.
    ''' </summary>
    Private Sub Button_Ekle()
        Cursor.Current = Cursors.WaitCursor
        If cmbCikisDepo.SelectedIndex = -1 Or cmbCikisDepo.SelectedValue <= 0 Then
            Cursor.Current = Cursors.Default
            MsgBox("Çıkış Depo seçiniz.", MsgBoxStyle.Exclamation, "UYARI")
            cmbCikisDepo.Focus()
            Exit Sub
        End If

        Try
            mdblStokMiktar = Convert.ToDouble(txtMiktar.Text)
            ' The unit chosen in cmbBirim and the stock's own unit pointer both go into the
            ' conversion. A non-numeric text throws inside the Try and is reported as a wrong
            ' amount.
            mdblStokMiktar = MiktarHesapla2(mstrStokKodu, CInt(cmbBirim.SelectedValue), mdblStokMiktar, mintBirimPntr)
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hatalı miktar girişi.", MsgBoxStyle.Exclamation, "UYARI")
            txtMiktar.Focus()
            Exit Sub
        End Try

        mdblStokMiktar1 = MiktarHesapla(mstrStokKodu, mintBirimPntr, mdblStokMiktar)

        ' Both the converted and the stored quantity must be non-zero.
        If mdblStokMiktar1 = 0 Or mdblStokMiktar = 0 Then
            Cursor.Current = Cursors.Default
            MsgBox("Miktar sıfır olamaz!", MsgBoxStyle.Exclamation, "UYARI")
            Exit Sub
        End If

        If mblnStokPartiLotTakip Then
            If Not StokPartiGetir() Then Exit Sub
            ' With the batch now resolved, the listed row is looked up again so the previous
            ' quantities belong to this batch and lot rather than to the empty key used at scan
            ' time.
            If Not mblnDuzelt Then
                Dim varKey(2) As Object
                varKey(0) = txtBarkod.Text
                varKey(1) = mstrPartiKodu
                varKey(2) = mintLotNo
                Dim drTemp As DataRow = mdsListe.Tables(0).Rows.Find(varKey)
                If drTemp Is Nothing Then
                    mdblOncekiMiktar = 0
                    mdblKayitliMiktar = 0
                Else
                    mdblOncekiMiktar = CDbl(drTemp("MIKTAR"))
                    mdblKayitliMiktar = CDbl(drTemp("KAYITLIMIKTAR"))
                End If
            End If
        End If

        Dim dblEkleMiktar As Double = 0.0#
        ' The amount checked against stock is what the row will hold. For example, with 3 listed
        ' and 2 added the check sees 5, while an edit to 2 checks 2.
        If mblnDuzelt Then
            dblEkleMiktar = mdblStokMiktar1
        Else
            dblEkleMiktar = mdblStokMiktar1 + mdblOncekiMiktar
        End If

        If mblnStokPartiLotTakip Then
            If DepodakiPartiliMiktarKontrol(True, False, mstrStokKodu, mstrStokAdi, CInt(cmbCikisDepo.SelectedValue), mstrPartiKodu, mintLotNo, dtpTarih.Value.Date, dtpTarih.Value.Date, dblEkleMiktar, mdblKayitliMiktar) Then
                ListeyeEkle()
            Else
                BarkodTemizle()
            End If
        Else
            If DepodakiMiktarKontrol(True, False, mstrStokKodu, mstrStokAdi, CInt(cmbCikisDepo.SelectedValue), dtpTarih.Value.Date, dtpTarih.Value.Date, dblEkleMiktar, mdblKayitliMiktar) Then
                ListeyeEkle()
            Else
                BarkodTemizle()
            End If
        End If

        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Schema for the single header row sent on each save, with column names keeping their leading
    ''' @.
    ''' </summary>
    Private Sub DatasetTabloHazirlaIsEmri()
        Try
            mdsIsEmri = New DataSet
            mdsIsEmri.Tables.Add("ISEMRI")
            With mdsIsEmri.Tables("ISEMRI")
                .Columns.Add("@FIRMANO", Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@GUNAY", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@ISEMRIKOD", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@ISEMRIADI", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@MUHGRPKOD", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@USERNO", Type.GetType("System.Int32")).DefaultValue = 0
            End With
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlaIsEmri" & ControlChars.NewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub
    ''' <summary>
    ''' Adds one ISEMRI row from the current date, header item and user, with the code empty for a
    ''' new record. Any exception hides the status window and returns False, which stops the save.
    ''' </summary>
    Private Function IsEmriHazirlik() As Boolean
        Dim strGunAy As String
        Dim drTemp As DataRow
        Try
            strGunAy = Format(dtpTarih.Value.Day, "0#") & Format(dtpTarih.Value.Month, "0#")
            With mdsIsEmri.Tables(0)
                drTemp = .NewRow
                drTemp.Item("@FIRMANO") = pintFirmaNo
                drTemp.Item("@GUNAY") = strGunAy
                drTemp.Item("@ISEMRIKOD") = Me.pstrIsEmriKodu
                drTemp.Item("@ISEMRIADI") = Me.mstrUrunAdi
                drTemp.Item("@MUHGRPKOD") = mstrUrunMuhGrpKod
                drTemp.Item("@USERNO") = pintUserNo
                .Rows.Add(drTemp)
            End With
            Return True
        Catch ex As Exception
            frmStatusMessage.Hide()
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:IsEmriHazirlik" & ControlChars.NewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Entering the line tab re-runs the header check and enables line entry only when it passes. A
    ''' failed check switches back to tab 0, and that change reaches no case here.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Select Case TabControl1.SelectedIndex
            Case 1
                mblnKontrolEvrakAnaBaslik = KontrolEvrakAnaBaslik()
                pnlListeyeEkle.Enabled = mblnKontrolEvrakAnaBaslik
                txtBarkod.Focus()
        End Select
    End Sub
    Private Sub grdListe_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.CurrentCellChanged
        'satır seçili duruma getirlir.
        grdListe.Select(grdListe.CurrentCell.RowNumber)
        ' Any current cell enables editing and deleting of that row.
        btnDuzelt.Enabled = True
        btnSatirSil.Enabled = True
    End Sub
    Private Sub btnSatirSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSatirSil.Click
        Button_SatirSil()
    End Sub
    ''' <summary>
    ''' Deletes the current grid row, using barcode, batch and lot from grid columns 1, 6 and 7 as
    ''' the table key. The message text comes from column 2.
    ''' </summary>
    Private Sub Button_SatirSil()
        Cursor.Current = Cursors.Default
        ' Any failure, such as having no current row, is reported, and the entry area is still
        ' cleared afterwards.
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim intRowIndex As Integer = grdListe.CurrentRowIndex
            Dim strBarkod As String = CStr(grdListe.Item(intRowIndex, 1))
            Dim strUrunAdi As String = CStr(grdListe.Item(intRowIndex, 2))
            mstrPartiKodu = CStr(grdListe.Item(intRowIndex, 6))
            mintLotNo = CInt(grdListe.Item(intRowIndex, 7))
            Dim varKey(2) As Object
            varKey(0) = strBarkod
            varKey(1) = mstrPartiKodu
            varKey(2) = mintLotNo
            ' Delete followed by AcceptChanges removes the row from the table at once, and the
            ' total is recomputed.
            mdsListe.Tables(0).Rows.Find(varKey).Delete()
            mdsListe.AcceptChanges()
            lblToplam.Text = ToplamMiktar()
            MsgBox(strUrunAdi & " silindi!", MsgBoxStyle.Information, "BİLGİ")
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:Button_SatirSil" & ControlChars.NewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
        BarkodTemizle()
        Cursor.Current = Cursors.Default
    End Sub
    Private Sub btnDuzelt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDuzelt.Click
        Button_Duzelt()
    End Sub
    ''' <summary>
    ''' Opens the current grid row for editing. mblnDuzelt is set before BarkoddanStokGetir so that
    ''' method keeps the row's depot and looks up the row's own batch and lot. The saved batch and
    ''' lot give ListeyeEkle its key.
    ''' </summary>
    Private Sub Button_Duzelt()
        Try
            Cursor.Current = Cursors.WaitCursor
            mblnDuzelt = True
            Dim varIndex As Integer = grdListe.CurrentRowIndex
            txtBarkod.Text = CStr(grdListe.Item(varIndex, 1))
            mstrPartiKodu = CStr(grdListe.Item(varIndex, 6))
            mintLotNo = CInt(grdListe.Item(varIndex, 7))
            BarkoddanStokGetir()
            ' A False flag here means BarkoddanStokGetir failed and already cleared the entry
            ' area.
            If Not mblnDuzelt Then Exit Try
            cmbCikisDepo.SelectedValue = grdListe.Item(varIndex, 0)
            txtMiktar.Text = CStr(grdListe.Item(varIndex, 5))
            mstrKayitliPartiKodu = CStr(grdListe.Item(varIndex, 6))
            mintKayitliLotNo = CInt(grdListe.Item(varIndex, 7))
            txtParti.Text = CStr(grdListe.Item(varIndex, 6))
            txtParti.Tag = grdListe.Item(varIndex, 7)
            pnlMiktar.Visible = True
            btnEkle.Text = "Gncll"
            txtMiktar.Focus()
        Catch ex As Exception
            BarkodTemizle()
        End Try
        Cursor.Current = Cursors.Default
    End Sub
    Private Sub btnBarkodTemizle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBarkodTemizle.Click
        BarkodTemizle()
    End Sub
    ''' <summary>
    ''' Same quantity text rules as txtMiktar_TextChanged, applied to the header quantity.
    ''' </summary>
    Private Sub txtUrunMiktar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUrunMiktar.TextChanged
        With txtUrunMiktar
            If .TextLength = 0 Or .Text = "," Then
                .Text = CStr(1)
                .Select(0, 1)
            End If
            If .Text.IndexOf(",") < 0 And .TextLength = 2 And .Text.StartsWith("0") Then
                .Text = .Text.Substring(1)
                .Select(1, 0)
            End If
            If .Text.IndexOf(",") <> .Text.LastIndexOf(",") Then
                .Text = .Text.Substring(0, Len(.Text) - 1)
                .Select(.TextLength, 0)
            End If
        End With
    End Sub
    Private Sub btnYazdir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYazdir.Click
        Button_Yazdir(False)
    End Sub
    ''' <summary>
    ''' Prints the record through a Crystal report and records the outcome with EvrakHareketleri,
    ''' using 6 for success and 7 for failure. With blnOtomatik True and pblnParamHemenYazdir off it
    ''' returns True without printing; the button passes False.
    ''' </summary>
    Private Function Button_Yazdir(ByVal blnOtomatik As Boolean) As Boolean
        Cursor.Current = Cursors.WaitCursor
        KullaniciParametreAl()
        If blnOtomatik And Not pblnParamHemenYazdir Then Return True
        If blnOtomatik Then frmStatusMessage.Show("İşlem tamamlandı." & ControlChars.NewLine & "Yazıcıya gönderiliyor...")

        Try
            Dim strSQLString As String = ""
            Dim paramValues(3) As Object

            ' The report parameter names are joined with bars in the same order as paramValues,
            ' four names for four values.
            strSQLString &= "KULLANICI"
            paramValues(0) = pstrUserName
            strSQLString &= "|FIRMAADI"
            paramValues(1) = pstrFirma
            strSQLString &= "|EANISEMRI"
            ' The barcode on the report is EAN13 applied to 26 followed by the record code.
            paramValues(2) = EAN13("26" & Me.lblTxtIsEmri.Text)
            strSQLString &= "|@ISEMRI"
            paramValues(3) = Me.lblTxtIsEmri.Text

            If RaporCrystal_2("rpt_UrunTeslim_PL.rpt", strSQLString, pstrParamCurrentPrinter, 1, paramValues) = False Then
                EvrakHareketleri(5, 7, Me.lblTxtIsEmri.Text, CInt(Me.lblTxtEvrakNo.Text), Me.lblTxtEvrakSeri.Text, "")
                Cursor.Current = Cursors.Default
                Return False
            End If

            EvrakHareketleri(5, 6, Me.lblTxtIsEmri.Text, CInt(Me.lblTxtEvrakNo.Text), Me.lblTxtEvrakSeri.Text, "")
            Cursor.Current = Cursors.Default
            frmStatusMessage.Hide()
            MsgBox("Yazıcıya gönderildi.", MsgBoxStyle.Information, "BİLGİ")
            Return True
        Catch ex As Exception
            EvrakHareketleri(5, 7, Me.lblTxtIsEmri.Text, CInt(Me.lblTxtEvrakNo.Text), Me.lblTxtEvrakSeri.Text, "")
            Cursor.Current = Cursors.Default
            frmStatusMessage.Hide()
            If Not blnOtomatik Then MsgBox("Hata! Blok:Button_Yazdir " & ControlChars.NewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Enter moves through the header in order: date, dispatch depot, item barcode.
    ''' </summary>
    Private Sub dtpTarih_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpTarih.KeyDown
        If e.KeyCode = Keys.Enter Then cmbSevkDepo.Focus()
    End Sub
    Private Sub cmbSevkDepo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbSevkDepo.KeyDown
        If e.KeyCode = Keys.Enter Then txtUrunBarkod.Focus()
    End Sub
    Private Sub cmbBirim_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbBirim.KeyDown
        If e.KeyCode = Keys.Enter Then Button_Ekle()
    End Sub
    ''' <summary>
    ''' Checks the header item code against the chosen dispatch depot and passes when either is
    ''' missing. For depot 6, a code starting with a digit passes only with one of the four
    ''' prefixes, so 1AB fails while 1HA.O5 and XYZ pass. For depots 31 and 28, only codes starting
    ''' with a digit pass. Other depots accept any code.
    ''' </summary>
    Private Function UrunKontrol() As Boolean
        If cmbSevkDepo.SelectedIndex = -1 Then Return True
        If txtUrunKodu.Text = "" Then Return True
        Select Case cmbSevkDepo.SelectedValue
            Case 6
                If IsNumeric(txtUrunKodu.Text.Substring(0, 1)) Then
                    If txtUrunKodu.Text.StartsWith("1HA-O-BE") Or txtUrunKodu.Text.StartsWith("1HA.O") Or txtUrunKodu.Text.StartsWith("1HA.R") Or txtUrunKodu.Text.StartsWith("1HA.002") Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    Return True
                End If
            Case 31, 28
                If IsNumeric(txtUrunKodu.Text.Substring(0, 1)) Then
                    Return True
                Else
                    Return False
                End If
            Case Else
                Return True
        End Select
    End Function
    Private Sub cmbSevkDepo_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSevkDepo.SelectedValueChanged
        ' Changing the dispatch depot re-checks the item already entered and clears it when the
        ' pair no longer passes. This also runs during binding and in Temizle, where the missing
        ' depot or code lets it pass.
        If Not UrunKontrol() Then
            MsgBox("Lütfen ürünü kontrol ediniz!", MsgBoxStyle.Exclamation, "UYARI")
            UrunBulundu(True, False)
        End If
    End Sub
    Private Sub btnUrunBarSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUrunBarSil.Click
        UrunBulundu(True, False)
    End Sub
    Private Sub btnParti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnParti.Click
        Button_Parti()
    End Sub
    ''' <summary>
    ''' Opens the batch list for the current stock, exit depot and form date. OK copies the chosen
    ''' batch and lot into txtParti, and Button_Ekle later resolves the lot again from the text
    ''' through StokPartiGetir.
    ''' </summary>
    Private Sub Button_Parti()
        Cursor.Current = Cursors.WaitCursor
        txtParti.Focus()
        Using frmParti As New frm_PartiListe
            With frmParti
                .pstrStok = mstrStokKodu
                .pintDepo = CInt(cmbCikisDepo.SelectedValue)
                .pblnSayimIcin = False
                .pdTarih = dtpTarih.Value.Date
                .Owner = Me
                If .ShowDialog() = DialogResult.OK Then
                    txtParti.Text = .pstrParti
                    txtParti.Tag = .pintLot
                    txtMiktar.Focus()
                End If
            End With
        End Using
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub txtParti_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtParti.GotFocus
        InputPanel1.Enabled = True
    End Sub
    Private Sub txtParti_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtParti.KeyDown
        ' Enter checks the typed batch and, on success, moves to the quantity.
        If e.KeyCode = Keys.Enter Then StokPartiGetir()
    End Sub
    Private Sub txtParti_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtParti.LostFocus
        InputPanel1.Enabled = False
    End Sub

    ''' <summary>
    ''' Applies the window state held in intWindowsState after the designer controls are created.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Me.WindowState = CType(intWindowsState, System.Windows.Forms.FormWindowState)
    End Sub

    ''' <summary>
    ''' Matches IslemTamamlandi's signature so UretimCallback can pass the reply to it through
    ''' Invoke.
    ''' </summary>
    Private Delegate Sub MyDelegate(ByVal strSonuc As String)

End Class
End Namespace
