' Builds and confirms a stock transfer document that moves scanned items from a source depot to a
' target depot, working against server stored procedures through WebServisIslem. Load limits the
' source list to depots found both in the depot-approval rows and in the user's source parameter.
' Choosing a source fills the target list from that depot's counterpart list. Each 13-character
' barcode looks up the stock, converts and checks the quantity, sends the line to a server temp
' table and then copies it into mdsListe; that table is keyed on barcode, parti and lot, so a
' rescan raises the quantity of the same line. Saving rebuilds mdsStokHar, mdsMikroStokHar and
' mdsFlag from mdsListe, passes them to DepoSevkOnay, mails the list and leaves the form able only
' to print, while typing an existing 13-character document barcode loads that document read-only.
Namespace FENBEDOR
''' <summary>
''' Per-line state lives in the form's fields rather than being passed between methods.
''' BarkoddanStokGetir sets the stock fields, Button_Ekle computes the quantities, and ListeyeEkle
''' reads both, so for each barcode these run in that order. BarkodTemizle resets the fields after
''' every add, failure or delete.
''' </summary>
Public Class frm_KarantinaOnay
    ''' <summary>
    ''' Grid-bound document lines, one row per barcode, parti and lot combination. Save, mail and
    ''' row delete all read this table, so it has to stay in step with the server temp rows.
    ''' </summary>
    Private mdsListe As DataSet
    ''' <summary>
    ''' Units of the current stock, at most four, bound to cmbBirim. It is refilled for each barcode
    ''' and emptied by BarkodTemizle.
    ''' </summary>
    Private mdsBirim As DataSet
    ''' <summary>
    ''' Single-row flag table that FlagHazirlik rebuilds on each save and that DepoSevkOnay
    ''' receives.
    ''' </summary>
    Private mdsFlag As DataSet
    ''' <summary>
    ''' Movement rows rebuilt by StokHarHazirlik from mdsListe on each save, one per list line,
    ''' carrying the quantity as stored in the list.
    ''' </summary>
    Private mdsStokHar As DataSet
    ''' <summary>
    ''' Parallel movement rows rebuilt together with mdsStokHar, carrying the quantity from
    ''' MiktarHesapla and a cost from BirimFiyatHesapla.
    ''' </summary>
    Private mdsMikroStokHar As DataSet

    ''' <summary>
    ''' Quantity sent to the server for the line. Button_Ekle sets it from MiktarHesapla2, and
    ''' ListeyeEkle then adds the existing line's MIKTAR, so it holds the new total.
    ''' </summary>
    Private mdblStokMiktar As Double = 0
    ''' <summary>
    ''' Quantity from MiktarHesapla, used for the zero check and for both depot stock sufficiency
    ''' checks.
    ''' </summary>
    Private mdblStokMiktar1 As Double = 0

    ''' <summary>
    ''' Barcode of the grid row chosen for deletion. btnSatirSil_Click sets it and SatirSil uses it
    ''' as the first part of the list key.
    ''' </summary>
    Private mstrBarkod As String = ""

    ''' <summary>
    ''' Code of the stock found for the current barcode. An empty value makes ListeyeEkle return at
    ''' once, so clearing it blocks adding a line.
    ''' </summary>
    Private mstrStokKodu As String = ""
    Private mstrStokAdi As String = ""
    Private mstrBirim1 As String = ""
    ''' <summary>
    ''' Unit name copied into a new list row's BIRIM column.
    ''' </summary>
    Private mstrBirim As String = ""
    ''' <summary>
    ''' Parti and lot stay "" and 0 unless the stock is under parti/lot tracking, and these defaults
    ''' still form part of the list key.
    ''' </summary>
    Private mstrPartiKodu As String = ""
    ''' <summary>
    ''' Line number of the current line. Temizle resets it to -1, and ListeyeEkle sets it before
    ''' each server call.
    ''' </summary>
    Private mintSatirNo As Int32 = -1
    Private mintLotNo As Int32 = 0
    Private mintBirimPntr As Integer = 0
    ''' <summary>
    ''' True only when global tracking is on and the stock's DETAY TAKIP is 2; it makes ListeyeEkle
    ''' read the parti and lot boxes.
    ''' </summary>
    Private mblnStokPartiLotTakip As Boolean = False
    ''' <summary>
    ''' Set after the server accepts a line, and cleared on save, reset or deletion of the last
    ''' line. While it is True, leaving the form or starting a new document first asks whether to
    ''' save.
    ''' </summary>
    Private mblnDegisiklikVar As Boolean = False
    Private mBasTar As Date = New Date(1900, 1, 1)

    ''' <summary>
    ''' Mirrors chkMiktar. When True, the quantity panel is hidden and each complete barcode is
    ''' added at once with the quantity left in txtMiktar, which BarkodTemizle resets to "1".
    ''' </summary>
    Private mblnMiktarOtomatik As Boolean = False

    ''' <summary>
    ''' Depot approval rows from DepoOnayParametreler; the code reads their DEPONO, KARSIDEPOLARI,
    ''' OTOSEVKDEPOLARI and MAIL columns.
    ''' </summary>
    Private dsDepoOnay As DataSet
    ''' <summary>
    ''' Row of dsDepoOnay for the selected source depot. It changes only when a matching DEPONO is
    ''' found, so otherwise it keeps its earlier value, starting at 0.
    ''' </summary>
    Private dsIndx As Integer = 0

    ''' <summary>
    ''' Stays False during Load so the source combo's SelectedIndexChanged, raised while the combo
    ''' is bound and cleared, does not try to fill the target list.
    ''' </summary>
    Private blnFormOk As Boolean = False

    'sevk nedeni için değişkenler tanımlanıyor
    Private mblnNeden As Boolean = False
    ''' <summary>
    ''' Reason code for the current line; mblnNeden marks whether the chosen target depot requires
    ''' one.
    ''' </summary>
    Private mstrNeden As String = ""

    ''' <summary>
    ''' F3 goes through the same exit path as the exit button, so the save prompt and the temp-row
    ''' cleanup still apply.
    ''' </summary>
    Private Sub frm_KarantinaOnay_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F3 Then
            'çıkış
            Call Button_Cikis()
        End If
    End Sub

    ''' <summary>
    ''' The steps run in a fixed order. Grid styles are built first, the parameter calls run before
    ''' the source filter reads pstrParamKaynakDepo, and the working datasets are created before
    ''' Temizle clears them.
    ''' </summary>
    Private Sub frm_KarantinaOnay_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call GridKolonHazirla()

        'parametreler alınıyor
        Call GenelParametreler()
        'kullanıcı parametreleri alınıyor
        Call KullaniciParametreAl()

        'depo onay parametreleri alınır
        dsDepoOnay = DepoOnayParametreler(0, True)

        'kaynak depolar doldurulacak
        Dim strParam As String = ""
        ' A Nothing result closes the form without a message.
        If dsDepoOnay IsNot Nothing Then
            Dim i As Integer
            For i = 0 To dsDepoOnay.Tables(0).Rows.Count - 1
                ' Both sides are wrapped in commas so only whole entries match. With a source
                ' parameter "1,12", DEPONO 2 gives ",2," which is not inside ",1,12,", while
                ' DEPONO 12 matches. CompareMethod.Text makes the match case-insensitive.
                If InStr("," & pstrParamKaynakDepo & ",", "," & dsDepoOnay.Tables(0).Rows(i)("DEPONO").ToString & ",", CompareMethod.Text) > 0 Then
                    strParam = strParam & dsDepoOnay.Tables(0).Rows(i)("DEPONO").ToString & ","
                End If
            Next
        Else
            Me.Close()
            Exit Sub
        End If

        ' An empty list means no approval depot is allowed as a source for this user, so the form
        ' closes after a warning.
        If strParam = "" Then
            MsgBox("Kaynak depo bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            Me.Close()
            Exit Sub
        Else
            ' The trailing comma left by the loop is dropped, so "1,12," becomes "1,12" before the
            ' list goes to the stored procedure.
            If strParam.Substring(Len(strParam) - 1, 1) = "," Then
                strParam = strParam.Substring(0, Len(strParam) - 1)
            End If
        End If

        ' If the source combo cannot be filled, the form closes.
        If ComboDepoDoldur(cmbKaynakDepo, strParam) = False Then
            Me.Close()
            Exit Sub
        End If

        ' The return value is ignored; on failure the reason combo is simply left unbound.
        Call ComboNedenDoldur()

        ' These builders must run before Temizle and BarkodTemizle, which clear rows in each of
        ' these datasets and would fail on Nothing.
        Call DatasetTabloHazirla()
        Call DatasetTabloHazirlaStokHar()
        Call DatasetTabloHazirlaMikroStokHar()
        Call DatasetTabloHazirlaBirim()
        Call DatasetTabloHazirlaStokHarFlag()

        Call Temizle()
        ' Set last, after the source selection has been cleared, so only later source changes fill
        ' the target list.
        blnFormOk = True

    End Sub

    ''' <summary>
    ''' Returns False when the stored procedure gives no dataset, leaving the combo unbound. On
    ''' success nothing is preselected, so KontrolEvrakAnaBaslik fails until the user picks a depot.
    ''' </summary>
    Private Function ComboDepoDoldur(ByVal cmb As ComboBox, ByVal strParam As String) As Boolean
        Dim ds As DataSet
        ds = WebServisIslem(0, "sp_EB_DepoSecNodan", "@DEPOLAR", _
        New Object() {strParam})
        If Not ds Is Nothing Then
            cmb.DataSource = ds.Tables(0)
            cmb.DisplayMember = "DEPO ADI"
            cmb.ValueMember = "DEPO NO"
            cmb.SelectedIndex = -1
            Return True
        Else
            cmb.DataSource = Nothing
            Return False
        End If
    End Function

    ''' <summary>
    ''' Passes an empty code to fetch the reasons. The combo shows ADI and returns KODU, which
    ''' ListeyeEkle stores as the line's NEDEN.
    ''' </summary>
    Private Function ComboNedenDoldur() As Boolean
        'depo sevk nedenleri
        Dim ds As DataSet
        ds = WebServisIslem(0, "sp_EB_DepoSevkNedenSec", "@KOD", _
        New Object() {""})
        If Not ds Is Nothing Then
            cmbNeden.DataSource = ds.Tables(0)
            cmbNeden.DisplayMember = "ADI"
            cmbNeden.ValueMember = "KODU"
            cmbNeden.SelectedIndex = -1
            Return True
        Else
            cmbNeden.DataSource = Nothing
            Return False
        End If
    End Function

    ''' <summary>
    ''' The table is named STOKHAR so that grdTableStyle, whose MappingName GridKolonHazirla sets to
    ''' STOKHAR, applies to it.
    ''' </summary>
    Private Sub DatasetTabloHazirla()
        Try
            mdsListe = New DataSet
            mdsListe.Tables.Add("STOKHAR")
            Dim temptable As DataTable
            temptable = mdsListe.Tables("STOKHAR")
            temptable.Columns.Add("SATIR NO", Type.GetType("System.Int32"))
            temptable.Columns.Add("BARKOD", Type.GetType("System.String"))
            temptable.Columns.Add("STOK KODU", Type.GetType("System.String"))
            temptable.Columns.Add("STOK ADI", Type.GetType("System.String"))
            temptable.Columns.Add("PARTI KODU", Type.GetType("System.String"))
            temptable.Columns.Add("LOT NO", Type.GetType("System.Int32"))
            temptable.Columns.Add("BIRIM", Type.GetType("System.String")).DefaultValue = ""
            temptable.Columns.Add("BIRIMPNTR", Type.GetType("System.Byte")).DefaultValue = 1
            temptable.Columns.Add("MIKTAR", Type.GetType("System.Double")).DefaultValue = 0
            temptable.Columns.Add("NEDEN", Type.GetType("System.String")).DefaultValue = ""

            With temptable
                ' The composite key lets ListeyeEkle and SatirSil locate a line with Rows.Contains
                ' and Rows.Find. The same barcode with a different parti or lot becomes a separate
                ' line, and adding a second row with an existing key throws.
                .PrimaryKey = New DataColumn() {temptable.Columns("BARKOD"), temptable.Columns("PARTI KODU"), temptable.Columns("LOT NO")}
            End With

            temptable = Nothing

            'gridde görüntülemek için
            Dim dvListe As DataView
            dvListe = mdsListe.Tables(0).DefaultView
            ' Rows leave the list only through SatirSil, after the server has removed the matching
            ' temp row.
            dvListe.AllowDelete = False
            grdListe.DataSource = dvListe

        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirla" & Chr(13) & Chr(10) & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    ''' <summary>
    ''' Column names match the parameter names that ListeyeEkle sends for a single line.
    ''' StokHarHazirlik fills one row per list line for DepoSevkOnay.
    ''' </summary>
    Private Sub DatasetTabloHazirlaStokHar()
        Try
            mdsStokHar = New DataSet
            mdsStokHar.Tables.Add("STOKHAR")
            Dim temptable As DataTable
            temptable = mdsStokHar.Tables("STOKHAR")
            temptable.Columns.Add("@FIRMANO", Type.GetType("System.Byte")).DefaultValue = 0
            temptable.Columns.Add("@TALEPNO", Type.GetType("System.String")).DefaultValue = ""
            temptable.Columns.Add("@EVRAKNO", Type.GetType("System.String")).DefaultValue = ""
            temptable.Columns.Add("@SATIRNO", Type.GetType("System.Int32")).DefaultValue = 0
            temptable.Columns.Add("@TARIH", Type.GetType("System.DateTime"))
            temptable.Columns.Add("@BELGENO", Type.GetType("System.String")).DefaultValue = ""
            temptable.Columns.Add("@BELGETARIHI", Type.GetType("System.DateTime"))
            temptable.Columns.Add("@KAYNAKDEPO", Type.GetType("System.Byte")).DefaultValue = 0
            temptable.Columns.Add("@HEDEFDEPO", Type.GetType("System.Byte")).DefaultValue = 0
            temptable.Columns.Add("@BARKOD", Type.GetType("System.String")).DefaultValue = ""
            temptable.Columns.Add("@STOKKODU", Type.GetType("System.String")).DefaultValue = ""
            temptable.Columns.Add("@PARTIKODU", Type.GetType("System.String")).DefaultValue = ""
            temptable.Columns.Add("@LOTNO", Type.GetType("System.Int32")).DefaultValue = 0
            temptable.Columns.Add("@BIRIM", Type.GetType("System.Byte")).DefaultValue = 1
            temptable.Columns.Add("@MIKTAR", Type.GetType("System.Double")).DefaultValue = 0
            temptable.Columns.Add("@FLAG", Type.GetType("System.Byte")).DefaultValue = 0
            temptable.Columns.Add("@USERNO", Type.GetType("System.Int32")).DefaultValue = 0
            temptable.Columns.Add("@TIP", Type.GetType("System.Byte")).DefaultValue = 0
            temptable.Columns.Add("@CINS", Type.GetType("System.Byte")).DefaultValue = 0
            temptable.Columns.Add("@NORMALIADE", Type.GetType("System.Byte")).DefaultValue = 0
            temptable.Columns.Add("@EVRAKTIP", Type.GetType("System.Byte")).DefaultValue = 0
            temptable.Columns.Add("@NEDEN", Type.GetType("System.String")).DefaultValue = ""
            temptable = Nothing

        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlaStokHar" & Chr(13) & Chr(10) & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    ''' <summary>
    ''' Columns have no defaults; FlagHazirlik sets all four.
    ''' </summary>
    Private Sub DatasetTabloHazirlaStokHarFlag()
        Try
            mdsFlag = New DataSet
            mdsFlag.Tables.Add("FLAG")
            Dim temptable As DataTable
            temptable = mdsFlag.Tables("FLAG")
            temptable.Columns.Add("@EVRAKNO", Type.GetType("System.String"))
            temptable.Columns.Add("@EVRAKNOSIRA", Type.GetType("System.Int32"))
            temptable.Columns.Add("@FLAG", Type.GetType("System.Byte"))
            temptable.Columns.Add("@USERNO", Type.GetType("System.Int32"))
            temptable = Nothing
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlaStokHarFlag" & Chr(13) & Chr(10) & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    Private Sub DatasetTabloHazirlaMikroStokHar()
        Try
            mdsMikroStokHar = New DataSet
            mdsMikroStokHar.Tables.Add("STOKHAR")
            Dim temptable As DataTable
            temptable = mdsMikroStokHar.Tables("STOKHAR")
            temptable.Columns.Add("@FIRMANO", Type.GetType("System.Byte")).DefaultValue = 0
            temptable.Columns.Add("@SERI", Type.GetType("System.String")).DefaultValue = ""
            temptable.Columns.Add("@EVRAKNO", Type.GetType("System.Int32")).DefaultValue = 0
            temptable.Columns.Add("@TIP", Type.GetType("System.Byte")).DefaultValue = 0
            temptable.Columns.Add("@CINS", Type.GetType("System.Byte")).DefaultValue = 0
            temptable.Columns.Add("@NORMALIADE", Type.GetType("System.Byte")).DefaultValue = 0
            temptable.Columns.Add("@EVRAKTIP", Type.GetType("System.Byte")).DefaultValue = 0
            temptable.Columns.Add("@HARTARIH", Type.GetType("System.DateTime"))
            temptable.Columns.Add("@BELGENO", Type.GetType("System.String")).DefaultValue = ""
            temptable.Columns.Add("@BELGETARIHI", Type.GetType("System.DateTime"))
            temptable.Columns.Add("@KAYNAKDEPO", Type.GetType("System.Byte")).DefaultValue = 0
            temptable.Columns.Add("@HEDEFDEPO", Type.GetType("System.Byte")).DefaultValue = 0
            temptable.Columns.Add("@ISEMRIKOD", Type.GetType("System.String")).DefaultValue = ""
            temptable.Columns.Add("@SATIRNO", Type.GetType("System.Int32")).DefaultValue = 0
            temptable.Columns.Add("@STOKKODU", Type.GetType("System.String")).DefaultValue = ""
            temptable.Columns.Add("@PARTI", Type.GetType("System.String")).DefaultValue = ""
            temptable.Columns.Add("@LOT", Type.GetType("System.Int32")).DefaultValue = 0
            temptable.Columns.Add("@MIKTAR", Type.GetType("System.Double")).DefaultValue = 0
            temptable.Columns.Add("@TUTAR", Type.GetType("System.Double")).DefaultValue = 0
            temptable.Columns.Add("@USERNO", Type.GetType("System.Int32")).DefaultValue = 0
            temptable.Columns.Add("@ACIKLAMA", Type.GetType("System.String")).DefaultValue = ""
            temptable.Columns.Add("@PARSTDIS1", Type.GetType("System.Double")).DefaultValue = 0
            temptable.Columns.Add("@PARSTDIS2", Type.GetType("System.Double")).DefaultValue = 0
            temptable.Columns.Add("@PARSTDIS3", Type.GetType("System.Double")).DefaultValue = 0
            temptable.Columns.Add("@PARSTDIS4", Type.GetType("System.Double")).DefaultValue = 0
            temptable.Columns.Add("@PARSTDIS5", Type.GetType("System.Double")).DefaultValue = 0
            temptable.Columns.Add("@PARGNURT1", Type.GetType("System.Double")).DefaultValue = 0
            temptable.Columns.Add("@PARGNURT2", Type.GetType("System.Double")).DefaultValue = 0
            temptable.Columns.Add("@PARGNURT3", Type.GetType("System.Double")).DefaultValue = 0
            temptable.Columns.Add("@PARGNURT4", Type.GetType("System.Double")).DefaultValue = 0
            temptable.Columns.Add("@PARGNURT5", Type.GetType("System.Double")).DefaultValue = 0
            temptable.Columns.Add("@STDIS1", Type.GetType("System.Double")).DefaultValue = 0
            temptable.Columns.Add("@STDIS2", Type.GetType("System.Double")).DefaultValue = 0
            temptable.Columns.Add("@STDIS3", Type.GetType("System.Double")).DefaultValue = 0
            temptable.Columns.Add("@STDIS4", Type.GetType("System.Double")).DefaultValue = 0
            temptable.Columns.Add("@STDIS5", Type.GetType("System.Double")).DefaultValue = 0
            temptable.Columns.Add("@GNURT1", Type.GetType("System.Double")).DefaultValue = 0
            temptable.Columns.Add("@GNURT2", Type.GetType("System.Double")).DefaultValue = 0
            temptable.Columns.Add("@GNURT3", Type.GetType("System.Double")).DefaultValue = 0
            temptable.Columns.Add("@GNURT4", Type.GetType("System.Double")).DefaultValue = 0
            temptable.Columns.Add("@GNURT5", Type.GetType("System.Double")).DefaultValue = 0
            temptable.Columns.Add("@CARICINS", Type.GetType("System.Byte")).DefaultValue = 0
            temptable.Columns.Add("@DEPOSEVKNEDEN", Type.GetType("System.String")).DefaultValue = ""
            temptable = Nothing
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlaStokHar" & Chr(13) & Chr(10) & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    ''' <summary>
    ''' Resets the form for a new document. It returns without any change when VersiyonKontrol fails
    ''' or pblnGuncelle is set.
    ''' </summary>
    Private Sub Temizle()
        If VersiyonKontrol() = False Then Exit Sub

        If pblnGuncelle = True Then Exit Sub

        'sevk nedeni
        mblnNeden = False

        'evrak ana bilgileri alinir
        dtpTarih.Enabled = pblnParamSevkTarihEnabled

        ' Date.MinValue from ServerTarihi is treated as a failed call and closes the form;
        ' otherwise only the date part is kept for the picker.
        Dim dteSunucu As Date = ServerTarihi()
        'hata olmussa form kapatilir
        If dteSunucu = Date.MinValue Then
            Me.Close()
            Exit Sub
        Else
            dteSunucu = dteSunucu.Date
        End If

        ' The unsaved flag and working rows are cleared only in memory. The new-document and
        ' document-delete paths call EvrakSilTemp before this to remove the server temp rows.
        mblnDegisiklikVar = False
        mdsStokHar.Tables(0).Rows.Clear()
        mdsFlag.Tables(0).Rows.Clear()
        mdsMikroStokHar.Tables(0).Rows.Clear()
        mintSatirNo = -1

        txtEvrakBarkod.Text = ""
        txtEvrakNo.Text = ""
        dtpTarih.Value = dteSunucu
        '-------------------------------------------------
        cmbHedefDepo.DataSource = Nothing

        ' The target list, unbound just above, is rebuilt only when a source is chosen. Clearing
        ' the source raises SelectedIndexChanged whenever the index actually changes, and after
        ' Load that handler also unbinds the target.
        cmbKaynakDepo.SelectedIndex = -1
        cmbKaynakDepo.SelectedIndex = -1
        '-------------------------------------------------
        If Not mdsListe Is Nothing Then mdsListe.Tables(0).Rows.Clear()
        ' Line entry, printing and deletion stay off until the header passes its check on the
        ' second tab or a document is loaded. The closing BarkodTemizle sets btnSakla from the row
        ' count, which is zero here.
        pnlListeyeEkle.Enabled = False
        btnYazdir.Enabled = False

        pnlEvrak.Enabled = True
        txtEvrakBarkod.ReadOnly = False
        TabControl1.SelectedIndex = 0

        btnSakla.Enabled = False
        btnSatirSil.Enabled = False
        pnlEvrakSil.Enabled = False
        '-------------------------------------------------
        Call BarkodTemizle()
    End Sub

    ''' <summary>
    ''' Resets the per-line input after an add, a failed lookup or a delete. It leaves mdsListe and
    ''' the document header as they are.
    ''' </summary>
    Private Sub BarkodTemizle()
        mblnStokPartiLotTakip = False

        pnlBarkod.Visible = True
        ' In automatic mode the quantity panel stays hidden.
        pnlMiktar.Visible = Not mblnMiktarOtomatik
        ' The reason panel is re-enabled by BarkoddanStokGetir only when the chosen target shows
        ' it.
        pnlNeden.Enabled = False
        pnlPartiLot.Visible = False

        mintBirimPntr = 0

        mstrNeden = ""

        mdblStokMiktar1 = 0
        mdblStokMiktar = 0
        mstrBarkod = ""

        mstrStokKodu = ""
        mstrStokAdi = ""
        mstrBirim1 = ""
        mstrBirim = ""
        mstrPartiKodu = ""
        mintLotNo = 0


        ' Emptying the units empties cmbBirim, so no unit of the previous stock can be picked.
        mdsBirim.Clear()

        ' With automatic quantity on, this "1" is the quantity used for every scanned barcode.
        txtMiktar.Text = "1"

        txtBarkod.Text = ""
        txtParti.Text = ""
        txtLot.Text = ""

        ' Quantity entry stays locked until a stock has been found.
        pnlMiktar.Enabled = False

        If grdListe.CurrentRowIndex >= 0 Then grdListe.UnSelect(grdListe.CurrentRowIndex)

        ' Saving is offered only while the list has lines.
        If mdsListe.Tables(0).Rows.Count = 0 Then
            btnSakla.Enabled = False
        Else
            btnSakla.Enabled = True
        End If


        btnSatirSil.Enabled = False
        If btnEkle.Text = "Günc." Then btnEkle.Text = "Ekle"

        txtBarkod.Focus()

    End Sub

    Private Function EvrakSilTemp() As Boolean
        'Bu kısmı
        'barkodu girdi + evrak bilgisini geçirdi + barkod girdilerinden bir tane seçti + satırı sildi + kaydetmedi + çıktı
        'barkodu girdi + evrak bilgisini geçirdi + barkod girdilerinden bir tane seçti + sunucuya kaydetti+
        'barkodu girdi+ evrak bilgisini geçirdi+ barkod girdilerinden bir tane seçti+sunucu kaydettikten sonra çıkış butonuna bastığında
        'çalışır
        If txtEvrakBarkod.Text = "" Then Return True

        Dim ds As DataSet
        Dim oParam(1) As Object
        Dim strParam As String = ""

        strParam = strParam & "@EVRAKNO"
        oParam(0) = txtEvrakBarkod.Text

        strParam = strParam & "|@SATIRNO"
        oParam(1) = -1

        ds = WebServisIslem(1, "sp_EB_StokHarTempSil", strParam, oParam)
        If Not ds Is Nothing Then
            ' Only a first cell equal to 0 records the document event, with the same arguments
            ' SatirSil uses when the last line is removed; any other value still counts as
            ' success.
            If ds.Tables(0).Rows(0)(0) = 0 Then
                Call EvrakHareketleri(0, 1, txtEvrakBarkod.Text, 0, "", "")
            End If
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Binds cmbBirim once. BarkoddanStokGetir later adds rows, and SelectedValue then yields a
    ''' BIRIMPNTR from 1 to 4.
    ''' </summary>
    Private Sub DatasetTabloHazirlaBirim()
        'Dataset oluşturma işlemleri yapılıyor
        mdsBirim = New DataSet
        mdsBirim.Tables.Add("BIRIM")
        Dim temptable As DataTable
        temptable = mdsBirim.Tables(0)
        temptable.Columns.Add("BIRIMPNTR", Type.GetType("System.Int32")).DefaultValue = 0
        temptable.Columns.Add("BIRIM", Type.GetType("System.String")).DefaultValue = ""
        temptable = Nothing
        cmbBirim.DataSource = mdsBirim.Tables(0)
        cmbBirim.DisplayMember = "BIRIM"
        cmbBirim.ValueMember = "BIRIMPNTR"
    End Sub

    ''' <summary>
    ''' Loads the stock for the scanned barcode into the form fields and fills the unit list. The
    ''' result row must hold STOK KODU, STOK ADI, BIRIM1 to BIRIM4, BIRIM, BIRIM PNTR and DETAY
    ''' TAKIP; a missing column or failed cast shows the error and resets the entry.
    ''' </summary>
    Private Sub BarkoddanStokGetir()
        ' Cleared first so that any failed lookup leaves ListeyeEkle's empty-code guard in force.
        mstrStokKodu = ""
        Dim ds As DataSet
        ds = WebServisIslem(0, "sp_EB_BarkoddanStokSec", "@BARKOD", _
        New Object() {txtBarkod.Text})
        If Not ds Is Nothing Then
            If ds.Tables(0).Rows.Count > 0 Then
                Try
                    With ds.Tables(0).Rows(0)
                        mstrStokKodu = CType(.Item("STOK KODU"), String)
                        mstrStokAdi = CType(.Item("STOK ADI"), String)
                        mdsBirim.Clear()
                        Dim i As Integer
                        ' Only non-blank unit names become choices, and each keeps its position as
                        ' its pointer. With BIRIM2 blank, the choices are pointers 1, 3 and 4.
                        For i = 1 To 4
                            If .Item("BIRIM" & i.ToString).ToString.Trim <> "" Then
                                Dim drAdd As DataRow
                                drAdd = mdsBirim.Tables(0).NewRow()
                                drAdd("BIRIMPNTR") = i
                                drAdd("BIRIM") = .Item("BIRIM" & i.ToString)
                                mdsBirim.Tables(0).Rows.Add(drAdd)
                            End If
                        Next
                        mstrBirim1 = CType(.Item("BIRIM1"), String)
                        mstrBirim = CType(.Item("BIRIM"), String)
                        mintBirimPntr = CType(.Item("BIRIM PNTR"), Integer)
                        ' A stored pointer of 0 is taken as the first unit.
                        If mintBirimPntr = 0 Then mintBirimPntr = 1
                        cmbBirim.SelectedValue = mintBirimPntr

                        pnlMiktar.Enabled = True

                        ' Focus goes to the reason combo when the target depot needs a reason,
                        ' otherwise straight to quantity.
                        If pnlNeden.Visible = True Then
                            pnlNeden.Enabled = True
                            cmbNeden.Focus()
                        Else
                            txtMiktar.Focus()
                        End If

                        'parti lot takip kontrolu yapilarak yeri doldurulur
                        If pblnPartiLotTakip = True Then
                            ' Parti and lot entry appears only when tracking is on globally and
                            ' the stock's DETAY TAKIP is 2.
                            If .Item("DETAY TAKIP") = 2 Then
                                mblnStokPartiLotTakip = True
                                pnlPartiLot.Visible = True
                            Else
                                mblnStokPartiLotTakip = False
                                pnlPartiLot.Visible = False
                            End If
                        Else
                            pnlPartiLot.Visible = False
                        End If

                    End With
                    ' Success returns here, so the closing BarkodTemizle runs only for a not-found
                    ' stock or an empty result.
                    Exit Sub
                Catch ex As Exception
                    MsgBox("Hata! Blok:BarkoddanStokGetir" & Chr(13) & Chr(10) & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
                    Call BarkodTemizle()
                    Exit Sub
                End Try
            Else
                ' A Nothing result skips this message but still resets the entry below.
                MsgBox("Stok bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            End If
        End If
        Call BarkodTemizle()
    End Sub

    ''' <summary>
    ''' Asks the server for the quantity of this stock, parti and lot in the source depot at the
    ''' document date, then compares it with mdblStokMiktar1. For example, 5 in the depot against 6
    ''' requested shows the shortage message, resets the entry and returns False; 6 against 6
    ''' passes.
    ''' </summary>
    Private Function DepodakiPartiliMiktarKontrol() As Boolean
        Dim ds As DataSet
        Dim oParam(4) As Object
        Dim strParam As String = ""

        strParam = strParam & "@STOKKODU"
        oParam(0) = mstrStokKodu

        strParam = strParam & "|@DEPO"
        oParam(1) = cmbKaynakDepo.SelectedValue

        strParam = strParam & "|@TARIH"
        oParam(2) = dtpTarih.Value.Date

        strParam = strParam & "|@PARTIKODU"
        oParam(3) = txtParti.Text

        strParam = strParam & "|@LOTNO"
        ' The lot goes as the text box string; txtLot_TextChanged keeps it at least "0".
        oParam(4) = txtLot.Text

        Dim dblStokDepodaki As Double = 0

        ds = WebServisIslem(0, "sp_EB_StokDepodakiPartiliMiktar", strParam, oParam)

        If Not ds Is Nothing Then
            ' The first cell is rounded to four decimals by FormatNumber before the comparison.
            dblStokDepodaki = FormatNumber(ds.Tables(0).Rows(0).Item(0), 4, -2, -2, -2)
            If dblStokDepodaki >= mdblStokMiktar1 Then
                Return True
            Else
                Cursor.Current = Cursors.Default
                MsgBox(String.Format("Sevk için depoda yeterli {0} bulunmuyor!", mstrStokAdi), MsgBoxStyle.Information, "BİLGİ")
            End If
        End If

        ' Any failure, including a Nothing result that shows no message, clears the barcode entry.
        Call BarkodTemizle()
        Return False

    End Function

    ''' <summary>
    ''' Offers to save unsaved work, and a failed save stops the new document. Server temp rows are
    ''' then removed whether the user saved, declined or had no changes. The form is reset only if
    ''' that removal gets a result.
    ''' </summary>
    Private Sub btnYeni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYeni.Click
        If mblnDegisiklikVar = True Then
            If MsgBox("Evrak kaydedilsin mi?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Yeni Kayıt") = MsgBoxResult.Yes Then
                'evrak sakla
                If Button_EvrakSakla() = False Then Exit Sub
            End If
        End If

        'geçici tablo silme
        If EvrakSilTemp() = False Then Exit Sub

        Call Temizle()
    End Sub

    ''' <summary>
    ''' Column order fixes the grid indices that btnSatirSil_Click reads: 0 SATIR NO, 1 BARKOD, 2
    ''' STOK KODU, 3 STOK ADI, 4 BIRIM, 5 MIKTAR, then 6 PARTI KODU and 7 LOT NO. Reordering or
    ''' inserting columns breaks row deletion.
    ''' </summary>
    Private Sub GridKolonHazirla()
        Try
            Dim renk As System.Drawing.Color = pclrAlternate
            grdTableStyle.GridColumnStyles.Clear()

            Dim MyStilKolon2 As DataGridCustomColumns.DataGridCustomTextBoxColumn
            MyStilKolon2 = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With MyStilKolon2
                .Owner = Me.grdListe
                .HeaderText = "Satir No"
                .MappingName = "SATIR NO"
                ' Width 0 hides the line number and barcode while keeping them readable by index.
                .Width = 0
                .AlternatingBackColor = renk
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(MyStilKolon2)

            Dim MyStilKolon1 As DataGridCustomColumns.DataGridCustomTextBoxColumn
            MyStilKolon1 = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With MyStilKolon1
                .Owner = Me.grdListe
                .HeaderText = "Barkod"
                .MappingName = "BARKOD"
                .Width = 0
                .AlternatingBackColor = renk
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(MyStilKolon1)

            Dim MyStilKolon3 As DataGridCustomColumns.DataGridCustomTextBoxColumn
            MyStilKolon3 = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With MyStilKolon3
                .Owner = Me.grdListe
                .HeaderText = "Kodu"
                .MappingName = "STOK KODU"
                ' Visible widths are shares of the grid width. The 30, 20, 15 and 25 percent
                ' columns make 90 percent, and the parti and lot columns add 35 more for 125
                ' percent.
                .Width = CType(grdListe.Width * 30 / 100, Integer)
                .AlternatingBackColor = renk
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(MyStilKolon3)

            Dim MyStilKolon4 As DataGridCustomColumns.DataGridCustomTextBoxColumn
            MyStilKolon4 = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With MyStilKolon4
                .Owner = Me.grdListe
                .HeaderText = "Adı"
                .MappingName = "STOK ADI"
                .Width = CType(grdListe.Width * 20 / 100, Integer)
                .AlternatingBackColor = renk
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(MyStilKolon4)


            Dim MyStilKolon9 As DataGridCustomColumns.DataGridCustomTextBoxColumn
            MyStilKolon9 = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With MyStilKolon9
                .Owner = Me.grdListe
                .HeaderText = "Br."
                .MappingName = "BIRIM"
                .Width = CType(grdListe.Width * 15 / 100, Integer)
                .AlternatingBackColor = renk
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(MyStilKolon9)

            Dim MyStilKolon10 As DataGridCustomColumns.DataGridCustomTextBoxColumn
            MyStilKolon10 = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With MyStilKolon10
                .Owner = Me.grdListe
                .HeaderText = "Miktar"
                .MappingName = "MIKTAR"
                .Format = "#,##0.0000"
                .Width = CType(grdListe.Width * 25 / 100, Integer)
                .Alignment = HorizontalAlignment.Right
                .AlternatingBackColor = renk
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(MyStilKolon10)

            ' Added under the same pblnPartiLotTakip test that btnSatirSil_Click uses to read
            ' indices 6 and 7.
            If pblnPartiLotTakip = True Then
                Dim MyStilKolon8 As DataGridCustomColumns.DataGridCustomTextBoxColumn
                MyStilKolon8 = New DataGridCustomColumns.DataGridCustomTextBoxColumn
                With MyStilKolon8
                    .Owner = Me.grdListe
                    .HeaderText = "Parti"
                    .MappingName = "PARTI KODU"
                    .Width = CType(grdListe.Width * 20 / 100, Integer)
                    .AlternatingBackColor = renk
                    .ReadOnly = True
                End With
                grdTableStyle.GridColumnStyles.Add(MyStilKolon8)

                Dim MyStilKolon9lot As DataGridCustomColumns.DataGridCustomTextBoxColumn
                MyStilKolon9lot = New DataGridCustomColumns.DataGridCustomTextBoxColumn
                With MyStilKolon9lot
                    .Owner = Me.grdListe
                    .HeaderText = "Lot"
                    .MappingName = "LOT NO"
                    .Width = CType(grdListe.Width * 15 / 100, Integer)
                    .AlternatingBackColor = renk
                    .ReadOnly = True
                End With
                grdTableStyle.GridColumnStyles.Add(MyStilKolon9lot)

            End If

            ' Must equal the list table's name STOKHAR or the style is not applied.
            grdTableStyle.MappingName = "STOKHAR"

        Catch ex As Exception
            MsgBox("Hata! Blok:GridKolonHazirla" & Chr(13) & Chr(10) & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    ''' <summary>
    ''' A barcode counts as complete at exactly 13 characters, and txtBarkod_KeyPress filters keys
    ''' through RestrictTxtNumeric. In automatic mode the line is added right after the lookup.
    ''' </summary>
    Private Sub txtBarkod_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBarkod.TextChanged
        If txtBarkod.TextLength = 13 Then
            Call BarkoddanStokGetir()

            If mblnMiktarOtomatik Then
                Call Button_Ekle()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Validates the document header. Only a date in a year before pstrYil moves back to the first
    ''' tab. Missing depots fail silently, and equal depots fail with a warning.
    ''' </summary>
    Private Function KontrolEvrakAnaBaslik() As Boolean
        If dtpTarih.Value.Year < CType(pstrYil, Integer) Then
            MsgBox("Geçmiş yıla veri girilemez.", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 0
            dtpTarih.Focus()
            Return False
        End If

        If cmbKaynakDepo.SelectedIndex = -1 Then Return False

        If cmbHedefDepo.SelectedIndex = -1 Then Return False

        If cmbKaynakDepo.SelectedValue = cmbHedefDepo.SelectedValue Then
            MsgBox("Kaynak depo ile hedef depo aynı olamaz!", MsgBoxStyle.Exclamation, "UYARI")
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Opening the second tab validates the header. If it is valid, line entry is enabled and the
    ''' header panel locked; if not, the reverse. This is what freezes the depots while lines are
    ''' added.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Select Case TabControl1.SelectedIndex
            Case 0
                txtEvrakBarkod.Focus()
            Case 1
                Dim blnOK As Boolean = KontrolEvrakAnaBaslik()
                pnlListeyeEkle.Enabled = blnOK
                pnlEvrak.Enabled = Not blnOK

                txtBarkod.Focus()
        End Select

    End Sub

    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Button_Cikis()
    End Sub

    ''' <summary>
    ''' On an unsaved document, answering Yes closes the form only if the save succeeds and returns
    ''' either way, so temp rows are not removed on that path. Otherwise the temp rows are removed,
    ''' and the form closes only if that removal gets a result.
    ''' </summary>
    Private Sub Button_Cikis()
        If mblnDegisiklikVar = True Then
            If MsgBox("Evrak kaydedilsin mi?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Çıkış") = MsgBoxResult.Yes Then
                'evrak sakla
                If Button_EvrakSakla() Then Me.Close()
                Exit Sub
            End If
        End If

        If EvrakSilTemp() = True Then Me.Close()
    End Sub

    ''' <summary>
    ''' Adds the scanned stock as a new line or raises the quantity of an existing one. The line
    ''' goes to the server temp table first, and mdsListe changes only after the server accepts it.
    ''' The key uses the barcode still in txtBarkod, so this must run before BarkodTemizle clears
    ''' the box.
    ''' </summary>
    Private Sub ListeyeEkle()
        Try

            If mstrStokKodu = "" Then Exit Sub

            Dim drFind As DataRow

            ' For tracked stock the parti and lot come from the text boxes. CInt relies on the lot
            ' box accepting digits only and on txtLot_TextChanged replacing an empty box with "0".
            If mblnStokPartiLotTakip Then
                mstrPartiKodu = txtParti.Text
                mintLotNo = CInt(txtLot.Text)
            End If

            Dim objFindTemp(2) As Object
            objFindTemp(0) = txtBarkod.Text
            objFindTemp(1) = mstrPartiKodu
            objFindTemp(2) = mintLotNo

            Dim blnFound As Boolean
            blnFound = mdsListe.Tables(0).Rows.Contains(objFindTemp)

            ' On a rescan the existing line number is reused and the old quantity added. A line
            ' holding 3 plus a new 2 sends 5 to the server and stores 5 in the line.
            If blnFound = True Then
                drFind = mdsListe.Tables(0).Rows.Find(objFindTemp)
                mintSatirNo = CType(drFind("SATIR NO"), Integer)
                'miktar eklenecek
                mdblStokMiktar = mdblStokMiktar + drFind.Item("MIKTAR")
            Else
                ' A new row takes one more than the highest line number in the list, or 0 when the
                ' list is empty.
                mintSatirNo = 0
                For Each drSatir As DataRow In mdsListe.Tables(0).Rows
                    If CInt(drSatir("SATIR NO")) >= mintSatirNo Then mintSatirNo = CInt(drSatir("SATIR NO")) + 1
                Next
            End If

            'sevk nedeni alinacak
            If pnlNeden.Visible Then
                ' Button_Ekle has already checked that a reason is chosen when mblnNeden is set.
                mstrNeden = CType(cmbNeden.SelectedValue, String)
            Else
                mstrNeden = ""
            End If

            Dim dsdeneme As DataSet

            Dim strParam As String = ""
            ' Twenty-one values are sent: names joined by "|" in strParam and values in the same
            ' order in oParam, so the two must stay aligned.
            Dim oParam(20) As Object

            strParam = strParam & "@FIRMANO"
            oParam(0) = pintFirmaNo

            strParam = strParam & "|@EVRAKNO"
            oParam(1) = txtEvrakBarkod.Text

            strParam = strParam & "|@SATIRNO"
            oParam(2) = mintSatirNo

            ' @TIP 2, @CINS 6, @NORMALIADE 0 and @EVRAKTIP 2 match what StokHarHazirlik writes on
            ' save, so a change must be made in both places.
            strParam = strParam & "|@TIP"
            oParam(3) = 2

            strParam = strParam & "|@CINS"
            oParam(4) = 6

            strParam = strParam & "|@NORMALIADE"
            oParam(5) = 0

            strParam = strParam & "|@EVRAKTIP"
            oParam(6) = 2

            strParam = strParam & "|@TARIH"
            oParam(7) = dtpTarih.Value.Date

            strParam = strParam & "|@BELGENO"
            oParam(8) = ""

            strParam = strParam & "|@BELGETARIHI"
            oParam(9) = dtpTarih.Value.Date

            strParam = strParam & "|@KAYNAKDEPO"
            oParam(10) = cmbKaynakDepo.SelectedValue

            strParam = strParam & "|@HEDEFDEPO"
            oParam(11) = cmbHedefDepo.SelectedValue

            strParam = strParam & "|@BARKOD"
            oParam(12) = txtBarkod.Text

            strParam = strParam & "|@STOKKODU"
            oParam(13) = mstrStokKodu

            strParam = strParam & "|@PARTIKODU"
            oParam(14) = mstrPartiKodu

            strParam = strParam & "|@LOTNO"
            oParam(15) = mintLotNo

            strParam = strParam & "|@BIRIM"
            oParam(16) = mintBirimPntr

            strParam = strParam & "|@MIKTAR"
            ' For an existing line this is the total, not the increment.
            oParam(17) = mdblStokMiktar

            strParam = strParam & "|@FLAG"
            oParam(18) = 0

            strParam = strParam & "|@USERNO"
            oParam(19) = pintUserNo

            strParam = strParam & "|@NEDEN"
            oParam(20) = mstrNeden


            dsdeneme = WebServisIslem(1, "sp_EB_StokHarTempEkle_1", strParam, oParam)

            If Not dsdeneme Is Nothing Then
                With dsdeneme.Tables(0).Rows(0)
                    ' -1 means the server refused the line; any other first cell is taken as the
                    ' document number.
                    If .Item(0) <> -1 Then
                        mblnDegisiklikVar = True
                        'evrak numarası evrak bilgilerinden gelmemişse kayıtlara geçirilir
                        If txtEvrakBarkod.Text = "" Then
                            ' The first accepted line of a new document records the number the
                            ' server returned.
                            Call EvrakHareketleri(0, 0, .Item(0), 0, "", "")
                        End If

                        ' ReadOnly is set before the text so txtEvrakBarkod_TextChanged returns at
                        ' once instead of looking up the new number as an existing document.
                        txtEvrakBarkod.ReadOnly = True

                        txtEvrakBarkod.Text = CType(.Item(0), String)
                        pnlEvrakSil.Enabled = True

                        ' Updating the list only here keeps it aligned with the server rows when
                        ' the call fails or is refused.
                        If blnFound = True Then
                            drFind = mdsListe.Tables(0).Rows.Find(objFindTemp)
                            drFind.Item("MIKTAR") = mdblStokMiktar
                        Else
                            Dim drNew As DataRow
                            drNew = mdsListe.Tables(0).NewRow
                            With drNew
                                .Item("SATIR NO") = mintSatirNo
                                .Item("BARKOD") = txtBarkod.Text
                                .Item("STOK KODU") = mstrStokKodu
                                .Item("STOK ADI") = mstrStokAdi
                                .Item("PARTI KODU") = mstrPartiKodu
                                .Item("LOT NO") = mintLotNo
                                .Item("BIRIM") = mstrBirim
                                .Item("BIRIMPNTR") = mintBirimPntr
                                .Item("MIKTAR") = mdblStokMiktar
                                .Item("NEDEN") = mstrNeden
                            End With
                            mdsListe.Tables(0).Rows.Add(drNew)
                        End If
                    Else
                        Cursor.Current = Cursors.Default
                        MsgBox("Hata! Blok:ListeyeEkle" & Chr(13) & Chr(10) & "Mesaj: İşlem iptal edildi.", MsgBoxStyle.Critical, "HATA")
                    End If
                End With
            End If


        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:ListeyeEkle" & Chr(13) & Chr(10) & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try

        ' Runs after success, refusal and exceptions alike, so the entry is always reset.
        Call BarkodTemizle()

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnSakla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSakla.Click
        Call Button_EvrakSakla()
    End Sub

    ''' <summary>
    ''' Confirms the document. The checks run in this order: the date limit, the header, a non-empty
    ''' list; only then are the datasets built and passed to DepoSevkOnay. Each failure after the
    ''' button is disabled turns it back on and returns False.
    ''' </summary>
    Private Function Button_EvrakSakla() As Boolean
        txtBarkod.Focus()
        ' GenelParametreler is called right before pdGnParTarihLimit is compared.
        GenelParametreler()
        If dtpTarih.Value.Date < pdGnParTarihLimit Then
            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", MsgBoxStyle.Exclamation, "UYARI")
            Return False
        End If

        If KontrolEvrakAnaBaslik() = False Then Return False


        If mdsListe Is Nothing Then Return False
        If mdsListe.Tables(0).Rows.Count = 0 Then Return False

        GenelParametreler()

        ' Disabling save during the call stops a second submit.
        btnSakla.Enabled = False

        Cursor.Current = Cursors.WaitCursor
        If Not StokHarHazirlik() Then
            btnSakla.Enabled = True
            Cursor.Current = Cursors.Default

            Return False
        End If


        If Not FlagHazirlik() Then
            btnSakla.Enabled = True
            Cursor.Current = Cursors.Default
            Return False
        End If

        Dim strSonuc As String = ""

        ' Decided from the current source row and target depot before the call.
        Dim blnUret500 As Boolean = TeslimAlinacak()

        strSonuc = DepoSevkOnay(mdsStokHar, mdsMikroStokHar, mdsFlag, blnUret500)

        Cursor.Current = Cursors.Default
        ' A result starting with "Hata" is a failure. Otherwise it is split on spaces, and its
        ' second and first parts go to EvrakHareketleri, so "X 15" gives "15" and "X".
        If strSonuc.StartsWith("Hata") = False Then
            mblnDegisiklikVar = False
            txtEvrakNo.Text = strSonuc
            Call EvrakHareketleri(1, 0, txtEvrakBarkod.Text, CType(strSonuc.Split(" ").GetValue(1), String), CType(strSonuc.Split(" ").GetValue(0), String), "")
            txtEvrakNo.Text = strSonuc

            MsgBox("Stoklar onaylandı!", MsgBoxStyle.Information, "BİLGİ")

            '-----------------------------------------------------------------------------
            btnYazdir.Enabled = True
            ' After confirmation only printing remains; entry and deletion are closed.
            btnSatirSil.Enabled = False
            pnlEvrakSil.Enabled = False
            pnlEvrak.Enabled = False
            pnlBarkod.Visible = False
            pnlMiktar.Visible = False
            pnlPartiLot.Visible = False
            '-----------------------------------------------------------------------------
            'mail atılacak
            Dim strMail As String = MailHazirla(strSonuc)

            ' Recipients come from the MAIL column of the selected source depot's row, split on
            ' ";".
            Dim strMailList() As String = dsDepoOnay.Tables(0).Rows(dsIndx).Item("MAIL").ToString.Split(";")

            ' A mail error is shown, but the save still counts as successful.
            Try
                Call MailGonder(pstrGnParMailFromAdmin, _
                strMailList, _
                "Onaylanan Stoklar : " & strSonuc, strMail, Nothing)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

            Return True

        End If
        btnSakla.Enabled = True
        Cursor.Current = Cursors.Default
        MsgBox("Oluşan hata nedeniyle evrak keydedilemedi!", MsgBoxStyle.Critical, "HATA")

        Return False
    End Function

    Private Function StokHarHazirlik() As Boolean

        Dim strTumDepolar As String

        Try
            Dim drinsert As DataRow
            Dim i As Integer
            Dim dblIslemMiktar As Double
            Dim x As Double
            Dim intBirimPntr As Integer
            Dim strStokKodu As String

            mdsStokHar.Tables(0).Rows.Clear()
            mdsMikroStokHar.Tables(0).Rows.Clear()

            ' The depot list is fetched once and passed to BirimFiyatHesapla for every line.
            strTumDepolar = TumDepolar()

            'stokhar datasetini doldur
            For i = 0 To mdsListe.Tables(0).Rows.Count - 1 Step 1

                x = 0
                dblIslemMiktar = 0
                intBirimPntr = 0
                strStokKodu = ""

                strStokKodu = CType(mdsListe.Tables(0).Rows(i)("STOK KODU"), String)
                dblIslemMiktar = CType(mdsListe.Tables(0).Rows(i)("MIKTAR"), Double)
                intBirimPntr = CType(mdsListe.Tables(0).Rows(i)("BIRIMPNTR"), Integer)

                With mdsStokHar.Tables(0)
                    drinsert = .NewRow()
                    drinsert("@FIRMANO") = pintFirmaNo
                    drinsert("@TALEPNO") = ""
                    drinsert("@EVRAKNO") = txtEvrakBarkod.Text
                    drinsert("@SATIRNO") = i
                    drinsert("@TIP") = 2
                    drinsert("@CINS") = 6
                    drinsert("@NORMALIADE") = 0
                    drinsert("@EVRAKTIP") = 2
                    drinsert("@TARIH") = dtpTarih.Value.Date
                    drinsert("@BELGENO") = ""
                    drinsert("@BELGETARIHI") = dtpTarih.Value.Date
                    drinsert("@KAYNAKDEPO") = cmbKaynakDepo.SelectedValue
                    drinsert("@HEDEFDEPO") = cmbHedefDepo.SelectedValue
                    drinsert("@BARKOD") = mdsListe.Tables(0).Rows(i)("BARKOD")
                    drinsert("@STOKKODU") = strStokKodu
                    drinsert("@PARTIKODU") = mdsListe.Tables(0).Rows(i)("PARTI KODU")
                    drinsert("@LOTNO") = mdsListe.Tables(0).Rows(i)("LOT NO")
                    drinsert("@BIRIM") = intBirimPntr
                    drinsert("@MIKTAR") = dblIslemMiktar
                    drinsert("@FLAG") = 0
                    drinsert("@USERNO") = pintUserNo
                    drinsert("@NEDEN") = mdsListe.Tables(0).Rows(i)("NEDEN")
                    .Rows.Add(drinsert)
                End With

                With mdsMikroStokHar.Tables(0)
                    ' The converted quantity is rounded to four decimals, and a zero stops the
                    ' whole save with a warning.
                    x = FormatNumber(MiktarHesapla(strStokKodu, intBirimPntr, dblIslemMiktar), 4, -2, -2, -2)

                    If x = 0 Then
                        MsgBox("Miktar sıfır hesaplandı." & Chr(13) & Chr(10) & "Tekrar deneyiniz!", MsgBoxStyle.Exclamation, "UYARI")
                        Return False
                    End If

                    drinsert = .NewRow()
                    drinsert("@FIRMANO") = pintFirmaNo
                    drinsert("@SERI") = "DEPO"
                    drinsert("@EVRAKNO") = 0
                    drinsert("@TIP") = 2
                    drinsert("@CINS") = 6
                    drinsert("@NORMALIADE") = 0
                    drinsert("@EVRAKTIP") = 2
                    drinsert("@HARTARIH") = dtpTarih.Value.Date
                    drinsert("@BELGENO") = ""
                    drinsert("@BELGETARIHI") = dtpTarih.Value.Date
                    drinsert("@KAYNAKDEPO") = cmbKaynakDepo.SelectedValue
                    drinsert("@HEDEFDEPO") = cmbHedefDepo.SelectedValue
                    drinsert("@ISEMRIKOD") = ""
                    drinsert("@SATIRNO") = i
                    drinsert("@STOKKODU") = strStokKodu
                    drinsert("@PARTI") = mdsListe.Tables(0).Rows(i)("PARTI KODU")
                    drinsert("@LOT") = mdsListe.Tables(0).Rows(i)("LOT NO")
                    drinsert("@MIKTAR") = x

                    Dim dblBedel As Double = BirimFiyatHesapla(drinsert("@STOKKODU"), drinsert("@HARTARIH"), strTumDepolar)
                    ' -1 from BirimFiyatHesapla aborts the save without a message here and hides
                    ' frmStatusMessage.
                    If dblBedel = -1 Then
                        Cursor.Current = Cursors.Default
                        frmStatusMessage.Hide()
                        Return False
                    End If

                    ' The cost is unit price times converted quantity: a price of 2.5 for 4 units
                    ' gives 10.
                    drinsert("@TUTAR") = dblBedel * x

                    drinsert("@USERNO") = pintUserNo
                    ' The document barcode goes into the description column.
                    drinsert("@ACIKLAMA") = txtEvrakBarkod.Text
                    drinsert("@PARSTDIS1") = 0
                    drinsert("@PARSTDIS2") = 0
                    drinsert("@PARSTDIS3") = 0
                    drinsert("@PARSTDIS4") = 0
                    drinsert("@PARSTDIS5") = 0
                    drinsert("@PARGNURT1") = 0
                    drinsert("@PARGNURT2") = 0
                    drinsert("@PARGNURT3") = 0
                    drinsert("@PARGNURT4") = 0
                    drinsert("@PARGNURT5") = 0
                    drinsert("@STDIS1") = 0
                    drinsert("@STDIS2") = 0
                    drinsert("@STDIS3") = 0
                    drinsert("@STDIS4") = 0
                    drinsert("@STDIS5") = 0
                    drinsert("@GNURT1") = 0
                    drinsert("@GNURT2") = 0
                    drinsert("@GNURT3") = 0
                    drinsert("@GNURT4") = 0
                    drinsert("@GNURT5") = 0
                    drinsert("@CARICINS") = 0
                    drinsert("@DEPOSEVKNEDEN") = mdsListe.Tables(0).Rows(i)("NEDEN")

                    .Rows.Add(drinsert)
                End With
            Next

            Return True

        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:StokHarHazirlik" & Chr(13) & Chr(10) & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try
    End Function

    Private Function FlagHazirlik() As Boolean
        Dim drInsert As DataRow
        Try
            mdsFlag.Tables(0).Rows.Clear()

            With mdsFlag.Tables(0)
                drInsert = .NewRow()
                drInsert("@EVRAKNO") = txtEvrakBarkod.Text
                drInsert("@EVRAKNOSIRA") = -1
                drInsert("@FLAG") = 1
                drInsert("@USERNO") = pintUserNo
                .Rows.Add(drInsert)
            End With

            Return True
        Catch ex As Exception
            frmStatusMessage.Hide()
            MsgBox("Hata! Blok:FlagHazirlik" & Chr(13) & Chr(10) & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try
    End Function

    Private Sub btnEkle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEkle.Click
        Call Button_Ekle()
    End Sub

    ''' <summary>
    ''' Computes two quantities from the typed amount and the chosen unit. mdblStokMiktar comes from
    ''' MiktarHesapla2 and becomes the line quantity; mdblStokMiktar1 comes from MiktarHesapla and
    ''' feeds the stock checks. Either one being zero rejects the entry.
    ''' </summary>
    Private Sub Button_Ekle()
        Cursor.Current = Cursors.WaitCursor

        Try
            ' Only this parse is guarded; a non-numeric amount stops here with a warning.
            mdblStokMiktar = System.Convert.ToDouble(txtMiktar.Text)

            mdblStokMiktar = FormatNumber(MiktarHesapla2(mstrStokKodu, CType(cmbBirim.SelectedValue, Integer), mdblStokMiktar, mintBirimPntr), 4, -2, -2, -2)

        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hatalı miktar girişi.", MsgBoxStyle.Exclamation, "UYARI")
            txtMiktar.Focus()
            Exit Sub
        End Try

        ' The same text parsed above, so this conversion does not fail on format.
        mdblStokMiktar1 = FormatNumber(MiktarHesapla(mstrStokKodu, CType(cmbBirim.SelectedValue, Integer), System.Convert.ToDouble(txtMiktar.Text)), 4, -2, -2, -2)

        If mdblStokMiktar1 = 0 Or mdblStokMiktar = 0 Then
            Cursor.Current = Cursors.Default
            MsgBox("Miktar sıfır olamaz!", MsgBoxStyle.Exclamation, "UYARI")
            txtMiktar.Focus()
            Exit Sub
        End If

        ' A reason is required only when the chosen target depot is in the reason parameter list.
        If mblnNeden Then
            If cmbNeden.SelectedIndex < 0 Then
                Cursor.Current = Cursors.Default
                MsgBox("Lütfen sevk nedenini seçiniz!", MsgBoxStyle.Exclamation, "UYARI")
                cmbNeden.Focus()
                Exit Sub
            Else
                mstrNeden = CType(cmbNeden.SelectedValue, String)
            End If
        Else
            mstrNeden = ""
        End If


        'kontroller yapılacak yeterli miktar var mı diye
        If pblnPartiLotTakip And mblnStokPartiLotTakip Then
            ' The parti-aware check runs only when both global and per-stock tracking apply, and
            ' it resets the entry itself on failure. Otherwise the general depot check tests
            ' mdblStokMiktar1 at the document date.
            If DepodakiPartiliMiktarKontrol() = True Then
                Call ListeyeEkle()
            End If
        Else
            If DepodakiMiktarKontrol(True, False, mstrStokKodu, mstrStokAdi, CType(cmbKaynakDepo.SelectedValue, Integer), dtpTarih.Value.Date, dtpTarih.Value.Date, mdblStokMiktar1, 0) Then
                Call ListeyeEkle()
            Else
                Call BarkodTemizle()
            End If
            Cursor.Current = Cursors.Default
        End If

    End Sub

    ''' <summary>
    ''' Selecting all text makes a typed number replace the default. The input panel is enabled only
    ''' in manual quantity mode.
    ''' </summary>
    Private Sub txtMiktar_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.GotFocus
        txtMiktar.Select(0, txtMiktar.TextLength)
        inputPanel1.Enabled = Not chkMiktar.Checked
    End Sub

    ''' <summary>
    ''' Normalises the comma-decimal amount as it is typed and enables the add button only for a
    ''' positive number. Each assignment to Text re-enters this handler, which then finds nothing
    ''' left to change.
    ''' </summary>
    Private Sub txtMiktar_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMiktar.TextChanged

        With txtMiktar
            ' An empty box or a lone comma becomes "1".
            If .TextLength = 0 Or .Text = "," Then
                .Text = "1"
                .Select(0, 1)
            End If

            ' A leading zero is dropped from two-character whole numbers, so "05" becomes "5",
            ' while "0,5" is kept.
            If .Text.IndexOf(",") < 0 And .TextLength = 2 And .Text.StartsWith("0") Then
                .Text = .Text.Substring(1)
                .Select(1, 0)
            End If

            ' Different first and last comma positions mean a second comma, and the last character
            ' is removed, so "1,5," becomes "1,5".
            If .Text.IndexOf(",") <> .Text.LastIndexOf(",") Then
                .Text = .Text.Substring(0, Len(.Text) - 1)
                .Select(.TextLength, 0)
            End If


            Dim dblDeger As Double = 0
            ' "0", or anything that does not parse, leaves the add button disabled.
            btnEkle.Enabled = False
            Try
                dblDeger = System.Convert.ToDouble(.Text)
                If dblDeger > 0 Then btnEkle.Enabled = True
            Catch ex As Exception

            End Try
        End With
    End Sub

    Private Sub txtLot_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLot.TextChanged
        ' Keeps the lot at least "0" so ListeyeEkle's CInt does not get an empty string.
        If txtLot.TextLength = 0 Then txtLot.Text = "0"
    End Sub

    Private Sub txtParti_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtParti.KeyPress
        e.Handled = RestrictTxtAlfaNum(Asc(e.KeyChar))
    End Sub

    ''' <summary>
    ''' Barcode and lot share the numeric key filter.
    ''' </summary>
    Private Sub txtBarkod_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBarkod.KeyPress, txtLot.KeyPress
        e.Handled = RestrictTxtNumeric(Asc(e.KeyChar))
    End Sub

    Private Sub txtMiktar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMiktar.KeyPress
        e.Handled = RestrictTxtDecimal(Asc(e.KeyChar))
    End Sub

    Private Sub btnYazdir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnYazdir.Click
        Call Button_Yazdir()
    End Sub

    ''' <summary>
    ''' Prints the confirmation report and, when TeslimAlinacak is True, a second report with the
    ''' same four parameters. Any failure records event code 7 and stops; success records code 6.
    ''' </summary>
    Private Sub Button_Yazdir()
        Try
            'yükleniyor ekranı aktif edilir
            Cursor.Current = Cursors.WaitCursor

            KullaniciParametreAl()

            Dim strparam As String = ""

            ' Only the first parameter name carries "@", and names and values are matched by
            ' position.
            Dim oPrmtrler() As Object = {"", "", "", ""}

            strparam = strparam & "@EVRAKNO"
            oPrmtrler(0) = txtEvrakBarkod.Text

            strparam = strparam & "|EANEVRAK"
            ' EAN13 is given the document barcode for the EANEVRAK report parameter.
            oPrmtrler(1) = EAN13(oPrmtrler(0))

            strparam = strparam & "|KULLANICI"
            oPrmtrler(2) = pstrUserName

            strparam = strparam & "|FIRMAADI"
            oPrmtrler(3) = pstrFirma

            Dim strRpt As String = "rpt_DepoSevkOnay.rpt"
            ' The parti variants are chosen by the global tracking flag, which also adds the parti
            ' and lot grid columns.
            If pblnPartiLotTakip = True Then
                strRpt = "rpt_DepoSevkOnayPartili.rpt"
            End If

            If RaporCrystal_2(strRpt, strparam, pstrParamCurrentPrinter, 1, oPrmtrler) = False Then
                Call EvrakHareketleri(1, 7, txtEvrakBarkod.Text, 0, "", "")
                Cursor.Current = Cursors.Default
                Exit Sub
            End If

            ' Depends on dsIndx and the target combo, which EvrakGetir restores when a document is
            ' loaded.
            If TeslimAlinacak() Then
                strRpt = "rpt_DepoSevkEvrak.rpt"
                If pblnPartiLotTakip = True Then
                    strRpt = "rpt_DepoSevkEvrakPartili.rpt"
                End If

                If RaporCrystal_2(strRpt, strparam, pstrParamCurrentPrinter, 2, oPrmtrler) = False Then
                    Call EvrakHareketleri(1, 7, txtEvrakBarkod.Text, 0, "", "")
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If

            End If

            Call EvrakHareketleri(1, 6, txtEvrakBarkod.Text, 0, "", "")
            Cursor.Current = Cursors.Default
            MsgBox("Yazıcıya gönderildi.", MsgBoxStyle.Information, "BİLGİ")
        Catch ex As Exception
            Call EvrakHareketleri(1, 7, txtEvrakBarkod.Text, 0, "", "")
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:Yazdır " & Chr(13) & Chr(10) & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    Private Sub cmbKaynakDepo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbKaynakDepo.KeyDown
        If e.KeyCode = Keys.Enter Then
            'entera basıldığında sonraki kontrole gidilir
            Me.cmbHedefDepo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter on the target validates the header and, if it is valid, switches to the line tab,
    ''' whose handler then locks the header.
    ''' </summary>
    Private Sub cmbHedefDepo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbHedefDepo.KeyDown
        If e.KeyCode = Keys.Enter Then
            If KontrolEvrakAnaBaslik() = True Then
                TabControl1.SelectedIndex = 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter adds the line; Escape toggles the input panel.
    ''' </summary>
    Private Sub txtMiktar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMiktar.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Call Button_Ekle()
            Case Keys.Escape
                inputPanel1.Enabled = Not inputPanel1.Enabled
        End Select
    End Sub

    Private Sub txtMiktar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.LostFocus
        inputPanel1.Enabled = False
    End Sub

    ''' <summary>
    ''' Deleting the whole document is blocked for dates before the parameter limit. After
    ''' confirmation, the temp rows are removed and the form reset only if that removal gets a
    ''' result.
    ''' </summary>
    Private Sub Button_EvrakSil()
        GenelParametreler()
        If dtpTarih.Value.Date < pdGnParTarihLimit Then
            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", MsgBoxStyle.Exclamation, "UYARI")
            Exit Sub
        End If

        If MsgBox("Evrağı silmek istediğinize emin misiniz?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "EVRAK SİL") = MsgBoxResult.Yes Then

            If EvrakSilTemp() = True Then
                Call Temizle()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the key of the selected grid row by column position, relying on the order built in
    ''' GridKolonHazirla. The hidden columns 0 and 1 still return values.
    ''' </summary>
    Private Sub btnSatirSil_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSatirSil.Click
        Cursor.Current = Cursors.WaitCursor

        Dim intCurrentRow As Integer = grdListe.CurrentRowIndex
        mintSatirNo = CType(grdListe.Item(intCurrentRow, 0), Integer)
        mstrBarkod = CType(grdListe.Item(intCurrentRow, 1), String)
        mstrStokKodu = CType(grdListe.Item(intCurrentRow, 2), String)

        ' Parti and lot sit at indices 6 and 7 only when those columns exist; otherwise the list
        ' key uses "" and 0.
        If pblnPartiLotTakip Then
            mstrPartiKodu = CType(grdListe.Item(intCurrentRow, 6), String)
            mintLotNo = CType(grdListe.Item(intCurrentRow, 7), Integer)
        Else
            mstrPartiKodu = ""
            mintLotNo = 0
        End If

        Call SatirSil(mintSatirNo)
        If grdListe.CurrentRowIndex >= 0 Then grdListe.UnSelect(grdListe.CurrentRowIndex)
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Deletes one line on the server, then locally. A negative first cell is an error and leaves
    ''' the list unchanged.
    ''' </summary>
    Private Sub SatirSil(ByVal intSatNo As Integer)

        If txtEvrakBarkod.Text = "" Then Exit Sub

        Dim ds As DataSet
        Dim oParam(1) As Object
        Dim strParam As String = ""

        strParam = ""
        strParam = strParam & "@EVRAKNO"
        oParam(0) = txtEvrakBarkod.Text

        strParam = strParam & "|@SATIRNO"
        oParam(1) = intSatNo

        ds = WebServisIslem(1, "sp_EB_StokHarTempSil", strParam, oParam)

        If Not ds Is Nothing Then
            With ds.Tables(0).Rows(0)
                If .Item(0) < 0 Then
                    Cursor.Current = Cursors.Default
                    MsgBox("Hata! İşlem iptal edildi." & Chr(13) & Chr(10) & "Blok:Sil", MsgBoxStyle.Critical, "HATA")
                Else
                    Dim objSil(2) As Object
                    objSil(0) = mstrBarkod
                    objSil(1) = mstrPartiKodu
                    objSil(2) = mintLotNo
                    ' Finds the row by the barcode, parti and lot key set in btnSatirSil_Click.
                    ' AcceptChanges then makes the deletion final, so the row count drops at once.
                    mdsListe.Tables(0).Rows.Find(objSil).Delete()
                    mdsListe.AcceptChanges()

                    'satır kalmamış ise evrak başlığının silindiğine dair kayıt yaptır
                    If mdsListe.Tables(0).Rows.Count = 0 Then
                        ' When the last line goes, the document is treated as removed: the event
                        ' is recorded, the number cleared and the unsaved flag dropped. The next
                        ' line added therefore starts a new document number.
                        mblnDegisiklikVar = False
                        Call EvrakHareketleri(0, 1, txtEvrakBarkod.Text, 0, "", "")
                        txtEvrakBarkod.Text = ""
                        mdsStokHar.Tables(0).Rows.Clear()
                    End If

                    ' mstrStokKodu still holds the code read from the grid here, because
                    ' BarkodTemizle runs after the message.
                    MsgBox(mstrStokKodu & " silindi!", MsgBoxStyle.Information, "UYARI")
                End If
            End With
        End If
        Call BarkodTemizle()
    End Sub

    ''' <summary>
    ''' Clicking a cell selects the whole row. Deletion is allowed only while save is enabled, which
    ''' is not the case after confirmation or when a saved document is loaded.
    ''' </summary>
    Private Sub grdListe_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.CurrentCellChanged
        grdListe.Select(grdListe.CurrentCell.RowNumber)

        If btnSakla.Enabled Then
            btnSatirSil.Enabled = True
        End If

    End Sub

    Private Sub btnEvrakSil_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEvrakSil.Click
        Call Button_EvrakSil()
    End Sub

    ''' <summary>
    ''' Enter on the unit combo adds the line, as Enter on the quantity box does.
    ''' </summary>
    Private Sub cmbBirim_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbBirim.KeyDown
        If e.KeyCode = Keys.Enter Then
            Call Button_Ekle()
        End If
    End Sub

    ''' <summary>
    ''' Enter toggles the checkbox, which raises its CheckedChanged.
    ''' </summary>
    Private Sub chkMiktar_Keydown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkMiktar.KeyDown
        If e.KeyCode = Keys.Enter Then
            With chkMiktar
                .Checked = Not .Checked
            End With
        End If
    End Sub

    ''' <summary>
    ''' Turning automatic mode on while a complete barcode is still in the box adds that line at
    ''' once.
    ''' </summary>
    Private Sub chkMiktar_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMiktar.CheckedChanged
        mblnMiktarOtomatik = chkMiktar.Checked
        pnlMiktar.Visible = Not mblnMiktarOtomatik
        txtBarkod.Focus()

        If mblnMiktarOtomatik And txtBarkod.TextLength = 13 Then
            Call Button_Ekle()
        End If
    End Sub

    ''' <summary>
    ''' Builds an HTML table for the confirmation mail. A header block holds the document number,
    ''' depots, date and user, followed by one row per list line with line number, stock code and
    ''' name, unit and quantity.
    ''' </summary>
    Private Function MailHazirla(ByVal strEvrakNo As String) As String
        Dim strKy As String = ""
        strKy &= "<body>"
        strKy &= "<table style='width: 630px; font-size: x-small; font-family: Tahoma;' border='0' cellpadding='0' cellspacing='0'>"
        strKy &= "<tr style='font-weight: bold'>"
        strKy &= "<td colspan='6' style='text-align: center'>ONAYLANAN STOKLAR</td>"
        strKy &= "</tr>"
        strKy &= "<tr>"
        strKy &= "<td valign='top' colspan='2' style='font-weight: bold'>EVRAK NO : </td><td valign='top'>" & strEvrakNo & "</td>"
        strKy &= "<td valign='top' colspan='2' style='font-weight: bold'>KAYNAK DEPO : </td><td valign='top'>" & cmbKaynakDepo.Text & "</td>"
        strKy &= "</tr>"
        strKy &= "<tr>"
        strKy &= "<td valign='top' colspan='2' style='font-weight: bold'>TARİH : </td><td valign='top'>" & Format(dtpTarih.Value, "dd.MM.yyyy") & "</td>"
        strKy &= "<td valign='top' colspan='2' style='font-weight: bold'>HEDEF DEPO : </td><td valign='top'>" & cmbHedefDepo.Text & "</td>"
        strKy &= "</tr>"
        strKy &= "<tr>"
        strKy &= "<td valign='top' colspan='2' style='font-weight: bold'>ONAYLAYAN : </td><td valign='top'>" & pstrUserName & "</td>"
        strKy &= "<td valign='top' colspan='2' style='font-weight: bold'></td><td valign='top'></td>"
        strKy &= "</tr>"

        strKy &= "<tr><td colspan='6'><hr/></td></tr>"

        strKy &= "<tr style='font-weight: bold'>"
        strKy &= "<td>NO</td>"
        strKy &= "<td style='padding-left: 5px;'>STOK KODU</td>"
        strKy &= "<td style='padding-left: 5px;'>STOK ADI</td>"
        strKy &= "<td style='padding-left: 5px;'>BIRIM</td>"
        strKy &= "<td style='text-align: right;padding-right: 5px;padding-left: 5px;'>MIKTAR</td>"
        strKy &= "<td></td>"
        strKy &= "</tr>"

        strKy &= "<tr><td colspan='6'><hr/></td></tr>"

        Dim i As Integer
        For i = 0 To mdsListe.Tables(0).Rows.Count - 1
            With mdsListe.Tables(0).Rows.Item(i)
                ' Quantities use the N4 format: four decimals with group separators.
                strKy += "<tr>" _
                        & "<td valign='top'>" & .Item("SATIR NO") & "</td>" _
                        & "<td valign='top' style='padding-left: 5px;'>" & .Item("STOK KODU") & "</td>" _
                        & "<td valign='top' style='padding-left: 5px;'>" & .Item("STOK ADI") & "</td>" _
                        & "<td valign='top' style='padding-left: 5px;'>" & .Item("BIRIM") & "</td>" _
                        & "<td valign='top' style='text-align: right;padding-right: 5px;'>" & Format(.Item("MIKTAR"), "N4") & "</td>" _
                        & "<td valign='top' ></td>" _
                        & "</tr>"
            End With
        Next

        Return strKy
    End Function

    Private Sub txtEvrakBarkod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEvrakBarkod.KeyDown
        If e.KeyCode = Keys.Enter Then
            cmbKaynakDepo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Only an editable box reacts, so numbers set by code while ReadOnly do not start a lookup. At
    ''' 13 characters an existing document is loaded and the form switched to print-only; if loading
    ''' fails, the form is reset.
    ''' </summary>
    Private Sub txtEvrakBarkod_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEvrakBarkod.TextChanged
        If txtEvrakBarkod.ReadOnly = True Then Exit Sub
        If txtEvrakBarkod.TextLength = 13 Then


            If EvrakGetir() Then
                txtEvrakBarkod.ReadOnly = True
                btnSakla.Enabled = False
                btnYazdir.Enabled = True
                btnSatirSil.Enabled = False
                pnlEvrakSil.Enabled = False
                pnlEvrak.Enabled = False
                pnlBarkod.Visible = False
                pnlMiktar.Visible = False
                pnlNeden.Visible = False
                pnlPartiLot.Visible = False
            Else
                Call Temizle()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads a saved document's lines. Header fields come from the first row, and every row is
    ''' copied into mdsListe with SEVK NEDENI mapped to NEDEN.
    ''' </summary>
    Private Function EvrakGetir() As Boolean
        Dim ds As DataSet
        ds = WebServisIslem(0, "sp_EB_StokHarSec", "@EVRAKNO", _
        New Object() {Me.txtEvrakBarkod.Text})
        If Not ds Is Nothing Then
            If ds.Tables(0).Rows.Count > 0 Then
                Try
                    With ds.Tables(0).Rows(0)
                        dtpTarih.Value = CType(.Item("TARIH"), Date)

                        ' The source is set before the target because the source change refills
                        ' the target list; the other order would leave the target value without a
                        ' matching item.
                        cmbKaynakDepo.SelectedValue = .Item("KAYNAK DEPO")
                        cmbHedefDepo.SelectedValue = .Item("HEDEF DEPO")

                        ' The document number is shown as series and sequence joined by " - ".
                        txtEvrakNo.Text = .Item("EVRAKNO SERI") & " - " & .Item("EVRAKNO SIRA")
                    End With

                    Dim drInsert As DataRow
                    Dim i As Integer
                    For i = 0 To ds.Tables(0).Rows.Count - 1
                        'datatable a satırlar aktarılır
                        drInsert = mdsListe.Tables(0).NewRow
                        With drInsert
                            .Item("SATIR NO") = ds.Tables(0).Rows(i)("SATIR NO")
                            .Item("BARKOD") = ds.Tables(0).Rows(i)("BARKOD")
                            .Item("STOK KODU") = ds.Tables(0).Rows(i)("STOK KODU")
                            .Item("STOK ADI") = ds.Tables(0).Rows(i)("STOK ADI")
                            .Item("PARTI KODU") = ds.Tables(0).Rows(i)("PARTI KODU")
                            .Item("LOT NO") = ds.Tables(0).Rows(i)("LOT NO")
                            .Item("BIRIM") = ds.Tables(0).Rows(i)("BIRIM")
                            .Item("BIRIMPNTR") = ds.Tables(0).Rows(i)("BIRIMPNTR")
                            .Item("MIKTAR") = ds.Tables(0).Rows(i)("MIKTAR")
                            .Item("NEDEN") = ds.Tables(0).Rows(i)("SEVK NEDENI")
                        End With
                        mdsListe.Tables(0).Rows.Add(drInsert)
                    Next

                    Return True
                Catch ex As Exception
                    ' Rows copied before an exception stay in mdsListe until the caller's Temizle,
                    ' run on False, clears them.
                    MsgBox("Hata! Blok: EvrakGetir " & Chr(13) & Chr(10) & ex.Message, MsgBoxStyle.Critical, "HATA")
                End Try
            Else
                MsgBox("Evrak bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns True when the selected target depot is not in the source depot's OTOSEVKDEPOLARI
    ''' list, and False when it is or when the list is empty. For a list "3,7", target 7 gives False
    ''' and target 5 gives True.
    ''' </summary>
    Private Function TeslimAlinacak() As Boolean
        'evrak kaynak depo ile deponun otosevk yapmak için belirtilen depoları var ise onlar kontrol edilir
        Dim O As String = dsDepoOnay.Tables(0).Rows(dsIndx).Item("OTOSEVKDEPOLARI").ToString
        Dim strOtoSevkDepolar() As String = (O).Split(",")
        If strOtoSevkDepolar Is Nothing Then Return False
        If strOtoSevkDepolar(0) = "" Then Return False

        Dim i As Integer
        For i = 0 To strOtoSevkDepolar.GetUpperBound(0)
            If cmbHedefDepo.SelectedValue = strOtoSevkDepolar(i) Then
                'otomatik sevk yapılacak
                Return False
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Rebuilds the target list whenever the source changes after Load. The matching dsDepoOnay row
    ''' is found by DEPONO and remembered in dsIndx for TeslimAlinacak and the mail.
    ''' </summary>
    Private Sub cmbKaynakDepo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbKaynakDepo.SelectedIndexChanged
        If blnFormOk = False Then Exit Sub

        If cmbKaynakDepo.SelectedIndex = -1 Then
            cmbHedefDepo.DataSource = Nothing
        Else
            'kaynak deponun dataset indexı bulunur
            Dim i As Integer
            For i = 0 To dsDepoOnay.Tables(0).Rows.Count - 1
                If dsDepoOnay.Tables(0).Rows(i).Item("DEPONO") = cmbKaynakDepo.SelectedValue Then
                    'kaynak depo var ise
                    dsIndx = i
                    Exit For
                End If
            Next

            Dim strParam As String = ""

            ' Targets are that row's KARSIDEPOLARI entries, minus blanks and the source itself,
            ' kept only if also in pstrParamHedefDepo. With "2,5,9", source 5 and allowed
            ' "2,9,12", the list is "2,9".
            Dim O As String = dsDepoOnay.Tables(0).Rows(dsIndx).Item("KARSIDEPOLARI").ToString
            Dim strKarsiDepolar() As String = O.Split(",")

            For i = 0 To strKarsiDepolar.GetUpperBound(0)
                'kaynak depo hedef depo legt alınıyorsa ve hedef depo ise
                If strKarsiDepolar(i) <> "" And strKarsiDepolar(i) <> cmbKaynakDepo.SelectedValue.ToString Then
                    If InStr("," & pstrParamHedefDepo & ",", "," & strKarsiDepolar(i) & ",", CompareMethod.Text) > 0 Then
                        strParam = strParam & strKarsiDepolar(i) & ","
                    End If
                End If
            Next

            If strParam <> "" Then
                If strParam.Substring(Len(strParam) - 1, 1) = "," Then
                    strParam = strParam.Substring(0, Len(strParam) - 1)
                End If
            End If

            ' An empty list is still passed to the stored procedure; the target combo then holds
            ' whatever it returns.
            Call ComboDepoDoldur(cmbHedefDepo, strParam)

        End If

    End Sub

    ''' <summary>
    ''' Decides whether lines need a reason. mblnNeden is cleared first, so each early exit leaves
    ''' reasons optional.
    ''' </summary>
    Private Sub cmbHedefDepo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbHedefDepo.SelectedIndexChanged
        mblnNeden = False

        If cmbHedefDepo Is Nothing Then Exit Sub
        If cmbHedefDepo.SelectedIndex = -1 Then Exit Sub
        If cmbHedefDepo.SelectedValue Is Nothing Then Exit Sub

        pnlNeden.Visible = False
        pnlNeden.Enabled = False

        'sevk nedeni bi kere elendi
        'parametreyi kontrol et girilen hedef depo parametrede var mı diye
        Dim strDepolar() As String = pstrGnParDepoSevkNeden.Split(",")
        If strDepolar Is Nothing Then Exit Sub
        If strDepolar(0) = "" Then Exit Sub

        Dim i As Integer
        For i = 0 To strDepolar.GetUpperBound(0)
            If cmbHedefDepo.SelectedValue.ToString = strDepolar(i) Then
                mblnNeden = True
                pnlNeden.Visible = True
                ' The previous reason is cleared so it is not carried over to the new target.
                cmbNeden.SelectedIndex = -1
                Exit For
            End If
        Next

    End Sub

End Class
End Namespace
