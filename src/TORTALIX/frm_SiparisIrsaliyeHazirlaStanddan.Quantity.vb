' Handles deleting the current stock line, the keyboard and text rules of the quantity box, and
' the building of the DataSets used when saving. Button_Sil adds up the line's ADET, PAKET and
' KOLI amounts according to pbytParamSipOkutma, converting packages and cases through
' MiktarHesapla2 and the unit pointers in dsBirim. It then checks stock and calls Sakla, which
' fills dsDepoFis and dsStokHar and hands them with dsSipDurum to SiparisIrsaliyeKaydet_4. The
' DatasetTabloHazirla routines replace form-level DataSets with new ones whose column defaults are
' read from form controls when the routine runs. Rows created later take those values, so a
' routine must run again after the controls change.
Imports System.Data.SqlServerCe

Imports TORTALIX.mod_Sistem
Imports TORTALIX.mod_Genel
Imports System.Windows.Forms

Namespace TORTALIX
Partial Public Class frm_SiparisIrsaliyeHazirlaStanddan
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Removes the current line held in dr. The checks run in order: enabled button, date limit,
    ''' IrsaliyeTarihGuncelle, FarkKontrol, user confirmation. A failure at any step leaves the data
    ''' unchanged.
    ''' </summary>
    Private Sub Button_Sil()
        If Not btnSil.Enabled Then Exit Sub
        ' Only dates strictly earlier than the limit are refused; a date equal to
        ' pdGnParTarihLimit passes.
        If dtpIrsTarih.Value.Date < pdGnParTarihLimit Then
            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", MsgBoxStyle.Exclamation, "UYARI")
            Exit Sub
        End If

        If Not IrsaliyeTarihGuncelle() Then Exit Sub
        ' A result of 0 continues and 1 or 3 abort. With no Case Else, any other value such as 2
        ' also continues to the confirmation.
        Select Case FarkKontrol()
            Case 0
            Case 1, 3
                Exit Sub
        End Select

        If MsgBox(strStokKodu & " kodlu stoğu silmek istediğinize emin misiniz?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "STOK SİL") = MsgBoxResult.Yes Then

            Dim lngMiktar As Double = 0

            ' The mode decides which columns count. 0 uses ADET, PAKET and KOLI; 1 uses ADET only;
            ' 2 uses ADET and PAKET; 3 uses KOLI only. For example, mode 1 with ADET 4 gives 4
            ' with no conversion call. Any other mode leaves 0, which ends at the zero-amount
            ' message.
            If pbytParamSipOkutma = 0 Or pbytParamSipOkutma = 1 Or pbytParamSipOkutma = 2 Then lngMiktar += dr("ADET")

            Dim lngPaketPntr As Integer = 0
            Dim lngKoliPntr As Integer = 0
            Dim i As Integer

            ' Finds the unit pointers for PAKET and KOLİ; the KOLİ text must match exactly, dotted
            ' capital İ included. If several rows share a unit, the last one wins. A unit that is
            ' absent keeps pointer 0, and the matching conversion below is then skipped.
            For i = 0 To dsBirim.Tables(0).Rows.Count - 1
                With dsBirim.Tables(0).Rows(i)
                    Select Case .Item("BIRIM")
                        Case "PAKET"
                            lngPaketPntr = .Item("BIRIMPNTR")
                        Case "KOLİ"
                            lngKoliPntr = .Item("BIRIMPNTR")
                    End Select
                End With
            Next

            If pbytParamSipOkutma = 0 Or pbytParamSipOkutma = 2 Then
                ' If MiktarHesapla2 fails, a message is shown and the deletion is cancelled.
                Try
                    ' When no PAKET unit exists, the row's PAKET count adds nothing to the total.
                    If Not lngPaketPntr = 0 Then
                        lngMiktar += MiktarHesapla2(strStokKodu, lngPaketPntr, dr("PAKET"), 1)
                    End If
                Catch ex As Exception
                    Cursor.Current = Cursors.Default
                    MsgBox("Miktar hesaplanamadı. Stok silinemedi!" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "STOK SİL")
                    Exit Sub
                End Try
            End If

            ' This mirrors the PAKET block for cases. A failure here aborts even after the PAKET
            ' amount was added, but nothing has been written yet at that point.
            If pbytParamSipOkutma = 0 Or pbytParamSipOkutma = 3 Then
                Try
                    If Not lngKoliPntr = 0 Then
                        lngMiktar += MiktarHesapla2(strStokKodu, lngKoliPntr, dr("KOLI"), 1)
                    End If
                Catch ex As Exception
                    Cursor.Current = Cursors.Default
                    MsgBox("Miktar hesaplanamadı. Stok silinemedi!" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "STOK SİL")
                    Exit Sub
                End Try
            End If

            ' A zero total, for example when no unit is defined, stops the deletion before the
            ' stock check.
            If lngMiktar = 0 Then
                MsgBox("Miktar sıfır hesaplandı. Stok silinemedi!", MsgBoxStyle.Exclamation, "STOK SİL")
            Else

                ' The same amount goes in both amount arguments and the same date in both date
                ' arguments. Only if the stock check passes and Sakla saves with blnEkle False is
                ' the row deleted.
                If DepodakiMiktarKontrol(True, False, strStokKodu, strStokAdi, CInt(cmbIrsDepo.SelectedValue), dtpIrsTarih.Value.Date, dtpIrsTarih.Value.Date, lngMiktar, lngMiktar) Then
                    ' DataRow.Delete marks the row as Deleted in its table, or removes it at once
                    ' if it was newly added. The grid bound to the table no longer shows it.
                    If Sakla(lngMiktar, False) Then dr.Delete()
                End If

            End If

        End If

        ' Runs after a No answer, a zero amount, a failed stock check or a failed save. The early
        ' Exit Sub paths above skip it.
        BarkodTemizle()
        Cursor.Current = Cursors.Default

    End Sub

    'Miktar Kontrolleri
    Private Sub txtMiktar_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.GotFocus
        ' Selecting the whole text lets the first keystroke replace the old amount. The input
        ' panel opens only while chkMiktar is unchecked.
        txtMiktar.Select(0, txtMiktar.TextLength)
        inputPanel1.Enabled = Not chkMiktar.Checked
    End Sub

    Private Sub txtMiktar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMiktar.KeyDown
        ' Each shortcut is gated by the enabled state of its button, so the keys follow the state
        ' set in txtMiktar_TextChanged. Escape toggles the input panel instead of acting on data.
        Select Case e.KeyCode

            Case Keys.Enter
                If btnEkle.Enabled Then Button_Ekle()
            Case Keys.Escape
                inputPanel1.Enabled = Not (inputPanel1.Enabled)
            Case Keys.F1
                If btnCikar.Enabled Then Button_Cikar()
            Case Keys.F2
                If btnSil.Enabled Then Button_Sil()

        End Select
    End Sub

    Private Sub txtMiktar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMiktar.KeyPress
        ' Setting Handled to True discards the keystroke, so RestrictTxtDecimal's result decides
        ' which characters reach the box.
        e.Handled = RestrictTxtDecimal(Asc(e.KeyChar))
    End Sub

    Private Sub txtMiktar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.LostFocus
        ' Leaving the box always closes the input panel, whatever chkMiktar says.
        inputPanel1.Enabled = False
    End Sub

    Private Sub txtMiktar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.TextChanged
        ' Each assignment to .Text raises this event again. The rules below run once more on the
        ' corrected text, and that second run changes nothing further.
        With txtMiktar
            ' An empty box or a lone comma becomes "1" with that digit selected, so the next digit
            ' typed replaces it.
            If .TextLength = 0 Or .Text = "," Then
                .Text = "1"
                .Select(0, 1)
            End If
            ' A two-character value starting with zero and without a comma loses the zero, e.g.
            ' "05" becomes "5" with the caret after it.
            If .Text.IndexOf(",") < 0 And .TextLength = 2 And .Text.StartsWith("0") Then
                .Text = .Text.Substring(1)
                .Select(1, 0)
            End If

            ' A second comma is undone by removing the last character, e.g. "1,5," becomes "1,5".
            If .Text.IndexOf(",") <> .Text.LastIndexOf(",") Then
                .Text = .Text.Substring(0, Len(.Text) - 1)
                .Select(.TextLength, 0)
            End If

            Dim lngMiktar As Double = 0

            ' Both buttons start disabled. They are re-enabled only when a stock is chosen and the
            ' text parses to a number above zero, so "0" or an unparsable value keeps them off.
            ' btnSil is not touched here.
            btnEkle.Enabled = False
            btnCikar.Enabled = False

            If strStokKodu = "" Then Exit Sub
            Try
                lngMiktar = Convert.ToDouble(.Text)
                If lngMiktar > 0 Then
                    btnEkle.Enabled = True
                    btnCikar.Enabled = True
                End If
            Catch ex As Exception
            End Try

        End With

    End Sub

    Private Sub chkMiktar_Keydown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkMiktar.KeyDown
        ' Toggling with Enter changes whether the input panel opens the next time the quantity box
        ' gets focus.
        If e.KeyCode = Keys.Enter Then
            chkMiktar.Checked = Not (chkMiktar.Checked)
        End If
    End Sub

    Private Sub cmbBirim_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbBirim.KeyDown
        ' Gives the unit box the same Enter, F1 and F2 shortcuts as the quantity box, without the
        ' Escape toggle.
        Select Case e.KeyCode
            Case Keys.Enter
                If btnEkle.Enabled Then Button_Ekle()
            Case Keys.F1
                If btnCikar.Enabled Then Button_Cikar()
            Case Keys.F2
                If btnSil.Enabled Then Button_Sil()

        End Select
    End Sub

    Private Sub btnBarkodSil_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBarkodSil.Click
        ' Uses the same BarkodTemizle routine that Button_Sil runs when it finishes.
        BarkodTemizle()
    End Sub

    ''' <summary>
    ''' Returns True only when both preparation steps succeed and the save result does not start
    ''' with "Hata". If a preparation step fails, Exit Function returns the default False.
    ''' </summary>
    Private Function Sakla(ByVal dblMiktar As Double, ByVal blnEkle As Boolean) As Boolean

        If Not DepoFisHazirlik(dblMiktar, blnEkle) Then Exit Function
        If Not StokHarHazirlik(dblMiktar, blnEkle) Then Exit Function

        Dim strMesaj As String = ""

        ' All three DataSets must already be filled for the current line. dsSipDurum goes in as
        ' built by DatasetTabloHazirlaSipDurum, with no changes made here.
        strMesaj = SiparisIrsaliyeKaydet_4(dsDepoFis, dsStokHar, dsSipDurum)

        Cursor.Current = Cursors.Default

        ' Only the "Hata" prefix marks a failure. Any other returned text counts as success and
        ' enables the operations panel.
        If strMesaj.StartsWith("Hata") Then
            Cursor.Current = Cursors.Default
            MsgBox(strMesaj & vbCrLf & "Stok :" & strStokKodu, MsgBoxStyle.Critical, "HATA")
            Return False
        End If

        pnlIrsaliyeIslemler.Enabled = True
        Return True

    End Function

    Private Sub grdListe_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.CurrentCellChanged
        ' Selects the whole row under the current cell. The first three grid columns then look up
        ' the row in dsListe, which needs a three-column primary key in that same order.
        grdListe.Select(grdListe.CurrentCell.RowNumber)
        ' This local dr is separate from the dr deleted in Button_Sil. This handler changes only
        ' the stock-name label.
        Dim dr As DataRow
        dr = dsListe.Tables(0).Rows.Find(New Object() {grdListe.Item(grdListe.CurrentCell.RowNumber, 0), grdListe.Item(grdListe.CurrentCell.RowNumber, 1), grdListe.Item(grdListe.CurrentCell.RowNumber, 2)})
        If lblStokAdi.Visible = False Then lblStokAdi.Visible = True
        If Not dr Is Nothing Then
            lblStokAdi.Text = dr("STOK ADI")
        Else
            lblStokAdi.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Builds two rows that share the delivery-note number, user and mode defaults. The first keeps
    ''' every default; the second switches to the order document: series "S" plus the order series,
    ''' TIP 2, CINS 6, EVRAKTIP 2.
    ''' </summary>
    Private Function DatasetTabloHazirlaIrsDepoFisSil() As Boolean

        Try
            dsDepoFisSil = New DataSet
            dsDepoFisSil.Tables.Add("STOKHAR")
            With dsDepoFisSil.Tables("STOKHAR")
                .Columns.Add("@SERI", Type.GetType("System.String")).DefaultValue = txtIrsSeri.Text.Trim
                ' CInt throws on a non-numeric number box. The Catch then shows the message and
                ' returns False.
                .Columns.Add("@EVRAKNO", Type.GetType("System.Int32")).DefaultValue = CInt(txtIrsNo.Text)
                .Columns.Add("@TIP", Type.GetType("System.Byte")).DefaultValue = 1
                ' @CINS comes from bytSatisTipi: 2 or 3 give 12, 1 gives 2, 0 gives 0. For any
                ' other value no @CINS column is added, so the later assignment to @CINS throws
                ' and the function returns False.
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
            End With
            dsDepoFisSil.Tables(0).Rows.Add(dsDepoFisSil.Tables(0).NewRow)

            Dim drSilDepoFis As DataRow
            drSilDepoFis = dsDepoFisSil.Tables(0).NewRow
            drSilDepoFis("@SERI") = "S" & txtSipSeri.Text.Trim
            drSilDepoFis("@TIP") = 2
            drSilDepoFis("@CINS") = 6
            drSilDepoFis("@NORMALIADE") = 0
            drSilDepoFis("@EVRAKTIP") = 2

            dsDepoFisSil.Tables(0).Rows.Add(drSilDepoFis)

            Return True
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlaDepoFisSil" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try

    End Function

    Private Function DatasetTabloHazirlaIrsDepoGrupSil() As Boolean

        Try
            dsGrupSil = New DataSet
            dsGrupSil.Tables.Add("STOKHAR")
            With dsGrupSil.Tables("STOKHAR")
                .Columns.Add("@SERI", Type.GetType("System.String")).DefaultValue = txtIrsSeri.Text.Trim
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
            End With
            dsGrupSil.Tables(0).Rows.Add(dsGrupSil.Tables(0).NewRow)

            Dim drSilGrup As DataRow
            drSilGrup = dsGrupSil.Tables(0).NewRow
            drSilGrup("@SERI") = "S" & txtSipSeri.Text.Trim
            drSilGrup("@TIP") = 2
            drSilGrup("@CINS") = 6
            drSilGrup("@NORMALIADE") = 0
            drSilGrup("@EVRAKTIP") = 2

            dsGrupSil.Tables(0).Rows.Add(drSilGrup)

            Return True
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlaIrsDepoGrupSil" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try

    End Function

    Private Sub DatasetTabloHazirlaStokHar()

        Try

            'Irsaliye Stokhar
            dsStokHar = New DataSet
            dsStokHar.Tables.Add("STOKHAR")
            ' In dsStokHar the source and target depot both come from cmbIrsDepo.
            With dsStokHar.Tables("STOKHAR")
                .Columns.Add("@FIRMANO", Type.GetType("System.Byte")).DefaultValue = pintFirmaNo
                .Columns.Add("@SERI", Type.GetType("System.String")).DefaultValue = txtIrsSeri.Text.Trim
                .Columns.Add("@EVRAKNO", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@TIP", Type.GetType("System.Byte")).DefaultValue = 1
                .Columns.Add("@CINS", Type.GetType("System.Byte")).DefaultValue = 12
                .Columns.Add("@NORMALIADE", Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@EVRAKTIP", Type.GetType("System.Byte")).DefaultValue = 1
                .Columns.Add("@HARTARIH", Type.GetType("System.DateTime")).DefaultValue = dtpIrsTarih.Value.Date
                ' SelectedValue is converted to Byte when it becomes the default. A value that
                ' cannot convert throws and lands in the Catch.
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

            ' Depo Fis Sip
            dsDepoFis = New DataSet
            dsDepoFis.Tables.Add("STOKHAR")
            ' In dsDepoFis the source depot is cmbSipDepo and the target is cmbIrsDepo, and the
            ' series gets the "S" prefix.
            With dsDepoFis.Tables("STOKHAR")
                .Columns.Add("@FIRMANO", Type.GetType("System.Byte")).DefaultValue = pintFirmaNo
                .Columns.Add("@SERI", Type.GetType("System.String")).DefaultValue = "S" & txtSipSeri.Text.Trim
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
            MsgBox("Hata! Blok:DatasetTabloHazirlaStokHar" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try

    End Sub

    ''' <summary>
    ''' With no As clause the function returns Object, and the True or False it gives back is boxed.
    ''' Both rows are dated with the server's date, not with dtpIrsTarih.
    ''' </summary>
    Private Function DatasetTabloHazirlaStokHarTarih()

        Dim dtServerDate As Date
        Try
            dtServerDate = ServerTarihi()
            ' Comparing a Date with Nothing tests for the default date value, so a default date
            ' returned by ServerTarihi counts as unread.
            If dtServerDate = Nothing Then
                Cursor.Current = Cursors.Default
                MsgBox("Server tarihi okunamadı!", MsgBoxStyle.Critical, "UYARI")
                Return False
            End If

            'irsaliye
            dsTarih = New DataSet
            dsTarih.Tables.Add("STOKHAR")
            With dsTarih.Tables("STOKHAR")
                ' Identifiers are copied from the first row of dsIrsaliye. An empty table makes
                ' Rows(0) throw, and the Catch returns False.
                .Columns.Add("@SERI", Type.GetType("System.String")).DefaultValue = dsIrsaliye.Tables(0).Rows(0)("EVRAKSERI")
                .Columns.Add("@EVRAKNO", Type.GetType("System.Int32")).DefaultValue = dsIrsaliye.Tables(0).Rows(0)("EVRAKNO")
                .Columns.Add("@TIP", Type.GetType("System.Byte")).DefaultValue = dsIrsaliye.Tables(0).Rows(0)("TIP")
                .Columns.Add("@CINS", Type.GetType("System.Byte")).DefaultValue = dsIrsaliye.Tables(0).Rows(0)("CINS")
                .Columns.Add("@NORMALIADE", Type.GetType("System.Byte")).DefaultValue = dsIrsaliye.Tables(0).Rows(0)("NORMALIADE")
                .Columns.Add("@EVRAKTIP", Type.GetType("System.Byte")).DefaultValue = dsIrsaliye.Tables(0).Rows(0)("EVRAKTIP")
                .Columns.Add("@TARIH", Type.GetType("System.DateTime")).DefaultValue = dtServerDate.Date
            End With

            Dim drIrsTarih As DataRow
            drIrsTarih = dsTarih.Tables(0).NewRow
            dsTarih.Tables(0).Rows.Add(drIrsTarih)

            'siparis
            drIrsTarih = dsTarih.Tables(0).NewRow
            drIrsTarih("@SERI") = "S" & txtSipSeri.Text.Trim
            drIrsTarih("@TIP") = 2
            drIrsTarih("@CINS") = 6
            drIrsTarih("@NORMALIADE") = 0
            drIrsTarih("@EVRAKTIP") = 2
            drIrsTarih("@TARIH") = dtServerDate.Date

            dsTarih.Tables(0).Rows.Add(drIrsTarih)

            Return True

        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlaStokHarTarih" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try

    End Function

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
            MsgBox("Hata! Blok:DatasetTabloHazirlaSipDurum" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try

    End Sub

    ''' <summary>
    ''' Unlike the parameter tables, these columns use spaced display names, like the "STOK ADI"
    ''' column read from dsListe. The three amount columns start at 0.0, so rows added without them
    ''' read as zero.
    ''' </summary>
    Private Sub DatasetTabloHazirlaFark()

        Try
            dsFark = New DataSet
            dsFark.Tables.Add("IRSALIYE")
            With dsFark.Tables("IRSALIYE")
                .Columns.Add("REC NO", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("BARKOD", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("SIP EVRAK NO", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("STOK KODU", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("STOK ADI", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("SIPARIS MIKTAR", Type.GetType("System.Double")).DefaultValue = 0.0
                .Columns.Add("IRSALIYE MIKTAR", Type.GetType("System.Double")).DefaultValue = 0.0
                .Columns.Add("KARSILANAN MIKTAR", Type.GetType("System.Double")).DefaultValue = 0.0
            End With
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirla" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try

    End Sub

End Class
End Namespace
