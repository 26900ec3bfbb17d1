' Handles barcode-driven entry of lines for a transfer document between two depots. A scanned code
' is split into a 13-character stock barcode and an optional batch suffix. The stock is then
' looked up through WebServisIslem, which fills form-level fields such as stock code, units and
' the tracking flag for the later steps. ListeyeEkle sends each line to a stored procedure and
' merges the returned row into mdsListe, keyed by barcode, batch code, lot and shelf.
' BarkodTemizle resets the shared fields and panels after a failed lookup or an add. The header
' checks gate the second tab, and the new and exit buttons consult the unsaved-changes flag
' mblnDegisiklikVar.
Namespace TORTALIX
Partial Public Class frm_DepoSevkPLR
    Inherits System.Windows.Forms.Form

#Region "Barkoddan Stok Getir"
    ''' <summary>
    ''' Looks up the stock for the barcode currently in txtBarkod and loads its name, units and
    ''' tracking mode into form fields. It returns early on success; on any failure it falls through
    ''' to BarkodTemizle.
    ''' </summary>
    Private Sub BarkoddanStokGetir()
        Dim dsSonuc As DataSet
        Dim i As Integer

        ' Clears the key fields before the lookup so that a failed call cannot leave the previous
        ' stock's code or batch in place.
        mstrStokKodu = ""
        mstrBarkod = ""
        mstrRaf = ""
        mstrPartiKodu = ""
        mintLotNo = 0

        ' Mode 0 call with one parameter name and a one-element value array holding the barcode
        ' text.
        dsSonuc = WebServisIslem(0, "sp_EB_BarkoddanStokSec", "@BARKOD", New Object() {txtBarkod.Text})

        ' A Nothing result skips both branches and ends in BarkodTemizle without any message. An
        ' empty row set shows the not-found warning first.
        If dsSonuc IsNot Nothing Then
            If dsSonuc.Tables(0).Rows.Count > 0 Then
                Try
                    With dsSonuc.Tables(0).Rows(0)
                        mstrStokKodu = CStr(.Item("STOK KODU"))
                        mstrStokAdi = CStr(.Item("STOK ADI"))

                        Dim drRow As DataRow
                        ' Rebuilds the unit list from columns BIRIM1 to BIRIM4, skipping blank
                        ' ones. BIRIMPNTR keeps the column number, so if only BIRIM1 and BIRIM3
                        ' are filled, the rows get pointers 1 and 3, not 1 and 2.
                        mdsBirim.Clear()
                        For i = 1 To 4
                            If .Item("BIRIM" & i.ToString).ToString.Trim <> "" Then
                                drRow = mdsBirim.Tables(0).NewRow
                                drRow("BIRIMPNTR") = i
                                drRow("BIRIM") = .Item("BIRIM" & i.ToString)
                                mdsBirim.Tables(0).Rows.Add(drRow)
                            End If
                        Next

                        mstrBirim1 = CStr(.Item("BIRIM1"))
                        mstrBirim = .Item("BIRIM")

                        mintBirimPntr = CInt(.Item("BIRIM PNTR"))
                        ' A stored pointer of 0 falls back to the first unit, so the combo
                        ' selection below always targets pointer 1 to 4.
                        If mintBirimPntr = 0 Then mintBirimPntr = 1
                        cmbBirim.SelectedValue = mintBirimPntr

                        pnlMiktar.Enabled = True

                        ' Batch and lot entry is required only when DETAY TAKIP equals 2; any
                        ' other value turns it off.
                        mblnStokPartiLotTakip = (.Item("DETAY TAKIP") = 2)

                        If pstrIniFirma = "FENBEDOR" Then
                            'Depo arası nakliyede 19, 54 ve 20 numaralı depolar arasındaki sevklerde
                            'stok detay takibi kapatılır.
                            If (cmbKaynakDepo.SelectedValue = 19 Or cmbKaynakDepo.SelectedValue = 54 Or cmbKaynakDepo.SelectedValue = 20) AndAlso _
                                (cmbHedefDepo.SelectedValue = 19 Or cmbHedefDepo.SelectedValue = 54 Or cmbHedefDepo.SelectedValue = 20) Then
                                mblnStokPartiLotTakip = False
                            End If
                        End If

                    End With
                    ' Leaving here is what keeps the loaded stock. An exception in the block shows
                    ' the message and then falls through to the reset.
                    Exit Sub
                Catch ex As Exception
                    MsgBox("Hata! Blok:BarkoddanStokGetir" & vbCrLf & "Mesaj:" & ex.Message, 16, "HATA")
                End Try
            Else
                MsgBox("Stok bulunamadı!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "UYARI")
            End If
        End If
        BarkodTemizle()
    End Sub
#End Region

#Region "Barkod Temizle"
    ''' <summary>
    ''' Returns the entry area to its idle state, ready for the next scan. It clears every per-line
    ''' field that BarkoddanStokGetir and ListeyeEkle share and sets the buttons from the current
    ''' list.
    ''' </summary>
    Private Sub BarkodTemizle()
        mblnStokPartiLotTakip = False
        pnlBarkod.Visible = True
        ' When quantity is automatic, the quantity panel stays hidden.
        pnlMiktar.Visible = Not mblnMiktarOtomatik
        pnlPartiLot.Visible = True
        pnlPartiLot.Enabled = False
        ' The shelf panel needs both the global shelf setting and this form's own flag.
        pnlRaf.Visible = (pblnRafTakibi And mblnRafTakip)
        pnlNeden.Enabled = False
        cmbNeden.SelectedIndex = -1
        cmbNeden.SelectedIndex = -1

        mintBirimPntr = 0
        mstrNeden = ""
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


        ' The default quantity for the next line is 1.
        txtMiktar.Text = "1"
        txtBarkod.Text = ""

        txtParti.Text = ""
        txtParti.Tag = 0

        txtRaf.Text = ""

        pnlMiktar.Enabled = False
        ' Unselects any highlighted grid row, since a new scan starts a fresh line rather than
        ' acting on the selected one.
        If grdListe.CurrentRowIndex >= 0 Then
            grdListe.UnSelect(grdListe.CurrentRowIndex)
        End If

        ' Saving is possible only once the list holds at least one row.
        If mdsListe.Tables(0).Rows.Count = 0 Then
            btnSakla.Enabled = False
        Else
            btnSakla.Enabled = True
        End If

        ' Row deletion stays disabled until a row is selected again.
        btnSatirSil.Enabled = False

        txtBarkod.Focus()
    End Sub
