' Loads an order and scans its items by barcode for preparing a dispatch note, and sets up the
' item grid for that screen. A 13-character order barcode is looked up through WebServisIslem, and
' the order header fills the order and dispatch-note fields. The form then checks IrsaliyeSec and
' FarkKontrol and either opens the screen for scanning or locks it, depending on the flags
' blnIrsHazir and blnSiparisKapandi. An item scan takes its first 13 characters as the stock
' barcode and the rest as a batch code. BarkoddanStokGetir resolves that barcode into form-level
' fields, and then the item is added at once (automatic quantity, mblnMiktarOtomatik) or the
' quantity panel opens. Which quantity columns the grid shows and which unit barcodes are accepted
' both depend on mod_Genel.pbytParamSipOkutma.
Namespace TORTALIX
Partial Public Class frm_SiparisIrsaliyeHazirlaPL
    Inherits System.Windows.Forms.Form

#Region "Formdaki Fonksiyonlar"

    ''' <summary>
    ''' Rebuilds the grid's column styles from scratch, so calling it again does not duplicate
    ''' columns. Widths are percentages of the grid width at call time: 30, 25 and 15 for code,
    ''' batch and lot, plus 20 for each quantity column. With a 240-pixel grid that gives 72, 60 and
    ''' 36, and 48 per quantity column. In mode 0 the total reaches 130% of the grid width.
    ''' </summary>
    Private Sub GridKolonHazirla()
        Dim clrAlternate As Color
        Try
            clrAlternate = mod_Genel.pclrAlternate
            Me.DataGridTableStyle1.GridColumnStyles.Clear()

            Dim strAnagrup As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With strAnagrup
                .Owner = Me.grdListe
                .HeaderText = "Ana"
                .MappingName = "ANAGRUP"
                ' A zero width hides the column but keeps it mapped, so the main group value stays
                ' on the bound row without taking screen space.
                .Width = 0
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            Me.DataGridTableStyle1.GridColumnStyles.Add(strAnagrup)

            Dim strAltgrup As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With strAltgrup
                .Owner = Me.grdListe
                .HeaderText = "Alt"
                .MappingName = "ALTGRUP"
                .Width = 0
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            Me.DataGridTableStyle1.GridColumnStyles.Add(strAltgrup)

            Dim strKodu As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With strKodu
                .Owner = Me.grdListe
                .HeaderText = "Kodu"
                .MappingName = "STOK KODU"
                .Width = CInt(Me.grdListe.Width * 30 / 100)
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            Me.DataGridTableStyle1.GridColumnStyles.Add(strKodu)

            Dim strPartiNo As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With strPartiNo
                .Owner = Me.grdListe
                .HeaderText = "Parti"
                .MappingName = "PARTI"
                .Width = CInt(Me.grdListe.Width * 25 / 100)
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            Me.DataGridTableStyle1.GridColumnStyles.Add(strPartiNo)

            Dim strLotNo As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With strLotNo
                .Owner = Me.grdListe
                .HeaderText = "Lot"
                .MappingName = "LOT"
                .Width = CInt(Me.grdListe.Width * 15 / 100)
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            Me.DataGridTableStyle1.GridColumnStyles.Add(strLotNo)

            ' Column visibility by mode: 0 shows Adet, Paket and Koli; 1 only Adet; 2 Adet and
            ' Paket; 3 only Koli. Any other value shows no quantity column.
            If mod_Genel.pbytParamSipOkutma = 0 Or mod_Genel.pbytParamSipOkutma = 1 Or mod_Genel.pbytParamSipOkutma = 2 Then

                Dim strAdet As New DataGridCustomColumns.DataGridCustomTextBoxColumn
                With strAdet
                    .Owner = Me.grdListe
                    .HeaderText = "Adet"
                    .MappingName = "ADET"
                    .Format = "#,##0"
                    .Width = CInt(Me.grdListe.Width * 20 / 100)
                    .Alignment = HorizontalAlignment.Right
                    .AlternatingBackColor = clrAlternate
                    .ReadOnly = True
                End With
                Me.DataGridTableStyle1.GridColumnStyles.Add(strAdet)

            End If

            If mod_Genel.pbytParamSipOkutma = 0 Or mod_Genel.pbytParamSipOkutma = 2 Then

                Dim strPaket As New DataGridCustomColumns.DataGridCustomTextBoxColumn
                With strPaket
                    .Owner = Me.grdListe
                    .HeaderText = "Paket"
                    .MappingName = "PAKET"
                    .Format = "#,##0"
                    .Width = CInt(Me.grdListe.Width * 20 / 100)
                    .Alignment = HorizontalAlignment.Right
                    .AlternatingBackColor = clrAlternate
                    .ReadOnly = True
                End With
                Me.DataGridTableStyle1.GridColumnStyles.Add(strPaket)

            End If
            If mod_Genel.pbytParamSipOkutma = 0 Or mod_Genel.pbytParamSipOkutma = 3 Then

                Dim strKoli As New DataGridCustomColumns.DataGridCustomTextBoxColumn
                With strKoli
                    .Owner = Me.grdListe
                    .HeaderText = "Koli"
                    .MappingName = "KOLI"
                    .Format = "#,##0"
                    .Width = CInt(Me.grdListe.Width * 20 / 100)
                    .Alignment = HorizontalAlignment.Right
                    .AlternatingBackColor = clrAlternate
                    .ReadOnly = True
                End With
                Me.DataGridTableStyle1.GridColumnStyles.Add(strKoli)

            End If

            ' A DataGrid table style applies only to a bound table whose name equals this
            ' MappingName, so the columns above appear only when the list table is named IRSALIYE.
            Me.DataGridTableStyle1.MappingName = "IRSALIYE"

        Catch ex As Exception
            ' The error is only shown, not rethrown, so the grid keeps whichever columns were
            ' added before the failure.
            MsgBox("Hata! Blok:GridKolonHazirla" & vbCrLf & "Mesaj:" & ex.Message, 16, "HATA")
        End Try
    End Sub

    ''' <summary>
    ''' Loads the order header for the scanned order barcode and prepares the screen. A deleted
    ''' order, a missing record, a failed IrsaliyeSec or a FarkKontrol result of 1 all clear the
    ''' form. Only a successful pass reaches EkranDuzenle.
    ''' </summary>
    Private Sub BarkoddanSiparisGetir()
        Dim parameterNames As String
        Dim parameterValues(0) As Object
        Dim barkodDataView As DataView
        Cursor.Current = Cursors.WaitCursor
        parameterNames = "@BARKOD"
        parameterValues(0) = Me.txtSipBarkod.Text.Trim
        dsBarkod = WebServisIslem(0, "sp_EB_FenbedorSiparisBaslik_1_SecBarkoddan", parameterNames, parameterValues)
        If dsBarkod Is Nothing Then
            ' A Nothing result from the web service skips everything and only restores the cursor,
            ' leaving the form unchanged.
            GoTo Cik
        Else
            If dsBarkod.Tables(0).Rows.Count > 0 Then
                With dsBarkod.Tables(0).Rows(0)
                    ' These status flags are set before the deleted check because EkranDuzenle and
                    ' the FarkKontrol branch below read them later.
                    blnIrsHazir = (.Item("IRSALIYEDURUM") = mod_Genel.IrsaliyeDurum.Hazirlandi)
                    blnSiparisKapandi = (.Item("DURUM") = mod_Genel.SiparisDurum.Kapandi)
                    blnSiparisSilindi = (.Item("DURUM") = mod_Genel.SiparisDurum.Silindi)
                End With
                ' A deleted order is rejected before any field is filled, so no partial data stays
                ' on screen.
                If blnSiparisSilindi Then
                    Cursor.Current = Cursors.Default
                    MsgBox("Sipariş silinmiştir. İşlem yapılamaz!", MsgBoxStyle.Information, "BİLGİ")
                    Temizle()
                    Exit Sub
                End If
                With dsBarkod.Tables(0).Rows(0)

                    strEximKodu = CStr(.Item("EXIMKODU"))
                    bytSatisTipi = CByte(.Item("SATISTIPI"))
                    Me.dtpSipTarih.Value = CDate(.Item("TARIH"))
                    Me.dtpTeslimTarihi.Value = CDate(.Item("TESLIMTARIHI"))
                    Me.txtSipCariKodu.Text = CStr(.Item("ASILMUSKODU"))
                    Me.txtSipCariAdi.Text = CStr(.Item("ASILMUSADI"))
                    Me.txtSipNo.Text = CStr(.Item("EVRAKNO"))
                    Me.txtSipSeri.Text = CStr(.Item("EVRAKSERI"))
                    Me.cmbSipDoviz.SelectedValue = .Item("DOVIZCINSI")
                    Me.cmbSipDepo.SelectedValue = .Item("DEPO")

                    Me.txtIrsCariKodu.Text = CStr(.Item("FATMUSKODU"))
                    Me.txtIrsCariAdi.Text = CStr(.Item("FATMUSADI"))
                    ' The dispatch-note series is the order series prefixed with "I" (series "A"
                    ' becomes "IA"), and it reuses the order number.
                    Me.txtIrsSeri.Text = "I" & .Item("EVRAKSERI")
                    Me.txtIrsNo.Text = CStr(.Item("EVRAKNO"))
                    ' The dispatch warehouse comes from the general fulfilment-warehouse
                    ' parameter, not from the order's own warehouse.
                    Me.cmbIrsDepo.SelectedValue = mod_Genel.pintGnParSipKarsilamaDepo
                    Me.cmbIrsDoviz.SelectedValue = .Item("DOVIZCINSI")
                    Me.dtpIrsTarih.Value = CDate(.Item("TESLIMTARIHI"))
                    blnDIR = CBool(.Item("DIR"))

                End With

                ' The item grid is bound to the first table of dsListe, sorted by stock code and
                ' with row deletion disabled. This binding happens before IrsaliyeSec runs.
                barkodDataView = dsListe.Tables(0).DefaultView
                barkodDataView.AllowDelete = False
                barkodDataView.Sort = "STOK KODU"

                Me.grdListe.DataSource = barkodDataView
                If Not IrsaliyeSec() Then
                    Cursor.Current = Cursors.Default
                    Temizle()
                    Me.txtSipBarkod.Text = ""
                    Exit Sub
                End If

                ' The difference check runs only for open orders. Result 1 clears the form, and
                ' result 3 stops while keeping the loaded data but without calling EkranDuzenle.
                ' Result 0, or any other value, continues to the scanning screen.
                If Not blnSiparisKapandi Then
                    Select Case FarkKontrol()
                        Case 1
                            Cursor.Current = Cursors.Default
                            Temizle()
                            Me.txtSipBarkod.Text = ""
                            Exit Sub
                        Case 0
                        Case 3
                            Cursor.Current = Cursors.Default
                            Exit Sub
                    End Select
                End If

                ' After the screen is arranged, the order status is set to 11 and focus moves to
                ' the item barcode box, ready for scanning.
                EkranDuzenle()
                SiparisDurumHazirlik(11)
                Me.txtBarkod.Focus()
            Else
                Cursor.Current = Cursors.Default
                MsgBox("Kayıt bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
                Temizle()
                Me.txtSipBarkod.Text = ""
            End If
        End If
Cik:    Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Switches to the third tab and sets the panels from the order flags. A closed order hides the
    ''' entry, quantity and barcode panels and disables dispatch actions. The order barcode panel is
    ''' always disabled here, so another order cannot be loaded until the form is reset. The two
    ''' messages exclude each other, and the closed state takes precedence.
    ''' </summary>
    Private Sub EkranDuzenle()
        Me.TabControl1.SelectedIndex = 2
        BarkodTemizle()
        Me.pnlListeyeEkle.Enabled = Not blnSiparisKapandi
        Me.pnlIslemler.Visible = Not blnSiparisKapandi
        Me.pnlMiktar.Visible = Not blnSiparisKapandi
        Me.pnlBarkod.Visible = Not blnSiparisKapandi
        Me.btnYazdir.Enabled = True
        Me.btnFark.Enabled = True
        Me.btnHata.Enabled = True
        Me.pnlSipBarkod.Enabled = False
        Me.lblDurum1.Text = ""
        Me.lblDurum2.Text = ""
        Me.lblDurum1.Visible = blnIrsHazir
        Me.lblDurum2.Visible = blnIrsHazir
        If blnSiparisKapandi Then
            Me.pnlIrsaliyeIslemler.Enabled = False
            Me.lblDurum2.Text = "Sipariş kapanmıştır."
            MsgBox("Sipariş kapanmıştır. İşlem yapılamaz!", MsgBoxStyle.Information, "BİLGİ")
        End If
        If blnIrsHazir And Not blnSiparisKapandi Then
            Me.lblDurum2.Text = "İrsaliye tamamlandı."
            MsgBox("İrsaliye tamamlandı olarak işaretlenmiştir!", MsgBoxStyle.Information, "BİLGİ")
        End If
    End Sub

#End Region

#Region "Formdaki Kontroller"

    ''' <summary>
    ''' In automatic quantity mode the stock name label is hidden on each return to the barcode box,
    ''' and the grid's current row is unselected so it no longer shows highlighted while scanning.
    ''' </summary>
    Private Sub txtBarkod_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBarkod.GotFocus
        If mblnMiktarOtomatik And Me.lblStokAdi.Visible Then
            Me.lblStokAdi.Visible = False
        End If
        If Me.grdListe.CurrentRowIndex > -1 Then
            Me.grdListe.UnSelect(Me.grdListe.CurrentRowIndex)
        End If
    End Sub

    Private Sub txtBarkod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBarkod.KeyDown
        If e.KeyCode = Keys.Enter Then BarkodOkundu()
    End Sub

    ''' <summary>
    ''' Handles one item scan. Input shorter than 13 characters is discarded. For a 17-character
    ''' scan, characters 1 to 13 are the stock barcode and 14 to 17 (four characters) the batch
    ''' code. A scan of exactly 13 characters is rejected while automatic quantity is on, because
    ''' that mode needs the batch part.
    ''' </summary>
    Private Sub BarkodOkundu()
        Dim intSira As Integer = 0
        Dim blnPartiLotVarmi As Boolean
        Dim strAnagrup As String = ""
        Dim strAltgrup As String = ""
        Dim strStokKodu As String = ""
        Dim strStokAdi As String = ""
        Dim strPartiKodu As String = ""
        Dim dblMiktar As Integer = 0
        Dim strRaf As String = ""
        Dim strBarkod As String = ""
        blnPartiLotVarmi = False
        ' BarkodTemizle1 runs at the start of every scan, including scans that are then discarded
        ' for being too short.
        BarkodTemizle1()

        If Me.txtBarkod.TextLength >= 13 Then
            strBarkod = Mid(Me.txtBarkod.Text, 1, 13)
            mstrStokBarkodu = Mid(Me.txtBarkod.Text, 1, 13)
        Else
            BarkodTemizle()
            Exit Sub
        End If

        If Me.txtBarkod.TextLength > 13 Then
            strPartiKodu = Mid(Me.txtBarkod.Text, 14)
            mstrPartiKodu = Mid(Me.txtBarkod.Text, 14)
        Else
            If Me.chkMiktar.Checked Then
                BarkodTemizle()
                Exit Sub
            End If
        End If
        ' The box is cut back to the bare 13-character barcode, so later messages and reports show
        ' only the stock barcode.
        Me.txtBarkod.Text = strBarkod
        ' The callee declares these parameters ByRef As String, so VB converts intSira,
        ' blnPartiLotVarmi and dblMiktar to String on the way in and converts the results back on
        ' return.
        If BarkoddanStokGetir(strBarkod, strStokKodu, strStokAdi, intSira, blnPartiLotVarmi, strPartiKodu, dblMiktar, strRaf, strAnagrup, strAltgrup) Then
            ' A batch-tracked stock enables the batch panel and prefills the batch code. It is
            ' added straight away only in automatic mode with a non-empty batch code; otherwise
            ' the form waits in the batch field.
            If blnPartiLotVarmi Then
                Me.pnlPartiLot.Enabled = True
                Me.txtParti.Focus()
                Me.txtParti.Text = strPartiKodu
                Me.txtParti.Tag = 0
                If strPartiKodu <> "" And mblnMiktarOtomatik Then
                    Button_Ekle(strBarkod, strStokKodu, strStokAdi, intSira, blnPartiLotVarmi, strPartiKodu, dblMiktar, strRaf, strAnagrup, strAltgrup)
                End If
            Else
                ' A stock without batch tracking is added at once in automatic mode; otherwise the
                ' quantity panel opens for manual entry.
                Me.pnlPartiLot.Enabled = False
                If mblnMiktarOtomatik Then
                    Button_Ekle(strBarkod, strStokKodu, strStokAdi, intSira, blnPartiLotVarmi, strPartiKodu, dblMiktar, strRaf, strAnagrup, strAltgrup)
                Else
                    Me.pnlMiktar.Visible = True
                    Me.pnlMiktar.Enabled = True
                    Me.txtMiktar.Focus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only an Enter key press on a barcode of exactly 13 characters triggers a load.
    ''' IrsaliyeTarihGuncelle runs after every load attempt, including attempts that ended early,
    ''' and a False result clears the form.
    ''' </summary>
    Private Sub txtSipBarkod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSipBarkod.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Me.txtSipBarkod.TextLength = 13 Then
                BarkoddanSiparisGetir()
                If Not IrsaliyeTarihGuncelle() Then
                    Temizle()
                    Me.txtSipBarkod.Text = ""
                End If
            Else
                Exit Sub
            End If
        Else
            Exit Sub
        End If
    End Sub

    Private Sub txtSipBarkod_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSipBarkod.TextChanged
    End Sub

    ''' <summary>
    ''' Keeps mblnMiktarOtomatik in step with the check box and hides the manual quantity panels
    ''' while automatic mode is on. Any half-entered barcode is cleared so it is not processed under
    ''' the old mode.
    ''' </summary>
    Private Sub chkMiktar_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMiktar.CheckedChanged
        mblnMiktarOtomatik = Me.chkMiktar.Checked
        Me.pnlIslemler.Visible = Not mblnMiktarOtomatik
        Me.pnlMiktar.Visible = Not mblnMiktarOtomatik
        Me.lblStokAdi.Visible = Not mblnMiktarOtomatik
        If Me.txtBarkod.Text <> "" Then
            BarkodTemizle()
        End If
        Me.txtBarkod.Focus()
    End Sub

    Private Sub btnYeni_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnYeni.Click
        Button_Yeni()
    End Sub

#End Region

    ''' <summary>
    ''' Looks up a stock by its barcode and writes the stock details both into the ByRef outputs and
    ''' into the form's m-prefixed fields. It returns True only when every step succeeds. Each
    ''' failure clears the barcode and returns False. In automatic mode failures go to RaporEkle
    ''' instead of a message box, so scanning is not interrupted.
    ''' </summary>
    Private Function BarkoddanStokGetir(ByRef strStokBarkodu As String, ByRef strStokKodu As String, _
                                               ByRef strStokAdi As String, ByRef intBirimPntr As String, _
                                               ByRef blnStokPartiLotTakip As String, ByRef strPartiKodu As String, _
                                               ByRef intLotNo As String, ByRef strRaf As String, _
                                               ByRef strStokAnaGrup As String, ByRef strStokAltGrup As String) As Boolean

        Dim paramValue(0) As Object
        Dim barkodHucum As DataSet
        paramValue(0) = strStokBarkodu
        barkodHucum = WebServisIslem(0, "sp_EB_BarkoddanStokSec", "@BARKOD", paramValue)
        If barkodHucum Is Nothing Then

        Else
            If barkodHucum.Tables(0).Rows.Count > 0 Then
                Try
                    Dim stokDataRow As DataRow
                    Dim intBrm As Integer
                    Dim birimDataRow As DataRow
                    stokDataRow = barkodHucum.Tables(0).Rows(0)
                    strStokKodu = CStr(stokDataRow.Item("STOK KODU"))
                    strStokAnaGrup = CStr(stokDataRow.Item("ANAGRUP"))
                    strStokAltGrup = CStr(stokDataRow.Item("ALTGRUP"))
                    strStokAdi = CStr(stokDataRow.Item("STOK ADI"))
                    mstrStokKodu = CStr(stokDataRow.Item("STOK KODU"))
                    mstrStokAnaGrup = CStr(stokDataRow.Item("ANAGRUP"))
                    mstrStokAltGrup = CStr(stokDataRow.Item("ALTGRUP"))
                    mstrStokAdi = CStr(stokDataRow.Item("STOK ADI"))
                    If Not mblnMiktarOtomatik Then
                        Me.lblStokAdi.Text = strStokAdi
                    End If
                    intBirimPntr = CStr(stokDataRow.Item("BIRIM PNTR"))
                    ' A unit pointer of 0 is treated as unit 1, so the unit checks and the unit
                    ' combo always get a value from 1 upward.
                    If CDbl(intBirimPntr) = 0 Then
                        intBirimPntr = CStr(1)
                    End If
                    mintBirimPntr = CInt(intBirimPntr)


                    ' Unit-type checks apply only for the FENBEDOR company setting. Mode 1 accepts
                    ' only unit 1, mode 2 rejects unit 2, and mode 3 accepts only unit 2.
                    If pstrIniFirma = "FENBEDOR" Then
                        Select Case mod_Genel.pbytParamSipOkutma
                            Case 1
                                If CDbl(intBirimPntr) <> 1 Then
                                    If Me.chkMiktar.Checked Then
                                        RaporEkle(strStokKodu, "", 0, 0, strStokBarkodu, "Adet barkodu değil!", "Oku")
                                    Else
                                        MsgBox("Adet barkodu değil!", MsgBoxStyle.Exclamation, "BARKOD OKU")
                                    End If
                                    GoTo Cik
                                End If
                            Case 2
                                If CDbl(intBirimPntr) = 2 Then
                                    If Me.chkMiktar.Checked Then
                                        RaporEkle(strStokKodu, "", 0, 0, strStokBarkodu, "Adet veya paket barkodu değil!", "Oku")
                                    Else
                                        MsgBox("Adet veya paket barkodu değil!", MsgBoxStyle.Exclamation, "BARKOD OKU")
                                    End If
                                    GoTo Cik
                                End If
                            Case 3
                                If CDbl(intBirimPntr) <> 2 Then
                                    If Me.chkMiktar.Checked Then
                                        RaporEkle(strStokKodu, "", 0, 0, strStokBarkodu, "Koli barkodu değil!", "Oku")
                                    Else
                                        MsgBox("Koli barkodu değil!", MsgBoxStyle.Exclamation, "BARKOD OKU")
                                    End If
                                    GoTo Cik
                                End If
                        End Select
                    End If

                    ' Each non-empty unit name among BIRIM1 to BIRIM4 is appended to the first
                    ' table of dsBirim, keyed by its position 1 to 4, before the combo selects the
                    ' scanned unit.
                    For intBrm = 1 To 4
                        If stokDataRow.Item("BIRIM" & intBrm.ToString).ToString.Trim <> "" Then
                            birimDataRow = dsBirim.Tables(0).NewRow
                            birimDataRow("BIRIMPNTR") = intBrm
                            birimDataRow("BIRIM") = stokDataRow.Item("BIRIM" & intBrm.ToString)
                            dsBirim.Tables(0).Rows.Add(birimDataRow)
                        End If
                    Next

                    Me.cmbBirim.SelectedValue = CInt(intBirimPntr)
                    ' DETAY TAKIP equal to 2 means batch tracking. The result is passed back as
                    ' the text "True" or "False" and stored as a Boolean in mblnStokPartiLotTakip.
                    blnStokPartiLotTakip = CStr(stokDataRow.Item("DETAY TAKIP") = 2)
                    mblnStokPartiLotTakip = CBool(blnStokPartiLotTakip)
                    Return True
                Catch ex As Exception
                    If Me.chkMiktar.Checked Then
                        RaporEkle(strStokKodu, "", 0, 0, strStokBarkodu, "Hata! Blok:BarkoddanStokGetir", "Oku")
                    Else
                        MsgBox("Hata! Blok:BarkoddanStokGetir" & vbCrLf & "Mesaj:" & ex.Message, 16, "HATA")
                    End If
                    GoTo Cik
                End Try
            Else
                ' No matching stock row: reported like the other failures, with the full box text
                ' shown in the message box.
                If Me.chkMiktar.Checked Then
                    RaporEkle(strStokKodu, "", 0, 0, strStokBarkodu, "Stok bulunamadı!", "Oku")
                Else
                    MsgBox(Me.txtBarkod.Text & " barkodlu stok bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
                End If
            End If
        End If
' Shared exit for a Nothing service result (silent), rejected unit types, exceptions and stock not
' found: the barcode input is cleared and False is returned.
Cik:
        BarkodTemizle()
        Return False
    End Function

End Class
End Namespace
