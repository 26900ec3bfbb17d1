' Loads a header record by a scanned barcode, fills two groups of header fields, and then takes
' item barcode scans for it. Pressing Enter in txtSipBarkod runs BarkoddanSiparisGetir, which goes
' on to IrsaliyeSec, FarkKontrol, EkranDuzenle and SiparisDurumHazirlik. Pressing Enter in
' txtBarkod runs BarkodOkundu, which calls BarkoddanStokGetir and then either Button_Ekle or the
' manual quantity panel. The m-prefixed fields connect these steps: BarkodOkundu and
' BarkoddanStokGetir set the current item's values, and mblnMiktarOtomatik follows chkMiktar and
' decides whether a scan is added at once or waits for input. Both lookups go through
' WebServisIslem, which returns Nothing when the call fails.
Imports System.Data.SqlServerCe
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System.Net.WebRequestMethods
Imports OpenNETCF.Net
Imports System.Web.Services.Protocols
Namespace TORTALIX
Partial Public Class frm_SiparisIrsaliyeHazirlaPL_2
    Inherits System.Windows.Forms.Form

#Region "GRID KOLON HAZIRLA"
    ''' <summary>
    ''' Clears DataGridTableStyle1 first, so each call rebuilds the column set instead of adding to
    ''' it. ANAGRUP and ALTGRUP get width 0, so they stay mapped but are not visible. Widths are
    ''' percentages of grdListe.Width. In mode 0 the visible columns add up to 30+25+15+20+20+20 =
    ''' 130%, which is wider than the grid.
    ''' </summary>
    Private Sub GridKolonHazirla()
        Try
            'GRID SİPARİŞ SÜTUN HAZIRLA
            Dim clrAlternate As Color
            clrAlternate = pclrAlternate
            DataGridTableStyle1.GridColumnStyles.Clear()

            'ANA GRUP
            Dim csAnaGrup As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With csAnaGrup
                .Owner = grdListe
                .HeaderText = "Ana"
                .MappingName = "ANAGRUP"
                .Width = 0
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            DataGridTableStyle1.GridColumnStyles.Add(csAnaGrup)
            'ALT GRUP
            Dim csAltGrup As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With csAltGrup
                .Owner = grdListe
                .HeaderText = "Alt"
                .MappingName = "ALTGRUP"
                .Width = 0
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True

            End With
            DataGridTableStyle1.GridColumnStyles.Add(csAltGrup)
            'STOK KODU
            Dim csStokKodu As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With csStokKodu
                .Owner = grdListe
                .HeaderText = "Kodu"
                .MappingName = "STOK KODU"
                ' The result of / is a Double and is rounded when it is stored in the integer
                ' Width. For example, a grid 240 wide gives 240*30/100 = 72.
                .Width = grdListe.Width * 30 / 100
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            DataGridTableStyle1.GridColumnStyles.Add(csStokKodu)

            'PARTI
            Dim csParti As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With csParti
                .Owner = grdListe
                .HeaderText = "Parti"
                .MappingName = "PARTI"
                .Width = grdListe.Width * 25 / 100
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            DataGridTableStyle1.GridColumnStyles.Add(csParti)


            'LOT
            Dim csLot As New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With csLot
                .Owner = grdListe
                .HeaderText = "Lot"
                .MappingName = "LOT"
                .Width = grdListe.Width * 15 / 100
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            DataGridTableStyle1.GridColumnStyles.Add(csLot)

            'MİKTAR

            If pbytParamSipOkutma = 0 Or pbytParamSipOkutma = 1 Or pbytParamSipOkutma = 2 Then
                Dim csADET As New DataGridCustomColumns.DataGridCustomTextBoxColumn
                With csADET
                    .Owner = grdListe
                    .HeaderText = "Adet"
                    .MappingName = "ADET"
                    ' Format is set through DataGridTextBoxColumn. "#,##0" shows whole numbers
                    ' with group separators, so 1234.5 appears as 1,235 with the current culture's
                    ' separator.
                    CType(csADET, DataGridTextBoxColumn).Format = "#,##0"
                    .Width = grdListe.Width * 20 / 100
                    .Alignment = HorizontalAlignment.Right
                    .AlternatingBackColor = clrAlternate
                    .ReadOnly = True
                End With

                DataGridTableStyle1.GridColumnStyles.Add(csADET)
            End If
            If pbytParamSipOkutma = 0 Or pbytParamSipOkutma = 2 Then
                Dim csPAKET As New DataGridCustomColumns.DataGridCustomTextBoxColumn
                With csPAKET
                    .Owner = grdListe
                    .HeaderText = "Paket"
                    .MappingName = "PAKET"
                    CType(csPAKET, DataGridTextBoxColumn).Format = "#,##0"
                    .Width = grdListe.Width * 20 / 100
                    .Alignment = HorizontalAlignment.Right
                    .AlternatingBackColor = clrAlternate
                    .ReadOnly = True
                End With

                DataGridTableStyle1.GridColumnStyles.Add(csPAKET)
            End If
            If pbytParamSipOkutma = 0 Or pbytParamSipOkutma = 3 Then
                Dim csKOLI As New DataGridCustomColumns.DataGridCustomTextBoxColumn
                With csKOLI
                    .Owner = grdListe
                    .HeaderText = "Koli"
                    .MappingName = "KOLI"
                    CType(csKOLI, DataGridTextBoxColumn).Format = "#,##0"
                    .Width = grdListe.Width * 20 / 100
                    .Alignment = HorizontalAlignment.Right
                    .AlternatingBackColor = clrAlternate
                    .ReadOnly = True
                End With

                DataGridTableStyle1.GridColumnStyles.Add(csKOLI)
            End If

            ' A table style applies only when its MappingName matches the name of the bound table.
            ' The grid is bound to a view of dsListe.Tables(0), so that table must be named
            ' IRSALIYE for these columns to show.
            DataGridTableStyle1.MappingName = "IRSALIYE"

        Catch ex As Exception
            ' The error is shown and then swallowed, so the style can be left with only the
            ' columns added before the failure.
            MsgBox("Hata! Blok:GridKolonHazirla" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "HATA")

        End Try

    End Sub

