' Checks a warehouse transfer document against barcodes scanned on the device. Typing or passing a
' 13- or 16-character document number loads the document's lines from the web service into the
' STOKHAR table, which is bound to the first grid. Each scan looks up the stock, its units and,
' when needed, a batch and lot. The converted amount is then added to the OKUTULAN column of the
' line keyed by barcode, batch and lot, or to the KONTROL table shown in the second grid when no
' such line exists. The check button compares scanned against expected amounts within 0.01.
' Accepting or returning the document posts a flag through the web service, then opens the entry
' form and closes this one. The m-prefixed fields hold the current scan's state:
' BarkoddanStokGetir fills them and BarkodlaListeyiKiyasla reads them, so a stock lookup must come
' before each comparison.
Namespace TORTALIX
Public Class frm_DepoSevkKontrolPLR
    ''' <summary>
    ''' Set by the caller before the form is shown; Load copies them into the m-prefixed fields and
    ''' the labels.
    ''' </summary>
    Public pstrEvrakNo As String = ""
    Public pstrSeri As String = ""
    Public pintNo As Integer = 0
    Dim mstrSeri As String = ""
    Dim mintNo As Integer = 0
    Dim mstrEvrakNo As String = ""
    ''' <summary>
    ''' Holds the units of the last scanned stock. It is the combo box's data source, so clearing it
    ''' empties cmbBirim. It must exist before BarkodTemizle runs.
    ''' </summary>
    Dim mdsBirim As DataSet
    ''' <summary>
    ''' Document lines from the service, keyed by barcode, batch and lot. The OKUTULAN column of
    ''' each line collects the scanned amounts.
    ''' </summary>
    Dim mdsListe As DataSet
    ''' <summary>
    ''' Scanned items that matched no document line. Any row here blocks acceptance in
    ''' Button_KontrolEt.
    ''' </summary>
    Dim mdsKontrol As DataSet
    Dim mintEvrakSiraNo As Integer = 0
    ''' <summary>
    ''' True when the current stock needs a batch before it can be counted. BarkoddanStokGetir sets
    ''' it from DETAY TAKIP, and only for certain depot pairs.
    ''' </summary>
    Dim mblnStokPartiLotTakip As Boolean = False
    ''' <summary>
    ''' Stock code, default unit, unit pointer, batch and lot of the current scan. BarkodTemizle
    ''' resets them after every scan.
    ''' </summary>
    Dim mstrStokKodu As String = ""
    Dim mintBirimPntr As Integer = 0
    Dim mstrBirim As String = ""
    Dim mstrBirim1 As String = ""
    Dim mstrPartiKodu As String = ""
    Dim mintLotNo As Integer = 0
    ''' <summary>
    ''' Mirrors chkMiktar. When True, each scan is counted at once with the amount in txtMiktar,
    ''' which BarkodTemizle resets to 1.
    ''' </summary>
    Dim mblnMiktarOtomatik As Boolean = False

    Public Sub New()


        InitializeComponent()
        ' Eklenen kod, yeniden boyutlandırma için
        WindowState = intWindowsState
    End Sub

    Private Sub frm_DepoSevkKontrol_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F3 goes through the same confirmation as the exit button.
        If e.KeyCode = Keys.F3 Then Button_Cikis()
    End Sub

    Private Sub frm_DepoSevkKontrol_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The units table is built before Temizle because BarkodTemizle clears mdsBirim, and that
        ' call would fail while it is still Nothing.
        GridKolonHazirla()
        DatasetTabloHazirlaBirim()
        Temizle()
        mstrEvrakNo = pstrEvrakNo
        mstrSeri = pstrSeri
        mintNo = pintNo
        ' Assigning the text raises txtEvrakNo_TextChanged. With 13 or 16 characters, that event
        ' loads the document list before the labels below are filled.
        txtEvrakNo.Text = mstrEvrakNo
        ' FlagGuncelle later sends these label texts as @EVRAKNO and @EVRAKSERI.
        lblTxtEvrakNo.Text = mintNo
        lblTxtEvrakSeri.Text = mstrSeri
    End Sub

    ''' <summary>
    ''' Builds matching column styles for both grids. Grid cell indices depend on the order of the
    ''' Add calls. In the first grid the order is barcode 0, stock code 1, unit 2, amount 3, scanned
    ''' 4, batch 5 and lot 6. The second grid has the same order without the scanned column. The
    ''' KeyUp handlers read keys by these indices.
    ''' </summary>
    Private Sub GridKolonHazirla()
        Try
            Dim clr As Color
            clr = pclrAlternate
            grdTableStyleGelen.GridColumnStyles.Clear()
            grdTableStyleFazla.GridColumnStyles.Clear()

            Dim kolon3 As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            Dim kolon4 As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With kolon3
                .Owner = grdGelenListe
                .HeaderText = "Barkod"
                .MappingName = "BARKOD"
                ' A width of zero hides the barcode while keeping it at column index 0, where the
                ' KeyUp handlers read it.
                .Width = 0
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            With kolon4
                .Owner = grdFazlaListe
                .HeaderText = "Barkod"
                .MappingName = "BARKOD"
                .Width = 0
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            grdTableStyleGelen.GridColumnStyles.Add(kolon3)
            grdTableStyleFazla.GridColumnStyles.Add(kolon4)

            Dim kolon1 As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            Dim kolon2 As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With kolon1
                .Owner = grdGelenListe
                .HeaderText = "Stok kodu"
                .MappingName = "STOK KODU"
                ' Widths are percentages of the grid width. For example, a 240-pixel grid gives a
                ' stock code column of 240 * 30 / 100 = 72 pixels.
                .Width = grdGelenListe.Width * 30 / 100
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            With kolon2
                .Owner = grdFazlaListe
                .HeaderText = "Stok kodu"
                .MappingName = "STOK KODU"
                .Width = grdFazlaListe.Width * 35 / 100
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            grdTableStyleGelen.GridColumnStyles.Add(kolon1)
            grdTableStyleFazla.GridColumnStyles.Add(kolon2)

            Dim kolon6 As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            Dim kolon12 As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With kolon6
                .Owner = grdGelenListe
                .HeaderText = "Br."
                .MappingName = "BIRIM"
                .Width = grdGelenListe.Width * 8 / 100
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            With kolon12
                .Owner = grdFazlaListe
                .HeaderText = "Br."
                .MappingName = "BIRIM"
                .Width = grdFazlaListe.Width * 10 / 100
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With

            grdTableStyleGelen.GridColumnStyles.Add(kolon6)
            grdTableStyleFazla.GridColumnStyles.Add(kolon12)

            Dim kolon5 As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            Dim kolon9 As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            Dim kolon11 As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With kolon5
                .Owner = grdGelenListe
                .HeaderText = "Miktar"
                .MappingName = "MIKTAR"
                .Format = "#,##0.0000"
                .Width = grdGelenListe.Width * 30 / 100
                .Alignment = HorizontalAlignment.Right
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            With kolon9
                .Owner = grdGelenListe
                .HeaderText = "Okutulan"
                .MappingName = "OKUTULAN"
                .Format = "#,##0.0000"
                .Width = grdGelenListe.Width * 30 / 100
                .Alignment = HorizontalAlignment.Right
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            grdTableStyleGelen.GridColumnStyles.Add(kolon5)
            grdTableStyleGelen.GridColumnStyles.Add(kolon9)
            With kolon11
                .Owner = grdFazlaListe
                .HeaderText = "Miktar"
                .MappingName = "MIKTAR"
                .Format = "#,##0.0000"
                .Width = grdFazlaListe.Width * 35 / 100
                .Alignment = HorizontalAlignment.Right
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            grdTableStyleFazla.GridColumnStyles.Add(kolon11)

            Dim kolon7 As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            Dim kolon13 As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With kolon7
                .Owner = grdGelenListe
                .HeaderText = "Parti"
                .MappingName = "PARTI KODU"
                .Width = grdGelenListe.Width * 20 / 100
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            With kolon13
                .Owner = grdFazlaListe
                .HeaderText = "Parti"
                .MappingName = "PARTI KODU"
                .Width = grdFazlaListe.Width * 20 / 100
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            grdTableStyleGelen.GridColumnStyles.Add(kolon7)
            grdTableStyleFazla.GridColumnStyles.Add(kolon13)

            Dim kolon8 As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            Dim kolon10 As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With kolon8
                .Owner = grdGelenListe
                .HeaderText = "Lot"
                .MappingName = "LOT NO"
                .Width = grdGelenListe.Width * 15 / 100
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With
            With kolon10
                .Owner = grdFazlaListe
                .HeaderText = "Lot"
                .MappingName = "LOT NO"
                .Width = grdFazlaListe.Width * 15 / 100
                .AlternatingBackColor = clr
                .ReadOnly = True
            End With

            grdTableStyleGelen.GridColumnStyles.Add(kolon8)
            grdTableStyleFazla.GridColumnStyles.Add(kolon10)

            ' These mapping names must match the table names set in EvrakListeGetir and
            ' DatasetTabloHazirla, or the styles are not applied.
            grdTableStyleGelen.MappingName = "STOKHAR"
            grdTableStyleFazla.MappingName = "KONTROL"

        Catch ex As Exception
            MsgBox("Hata! Blok:GridKolonHazirla" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    Private Sub Temizle()
        ' Returns without resetting anything when VersiyonKontrol reports False or pblnGuncelle is
        ' set.
        If VersiyonKontrol() = False Then Exit Sub
        If pblnGuncelle = True Then Exit Sub
        mintEvrakSiraNo = 0
        txtEvrakNo.Enabled = True
        btnKontrolEt.Enabled = False
        btnTeslimAl.Enabled = False
        btnIadeEt.Enabled = False
        grdGelenListe.DataSource = Nothing
        grdFazlaListe.DataSource = Nothing
        TabControl1.SelectedIndex = 0
        ' Immediately overridden by BarkodTemizle below, which makes the panel visible again.
        pnlPartiLot.Visible = pblnPartiLotTakip
        BarkodTemizle()
    End Sub

    ''' <summary>
    ''' Resets the scan state after every scan, whether it was counted or rejected. It clears the
    ''' fields filled by BarkoddanStokGetir and StokPartiGetir, restores the amount to 1, and
    ''' returns focus to the barcode box.
    ''' </summary>
    Private Sub BarkodTemizle()
        mblnStokPartiLotTakip = False
        ' The amount panel is hidden in automatic mode, because every scan then counts as the
        ' current amount.
        pnlMiktar.Visible = Not mblnMiktarOtomatik
        pnlPartiLot.Visible = True
        ' The batch panel stays disabled until a scanned stock turns out to need a batch.
        pnlPartiLot.Enabled = False
        txtBarkod.Enabled = True
        mstrStokKodu = ""
        mstrBirim1 = ""
        mintBirimPntr = 0
        mstrBirim = ""
        mstrPartiKodu = ""
        mintLotNo = 0
        mdsBirim.Clear()
        txtMiktar.Text = "1"
        txtBarkod.Text = ""
        txtParti.Text = ""
        txtParti.Tag = 0
        pnlMiktar.Enabled = False
        ' Drops the highlight left on the document grid by the previous match.
        If grdGelenListe.CurrentRowIndex > -1 Then grdGelenListe.UnSelect(grdGelenListe.CurrentRowIndex)
        Cursor.Current = Cursors.Default
        txtBarkod.Focus()
    End Sub

    ''' <summary>
    ''' Loads the lines of the document number in txtEvrakNo and binds both grids. On any failure it
    ''' clears the number and labels so the user can type a new one.
    ''' </summary>
    Private Sub EvrakListeGetir()
        ' Fresh datasets discard all scanned amounts and extra rows from a previously loaded
        ' document.
        mdsListe = New DataSet
        mdsKontrol = New DataSet
        DatasetTabloHazirla()
        txtEvrakNo.Enabled = True
        Try
            Dim strEvrakNo As String = txtEvrakNo.Text
            Dim params As String = ""
            Dim paramsDeger() As Object

            ReDim paramsDeger(0)
            params &= "@EVRAKNO" : paramsDeger(0) = strEvrakNo
            btnKontrolEt.Enabled = False
            TabControl1.SelectedIndex = 0
            grdGelenListe.DataSource = Nothing
            grdFazlaListe.DataSource = Nothing
            Try
                ' The service result replaces mdsListe, so the STOKHAR schema built just above is
                ' not used for the document lines. The KONTROL table in mdsKontrol keeps its
                ' schema.
                mdsListe = WebServisIslem(0, "sp_EB_DepoNakliyeEvrakDetaySec_TA", params, paramsDeger)
            Catch ex As Exception
                MsgBox("Sunucuya ulaşılamadı!", MsgBoxStyle.Exclamation, "UYARI")
                txtEvrakNo.Text = ""
                lblTxtEvrakSeri.Text = ""
                lblTxtEvrakNo.Text = ""
                txtEvrakNo.Focus()
                Exit Sub
            End Try

            If Not mdsListe Is Nothing Then
                With mdsListe.Tables(0)
                    ' Renamed so the grid's STOKHAR table style applies to it.
                    .TableName = "STOKHAR"
                    ' The same three-part key as KONTROL, so Contains and Find can take one key
                    ' array. If the result holds two rows with the same barcode, batch and lot,
                    ' setting the key throws, and the outer Catch clears the form.
                    .PrimaryKey = New DataColumn() {.Columns("BARKOD"), .Columns("PARTI KODU"), .Columns("LOT NO")}
                    ' An empty document leaves the check button disabled.
                    If .Rows.Count > 0 Then btnKontrolEt.Enabled = True
                    Dim Dview As DataView
                    Dview = mdsListe.Tables(0).DefaultView
                    Dview.AllowDelete = False
                    grdGelenListe.DataSource = Dview
                    ' The document number is locked once its lines are shown; exit or return
                    ' unlocks it through Temizle.
                    txtEvrakNo.Enabled = False
                    txtBarkod.Focus()
                End With
            Else
                MsgBox("Hata! Blok:EvrakListeGetir" & vbCrLf & "Mesaj:Sorgu hatası", MsgBoxStyle.Information, "BİLGİ")
                txtEvrakNo.Text = ""
                lblTxtEvrakSeri.Text = ""
                lblTxtEvrakNo.Text = ""
                txtEvrakNo.Focus()
            End If
            ' mdsKontrol is always created at the start of this method, so the extra-items grid is
            ' bound to the empty KONTROL table here.
            If Not mdsKontrol Is Nothing Then
                Dim Dview As DataView
                Dview = mdsKontrol.Tables(0).DefaultView
                Dview.AllowDelete = False
                grdFazlaListe.DataSource = Dview
            End If
        Catch ex As Exception
            MsgBox("Hata! Blok:EvrakListeGetir" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            txtEvrakNo.Text = ""
            lblTxtEvrakSeri.Text = ""
            lblTxtEvrakNo.Text = ""
            txtEvrakNo.Focus()
        End Try
    End Sub

    Private Sub DatasetTabloHazirlaBirim()
        mdsBirim = New DataSet
        mdsBirim.Tables.Add("BIRIM")
        With mdsBirim.Tables(0)
            ' BIRIMPNTR holds the unit slot number, 1 to 4, and becomes cmbBirim.SelectedValue.
            .Columns.Add("BIRIMPNTR", System.Type.GetType("System.Int32")).DefaultValue = 0
            .Columns.Add("BIRIM", System.Type.GetType("System.String")).DefaultValue = ""
        End With
        cmbBirim.DataSource = mdsBirim.Tables(0)
        cmbBirim.DisplayMember = "BIRIM"
        cmbBirim.ValueMember = "BIRIMPNTR"
    End Sub

    ''' <summary>
    ''' Builds the STOKHAR and KONTROL tables in the new datasets. Both are keyed by barcode, batch
    ''' and lot.
    ''' </summary>
    Private Sub DatasetTabloHazirla()
        Try
            mdsListe.Tables.Add("STOKHAR")
            With mdsListe.Tables("STOKHAR")
                .Columns.Add("EVRAK NO", System.Type.GetType("System.String"))
                .Columns.Add("TARIH", System.Type.GetType("System.DateTime"))
                .Columns.Add("BELGE NO", System.Type.GetType("System.String"))
                .Columns.Add("BELGE TARIHI", System.Type.GetType("System.DateTime"))
                .Columns.Add("KAYNAK DEPO", System.Type.GetType("System.Byte"))
                .Columns.Add("HEDEF DEPO", System.Type.GetType("System.Byte"))
                .Columns.Add("SATIR NO", System.Type.GetType("System.Int32"))
                .Columns.Add("BARKOD", System.Type.GetType("System.String"))
                .Columns.Add("STOK KODU", System.Type.GetType("System.String"))
                .Columns.Add("STOK ADI", System.Type.GetType("System.String"))
                .Columns.Add("PARTI KODU", System.Type.GetType("System.String"))
                .Columns.Add("LOT NO", System.Type.GetType("System.Int32"))
                .Columns.Add("BIRIM", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("BIRIMPNTR", System.Type.GetType("System.Byte")).DefaultValue = 1
                .Columns.Add("MIKTAR", System.Type.GetType("System.Double")).DefaultValue = 0.0
                .Columns.Add("OKUTULAN", System.Type.GetType("System.Double")).DefaultValue = 0.0
                .Columns.Add("SEVK NEDENI", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("NEDEN ACIKLAMA", System.Type.GetType("System.String")).DefaultValue = ""
                .PrimaryKey = New DataColumn() {.Columns("BARKOD"), .Columns("PARTI KODU"), .Columns("LOT NO")}
            End With
            ' The column order of KONTROL matters, because BarkodlaListeyiKiyasla adds rows by
            ' position: barcode, stock code, batch, lot, unit, unit pointer, amount.
            mdsKontrol.Tables.Add("KONTROL")
            With mdsKontrol.Tables("KONTROL")
                .Columns.Add("BARKOD", System.Type.GetType("System.String"))
                .Columns.Add("STOK KODU", System.Type.GetType("System.String"))
                .Columns.Add("PARTI KODU", System.Type.GetType("System.String"))
                .Columns.Add("LOT NO", System.Type.GetType("System.Int32"))
                .Columns.Add("BIRIM", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("BIRIMPNTR", System.Type.GetType("System.Byte")).DefaultValue = 1
                .Columns.Add("MIKTAR", System.Type.GetType("System.Double")).DefaultValue = 0.0
                .PrimaryKey = New DataColumn() {.Columns("BARKOD"), .Columns("PARTI KODU"), .Columns("LOT NO")}
            End With
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirla" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    Private Sub txtBarkod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBarkod.KeyDown
        If e.KeyCode = Keys.Enter Then BarkodOkundu()
    End Sub

    ''' <summary>
    ''' Handles a completed scan in txtBarkod. It keeps the first 13 characters as the barcode and
    ''' treats any remaining text as the batch. It then looks up the stock and decides whether to
    ''' wait for a batch or amount, or to count the scan straight away.
    ''' </summary>
    Private Sub BarkodOkundu()
        Dim strBarkod As String
        Dim strNot As String
        strBarkod = ""
        strNot = ""
        ' Input shorter than 13 characters is discarded without any message.
        If txtBarkod.TextLength >= 13 Then
            strBarkod = txtBarkod.Text.Substring(0, 13)
        Else
            BarkodTemizle()
            Exit Sub
        End If
        ' A longer scan carries the batch after the barcode. For example, a 17-character input
        ' gives a 13-character barcode, and the last 4 characters go to txtParti.
        If txtBarkod.TextLength > 13 Then strNot = txtBarkod.Text.Substring(13)
        txtBarkod.Text = strBarkod
        If BarkoddanStokGetir() Then
            If mblnStokPartiLotTakip Then
                pnlPartiLot.Enabled = True
                ' With a batch already supplied, focus moves to the amount. The method continues
                ' only in automatic mode; otherwise the user confirms with Enter or OK.
                If strNot <> "" Then
                    txtParti.Text = strNot
                    txtMiktar.Focus()
                    If Not mblnMiktarOtomatik Then Exit Sub
                Else
                    ' A batch-tracked stock without a batch in the scan waits for the user to
                    ' enter one.
                    txtParti.Text = ""
                    txtParti.Focus()
                    Exit Sub
                End If
            Else
                pnlPartiLot.Enabled = False
            End If
            ' Automatic mode counts the scan at once. Manual mode waits for the amount and for
            ' Button_Tamam.
            If mblnMiktarOtomatik Then
                BarkodlaListeyiKiyasla()
                BarkodTemizle()
            Else
                txtMiktar.Focus()
            End If
        Else
            BarkodTemizle()
        End If
    End Sub

    ''' <summary>
    ''' Adds the current scan to the document list or to the extra-items list. It reads the stock,
    ''' unit and batch state left by BarkoddanStokGetir, and runs StokPartiGetir first so that
    ''' mstrPartiKodu and mintLotNo hold the verified batch.
    ''' </summary>
    Private Sub BarkodlaListeyiKiyasla()
        Cursor.Current = Cursors.WaitCursor
        Try
            Dim strBarkod As String = txtBarkod.Text
            If mblnStokPartiLotTakip Then
                ' An unknown or empty batch stops the scan before anything is counted;
                ' StokPartiGetir has already shown the message.
                If StokPartiGetir() = False Then
                    Exit Sub
                End If
            End If
            Dim dblMiktar As Double
            Dim drBarkod As DataRow
            Dim drFazla As DataRow
            Dim intListerowIndex As Integer
            Dim intBarkodRowIndex As Integer
            Dim blnSatirVar As Boolean
            Dim objBarkod As Object()
            dblMiktar = Convert.ToDouble(txtMiktar.Text)
            ' MiktarHesapla2 receives the stock code, the unit pointer chosen in cmbBirim, the
            ' typed amount and the stock's default unit pointer. Its result is rounded to four
            ' decimals through FormatNumber, so a result below 0.00005 rounds to zero and is
            ' rejected below.
            dblMiktar = FormatNumber(MiktarHesapla2(mstrStokKodu, cmbBirim.SelectedValue, dblMiktar, mintBirimPntr), 4)
            If dblMiktar = 0 Then
                Cursor.Current = Cursors.Default
                MsgBox("Miktar sıfır olamaz!", MsgBoxStyle.Exclamation, "UYARI")
                Exit Sub
            End If
            ' The key order matches the primary keys: barcode, batch, lot. For a stock without
            ' batch tracking, the batch is "" and the lot is 0, so only document lines with those
            ' values match.
            ReDim objBarkod(2)
            objBarkod(0) = strBarkod
            objBarkod(1) = mstrPartiKodu
            objBarkod(2) = mintLotNo

            If Not mdsListe Is Nothing Then
                If mdsListe.Tables(0).Rows.Contains(objBarkod) Then
                    TabControl1.SelectedIndex = 0
                    drBarkod = mdsListe.Tables(0).Rows.Find(objBarkod)
                    With drBarkod
                        ' Scans add up. For example, three scans of 2 give an OKUTULAN of 6, which
                        ' Button_KontrolEt then compares with MIKTAR.
                        .Item("OKUTULAN") += dblMiktar
                    End With
                    intBarkodRowIndex = mdsListe.Tables(0).Rows.IndexOf(drBarkod)
                    grdGelenListe.Select(intBarkodRowIndex)
                    grdGelenListe.CurrentRowIndex = intBarkodRowIndex
                    Exit Sub
                End If
            End If
            ' A scan with no matching document line goes to the extra-items tab. It is summed
            ' there the same way, or added as a new row.
            TabControl1.SelectedIndex = 1
            intListerowIndex = 0
            blnSatirVar = False
            If mdsKontrol.Tables(0).Rows.Contains(objBarkod) Then
                drFazla = mdsKontrol.Tables(0).Rows.Find(objBarkod)
                With drFazla
                    .Item("MIKTAR") += dblMiktar
                End With
            Else
                drFazla = mdsKontrol.Tables(0).Rows.Add(strBarkod, mstrStokKodu, objBarkod.GetValue(1), objBarkod.GetValue(2), mstrBirim, mintBirimPntr, dblMiktar)
            End If
            intListerowIndex = mdsKontrol.Tables(0).Rows.IndexOf(drFazla)
            ' The previous highlight is cleared so that only the affected row is selected.
            If grdFazlaListe.CurrentRowIndex > -1 Then grdFazlaListe.UnSelect(grdFazlaListe.CurrentRowIndex)
            grdFazlaListe.UnSelect(intListerowIndex)
            grdFazlaListe.Select(intListerowIndex)
            grdFazlaListe.CurrentRowIndex = intListerowIndex

        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:BarkodlaListeyiKıyasla" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try

    End Sub

    ''' <summary>
    ''' Looks up the stock for the barcode in txtBarkod and fills the scan state: stock code, unit
    ''' list, default unit pointer and batch-tracking flag. It returns True only when a stock row
    ''' was found and read without error. When the service returns Nothing, it returns False without
    ''' a message.
    ''' </summary>
    Private Function BarkoddanStokGetir() As Boolean
        mblnStokPartiLotTakip = False
        mstrStokKodu = ""
        mstrPartiKodu = ""
        mintLotNo = 0

        Dim ds As DataSet
        Dim params As String = ""
        Dim paramsDeger() As Object

        ReDim paramsDeger(0)

        params &= "@BARKOD" : paramsDeger(0) = txtBarkod.Text
        ds = WebServisIslem(0, "sp_EB_BarkoddanStokSec", params, paramsDeger)
        If Not ds Is Nothing Then
            If ds.Tables(0).Rows.Count > 0 Then
                Try
                    Dim dr As DataRow
                    With ds.Tables(0).Rows(0)
                        mstrStokKodu = .Item("STOK KODU")
                        mdsBirim.Clear()
                        ' Each non-blank column from BIRIM1 to BIRIM4 becomes a combo entry valued
                        ' by its slot number. For example, BIRIM1 "AD", a blank BIRIM2 and BIRIM3
                        ' "KOLI" give entries 1 and 3.
                        For intBirimSira As Integer = 1 To 4
                            If Not ((.Item("BIRIM" & intBirimSira.ToString)).ToString.Trim = "") Then
                                dr = mdsBirim.Tables(0).NewRow()
                                dr("BIRIMPNTR") = intBirimSira
                                dr("BIRIM") = .Item("BIRIM" & intBirimSira.ToString)
                                mdsBirim.Tables(0).Rows.Add(dr)
                            End If
                        Next
                        mstrBirim1 = .Item("BIRIM1")
                        mstrBirim = .Item("BIRIM")
                        mintBirimPntr = .Item("BIRIM PNTR")
                        ' A pointer of 0 falls back to the first unit slot.
                        If mintBirimPntr = 0 Then mintBirimPntr = 1
                        cmbBirim.SelectedValue = mintBirimPntr
                        pnlMiktar.Enabled = True
                        ' Only a DETAY TAKIP value of 2 requires a batch.
                        mblnStokPartiLotTakip = (.Item("DETAY TAKIP") = 2)
                        ' Reads the first document line, so this needs a loaded document with at
                        ' least one line. Otherwise the access fails, and the Catch shows an error
                        ' and returns False.
                        With mdsListe.Tables(0).Rows(0)
                            ' When both the source and the target depot are among 19, 54 and 20,
                            ' the batch requirement is dropped for this scan.
                            If (.Item("KAYNAK DEPO") = 19 Or .Item("KAYNAK DEPO") = 54 Or .Item("KAYNAK DEPO") = 20) AndAlso (.Item("HEDEF DEPO") = 19 Or .Item("HEDEF DEPO") = 54 Or .Item("HEDEF DEPO") = 20) Then mblnStokPartiLotTakip = False
                        End With
                        Return True
                    End With
                Catch ex As Exception
                    MsgBox("Hata! Blok:BarkoddanStokGetir" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
                    Return False
                End Try
            Else
                MsgBox("Stok bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            End If
        End If
        Return False
    End Function

    Private Sub btnKontrolEt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKontrolEt.Click
        Button_KontrolEt()
    End Sub

    ''' <summary>
    ''' Checks the scanned counts and sets which of the accept and return buttons are enabled. It
    ''' returns True only when there are no extra items, the document has at least one line, and
    ''' every line's scanned amount is within 0.01 of its expected amount.
    ''' </summary>
    Private Function Button_KontrolEt() As Boolean
        btnTeslimAl.Enabled = False
        btnIadeEt.Enabled = False
        If mdsKontrol Is Nothing Then Return False
        ' Any extra item blocks acceptance, even when every document line matches.
        If mdsKontrol.Tables(0).Rows.Count > 0 Then
            btnIadeEt.Enabled = True
            TabControl1.SelectedIndex = 1
            MsgBox("Fazla stok girişi var.", MsgBoxStyle.Exclamation, "UYARI")
            Return False
        End If
        TabControl1.SelectedIndex = 0
        If mdsListe Is Nothing Then Return False
        If mdsListe.Tables(0).Rows.Count = 0 Then
            Return False
        End If

        ' Stops at the first line outside the tolerance and reports only that one.
        For intSira As Integer = 0 To mdsListe.Tables(0).Rows.Count - 1
            Dim dblMiktar As Double = mdsListe.Tables(0).Rows(intSira)("OKUTULAN")
            Dim dblGercekMiktar As Double = mdsListe.Tables(0).Rows(intSira)("MIKTAR")
            Dim dblFark As Double
            dblFark = dblMiktar - dblGercekMiktar

            ' For example, MIKTAR 10 and OKUTULAN 10.005 differ by 0.005 and pass, while OKUTULAN
            ' 10.02 is reported as an excess and OKUTULAN 9.98 as a shortage.
            If dblFark > 0.01 Then
                MsgBox("Fazla stok girişi var.", MsgBoxStyle.Exclamation, "UYARI")
                btnIadeEt.Enabled = True
                Return False
            ElseIf dblFark < (-1 * 0.01) Then
                MsgBox("Eksik stok girişi var.", MsgBoxStyle.Exclamation, "UYARI")
                btnIadeEt.Enabled = True
                Return False
            End If
        Next
        ' Acceptance is enabled only after a complete check with no differences.
        btnTeslimAl.Enabled = True
        Return True
    End Function

    Private Sub btnIadeEt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIadeEt.Click
        Button_IadeEt()
    End Sub

    Private Sub Button_IadeEt()
        If FlagGuncelle(False) Then
            EvrakHareketleri(1, 4, txtEvrakNo.Text, 0, "", "")
            txtEvrakNo.Text = ""
            lblTxtEvrakSeri.Text = ""
            lblTxtEvrakNo.Text = ""
            Temizle()
            mstrEvrakNo = ""
            Dim frm_DepSevkKntrGiris As New frm_DepoSevkKontrolGirisPLR
            frm_DepSevkKntrGiris.Show()
            Me.Close()
        End If
    End Sub

    Private Sub btnTeslimAl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTeslimAl.Click
        Button_TeslimAl()
    End Sub

    ''' <summary>
    ''' Accepts the document after repeating the check. After a successful post it sends the
    ''' notification mails and returns to the entry form.
    ''' </summary>
    Private Sub Button_TeslimAl()
        ' The Enabled test works as a guard, and the button is disabled at once, so a second press
        ' during processing does nothing.
        If btnTeslimAl.Enabled = False Then Exit Sub
        btnTeslimAl.Enabled = False
        If VersiyonKontrol() = False Then Exit Sub
        If pblnGuncelle = True Then Exit Sub
        ' Repeats the full check here rather than trusting the earlier button state, in case scans
        ' changed after the last check.
        If Button_KontrolEt() = False Then Exit Sub
        btnTeslimAl.Enabled = False
        Cursor.Current = Cursors.WaitCursor
        If FlagGuncelle(True) Then
            MsgBox("Teslim alındı!", MsgBoxStyle.Information, "BİLGİ")
            ' Called only after the post succeeded, with the same document number.
            EvrakHareketleri(1, 3, txtEvrakNo.Text, 0, "", "")
            Call GenelParametreler()
            Dim strEvrakNo As String = txtEvrakNo.Text & " no'lu depolararası sevk fişi DEPO-" & txtEvrakNo.Text & " olarak kaydedilmiştir."
            strEvrakNo &= "<BR><BR>Not:Otomatik maildir.Lütfen cevap yazmayınız."
            ' Mail failures are swallowed, so the acceptance already saved stays in place and the
            ' form still moves on.
            Try
                If pstrGnParDepoMail.GetLength(0) <> 0 Then
                    MailGonder(pstrGnParMailFromAdmin, pstrGnParDepoMail, "Depolararası Sevk Fişi : DEPO - " & txtEvrakNo.Text, strEvrakNo, Nothing)
                End If
            Catch ex As Exception

            End Try

            ' The second mail, with the full line table, goes only when recipients are configured
            ' and the document's target depot is in the configured list.
            If pstrGnParDepoSevkNedenMail.GetLength(0) <> 0 Then
                If NedenBelirtilmis() Then
                    Dim strMailData As String = MailHazirla(txtEvrakNo.Text)
                    Try
                        MailGonder(pstrGnParMailFromAdmin, pstrGnParDepoSevkNedenMail, "Depolararası Sevk Fişi : DEPO - " & txtEvrakNo.Text, strMailData, Nothing)
                    Catch ex As Exception

                    End Try
                End If
            End If
            btnTeslimAl.Enabled = True
            Dim frmDepoSevkKntrlGiris As New frm_DepoSevkKontrolGirisPLR
            frmDepoSevkKntrlGiris.Show()
            Me.Close()
            Exit Sub
        Else
            Cursor.Current = Cursors.Default
            MsgBox("Hata! İşlem iptal edildi." & vbCrLf & "Blok:Button_TeslimAl", MsgBoxStyle.Critical, "HATA")
        End If
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Returns True when the first line's HEDEF DEPO, as text, equals one of the comma-separated
    ''' entries in pstrGnParDepoSevkNeden. For example, "3,7" with a target depot of 7 gives True.
    ''' An empty setting splits into one empty entry and gives False.
    ''' </summary>
    Private Function NedenBelirtilmis() As Boolean
        Dim strNedenler As String() = pstrGnParDepoSevkNeden.Split(New Char() {","c})

        If Not strNedenler Is Nothing AndAlso strNedenler(0) <> "" Then
            For intSira As Integer = 0 To strNedenler.GetUpperBound(0)
                If mdsListe.Tables(0).Rows(0)("HEDEF DEPO").ToString = strNedenler(intSira) Then
                    Return True
                End If
            Next
        End If
        Return False
    End Function


    Private Function FlagGuncelle(ByVal blnTeslim As Boolean) As Boolean

        Try
            Dim ds As DataSet
            Dim params As String = ""
            Dim paramsDeger() As Object

            ReDim paramsDeger(5)

            ' Parameter names are joined with "|" and their values sit at the same positions in
            ' paramsDeger, so both must stay in the same order.
            params &= "@EVRAKSERI" : paramsDeger(0) = lblTxtEvrakSeri.Text
            params &= "|@EVRAKNO" : paramsDeger(1) = lblTxtEvrakNo.Text
            params &= "|@BELGENO" : paramsDeger(2) = txtEvrakNo.Text
            params &= "|@FLAG" : paramsDeger(3) = IIf(blnTeslim = True, 1, 0)
            params &= "|@IADEMI" : paramsDeger(4) = IIf(blnTeslim = True, 0, 1)
            params &= "|@USERNO" : paramsDeger(5) = pintUserNo

            ds = WebServisIslem(1, "sp_EB_DepoNakliyeEvrakSakla", params, paramsDeger)
            If Not ds Is Nothing Then
                With ds.Tables(0).Rows(0)
                    If .Item(0) > 0 Then
                        FlagGuncelle = True
                        Exit Function
                    Else
                        FlagGuncelle = False
                        Exit Function
                    End If
                End With
            End If
        Catch ex As Exception
            MsgBox("Hata! İşlem iptal edildi." & vbCrLf & "Blok:FlagGuncelle" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            FlagGuncelle = False
        End Try
    End Function

    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Button_Cikis()
    End Sub

    ''' <summary>
    ''' After confirmation it clears the document and scan state, closes this form and brings the
    ''' main form back to the front.
    ''' </summary>
    Private Sub Button_Cikis()
        Dim rtErr As MsgBoxResult
        rtErr = MsgBox("Çıkmak istediğinize emin misiniz?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Çıkış")
        If rtErr = vbYes Then
            txtEvrakNo.Text = ""
            lblTxtEvrakSeri.Text = ""
            lblTxtEvrakNo.Text = ""
            Temizle()
            mstrEvrakNo = ""
            Me.Close()
            frm_Main1.Activate()
        End If
    End Sub

    Private Sub btnTamam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTamam.Click
        Button_Tamam()
    End Sub

    ''' <summary>
    ''' Runs only when exactly 13 characters are present. BarkodOkundu trims the scan to that length
    ''' before waiting for an amount or batch.
    ''' </summary>
    Private Sub Button_Tamam()
        If txtBarkod.TextLength = 13 Then
            BarkodlaListeyiKiyasla()
            BarkodTemizle()
        End If
    End Sub

    Private Sub txtMiktar_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.GotFocus
        inputPanel1.Enabled = True
        txtMiktar.Select(0, txtMiktar.TextLength)
    End Sub

    ''' <summary>
    ''' Keeps the amount text a usable positive number, and enables OK only when it parses to more
    ''' than 0. An empty box or a lone comma becomes "1". A leading zero in a two-character value is
    ''' dropped, so "05" becomes "5". A second comma removes the last character, so "1,2," becomes
    ''' "1,2". Changing Text inside the handler raises the event again.
    ''' </summary>
    Private Sub txtMiktar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.TextChanged
        With Me.txtMiktar
            If .TextLength = 0 Or .Text = "," Then
                .Text = 1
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

            Dim dblMiktar As Double = 0.0
            btnTamam.Enabled = False

            Try
                dblMiktar = Convert.ToDouble(.Text)
                If dblMiktar > 0.0 Then
                    btnTamam.Enabled = True
                End If
            Catch ex As Exception
            End Try
        End With
    End Sub

    Private Sub txtParti_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtParti.GotFocus
        inputPanel1.Enabled = True
    End Sub

    Private Sub txtMiktar_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMiktar.KeyPress
        ' RestrictTxtDecimal decides from the character code whether the key is swallowed.
        e.Handled = RestrictTxtDecimal(Asc(e.KeyChar))
    End Sub

    Private Sub txtMiktar_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMiktar.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Button_Tamam()
            Case Keys.Escape
                ' Escape shows or hides the on-screen keyboard.
                inputPanel1.Enabled = Not inputPanel1.Enabled

        End Select
    End Sub

    Private Sub txtMiktar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.LostFocus
        inputPanel1.Enabled = False
    End Sub

    Private Sub grdGelenListe_CurrentCellChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdGelenListe.CurrentCellChanged
        ' Selects the whole row whenever the current cell moves.
        grdGelenListe.Select(grdGelenListe.CurrentCell.RowNumber)
    End Sub

    ''' <summary>
    ''' Backspace on a document line resets its scanned amount to zero after confirmation. The row
    ''' key is read from grid cells 0, 5 and 6, in the column order set in GridKolonHazirla.
    ''' </summary>
    Private Sub grdGelenListe_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdGelenListe.KeyUp
        If grdGelenListe.CurrentRowIndex > -1 AndAlso e.KeyCode = Keys.Back Then
            Dim drBarkod As DataRow
            Dim intRow As Integer = grdGelenListe.CurrentRowIndex
            Dim strBarkod As String = grdGelenListe(intRow, 0)
            ' Cell 1 is the stock code column; its value is shown in the prompt.
            Dim strStokAdi As String = grdGelenListe(intRow, 1)
            Dim strPartiKodu As String = grdGelenListe(intRow, 5)
            Dim intLotNo As Integer = grdGelenListe(intRow, 6)
            Dim objKey As Object() = New Object(2) {}
            objKey(0) = strBarkod
            objKey(1) = strPartiKodu
            objKey(2) = intLotNo
            drBarkod = Nothing
            Try
                drBarkod = mdsListe.Tables(0).Rows.Find(objKey)
                If MsgBox(strStokAdi & " için okutulan miktar sıfırlansın mı?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Miktar Sıfırla") = vbYes Then
                    drBarkod("OKUTULAN") = 0.0
                End If
            Catch ex As Exception
                ' A failed lookup, for example when no row has this key, ends here instead of
                ' changing any row.
                MsgBox(strStokAdi & " için okutulan miktar sıfırlanamadı!", MsgBoxStyle.Exclamation, "UYARI")
            End Try
            BarkodTemizle()
        End If
    End Sub

    Private Sub grdFazlaListe_CurrentCellChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdFazlaListe.CurrentCellChanged
        grdFazlaListe.Select(grdFazlaListe.CurrentCell.RowNumber)
    End Sub

    Private Sub cmbBirim_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbBirim.KeyDown
        If e.KeyCode = Keys.Enter Then
            Button_Tamam()
        End If
    End Sub

    ''' <summary>
    ''' Backspace on an extra item deletes it without asking. The key comes from cells 0, 4 and 5 of
    ''' the shorter column order of this grid. Removing every extra row is what lets
    ''' Button_KontrolEt pass its first test.
    ''' </summary>
    Private Sub grdFazlaListe_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdFazlaListe.KeyUp
        If grdFazlaListe.CurrentRowIndex > -1 AndAlso e.KeyCode = Keys.Back Then
            Dim drFazla As DataRow
            Dim intRow As Integer = grdFazlaListe.CurrentRowIndex
            Dim strBarkod As String = grdFazlaListe(intRow, 0)
            Dim strStokAdi As String = grdFazlaListe(intRow, 1)
            Dim strPartiKodu As String = grdFazlaListe(intRow, 4)
            Dim intLotNo As Integer = grdFazlaListe(intRow, 5)
            Dim objKey As Object() = New Object(2) {}
            objKey(0) = strBarkod
            objKey(1) = strPartiKodu
            objKey(2) = intLotNo
            drFazla = Nothing
            Try
                mdsKontrol.Tables(0).Rows.Find(objKey).Delete()
            Catch ex As Exception
                MsgBox(strStokAdi & " silinemedi!", MsgBoxStyle.Exclamation, "UYARI")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Builds the HTML body of the reason mail. The header comes from the first document line,
    ''' including the KAYNAK DEPO ADI and HEDEF DEPO ADI columns returned by the service. Each
    ''' document line then adds a row with its number, stock, batch-lot, unit, amount to four
    ''' decimals, and reason text.
    ''' </summary>
    Private Function MailHazirla(ByVal strEvrakNo As String) As String
        Dim strMesaj As String = ""

        Dim drListe As DataRow = mdsListe.Tables(0).Rows(0)
        strMesaj &= "<body><table style='width: 630px; font-size: x-small; font-family: Tahoma;' border='0' cellpadding='0' cellspacing='0'>"
        strMesaj = strMesaj & "<tr style='font-weight: bold'><td colspan='7' style='text-align: center'>DEPOLAR ARASI SEVK FİŞİ</td></tr>"
        strMesaj += "<tr><td valign='top' colspan='2' style='font-weight: bold'>EVRAK NO : </td>" & _
        "<td valign='top'>DEPO - " & strEvrakNo & "</td>" & _
        "<td valign='top' colspan='2' style='font-weight: bold'>KAYNAK DEPO : </td>" & _
        "<td valign='top' colspan='2'>" & drListe("KAYNAK DEPO ADI") & "</td>" & _
        "</tr>"
        strMesaj += "<tr><td valign='top' colspan='2' style='font-weight: bold'>TARİH : </td>" & _
        "<td valign='top'>" & Format(drListe("TARIH"), "dd.MM.yyyy") & "</td>" & _
        "<td valign='top' colspan='2' style='font-weight: bold'>HEDEF DEPO : </td>" & _
        "<td valign='top' colspan='2'>" & drListe("HEDEF DEPO ADI") & "</td>" & _
        "</tr>"
        strMesaj += "<tr><td colspan='7'><hr/></td></tr>"
        strMesaj += "<tr style='font-weight: bold'><td>NO</td>" & _
        "<td style='padding-left: 5px;'>STOK KODU</td>" & _
        "<td style='padding-left: 5px;'>STOK ADI</td>" & _
        "<td style='padding-left: 5px;'>PARTİ-LOT</td>" & _
        "<td style='padding-left: 5px;'>BIRIM</td>" & _
        "<td style='text-align: right;padding-right: 5px;padding-left: 5px;'>MIKTAR</td>" & _
        "<td>NEDEN</td></tr>"
        strMesaj += "<tr><td colspan='7'><hr/></td></tr>"
        For i As Integer = 0 To mdsListe.Tables(0).Rows.Count - 1
            Dim drRow As DataRow = mdsListe.Tables(0).Rows(i)
            strMesaj += "<tr><td valign='top'>" & drRow("SATIR NO") & "</td>" & _
                        "<td valign='top' style='padding-left: 5px;'>" & drRow("STOK KODU") & "</td>" & _
                        "<td valign='top' style='padding-left: 5px;'>" & drRow("STOK ADI") & "</td>" & _
                        "<td valign='top'>" & drRow("PARTI KODU") & "-" & drRow("LOT NO") & "</td>" & _
                        "<td valign='top' style='padding-left: 5px;'>" & drRow("BIRIM") & "</td>" & _
            "<td valign='top' style='text-align: right;padding-right: 5px;'>" & Format(drRow("MIKTAR"), "N4") & "</td>" & _
            "<td valign='top' >" & drRow("NEDEN ACIKLAMA") & "</td></tr>"
        Next
        Return strMesaj
    End Function

    Private Sub txtParti_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtParti.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The result is not used here. BarkodlaListeyiKiyasla calls StokPartiGetir again
            ' before counting, so the batch is checked once more.
            StokPartiGetir()
        End If
    End Sub

    ''' <summary>
    ''' Checks the batch in txtParti against the current stock through the service. On success it
    ''' stores the batch and the returned LOT in mstrPartiKodu, mintLotNo and txtParti.Tag. On an
    ''' empty batch or an unknown one it returns False, leaving the batch as "" and the lot as 0.
    ''' </summary>
    Private Function StokPartiGetir() As Boolean
        If txtParti.Text.Trim = "" Then
            txtParti.Tag = 0
            Cursor.Current = Cursors.Default
            MsgBox("Lütfen parti giriniz!", MsgBoxStyle.Exclamation, "UYARI")
            txtParti.Focus()
            Return False
        End If
        mstrPartiKodu = ""
        mintLotNo = 0

        Dim ds As DataSet
        Dim params As String
        Dim paramsdeger(1) As Object
        params = "@STOKKODU|@PARTIKODU"
        paramsdeger(0) = mstrStokKodu
        paramsdeger(1) = txtParti.Text
        ds = WebServisIslem(0, "sp_EB_StokPartiLotGetir", params, paramsdeger)
        If Not ds Is Nothing Then
            If ds.Tables(0).Rows.Count > 0 Then
                mstrPartiKodu = txtParti.Text
                mintLotNo = ds.Tables(0).Rows(0)("LOT")
                txtParti.Tag = ds.Tables(0).Rows(0)("LOT")
                Return True
            Else
                MsgBox(String.Format("{0} {1} kodlu stoğa ait bir parti kodu değil. Kontrol ediniz!", txtParti.Text, mstrStokKodu), MsgBoxStyle.Exclamation, "UYARI")
            End If
        End If
        Return False
    End Function

    Private Sub txtParti_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtParti.LostFocus
        inputPanel1.Enabled = False
    End Sub

    ''' <summary>
    ''' Enter toggles the box, which raises CheckedChanged below.
    ''' </summary>
    Private Sub chkMiktar_Keydown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkMiktar.KeyDown
        If e.KeyCode = Keys.Enter Then
            chkMiktar.Checked = Not chkMiktar.Checked
        End If
    End Sub

    Private Sub chkMiktar_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMiktar.CheckedChanged
        mblnMiktarOtomatik = chkMiktar.Checked
        pnlMiktar.Visible = Not mblnMiktarOtomatik
        pnlPartiLot.Enabled = mblnStokPartiLotTakip
        txtBarkod.Focus()
        ' Turning on automatic mode while a 13-character barcode is waiting counts it straight
        ' away with the current amount.
        If mblnMiktarOtomatik And txtBarkod.TextLength = 13 Then
            BarkodlaListeyiKiyasla()
            BarkodTemizle()
        End If
    End Sub

    Private Sub btnParti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnParti.Click
        Button_Parti()
    End Sub

    ''' <summary>
    ''' Opens the batch picker for the current stock, using the shipping depot and the document date
    ''' from the first line. On OK it fills txtParti and its Tag. mstrPartiKodu is set only later,
    ''' by StokPartiGetir.
    ''' </summary>
    Private Sub Button_Parti()
        Cursor.Current = Cursors.WaitCursor
        txtParti.Focus()
        Using frm As New frm_PartiListe
            frm.pstrStok = mstrStokKodu
            frm.pintDepo = pintGnParNakliyeDepo
            frm.pblnSayimIcin = False
            frm.pdTarih = mdsListe.Tables(0).Rows(0)("TARIH")
            frm.Owner = Me

            Dim RtErr As System.Windows.Forms.DialogResult = frm.ShowDialog
            If RtErr = DialogResult.OK Then
                txtParti.Text = frm.pstrParti
                txtParti.Tag = frm.pintLot
            End If
        End Using
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub txtEvrakNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEvrakNo.TextChanged
        ' Every keystroke is checked: a length of 13 or 16 loads the document, and any other
        ' length clears the form. For example, typing a 14th character after a load clears the
        ' loaded list.
        If txtEvrakNo.Text.Length = 13 Or txtEvrakNo.Text.Length = 16 Then
            EvrakListeGetir()
        Else
            Temizle()
            mstrEvrakNo = ""
        End If
    End Sub

End Class
End Namespace
