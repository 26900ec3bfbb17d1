' Handles quantity entry, keyboard shortcuts, removal of a scanned stock line from the list, and
' the DataSet schemas used to save stock movements for the form's document. Button_Sil is reached
' from F2 on the quantity box or the unit combo. It validates the date and the scanned item,
' totals the row's counts according to pbytParamSipOkutma, runs the depot quantity check, then
' calls Sakla with blnEkle False and deletes the row only if the save succeeds. Sakla fills
' dsDepoFis and dsStokHar, whose columns and defaults DatasetTabloHazirlaStokHar creates, and
' saves them with dsSipDurum in one call. The quantity box normalises its text and enables add and
' remove only for a positive value once a stock code is loaded.
Namespace TORTALIX
Partial Public Class frm_SiparisIrsaliyeHazirlaPL_2
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Removes the current scanned item from the list and reverses its quantity in storage. It
    ''' aborts silently at several guards; once past FarkKontrol it always ends by clearing the
    ''' barcode fields, whether the user confirmed, declined or the save failed.
    ''' </summary>
    Private Sub Button_Sil()

        ' Key handlers also test btnSil.Enabled, but this guard keeps the method safe when it is
        ' called directly.
        If Not btnSil.Enabled Then
            Exit Sub
        End If

        ' No changes are allowed for dates earlier than the global limit; the limit day itself is
        ' allowed because only the date part is compared.
        If pdGnParTarihLimit > Me.dtpIrsTarih.Value.Date Then
            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", 48, "UYARI")
            Exit Sub
        End If

        If Not IrsaliyeTarihGuncelle() Then Exit Sub

        ' Results 1 and 3 stop the deletion without clearing the barcode; every other result
        ' continues.
        Select Case FarkKontrol()
            Case 3, 1
                Exit Sub
            Case Else
                ' For lot-tracked stock the part and lot must resolve first; a failure clears the
                ' barcode, so the user must scan again.
                If mblnStokPartiLotTakip = True Then
                    If Not StokPartiGetir(mstrStokBarkodu, mstrStokKodu, mstrPartiKodu, mintLotNo) Then
                        BarkodTemizle()
                        Exit Sub
                    End If
                End If

                ' The item must already be in the list before it can be removed.
                If Not ListedeVarYok(mstrStokBarkodu, mstrStokKodu, mstrStokAdi, mintBirimPntr, mblnStokPartiLotTakip, mstrPartiKodu, mintLotNo, mstrRaf, mstrStokAnaGrup, mstrStokAltGrup) Then
                    Exit Sub
                End If

                ' Style 36 shows Yes/No with a question icon, and 6 is the Yes result. Choosing No
                ' skips to the barcode clearing below.
                If MsgBox(mstrPartiKodu & "lotlu " & mstrStokKodu & " kodlu stoğu silmek istediğinize emin misiniz?", 36, "STOK SİL") = 6 Then

                    Dim mdblMiktar As Double = 0
                    ' The reading mode decides which of the row's counts make up the quantity.
                    ' ADET counts for modes 0, 1 and 2, PAKET for 0 and 2, and KOLI for 0 and 3.
                    ' For example, with ADET 2, PAKET 1 and KOLI 1, mode 1 gives 2. Mode 0 gives 2
                    ' plus MiktarHesapla2's values for one packet and one case. Mode 3 gives only
                    ' the case value, so a row holding only ADET totals zero.
                    If pbytParamSipOkutma = 0 Or pbytParamSipOkutma = 1 Or pbytParamSipOkutma = 2 Then
                        mdblMiktar = mdblMiktar + dr("ADET")
                    End If
                    Dim mintPktBrmPntr As Integer = 0
                    Dim mintKliBrmPntr As Integer = 0

                    ' Finds the unit pointers for the PAKET and KOLİ units in dsBirim; if a unit
                    ' appears more than once, the last row wins. A pointer left at 0 means the
                    ' unit is absent, and that count is skipped.
                    For intSys As Integer = 0 To dsBirim.Tables(0).Rows.Count - 1
                        Dim drTemp As DataRow = dsBirim.Tables(0).Rows(intSys)
                        Select Case drTemp("BIRIM")
                            Case "PAKET"
                                mintPktBrmPntr = drTemp("BIRIMPNTR")
                            Case "KOLİ"
                                mintKliBrmPntr = drTemp("BIRIMPNTR")
                        End Select
                    Next


                    ' A failed conversion shows the error, clears the barcode and resets the
                    ' cursor before leaving, so nothing has been saved at this point.
                    If pbytParamSipOkutma = 0 Or pbytParamSipOkutma = 2 Then
                        Try
                            If mintPktBrmPntr <> 0 Then
                                mdblMiktar = mdblMiktar + MiktarHesapla2(mstrStokKodu, mintPktBrmPntr, dr("PAKET"), 1)
                            End If
                        Catch ex As Exception
                            MsgBox("Hata! Blok:Button_Sil" & ControlChars.CrLf & "Mesaj:" & ex.Message, 16, "HATA")
                            Call BarkodTemizle()
                            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                            Exit Sub
                        End Try
                    End If


                    If pbytParamSipOkutma = 0 Or pbytParamSipOkutma = 3 Then
                        Try
                            If mintKliBrmPntr <> 0 Then
                                mdblMiktar = mdblMiktar + MiktarHesapla2(mstrStokKodu, mintKliBrmPntr, dr("KOLI"), 1)
                            End If
                        Catch ex As Exception
                            MsgBox("Hata! Blok:Button_Sil" & ControlChars.CrLf & "Mesaj:" & ex.Message, 16, "HATA")
                            Call BarkodTemizle()
                            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                            Exit Sub
                        End Try
                    End If

                    ' A zero total means no field applied to this mode, or every applied count
                    ' was zero. Nothing is removed in that case.
                    If mdblMiktar = 0 Then
                        MsgBox("Miktar sıfır hesaplandı. Stok silinemedi!", 48, "STOK SİL")
                    Else
                        ' The same total is passed as both quantity arguments of the stock check.
                        ' Lot-tracked items are checked per part and lot; others are checked per
                        ' stock code in the selected depot.
                        Dim bytDepoParamNo As Boolean = False
                        If mblnStokPartiLotTakip = True Then
                            bytDepoParamNo = DepodakiPartiliMiktarKontrol(True, False, mstrStokKodu, mstrStokAdi, cmbIrsDepo.SelectedValue, _
                                                mstrPartiKodu, mintLotNo, Me.dtpIrsTarih.Value.Date, Me.dtpIrsTarih.Value.Date, mdblMiktar, mdblMiktar)
                        Else
                            bytDepoParamNo = DepodakiMiktarKontrol(True, False, mstrStokKodu, mstrStokAdi, cmbIrsDepo.SelectedValue, _
                                                                   Me.dtpIrsTarih.Value.Date, Me.dtpIrsTarih.Value.Date, mdblMiktar, mdblMiktar)
                        End If

                        ' The list row is removed only after the depot check passes and Sakla
                        ' reports success, so a failed save leaves the list unchanged.
                        If bytDepoParamNo Then
                            If Sakla(mstrStokKodu, mstrPartiKodu, mintLotNo, mdblMiktar, False) = True Then
                                dr.Delete()
                            End If
                        End If
                    End If
                End If

                Call BarkodTemizle()
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default


        End Select


    End Sub
    ''' <summary>
    ''' Selecting all text lets the next keystroke replace the quantity. The on-screen keyboard
    ''' stays off while chkMiktar is checked.
    ''' </summary>
    Private Sub txtMiktar_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.GotFocus
        Me.txtMiktar.Select(0, Me.txtMiktar.TextLength)
        Me.inputPanel1.Enabled = Not (Me.chkMiktar.Checked)

        ' Reads the part code from txtParti and resets the lot to 0 before resolving them, so a
        ' stale lot from the previous item is not reused.
        If mblnStokPartiLotTakip = True Then
            mstrPartiKodu = txtParti.Text.Trim
            mintLotNo = 0
            If Not StokPartiGetir(mstrStokBarkodu, mstrStokKodu, mstrPartiKodu, mintLotNo) Then
                BarkodTemizle()
                Exit Sub
            End If
        End If

        ' The result is ignored here; the call only refreshes the current-item fields.
        Call ListedeVarYok(mstrStokBarkodu, mstrStokKodu, mstrStokAdi, mintBirimPntr, mblnStokPartiLotTakip, mstrPartiKodu, mintLotNo, mstrRaf, mstrStokAnaGrup, mstrStokAltGrup)
    End Sub
    ''' <summary>
    ''' Enter adds, Escape toggles the on-screen keyboard, F1 removes and F2 deletes. Each action
    ''' runs only while its button is enabled, which txtMiktar_TextChanged controls.
    ''' </summary>
    Private Sub txtMiktar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMiktar.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Enter
                If btnEkle.Enabled Then Call Button_Ekle(mstrStokBarkodu, mstrStokKodu, mstrStokAdi, mintBirimPntr, mblnStokPartiLotTakip, mstrPartiKodu, mintLotNo, mstrRaf, mstrStokAnaGrup, mstrStokAltGrup)
            Case Windows.Forms.Keys.Escape
                Me.inputPanel1.Enabled = Not (Me.inputPanel1.Enabled)
            Case Windows.Forms.Keys.F1
                If btnCikar.Enabled Then Call Button_Cikar()
            Case Windows.Forms.Keys.F2
                If btnSil.Enabled Then Button_Sil()
        End Select
    End Sub
    Private Sub txtMiktar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMiktar.KeyPress
        ' RestrictTxtDecimal's result decides whether the key is swallowed, so only characters it
        ' accepts reach the box.
        e.Handled = RestrictTxtDecimal(Asc(e.KeyChar))
    End Sub
    Private Sub txtMiktar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.LostFocus
        Me.inputPanel1.Enabled = False
    End Sub
    ''' <summary>
    ''' Each assignment to .Text inside this block raises TextChanged again, so the rules must
    ''' settle to a stable value. Empty text or a lone comma becomes 1. A two-character value with a
    ''' leading zero and no comma loses the zero, so 05 becomes 5. A second comma is removed by
    ''' dropping the last character, so 1,2, becomes 1,2.
    ''' </summary>
    Private Sub txtMiktar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.TextChanged
        With txtMiktar
            If .TextLength = 0 Or .Text = "," Then
                .Text = "1"
                Call .Select(0, 1)
            End If

            If .Text.IndexOf(",") < 0 And .TextLength = 2 And .Text.StartsWith("0") Then
                .Text = .Text.Substring(1)
                Call .Select(1, 0)
            End If

            If .Text.IndexOf(",") <> .Text.LastIndexOf(",") Then
                .Text = .Text.Substring(0, Len(.Text) - 1)
                Call .Select(.TextLength, 0)
            End If

            ' Both buttons start disabled and are re-enabled only when a stock code is loaded and
            ' the text parses to a number above zero. Unparsable text therefore leaves them
            ' disabled.
            Dim mdblMiktar As Double = 0
            btnEkle.Enabled = False
            btnCikar.Enabled = False
            If mstrStokKodu = "" Then Exit Sub
            Try
                mdblMiktar = Convert.ToDouble(.Text)
                If mdblMiktar > 0 Then
                    btnEkle.Enabled = True
                    btnCikar.Enabled = True
                End If
            Catch ex As Exception

            End Try

        End With

    End Sub

    ''' <summary>
    ''' Lets the checkbox be toggled from the keyboard with Enter.
    ''' </summary>
    Private Sub chkMiktar_Keydown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkMiktar.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            Me.chkMiktar.Checked = Not (chkMiktar.Checked)
        End If
    End Sub
    ''' <summary>
    ''' Same shortcuts as the quantity box, except Escape, which does nothing here.
    ''' </summary>
    Private Sub cmbBirim_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbBirim.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Enter
                If btnEkle.Enabled Then Call Button_Ekle(mstrStokBarkodu, mstrStokKodu, mstrStokAdi, mintBirimPntr, mblnStokPartiLotTakip, mstrPartiKodu, mintLotNo, mstrRaf, mstrStokAnaGrup, mstrStokAltGrup)
            Case Windows.Forms.Keys.F1
                If btnCikar.Enabled Then Call Button_Cikar()
            Case Windows.Forms.Keys.F2
                If btnSil.Enabled Then Button_Sil()
        End Select
    End Sub

    Private Sub btnBarkodSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBarkodSil.Click
        Call BarkodTemizle()
    End Sub
    ''' <summary>
    ''' Returns False as soon as either preparation step fails, because the function's default
    ''' result is False. Otherwise it saves depot-slip, stock-movement and order-status data in one
    ''' call. The call's returned text counts as an error only when it starts with "Hata". On
    ''' success the document operations panel is enabled.
    ''' </summary>
    Private Function Sakla(ByVal strStokKodu As String, ByVal strPartiKodu As String, ByVal intLotNo As String, _
                           ByVal dblMiktar As Double, ByVal blnEkle As Boolean) As Boolean
        If DepoFisHazirlik(strStokKodu, strPartiKodu, intLotNo, dblMiktar, blnEkle) = False Then
            Exit Function
        End If
        If StokHarHazirlik(strStokKodu, strPartiKodu, intLotNo, dblMiktar, blnEkle) = False Then
            Exit Function
        End If
        Dim strError As String = ""
        strError = SiparisIrsaliyeKaydet_PL(dsDepoFis, dsStokHar, dsSipDurum)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        If Not strError.StartsWith("Hata") Then
            Me.pnlIrsaliyeIslemler.Enabled = True
            Return True
        Else
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            MsgBox(strError & ControlChars.CrLf & "Stok :" & strStokKodu, 16, "HATA")
            Return False
        End If
    End Function


    ''' <summary>
    ''' Highlights the whole current row, then finds the bound DataTable row by the first five grid
    ''' columns. Finding by key rather than by position works even when the grid's row order differs
    ''' from the table's. The table's primary key must consist of those five columns in the same
    ''' order. A missing row blanks the stock name.
    ''' </summary>
    Private Sub grdListe_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.CurrentCellChanged
        grdListe.Select(grdListe.CurrentCell.RowNumber)

        Dim drSelected As DataRow = dsListe.Tables(0).Rows.Find(New Object() {grdListe.Item(grdListe.CurrentCell.RowNumber, 0) _
                                                                             , grdListe.Item(grdListe.CurrentCell.RowNumber, 1) _
                                                                             , grdListe.Item(grdListe.CurrentCell.RowNumber, 2) _
                                                                             , grdListe.Item(grdListe.CurrentCell.RowNumber, 3) _
                                                                             , grdListe.Item(grdListe.CurrentCell.RowNumber, 4)})
        If Not Me.lblStokAdi.Visible Then
            Me.lblStokAdi.Visible = True
        End If
        If Not drSelected Is Nothing Then
            lblStokAdi.Text = drSelected("STOK ADI")
        Else
            lblStokAdi.Text = ""
        End If
    End Sub

    Private Function DatasetTabloHazirlaIrsDepoFisSil() As Boolean
        Try
            dsDepoFisSil = New DataSet

            dsDepoFisSil.Tables.Add("STOKHAR")
            With dsDepoFisSil.Tables("STOKHAR")
                .Columns.Add("@SERI", System.Type.GetType("System.String")).DefaultValue = txtIrsSeri.Text.Trim
                ' A non-numeric document number makes CInt throw here, which also lands in the
                ' Catch and returns False.
                .Columns.Add("@EVRAKNO", System.Type.GetType("System.Int32")).DefaultValue = CInt(txtIrsNo.Text)
                .Columns.Add("@TIP", System.Type.GetType("System.Byte")).DefaultValue = 1
                ' bytSatisTipi 2 or 3 maps to 12, 1 to 2 and 0 to 0. Any other value creates no
                ' @CINS column, so setting it on the second row throws, and the function reports
                ' the error and returns False.
                Select Case bytSatisTipi
                    Case 2, 3
                        .Columns.Add("@CINS", System.Type.GetType("System.Byte")).DefaultValue = 12
                    Case 1
                        .Columns.Add("@CINS", System.Type.GetType("System.Byte")).DefaultValue = 2
                    Case 0
                        .Columns.Add("@CINS", System.Type.GetType("System.Byte")).DefaultValue = 0
                End Select
                .Columns.Add("@NORMALIADE", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@EVRAKTIP", System.Type.GetType("System.Byte")).DefaultValue = 1
                .Columns.Add("@USERNO", System.Type.GetType("System.Int32")).DefaultValue = pintUserNo
                .Columns.Add("@SIPOKUTMA", System.Type.GetType("System.Byte")).DefaultValue = pbytParamSipOkutma
            End With

            dsDepoFisSil.Tables(0).Rows.Add(dsDepoFisSil.Tables(0).NewRow)
            Dim drTopla As DataRow = dsDepoFisSil.Tables(0).NewRow
            drTopla("@TIP") = 2
            drTopla("@CINS") = 6
            drTopla("@NORMALIADE") = 0
            drTopla("@EVRAKTIP") = 2
            dsDepoFisSil.Tables(0).Rows.Add(drTopla)

            Return True
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlaDepoFisSil" & ControlChars.CrLf & "Mesaj:" & ex.Message, 16, "HATA")
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Same two-row layout as DatasetTabloHazirlaIrsDepoFisSil, with the current item's main and
    ''' sub group added. The groups are taken from mstrStokAnaGrup and mstrStokAltGrup at the time
    ''' of the call, so the current item must be set first.
    ''' </summary>
    Private Function DatasetTabloHazirlaIrsDepoGrupSil() As Boolean
        Try
            dsGrupSil = New DataSet

            dsGrupSil.Tables.Add("STOKHAR")
            With dsGrupSil.Tables("STOKHAR")
                .Columns.Add("@SERI", System.Type.GetType("System.String")).DefaultValue = txtIrsSeri.Text.Trim
                .Columns.Add("@EVRAKNO", System.Type.GetType("System.Int32")).DefaultValue = CInt(txtIrsNo.Text)
                .Columns.Add("@TIP", System.Type.GetType("System.Byte")).DefaultValue = 1
                Select Case bytSatisTipi
                    Case 2, 3
                        .Columns.Add("@CINS", System.Type.GetType("System.Byte")).DefaultValue = 12
                    Case 1
                        .Columns.Add("@CINS", System.Type.GetType("System.Byte")).DefaultValue = 2
                    Case 0
                        .Columns.Add("@CINS", System.Type.GetType("System.Byte")).DefaultValue = 0
                End Select
                .Columns.Add("@NORMALIADE", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@EVRAKTIP", System.Type.GetType("System.Byte")).DefaultValue = 1
                .Columns.Add("@ANAGRUP", System.Type.GetType("System.String")).DefaultValue = mstrStokAnaGrup
                .Columns.Add("@ALTGRUP", System.Type.GetType("System.String")).DefaultValue = mstrStokAltGrup
                .Columns.Add("@USERNO", System.Type.GetType("System.Int32")).DefaultValue = pintUserNo
                .Columns.Add("@SIPOKUTMA", System.Type.GetType("System.Byte")).DefaultValue = pbytParamSipOkutma

            End With
            dsGrupSil.Tables(0).Rows.Add(dsGrupSil.Tables(0).NewRow)
            Dim drTopla As DataRow = dsGrupSil.Tables(0).NewRow
            drTopla("@TIP") = 2
            drTopla("@CINS") = 6
            drTopla("@NORMALIADE") = 0
            drTopla("@EVRAKTIP") = 2
            dsGrupSil.Tables(0).Rows.Add(drTopla)

            Return True
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlaIrsDepoGrupSil" & ControlChars.CrLf & "Mesaj:" & ex.Message, 16, "HATA")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Creates the column layouts and defaults for dsStokHar and dsDepoFis; no rows are added here.
    ''' Defaults such as the series, date, depots, account code and currency are copied from the
    ''' form at call time. It must therefore be called again after those header fields change.
    ''' </summary>
    Private Sub DatasetTabloHazirlaStokHar()
        Try

            '*********************************
            ' Dataset olusturulmasi Stokhar 
            '*********************************
            dsStokHar = New DataSet()
            dsStokHar.Tables.Add("STOKHAR")
            With dsStokHar.Tables("STOKHAR")
                .Columns.Add("@FIRMANO", System.Type.GetType("System.Byte")).DefaultValue = pintFirmaNo
                .Columns.Add("@SERI", System.Type.GetType("System.String")).DefaultValue = txtIrsSeri.Text.Trim
                .Columns.Add("@EVRAKNO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@TIP", System.Type.GetType("System.Byte")).DefaultValue = 1
                ' Unlike the deletion tables, CINS here is fixed at 12 regardless of bytSatisTipi,
                ' and EVRAKNO defaults to 0.
                .Columns.Add("@CINS", System.Type.GetType("System.Byte")).DefaultValue = 12
                .Columns.Add("@NORMALIADE", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@EVRAKTIP", System.Type.GetType("System.Byte")).DefaultValue = 1
                .Columns.Add("@HARTARIH", System.Type.GetType("System.DateTime")).DefaultValue = dtpIrsTarih.Value.Date
                ' Source and target depot are both the document's depot for this movement.
                .Columns.Add("@KAYNAKDEPO", System.Type.GetType("System.Byte")).DefaultValue = cmbIrsDepo.SelectedValue
                .Columns.Add("@HEDEFDEPO", System.Type.GetType("System.Byte")).DefaultValue = cmbIrsDepo.SelectedValue
                .Columns.Add("@STOKKODU", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@PARTI", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@LOT", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@MIKTAR", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@USERNO", System.Type.GetType("System.Int32")).DefaultValue = pintUserNo
                .Columns.Add("@ACIKLAMA", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@CARICINS", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@CARIKODU", System.Type.GetType("System.String")).DefaultValue = txtIrsCariKodu.Text
                .Columns.Add("@DVZCINSI", System.Type.GetType("System.Byte")).DefaultValue = cmbIrsDoviz.SelectedValue
                .Columns.Add("@ODEME", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@EXIMKODU", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@FIYATLISTENO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@PLASIYERKODU", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@EKLE", System.Type.GetType("System.Boolean")).DefaultValue = True
            End With

            '*********************************
            ' Dataset olusturulmasi Depofis 
            '*********************************
            dsDepoFis = New DataSet()
            dsDepoFis.Tables.Add("STOKHAR")
            With dsDepoFis.Tables("STOKHAR")
                .Columns.Add("@FIRMANO", System.Type.GetType("System.Byte")).DefaultValue = pintFirmaNo
                .Columns.Add("@SERI", System.Type.GetType("System.String")).DefaultValue = txtIrsSeri.Text.Trim
                .Columns.Add("@EVRAKNO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@TIP", System.Type.GetType("System.Byte")).DefaultValue = 2
                .Columns.Add("@CINS", System.Type.GetType("System.Byte")).DefaultValue = 6
                .Columns.Add("@NORMALIADE", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@EVRAKTIP", System.Type.GetType("System.Byte")).DefaultValue = 2
                .Columns.Add("@HARTARIH", System.Type.GetType("System.DateTime")).DefaultValue = dtpIrsTarih.Value.Date
                ' The depot slip moves stock from the order's depot to the document's depot, with
                ' TIP 2, CINS 6 and EVRAKTIP 2, matching the second row of the deletion tables.
                .Columns.Add("@KAYNAKDEPO", System.Type.GetType("System.Byte")).DefaultValue = cmbSipDepo.SelectedValue
                .Columns.Add("@HEDEFDEPO", System.Type.GetType("System.Byte")).DefaultValue = cmbIrsDepo.SelectedValue
                .Columns.Add("@STOKKODU", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@PARTI", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@LOT", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@MIKTAR", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@USERNO", System.Type.GetType("System.Int32")).DefaultValue = pintUserNo
                .Columns.Add("@EKLE", System.Type.GetType("System.Boolean")).DefaultValue = True
            End With


        Catch ex As Exception
            ' A failure is shown to the user, and the DataSets may be only partly built, since the
            ' method returns nothing to report it.
            MsgBox("Hata! Blok:DatasetTabloHazirlaStokHar" & ControlChars.CrLf & "Mesaj:" & ex.Message, 16, "HATA")
        End Try

    End Sub



End Class
End Namespace