#End Region
#Region "BARKOD OKUT"
    ''' <summary>
    ''' Only the first returned row is used. When WebServisIslem returns Nothing, the method resets
    ''' the cursor and leaves without a message and without clearing the form.
    ''' </summary>
    Private Sub BarkoddanSiparisGetir()
        Cursor.Current = Cursors.WaitCursor
        dsBarkod = WebServisIslem(0, "sp_EB_SiparisSecBarkoddan", "@BARKOD", txtSipBarkod.Text.Trim)
        If dsBarkod Is Nothing Then
            Cursor.Current = Cursors.Default
            Exit Sub
        End If
        If dsBarkod.Tables(0).Rows.Count > 0 Then
            With dsBarkod.Tables(0).Rows(0)
                ' These three flags come from the row's status columns and compare them with the
                ' enum values. blnIrsHazir and blnSiparisKapandi are read later by EkranDuzenle.
                blnIrsHazir = .Item("IRSALIYEDURUM") = IrsaliyeDurum.Hazirlandi

                blnSiparisKapandi = .Item("DURUM") = SiparisDurum.Kapandi
                blnSiparisSilindi = .Item("DURUM") = SiparisDurum.Silindi


                ' When the record is flagged deleted, the form is cleared before any field is
                ' filled, so nothing from that row reaches the screen.
                If blnSiparisSilindi Then
                    Cursor.Current = Cursors.Default
                    MsgBox("Sipariş silinmiştir. İşlem yapılamaz!", MsgBoxStyle.Information, "BİLGİ")
                    Temizle()
                    Exit Sub
                End If
            End With
            ' Fills both header groups from the same row. The second group takes its series with
            ' "I" in front, so an EVRAKSERI of "A" becomes "IA". It reuses EVRAKNO and takes
            ' TESLIMTARIHI as its date. Its depot comes from pintGnParSipKarsilamaDepo, not from
            ' the row.
            With dsBarkod.Tables(0).Rows(0)
                strEximKodu = .Item("EXIMKODU")
                bytSatisTipi = .Item("SATISTIPI")
                dtpSipTarih.Value = .Item("TARIH")
                dtpTeslimTarihi.Value = .Item("TESLIMTARIHI")
                txtSipCariKodu.Text = .Item("ASILMUSKODU")
                txtSipCariAdi.Text = .Item("ASILMUSADI")
                txtSipNo.Text = .Item("EVRAKNO")
                txtSipSeri.Text = .Item("EVRAKSERI")
                cmbSipDoviz.SelectedValue = .Item("DOVIZCINSI")
                cmbSipDepo.SelectedValue = .Item("DEPO")

                txtIrsCariKodu.Text = .Item("FATMUSKODU")
                txtIrsCariAdi.Text = .Item("FATMUSADI")
                txtIrsSeri.Text = "I" & .Item("EVRAKSERI")
                txtIrsNo.Text = .Item("EVRAKNO")
                cmbIrsDepo.SelectedValue = pintGnParSipKarsilamaDepo
                cmbIrsDoviz.SelectedValue = .Item("DOVIZCINSI")
                dtpIrsTarih.Value = .Item("TESLIMTARIHI")
                blnDIR = .Item("DIR")
            End With

            ' The grid is bound to a view sorted by STOK KODU before IrsaliyeSec runs. AllowDelete
            ' False stops rows from being deleted through this view.
            Dim sortDataView As DataView = dsListe.Tables(0).DefaultView
            sortDataView.AllowDelete = False
            sortDataView.Sort = "STOK KODU"
            grdListe.DataSource = sortDataView
            ' If IrsaliyeSec fails, the form is cleared and the barcode box is emptied so the next
            ' scan starts fresh.
            If IrsaliyeSec() = False Then
                Cursor.Current = Cursors.Default
                Temizle()
                txtSipBarkod.Text = ""
                Exit Sub
            End If
            ' A record flagged closed skips FarkKontrol and goes straight to the read-only screen
            ' setup. FarkYok falls through to the setup below. Hata clears everything.
            If Not blnSiparisKapandi Then

                Select Case FarkKontrol()
                    Case FarkSonuc.Hata
                        Cursor.Current = Cursors.Default
                        Temizle()
                        txtSipBarkod.Text = ""
                        Exit Sub
                    Case FarkSonuc.FarkYok
                    ' FarkTamamlandi leaves the order loaded and skips the screen setup and status update
                    ' that follow.
                    Case FarkSonuc.FarkTamamlandi
                        Cursor.Current = Cursors.Default
                        Exit Sub
                End Select
            End If
            EkranDuzenle()
            ' This status update also runs for closed records.
            SiparisDurumHazirlik(11)


            txtBarkod.Focus()
        Else
            Cursor.Current = Cursors.Default
            MsgBox("Kayıt bulunamadı!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "UYARI")
            Temizle()
            txtSipBarkod.Text = ""
        End If

        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Closed records hide the entry panels and disable pnlIrsaliyeIslemler. pnlSipBarkod is
    ''' disabled for every loaded record, so no second header barcode can be scanned from here. When
    ''' a record is both closed and marked ready, only the closed message appears, because the
    ''' second If requires Not blnSiparisKapandi.
    ''' </summary>
    Private Sub EkranDuzenle()
        Me.TabControl1.SelectedIndex = 2
        BarkodTemizle()

        pnlListeyeEkle.Enabled = Not blnSiparisKapandi
        pnlIslemler.Visible = Not blnSiparisKapandi
        pnlMiktar.Visible = Not blnSiparisKapandi
        pnlBarkod.Visible = Not blnSiparisKapandi

        btnYazdir.Enabled = True
        btnFark.Enabled = True
        btnHata.Enabled = True
        pnlSipBarkod.Enabled = False

        lblDurum1.Text = ""
        lblDurum2.Text = ""

        ' Both status labels are shown only when blnIrsHazir is True.
        lblDurum1.Visible = blnIrsHazir
        lblDurum2.Visible = blnIrsHazir

        If blnSiparisKapandi Then
            pnlIrsaliyeIslemler.Enabled = False

            lblDurum2.Text = "Sipariş kapanmıştır."
            MsgBox("Sipariş kapanmıştır. İşlem yapılamaz!", MsgBoxStyle.Information, "BİLGİ")
        End If

        If blnIrsHazir And Not blnSiparisKapandi Then
            lblDurum2.Text = "İrsaliye tamamlandı."

            MsgBox("İrsaliye tamamlandı olarak işaretlenmiştir!", MsgBoxStyle.Information, "BİLGİ")
        End If

    End Sub

#End Region
#Region "BARKOD OKUNDU"


    ''' <summary>
    ''' In automatic mode, focusing the scan box hides the item name label. Any grid row highlight
    ''' is also removed so it does not look like the current target.
    ''' </summary>
    Private Sub txtBarkod_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBarkod.GotFocus
        If mblnMiktarOtomatik And lblStokAdi.Visible Then
            lblStokAdi.Visible = False
        End If
        If grdListe.CurrentRowIndex > -1 Then
            grdListe.UnSelect(grdListe.CurrentRowIndex)
        End If
    End Sub

    Private Sub txtBarkod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBarkod.KeyDown
        If e.KeyCode = Keys.Enter Then
            BarkodOkundu()
        End If
    End Sub

    ''' <summary>
    ''' The scan is split by position: the first 13 characters are the item barcode, and anything
    ''' after them is the parti code. A 17-character scan gives a 13-character barcode and a
    ''' 4-character parti. Scans shorter than 13 characters are discarded.
    ''' </summary>
    Private Sub BarkodOkundu()
        Dim intBirimPntr As Integer = 0
        Dim blnStokPartiLotTakip As Boolean
        Dim intMiktar As Integer = 0
        Dim strStokKodu As String = ""
        Dim strStokAdi As String = ""
        Dim strStokAltGrup As String = ""
        Dim strStokAnaGrup As String = ""
        Dim strStokSeri As String = ""

        Dim strPartiKodu As String = ""
        Dim strRaf As String = ""
        'STOK BARKOD
        BarkodTemizle1()

        If txtBarkod.TextLength >= 13 Then
            strStokSeri = txtBarkod.Text.Substring(0, 13)
            mstrStokBarkodu = txtBarkod.Text.Substring(0, 13)
        Else
            BarkodTemizle()
            Exit Sub
        End If


        'TerazidenOkunan
        If txtBarkod.TextLength > 13 Then
            strPartiKodu = txtBarkod.Text.Substring(13)
            mstrPartiKodu = txtBarkod.Text.Substring(13)
        Else
            ' In automatic mode a bare 13-character scan is rejected, because automatic adding
            ' needs the parti suffix.
            If chkMiktar.Checked Then
                BarkodTemizle()
                Exit Sub
            End If
        End If


        ' The box is cut back to the 13-character part, so messages in BarkoddanStokGetir quote
        ' only the item barcode.
        txtBarkod.Text = strStokSeri

        'STOK GETİR
        If BarkoddanStokGetir(strStokSeri, strStokKodu, strStokAdi, intBirimPntr, blnStokPartiLotTakip, strPartiKodu, intMiktar, strRaf, strStokAnaGrup, strStokAltGrup) Then
            ' For parti/lot tracked items, the parti field is prefilled from the scan. The line is
            ' added straight away only when a parti was scanned and automatic mode is on;
            ' otherwise the user completes the parti panel.
            If blnStokPartiLotTakip Then

                pnlPartiLot.Enabled = True
                txtParti.Focus()
                txtParti.Text = strPartiKodu
                txtParti.Tag = 0

                If strPartiKodu <> "" And mblnMiktarOtomatik Then

                    Button_Ekle(strStokSeri, strStokKodu, strStokAdi, intBirimPntr, blnStokPartiLotTakip, strPartiKodu, intMiktar, strRaf, strStokAnaGrup, strStokAltGrup)
                End If
            Else

                'STOK VE BIRIM OLUŞTUR
                pnlPartiLot.Enabled = False

                ' Untracked items are added at once in automatic mode. In manual mode the quantity
                ' panel opens and waits.
                If mblnMiktarOtomatik Then
                    Button_Ekle(strStokSeri, strStokKodu, strStokAdi, intBirimPntr, blnStokPartiLotTakip, strPartiKodu, intMiktar, strRaf, strStokAnaGrup, strStokAltGrup)
                Else
                    pnlMiktar.Visible = True
                    pnlMiktar.Enabled = True
                    txtMiktar.Focus()

                End If


            End If
        End If


    End Sub

#End Region

#Region "SIPARIS TEXTBOX'LARI EVENTLERİ"


    Private Sub txtSipBarkod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSipBarkod.KeyDown
        If e.KeyCode = Keys.Enter Then
            BarkoddanSiparisGetir()

            ' IrsaliyeTarihGuncelle runs after every Enter, whatever happened in the lookup. A
            ' False result clears the form and the barcode box.
            If IrsaliyeTarihGuncelle() = False Then
                Temizle()
                txtSipBarkod.Text = ""
                Exit Sub
            End If
        End If
    End Sub

    Private Sub txtSipBarkod_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSipBarkod.TextChanged

    End Sub
#End Region

#Region "MIKTAR BUTON OLAYLARI"
    ''' <summary>
    ''' mblnMiktarOtomatik mirrors the checkbox and is read by BarkodOkundu, BarkoddanStokGetir and
    ''' txtBarkod_GotFocus. Turning automatic mode on hides the manual panels and drops any
    ''' half-entered scan.
    ''' </summary>
    Private Sub chkMiktar_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMiktar.CheckedChanged
        mblnMiktarOtomatik = chkMiktar.Checked
        pnlIslemler.Visible = Not mblnMiktarOtomatik
        pnlMiktar.Visible = Not mblnMiktarOtomatik
        lblStokAdi.Visible = Not mblnMiktarOtomatik
        If txtBarkod.Text <> "" Then BarkodTemizle()
        txtBarkod.Focus()
    End Sub

#End Region

#Region "BUTON OLAYLARI"
    Private Sub btnYeni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYeni.Click
        Button_Yeni()
    End Sub


#End Region

#Region "BARKODTAN STOK GETİR"
    ''' <summary>
    ''' Returns True only when a row is found and passes the unit checks. It writes both the ByRef
    ''' outputs and the m-prefixed fields, and it appends units to dsBirim. Every failure goes to
    ''' Hata, which calls BarkodTemizle and returns False. When chkMiktar is checked, failures are
    ''' logged through RaporEkle with "Oku" instead of showing a message box, so automatic scanning
    ''' is not interrupted.
    ''' </summary>
    Private Function BarkoddanStokGetir(ByRef strStokBarkodu As String, ByRef strStokKodu As String, ByRef strStokAdi As String, ByRef intBirimPntr As String, ByRef blnStokPartiLotTakip As String, ByRef strPartiKodu As String, ByRef intLotNo As String, ByRef strRaf As String, ByRef strStokAnaGrup As String, ByRef strStokAltGrup As String) As Boolean
        Dim dsStok As DataSet
        Dim sparam(0) As Object
        sparam(0) = strStokBarkodu
        dsStok = WebServisIslem(0, "sp_EB_BarkoddanStokSec", "@BARKOD", sparam)

        If dsStok Is Nothing Then
            GoTo Hata
        End If
        If dsStok.Tables(0).Rows.Count > 0 Then
            Try
                With dsStok.Tables(0).Rows(0)

                    strStokKodu = .Item("STOK KODU")
                    strStokAnaGrup = .Item("ANAGRUP")
                    strStokAltGrup = .Item("ALTGRUP")
                    strStokAdi = .Item("STOK ADI")

                    mstrStokKodu = .Item("STOK KODU")
                    mstrStokAnaGrup = .Item("ANAGRUP")
                    mstrStokAltGrup = .Item("ALTGRUP")

                    mstrStokAdi = .Item("STOK ADI")
                    If Not mblnMiktarOtomatik Then

                        lblStokAdi.Text = strStokAdi
                    End If

                    intBirimPntr = .Item("BIRIM PNTR")
                    ' A BIRIM PNTR of 0 is treated as 1. CDbl is used because the parameter is a
                    ' String.
                    If CDbl(intBirimPntr) = 0 Then intBirimPntr = 1
                    mintBirimPntr = intBirimPntr
                    ' The unit checks run only for one pstrIniFirma value. Mode 1 requires pointer
                    ' 1, mode 2 rejects pointer 2, and mode 3 requires pointer 2; mode 0 and other
                    ' values are not checked. For example, mode 3 with BIRIM PNTR 3 is rejected.
                    If pstrIniFirma = "FENBEDOR" Then
                        Select Case pbytParamSipOkutma
                            Case 1
                                If CDbl(intBirimPntr) <> 1 Then
                                    If chkMiktar.Checked Then
                                        RaporEkle(strStokKodu, "", 0, 0, strStokBarkodu, "Adet barkodu değil!", "Oku")
                                        GoTo Hata

                                    Else
                                        MsgBox("Adet barkodu değil!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "BARKOD OKU")
                                        GoTo Hata
                                    End If

                                End If
                            Case 2

                                If CDbl(intBirimPntr) = 2 Then
                                    If chkMiktar.Checked Then
                                        RaporEkle(strStokKodu, "", 0, 0, strStokBarkodu, "Adet veya paket barkodu değil!", "Oku")
                                        GoTo Hata

                                    Else
                                        MsgBox("Adet veya paket barkodu değil!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "BARKOD OKU")
                                        GoTo Hata
                                    End If

                                End If
                            Case 3

                                If CDbl(intBirimPntr) <> 2 Then
                                    If chkMiktar.Checked Then
                                        RaporEkle(strStokKodu, "", 0, 0, strStokBarkodu, "Koli barkodu değil!", "Oku")
                                        GoTo Hata

                                    Else
                                        MsgBox("Koli barkodu değil!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "BARKOD OKU")
                                        GoTo Hata
                                    End If

                                End If
                        End Select
                    End If
                    ' Each non-blank column from BIRIM1 to BIRIM4 becomes a row whose BIRIMPNTR is
                    ' its index, so a blank BIRIM2 leaves a gap between 1 and 3. This method only
                    ' appends to dsBirim and never clears it.
                    Dim iSay As Integer
                    Dim drNew As DataRow
                    For iSay = 1 To 4
                        If .Item("BIRIM" & iSay.ToString).ToString.Trim <> "" Then
                            drNew = dsBirim.Tables(0).NewRow
                            drNew("BIRIMPNTR") = iSay
                            drNew("BIRIM") = .Item("BIRIM" & iSay.ToString)
                            dsBirim.Tables(0).Rows.Add(drNew)

                        End If
                    Next
                    cmbBirim.SelectedValue = CInt(intBirimPntr)

                    ' A DETAY TAKIP value of 2 marks the item as parti/lot tracked. Any other
                    ' value means not tracked.
                    blnStokPartiLotTakip = .Item("DETAY TAKIP") = 2
                    mblnStokPartiLotTakip = blnStokPartiLotTakip
                End With
            Catch ex As Exception
                ' If the failure happened before the first assignment, strStokKodu is still empty
                ' in this report.
                If chkMiktar.Checked Then
                    RaporEkle(strStokKodu, "", 0, 0, strStokBarkodu, "Hata! Blok:BarkoddanStokGetir", "Oku")
                Else
                    MsgBox("Hata! Blok:BarkoddanStokGetir" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "HATA")
                End If

                GoTo Hata
            End Try
        Else
            If chkMiktar.Checked Then
                RaporEkle(strStokKodu, "", 0, 0, strStokBarkodu, "Stok bulunamadı!", "Oku")
            Else
                MsgBox(Me.txtBarkod.Text & " barkodlu stok bulunamadı!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "UYARI")
            End If

            GoTo Hata

        End If
        Return True
' This is the single exit for every failure: BarkodTemizle resets the scan state before False is
' returned.
Hata:
        BarkodTemizle()
        Return False

    End Function
#End Region

End Class
End Namespace
