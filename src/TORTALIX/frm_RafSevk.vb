' Records shelf transfer documents. The user picks a warehouse, then scans barcodes and gives an
' optional batch, a shelf and a quantity. Each accepted line is posted to the server through
' WebServisIslem stored procedures and mirrored in the local mdsListe table that feeds the grid.
' Control runs Load → FormDurumu_Yeni → barcode Enter → BarkodOkundu → BarkoddanStokGetir →
' Button_Ekle → ListeyeEkle → BarkodTemizle. The module-level m-fields carry the item currently
' being scanned between these steps, and BarkodTemizle and FormDurumu_Yeni clear them. The
' FormDurumu_* methods decide which panels and buttons are usable, and blnEvrakDuzelt decides
' whether clicking a grid row allows deleting that line.
Namespace TORTALIX
Public Class frm_RafSevk
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Document number set by the caller before the form is shown. Load copies it into
    ''' lblTxtEvrakNo and then resets it to 0, so it only affects the first load.
    ''' </summary>
    Public pintEvrakNo As Integer = 0
    ''' <summary>
    ''' Permission set by the caller. Load copies it into mblnDegistir, which decides whether the
    ''' edit button is enabled after an existing document is loaded.
    ''' </summary>
    Public pblnDegistir As Boolean = False
    Private mblnDegistir As Boolean = False
    ''' <summary>
    ''' Local copy of the document lines, bound to grdListe. Its composite primary key lets
    ''' ListeyeEkle merge a repeated scan into one row and lets SatirSil locate a row.
    ''' </summary>
    Private mdsListe As DataSet
    ''' <summary>
    ''' Units of the currently scanned stock item (pointers 1 to 4), bound once to cmbBirim and
    ''' refilled for each scan.
    ''' </summary>
    Private mdsBirim As DataSet
    Private mdblStokMiktar As Double = 0
    ''' <summary>
    ''' Quantity produced by MiktarHesapla; it is stored in MIKTAR1 and is the amount passed to the
    ''' shelf and warehouse stock checks.
    ''' </summary>
    Private mdblStokMiktar1 As Double = 0
    Private mstrRaf As String = ""
    ''' <summary>
    ''' Direction of the current line: 0 when the row shows "G", 1 otherwise. It forms the last part
    ''' of the row key used by SatirSil.
    ''' </summary>
    Private mbytGirCik As Byte
    Private mstrBarkod As String = ""
    Private mstrStokKodu As String = ""
    Private mstrStokAdi As String = ""
    Private mstrBirim1 As String = ""
    Private mstrBirim As String = ""
    Private mstrPartiKodu As String = ""
    ''' <summary>
    ''' -1 after a reset. ListeyeEkle sets it to 0 for a new line, or to the existing SATIR NO when
    ''' it merges into a row.
    ''' </summary>
    Private mintSatirNo As Integer = -1
    Private mintLotNo As Integer = 0
    ''' <summary>
    ''' Default unit pointer of the scanned stock, taken from the server's BIRIM PNTR; 0 is treated
    ''' as 1.
    ''' </summary>
    Private mintBirimPntr As Integer = 0
    ''' <summary>
    ''' True only when the stock's DETAY TAKIP is 2. A batch must then be resolved before a line can
    ''' be added.
    ''' </summary>
    Private mblnStokPartiLotTakip As Boolean = False
    Private mblnDegisiklikVar As Boolean = False
    ''' <summary>
    ''' Mirrors chkMiktar. When true, the quantity panel is hidden and a scan or shelf entry adds
    ''' the line with the default quantity 1.
    ''' </summary>
    Private mblnMiktarOtomatik As Boolean = False
    Private dsIndx As Integer = 0
    Private blnFormLoaded As Boolean = False
    ''' <summary>
    ''' When true, changing the grid's current cell selects the row and enables line deletion.
    ''' FormDurumu_Yeni and the edit state set it; the loaded-document and finished states clear it.
    ''' </summary>
    Private blnEvrakDuzelt As Boolean = False

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        WindowState = intWindowsState

    End Sub