#End Region

#Region "Yeni Evrak"
    ''' <summary>
    ''' When there are unsaved changes, answering Yes saves first and aborts the reset if the save
    ''' fails. Answering No discards the changes. FormDurumu_Yeni then runs before
    ''' AskidaKalanKontrol.
    ''' </summary>
    Private Sub btnYeni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYeni.Click
        If mblnDegisiklikVar Then
            Select Case MsgBox("Evrak kaydedilsin mi?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Yeni Kayıt")
                Case MsgBoxResult.Yes
                    If Button_EvrakSakla() = False Then
                        Exit Sub
                    End If
            End Select
        End If
        FormDurumu_Yeni()
        AskidaKalanKontrol()
    End Sub
#End Region

#Region "Grid Kolon Hazırla"
    ''' <summary>
    ''' Builds the grid's column styles. Visible widths are fractions of the grid width: 30, 5, 25,
    ''' 20 and 10 percent, plus 10 more for the shelf column, which brings the total to 100.
    ''' </summary>
    Private Sub GridKolonHazirla()
        Dim clrAlternate As Color
        Dim TxtClmnId As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Dim TxtClmnBarkod As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Dim TxtClmnLot As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Dim TxtClmnMiktar As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Dim TxtClmnParti As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Dim TxtClmnBirim As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Dim TxtClmnStokKodu As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Dim TxtClmnStokAdi As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Dim TxtClmnRaf As DataGridCustomColumns.DataGridCustomTextBoxColumn


        Try
            clrAlternate = pclrAlternate
            ' Clearing first lets this run again without duplicating columns.
            grdTableStyle.GridColumnStyles.Clear()

            ' The row number, barcode and name columns have width 0. They stay mapped to the data
            ' but are not shown.
            TxtClmnId = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With TxtClmnId
                .Owner = grdListe
                .HeaderText = "Satir No"
                .MappingName = "SATIR NO"
                .Width = 0
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(TxtClmnId)

            TxtClmnBarkod = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With TxtClmnBarkod
                .Owner = grdListe
                .HeaderText = "Barkod"
                .MappingName = "BARKOD"
                .Width = 0
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(TxtClmnBarkod)

            TxtClmnStokAdi = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With TxtClmnStokAdi
                .Owner = grdListe
                .HeaderText = "Adı"
                .MappingName = "STOK ADI"
                .Width = 0
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(TxtClmnStokAdi)


            TxtClmnStokKodu = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With TxtClmnStokKodu
                .Owner = grdListe
                .HeaderText = "Kodu"
                .MappingName = "STOK KODU"
                ' The division yields a Double that is converted to the Integer width. A 240-pixel
                ' grid gives 72 here.
                .Width = grdListe.Width * 30 / 100
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(TxtClmnStokKodu)

            TxtClmnBirim = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With TxtClmnBirim
                .Owner = grdListe
                .HeaderText = "Br"
                .MappingName = "BIRIM"
                .Width = grdListe.Width * 5 / 100
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(TxtClmnBirim)


            TxtClmnMiktar = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With TxtClmnMiktar
                .Owner = grdListe
                .HeaderText = "Miktar"
                .MappingName = "MIKTAR"
                ' Shows quantities with thousands separators and four decimals.
                .Format = "#,##0.0000"
                .Width = grdListe.Width * 25 / 100
                .Alignment = HorizontalAlignment.Right
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(TxtClmnMiktar)

            TxtClmnParti = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With TxtClmnParti
                .Owner = grdListe
                .HeaderText = "Parti"
                .MappingName = "PARTI KODU"
                .Width = grdListe.Width * 20 / 100
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(TxtClmnParti)

            TxtClmnLot = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With TxtClmnLot
                .Owner = grdListe
                .HeaderText = "Lot"
                .MappingName = "LOT NO"
                .Width = grdListe.Width * 10 / 100
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(TxtClmnLot)

            ' Without shelf tracking, the visible columns fill only 90 percent of the grid width.
            If pblnRafTakibi Then
                TxtClmnRaf = New DataGridCustomColumns.DataGridCustomTextBoxColumn
                With TxtClmnRaf
                    .Owner = grdListe
                    .HeaderText = "Raf"
                    .MappingName = "RAF"
                    .Width = grdListe.Width * 10 / 100
                    .AlternatingBackColor = clrAlternate
                    .ReadOnly = True
                End With
                grdTableStyle.GridColumnStyles.Add(TxtClmnRaf)
            End If

            ' The style applies only to a bound table named STOKHAR.
            grdTableStyle.MappingName = "STOKHAR"


        Catch ex As Exception
            MsgBox("Hata! Blok:GridKolonHazirla" & vbCrLf & "Mesaj:" & ex.Message, 16, "HATA")
        End Try
    End Sub
#End Region

#Region "Barkod Kutusunda Enter"
    Private Sub txtBarkod_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBarkod.KeyDown
        If e.KeyCode = Keys.Enter Then
            BarkodOkundu()
        End If
    End Sub
#End Region

#Region "Barkod Okuttu"
    ''' <summary>
    ''' Splits the scanned text and drives the next entry step. For example, "1234567890123AB7"
    ''' gives the barcode "1234567890123" and the batch suffix "AB7". Text shorter than 13
    ''' characters resets the entry area.
    ''' </summary>
    Private Sub BarkodOkundu()
        Dim strBarkod As String
        Dim strParti As String

        strBarkod = ""
        strParti = ""

        If txtBarkod.TextLength >= 13 Then
            strBarkod = txtBarkod.Text.Substring(0, 13)
        Else
            BarkodTemizle()
            Exit Sub
        End If

        If txtBarkod.TextLength > 13 Then
            strParti = txtBarkod.Text.Substring(13)
        End If

        ' Writes the trimmed barcode back because BarkoddanStokGetir reads txtBarkod.Text, not the
        ' local variable.
        txtBarkod.Text = strBarkod
        BarkoddanStokGetir()


        ' After a failed lookup, BarkodTemizle has already cleared this flag, so the Else branch
        ' also runs in that case.
        If mblnStokPartiLotTakip Then
            pnlPartiLot.Enabled = True
            txtParti.Focus()

            txtParti.Text = strParti
            txtParti.Tag = 0
            ' The batch lookup runs only when the scan carried a suffix; otherwise the user types
            ' the batch.
            If strParti <> "" Then StokPartiGetir()
        Else
            pnlPartiLot.Enabled = False

            ' Focus goes to the shelf box when shelf tracking applies. Otherwise the flow moves
            ' straight on to the reason check.
            If pblnRafTakibi And mblnRafTakip Then
                txtRaf.Focus()
            Else
                NedenKontrol()
            End If

        End If

    End Sub
