' Removes a scanned stock line from the dispatch being built from packages, reacts to keys and
' text in the quantity box, saves movements and builds the parameter DataSets for the save and
' delete calls. Button_Sil checks the date limit, the dispatch date update and FarkKontrol. It
' then adds up the quantity to remove from ADET, PAKET and KOLI according to pbytParamSipOkutma,
' checks the depot stock and calls Sakla with blnEkle False. It deletes the grid row only after
' that save succeeds. Sakla hands on dsDepoFis, dsStokHar and dsSipDurum, the same fields whose
' columns and defaults DatasetTabloHazirlaStokHar and DatasetTabloHazirlaSipDurum create.
Imports System.Data.SqlServerCe

Namespace TORTALIX
Partial Public Class frm_SiparisIrsaliyeHazirlaPaketten
    Inherits System.Windows.Forms.Form


    Private Sub Button_Sil()
        'Ýrsaliye görüntüleme sonrasý,stoklarý ürün ayýklama ekranýnda görünür hale getirmek için
        'stok listesinden ekleme iþleminin ardýndan silinir
        If Not btnSil.Enabled Then Exit Sub
        ' Only the date parts are compared, so the time of day on the picker never affects the
        ' limit; an earlier dispatch date stops before any data changes.
        If dtpIrsTarih.Value.Date < pdGnParTarihLimit Then
            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", MsgBoxStyle.Exclamation, "UYARI")
            Exit Sub
        End If
        'Ýrsaliye tarihi deðiþtirilerek kaydedilmiþse ve silinme yapýlacaksa, tüm stok hareketleri deðiþtirilir
        If Not IrsaliyeTarihGuncelle() Then Exit Sub
        ' Results 1 and 3 end the removal and 0 and 2 go on; a result matching no case also falls
        ' through and continues.
        Select Case FarkKontrol()
            Case 1, 3
                'Fark kapatýlmamýþsa ve stok tamamýyla kapatýlmýþsa iþlem yapýlmaz
                Exit Sub
            Case 0, 2
                'Fark kapatýlmamýþsa iþlemle devam edilir
        End Select
        Dim dblSilMiktar As Double
        Dim intPaketPntr As Integer
        Dim intKoliPntr As Integer
        ' Every step below runs only on Yes; on No the code drops straight to BarkodTemizle.
        If MsgBox(strStokKodu & " kodlu stoğu silmek istediğinize emin misiniz?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "STOK SİL") = MsgBoxResult.Yes Then
            'Satýr silinirken dikkat! Satýr silme kodu yazýldýktan sonra satýr üzerinde iþlem yapýlmamasý gerekir
            'Ýrsaliyeyle eþleþtirilirken sipariþ miktarýndan ürün adedinin çýkartýldýðý yer
            dblSilMiktar = 0
            ' Modes 0, 1 and 2 start the total from the single-piece count; mode 3 starts from
            ' zero and counts only cases.
            Select Case pbytParamSipOkutma
                Case 0, 1, 2
                    dblSilMiktar += dr.Item("ADET")
            End Select
            intPaketPntr = 0
            intKoliPntr = 0
            ' Looks up the unit pointers for package and case in the unit table. If a unit appears
            ' more than once the last row wins. If it is missing its pointer stays 0 and that unit
            ' is skipped below.
            For i As Integer = 0 To dsBirim.Tables(0).Rows.Count - 1
                Dim drw As DataRow
                drw = dsBirim.Tables(0).Rows(i)
                Select Case drw.Item("BIRIM")
                    Case "PAKET"
                        intPaketPntr = drw.Item("BIRIMPNTR")
                    Case "KOLİ"
                        intKoliPntr = drw.Item("BIRIMPNTR")
                End Select
                drw = Nothing
            Next
            ' Mode 0 adds both package and case amounts, mode 2 adds packages only, mode 3 cases
            ' only and mode 1 neither. For example, mode 2 with ADET 5 and PAKET 2 gives 5 plus
            ' what MiktarHesapla2 returns for two packages.
            Select Case pbytParamSipOkutma
                Case 0, 2
                    ' A DBNull or non-numeric PAKET value, or a failing conversion, shows the error
                    ' and ends the removal, so nothing is saved and the row is kept.
                    Try
                        If intPaketPntr <> 0 Then
                            dblSilMiktar += MiktarHesapla2(strStokKodu, intPaketPntr, CDbl(dr.Item("PAKET")), 1)
                        End If
                    Catch ex As Exception
                        MsgBox("Hata! Blok:Button_Sil" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
                        Exit Sub
                    End Try
            End Select
            ' Same conversion for cases, in modes 0 and 3; a conversion error ends the removal as
            ' for packages.
            Select Case pbytParamSipOkutma
                Case 0, 3
                    Try
                        If intKoliPntr <> 0 Then
                            dblSilMiktar += MiktarHesapla2(strStokKodu, intKoliPntr, CDbl(dr.Item("KOLI")), 1)
                        End If
                    Catch ex As Exception
                        MsgBox("Hata! Blok:Button_Sil" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
                        Exit Sub
                    End Try
            End Select
            ' A zero total saves nothing and keeps the row, but the barcode is still cleared
            ' below.
            If dblSilMiktar = 0 Then
                MsgBox("Miktar sıfır hesaplandı. Stok silinemedi!", MsgBoxStyle.Exclamation, "STOK SİL")
            ElseIf DepodakiMiktarKontrol(True, False, strStokKodu, strStokAdi, cmbIrsDepo.SelectedValue, dtpIrsTarih.Value.Date, dtpIrsTarih.Value.Date, dblSilMiktar, dblSilMiktar) Then
                ' blnEkle False makes Sakla build removal movements. The row is marked deleted
                ' only after a successful save, so a failed save leaves the grid matching the
                ' database. dr here is the form-level row, not a local.
                If Sakla(dblSilMiktar, False) Then
                    dr.Delete()
                End If
            End If
        End If
        ' This is reached after the confirmation whatever the answer, unless a package or case
        ' quantity conversion fails. The early exits above leave the barcode in place.
        BarkodTemizle()
        ' Restores the normal cursor, which the save path may have left busy.
        Cursor.Current = Cursors.Default
        Exit Sub
    End Sub

    ''' <summary>
    ''' Selecting all text makes the first keystroke replace the quantity. The input panel opens
    ''' only when chkMiktar is unchecked.
    ''' </summary>
    Private Sub txtMiktar_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.GotFocus
        'Text.Select special trick: 
        txtMiktar.Select(0, txtMiktar.TextLength)
        inputPanel1.Enabled = Not chkMiktar.Checked
    End Sub
    ''' <summary>
    ''' Each shortcut runs its action only when the matching button is enabled, and
    ''' txtMiktar_TextChanged sets those states, so an invalid quantity blocks Enter and F1.
    ''' </summary>
    Private Sub txtMiktar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMiktar.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                'Ekle butonu iþlevsel ise tetikle
                If btnEkle.Enabled Then Button_Ekle()
            Case Keys.Escape
                'Miktar kutusunda iken Esc tuþunu input panel görünürlüðünü sýrayla deðiþtirmek için kullan
                inputPanel1.Enabled = Not inputPanel1.Enabled
            Case Keys.F1
                'Çýkar butonu iþlevsel ise tetikle
                If btnCikar.Enabled Then Button_Cikar()
            Case Keys.F2
                'Sil butonu iþlevsel ise tetikle
                If btnSil.Enabled Then Button_Sil()
        End Select

    End Sub
    Private Sub txtMiktar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMiktar.KeyPress
        ' A True result from RestrictTxtDecimal marks the key handled, so the character never
        ' reaches the box.
        e.Handled = RestrictTxtDecimal(Asc(e.KeyChar))
    End Sub
    Private Sub txtMiktar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.LostFocus
        ' The panel is hidden whenever the box loses focus, so it never stays open over other
        ' controls.
        inputPanel1.Enabled = False
    End Sub
    ''' <summary>
    ''' Setting Text inside this handler raises TextChanged again; the rewritten values pass these
    ''' checks on that second pass, so the handler does not loop. An empty box or a lone comma
    ''' becomes a selected "1", so the next digit replaces it.
    ''' </summary>
    Private Sub txtMiktar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.TextChanged
        'Deðerin 0 ya da her hangi bir virgül ile deðiþtiðinde, deðer "1" ataniyor ve seçiliyor
        With txtMiktar
            If .TextLength = 0 Or .Text = "," Then
                .Text = "1"
                .Select(0, 1)
            End If
        End With
        'Elle girerdiðinde girilen miktar baþýndaki 0 kendini siliyor
        If txtMiktar.Text.IndexOf(",") < 0 And txtMiktar.TextLength = 2 And txtMiktar.Text.StartsWith("0") Then
            txtMiktar.Text = txtMiktar.Text.Substring(1)
            'txtMiktar.Text.Length dedim ancak diðer iþlemler bitmeden termin hesaplýyor ve yanlýþ atama yapýyor
            txtMiktar.Select(1, 0)
        End If
        'Ayný yazýlan text i tekrar yazýyordu
        If txtMiktar.Text.IndexOf(",") <> txtMiktar.Text.LastIndexOf(",") Then
            txtMiktar.Text = txtMiktar.Text.Substring(0, Len(txtMiktar.Text) - 1)
            txtMiktar.Select(txtMiktar.TextLength, 0)
        End If

        'miktar sayýya dönüþtürülür ve sýfýrdan büyük ise "Ekle" butonu iþlevsel kýlýnýr

        Dim dblMiktar As Double = 0
        ' Both buttons are turned off first, so an empty stock code, unparseable text, or a zero
        ' or negative amount all leave them disabled.
        btnEkle.Enabled = False
        btnCikar.Enabled = False

        If strStokKodu = "" Then
            Exit Sub
        End If
        Try
            ' A conversion error is swallowed on purpose, leaving the buttons off instead of
            ' showing a message on each keystroke.
            dblMiktar = Convert.ToDouble(txtMiktar.Text)
            If dblMiktar > 0 Then
                btnEkle.Enabled = True
                btnCikar.Enabled = True
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub chkMiktar_Keydown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkMiktar.KeyDown
        ' Enter toggles the box, and that decides whether the input panel opens the next time
        ' txtMiktar gets focus.
        If e.KeyCode = Keys.Enter Then chkMiktar.Checked = Not chkMiktar.Checked
    End Sub

    ''' <summary>
    ''' Same shortcuts as in txtMiktar, without the Esc panel toggle.
    ''' </summary>
    Private Sub cmbBirim_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbBirim.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                If btnEkle.Enabled Then Button_Ekle()
            Case Keys.F1
                'Çýkar butonu iþlevsel ise tetikle
                If btnCikar.Enabled Then Button_Cikar()
            Case Keys.F2
                'Sil butonu iþlevsel ise tetikle
                If btnSil.Enabled Then Button_Sil()
        End Select
    End Sub

    Private Sub btnBarkodSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBarkodSil.Click
        BarkodTemizle()
    End Sub
    ''' <summary>
    ''' Saves one movement for dblMiktar, as an addition by default or a removal when blnEkle is
    ''' False. AndAlso skips the stock movement step if the depot slip step fails. If either step
    ''' returns False, the function ends without an explicit Return and yields False. A message
    ''' starting with "Hata" from SiparisIrsaliyeKaydet_4 means failure; anything else counts as
    ''' success and unlocks the dispatch panel.
    ''' </summary>
    Private Function Sakla(ByVal dblMiktar As Double, Optional ByVal blnEkle As Boolean = True) As Boolean
        'Dataset yapýsý irsaliyeli- faturalý/irsaliyesiz- faturalý olmak üzere iki gruba ayrýlmalýdýr
        If DepoFisHazirlik(dblMiktar, blnEkle) AndAlso _
        StokHarHazirlik(dblMiktar, blnEkle) Then
            Dim strHata As String = ""
            strHata = SiparisIrsaliyeKaydet_4(dsDepoFis, dsStokHar, dsSipDurum)
            Cursor.Current = Cursors.Default
            If Not strHata.StartsWith("Hata") Then
                pnlIrsaliyeIslemler.Enabled = True
                Return True
            Else
                Cursor.Current = Cursors.Default
                MsgBox(strHata & vbCrLf & "Stok :" & strStokKodu, MsgBoxStyle.Critical, "HATA")
                Return False
            End If
        End If
    End Function

    Private Sub grdListe_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.CurrentCellChanged
        'grid'de satir seçilince
        grdListe.Select(grdListe.CurrentCell.RowNumber)
        Dim dr As DataRow = dsListe.Tables(0).Rows.Find(New Object() _
            {grdListe(grdListe.CurrentCell.RowNumber, 0), _
            grdListe(grdListe.CurrentCell.RowNumber, 1), _
            grdListe(grdListe.CurrentCell.RowNumber, 2)})
        If Not lblStokAdi.Visible Then lblStokAdi.Visible = True
        If Not dr Is Nothing Then
            lblStokAdi.Text = dr.Item("STOK ADI")
        Else
            lblStokAdi.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Builds the two-row parameter table for deleting a dispatch. The first row keeps every
    ''' default: the dispatch series and number, TIP 1, EVRAKTIP 1 and a CINS chosen by sale type.
    ''' The second row overrides them for the depot slip ("P" plus the order series, TIP 2, CINS 6,
    ''' EVRAKTIP 2) and keeps the defaults for EVRAKNO, USERNO and SIPOKUTMA.
    ''' </summary>
    Private Function DatasetTabloHazirlaIrsDepoFisSil() As Boolean

        Try
            dsDepoFisSil = New DataSet
            dsDepoFisSil.Tables.Add("STOKHAR")
            With dsDepoFisSil.Tables("STOKHAR")
                'SP parametreleri
                .Columns.Add("@SERI", Type.GetType("System.String")).DefaultValue = txtIrsSeri.Text.Trim
                .Columns.Add("@EVRAKNO", Type.GetType("System.Int32")).DefaultValue = CInt(txtIrsNo.Text)
                .Columns.Add("@TIP", Type.GetType("System.Byte")).DefaultValue = 1
                ' Sale type 2 or 3 gives CINS 12, 1 gives 2 and 0 gives 0. Any other value adds no
                ' @CINS column, so setting dr("@CINS") below throws and the function returns
                ' False.
                Select Case bytSatisTipi
                    Case 2, 3
                        .Columns.Add("@CINS", Type.GetType("System.Byte")).DefaultValue = 12
                    Case 1
                        .Columns.Add("@CINS", Type.GetType("System.Byte")).DefaultValue = 2
                    Case 0
                        .Columns.Add("@CINS", Type.GetType("System.Byte")).DefaultValue = 0
                End Select
                .Columns.Add("@NORMALIADE", Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@EVRAKTIP", Type.GetType("System.Byte")).DefaultValue = 1
                .Columns.Add("@USERNO", Type.GetType("System.Int32")).DefaultValue = pintUserNo
                .Columns.Add("@SIPOKUTMA", Type.GetType("System.Byte")).DefaultValue = pbytParamSipOkutma

                'Kayýt silme iþlemi
            End With
            ' A bare NewRow carries only the column defaults, which makes this first row the
            ' dispatch row.
            dsDepoFisSil.Tables(0).Rows.Add(dsDepoFisSil.Tables(0).NewRow)

            Dim dr As DataRow = dsDepoFisSil.Tables(0).NewRow
            dr("@SERI") = "P" & txtSipSeri.Text.Trim
            dr("@TIP") = 2
            dr("@CINS") = 6
            dr("@NORMALIADE") = 0
            dr("@EVRAKTIP") = 2

            dsDepoFisSil.Tables(0).Rows.Add(dr)

            Return True
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlaDepoFisSil" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same two-row layout as DatasetTabloHazirlaIrsDepoFisSil, plus the stock's main and sub
    ''' group. The second row does not override the groups, so both rows carry the same group
    ''' values.
    ''' </summary>
    Private Function DatasetTabloHazirlaIrsDepoGrupSil() As Boolean

        Try
            dsGrupSil = New DataSet
            dsGrupSil.Tables.Add("STOKHAR")
            With dsGrupSil.Tables("STOKHAR")
                'SP parametreleri
                .Columns.Add("@SERI", Type.GetType("System.String")).DefaultValue = txtIrsSeri.Text.Trim
                ' A non-numeric dispatch number makes CInt throw, which the Catch turns into a
                ' message and False.
                .Columns.Add("@EVRAKNO", Type.GetType("System.Int32")).DefaultValue = CInt(txtIrsNo.Text)
                .Columns.Add("@TIP", Type.GetType("System.Byte")).DefaultValue = 1
                Select Case bytSatisTipi
                    Case 2, 3
                        .Columns.Add("@CINS", Type.GetType("System.Byte")).DefaultValue = 12
                    Case 1
                        .Columns.Add("@CINS", Type.GetType("System.Byte")).DefaultValue = 2
                    Case 0
                        .Columns.Add("@CINS", Type.GetType("System.Byte")).DefaultValue = 0
                End Select
                .Columns.Add("@NORMALIADE", Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@EVRAKTIP", Type.GetType("System.Byte")).DefaultValue = 1
                .Columns.Add("@ANAGRUP", Type.GetType("System.String")).DefaultValue = strStokAnaGrup
                .Columns.Add("@ALTGRUP", Type.GetType("System.String")).DefaultValue = strStokAltGrup
                .Columns.Add("@USERNO", Type.GetType("System.Int32")).DefaultValue = pintUserNo
                .Columns.Add("@SIPOKUTMA", Type.GetType("System.Byte")).DefaultValue = pbytParamSipOkutma

                'Kayýt silme iþlemi
            End With
            dsGrupSil.Tables(0).Rows.Add(dsGrupSil.Tables(0).NewRow)

            Dim dr As DataRow = dsGrupSil.Tables(0).NewRow
            dr("@SERI") = "P" & txtSipSeri.Text.Trim
            dr("@TIP") = 2
            dr("@CINS") = 6
            dr("@NORMALIADE") = 0
            dr("@EVRAKTIP") = 2

            dsGrupSil.Tables(0).Rows.Add(dr)

            Return True
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlaIrsDepoGrupSil" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Creates schema-only tables with no rows: dsStokHar for dispatch movements in one depot, and
    ''' dsDepoFis for the depot slip from the order depot to the dispatch depot. Unlike the delete
    ''' builders, CINS is fixed at 12 here. Defaults are taken from the controls at the moment this
    ''' runs. A failure only shows a message, since a Sub gives the caller no result.
    ''' </summary>
    Private Sub DatasetTabloHazirlaStokHar()
        Try
            dsStokHar = New DataSet
            dsStokHar.Tables.Add("STOKHAR")
            With dsStokHar.Tables("STOKHAR")
                'SP parametreleri
                .Columns.Add("@FIRMANO", Type.GetType("System.Byte")).DefaultValue = pintFirmaNo
                .Columns.Add("@SERI", Type.GetType("System.String")).DefaultValue = txtIrsSeri.Text.Trim
                .Columns.Add("@EVRAKNO", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@TIP", Type.GetType("System.Byte")).DefaultValue = 1
                .Columns.Add("@CINS", Type.GetType("System.Byte")).DefaultValue = 12
                .Columns.Add("@NORMALIADE", Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@EVRAKTIP", Type.GetType("System.Byte")).DefaultValue = 1
                .Columns.Add("@HARTARIH", Type.GetType("System.DateTime")).DefaultValue = dtpIrsTarih.Value.Date
                .Columns.Add("@KAYNAKDEPO", Type.GetType("System.Byte")).DefaultValue = cmbIrsDepo.SelectedValue
                .Columns.Add("@HEDEFDEPO", Type.GetType("System.Byte")).DefaultValue = cmbIrsDepo.SelectedValue
                .Columns.Add("@STOKKODU", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@PARTI", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@LOT", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@MIKTAR", Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@USERNO", Type.GetType("System.Int32")).DefaultValue = pintUserNo
                .Columns.Add("@ACIKLAMA", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@CARICINS", Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@CARIKODU", Type.GetType("System.String")).DefaultValue = txtIrsCariKodu.Text
                .Columns.Add("@DVZCINSI", Type.GetType("System.Byte")).DefaultValue = cmbIrsDoviz.SelectedValue
                .Columns.Add("@ODEME", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@EXIMKODU", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@FIYATLISTENO", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@PLASIYERKODU", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@EKLE", Type.GetType("System.Boolean")).DefaultValue = True

            End With
            dsDepoFis = New DataSet
            dsDepoFis.Tables.Add("STOKHAR")
            With dsDepoFis.Tables("STOKHAR")
                .Columns.Add("@FIRMANO", Type.GetType("System.Byte")).DefaultValue = pintFirmaNo
                .Columns.Add("@SERI", Type.GetType("System.String")).DefaultValue = "P" & txtSipSeri.Text.Trim
                .Columns.Add("@EVRAKNO", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@TIP", Type.GetType("System.Byte")).DefaultValue = 2
                .Columns.Add("@CINS", Type.GetType("System.Byte")).DefaultValue = 6
                .Columns.Add("@NORMALIADE", Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@EVRAKTIP", Type.GetType("System.Byte")).DefaultValue = 2
                .Columns.Add("@HARTARIH", Type.GetType("System.DateTime")).DefaultValue = dtpIrsTarih.Value.Date
                .Columns.Add("@KAYNAKDEPO", Type.GetType("System.Byte")).DefaultValue = cmbSipDepo.SelectedValue
                .Columns.Add("@HEDEFDEPO", Type.GetType("System.Byte")).DefaultValue = cmbIrsDepo.SelectedValue
                .Columns.Add("@STOKKODU", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@PARTI", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@LOT", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@MIKTAR", Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@USERNO", Type.GetType("System.Int32")).DefaultValue = pintUserNo
                .Columns.Add("@EKLE", Type.GetType("System.Boolean")).DefaultValue = True

            End With

        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlaStokHar" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    ''' <summary>
    ''' With no declared return type this returns Object, boxing True or False. It builds two
    ''' date-change rows stamped with the server date: one for the dispatch, with keys copied from
    ''' the first row of dsIrsaliye, and one for the "P" depot slip.
    ''' </summary>
    Private Function DatasetTabloHazirlaStokHarTarih()
        Try
            Dim dr As DataRow
            Dim dtmTarih As Date = ServerTarihi()
            ' The default Date value is treated as a failed server read and stops before any
            ' DataSet is built.
            If dtmTarih = #12:00:00 AM# Then
                Cursor.Current = Cursors.Default
                MsgBox("Server tarihi okunamadı!", MsgBoxStyle.Critical, "UYARI")
                Return False
            End If
            dsTarih = New DataSet
            dsTarih.Tables.Add("STOKHAR")
            With dsTarih.Tables("STOKHAR")
                ' Reading Rows(0) throws when dsIrsaliye has no rows; the Catch turns that into a
                ' message and False.
                .Columns.Add("@SERI", Type.GetType("System.String")).DefaultValue = dsIrsaliye.Tables(0).Rows(0).Item("EVRAKSERI")
                .Columns.Add("@EVRAKNO", Type.GetType("System.Int32")).DefaultValue = dsIrsaliye.Tables(0).Rows(0).Item("EVRAKNO")
                .Columns.Add("@TIP", Type.GetType("System.Byte")).DefaultValue = dsIrsaliye.Tables(0).Rows(0).Item("TIP")
                .Columns.Add("@CINS", Type.GetType("System.Byte")).DefaultValue = dsIrsaliye.Tables(0).Rows(0).Item("CINS")
                .Columns.Add("@NORMALIADE", Type.GetType("System.Byte")).DefaultValue = dsIrsaliye.Tables(0).Rows(0).Item("NORMALIADE")
                .Columns.Add("@EVRAKTIP", Type.GetType("System.Byte")).DefaultValue = dsIrsaliye.Tables(0).Rows(0).Item("EVRAKTIP")
                .Columns.Add("@TARIH", Type.GetType("System.DateTime")).DefaultValue = dtmTarih.Date
            End With
            dr = dsTarih.Tables(0).NewRow
            dsTarih.Tables(0).Rows.Add(dr)
            ' The second row reuses the defaults for EVRAKNO and overrides only the depot slip
            ' keys and the date.
            dr = dsTarih.Tables(0).NewRow
            dr("@SERI") = "P" & txtSipSeri.Text.Trim
            dr("@TIP") = 2
            dr("@CINS") = 6
            dr("@NORMALIADE") = 0
            dr("@EVRAKTIP") = 2
            dr("@TARIH") = dtmTarih.Date
            dsTarih.Tables(0).Rows.Add(dr)

            Return True

        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlaStokHarTarih" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Creates only the order-status columns; rows are added elsewhere before Sakla passes this set
    ''' on.
    ''' </summary>
    Private Sub DatasetTabloHazirlaSipDurum()
        Try
            dsSipDurum = New DataSet
            dsSipDurum.Tables.Add("DURUM")
            With dsSipDurum.Tables("DURUM")
                .Columns.Add("@RECNO", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@EVRAKSERI", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@EVRAKNO", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@REVIZYONID", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@DURUM", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@KULLANICI", Type.GetType("System.Int32")).DefaultValue = pintUserNo
                .Columns.Add("@ACIKLAMA", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@GUNCELLEMESAYISI", Type.GetType("System.Int32")).DefaultValue = 0
            End With
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlaSipDurum" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    ''' <summary>
    ''' Schema-only table for order, dispatch and matched quantities per stock and barcode; the
    ''' Double columns default to zero so new rows start with no difference.
    ''' </summary>
    Private Sub DatasetTabloHazirlaFark()
        'grid'in veri kaynaðýdýr.
        Try
            dsFark = New DataSet
            dsFark.Tables.Add("IRSALIYE")
            With dsFark.Tables("IRSALIYE")
                .Columns.Add("REC NO", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("BARKOD", Type.GetType("System.String")).DefaultValue = ""

                .Columns.Add("SIP EVRAK NO", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("STOK KODU", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("STOK ADI", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("SIPARIS MIKTAR", Type.GetType("System.Double")).DefaultValue = 0R
                .Columns.Add("IRSALIYE MIKTAR", Type.GetType("System.Double")).DefaultValue = 0R
                .Columns.Add("KARSILANAN MIKTAR", Type.GetType("System.Double")).DefaultValue = 0R

            End With

        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirla" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub
End Class
End Namespace