#End Region

    Private Sub frm_DepoSevk_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' F3 closes the form from anywhere, because the form itself handles KeyDown.
        If e.KeyCode = Keys.F3 Then Button_Cikis()
    End Sub

    ''' <summary>
    ''' The order of these calls matters. Parameters come before the depot list, and the grid styles
    ''' and tables must exist before FormDurumu_Yeni, because its BarkodTemizle touches mdsListe and
    ''' mdsBirim.
    ''' </summary>
    Private Sub frm_DepoSevk_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mblnDegistir = pblnDegistir
        GenelParametreler()
        KullaniciParametreAl()
        ' Without a depot list the form cannot record anything, so it closes at once.
        If ComboDepoDoldur() = False Then Me.Close() : Exit Sub
        GridKolonHazirla()
        DatasetTabloHazirla()
        DatasetTabloHazirlaBirim()
        FormDurumu_Yeni()

        ' Set after FormDurumu_Yeni because that method blanks lblTxtEvrakNo. pintEvrakNo is
        ' zeroed so that reopening the same instance starts a new document.
        lblTxtEvrakNo.Text = Me.pintEvrakNo
        pintEvrakNo = 0

        ' The integer was converted to text, so "0" means no document was requested.
        If lblTxtEvrakNo.Text <> "0" Then
            blnFormLoaded = True
            ' On failure EvrakGetir has already called FormDurumu_Yeni, so only success needs the
            ' read-only state.
            If EvrakGetir() = True Then FormDurumu_EvrakGetir()
        Else
            blnFormLoaded = True
        End If

    End Sub

    ''' <summary>
    ''' Read-only view of a loaded document: the header is locked, the entry panels are hidden and
    ''' the list tab is shown. Editing is offered only when the caller allowed it through
    ''' pblnDegistir.
    ''' </summary>
    Private Sub FormDurumu_EvrakGetir()
        blnEvrakDuzelt = False
        pnlEvrak.Enabled = False
        btnEvrakDüzelt.Enabled = mblnDegistir
        btnYazdir.Enabled = True
        pnlMiktar.Visible = False
        pnlBarkod.Visible = False
        pnlPartiLot.Visible = False
        pnlRaf.Visible = False
        ' Changing the tab raises SelectedIndexChanged. That validates the header through
        ' KontrolEvrakAnaBaslik and keeps pnlEvrak disabled when the header is valid.
        TabControl1.SelectedIndex = 1
    End Sub

    ''' <summary>
    ''' Resets everything for a new document. If the version check fails or pblnGuncelle is set, it
    ''' returns before any reset and the previous state stays on screen.
    ''' </summary>
    Private Sub FormDurumu_Yeni()

        'Garanti suresi gecmis mi?
        If VersiyonKontrol() = False Then Exit Sub
        If pblnGuncelle = True Then Exit Sub

        dtpTarih.Enabled = pblnParamSevkTarihEnabled

        ' Sunucu tarihini al
        Dim sTarih As DateTime = ServerTarihi()
        ' Nothing here means the default DateTime value. Getting that value back is treated as
        ' having no server date, and the form closes.
        If sTarih = Nothing Then
            Close()
            Exit Sub
        Else
            sTarih = sTarih.Date
        End If

        mblnDegisiklikVar = False
        mintSatirNo = -1
        mdblStokMiktar = 0
        mdblStokMiktar1 = 0
        mintBirimPntr = 0
        mintLotNo = 0
        mintSatirNo = -1
        mstrRaf = ""
        ' Direction is read from the option buttons: 1 when optCikis is checked, otherwise 0.
        mbytGirCik = CByte(IIf(optCikis.Checked = True, 1, 0))

        mstrBarkod = ""
        mstrBirim = ""
        mstrBirim1 = ""
        mstrPartiKodu = ""
        mstrStokAdi = ""
        mstrStokKodu = ""
        blnEvrakDuzelt = True

        lblDurum.Text = "Yeni Fiş"
        dtpTarih.Value = sTarih
        lblTxtEvrakSeri.Text = "RAF"
        lblTxtEvrakNo.Text = ""
        cmbDepo.SelectedIndex = -1
        cmbDepo.SelectedIndex = -1

        ' Rows are cleared instead of building a new table, so grdListe stays bound to the same
        ' DataView.
        If Not mdsListe Is Nothing Then mdsListe.Tables(0).Rows.Clear()
        pnlListeyeEkle.Enabled = False
        pnlEvrak.Enabled = True
        btnEvrakSil.Enabled = False
        btnEvrakDüzelt.Enabled = False
        btnBitti.Enabled = False
        btnSatirSil.Enabled = False
        btnYazdir.Enabled = False
        ' Returning to the header tab raises SelectedIndexChanged, which focuses the depot combo
        ' when the index actually changes.
        TabControl1.SelectedIndex = 0
        ' Resets the scan panels and fields. Because of this call, mdsListe and mdsBirim must
        ' already exist.
        BarkodTemizle()

    End Sub

    ''' <summary>
    ''' Loads an existing document by the number in lblTxtEvrakNo. The first result row supplies the
    ''' header, and every row becomes a local list row. A missing dataset, an empty result or any
    ''' exception falls through to FormDurumu_Yeni and returns False.
    ''' </summary>
    Private Function EvrakGetir() As Boolean

        'Sorgula
        Dim ds As DataSet
        ds = WebServisIslem(0, "sp_EB_RafSevkDetaySec", "@EVRAKNO", CInt(lblTxtEvrakNo.Text))
        If Not ds Is Nothing Then
            If ds.Tables(0).Rows.Count > 0 Then
                'Evrak Getir
                Try
                    With ds.Tables(0).Rows(0)
                        dtpTarih.Value = .Item("TARIH")
                        ' The server's number and series replace the label text, so later calls
                        ' use the stored values.
                        lblTxtEvrakNo.Text = .Item("EVRAKNO SIRA")
                        lblTxtEvrakSeri.Text = .Item("EVRAKNO SERI")
                        EvrakHareketleri(8, 2, lblTxtEvrakNo.Text, lblTxtEvrakNo.Text, lblTxtEvrakSeri.Text, "")
                        ' Selection is by value, so DEPO must match the combo's "DEPO NO" column
                        ' filled by ComboDepoDoldur.
                        cmbDepo.SelectedValue = .Item("DEPO")
                    End With
                    Dim k As Integer
                    Dim row As DataRow
                    ' A second server row with the same barcode, batch, lot, shelf and direction
                    ' breaks the primary key, so Rows.Add throws. The catch then shows the error
                    ' and the form is reset.
                    For k = 0 To ds.Tables(0).Rows.Count - 1
                        row = mdsListe.Tables(0).NewRow

                        With row
                            .Item("ID") = ds.Tables(0).Rows(k).Item("ID")
                            .Item("SEVK TIPI") = ds.Tables(0).Rows(k).Item("SEVK TIPI")
                            ' The grid letter comes from SEVK TIPI. For example, 1 gives "Ç" and 0
                            ' gives "G", matching what ListeyeEkle writes for new rows.
                            .Item("GIRCIK") = IIf(CInt(ds.Tables(0).Rows(k).Item("SEVK TIPI")) <> 0, "Ç", "G")
                            .Item("SATIR NO") = ds.Tables(0).Rows(k).Item("SATIR NO")
                            .Item("BARKOD") = ds.Tables(0).Rows(k).Item("BARKOD")
                            .Item("STOK KODU") = ds.Tables(0).Rows(k).Item("STOK KODU")
                            .Item("STOK ADI") = ds.Tables(0).Rows(k).Item("STOK ADI")
                            .Item("PARTI KODU") = ds.Tables(0).Rows(k).Item("PARTI KODU")
                            .Item("LOT NO") = ds.Tables(0).Rows(k).Item("LOT NO")
                            .Item("BIRIM") = ds.Tables(0).Rows(k).Item("BIRIM")
                            .Item("BIRIMPNTR") = ds.Tables(0).Rows(k).Item("BIRIMPNTR")
                            .Item("MIKTAR") = ds.Tables(0).Rows(k).Item("MIKTAR")
                            .Item("MIKTAR1") = ds.Tables(0).Rows(k).Item("MIKTAR1")
                            .Item("RAF") = ds.Tables(0).Rows(k).Item("RAF")
                        End With
                        mdsListe.Tables(0).Rows.Add(row)
                    Next

                    ' Exit Function here skips the reset below, keeping the loaded values on
                    ' screen.
                    EvrakGetir = True
                    Exit Function
                Catch ex As Exception
                    MsgBox("Hata! Blok:EvrakGetir" & ControlChars.CrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
                End Try

            Else
                MsgBox("Evrak bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            End If
        End If

        ' Reached when there is no dataset (no message), no rows (a warning) or an exception (an
        ' error box).
        FormDurumu_Yeni()
        Return False

    End Function

    ''' <summary>
    ''' Deletes the whole document. Every local line is first passed to
    ''' DepoRaftakiPartiliMiktarKontrol with its MIKTAR1, and the first False aborts before anything
    ''' is sent to the server. The server delete uses ID 0 and SATIRNO 0 with the document number.
    ''' </summary>
    Private Sub EvrakSil()

        ' Önce depoda yeterli miktar var mı diye kontrol et
        Dim intIndx As Integer
        For intIndx = 0 To mdsListe.Tables(0).Rows.Count - 1
            With mdsListe.Tables(0).Rows(intIndx)
                ' CBool turns SEVK TIPI 0 into False and 1 into True, so the check receives each
                ' line's own direction.
                If DepoRaftakiPartiliMiktarKontrol _
                (True, _
                CBool(.Item("SEVK TIPI")), _
                CStr(.Item("STOK KODU")), _
                CStr(.Item("STOK ADI")), _
                CInt(cmbDepo.SelectedValue), _
                CStr(.Item("PARTI KODU")), _
                CInt(.Item("LOT NO")), _
                CStr(.Item("RAF")), _
                dtpTarih.Value.Date, _
                dtpTarih.Value.Date, _
                CDbl(.Item("MIKTAR1")), _
                CDbl(.Item("MIKTAR1"))) = False Then Exit Sub
            End With
        Next

        Dim ds As DataSet
        Dim row As DataRow

        'Sil
        ds = WebServisIslem(1, "sp_EB_RafHareketSil", "@ID|@EVRAKNO|@SATIRNO|@USERNO", _
            0, CInt(lblTxtEvrakNo.Text), 0, pintUserNo)
        If Not ds Is Nothing Then
            ' The procedure is expected to return at least one row whose first column is a status
            ' code.
            row = ds.Tables(0).Rows(0)
            ' Only exactly 0 counts as success here, while SatirSil treats only negative values as
            ' failure.
            If row(0) = 0 Then
                EvrakHareketleri(8, 1, lblTxtEvrakNo.Text, lblTxtEvrakNo.Text, lblTxtEvrakSeri.Text, "")
                FormDurumu_Yeni()
            Else
                Cursor.Current = Cursors.Default
                MsgBox("Hata! İşlem iptal edildi." & ControlChars.CrLf & "Blok:Sil", MsgBoxStyle.Critical, "HATA")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Builds the local "RAF" table. Its name must equal grdTableStyle.MappingName for the custom
    ''' column styles to apply.
    ''' </summary>
    Private Sub DatasetTabloHazirla()
        Dim dvListe As DataView
        Try
            mdsListe = New DataSet
            mdsListe.Tables.Add("RAF")

            With mdsListe.Tables("RAF")
                .Columns.Add("ID", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("SEVK TIPI", Type.GetType("System.Byte"))
                .Columns.Add("GIRCIK", Type.GetType("System.String"))
                .Columns.Add("SATIR NO", Type.GetType("System.Int32"))
                .Columns.Add("BARKOD", Type.GetType("System.String"))
                .Columns.Add("STOK KODU", Type.GetType("System.String"))
                .Columns.Add("STOK ADI", Type.GetType("System.String"))
                .Columns.Add("PARTI KODU", Type.GetType("System.String"))
                .Columns.Add("LOT NO", Type.GetType("System.Int32"))
                .Columns.Add("BIRIM", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("BIRIMPNTR", Type.GetType("System.Byte")).DefaultValue = 1
                .Columns.Add("MIKTAR", Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("MIKTAR1", Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("RAF", Type.GetType("System.String"))

                ' The array holds five columns (indexes 0 to 4). Rows with the same barcode,
                ' batch, lot, shelf and direction are one line, and ListeyeEkle and SatirSil build
                ' their key arrays in exactly this order.
                Dim pk(4) As DataColumn
                pk(0) = .Columns("BARKOD")
                pk(1) = .Columns("PARTI KODU")
                pk(2) = .Columns("LOT NO")
                pk(3) = .Columns("RAF")
                pk(4) = .Columns("SEVK TIPI")
                .PrimaryKey = pk
            End With

            dvListe = mdsListe.Tables(0).DefaultView
            ' The grid cannot delete rows itself. Rows leave the table only through SatirSil or a
            ' full reset.
            dvListe.AllowDelete = False
            grdListe.DataSource = dvListe
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirla" & ControlChars.CrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    ''' <summary>
    ''' Fills the depot combo with the warehouses that sp_EB_KullaniciRafliDepoSec returns for the
    ''' current user. It returns False only when no dataset comes back; an empty list still returns
    ''' True.
    ''' </summary>
    Private Function ComboDepoDoldur() As Boolean
        Dim ds As DataSet
        ds = WebServisIslem(0, "sp_EB_KullaniciRafliDepoSec", "@KULNO", pintUserNo)
        If Not ds Is Nothing Then
            With cmbDepo
                .DataSource = ds.Tables(0)
                .DisplayMember = "DEPO ADI"
                .ValueMember = "DEPO NO"
                ' No depot is preselected, so the user must choose one; KontrolEvrakAnaBaslik
                ' rejects index -1.
                .SelectedIndex = -1
            End With
            Return True
        Else
            cmbDepo.DataSource = Nothing
            ComboDepoDoldur = False
            Exit Function
        End If
    End Function

    ''' <summary>
    ''' Builds the unit table and binds cmbBirim to it once. Later scans only Clear and refill it,
    ''' so the binding persists.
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
    ''' Looks up the stock for the barcode text, loads its units, selects the default unit and sends
    ''' focus to batch or shelf entry. Every failure path ends in BarkodTemizle, so a bad barcode
    ''' leaves no partial item behind.
    ''' </summary>
    Private Sub BarkoddanStokGetir()

        ' Cleared before the lookup so that a failed lookup cannot leave the previous item's code
        ' or batch in place.
        mstrStokKodu = ""
        mstrBarkod = ""
        mstrRaf = ""
        mstrPartiKodu = ""
        mintLotNo = 0

        ' Barkoddan stok kodu bul
        Dim ds As DataSet
        ds = WebServisIslem(0, "sp_EB_BarkoddanStokSec", "@BARKOD", txtBarkod.Text)
        If Not ds Is Nothing Then
            If ds.Tables(0).Rows.Count > 0 Then
                'Barkoddan Kullanıcı Bilgileri Önbelleğe Al
                Try
                    With ds.Tables(0).Rows(0)
                        mstrStokKodu = .Item("STOK KODU")
                        mstrStokAdi = .Item("STOK ADI")

                        ' Birim listesini hazırla
                        mdsBirim.Clear()

                        Dim i As Integer
                        Dim row As DataRow
                        ' Columns BIRIM1 to BIRIM4 are read, and blanks are skipped while keeping
                        ' their pointer. For example, ADET, blank, KOLI gives the rows (1, ADET)
                        ' and (3, KOLI).
                        For i = 1 To 4
                            If .Item("BIRIM" & i.ToString).ToString.Trim <> "" Then
                                row = mdsBirim.Tables(0).NewRow
                                row.Item("BIRIMPNTR") = i
                                row.Item("BIRIM") = .Item("BIRIM" & i.ToString)
                                mdsBirim.Tables(0).Rows.Add(row)
                            End If
                        Next

                        ' Ana birimi seç
                        mstrBirim1 = .Item("BIRIM1")
                        mstrBirim = .Item("BIRIM")
                        mintBirimPntr = .Item("BIRIM PNTR")
                        ' A zero pointer from the server is treated as the first unit.
                        If mintBirimPntr = 0 Then mintBirimPntr = 1
                        ' The unit is selected by pointer value, not by list position, which is
                        ' why skipped blanks do not shift it.
                        cmbBirim.SelectedValue = mintBirimPntr

                        pnlMiktar.Enabled = True

                        ' Only DETAY TAKIP 2 turns on batch/lot tracking. Focus then goes to the
                        ' batch box; otherwise it goes straight to the shelf box.
                        mblnStokPartiLotTakip = (.Item("DETAY TAKIP") = 2)
                        If mblnStokPartiLotTakip Then
                            pnlPartiLot.Enabled = True
                            txtParti.Focus()
                        Else
                            pnlPartiLot.Enabled = False
                            txtRaf.Focus()
                        End If

                    End With
                    ' Exit Sub on success skips the BarkodTemizle call at the end.
                    Exit Sub
                Catch ex As Exception
                    MsgBox("Hata! Blok:BarkoddanStokGetir" & ControlChars.CrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
                End Try
            Else
                MsgBox("Stok bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            End If
        End If

        BarkodTemizle()

    End Sub

    ''' <summary>
    ''' Prepares for the next scan. It clears the item fields and units, sets the quantity back to 1
    ''' and clears the barcode and batch. The shelf text is kept when chkRafSabit is checked, so
    ''' consecutive scans go to the same shelf.
    ''' </summary>
    Private Sub BarkodTemizle()

        mblnStokPartiLotTakip = False

        'Panelleri barkod okutulmaya hazırla
        pnlBarkod.Visible = True
        ' The first = assigns and the second compares, so the quantity panel is visible only when
        ' automatic quantity is off.
        pnlMiktar.Visible = mblnMiktarOtomatik = False
        pnlPartiLot.Visible = True
        pnlPartiLot.Enabled = False
        pnlGirCik.Visible = True
        pnlRaf.Visible = True

        mintBirimPntr = 0
        mdblStokMiktar1 = 0
        mdblStokMiktar = 0
        mstrRaf = ""
        mstrBarkod = ""
        mstrStokKodu = ""
        mstrStokAdi = ""
        mstrBirim1 = ""
        mstrBirim = ""
        mstrPartiKodu = ""
        mintLotNo = 0

        mdsBirim.Clear()

        ' Setting the text raises txtMiktar_TextChanged, which enables btnEkle again because 1 is
        ' greater than 0.
        txtMiktar.Text = "1"
        txtBarkod.Text = ""
        txtParti.Text = ""
        ' A Tag of 0 marks that no lot is selected from the batch picker.
        txtParti.Tag = 0
        If Not chkRafSabit.Checked Then txtRaf.Text = ""
        pnlMiktar.Enabled = False

        If grdListe.CurrentRowIndex >= 0 Then grdListe.UnSelect(grdListe.CurrentRowIndex)

        ' Finishing is offered only once the document has at least one line.
        If mdsListe.Tables(0).Rows.Count = 0 Then
            btnBitti.Enabled = False
        Else
            btnBitti.Enabled = True
        End If

        btnSatirSil.Enabled = False
        txtBarkod.Focus()

    End Sub

    Private Sub btnYeni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYeni.Click
        FormDurumu_Yeni()
    End Sub

    ''' <summary>
    ''' Defines the grid columns in a fixed order: Barkod, Adı, direction, Kodu, Br, Miktar, Parti,
    ''' Lot, Raf. Button_SatirSil reads cells by these indexes (0, 2, 6, 7, 8), so reordering
    ''' columns breaks line deletion. Barcode and name have zero width, so they stay in the index
    ''' order but are not visible.
    ''' </summary>
    Private Sub GridKolonHazirla()
        Dim txtKolon As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Dim txtKolonParti As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Dim txtKolonLot As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Dim txtKolonBarkod As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Dim txtKolonStokKodu As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Dim txtKolonStokAdi As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Dim txtKolonMiktar1 As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Dim txtKolonGirCik As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Dim txtKolonRaf As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Try
            Dim clrHeader As System.Drawing.Color
            clrHeader = pclrAlternate

            grdTableStyle.GridColumnStyles.Clear()

            ' Barkod
            txtKolonBarkod = New DataGridCustomColumns.DataGridCustomTextBoxColumn()
            With txtKolonBarkod
                .Owner = grdListe
                .HeaderText = "Barkod"
                .MappingName = "BARKOD"
                .Width = 0
                .AlternatingBackColor = clrHeader
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(txtKolonBarkod)

            ' Stok Adi
            txtKolonStokAdi = New DataGridCustomColumns.DataGridCustomTextBoxColumn()
            With txtKolonStokAdi
                .Owner = grdListe
                .HeaderText = "Adı"
                .MappingName = "STOK ADI"
                .Width = 0
                .AlternatingBackColor = clrHeader
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(txtKolonStokAdi)

            'Giris cikis yonu
            txtKolonGirCik = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With txtKolonGirCik
                .Owner = grdListe
                .HeaderText = ""
                .MappingName = "GIRCIK"
                ' Widths are percentages of the grid width at setup time and add up to 100. For a
                ' 240-pixel grid that gives 12, 60, 12, 60, 48, 24 and 24 pixels. The Double
                ' result is rounded when stored as an integer width.
                .Width = grdListe.Width * 5 / 100
                .AlternatingBackColor = clrHeader
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(txtKolonGirCik)

            'Barkod/Stok kodu
            txtKolonStokKodu = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With txtKolonStokKodu
                .Owner = grdListe
                .HeaderText = "Kodu"
                .MappingName = "STOK KODU"
                .Width = grdListe.Width * 25 / 100
                .AlternatingBackColor = clrHeader
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(txtKolonStokKodu)

            'Stok Birimi
            txtKolon = New DataGridCustomColumns.DataGridCustomTextBoxColumn()
            With txtKolon
                .Owner = grdListe
                .HeaderText = "Br"
                .MappingName = "BIRIM"
                .Width = grdListe.Width * 5 / 100
                .AlternatingBackColor = clrHeader
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(txtKolon)

            ' STOK MIKTAR
            txtKolonMiktar1 = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With txtKolonMiktar1
                .Owner = grdListe
                .HeaderText = "Miktar"
                .MappingName = "MIKTAR"
                ' Quantities are shown with four decimals, the same precision Button_Ekle rounds
                ' to.
                .Format = "#,##0.0000"
                .Width = grdListe.Width * 25 / 100
                .Alignment = HorizontalAlignment.Right
                .AlternatingBackColor = clrHeader
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(txtKolonMiktar1)

            ' PARTI
            txtKolonParti = New DataGridCustomColumns.DataGridCustomTextBoxColumn()
            With txtKolonParti
                .Owner = grdListe
                .HeaderText = "Parti"
                .MappingName = "PARTI KODU"
                .Width = grdListe.Width * 20 / 100
                .AlternatingBackColor = clrHeader
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(txtKolonParti)

            ' LOT
            txtKolonLot = New DataGridCustomColumns.DataGridCustomTextBoxColumn()
            With txtKolonLot
                .Owner = grdListe
                .HeaderText = "Lot"
                .MappingName = "LOT NO"
                .Width = grdListe.Width * 10 / 100
                .AlternatingBackColor = clrHeader
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(txtKolonLot)

            ' RAF
            txtKolonRaf = New DataGridCustomColumns.DataGridCustomTextBoxColumn()
            With txtKolonRaf
                .Owner = grdListe
                .HeaderText = "Raf"
                .MappingName = "RAF"
                .Width = grdListe.Width * 10 / 100
                .AlternatingBackColor = clrHeader
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(txtKolonRaf)

            ' Must equal the DataTable name "RAF" so the grid uses these styles for the bound
            ' view.
            grdTableStyle.MappingName = "RAF"
        Catch ex As Exception
            MsgBox("Hata! Blok:GridKolonHazirla" & ControlChars.CrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    Private Sub txtBarkod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBarkod.KeyDown
        ' Scanners that end with Enter trigger processing immediately.
        If e.KeyCode = Keys.Enter Then BarkodOkundu()
    End Sub

    ''' <summary>
    ''' Splits a scan into a barcode and a batch suffix. The first 13 characters are the barcode and
    ''' the remainder becomes the batch, so a 13-digit code followed by "A7" gives the batch "A7".
    ''' Input shorter than 13 characters is discarded. After the lookup it either adds the line
    ''' directly or sends focus to shelf or quantity, depending on chkMiktar and chkRafSabit.
    ''' </summary>
    Private Sub BarkodOkundu()

        Dim mstrBarkodGerc As String = ""
        Dim mstrPartiDummy As String = ""

        If txtBarkod.TextLength >= 13 Then
            mstrBarkodGerc = txtBarkod.Text.Substring(0, 13)
        Else
            BarkodTemizle()
            Exit Sub
        End If

        If txtBarkod.TextLength > 13 Then
            mstrPartiDummy = txtBarkod.Text.Substring(13)
        End If

        ' The text is cut to 13 characters because BarkoddanStokGetir and ListeyeEkle both read
        ' txtBarkod.Text, so the stored barcode never includes the batch suffix.
        txtBarkod.Text = mstrBarkodGerc

        ' Barkoddan stok bilgilerini getir
        BarkoddanStokGetir()

        ' Parti dolu geldiyse stok bilgileri alındığı için parti kısmına yaz devat et
        If mblnStokPartiLotTakip Then
            ' For items without batch tracking the suffix is dropped. For tracked items an empty
            ' suffix stops here so the user can type or pick the batch.
            txtParti.Text = mstrPartiDummy
            ' Çünkü parti 13.kısımdan itibaren okunduğundan geriye kalanı alarak txtparti okunduğu
            ' için OLAY GIRCIK hesaplandıktan sonra giriş ya da çıkış için yapıldı. böylece
            ' 13 karakteden sonrasını parti olarak okumuş olduk.
            If mstrPartiDummy = "" Then Exit Sub
        End If

        ' With automatic quantity and a fixed shelf, the line is added with the default quantity 1
        ' without further input.
        If chkMiktar.Checked Then
            If chkRafSabit.Checked Then
                ' The shelf text is used as it stands; RafGetir is not called on this path.
                Button_Ekle()
            Else
                txtRaf.Focus()
            End If
        Else
            ' Eğer kullanıcının manuel olarak loaction etmek istediği bir rafra varsa
            ' direk o raftayımı diye kontrol etmeden BarkoddanStokGetir() benzeri olay için
            ' gerekli form ve control leri hazırlıyoruz.
            If txtRaf.Text = "" Or chkRafSabit.Checked = False Then txtRaf.Focus() : Exit Sub

            ' Reached only when a shelf is typed and fixed. The quantity panel is then shown for
            ' manual entry.
            pnlMiktar.Visible = True
            pnlMiktar.Enabled = True
            txtMiktar.Focus()

        End If

    End Sub

    ''' <summary>
    ''' Header check used when entering the list tab. A date whose year is earlier than pstrYil is
    ''' rejected with a message. A missing depot returns False silently.
    ''' </summary>
    Private Function KontrolEvrakAnaBaslik() As Boolean

        If dtpTarih.Value.Year < CInt(pstrYil) Then
            MsgBox("Geçmiş yıla veri girilemez.", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 0
            dtpTarih.Focus()
            Return False
        End If

        If cmbDepo.SelectedIndex = -1 Then
            Return False
        End If

        Return True

    End Function

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        ' Tab 0 focuses the depot combo. Tab 1 enables line entry only when the header is valid
        ' and then locks the header panel, so the header cannot change while lines are being
        ' entered.
        Select Case TabControl1.SelectedIndex
            Case 0
                cmbDepo.Focus()
            Case 1
                Dim blnKontrol As Boolean = KontrolEvrakAnaBaslik()
                pnlListeyeEkle.Enabled = blnKontrol
                pnlEvrak.Enabled = Not blnKontrol
                txtBarkod.Focus()
        End Select
    End Sub

    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Button_Cikis()
    End Sub

    Private Sub Button_Cikis()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Posts the current item as a line. The row key is built from the barcode, batch, lot, shelf
    ''' text and direction. An existing row is merged by adding its quantities to the new ones and
    ''' reusing its ID and SATIR NO, so the server updates that line. Otherwise ID and SATIR NO 0
    ''' create a new line. BarkodTemizle runs at the end whatever the outcome.
    ''' </summary>
    Private Sub ListeyeEkle()

        Try

            ' Nothing is posted unless BarkoddanStokGetir found a stock code.
            If mstrStokKodu = "" Then Exit Sub

            ' The values must follow the primary key order: BARKOD, PARTI KODU, LOT NO, RAF, SEVK
            ' TIPI.
            Dim dsListe() As Object = New Object() {txtBarkod.Text, mstrPartiKodu, mintLotNo, txtRaf.Text, optCikis.Checked}
            Dim rowListe As DataRow
            Dim blnVar As Boolean
            blnVar = mdsListe.Tables(0).Rows.Contains(dsListe)
            Dim intID As Integer = 0

            If blnVar Then
                rowListe = mdsListe.Tables(0).Rows.Find(dsListe)
                mintSatirNo = rowListe.Item("SATIR NO")
                ' Merged quantities are totals. For example, an existing 5 plus a new scan of 2
                ' sends 7 as @MIKTAR and writes 7 back to the row.
                mdblStokMiktar = mdblStokMiktar + rowListe.Item("MIKTAR")
                mdblStokMiktar1 = mdblStokMiktar1 + rowListe.Item("MIKTAR1")
                intID = rowListe.Item("ID")
            Else
                ' SATIRNO 0 marks a new line; the server returns the number it assigned in the
                ' SATIRNO column.
                mintSatirNo = 0
            End If

            Dim strParams As String = ""
            ' Nineteen values (indexes 0 to 18). Each position must stay in step with the
            ' pipe-separated names in strParams.
            Dim objParams() As Object = New Object(18) {}

            strParams &= "@ID"
            objParams(0) = intID
            strParams &= "|@FIRMANO"
            objParams(1) = pintFirmaNo
            strParams &= "|@SERI"
            objParams(2) = lblTxtEvrakSeri.Text
            strParams &= "|@EVRAKNO"
            ' An empty label means no document exists yet. 0 is sent and the server returns the
            ' new EVRAKNO and SERI.
            If lblTxtEvrakNo.Text = "" Then
                objParams(3) = 0
            Else
                objParams(3) = CInt(lblTxtEvrakNo.Text)
            End If
            strParams &= "|@SATIRNO"
            objParams(4) = mintSatirNo
            strParams &= "|@SEVKTIPI"
            objParams(5) = optCikis.Checked
            strParams &= "|@TARIH"
            objParams(6) = dtpTarih.Value.Date
            strParams &= "|@DEPO"
            objParams(7) = cmbDepo.SelectedValue
            strParams &= "|@BARKOD"
            objParams(8) = txtBarkod.Text
            strParams &= "|@STOKKODU"
            objParams(9) = mstrStokKodu
            strParams &= "|@PARTIKODU"
            objParams(10) = mstrPartiKodu
            strParams &= "|@LOTNO"
            objParams(11) = mintLotNo
            strParams &= "|@RAF"
            objParams(12) = txtRaf.Text
            strParams &= "|@MIKTAR"
            objParams(13) = mdblStokMiktar
            strParams &= "|@BIRIMPNTR"
            objParams(14) = mintBirimPntr
            strParams &= "|@ACIKLAMA"
            objParams(15) = ""
            strParams &= "|@USERNO"
            objParams(16) = pintUserNo
            strParams &= "|@SAYIMMI"
            objParams(17) = 0
            strParams &= "|@AKTIFMI"    ' 0- Pasif 1- Aktif
            objParams(18) = 1

            Dim ds As DataSet
            Dim row As DataRow

            ' Ekle ya da Güncelle ve yeni ya da eski ID si gerekli..
            ds = WebServisIslem(1, "sp_EB_RafSevkEkle", strParams, objParams)
            If Not ds Is Nothing Then
                row = ds.Tables(0).Rows(0)
                ' A first column of -1 means the server rejected the line; any other value is
                ' success.
                If row(0) <> -1 Then

                    mblnDegisiklikVar = True
                    ' The document creation is passed to EvrakHareketleri with code 0 only when
                    ' the first line creates the document number.
                    If lblTxtEvrakNo.Text = "" Then
                        EvrakHareketleri(8, 0, row.Item("EVRAKNO"), row.Item("EVRAKNO"), row.Item("SERI"), "")
                    End If
                    lblTxtEvrakSeri.Text = row.Item("SERI")
                    lblTxtEvrakNo.Text = row.Item("EVRAKNO")

                    ' After any successful post the form switches to the editable state, which
                    ' enables line deletion from the grid.
                    FormDurumu_Ekle_SatirSil_EvrakDuzelt()

                    If blnVar Then

                        rowListe = mdsListe.Tables(0).Rows.Find(dsListe)
                        rowListe.Item("MIKTAR") = mdblStokMiktar
                        rowListe.Item("MIKTAR1") = mdblStokMiktar1

                    Else
                        rowListe = mdsListe.Tables(0).NewRow

                        With rowListe
                            .Item("ID") = row.Item("ID")
                            .Item("SEVK TIPI") = IIf(optCikis.Checked = True, 1, 0)
                            .Item("GIRCIK") = IIf(optCikis.Checked = True, "Ç", "G")
                            .Item("SATIR NO") = row.Item("SATIRNO")
                            .Item("BARKOD") = txtBarkod.Text
                            .Item("STOK KODU") = mstrStokKodu
                            .Item("STOK ADI") = mstrStokAdi
                            .Item("PARTI KODU") = mstrPartiKodu
                            ' The lot comes from the server's LOT column rather than from
                            ' mintLotNo.
                            .Item("LOT NO") = row.Item("LOT")
                            .Item("BIRIM") = mstrBirim
                            .Item("BIRIMPNTR") = mintBirimPntr
                            .Item("MIKTAR") = mdblStokMiktar
                            .Item("MIKTAR1") = mdblStokMiktar1
                            .Item("RAF") = txtRaf.Text
                        End With
                        mdsListe.Tables(0).Rows.Add(rowListe)

                        If lblTxtEvrakNo.Text = "" Then
                            lblTxtEvrakNo.Text = row.Item("EVRAKNO")
                        End If
                        If lblTxtEvrakSeri.Text = "" Then
                            lblTxtEvrakSeri.Text = row.Item("SERI")
                        End If
                    End If
                Else
                    Cursor.Current = Cursors.Default
                    MsgBox("Hata! Blok:ListeyeEkle" & ControlChars.CrLf & "Mesaj: İşlem iptal edildi.", MsgBoxStyle.Critical, "HATA")
                End If
            End If
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:ListeyeEkle" & ControlChars.CrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try

        ' Runs after success, rejection or exception alike, so the scan fields are always cleared
        ' for the next barcode.
        BarkodTemizle()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Editing state. blnEvrakDuzelt is set so that selecting a grid row enables line deletion,
    ''' finishing and document deletion are allowed, and all entry panels are shown.
    ''' </summary>
    Private Sub FormDurumu_Ekle_SatirSil_EvrakDuzelt()
        blnEvrakDuzelt = True
        btnBitti.Enabled = True
        btnSatirSil.Enabled = False
        btnEvrakSil.Enabled = True
        btnYazdir.Enabled = False
        btnEvrakDüzelt.Enabled = False
        pnlMiktar.Visible = True
        pnlBarkod.Visible = True
        pnlPartiLot.Visible = True
        pnlRaf.Visible = True
        pnlGirCik.Visible = True
    End Sub

    ''' <summary>
    ''' Finished state. It hides the entry panels, turns off deletion and grid editing, and offers
    ''' print and re-edit.
    ''' </summary>
    Private Sub FormDurumu_Sakla()
        blnEvrakDuzelt = False
        btnBitti.Enabled = False
        btnSatirSil.Enabled = False
        btnEvrakSil.Enabled = False
        btnYazdir.Enabled = True
        btnEvrakDüzelt.Enabled = True
        pnlMiktar.Visible = False
        pnlBarkod.Visible = False
        pnlPartiLot.Visible = False
        pnlRaf.Visible = False
        pnlGirCik.Visible = False
    End Sub

    Private Sub btnEkle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEkle.Click
        Button_Ekle()
    End Sub

    ''' <summary>
    ''' Validates and posts one line. The typed amount is converted with MiktarHesapla2 into
    ''' mdblStokMiktar and with MiktarHesapla into mdblStokMiktar1, each rounded to four decimals,
    ''' and a zero result is rejected. A batch is resolved for tracked items and a shelf is
    ''' required. When optCikis is checked the shelf stock is checked; otherwise MiktarKontrol
    ''' checks the warehouse stock, and ListeyeEkle runs only if the check passes.
    ''' </summary>
    Private Sub Button_Ekle()
        Cursor.Current = Cursors.WaitCursor

        Try
            ' Text that cannot be converted throws, and the catch shows the invalid-quantity
            ' warning.
            mdblStokMiktar = Convert.ToDouble(txtMiktar.Text)
            mdblStokMiktar = FormatNumber(MiktarHesapla2(mstrStokKodu, cmbBirim.SelectedValue, mdblStokMiktar, mintBirimPntr), 4)
        Catch vrex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hatalı miktar girişi.", MsgBoxStyle.Exclamation, "UYARI")
            txtMiktar.Focus()
            Exit Sub
        End Try

        mdblStokMiktar1 = FormatNumber(MiktarHesapla(mstrStokKodu, cmbBirim.SelectedValue, Convert.ToDouble(txtMiktar.Text)), 4)

        ' Either converted amount can round to zero, for example a tiny amount under four
        ' decimals, so both are checked.
        If mdblStokMiktar1 = 0 Or mdblStokMiktar = 0 Then
            Cursor.Current = Cursors.Default
            MsgBox("Miktar sıfır olamaz!", MsgBoxStyle.Exclamation, "UYARI")
            txtMiktar.Focus()
            Exit Sub
        End If


        If mblnStokPartiLotTakip Then
            ' StokPartiGetir must run before the shelf is read, because it clears mstrRaf and
            ' fills mstrPartiKodu and mintLotNo, which the checks and ListeyeEkle use.
            If StokPartiGetir() = False Then Exit Sub
        End If

        ' Trimmed shelf text feeds the stock check, while ListeyeEkle still uses txtRaf.Text as
        ' typed.
        mstrRaf = txtRaf.Text.Trim
        If mstrRaf = "" Then
            MsgBox("Lütfen raf giriniz!", MsgBoxStyle.Exclamation, "UYARI")
            ' Unchecking automatic quantity raises CheckedChanged, which shows the quantity
            ' panel again and resets the quantity to 1.
            chkMiktar.Checked = False
            txtRaf.Focus()
            Exit Sub
        End If

        ' Stok girişi yapılacaksa ya da depodan kullanılacaksa
        If optCikis.Checked Then
            'Rafta yeterli miktar var mı diye bakıyor
            If DepoRaftakiPartiliMiktarKontrol(True, _
                                                False, _
                                                mstrStokKodu, _
                                                mstrStokAdi, _
                                                CInt(cmbDepo.SelectedValue), _
                                                mstrPartiKodu, _
                                                mintLotNo, _
                                                mstrRaf, _
                                                dtpTarih.Value.Date, _
                                                dtpTarih.Value.Date, _
                                                mdblStokMiktar1, CDbl(0)) = True Then
                ' The checked quantity is mdblStokMiktar1, the same amount stored in MIKTAR1 and
                ' used again when a line or the document is deleted.
                ListeyeEkle()
            Else
                ' A failed shelf stock check throws away the scan instead of keeping it for
                ' correction.
                BarkodTemizle()
            End If

        Else
            If MiktarKontrol(mdblStokMiktar1) Then
                ListeyeEkle()
            End If
        End If

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Reads the current warehouse quantity for the stock, batch and lot, and returns True only
    ''' when it is at least dblMiktar. For example, 10 on hand and 12 requested gives a message and
    ''' False. No dataset reports an unreachable server. The first result row is read without a row
    ''' count check.
    ''' </summary>
    Private Function MiktarKontrol(ByVal dblMiktar As Double) As Boolean
        Dim ds As DataSet
        Dim objParams(3) As Object

        objParams(0) = mstrStokKodu
        objParams(1) = cmbDepo.SelectedValue
        objParams(2) = mstrPartiKodu
        objParams(3) = mintLotNo

        ds = WebServisIslem(0, _
            "sp_EB_StokDepoGuncelMiktarKontrolPLR", _
            "@STOKKODU|@DEPO|@PARTI|@LOT", _
            objParams)

        If Not ds Is Nothing Then
            If ds.Tables(0).Rows(0)("MIKTAR") < dblMiktar Then
                MsgBox("Depoda yeterli miktar yok!", MsgBoxStyle.Information, "BİLGİ")
            Else
                Return True
            End If
        Else
            Cursor.Current = Cursors.Default
            MsgBox("Sunucuya ulaşılamadı!" & ControlChars.CrLf & mstrStokKodu, MsgBoxStyle.Critical, "UYARI")
        End If

        Return False

    End Function

    Private Sub txtMiktar_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.GotFocus
        With txtMiktar
            ' Selecting all the text lets the next keystroke replace the default quantity.
            .Select(0, .TextLength)
        End With
        inputPanel1.Enabled = True
    End Sub

    ''' <summary>
    ''' Normalizes the quantity text as it is typed. Empty text or a lone "," becomes "1". A
    ''' two-character value with a leading zero and no comma loses the zero, so "05" becomes "5". A
    ''' second comma is removed by dropping the last character, so "1,2," becomes "1,2". Setting
    ''' Text raises this handler again, and that second pass leaves the text unchanged. btnEkle is
    ''' enabled only when the text converts to a value above 0.
    ''' </summary>
    Private Sub txtMiktar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.TextChanged

        With txtMiktar
            ' Ilk basta ya da virgülü silip bir şey yazmadan kapatınca rakam olması gereken 1 yapılacak
            If .TextLength = 0 Or .Text = "," Then
                .Text = 1
                .Select(0, 1)
            End If

            If .Text.IndexOf(",") < 0 And .TextLength = 2 And .Text.StartsWith("0") Then
                .Text = .Text.Substring(1)
                .Select(1, 0)
            End If

            ' İki virgülü engelle
            If .Text.IndexOf(",") <> .Text.LastIndexOf(",") Then
                ' The last character is assumed to be the comma just typed.
                .Text = .Text.Substring(0, Len(.Text) - 1)
                .Select(.TextLength, 0)
            End If

            Dim dblVal As Double = 0
            btnEkle.Enabled = False

            Try
                dblVal = Convert.ToDouble(.Text)
                ' Text that cannot be converted, and values of zero or less, leave btnEkle
                ' disabled; the empty catch only absorbs the conversion error.
                If dblVal > 0 Then btnEkle.Enabled = True
            Catch ex As Exception
            End Try

        End With

    End Sub

    Private Sub txtParti_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtParti.GotFocus, txtRaf.GotFocus
        inputPanel1.Enabled = True
    End Sub

    Private Sub txtParti_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtParti.KeyDown
        ' Enter in the batch box resolves the batch right away; its result is not used here, only
        ' its messages and field updates.
        If e.KeyCode = Keys.Enter Then StokPartiGetir()
    End Sub

    ''' <summary>
    ''' Resolves the typed batch for the current stock through sp_EB_StokPartiLotGetir. It clears
    ''' the batch, lot and shelf fields first, so any failure leaves them empty. It returns True
    ''' only when a row is found, and it stores the batch text and the server's LOT in both
    ''' mintLotNo and txtParti.Tag. Blank input shows a message, a missing dataset fails silently,
    ''' and Exit Function returns the default False.
    ''' </summary>
    Private Function StokPartiGetir() As Boolean

        mstrPartiKodu = ""
        mintLotNo = 0
        ' The shelf is cleared here too, which is why Button_Ekle reads txtRaf again after calling
        ' this method.
        mstrRaf = ""

        If txtParti.Text.Trim = "" Then
            txtParti.Tag = 0
            Cursor.Current = Cursors.Default
            MsgBox("Lütfen parti giriniz!", MsgBoxStyle.Exclamation, "UYARI")
            txtParti.Focus()
            Exit Function
        End If

        Dim ds As DataSet
        Dim objParams(1) As Object

        objParams(0) = mstrStokKodu
        objParams(1) = txtParti.Text

        ds = WebServisIslem(0, "sp_EB_StokPartiLotGetir", "@STOKKODU|@PARTIKODU", objParams)

        If Not ds Is Nothing Then
            If ds.Tables(0).Rows.Count > 0 Then
                mstrPartiKodu = txtParti.Text
                mintLotNo = ds.Tables(0).Rows(0).Item("LOT")

                txtParti.Tag = ds.Tables(0).Rows(0).Item("LOT")
                Return True
            Else
                MsgBox(String.Format("{0} {1} kodlu stoğa ait bir parti kodu değil. Kontrol ediniz! Eğer lottan eminseniz önce raf sayımı yapınız.", txtParti.Text, mstrStokKodu), MsgBoxStyle.Exclamation, "UYARI")
                txtParti.Text = ""
                txtParti.Tag = 0
                txtParti.Focus()
            End If
        End If

        Return False

    End Function

    Private Sub txtMiktar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMiktar.KeyPress
        ' RestrictTxtDecimal decides from the character code whether the key is swallowed.
        e.Handled = RestrictTxtDecimal(Asc(e.KeyChar))
    End Sub

    Private Sub btnYazdir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYazdir.Click
        Button_Yazdir()
    End Sub

    Private Sub Button_Yazdir()

    End Sub

    Private Sub txtMiktar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMiktar.KeyDown
        ' Enter posts the line. Escape toggles the on-screen input panel without leaving the box.
        Select Case e.KeyCode
            Case Keys.Enter
                Button_Ekle()
            Case Keys.Escape
                inputPanel1.Enabled = Not inputPanel1.Enabled
        End Select
    End Sub

    Private Sub txtMiktar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.LostFocus
        inputPanel1.Enabled = False
    End Sub

    ''' <summary>
    ''' GenelParametreler is called again so the date limit is current. Documents dated before
    ''' pdGnParTarihLimit cannot be deleted; otherwise the user must confirm before EvrakSil runs.
    ''' </summary>
    Private Sub Button_EvrakSil()

        GenelParametreler()
        If dtpTarih.Value.Date < pdGnParTarihLimit Then
            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", MsgBoxStyle.Exclamation, "UYARI")
            Exit Sub
        End If

        ' Evrağı silmek istiyormusun
        If MsgBox("Evrağı silmek istediğinize emin misiniz?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "EVRAK SİL") = MsgBoxResult.Yes Then
            ' Sil
            EvrakSil()
        End If

    End Sub

    Private Sub btnSatirSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSatirSil.Click
        Button_SatirSil()
    End Sub

    ''' <summary>
    ''' Builds the row key from the current grid row by column index, in the GridKolonHazirla order.
    ''' The direction letter maps "G" to 0 and anything else to 1. A current row index of -1 makes
    ''' the cell read throw, and the catch shows the error.
    ''' </summary>
    Private Sub Button_SatirSil()
        Try
            Cursor.Current = Cursors.WaitCursor

            Dim i As Integer = grdListe.CurrentRowIndex
            mstrBarkod = grdListe.Item(i, 0)
            mstrPartiKodu = grdListe.Item(i, 6)
            mintLotNo = grdListe.Item(i, 7)
            mstrRaf = grdListe.Item(i, 8)

            mbytGirCik = CByte(IIf(grdListe.Item(i, 2) = "G", 0, 1))

            SatirSil()

            If grdListe.CurrentRowIndex >= 0 Then grdListe.UnSelect(grdListe.CurrentRowIndex)
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:SatirSil" & ControlChars.CrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Deletes one line. It does nothing without a document number or when the key is not found.
    ''' The row's own values are reloaded, the shelf stock check runs in the row's direction, and
    ''' the server line is removed by ID and SATIR NO before the local row is deleted.
    ''' </summary>
    Private Sub SatirSil()

        If lblTxtEvrakNo.Text = "" Then Exit Sub

        Dim dsListe() As Object = New Object() {mstrBarkod, _
                                                mstrPartiKodu, _
                                                mintLotNo, _
                                                mstrRaf, _
                                                mbytGirCik}
        ' Find returns Nothing for an unknown key, which skips all of the work below.
        Dim rowListe As DataRow = mdsListe.Tables(0).Rows.Find(dsListe)

        If Not rowListe Is Nothing Then
            mstrStokAdi = rowListe.Item("STOK ADI")
            mdblStokMiktar1 = rowListe.Item("MIKTAR1")
            mintSatirNo = rowListe.Item("SATIR NO")
            mstrStokKodu = rowListe.Item("STOK KODU")
            mstrPartiKodu = rowListe.Item("PARTI KODU")
            mintLotNo = rowListe.Item("LOT NO")
            mbytGirCik = rowListe.Item("SEVK TIPI")

            ' Stok girişi yapılacaksa ya da depodan kullanılacaksa
            ' Önce depodan sevk miktarı kontrol ediliyor!
            Dim blnSevkKontrol As Boolean = DepoRaftakiPartiliMiktarKontrol _
                    (True, _
                        (mbytGirCik <> 0), _
                        mstrStokKodu, _
                        mstrStokAdi, _
                        CInt(cmbDepo.SelectedValue), _
                        mstrPartiKodu, _
                        mintLotNo, _
                        mstrRaf, _
                        dtpTarih.Value.Date, _
                        dtpTarih.Value.Date, _
                        mdblStokMiktar1, _
                        mdblStokMiktar1)

            If blnSevkKontrol Then
                ' Sil!

                Dim ds As DataSet
                Dim row As DataRow

                ' Sil
                ds = WebServisIslem(1, "sp_EB_RafHareketSil", "@ID|@EVRAKNO|@SATIRNO|@USERNO", _
                    rowListe.Item("ID"), CInt(lblTxtEvrakNo.Text), rowListe.Item("SATIR NO"), pintUserNo)
                If Not ds Is Nothing Then
                    row = ds.Tables(0).Rows(0)
                    ' Only a negative result is a failure; 0 and positive values continue to the
                    ' local delete.
                    If row(0) < 0 Then
                        Cursor.Current = Cursors.Default
                        MsgBox("Hata! İşlem iptal edildi." & ControlChars.CrLf & "Blok:Sil", MsgBoxStyle.Critical, "HATA")
                    Else

                        'Koleksiyonda yoksa işlem yapılmayacak!
                        Try
                            ' Rows here come from NewRow and Rows.Add and are never accepted, so
                            ' Delete removes them outright and Rows.Count drops at once.
                            mdsListe.Tables(0).Rows.Find(dsListe).Delete()
                            MsgBox(mstrStokKodu & " silindi!", MsgBoxStyle.Information, "UYARI")

                            ' Removing the last line leaves an empty document. That is passed to
                            ' EvrakHareketleri with code 1 and the form is reset for a new
                            ' document.
                            If mdsListe.Tables(0).Rows.Count = 0 Then
                                mblnDegisiklikVar = False
                                EvrakHareketleri(8, 1, lblTxtEvrakNo.Text, lblTxtEvrakNo.Text, lblTxtEvrakSeri.Text, "")
                                FormDurumu_Yeni()
                            Else
                                mblnDegisiklikVar = True
                                FormDurumu_Ekle_SatirSil_EvrakDuzelt()
                            End If

                        Catch ex As Exception
                            Cursor.Current = Cursors.Default
                            MsgBox("Satır bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
                            BarkodTemizle()
                            Exit Sub
                        End Try
                    End If
                End If
                ' Runs after both a server failure and a successful delete, clearing the scan
                ' fields.
                BarkodTemizle()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Asks sp_EB_DepoNakliyeStokFlagSec for the FLAG of a given ID, document number and line, and
    ''' returns it as the Boolean result. No rows shows a message and returns False; no dataset
    ''' returns False without a message.
    ''' </summary>
    Private Function StokTeslimAlindi(ByVal intID As Integer, _
                                        ByVal strBelgeNo As String, _
                                        ByVal intSatirNo As Integer) As Boolean
        Dim ds As DataSet
        Dim objParams(2) As Object

        Dim strParams As String = ""
        strParams &= "@ID"
        objParams(0) = intID
        strParams &= "|@EVRAKNO"
        objParams(1) = strBelgeNo
        strParams &= "|@SATIRNO"
        objParams(2) = intSatirNo

        ds = WebServisIslem(1, "sp_EB_DepoNakliyeStokFlagSec", strParams, objParams)

        If Not ds Is Nothing Then
            If ds.Tables(0).Rows.Count > 0 Then
                Return ds.Tables(0).Rows(0).Item("FLAG")
            Else
                MsgBox("Stok bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            End If
        End If

        Return False
    End Function

    Private Sub grdListe_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.CurrentCellChanged
        ' Only in the editable state does choosing a cell select the whole row and enable line
        ' deletion.
        If blnEvrakDuzelt = True Then
            grdListe.Select(grdListe.CurrentCell.RowNumber)
            btnSatirSil.Enabled = True
        End If
    End Sub

    Private Sub btnEvrakSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEvrakSil.Click
        Button_EvrakSil()
    End Sub

    Private Sub cmbBirim_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbBirim.KeyDown
        ' Enter in the unit combo posts the line with the chosen unit.
        If e.KeyCode = Keys.Enter Then Button_Ekle()
    End Sub

    Private Sub btnEvrakDüzelt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEvrakDüzelt.Click
        Button_EvrakDuzelt()
    End Sub

    ''' <summary>
    ''' Re-editing a finished or loaded document only switches the panel and button state; no data
    ''' is reloaded.
    ''' </summary>
    Private Sub Button_EvrakDuzelt()
        FormDurumu_Ekle_SatirSil_EvrakDuzelt()
    End Sub

    ''' <summary>
    ''' Checks through sp_EB_DepoRafSec that the typed shelf exists in the selected depot. On
    ''' success it moves focus to the quantity and returns True. An unknown shelf gets a message and
    ''' the text is cleared; no dataset clears the text without a message.
    ''' </summary>
    Private Function RafGetir() As Boolean

        Dim ds As DataSet
        ' Depoda bu raf var mı?
        ds = WebServisIslem(0, "sp_EB_DepoRafSec", "@DEPO|@RAFKODU", cmbDepo.SelectedValue, txtRaf.Text)
        If Not ds Is Nothing Then
            If ds.Tables(0).Rows.Count > 0 Then
                txtMiktar.Focus()
                Return True
            Else
                MsgBox("Raf sistemde tanımlı değil!", MsgBoxStyle.Exclamation, "UYARI")
                txtRaf.Text = ""
                txtRaf.Focus()
            End If
        Else
            txtRaf.Text = ""
            txtRaf.Focus()
        End If
        Return False

    End Function

    Private Sub txtParti_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRaf.LostFocus, txtParti.LostFocus
        inputPanel1.Enabled = False
    End Sub

    Private Sub btnParti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnParti.Click
        Button_Parti()
    End Sub

    ''' <summary>
    ''' Opens the batch picker for the current stock, depot and date, and copies the chosen batch
    ''' text and lot into txtParti on OK. StokPartiGetir later resolves the lot again from the
    ''' server by that text.
    ''' </summary>
    Private Sub Button_Parti()
        Cursor.Current = Cursors.WaitCursor
        txtParti.Focus()

        ' Using disposes the dialog once it closes, whatever the result.
        Using frmParti As New frm_PartiListe()
            With frmParti
                .pstrStok = mstrStokKodu
                .pintDepo = cmbDepo.SelectedValue
                .pblnSayimIcin = False
                .pdTarih = dtpTarih.Value.Date
                .Owner = Me
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    txtParti.Text = .pstrParti
                    txtParti.Tag = .pintLot
                    txtParti.Focus()
                End If
            End With
        End Using
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub chkMiktar_Keydown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkMiktar.KeyDown
        ' Enter toggles the checkbox, which raises CheckedChanged.
        If e.KeyCode = Keys.Enter Then chkMiktar.Checked = Not chkMiktar.Checked
    End Sub

    ''' <summary>
    ''' Applies the automatic-quantity choice. The quantity panel is hidden when it is on, batch
    ''' entry stays enabled only for tracked items, the quantity goes back to 1 and focus returns to
    ''' the barcode box.
    ''' </summary>
    Private Sub chkMiktar_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMiktar.CheckedChanged
        'Barkod okutulduğunda girilecek olan miktar işaretli ise
        'miktar kısmı görünmez; aksi taktirde görünür hale getirilir...
        mblnMiktarOtomatik = chkMiktar.Checked
        pnlMiktar.Visible = Not mblnMiktarOtomatik
        pnlPartiLot.Enabled = mblnStokPartiLotTakip
        pnlRaf.Visible = True
        txtBarkod.Focus()
        txtMiktar.Text = "1"
    End Sub

    Private Sub btnRaf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRaf.Click
        Button_Raf()
    End Sub

    ''' <summary>
    ''' Opens the shelf picker filtered by depot, stock and batch text, and writes the chosen shelf
    ''' into txtRaf on OK. This path does not call RafGetir.
    ''' </summary>
    Private Sub Button_Raf()

        Cursor.Current = Cursors.WaitCursor
        txtParti.Focus()

        Using frmRaf As New frm_RafListe()
            With frmRaf
                .pintDepo = cmbDepo.SelectedValue
                .pstrStok = mstrStokKodu
                .pstrParti = txtParti.Text.Trim
                .Owner = Me
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    txtRaf.Text = .pstrRaf
                End If
            End With
        End Using

        Cursor.Current = Cursors.Default

    End Sub
    Private Sub txtRaf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRaf.KeyDown
        ' KeyDown fires before the pressed key changes the text, so the lookup runs on the next
        ' key (typically Enter) once 11 characters are already present. A valid shelf also posts
        ' the line straight away when automatic quantity is on.
        If txtRaf.TextLength = 11 Then
            If RafGetir() Then
                If mblnMiktarOtomatik = True Then
                    Button_Ekle()
                End If
            End If
        End If
    End Sub

    Private Sub btnBitti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBitti.Click
        Button_Bitti()
    End Sub

    Private Sub Button_Bitti()
        ' Finishing only changes the panel and button state; lines are already saved one by one in
        ' ListeyeEkle.
        FormDurumu_Sakla()
    End Sub

    Private Sub optGiris_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optGiris.CheckedChanged
        ' Focus returns to the barcode box so scanning continues after a direction change.
        txtBarkod.Focus()
    End Sub

    Private Sub cmbDepo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbDepo.KeyDown
        ' Enter in the depot combo moves to the list tab, which validates the header before line
        ' entry is enabled.
        If e.KeyCode = Keys.Enter Then
            TabControl1.SelectedIndex = 1
            txtBarkod.Focus()
        End If
    End Sub

    Private Sub chkRafSabit_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRafSabit.CheckStateChanged
        ' Unfixing the shelf clears it, so the next scan must supply its own shelf.
        If Not chkRafSabit.Checked Then txtRaf.Text = ""
    End Sub
End Class
End Namespace