#End Region

#Region "Kontrol Evrak Ana Başlık"
    ''' <summary>
    ''' Validates the document header before lines may be entered. Unselected depots fail silently,
    ''' while the past-year and same-depot cases show a warning.
    ''' </summary>
    Private Function KontrolEvrakAnaBaslik() As Boolean

        ' Rejects dates in a year earlier than the working year in pstrYil, then sends the user
        ' back to the date on the first tab.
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
#End Region

#Region "Tab Control Index"
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Select Case TabControl1.SelectedIndex
            Case 0 '1. Sayfa
                cmbKaynakDepo.Focus()
            Case 1 '2.sayfa
                ' Line entry opens only with a valid header. While it is open, the header panel is
                ' locked so the depots cannot change under existing lines.
                Dim blnSonuc As Boolean = KontrolEvrakAnaBaslik()
                pnlListeyeEkle.Enabled = blnSonuc
                pnlEvrak.Enabled = Not blnSonuc
                txtBarkod.Focus()
        End Select
    End Sub
#End Region

#Region "Çıkış"
    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Button_Cikis()
    End Sub

    ''' <summary>
    ''' Answering Yes does not save. It keeps the form open on the first tab with instructions;
    ''' answering No, or having no changes, closes the form.
    ''' </summary>
    Private Sub Button_Cikis()
        If mblnDegisiklikVar Then
            If MsgBox("Evrak kaydedilsin mi?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Çıkış") = MsgBoxResult.Yes Then
                MsgBox("Evrak Düzelt'e basıp işleminizi tamamlayın.", MsgBoxStyle.Information, "BİLGİ")
                TabControl1.SelectedIndex = 0
                Exit Sub
            End If
        End If
        Close()
    End Sub
