' Builds a stock transfer slip between two depots on a handheld form, line by line, and posts it
' when saved. The target depot list comes from the approval parameters, filtered by the user's
' allowed targets, and choosing a target rebuilds the source list from that depot's counterpart
' depots. Each scanned 13-character barcode is resolved to a stock, its quantity is converted by
' unit and checked against source stock, then written to a temporary table through WebServisIslem,
' which returns the slip number; mdsListe mirrors those lines in the grid. Saving turns mdsListe
' into the mdsStokHar, mdsMikroStokHar and mdsFlag tables for DepoSevkOnay, then mails the target
' depot's recipients and enables printing. Typing an existing 13-character slip number into the
' slip field instead loads that slip read-only. Load must create the working tables before Temizle
' runs, because Temizle and BarkodTemizle clear them.
Namespace FENBEDOR
Public Class frm_DepoSevkFisi

    ''' <summary>
    ''' Lines of the slip as shown in the grid, keyed on barcode, parti and lot. It is kept in step
    ''' with the temporary table: rows are added or changed only after the web service accepts the
    ''' line.
    ''' </summary>
    Dim mdsListe As DataSet
    ''' <summary>
    ''' Units of the stock that was scanned last, one row per non-blank unit name, bound to
    ''' cmbBirim.
    ''' </summary>
    Dim mdsBirim As DataSet

    ''' <summary>
    ''' Holds the single row built by FlagHazirlik for DepoSevkOnay.
    ''' </summary>
    Dim mdsFlag As DataSet
    ''' <summary>
    ''' One row per slip line with '@'-named columns, rebuilt by StokHarHazirlik on every save
    ''' attempt and passed to DepoSevkOnay.
    ''' </summary>
    Dim mdsStokHar As DataSet
    ''' <summary>
    ''' Parallel to mdsStokHar, with the quantity recomputed by MiktarHesapla and a price-based
    ''' amount per line.
    ''' </summary>
    Dim mdsMikroStokHar As DataSet

    ''' <summary>
    ''' mdblStokMiktar is the line quantity from MiktarHesapla2 that is sent to the temporary table
    ''' and shown in the grid. mdblStokMiktar1 is the MiktarHesapla result that is checked against
    ''' source depot stock.
    ''' </summary>
    Dim mdblStokMiktar As Double = 0, mdblStokMiktar1 As Double = 0
    ''' <summary>
    ''' mstrStokKodu stays empty until a barcode lookup succeeds, and ListeyeEkle does nothing while
    ''' it is empty. mstrBarkod is set only when a grid row is picked for deletion.
    ''' </summary>
    Dim mstrBarkod As String = "", mstrStokKodu As String = "", mstrStokAdi As String = ""
    Dim mstrBirim1 As String = ""
    Dim mstrBirim As String = ""
    ''' <summary>
    ''' For stock without parti/lot tracking these stay "" and 0, so the list key then effectively
    ''' reduces to the barcode alone.
    ''' </summary>
    Dim mstrPartiKodu As String = ""
    ''' <summary>
    ''' Row number of the line being added or deleted; -1 after Temizle.
    ''' </summary>
    Dim mintSatirNo As Integer = -1
    Dim mintLotNo As Integer = 0
    ''' <summary>
    ''' The stock's own unit pointer from the lookup, with 0 replaced by 1. MiktarHesapla2 receives
    ''' it together with the unit chosen in cmbBirim.
    ''' </summary>
    Dim mintBirimPntr As Integer = 0
    ''' <summary>
    ''' True only when global parti/lot tracking is on and the scanned stock has DETAY TAKIP equal
    ''' to 2. It selects the parti-aware stock check and the reading of the parti and lot boxes.
    ''' </summary>
    Dim mblnStokPartiLotTakip As Boolean = False
    ''' <summary>
    ''' Set after the first accepted temporary insert. It is cleared on a successful save, by
    ''' Temizle, and when the last line is deleted. New and Exit ask to save only while it is set.
    ''' </summary>
    Dim mblnDegisiklikVar As Boolean = False

    Dim mBasTar As Date = New Date(1900, 1, 1)
    ''' <summary>
    ''' Mirrors chkMiktar. When it is set, the quantity panel is hidden and each complete barcode is
    ''' added at once, using the quantity box value that BarkodTemizle resets to "1".
    ''' </summary>
    Dim mblnMiktarOtomatik As Boolean = False
    ''' <summary>
    ''' Approval rows with DEPONO, KARSIDEPOLARI, MAIL and YAZICI columns. dsIndx is the row of the
    ''' selected target depot; it drives the source list, the mail recipients and the second
    ''' printer.
    ''' </summary>
    Dim dsDepoOnay As DataSet
    Dim dsIndx As Integer = 0
    ''' <summary>
    ''' Stays False until Load has finished, so binding the target combo during Load does not run
    ''' the source-list rebuild.
    ''' </summary>
    Dim blnFormOk As Boolean = False

    Private Sub frm_DepoSevkFisi_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F3 follows the same save-or-discard path as the exit button.
        If e.KeyCode = Windows.Forms.Keys.F3 Then
            Button_Cikis()
        End If
    End Sub

    Private Sub frm_DepoSevkFisi_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GridKolonHazirla()
        Call GenelParametreler()
        Call KullaniciParametreAl()

        ' A Nothing result closes the form without a message.
        dsDepoOnay = DepoOnayParametreler(0, False)
        Dim strStr As String = ""
        If Not dsDepoOnay Is Nothing Then
            Dim i As Integer
            For i = 0 To dsDepoOnay.Tables(0).Rows.Count - 1
                ' Wrapping both sides in commas matches whole entries only. For example, with
                ' targets "1,12", depot 2 tests ",2," against ",1,12," and is rejected, while
                ' depot 12 matches.
                If InStr("," & pstrParamHedefDepo & ",", "," & dsDepoOnay.Tables(0).Rows(i)("DEPONO").ToString & ",", CompareMethod.Text) > 0 Then
                    strStr = strStr & dsDepoOnay.Tables(0).Rows(i)("DEPONO").ToString & ","
                End If
            Next
        Else
            Me.Close()
            Exit Sub
        End If
        ' None of the approval depots is an allowed target for this user, so the form cannot be
        ' used.
        If strStr = "" Then
            MsgBox("Hedef depo bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            Me.Close()
            Exit Sub
        End If
        ' strStr is non-empty here, and each match appended a trailing comma, so the last comma is
        ' trimmed before the list goes to the stored procedure.
        If strStr.Substring(Len(strStr) - 1, 1) = "," Then
            strStr = strStr.Substring(0, Len(strStr) - 1)
        End If
        ' Only the target combo is filled now; the source combo is filled when a target is chosen.
        ComboDepoDoldur(cmbHedefDepo, strStr)
        ' The working tables are created before Temizle, which clears their rows.
        ' DatasetTabloHazirlaBirim must also run first, because BarkodTemizle clears mdsBirim.
        DatasetTabloHazirla()
        Call DatasetTabloHazirlaStokHar()
        Call DatasetTabloHazirlaMikroStokHar()
        Call DatasetTabloHazirlaBirim()
        Call DatasetTabloHazirlaStokHarFlag()
        Call Temizle()
        ' Set last, so target-combo events raised while the form was being prepared are ignored.
        blnFormOk = True
    End Sub

    ''' <summary>
    ''' Sends the comma-separated depot numbers to sp_EB_DepoSecNodan and binds the result, showing
    ''' "DEPO ADI" with "DEPO NO" as the value. Returns False and unbinds the combo when the service
    ''' returns Nothing.
    ''' </summary>
    Private Function ComboDepoDoldur(ByVal cmb As ComboBox, ByVal strParam As String) As Boolean
        Dim dsDepo As DataSet
        Dim strSQLParamName As String = "@DEPOLAR"
        Dim objSQLParamValue(0) As Object
        objSQLParamValue(0) = strParam
        dsDepo = WebServisIslem(0, "sp_EB_DepoSecNodan", strSQLParamName, objSQLParamValue)
        If Not dsDepo Is Nothing Then
            cmb.DataSource = dsDepo.Tables(0)
            cmb.DisplayMember = "DEPO ADI"
            cmb.ValueMember = "DEPO NO"
            ' Nothing is preselected, so KontrolEvrakAnaBaslik rejects the header until the user
            ' picks a depot. Refilling the source combo also clears an earlier source choice.
            cmb.SelectedIndex = -1
            ComboDepoDoldur = True
        Else
            cmb.DataSource = Nothing
            ComboDepoDoldur = False
        End If
    End Function

    Private Sub DatasetTabloHazirla()
        Dim xView As DataView
        Try
            mdsListe = New DataSet
            mdsListe.Tables.Add("STOKHAR")
            With mdsListe.Tables("STOKHAR")
                ' SATIR NO is not part of the key; it only links a grid line to its row in the
                ' temporary table.
                .Columns.Add("SATIR NO", System.Type.GetType("System.Int32"))
                .Columns.Add("BARKOD", System.Type.GetType("System.String"))
                .Columns.Add("STOK KODU", System.Type.GetType("System.String"))
                .Columns.Add("STOK ADI", System.Type.GetType("System.String"))
                .Columns.Add("PARTI KODU", System.Type.GetType("System.String"))
                .Columns.Add("LOT NO", System.Type.GetType("System.Int32"))
                .Columns.Add("BIRIM", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("BIRIMPNTR", System.Type.GetType("System.Byte")).DefaultValue = 1
                .Columns.Add("MIKTAR", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("NEDEN", System.Type.GetType("System.String")).DefaultValue = ""
                ' The key makes a repeat scan of the same barcode, parti and lot merge into the
                ' existing line, which ListeyeEkle detects with Rows.Contains.
                .PrimaryKey = New DataColumn() {.Columns("BARKOD"), .Columns("PARTI KODU"), .Columns("LOT NO")}
            End With
            xView = mdsListe.Tables(0).DefaultView
            ' The grid cannot delete rows itself; deletions go through SatirSil, which first
            ' removes the line on the server.
            xView.AllowDelete = False
            ' The grid is bound to the default view; the table style set up in GridKolonHazirla
            ' applies because its mapping name equals this table's name.
            grdListe.DataSource = xView
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirla" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    Private Sub DatasetTabloHazirlaStokHar()
        Try
            mdsStokHar = New DataSet
            mdsStokHar.Tables.Add("STOKHAR")
            With mdsStokHar.Tables("STOKHAR")
                .Columns.Add("@FIRMANO", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@TALEPNO", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@EVRAKNO", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@SATIRNO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@TARIH", System.Type.GetType("System.DateTime"))
                .Columns.Add("@BELGENO", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@BELGETARIHI", System.Type.GetType("System.DateTime"))
                .Columns.Add("@KAYNAKDEPO", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@HEDEFDEPO", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@BARKOD", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@STOKKODU", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@PARTIKODU", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@LOTNO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@BIRIM", System.Type.GetType("System.Byte")).DefaultValue = 1
                .Columns.Add("@MIKTAR", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@FLAG", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@USERNO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@TIP", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@CINS", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@NORMALIADE", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@EVRAKTIP", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@NEDEN", System.Type.GetType("System.String")).DefaultValue = ""
            End With
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlaStokHar" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    ''' <summary>
    ''' No defaults are needed, since FlagHazirlik sets all four columns.
    ''' </summary>
    Private Sub DatasetTabloHazirlaStokHarFlag()
        Try
            mdsFlag = New DataSet
            mdsFlag.Tables.Add("FLAG")
            With mdsFlag.Tables("FLAG")
                .Columns.Add("@EVRAKNO", System.Type.GetType("System.String"))
                .Columns.Add("@EVRAKNOSIRA", System.Type.GetType("System.Int32"))
                .Columns.Add("@FLAG", System.Type.GetType("System.Byte"))
                .Columns.Add("@USERNO", System.Type.GetType("System.Int32"))
            End With
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlaStokHarFlag" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    Private Sub DatasetTabloHazirlaMikroStokHar()
        Try
            mdsMikroStokHar = New DataSet
            mdsMikroStokHar.Tables.Add("STOKHAR")
            With mdsMikroStokHar.Tables("STOKHAR")
                .Columns.Add("@FIRMANO", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@SERI", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@EVRAKNO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@TIP", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@CINS", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@NORMALIADE", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@EVRAKTIP", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@HARTARIH", System.Type.GetType("System.DateTime"))
                .Columns.Add("@BELGENO", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@BELGETARIHI", System.Type.GetType("System.DateTime"))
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
                .Columns.Add("@DEPOSEVKNEDEN", System.Type.GetType("System.String")).DefaultValue = ""
            End With
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlaStokHar" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    Private Sub Temizle()
        ' When the version check fails or pblnGuncelle is set, the form is left exactly as it is.
        If Not VersiyonKontrol() Then
            Exit Sub
        End If
        If pblnGuncelle = True Then Exit Sub
        dtpTarih.Enabled = pblnParamSevkTarihEnabled
        ' A default date from ServerTarihi is taken as failure and closes the form; otherwise only
        ' the date part is used.
        Dim xTarih As Date = ServerTarihi()
        If xTarih = Nothing Then
            Me.Close()
            Exit Sub
        Else
            xTarih = xTarih.Date
        End If

        mblnDegisiklikVar = False
        ' Only local tables are cleared here; the temporary slip on the server is removed by
        ' callers through EvrakSilTemp before they call Temizle.
        mdsStokHar.Tables(0).Rows.Clear()

        mdsFlag.Tables(0).Rows.Clear()
        mdsMikroStokHar.Tables(0).Rows.Clear()

        mintSatirNo = -1

        ' Clearing the slip field fires its TextChanged handler, which acts only on 13 characters,
        ' so nothing is loaded.
        txtEvrakBarkod.Text = ""
        txtEvrakNo.Text = ""
        dtpTarih.Value = xTarih
        ' The source list depends on the target and is rebuilt when a target is chosen again.
        cmbKaynakDepo.DataSource = Nothing
        cmbHedefDepo.SelectedIndex = -1
        cmbHedefDepo.SelectedIndex = -1
        If Not mdsListe Is Nothing Then
            mdsListe.Tables(0).Rows.Clear()
        End If
        ' Line entry stays disabled until switching to the second tab passes
        ' KontrolEvrakAnaBaslik.
        pnlListeyeEkle.Enabled = False
        btnYazdir.Enabled = False
        pnlEvrak.Enabled = True
        txtEvrakBarkod.ReadOnly = False
        TabControl1.SelectedIndex = 0
        btnSakla.Enabled = False
        btnSatirSil.Enabled = False
        pnlEvrakSil.Enabled = False
        ' BarkodTemizle also sets btnSakla from the list row count, which is now zero.
        Call BarkodTemizle()
    End Sub

    ''' <summary>
    ''' Resets only the state of the item being entered; the slip header and list are kept, so it
    ''' runs after every add, delete or failed lookup.
    ''' </summary>
    Private Sub BarkodTemizle()
        mblnStokPartiLotTakip = False
        pnlBarkod.Visible = True
        ' In automatic mode the quantity panel stays hidden, and the quantity box keeps the "1"
        ' set below.
        pnlMiktar.Visible = Not mblnMiktarOtomatik
        pnlPartiLot.Visible = False
        mintBirimPntr = 0
        mdblStokMiktar1 = 0
        mdblStokMiktar = 0
        mstrBarkod = ""
        mstrStokKodu = ""
        mstrStokAdi = ""
        mstrBirim1 = ""
        mstrBirim = ""
        mstrPartiKodu = ""
        mintLotNo = 0
        ' Needs DatasetTabloHazirlaBirim to have run, which Load does before the first Temizle.
        mdsBirim.Clear()
        ' This fires txtMiktar_TextChanged, which enables the add button again because 1 parses as
        ' positive.
        txtMiktar.Text = "1"
        ' The barcode TextChanged handler sees length 0 and does no lookup.
        txtBarkod.Text = ""
        txtParti.Text = ""
        txtLot.Text = ""
        pnlMiktar.Enabled = False
        If grdListe.CurrentRowIndex >= 0 Then
            grdListe.UnSelect(grdListe.CurrentRowIndex)
        End If
        ' Saving is offered only when the list has at least one line.
        If mdsListe.Tables(0).Rows.Count = 0 Then
            btnSakla.Enabled = False
        Else
            btnSakla.Enabled = True
        End If
        btnSatirSil.Enabled = False
        If btnEkle.Text = "Günc." Then
            btnEkle.Text = "Ekle"
        End If
        txtBarkod.Focus()
    End Sub

    Private Function EvrakSilTemp() As Boolean
        ' With no slip number, nothing was written to the server, so callers may go on as if the
        ' delete succeeded.
        If txtEvrakBarkod.Text = "" Then Return True
        Dim ds As DataSet
        Dim strSQLParamName As String = ""
        Dim objSQLParamValue(1) As Object
        strSQLParamName &= "@EVRAKNO"
        objSQLParamValue(0) = txtEvrakBarkod.Text
        strSQLParamName &= "|@SATIRNO"
        ' Row number -1 is sent here, where SatirSil sends one line's row number.
        objSQLParamValue(1) = -1
        ds = WebServisIslem(1, "sp_EB_StokHarTempSil", strSQLParamName, objSQLParamValue)
        If Not ds Is Nothing Then
            ' When the first result cell is 0, the slip is logged with the same EvrakHareketleri
            ' call SatirSil makes when the last line is removed.
            If ds.Tables(0).Rows(0)(0) = 0 Then
                EvrakHareketleri(0, 1, txtEvrakBarkod.Text, 0, "", "")
            End If
            EvrakSilTemp = True
        Else
            ' False only when the service returns Nothing; New, Exit and slip deletion then stop
            ' and keep the form as it is.
            EvrakSilTemp = False
        End If
    End Function

    Private Sub DatasetTabloHazirlaBirim()
        mdsBirim = New DataSet
        mdsBirim.Tables.Add("BIRIM")
        With mdsBirim.Tables(0)
            .Columns.Add("BIRIMPNTR", System.Type.GetType("System.Int32")).DefaultValue = 0
            .Columns.Add("BIRIM", System.Type.GetType("System.String")).DefaultValue = ""
        End With
        cmbBirim.DataSource = mdsBirim.Tables(0)
        cmbBirim.DisplayMember = "BIRIM"
        ' The value member is the unit pointer (1 to 4), so cmbBirim.SelectedValue is what the
        ' quantity conversions receive.
        cmbBirim.ValueMember = "BIRIMPNTR"
    End Sub

    Private Sub BarkoddanStokGetir()
        ' Cleared first, so any failed lookup leaves ListeyeEkle with no stock to add.
        mstrStokKodu = ""
        Dim ds As DataSet
        Dim strSQLParamName As String = "@BARKOD"
        Dim objSQLParamValue(0) As Object
        objSQLParamValue(0) = txtBarkod.Text
        ds = WebServisIslem(0, "sp_EB_BarkoddanStokSec", strSQLParamName, objSQLParamValue)
        If Not ds Is Nothing Then
            If ds.Tables(0).Rows.Count > 0 Then
                Try
                    Dim dr, dr1 As DataRow
                    dr = ds.Tables(0).Rows(0)
                    mstrStokKodu = dr("STOK KODU")
                    mstrStokAdi = dr("STOK ADI")
                    mdsBirim.Clear()
                    Dim i As Integer
                    ' Only non-blank unit names become options, and each keeps its own pointer.
                    ' For example, BIRIM1 "ADET", a blank BIRIM2 and BIRIM3 "KOLI" give the rows
                    ' (1, ADET) and (3, KOLI).
                    For i = 1 To 4
                        If dr("BIRIM" & i.ToString).ToString.Trim <> "" Then
                            dr1 = mdsBirim.Tables(0).NewRow
                            dr1("BIRIMPNTR") = i
                            dr1("BIRIM") = dr("BIRIM" & i.ToString)
                            mdsBirim.Tables(0).Rows.Add(dr1)
                        End If
                    Next
                    mstrBirim1 = dr("BIRIM1")
                    mstrBirim = dr("BIRIM")
                    mintBirimPntr = dr("BIRIM PNTR")
                    If mintBirimPntr = 0 Then
                        mintBirimPntr = 1
                    End If
                    ' Preselects the stock's own unit in the combo.
                    cmbBirim.SelectedValue = mintBirimPntr
                    pnlMiktar.Enabled = True
                    txtMiktar.Focus()
                    If pblnPartiLotTakip = True Then
                        If dr("DETAY TAKIP") = 2 Then
                            mblnStokPartiLotTakip = True
                            pnlPartiLot.Visible = True
                        Else
                            mblnStokPartiLotTakip = False
                            pnlPartiLot.Visible = False
                        End If
                    Else
                        pnlPartiLot.Visible = False
                    End If
                    dr = Nothing
                    ' A successful lookup returns here and keeps the scanned state. A missing
                    ' result, an empty result or an exception all end in BarkodTemizle, which also
                    ' clears the barcode box.
                    Exit Sub
                Catch ex As Exception
                    MsgBox("Hata! Blok:BarkoddanStokGetir" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
                    Call BarkodTemizle()
                    Exit Sub
                End Try
            Else
                ' The "not found" message appears only when the service returns no rows; a Nothing
                ' result resets silently.
                MsgBox("Stok bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            End If
        End If
        Call BarkodTemizle()
    End Sub

    ''' <summary>
    ''' Asks sp_EB_StokDepodakiPartiliMiktar for the quantity of this parti and lot in the source
    ''' depot on the slip date. Returns True when it covers mdblStokMiktar1; otherwise it clears the
    ''' item state and returns False, with a message only when the service answered.
    ''' </summary>
    Private Function DepodakiPartiliMiktarKontrol() As Boolean
        Dim ds As DataSet
        Dim strSQLParamName As String = ""
        Dim objSQLParamValue(4) As Object
        strSQLParamName = strSQLParamName & "@STOKKODU"
        objSQLParamValue(0) = mstrStokKodu
        strSQLParamName = strSQLParamName & "|@DEPO"
        objSQLParamValue(1) = cmbKaynakDepo.SelectedValue
        strSQLParamName = strSQLParamName & "|@TARIH"
        objSQLParamValue(2) = dtpTarih.Value.Date
        strSQLParamName = strSQLParamName & "|@PARTIKODU"
        objSQLParamValue(3) = txtParti.Text
        strSQLParamName = strSQLParamName & "|@LOTNO"
        objSQLParamValue(4) = txtLot.Text
        Dim dblMiktar As Double = 0
        ds = WebServisIslem(0, "sp_EB_StokDepodakiPartiliMiktar", strSQLParamName, objSQLParamValue)
        If Not ds Is Nothing Then
            ' Rounded to four decimals before comparing, the same precision used for the requested
            ' amount.
            dblMiktar = FormatNumber(ds.Tables(0).Rows(0)(0), 4, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
            ' Equal quantities pass. For example, 10 available and 10 requested is accepted, while
            ' 9.9999 available is refused.
            If dblMiktar >= mdblStokMiktar1 Then
                Return True
            Else
                Cursor.Current = Cursors.Default
                MsgBox(String.Format("Sevk için depoda yeterli {0} bulunmuyor!", mstrStokAdi), MsgBoxStyle.Information, "BİLGİ")
            End If
        End If
        BarkodTemizle()
        DepodakiPartiliMiktarKontrol = False
    End Function

    Private Sub btnYeni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYeni.Click
        If mblnDegisiklikVar = True Then
            ' Answering No skips the save, so the lines entered so far are discarded by the
            ' temporary delete below. A failed save cancels New entirely.
            If MsgBox("Evrak kaydedilsin mi?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Yeni Kayıt") = MsgBoxResult.Yes Then
                If Button_EvrakSakla() = False Then
                    Exit Sub
                End If
            End If
        End If
        ' Runs whether or not a save just happened, and the form is cleared only when it succeeds.
        If EvrakSilTemp() = False Then Exit Sub
        Call Temizle()
    End Sub

    Private Sub GridKolonHazirla()
        Try
            Dim col0 As DataGridCustomColumns.DataGridCustomTextBoxColumn
            Dim col1 As DataGridCustomColumns.DataGridCustomTextBoxColumn
            Dim col2 As DataGridCustomColumns.DataGridCustomTextBoxColumn
            Dim col3 As DataGridCustomColumns.DataGridCustomTextBoxColumn
            Dim col4 As DataGridCustomColumns.DataGridCustomTextBoxColumn
            Dim col5 As DataGridCustomColumns.DataGridCustomTextBoxColumn
            Dim col6 As DataGridCustomColumns.DataGridCustomTextBoxColumn
            Dim col7 As DataGridCustomColumns.DataGridCustomTextBoxColumn

            With Me
                Dim xColor As Color = pclrAlternate
                grdTableStyle.GridColumnStyles.Clear()

                col1 = New DataGridCustomColumns.DataGridCustomTextBoxColumn
                With col1
                    .Owner = grdListe
                    .HeaderText = "Satir No"
                    .MappingName = "SATIR NO"
                    ' Row number and barcode have zero width but remain in the style, because
                    ' btnSatirSil reads them from the grid by column positions 0 and 1.
                    .Width = 0
                    .AlternatingBackColor = xColor
                    .ReadOnly = True
                End With
                grdTableStyle.GridColumnStyles.Add(col1)

                col2 = New DataGridCustomColumns.DataGridCustomTextBoxColumn
                With col2
                    .Owner = grdListe
                    .HeaderText = "Barkod"
                    .MappingName = "BARKOD"
                    .Width = 0
                    .AlternatingBackColor = xColor
                    .ReadOnly = True
                End With
                grdTableStyle.GridColumnStyles.Add(col2)

                col3 = New DataGridCustomColumns.DataGridCustomTextBoxColumn
                With col3
                    .Owner = grdListe
                    .HeaderText = "Kodu"
                    .MappingName = "STOK KODU"
                    ' Widths are percentages of the grid width. For a 240-pixel grid: code 72,
                    ' name 48, unit 36, quantity 60, plus parti 48 and lot 36 when tracking is on.
                    .Width = grdListe.Width * 30 / 100
                    .AlternatingBackColor = xColor
                    .ReadOnly = True
                End With
                grdTableStyle.GridColumnStyles.Add(col3)

                col4 = New DataGridCustomColumns.DataGridCustomTextBoxColumn
                With col4
                    .Owner = grdListe
                    .HeaderText = "Adı"
                    .MappingName = "STOK ADI"
                    .Width = grdListe.Width * 20 / 100
                    .AlternatingBackColor = xColor
                    .ReadOnly = True
                End With
                grdTableStyle.GridColumnStyles.Add(col4)

                col5 = New DataGridCustomColumns.DataGridCustomTextBoxColumn
                With col5
                    .Owner = grdListe
                    .HeaderText = "Br."
                    .MappingName = "BIRIM"
                    .Width = grdListe.Width * 15 / 100
                    .AlternatingBackColor = xColor
                    .ReadOnly = True
                End With
                grdTableStyle.GridColumnStyles.Add(col5)

                col6 = New DataGridCustomColumns.DataGridCustomTextBoxColumn
                With col6
                    .Owner = grdListe
                    .HeaderText = "Miktar"
                    .MappingName = "MIKTAR"
                    ' Four decimals, matching the FormatNumber rounding applied to quantities
                    ' elsewhere.
                    .Format = "#,##0.0000"
                    .Width = grdListe.Width * 25 / 100
                    .Alignment = HorizontalAlignment.Right
                    .AlternatingBackColor = xColor
                    .ReadOnly = True
                End With
                grdTableStyle.GridColumnStyles.Add(col6)

                ' The parti and lot columns exist only with global tracking on, and btnSatirSil
                ' reads grid positions 6 and 7 only in that case, so the column order above must
                ' not change.
                If pblnPartiLotTakip = True Then
                    col7 = New DataGridCustomColumns.DataGridCustomTextBoxColumn
                    With col7
                        .Owner = grdListe
                        .HeaderText = "Parti"
                        .MappingName = "PARTI KODU"
                        .Width = grdListe.Width * 20 / 100
                        .AlternatingBackColor = xColor
                        .ReadOnly = True
                    End With
                    grdTableStyle.GridColumnStyles.Add(col7)

                    col0 = New DataGridCustomColumns.DataGridCustomTextBoxColumn
                    With col0
                        .Owner = grdListe
                        .HeaderText = "Lot"
                        .MappingName = "LOT NO"
                        .Width = grdListe.Width * 15 / 100
                        .AlternatingBackColor = xColor
                        .ReadOnly = True
                    End With
                    grdTableStyle.GridColumnStyles.Add(col0)
                End If
                ' Must equal the table name from DatasetTabloHazirla, or the grid would not use
                ' these column styles.
                grdTableStyle.MappingName = "STOKHAR"
            End With
        Catch ex As Exception
            MsgBox("Hata! Blok:GridKolonHazirla" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    Private Sub txtBarkod_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBarkod.TextChanged
        ' A lookup fires as soon as the box holds exactly 13 characters. In automatic mode the
        ' line is then added at once; if the lookup failed, the stock code is empty and
        ' ListeyeEkle adds nothing.
        If txtBarkod.TextLength = 13 Then
            Call BarkoddanStokGetir()
            If mblnMiktarOtomatik = True Then
                Button_Ekle()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Validates the slip header for the line-entry tab and for saving: the year must not be before
    ''' pstrYil, both depots must be chosen, and they must differ. A missing depot returns False
    ''' without a message.
    ''' </summary>
    Private Function KontrolEvrakAnaBaslik() As Boolean
        If dtpTarih.Value.Year < CInt(pstrYil) Then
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

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Select Case TabControl1.SelectedIndex
            Case 0
                txtEvrakBarkod.Focus()
            Case 1
                Dim xPnl As Boolean = KontrolEvrakAnaBaslik()
                ' A valid header locks the header panel and opens line entry; an invalid one
                ' leaves the header editable and line entry closed.
                pnlListeyeEkle.Enabled = xPnl
                pnlEvrak.Enabled = Not xPnl
                txtBarkod.Focus()
        End Select
    End Sub

    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Call Button_Cikis()
    End Sub

    ''' <summary>
    ''' Yes closes only after a successful save, and a failed save keeps the form open. No falls
    ''' through to delete the temporary slip, and a failed delete keeps the form open. F3 takes the
    ''' same path.
    ''' </summary>
    Private Sub Button_Cikis()
        If mblnDegisiklikVar = True Then
            If MsgBox("Evrak kaydedilsin mi?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Çıkış") = MsgBoxResult.Yes Then
                If Button_EvrakSakla() = True Then
                    Me.Close()
                End If
                Exit Sub
            End If
        End If
        If EvrakSilTemp() = False Then Exit Sub
        Me.Close()
    End Sub

    Private Sub ListeyeEkle()
        Try
            If mstrStokKodu = "" Then Exit Sub
            ' For tracked stock, parti and lot come from their boxes, and a non-numeric lot throws
            ' into the Catch below. Untracked stock keeps the "" and 0 left by BarkodTemizle.
            If mblnStokPartiLotTakip = True Then
                mstrPartiKodu = txtParti.Text
                mintLotNo = CInt(txtLot.Text)
            End If
            ' Same order as the list's primary key: barcode, parti, lot.
            Dim objKey(2) As Object
            objKey(0) = txtBarkod.Text
            objKey(1) = mstrPartiKodu
            objKey(2) = mintLotNo
            Dim blnEkle As Boolean = mdsListe.Tables(0).Rows.Contains(objKey)
            Dim dr As DataRow
            ' A repeat scan reuses the existing row number and sends the summed quantity. For
            ' example, a line already holding 3 plus a new 2 is sent as 5 under the same SATIR NO.
            If blnEkle = True Then
                dr = mdsListe.Tables(0).Rows.Find(objKey)
                mintSatirNo = dr("SATIR NO")
                mdblStokMiktar += dr("MIKTAR")
            Else
                ' A new line is numbered one past the highest row number in use, e.g. with rows
                ' 0 and 2 the new line gets 3.
                mintSatirNo = 0
                For Each drSatir As DataRow In mdsListe.Tables(0).Rows
                    If CInt(drSatir("SATIR NO")) >= mintSatirNo Then mintSatirNo = CInt(drSatir("SATIR NO")) + 1
                Next
            End If

            Dim ds As DataSet
            Dim strSQLParamName As String = ""
            ' The parameter names, joined by '|', are listed in the same order as the 21 entries
            ' of the value array, and both must be extended together.
            Dim objSQLParamValue(20) As Object
            strSQLParamName &= "@FIRMANO"
            objSQLParamValue(0) = pintFirmaNo
            strSQLParamName &= "|@EVRAKNO"
            ' Empty for the first line of a new slip; the service answers with the slip number in
            ' the first result cell.
            objSQLParamValue(1) = txtEvrakBarkod.Text
            strSQLParamName &= "|@SATIRNO"
            objSQLParamValue(2) = mintSatirNo
            strSQLParamName &= "|@TIP"
            ' TIP 2, CINS 6, NORMALIADE 0 and EVRAKTIP 2 match the values StokHarHazirlik puts in
            ' the saved rows.
            objSQLParamValue(3) = 2
            strSQLParamName &= "|@CINS"
            objSQLParamValue(4) = 6
            strSQLParamName &= "|@NORMALIADE"
            objSQLParamValue(5) = 0
            strSQLParamName &= "|@EVRAKTIP"
            objSQLParamValue(6) = 2
            strSQLParamName &= "|@TARIH"
            objSQLParamValue(7) = dtpTarih.Value.Date
            strSQLParamName &= "|@BELGENO"
            objSQLParamValue(8) = ""
            strSQLParamName &= "|@BELGETARIHI"
            objSQLParamValue(9) = dtpTarih.Value.Date
            strSQLParamName &= "|@KAYNAKDEPO"
            objSQLParamValue(10) = cmbKaynakDepo.SelectedValue
            strSQLParamName &= "|@HEDEFDEPO"
            objSQLParamValue(11) = cmbHedefDepo.SelectedValue
            strSQLParamName &= "|@BARKOD"
            objSQLParamValue(12) = txtBarkod.Text
            strSQLParamName &= "|@STOKKODU"
            objSQLParamValue(13) = mstrStokKodu
            strSQLParamName &= "|@PARTIKODU"
            objSQLParamValue(14) = mstrPartiKodu
            strSQLParamName &= "|@LOTNO"
            objSQLParamValue(15) = mintLotNo
            strSQLParamName &= "|@BIRIM"
            objSQLParamValue(16) = mintBirimPntr
            strSQLParamName &= "|@MIKTAR"
            objSQLParamValue(17) = mdblStokMiktar
            strSQLParamName &= "|@FLAG"
            objSQLParamValue(18) = 0
            strSQLParamName &= "|@USERNO"
            objSQLParamValue(19) = pintUserNo
            strSQLParamName &= "|@NEDEN"
            objSQLParamValue(20) = ""
            ds = WebServisIslem(1, "sp_EB_StokHarTempEkle_1", strSQLParamName, objSQLParamValue)
            If Not ds Is Nothing Then
                Dim dr1 As DataRow = ds.Tables(0).Rows(0)
                ' A result of -1 means the line was refused, and the local list is then left
                ' unchanged.
                If dr1(0) <> -1 Then
                    mblnDegisiklikVar = True
                    ' Only the first accepted line of a slip makes this logging call with the
                    ' newly returned number.
                    If txtEvrakBarkod.Text = "" Then
                        EvrakHareketleri(0, 0, dr1(0), 0, "", "")
                    End If
                    ' ReadOnly is set before the number is written, so the slip field's
                    ' TextChanged handler, which acts only while the field is editable, does not
                    ' try to load it as an existing slip.
                    txtEvrakBarkod.ReadOnly = True
                    txtEvrakBarkod.Text = dr1(0)
                    pnlEvrakSil.Enabled = True
                    ' The local list changes only after the server accepted the line, which keeps
                    ' the grid and the temporary table in step.
                    If blnEkle = True Then
                        dr = mdsListe.Tables(0).Rows.Find(objKey)
                        dr("MIKTAR") = mdblStokMiktar
                    Else
                        dr = mdsListe.Tables(0).NewRow()
                        With dr
                            .Item("SATIR NO") = mintSatirNo
                            .Item("BARKOD") = txtBarkod.Text
                            .Item("STOK KODU") = mstrStokKodu
                            .Item("STOK ADI") = mstrStokAdi
                            .Item("PARTI KODU") = mstrPartiKodu
                            .Item("LOT NO") = mintLotNo
                            .Item("BIRIM") = mstrBirim
                            .Item("BIRIMPNTR") = mintBirimPntr
                            .Item("MIKTAR") = mdblStokMiktar
                            .Item("NEDEN") = ""
                        End With
                        mdsListe.Tables(0).Rows.Add(dr)
                    End If
                Else
                    Cursor.Current = Cursors.Default
                    MsgBox("Hata! Blok:ListeyeEkle" & vbNewLine & "Mesaj: İşlem iptal edildi.", MsgBoxStyle.Critical, "HATA")
                End If
            End If
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:ListeyeEkle" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
        ' Runs on every path, including errors, so the barcode and quantity boxes are always ready
        ' for the next scan.
        Call BarkodTemizle()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnSakla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSakla.Click
        Button_EvrakSakla()
    End Sub

    ''' <summary>
    ''' Checks the date limit, the header and a non-empty list, then builds the three tables and
    ''' calls DepoSevkOnay. Returns True only after DepoSevkOnay succeeds, and re-enables the save
    ''' button on every failure.
    ''' </summary>
    Private Function Button_EvrakSakla() As Boolean
        txtBarkod.Focus()
        ' Reloads the general parameters so pdGnParTarihLimit reflects the current setting before
        ' the date check.
        Call GenelParametreler()
        If dtpTarih.Value.Date < pdGnParTarihLimit Then
            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", MsgBoxStyle.Exclamation, "UYARI")
            Return False
        End If
        If KontrolEvrakAnaBaslik() = False Then Return False

        If mdsListe Is Nothing Then Return False
        If mdsListe.Tables(0).Rows.Count = 0 Then Return False

        GenelParametreler()

        ' Disabled while saving; each failure path below turns it back on.
        btnSakla.Enabled = False
        Cursor.Current = Cursors.WaitCursor
        If StokHarHazirlik() = False Then
            btnSakla.Enabled = True
            Cursor.Current = Cursors.Default
            Return False
        Else
            If FlagHazirlik() = False Then
                btnSakla.Enabled = True
                Cursor.Current = Cursors.Default
                Return False
            Else
                Dim strSonuc As String = ""
                strSonuc = DepoSevkOnay(mdsStokHar, mdsMikroStokHar, mdsFlag, False)
                Cursor.Current = Cursors.Default
                ' A result starting with "Hata" means failure; any other result is the new slip
                ' number.
                If strSonuc.StartsWith("Hata") = False Then
                    mblnDegisiklikVar = False
                    txtEvrakNo.Text = strSonuc
                    ' The result is split on spaces and passed as its second word, then its first.
                    ' For a result "X 17", the call receives "17" and "X".
                    EvrakHareketleri(1, 0, txtEvrakBarkod.Text, strSonuc.Split(" ").GetValue(1), strSonuc.Split(" ").GetValue(0), "")
                    txtEvrakNo.Text = strSonuc
                    MsgBox(txtEvrakNo.Text & " no'lu fiş kaydedildi.", MsgBoxStyle.Information, "BİLGİ")
                    btnYazdir.Enabled = True
                    btnSatirSil.Enabled = False
                    pnlEvrakSil.Enabled = False
                    ' The saved slip becomes view-only: entry panels are hidden and only printing
                    ' stays available.
                    pnlEvrak.Enabled = False
                    pnlBarkod.Visible = False
                    pnlMiktar.Visible = False
                    pnlPartiLot.Visible = False
                    Dim strMailBody As String = MailHazirla(strSonuc)
                    Dim strMailGonderilecekKisilerArray As String()
                    ' Recipients come from the MAIL column of the target depot's approval row,
                    ' separated by ';'.
                    strMailGonderilecekKisilerArray = dsDepoOnay.Tables(0).Rows(dsIndx)("MAIL").ToString.Split(";")
                    Try
                        ' A mail failure is ignored, so the save still counts as successful.
                        MailGonder(pstrGnParMailFromAdmin, strMailGonderilecekKisilerArray, "Teslim Almasız Sevk Fişi : " & strSonuc, strMailBody, Nothing)
                    Catch ex As Exception
                    End Try
                    Return True
                Else
                    btnSakla.Enabled = True
                    Cursor.Current = Cursors.Default
                    MsgBox("Oluşan hata nedeniyle evrak keydedilemedi!", MsgBoxStyle.Critical, "HATA")
                    Return False
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Rebuilds mdsStokHar and mdsMikroStokHar from mdsListe. Any zero converted quantity or a
    ''' price of -1 stops it with False. Both tables are cleared first, so rows left by an aborted
    ''' attempt do not carry over into a retry.
    ''' </summary>
    Private Function StokHarHazirlik() As Boolean
        Try
            Dim xFiyat As Double = 0
            Dim xMiktar As Double = 0
            Dim xHedefBirim As Integer = 0, xStokKodu As String = ""
            Dim i As Integer
            Dim dr1 As DataRow
            Dim xFiyatBelgeNo As String
            mdsStokHar.Tables(0).Rows.Clear()
            mdsMikroStokHar.Tables(0).Rows.Clear()
            ' The TumDepolar result is passed to BirimFiyatHesapla for every line.
            xFiyatBelgeNo = TumDepolar()
            For i = 0 To mdsListe.Tables(0).Rows.Count - 1
                xMiktar = 0
                xFiyat = 0
                xHedefBirim = 0
                xStokKodu = ""
                xStokKodu = mdsListe.Tables(0).Rows(i)("STOK KODU")
                xMiktar = mdsListe.Tables(0).Rows(i)("MIKTAR")
                xHedefBirim = mdsListe.Tables(0).Rows(i)("BIRIMPNTR")
                With mdsStokHar.Tables(0)
                    dr1 = .NewRow()
                    dr1("@FIRMANO") = pintFirmaNo
                    dr1("@TALEPNO") = ""
                    dr1("@EVRAKNO") = txtEvrakBarkod.Text
                    ' The row number sent here is the line's position in the list, not its SATIR
                    ' NO, which can differ after merges and deletions.
                    dr1("@SATIRNO") = i
                    dr1("@TIP") = 2
                    dr1("@CINS") = 6
                    dr1("@NORMALIADE") = 0
                    dr1("@EVRAKTIP") = 2
                    dr1("@TARIH") = dtpTarih.Value.Date
                    dr1("@BELGENO") = ""
                    dr1("@BELGETARIHI") = dtpTarih.Value.Date
                    dr1("@KAYNAKDEPO") = cmbKaynakDepo.SelectedValue
                    dr1("@HEDEFDEPO") = cmbHedefDepo.SelectedValue
                    dr1("@BARKOD") = mdsListe.Tables(0).Rows(i)("BARKOD")
                    dr1("@STOKKODU") = xStokKodu
                    dr1("@PARTIKODU") = mdsListe.Tables(0).Rows(i)("PARTI KODU")
                    dr1("@LOTNO") = mdsListe.Tables(0).Rows(i)("LOT NO")
                    dr1("@BIRIM") = xHedefBirim
                    dr1("@MIKTAR") = xMiktar
                    dr1("@FLAG") = 0
                    dr1("@USERNO") = pintUserNo
                    dr1("@NEDEN") = mdsListe.Tables(0).Rows(i)("NEDEN")
                    .Rows.Add(dr1)
                End With
                With mdsMikroStokHar.Tables(0)
                    ' The list quantity is converted again with the line's unit pointer and
                    ' rounded to four decimals, and this figure is what the mdsMikroStokHar row
                    ' carries.
                    xMiktar = FormatNumber(MiktarHesapla(xStokKodu, xHedefBirim, xMiktar), 4, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
                    ' A zero result rejects the whole save rather than just skipping the line.
                    If xMiktar = 0 Then
                        MsgBox("Miktar sıfır hesaplandı." & vbNewLine & "Tekrar deneyiniz!", MsgBoxStyle.Exclamation, "UYARI")
                        Return False
                    End If
                    dr1 = .NewRow()
                    dr1("@FIRMANO") = pintFirmaNo
                    dr1("@SERI") = "DEPO"
                    dr1("@EVRAKNO") = 0
                    dr1("@TIP") = 2
                    dr1("@CINS") = 6
                    dr1("@NORMALIADE") = 0
                    dr1("@EVRAKTIP") = 2
                    dr1("@HARTARIH") = dtpTarih.Value.Date
                    dr1("@BELGENO") = ""
                    dr1("@BELGETARIHI") = dtpTarih.Value.Date
                    dr1("@KAYNAKDEPO") = cmbKaynakDepo.SelectedValue
                    dr1("@HEDEFDEPO") = cmbHedefDepo.SelectedValue
                    dr1("@ISEMRIKOD") = ""
                    dr1("@SATIRNO") = i
                    dr1("@STOKKODU") = xStokKodu
                    dr1("@PARTI") = mdsListe.Tables(0).Rows(i)("PARTI KODU")
                    dr1("@LOT") = mdsListe.Tables(0).Rows(i)("LOT NO")
                    dr1("@MIKTAR") = xMiktar
                    xFiyat = BirimFiyatHesapla(dr1("@STOKKODU"), dr1("@HARTARIH"), xFiyatBelgeNo)
                    ' A price of -1 is the failure signal from BirimFiyatHesapla; the status
                    ' window is hidden and the save stops.
                    If xFiyat = -1 Then
                        Cursor.Current = Cursors.Default
                        frmStatusMessage.Hide()
                        Return False
                    End If
                    ' Amount is unit price times converted quantity. For example, a price of 2.5
                    ' and a quantity of 12 give 30.
                    dr1("@TUTAR") = xFiyat * xMiktar
                    dr1("@USERNO") = pintUserNo
                    dr1("@ACIKLAMA") = txtEvrakBarkod.Text
                    dr1("@PARSTDIS1") = 0
                    dr1("@PARSTDIS2") = 0
                    dr1("@PARSTDIS3") = 0
                    dr1("@PARSTDIS4") = 0
                    dr1("@PARSTDIS5") = 0
                    dr1("@PARGNURT1") = 0
                    dr1("@PARGNURT2") = 0
                    dr1("@PARGNURT3") = 0
                    dr1("@PARGNURT4") = 0
                    dr1("@PARGNURT5") = 0
                    dr1("@STDIS1") = 0
                    dr1("@STDIS2") = 0
                    dr1("@STDIS3") = 0
                    dr1("@STDIS4") = 0
                    dr1("@STDIS5") = 0
                    dr1("@GNURT1") = 0
                    dr1("@GNURT2") = 0
                    dr1("@GNURT3") = 0
                    dr1("@GNURT4") = 0
                    dr1("@GNURT5") = 0
                    dr1("@CARICINS") = 0
                    dr1("@DEPOSEVKNEDEN") = ""
                    .Rows.Add(dr1)
                End With
            Next
            Return True
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:StokHarHazirlik" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds one flag row for the whole slip, with EVRAKNOSIRA -1 and FLAG 1, keyed by the slip
    ''' number.
    ''' </summary>
    Private Function FlagHazirlik() As Boolean
        Try
            mdsFlag.Tables(0).Rows.Clear()
            With mdsFlag.Tables(0)
                Dim dr1 As DataRow
                dr1 = .NewRow()
                dr1("@EVRAKNO") = txtEvrakBarkod.Text
                dr1("@EVRAKNOSIRA") = -1
                dr1("@FLAG") = 1
                dr1("@USERNO") = pintUserNo
                .Rows.Add(dr1)
            End With
            Return True
        Catch ex As Exception
            frmStatusMessage.Hide()
            MsgBox("Hata! Blok:FlagHazirlik" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try
    End Function

    Private Sub btnEkle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEkle.Click
        Call Button_Ekle()
    End Sub

    Private Sub Button_Ekle()
        Cursor.Current = Cursors.WaitCursor
        Try
            ' A text that does not parse, or any failure in MiktarHesapla2, is reported as an
            ' invalid quantity.
            mdblStokMiktar = Convert.ToDouble(txtMiktar.Text)
            ' MiktarHesapla2 gets the selected unit and the stock's own unit pointer; its rounded
            ' result becomes the line quantity.
            mdblStokMiktar = FormatNumber(MiktarHesapla2(mstrStokKodu, cmbBirim.SelectedValue, mdblStokMiktar, mintBirimPntr), 4, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hatalı miktar girişi.", MsgBoxStyle.Exclamation, "UYARI")
            txtMiktar.Focus()
            Exit Sub
        End Try

        ' The same text is converted with MiktarHesapla for the selected unit only; this is the
        ' figure checked against depot stock.
        mdblStokMiktar1 = FormatNumber(MiktarHesapla(mstrStokKodu, cmbBirim.SelectedValue, Convert.ToDouble(txtMiktar.Text)), 4, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)

        ' Either conversion rounding to zero at four decimals blocks the add.
        If mdblStokMiktar1 = 0 Or mdblStokMiktar = 0 Then
            Cursor.Current = Cursors.Default
            MsgBox("Miktar sıfır olamaz!", MsgBoxStyle.Exclamation, "UYARI")
            txtMiktar.Focus()
            Exit Sub
        Else
            ' A tracked stock checks its parti and lot quantity, and that function clears the item
            ' state itself on failure. Any other stock goes through DepodakiMiktarKontrol, and
            ' BarkodTemizle is called here only on that path.
            If pblnPartiLotTakip = True And mblnStokPartiLotTakip = True Then
                If DepodakiPartiliMiktarKontrol() = True Then
                    ListeyeEkle()
                End If
            Else
                If DepodakiMiktarKontrol(True, False, mstrStokKodu, mstrStokAdi, cmbKaynakDepo.SelectedValue, dtpTarih.Value.Date, dtpTarih.Value.Date, mdblStokMiktar1, 0) = True Then
                    ListeyeEkle()
                Else
                    BarkodTemizle()
                End If
                Cursor.Current = Cursors.Default
            End If
        End If
    End Sub

    Private Sub txtMiktar_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMiktar.GotFocus
        ' Selecting the whole text lets the next keystroke replace the default "1".
        txtMiktar.Select(0, txtMiktar.TextLength)
        ' The on-screen keyboard opens unless chkMiktar is checked.
        inputPanel1.Enabled = Not (chkMiktar.Checked)
    End Sub

    Private Sub txtMiktar_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMiktar.TextChanged
        With txtMiktar
            ' An empty box or a lone comma becomes "1". The assignment re-enters this handler, and
            ' the new text passes every check, so the re-entry stops there.
            If .TextLength = 0 Or .Text = "," Then
                .Text = 1
                .Select(0, 1)
            End If
            ' A two-character value with a leading zero and no comma drops the zero. For example,
            ' "05" becomes "5".
            If .Text.IndexOf(",") < 0 And .TextLength = 2 And .Text.StartsWith("0") Then
                .Text = .Text.Substring(1)
                .Select(1, 0)
            End If
            ' A second comma is removed by cutting the last character. For example, "1,5," becomes
            ' "1,5".
            If .Text.IndexOf(",") <> .Text.LastIndexOf(",") Then
                .Text = .Text.Substring(0, Len(.Text) - 1)
                .Select(.TextLength, 0)
            End If
            Dim dblMiktar As Double = 0
            ' Add is allowed only when the text parses, with the current culture, to a value above
            ' zero.
            btnEkle.Enabled = False
            Try
                dblMiktar = Convert.ToDouble(.Text)
                If dblMiktar > 0 Then
                    btnEkle.Enabled = True
                End If
            Catch ex As Exception
            End Try
        End With
    End Sub

    Private Sub txtLot_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLot.TextChanged
        If txtLot.TextLength = 0 Then
            ' An emptied lot box becomes 0, so ListeyeEkle always finds a number for CInt.
            txtLot.Text = 0
        End If
    End Sub

    Private Sub txtParti_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtParti.KeyPress
        ' Setting Handled to True drops the key, so only characters accepted by the helper reach
        ' the box.
        e.Handled = RestrictTxtAlfaNum(Asc(e.KeyChar))
    End Sub

    Private Sub txtBarkod_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBarkod.KeyPress, txtLot.KeyPress
        ' The barcode and lot boxes share the numeric filter.
        e.Handled = RestrictTxtNumeric(Asc(e.KeyChar))
    End Sub

    Private Sub txtMiktar_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMiktar.KeyPress
        e.Handled = RestrictTxtDecimal(Asc(e.KeyChar))
    End Sub

    Private Sub btnYazdir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYazdir.Click
        Button_Yazdir()
    End Sub

    Private Sub Button_Yazdir()
        Try
            Cursor.Current = Cursors.WaitCursor
            ' Reloads user parameters first, so the current printer setting is read fresh.
            Call KullaniciParametreAl()
            Dim strSQLDegerleri As String = ""
            Dim objSQLParamValue(3) As Object
            ' These names carry no '@' and are passed to the report as values, including the slip
            ' number encoded by EAN13.
            strSQLDegerleri &= "@EVRAKNO"
            objSQLParamValue(0) = txtEvrakBarkod.Text
            strSQLDegerleri &= "|EANEVRAK"
            objSQLParamValue(1) = EAN13(objSQLParamValue(0))
            strSQLDegerleri &= "|KULLANICI"
            objSQLParamValue(2) = pstrUserName
            strSQLDegerleri &= "|FIRMAADI"
            objSQLParamValue(3) = pstrFirma
            Dim strRapor As String = "rpt_DepoSevkOnay.rpt"
            ' The partili report variant follows the global parti/lot setting, not the lines of
            ' this slip.
            If pblnPartiLotTakip = True Then
                strRapor = "rpt_DepoSevkOnayPartili.rpt"
            End If
            ' The first copy goes to the user's current printer. Any failure logs EvrakHareketleri
            ' code 7 and stops, and full success logs code 6.
            If RaporCrystal_2(strRapor, strSQLDegerleri, pstrParamCurrentPrinter, 1, objSQLParamValue) = False Then
                EvrakHareketleri(1, 7, txtEvrakBarkod.Text, 0, "", "")
                Cursor.Current = Cursors.Default
                Exit Sub
            End If
            ' A second document prints only when the target depot's approval row names a printer.
            If dsDepoOnay.Tables(0).Rows(dsIndx)("YAZICI") <> "" Then
                strRapor = "rpt_DepoSevkEvrak.rpt"
                If pblnPartiLotTakip = True Then
                    strRapor = "rpt_DepoSevkEvrakPartili.rpt"
                End If
                If RaporCrystal_2(strRapor, strSQLDegerleri, dsDepoOnay.Tables(0).Rows(dsIndx)("YAZICI"), 1, objSQLParamValue) = False Then
                    EvrakHareketleri(1, 7, txtEvrakBarkod.Text, 0, "", "")
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If
            End If
            EvrakHareketleri(1, 6, txtEvrakBarkod.Text, 0, "", "")
            Cursor.Current = Cursors.Default
            MsgBox("Yazıcıya gönderildi.", MsgBoxStyle.Information, "BİLGİ")
        Catch ex As Exception
            EvrakHareketleri(1, 7, txtEvrakBarkod.Text, 0, "", "")
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:Yazdır " & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    Private Sub cmbKaynakDepo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbKaynakDepo.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            cmbHedefDepo.Focus()
        End If
    End Sub

    Private Sub cmbHedefDepo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbHedefDepo.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            ' Enter on the target depot moves to line entry only when the header is valid; the tab
            ' handler then validates again and sets the panels.
            If KontrolEvrakAnaBaslik() Then
                TabControl1.SelectedIndex = 1
            End If
        End If
    End Sub

    Private Sub txtMiktar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMiktar.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Enter
                Button_Ekle()
            Case Windows.Forms.Keys.Escape
                ' Escape shows or hides the on-screen keyboard.
                inputPanel1.Enabled = Not (inputPanel1.Enabled)
        End Select
    End Sub

    Private Sub txtMiktar_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMiktar.LostFocus
        inputPanel1.Enabled = False
    End Sub

    Private Sub Button_EvrakSil()
        Call GenelParametreler()
        ' Same date limit as saving, so slips dated before the limit cannot be deleted either.
        If dtpTarih.Value.Date < pdGnParTarihLimit Then
            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", MsgBoxStyle.Exclamation, "UYARI")
            Exit Sub
        End If
        If MsgBox("Evrağı silmek istediğinize emin misiniz?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "EVRAK SİL") = MsgBoxResult.Yes Then
            ' The form is cleared only when the server-side delete succeeded.
            If EvrakSilTemp() = True Then
                Call Temizle()
            End If
        End If
    End Sub

    Private Sub btnSatirSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSatirSil.Click
        Cursor.Current = Cursors.WaitCursor
        Dim iSelRow As Integer = grdListe.CurrentRowIndex
        ' Values are read by grid column position and depend on the column order in
        ' GridKolonHazirla: 0 row number, 1 barcode, 2 stock code, and 6 and 7 for parti and lot.
        mintSatirNo = grdListe.Item(iSelRow, 0)
        mstrBarkod = grdListe.Item(iSelRow, 1)
        mstrStokKodu = grdListe.Item(iSelRow, 2)
        If pblnPartiLotTakip = True Then
            mstrPartiKodu = grdListe.Item(iSelRow, 6)
            mintLotNo = grdListe.Item(iSelRow, 7)
        Else
            ' Without tracking, "" and 0 match what ListeyeEkle stored, so the key lookup in
            ' SatirSil finds the row.
            mstrPartiKodu = ""
            mintLotNo = 0
        End If
        Call SatirSil(mintSatirNo)
        If grdListe.CurrentRowIndex >= 0 Then
            grdListe.UnSelect(grdListe.CurrentRowIndex)
        End If

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub SatirSil(ByVal intSatNo As Integer)
        ' A slip without a number has no server rows, so nothing is deleted.
        If txtEvrakBarkod.Text = "" Then Exit Sub
        Dim ds As DataSet
        Dim objSQLParamValue(1) As Object
        Dim strSQLParamName As String = ""
        strSQLParamName = ""
        strSQLParamName &= "@EVRAKNO"
        objSQLParamValue(0) = txtEvrakBarkod.Text
        strSQLParamName &= "|@SATIRNO"
        objSQLParamValue(1) = intSatNo
        ds = WebServisIslem(1, "sp_EB_StokHarTempSil", strSQLParamName, objSQLParamValue)
        If Not ds Is Nothing Then
            Dim dr As DataRow = ds.Tables(0).Rows(0)
            ' A negative result leaves the local list untouched, so the grid and the temporary
            ' table still agree.
            If dr(0) < 0 Then
                Cursor.Current = Cursors.Default
                MsgBox("Hata! İşlem iptal edildi." & vbNewLine & "Blok:Sil", MsgBoxStyle.Critical, "HATA")
            Else
                Dim objKey(2) As Object
                objKey(0) = mstrBarkod
                objKey(1) = mstrPartiKodu
                objKey(2) = mintLotNo
                mdsListe.Tables(0).Rows.Find(objKey).Delete()
                ' AcceptChanges removes the deleted row for good, so the row count below no longer
                ' includes it.
                mdsListe.AcceptChanges()
                ' With the last line gone, the slip is dropped: it is logged, and its number is
                ' cleared while the field stays read-only. The next add therefore starts a new
                ' slip without the field trying to load one.
                If mdsListe.Tables(0).Rows.Count = 0 Then
                    mblnDegisiklikVar = False
                    EvrakHareketleri(0, 1, txtEvrakBarkod.Text, 0, "", "")
                    txtEvrakBarkod.Text = ""
                    mdsStokHar.Tables(0).Rows.Clear()
                End If
                MsgBox(mstrStokKodu & " silindi!", MsgBoxStyle.Information, "UYARI")
            End If
        End If
        ' Also turns saving off when the list became empty.
        Call BarkodTemizle()
    End Sub

    Private Sub grdListe_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.CurrentCellChanged
        ' Highlights the whole row of the clicked cell.
        grdListe.Select(grdListe.CurrentCell.RowNumber)
        ' Row deletion is offered only while saving is possible, so lines of a saved or loaded
        ' slip cannot be deleted.
        If btnSakla.Enabled = True Then
            btnSatirSil.Enabled = True
        End If
    End Sub


    Private Sub btnEvrakSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEvrakSil.Click
        Button_EvrakSil()
    End Sub

    Private Sub cmbBirim_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbBirim.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            Button_Ekle()
        End If
    End Sub


    Private Sub chkMiktar_Keydown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkMiktar.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            ' Enter toggles the box, which fires the CheckedChanged handler.
            chkMiktar.Checked = Not (chkMiktar.Checked)
        End If
    End Sub

    Private Sub chkMiktar_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMiktar.CheckedChanged
        mblnMiktarOtomatik = chkMiktar.Checked
        pnlMiktar.Visible = Not (mblnMiktarOtomatik)
        txtBarkod.Focus()
        ' A barcode still in the box was found but not yet added, since a failed lookup or an add
        ' clears it, so switching to automatic mode adds it at once.
        If mblnMiktarOtomatik = True And txtBarkod.TextLength = 13 Then
            Button_Ekle()
        End If
    End Sub

    ''' <summary>
    ''' Builds the HTML mail body: a header with slip number, date, depot names and sender, then one
    ''' table row per list line with row number, code, name, unit and quantity in N4 format.
    ''' </summary>
    Private Function MailHazirla(ByVal strEvrakNo As String) As String
        Dim strBody As String = ""
        strBody &= "<body><table style='width: 630px; font-size: x-small; font-family: Tahoma;' border='0' cellpadding='0' cellspacing='0'>"
        strBody &= "<tr style='font-weight: bold'><td colspan='6' style='text-align: center'>TESLİM ALMASIZ SEVK FİŞİ</td></tr>"
        strBody &= "<tr><td valign='top' colspan='2' style='font-weight: bold'>EVRAK NO : </td><td valign='top'>" & strEvrakNo & "</td><td valign='top' colspan='2' style='font-weight: bold'>KAYNAK DEPO : </td><td valign='top'>" & cmbKaynakDepo.Text & "</td></tr>"
        strBody &= "<tr><td valign='top' colspan='2' style='font-weight: bold'>TARİH : </td><td valign='top'>" & Format(dtpTarih.Value, "dd.MM.yyyy") & "</td><td valign='top' colspan='2' style='font-weight: bold'>HEDEF DEPO : </td><td valign='top'>" & cmbHedefDepo.Text & "</td></tr>"

        strBody &= "<tr><td valign='top' colspan='2' style='font-weight: bold'>GÖNDEREN : </td><td valign='top'>" & pstrUserName & "</td><td valign='top' colspan='2' style='font-weight: bold'></td><td valign='top'></td></tr>"

        strBody &= "<tr><td colspan='6'><hr/></td></tr>"
        strBody &= "<tr style='font-weight: bold'><td>NO</td><td style='padding-left: 5px;'>STOK KODU</td><td style='padding-left: 5px;'>STOK ADI</td><td style='padding-left: 5px;'>BIRIM</td><td style='text-align: right;padding-right: 5px;padding-left: 5px;'>MIKTAR</td><td></td></tr>"
        strBody &= "<tr><td colspan='6'><hr/></td></tr>"
        Dim i As Integer
        Dim dr As DataRow
        For i = 0 To mdsListe.Tables(0).Rows.Count - 1
            dr = mdsListe.Tables(0).Rows(i)
            strBody = strBody & "<tr>" & _
            "<td valign='top'>" & dr("SATIR NO") & "</td>" & _
            "<td valign='top' style='padding-left: 5px;'>" & dr("STOK KODU") & "</td>" & _
            "<td valign='top' style='padding-left: 5px;'>" & dr("STOK ADI") & "</td>" & _
            "<td valign='top' style='padding-left: 5px;'>" & dr("BIRIM") & "</td>" & _
            "<td valign='top' style='text-align: right;padding-right: 5px;'>" & Format(dr("MIKTAR"), "N4") & "</td>" & _
            "<td valign='top' ></td>" & _
            "</tr>"
            dr = Nothing
        Next
        Return strBody
    End Function

    Private Sub txtEvrakBarkod_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEvrakBarkod.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            cmbKaynakDepo.Focus()
        End If
    End Sub


    Private Sub txtEvrakBarkod_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEvrakBarkod.TextChanged
        ' Acts only while the field is editable, which stops when a slip is started or loaded, so
        ' the program's own writes to it never trigger a load.
        If txtEvrakBarkod.ReadOnly = False Then
            ' At 13 characters the number is looked up. A found slip switches the form to
            ' view-and-print mode, and a missing one clears the form.
            If txtEvrakBarkod.TextLength = 13 Then
                If EvrakGetir() = True Then
                    txtEvrakBarkod.ReadOnly = True
                    btnSakla.Enabled = False
                    btnYazdir.Enabled = True
                    btnSatirSil.Enabled = False
                    pnlEvrakSil.Enabled = False
                    pnlEvrak.Enabled = False
                    pnlBarkod.Visible = False
                    pnlMiktar.Visible = False
                    pnlPartiLot.Visible = False
                Else
                    Call Temizle()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads a stored slip by number into the header and into mdsListe. Returns True only when the
    ''' service returns rows and all of them were copied. On an exception it shows the message and
    ''' returns the Boolean default False, so the caller runs Temizle.
    ''' </summary>
    Private Function EvrakGetir() As Boolean
        Dim ds As DataSet
        Dim strSQLParamName As String = "@EVRAKNO"
        Dim objSQLParamValue(0) As Object
        objSQLParamValue(0) = txtEvrakBarkod.Text
        ds = WebServisIslem(0, "sp_EB_StokHarSec", strSQLParamName, objSQLParamValue)
        If Not ds Is Nothing Then
            If ds.Tables(0).Rows.Count > 0 Then
                Try
                    Dim dr As DataRow
                    dr = ds.Tables(0).Rows(0)
                    dtpTarih.Value = dr("TARIH")
                    ' The target is set before the source because changing the target rebuilds the
                    ' source combo list; the source value can only be selected once that list
                    ' exists.
                    cmbHedefDepo.SelectedValue = dr("HEDEF DEPO")
                    cmbKaynakDepo.SelectedValue = dr("KAYNAK DEPO")
                    ' The slip number is shown as series and sequence joined by " - ", for example
                    ' "X - 17".
                    txtEvrakNo.Text = dr("EVRAKNO SERI") & " - " & dr("EVRAKNO SIRA")
                    dr = Nothing
                    Dim i As Integer
                    Dim dr1 As DataRow
                    ' Rows are appended, which relies on the list having been emptied by Temizle;
                    ' a duplicate barcode, parti and lot would raise a constraint error and land
                    ' in the Catch.
                    For i = 0 To ds.Tables(0).Rows.Count - 1
                        dr1 = mdsListe.Tables(0).NewRow()
                        With dr1
                            .Item("SATIR NO") = ds.Tables(0).Rows(i)("SATIR NO")
                            .Item("BARKOD") = ds.Tables(0).Rows(i)("BARKOD")
                            .Item("STOK KODU") = ds.Tables(0).Rows(i)("STOK KODU")
                            .Item("STOK ADI") = ds.Tables(0).Rows(i)("STOK ADI")
                            .Item("PARTI KODU") = ds.Tables(0).Rows(i)("PARTI KODU")
                            .Item("LOT NO") = ds.Tables(0).Rows(i)("LOT NO")
                            .Item("BIRIM") = ds.Tables(0).Rows(i)("BIRIM")
                            .Item("BIRIMPNTR") = ds.Tables(0).Rows(i)("BIRIMPNTR")
                            .Item("MIKTAR") = ds.Tables(0).Rows(i)("MIKTAR")
                            ' The stored SEVK NEDENI fills NEDEN, which StokHarHazirlik sends as
                            ' @NEDEN.
                            .Item("NEDEN") = ds.Tables(0).Rows(i)("SEVK NEDENI")
                        End With
                        mdsListe.Tables(0).Rows.Add(dr1)
                    Next
                    Return True
                Catch ex As Exception
                    MsgBox("Hata! Blok: EvrakGetir " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "HATA")
                    Exit Function
                End Try
            Else
                MsgBox("Evrak bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            End If
        End If
        Return False
    End Function

    Private Sub cmbHedefDepo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbHedefDepo.SelectedIndexChanged
        ' Ignored until Load has finished.
        If blnFormOk = False Then Exit Sub
        If cmbHedefDepo.SelectedValue = Nothing Then Exit Sub
        If cmbHedefDepo.SelectedValue = 0 Then
            cmbKaynakDepo.DataSource = Nothing
        Else
            Dim n As Integer
            ' Finds the approval row of the chosen target; if none matches, dsIndx keeps its
            ' previous value.
            For n = 0 To dsDepoOnay.Tables(0).Rows.Count - 1
                If dsDepoOnay.Tables(0).Rows(n)("DEPONO").ToString = cmbHedefDepo.SelectedValue.ToString Then
                    dsIndx = n
                    Exit For
                End If
            Next

            Dim i As Integer
            Dim strStr As String = ""
            Dim arrStr As String()
            ' Counterpart depots are kept only if they are non-empty, differ from the target and
            ' appear in the user's allowed sources. For example, "1,3,5" with target 3 and allowed
            ' sources "1,2,5" gives "1,5".
            arrStr = dsDepoOnay.Tables(0).Rows(dsIndx)("KARSIDEPOLARI").ToString.Split(",")
            For i = 0 To arrStr.GetUpperBound(0)
                If arrStr(i) = "" Then
                ElseIf arrStr(i) = cmbHedefDepo.SelectedValue.ToString Then
                Else
                    If InStr("," & pstrParamKaynakDepo & ",", "," & arrStr(i) & ",", CompareMethod.Text) > 0 Then
                        strStr = strStr & arrStr(i) & ","
                    End If
                End If
            Next
            If strStr <> "" Then
                ' Trims the trailing comma that each kept entry appended.
                If strStr.Substring(Len(strStr) - 1, 1) = "," Then
                    strStr = strStr.Substring(0, Len(strStr) - 1)
                End If
            End If
            ' Refilling clears the source selection, so changing the target always requires
            ' choosing the source again.
            ComboDepoDoldur(cmbKaynakDepo, strStr)
        End If
    End Sub
End Class
End Namespace