#End Region

#Region "Listeye Ekle"
    ''' <summary>
    ''' Sends the current line to the server and mirrors the result in mdsListe. A repeat of the
    ''' same barcode, batch, lot and shelf adds to the existing row instead of creating a new one.
    ''' </summary>
    Private Sub ListeyeEkle()
        Dim blnSatirVarmi As Boolean
        Dim drFind As DataRow
        Dim dsSonuc As DataSet
        Dim intId As Integer
        Dim strAnahtar() As Object
        Dim strDegerler() As Object
        Dim strDegiskenler As String
        Dim drSonuc As DataRow

        Try
            ' Returns without resetting the entry area when no stock is loaded.
            If mstrStokKodu = "" Then
                Exit Sub
            End If

            ' The key order must match the primary key order of mdsListe for Contains and Find to
            ' work.
            ReDim strAnahtar(3)
            strAnahtar(0) = txtBarkod.Text
            strAnahtar(1) = mstrPartiKodu
            strAnahtar(2) = mintLotNo
            strAnahtar(3) = txtRaf.Text

            blnSatirVarmi = mdsListe.Tables(0).Rows.Contains(strAnahtar)
            intId = 0

            ' For an existing row, its quantities are added to the new ones and its ID and line
            ' number are sent. For example, 5 already listed plus 2 scanned sends 7.
            If blnSatirVarmi Then
                drFind = mdsListe.Tables(0).Rows.Find(strAnahtar)
                mintSatirNo = CInt(drFind("SATIR NO"))
                mdblStokMiktar = mdblStokMiktar + drFind("MIKTAR")
                mdblStokMiktar1 = mdblStokMiktar1 + drFind("MIKTAR1")
                intId = drFind("ID")
            Else
                mintSatirNo = 0
            End If

            ' A reason is sent only while the reason panel is visible.
            If pnlNeden.Visible Then
                mstrNeden = cmbNeden.SelectedValue
            Else
                mstrNeden = ""
            End If

            strDegiskenler = ""
            ' The names are joined with "|" in the same order as the 21 values, so name position
            ' and array index must stay aligned.
            ReDim strDegerler(20)

            strDegiskenler = strDegiskenler & "@ID" : strDegerler(0) = intId
            strDegiskenler = strDegiskenler & "|@FIRMANO" : strDegerler(1) = pintFirmaNo
            strDegiskenler = strDegiskenler & "|@SERI" : strDegerler(2) = lblTxtEvrakSeri.Text
            strDegiskenler = strDegiskenler & "|@EVRAKNO"
            ' A document with no number yet is sent as 0.
            If lblTxtEvrakNo.Text = "" Then strDegerler(3) = 0 Else strDegerler(3) = CInt(lblTxtEvrakNo.Text)
            strDegiskenler = strDegiskenler & "|@SATIRNO" : strDegerler(4) = mintSatirNo
            strDegiskenler = strDegiskenler & "|@BELGENO" : strDegerler(5) = txtBelgeNo.Text
            strDegiskenler = strDegiskenler & "|@TARIH" : strDegerler(6) = dtpTarih.Value.Date
            strDegiskenler = strDegiskenler & "|@KAYNAKDEPO" : strDegerler(7) = cmbKaynakDepo.SelectedValue
            strDegiskenler = strDegiskenler & "|@NAKLIYEDEPO" : strDegerler(8) = pintGnParNakliyeDepo
            strDegiskenler = strDegiskenler & "|@HEDEFDEPO" : strDegerler(9) = cmbHedefDepo.SelectedValue
            strDegiskenler = strDegiskenler & "|@STOKKODU" : strDegerler(10) = mstrStokKodu
            strDegiskenler = strDegiskenler & "|@PARTIKODU" : strDegerler(11) = mstrPartiKodu
            strDegiskenler = strDegiskenler & "|@LOTNO" : strDegerler(12) = mintLotNo
            strDegiskenler = strDegiskenler & "|@MIKTAR" : strDegerler(13) = mdblStokMiktar
            strDegiskenler = strDegiskenler & "|@BIRIMPNTR" : strDegerler(14) = mintBirimPntr
            strDegiskenler = strDegiskenler & "|@NEDEN" : strDegerler(15) = mstrNeden
            strDegiskenler = strDegiskenler & "|@USERNO" : strDegerler(16) = pintUserNo
            strDegiskenler = strDegiskenler & "|@TALEPID" : strDegerler(17) = txtTalepNo.Tag
            strDegiskenler = strDegiskenler & "|@FLAG" : strDegerler(18) = 0
            strDegiskenler = strDegiskenler & "|@SEVKTIPI" : strDegerler(19) = mbytTip
            strDegiskenler = strDegiskenler & "|@RAF" : strDegerler(20) = txtRaf.Text

            dsSonuc = WebServisIslem(1, "sp_EB_DepoNakliyeEklePLR", strDegiskenler, strDegerler)
            If dsSonuc IsNot Nothing Then
                drSonuc = dsSonuc.Tables(0).Rows(0)

                ' A first column of -1 means the server rejected the line. The list is left
                ' unchanged, and only the error is shown.
                If drSonuc(0) <> -1 Then
                    mblnDegisiklikVar = True

                    ' Document movements are recorded only when the document number was still
                    ' empty before this call, which is the first line of a new document.
                    If txtBelgeNo.Text = "" Then
                        EvrakHareketleri(1, 0, drSonuc.Item("BELGENO"), drSonuc.Item("EVRAKNO"), drSonuc.Item("SERI"), "")
                    End If
                    txtBelgeNo.Text = drSonuc.Item("BELGENO")
                    lblTxtEvrakSeri.Text = drSonuc.Item("SERI")
                    lblTxtEvrakNo.Text = drSonuc.Item("EVRAKNO")

                    If blnSatirVarmi Then
                        drFind = mdsListe.Tables(0).Rows.Find(strAnahtar)
                        drFind("MIKTAR") = mdblStokMiktar
                        drFind("MIKTAR1") = mdblStokMiktar1
                    Else
                        drFind = mdsListe.Tables(0).NewRow
                        With drFind
                            .Item("ID") = drSonuc.Item("ID")
                            .Item("SATIR NO") = drSonuc.Item("SATIRNO")
                            .Item("BARKOD") = txtBarkod.Text
                            .Item("STOK KODU") = mstrStokKodu
                            .Item("STOK ADI") = mstrStokAdi
                            .Item("PARTI KODU") = mstrPartiKodu
                            ' The lot is taken from the server's reply, not from mintLotNo.
                            .Item("LOT NO") = drSonuc.Item("LOT")
                            .Item("BIRIM") = mstrBirim
                            .Item("BIRIMPNTR") = mintBirimPntr
                            .Item("MIKTAR") = mdblStokMiktar
                            .Item("MIKTAR1") = mdblStokMiktar1
                            .Item("NEDEN") = mstrNeden
                            .Item("RAF") = txtRaf.Text

                        End With
                        mdsListe.Tables(0).Rows.Add(drFind)

                        If txtBelgeNo.Text = "" Then txtBelgeNo.Text = drSonuc.Item("BELGENO")
                        If lblTxtEvrakNo.Text = "" Then lblTxtEvrakNo.Text = drSonuc.Item("EVRAKNO")
                        If lblTxtEvrakSeri.Text = "" Then lblTxtEvrakSeri.Text = drSonuc.Item("SERI")

                    End If

                    FormDurumu_Ekle_SatirSil_EvrakDuzelt()
                Else
                    Cursor.Current = Cursors.Default
                    MsgBox("Hata! Blok:ListeyeEkle" & vbCrLf & "Mesaj: İşlem iptal edildi.", 16, "HATA")
                End If
            End If
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:ListeyeEkle" & vbCrLf & "Mesaj:" & ex.Message, 16, "HATA")
        End Try

        ' Runs after success, rejection or exception, so every attempt that reaches the server
        ' ends with a cleared entry area.
        BarkodTemizle()
        Cursor.Current = Cursors.Default
    End Sub
#End Region

    Private Sub btnSakla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSakla.Click
        ' The Boolean result of the save is not used here.
        Button_EvrakSakla()
    End Sub
End Class
End Namespace
