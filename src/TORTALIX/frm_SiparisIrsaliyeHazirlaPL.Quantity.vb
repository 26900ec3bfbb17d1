' Handles quantity entry and stock deletion on a form that builds dispatch and depot-transfer
' records from scanned order lines. Key and focus handlers on the quantity box, the unit combo and
' the checkbox send Enter, F1 and F2 to the add, subtract and delete actions, and each action
' first checks that its button is enabled. Button_Sil turns the selected list row's counts into
' one quantity, checks warehouse stock, and saves through Sakla. Sakla fills dsDepoFis and
' dsStokHar and saves them together with dsSipDurum in one call. The DatasetTabloHazirla routines
' build those parameter tables, and their column defaults are read from the header controls when
' the routine runs.
Option Explicit On
Imports System.Data.SqlServerCe

Namespace TORTALIX
Partial Public Class frm_SiparisIrsaliyeHazirlaPL
    Inherits System.Windows.Forms.Form

    Private Sub Button_Sil()
        ' The button state is checked again here because the key handlers are not the only
        ' callers, so a disabled delete stays blocked whatever the route.
        If Me.btnSil.Enabled = False Then Exit Sub

        ' Any date before the global limit date is refused before anything else runs, and the
        ' message shows the limit as dd.MM.yyyy.
        If Me.dtpIrsTarih.Value.Date < pdGnParTarihLimit Then MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", MsgBoxStyle.Exclamation, "UYARI") : Exit Sub
        If Me.IrsaliyeTarihGuncelle = False Then Exit Sub
        ' FarkKontrol results 1 and 3 stop the delete. There is no Case Else, so 0 and every other
        ' value go on.
        Select Case Me.FarkKontrol
            Case 0 ' devam et
            Case 1, 3
                Exit Sub
        End Select
        ' For lot-tracked stock, the lot lookup must succeed before the list check. A failed
        ' lookup clears the barcode fields and leaves.
        If Me.mblnStokPartiLotTakip Then
            If Not Me.StokPartiGetir(mstrStokBarkodu, mstrStokKodu, mstrPartiKodu, mintLotNo) Then
                Me.BarkodTemizle()
                Exit Sub
            End If
        End If

        ' If the stock is not in the list, the method exits here without the barcode cleanup at
        ' the end.
        If ListedeVarYok(mstrStokBarkodu, mstrStokKodu, mstrStokAdi, mintBirimPntr, mblnStokPartiLotTakip, mstrPartiKodu, mintLotNo, mstrRaf, mstrStokAnaGrup, mstrStokAltGrup) = False Then Exit Sub

        'Veriyi Sakla
        If MsgBox(Me.mstrPartiKodu & "lotlu " & Me.mstrStokKodu & " kodlu stoğu silmek istediğinize emin misiniz?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "STOK SİL") = MsgBoxResult.Yes Then
            'Miktar hesapla
            Dim pdbl1PntrMiktar As Double = 0
            ' pbytParamSipOkutma chooses which counts of the row dr are added. Mode 0 adds ADET,
            ' PAKET and KOLI. Mode 1 adds ADET only. Mode 2 adds ADET and PAKET. Mode 3 adds KOLI
            ' only. Any other mode adds nothing, so the total stays 0 and is rejected further
            ' down.
            If pbytParamSipOkutma = 0 Or pbytParamSipOkutma = 1 Or pbytParamSipOkutma = 2 Then pdbl1PntrMiktar += dr("ADET")
            Dim intPaketBirimNo As Integer = 0
            Dim intKoliBirimNo As Integer = 0
            Dim intI As Integer
            ' Finds the unit pointers for the package and case units by exact match on BIRIM, with
            ' the case unit spelled with a dotted capital İ. If a name appears more than once, the
            ' last row wins. A unit that is not found leaves its pointer at 0.
            For intI = 0 To dsBirim.Tables(0).Rows.Count - 1
                With dsBirim.Tables(0).Rows(intI)
                    Select Case .Item("BIRIM")
                        Case "PAKET"
                            intPaketBirimNo = CInt(.Item("BIRIMPNTR"))
                        Case "KOLİ"
                            intKoliBirimNo = CInt(.Item("BIRIMPNTR"))
                    End Select
                End With
            Next
            If pbytParamSipOkutma = 0 Or pbytParamSipOkutma = 2 Then
                Try
                    ' An Integer compared with Nothing is compared with 0, so a missing PAKET unit
                    ' skips the conversion. A failed conversion is reported and stops the
                    ' delete.
                    If Not intPaketBirimNo = Nothing Then
                        ' MiktarHesapla2 converts the package count into the base quantity for
                        ' this stock, and the result is added to the running total.
                        pdbl1PntrMiktar += (MiktarHesapla2(Me.mstrStokKodu, intPaketBirimNo, CDbl(dr("PAKET")), 1))
                    End If
                Catch ex As Exception
                    MsgBox("Hata! Blok:Button_Sil" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
                    Me.BarkodTemizle()
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End Try
            End If
            If pbytParamSipOkutma = 0 Or pbytParamSipOkutma = 3 Then
                Try
                    ' Does the same as the package step, using the case unit and the KOLI count. A
                    ' missing case unit (pointer 0) skips the conversion.
                    If Not intKoliBirimNo = Nothing Then
                        pdbl1PntrMiktar += (MiktarHesapla2(Me.mstrStokKodu, intKoliBirimNo, CDbl(dr("KOLI")), 1))
                    End If
                Catch ex As Exception
                    MsgBox("Hata! Blok:Button_Sil" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
                    Me.BarkodTemizle()
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End Try
            End If

            ' Comparing a Double with Nothing compares it with 0. For example, mode 1 with ADET 0
            ' gives a total of 0, so nothing is saved and only this warning appears.
            If pdbl1PntrMiktar = Nothing Then
                MsgBox("Miktar sıfır hesaplandı. Stok silinemedi!", MsgBoxStyle.Exclamation, "STOK SİL")
            Else
                Dim blnDepodaYeterliMiktarVarmi As Boolean = False

                If Me.mblnStokPartiLotTakip = True Then
                    ' The same date is passed as both bounds and the same quantity is passed
                    ' twice, so the check covers exactly this document date and amount. The
                    ' lot-tracked variant also matches on batch and lot.
                    blnDepodaYeterliMiktarVarmi = DepodakiPartiliMiktarKontrol(True, False, Me.mstrStokKodu, Me.mstrStokAdi, CInt(Me.cmbIrsDepo.SelectedValue), Me.mstrPartiKodu, Me.mintLotNo, Me.dtpIrsTarih.Value.Date, Me.dtpIrsTarih.Value.Date, pdbl1PntrMiktar, pdbl1PntrMiktar)
                Else
                    blnDepodaYeterliMiktarVarmi = DepodakiMiktarKontrol(True, False, Me.mstrStokKodu, Me.mstrStokAdi, CInt(Me.cmbIrsDepo.SelectedValue), Me.dtpIrsTarih.Value.Date, Me.dtpIrsTarih.Value.Date, pdbl1PntrMiktar, pdbl1PntrMiktar)
                End If

                If blnDepodaYeterliMiktarVarmi Then
                    ' blnEkle False asks Sakla to record a removal. The list row is deleted only
                    ' after the save reports success, so a failed save leaves the row in place for
                    ' another try.
                    If Sakla(Me.mstrStokKodu, Me.mstrPartiKodu, Me.mintLotNo, pdbl1PntrMiktar, False) Then
                        dr.Delete()
                    End If
                End If
            End If
        End If

        ' This runs on every path after the list check, including a "No" answer and a failed stock
        ' check. A failed unit conversion does the same cleanup in its own Catch.
        Me.BarkodTemizle()
        Cursor.Current = Cursors.Default
    End Sub
    Private Sub txtMiktar_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.GotFocus
        ' Selecting the whole text lets the next keystroke replace the old quantity.
        Me.txtMiktar.Select(0, Me.txtMiktar.TextLength)
        ' The on-screen input panel opens only when chkMiktar is unchecked.
        Me.inputPanel1.Enabled = Not Me.chkMiktar.Checked
        If Me.mblnStokPartiLotTakip Then
            ' For lot-tracked stock the batch is read again from the batch box and the lot is
            ' reset to 0, so StokPartiGetir works out the lot from the typed batch.
            Me.mstrPartiKodu = Me.txtParti.Text.Trim : Me.mintLotNo = 0
            If Me.StokPartiGetir(mstrStokBarkodu, mstrStokKodu, mstrPartiKodu, mintLotNo) = False Then
                Me.BarkodTemizle()
                Exit Sub
            End If
        End If
        ' The result is ignored here. The call is made only for what it does to the shared stock
        ' fields.
        ListedeVarYok(mstrStokBarkodu, mstrStokKodu, mstrStokAdi, mintBirimPntr, mblnStokPartiLotTakip, mstrPartiKodu, mintLotNo, mstrRaf, mstrStokAnaGrup, mstrStokAltGrup)
    End Sub
    Private Sub txtMiktar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMiktar.KeyDown
        Select Case e.KeyCode
            ' Enter adds, Escape toggles the input panel, F1 subtracts and F2 deletes. Each action
            ' runs only while its button is enabled.
            Case Keys.Enter
                If Me.btnEkle.Enabled = True Then Button_Ekle(mstrStokBarkodu, mstrStokKodu, mstrStokAdi, mintBirimPntr, mblnStokPartiLotTakip, mstrPartiKodu, mintLotNo, mstrRaf, mstrStokAnaGrup, mstrStokAltGrup)
            Case Keys.Escape
                Me.inputPanel1.Enabled = Not Me.inputPanel1.Enabled
            Case Keys.F1
                If Me.btnCikar.Enabled Then Button_Cikar()
            Case Keys.F2
                If Me.btnSil.Enabled Then Button_Sil()
        End Select
    End Sub
    Private Sub txtMiktar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMiktar.KeyPress
        ' Setting Handled to True drops the character, so RestrictTxtDecimal's result decides
        ' which keys reach the box.
        e.Handled = RestrictTxtDecimal(Asc(e.KeyChar))
    End Sub
    Private Sub txtMiktar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.LostFocus
        Me.inputPanel1.Enabled = False
    End Sub
    Private Sub txtMiktar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.TextChanged
        With Me.txtMiktar
            ' An empty box or a lone comma becomes "1" with that digit selected, so typing
            ' replaces it. Changing Text here raises TextChanged again, and that nested run sees
            ' the fixed text.
            If .TextLength = 0 Or .Text = "," Then
                .Text = "1"
                .Select(0, 1)
            End If
            ' Drops a leading zero from two-digit whole numbers. For example, "05" becomes "5"
            ' with the caret after it. Text with a comma such as "0,5" is left as it is.
            If .Text.IndexOf(",") < 0 And .TextLength = 2 And .Text.StartsWith("0") Then
                .Text = .Text.Substring(1)
                .Select(1, 0)
            End If
            ' If a second comma shows up, the last character is cut off. For example, "1,5,"
            ' becomes "1,5".
            If .Text.IndexOf(",") <> .Text.LastIndexOf(",") Then
                .Text = .Text.Substring(0, Len(.Text) - 1)
                .Select(.TextLength, 0)
            End If
            Dim dblMiktar As Double = 0

            ' Both buttons start disabled, and they stay that way when no stock has been read yet.
            Me.btnEkle.Enabled = False : Me.btnCikar.Enabled = False
            If Me.mstrStokKodu = "" Then Exit Sub

            Try
                ' The text is parsed with the current culture's number format. A parse failure is
                ' swallowed, and a value of 0 or less also leaves add and subtract disabled.
                dblMiktar = System.Convert.ToDouble(.Text)
                If dblMiktar > 0 Then
                    Me.btnEkle.Enabled = True : Me.btnCikar.Enabled = True
                End If
            Catch ex As Exception

            End Try
        End With
    End Sub
#Region "Barkod Kontrol Alanı"
    Private Sub chkMiktar_Keydown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkMiktar.KeyDown
        ' Enter toggles the checkbox, and GotFocus on the quantity box reads it to decide whether
        ' the input panel opens.
        If e.KeyCode = Keys.Enter Then Me.chkMiktar.Checked = Not Me.chkMiktar.Checked
    End Sub
    Private Sub cmbBirim_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbBirim.KeyDown
        ' Gives the unit combo the same Enter, F1 and F2 shortcuts as the quantity box, but
        ' without the Escape toggle.
        Select Case e.KeyCode
            Case Keys.Enter
                If Me.btnEkle.Enabled Then Button_Ekle(mstrStokBarkodu, mstrStokKodu, mstrStokAdi, mintBirimPntr, mblnStokPartiLotTakip, mstrPartiKodu, mintLotNo, mstrRaf, mstrStokAnaGrup, mstrStokAltGrup)
            Case Keys.F1
                If Me.btnCikar.Enabled Then Button_Cikar()
            Case Keys.F2
                If Me.btnSil.Enabled Then Button_Sil()
        End Select
    End Sub
#End Region
#Region "Sıklıkla Kullanılan Subs and Functions"
    Private Sub btnBarkodSil_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBarkodSil.Click
        BarkodTemizle()
    End Sub

    Private Function Sakla(ByVal strStokKodu As String, ByVal strPartiKodu As String, ByVal intLotNo As String, ByVal dblMiktar As Double, ByVal blnEkle As Boolean) As Boolean
        ' AndAlso runs StokHarHazirlik only if DepoFisHazirlik succeeded. If either one fails, no
        ' message is shown here and the function returns its default value, False.
        If DepoFisHazirlik(strStokKodu, strPartiKodu, intLotNo, dblMiktar, blnEkle) = True AndAlso StokHarHazirlik(strStokKodu, strPartiKodu, intLotNo, dblMiktar, blnEkle) Then
            Dim strHata As String = ""
            ' All three datasets are saved in one call. The returned text counts as an error only
            ' when it starts with "Hata", and any other text is success.
            strHata = SiparisIrsaliyeKaydet_PL(dsDepoFis, dsStokHar, dsSipDurum)
            Cursor.Current = Cursors.Default
            If strHata.StartsWith("Hata") = False Then
                ' The document operations panel opens only after at least one save has succeeded.
                Me.pnlIrsaliyeIslemler.Enabled = True
                Return True
            Else
                Cursor.Current = Cursors.Default
                MsgBox(strHata & vbNewLine & "Stok :" & strStokKodu, MsgBoxStyle.Critical, "HATA")
                Return False
            End If
        End If
    End Function
#End Region

    Private Sub grdListe_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.CurrentCellChanged
        ' Selects the whole row of the current cell, so the highlight follows the cell.
        Me.grdListe.Select(Me.grdListe.CurrentCell.RowNumber)
        ' The first five grid columns form the key passed to Rows.Find. The list table must have a
        ' primary key of those five columns in the same order, or Find throws.
        Dim drList As DataRow = dsListe.Tables(0).Rows.Find(New Object() {Me.grdListe.Item(Me.grdListe.CurrentCell.RowNumber, 0), Me.grdListe.Item(Me.grdListe.CurrentCell.RowNumber, 1), Me.grdListe.Item(Me.grdListe.CurrentCell.RowNumber, 2), Me.grdListe.Item(Me.grdListe.CurrentCell.RowNumber, 3), Me.grdListe.Item(Me.grdListe.CurrentCell.RowNumber, 4)})
        If Me.lblStokAdi.Visible = False Then Me.lblStokAdi.Visible = True
        ' A missing row blanks the label, so it never keeps the name of an earlier row.
        If Not drList Is Nothing Then Me.lblStokAdi.Text = CStr(drList("STOK ADI")) Else Me.lblStokAdi.Text = ""
    End Sub

    ''' <summary>
    ''' Builds a one-table dataset with two rows under the same series and number. The first row
    ''' takes every default: TIP 1, EVRAKTIP 1 and a CINS chosen by sale type. The second row
    ''' overrides TIP 2, CINS 6 and EVRAKTIP 2. Any failure is shown in a message and makes the
    ''' function return False.
    ''' </summary>
    Private Function DatasetTabloHazirlaIrsDepoFisSil() As Boolean
        Try
            Dim dt As DataTable

            dsDepoFisSil = New DataSet

            '************************************************************
            '*   Stok Hareket detay tablosu kolonlarinin yaratilmasi    *
            '************************************************************
            dsDepoFisSil.Tables.Add("STOKHAR")
            dt = dsDepoFisSil.Tables.Item("STOKHAR")


            dt.Columns.Add("@SERI", System.Type.GetType("System.String")).DefaultValue = Me.txtIrsSeri.Text.Trim
            ' A document number that is not numeric throws here. The Catch below reports it and
            ' returns False.
            dt.Columns.Add("@EVRAKNO", System.Type.GetType("System.Int32")).DefaultValue = CInt(Me.txtIrsNo.Text)
            dt.Columns.Add("@TIP", System.Type.GetType("System.Byte")).DefaultValue = CByte(1)
            ' Sale types 2 and 3 map to CINS 12, type 1 to 2, and type 0 to 0. Any other type adds
            ' no @CINS column, and then setting @CINS on the second row throws into the Catch.
            Select Case Me.bytSatisTipi
                Case 2, 3
                    dt.Columns.Add("@CINS", System.Type.GetType("System.Byte")).DefaultValue = CByte(12)
                Case 1
                    dt.Columns.Add("@CINS", System.Type.GetType("System.Byte")).DefaultValue = CByte(2)
                Case 0
                    dt.Columns.Add("@CINS", System.Type.GetType("System.Byte")).DefaultValue = CByte(0)
            End Select
            dt.Columns.Add("@NORMALIADE", System.Type.GetType("System.Byte")).DefaultValue = CByte(0)
            dt.Columns.Add("@EVRAKTIP", System.Type.GetType("System.Byte")).DefaultValue = CByte(1)
            dt.Columns.Add("@USERNO", System.Type.GetType("System.Int32")).DefaultValue = pintUserNo
            dt.Columns.Add("@SIPOKUTMA", System.Type.GetType("System.Byte")).DefaultValue = pbytParamSipOkutma

            dt = Nothing

            ' A new row added without changes takes the column defaults, so this row holds the
            ' first document's values.
            dsDepoFisSil.Tables(0).Rows.Add(dsDepoFisSil.Tables(0).NewRow)
            Dim dr As DataRow
            dr = dsDepoFisSil.Tables(0).NewRow
            dr("@TIP") = CByte(2)
            dr("@CINS") = CByte(6)
            dr("@NORMALIADE") = CByte(0)
            dr("@EVRAKTIP") = CByte(2)
            dsDepoFisSil.Tables(0).Rows.Add(dr)
            Return True
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlaDepoFisSil" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Builds the same two-row layout as DatasetTabloHazirlaIrsDepoFisSil, with two extra columns
    ''' for main and sub group. Their defaults are the groups of the stock most recently read into
    ''' the form fields.
    ''' </summary>
    Private Function DatasetTabloHazirlaIrsDepoGrupSil() As Boolean
        Try
            Dim dt As DataTable

            dsGrupSil = New DataSet

            '************************************************************
            '*   Stok Hareket detay tablosu kolonlarinin yaratilmasi    *
            '************************************************************
            dsGrupSil.Tables.Add("STOKHAR")
            dt = dsGrupSil.Tables.Item("STOKHAR")


            dt.Columns.Add("@SERI", System.Type.GetType("System.String")).DefaultValue = Me.txtIrsSeri.Text.Trim
            dt.Columns.Add("@EVRAKNO", System.Type.GetType("System.Int32")).DefaultValue = CInt(Me.txtIrsNo.Text)
            dt.Columns.Add("@TIP", System.Type.GetType("System.Byte")).DefaultValue = CByte(1)
            Select Case Me.bytSatisTipi
                Case 2, 3
                    dt.Columns.Add("@CINS", System.Type.GetType("System.Byte")).DefaultValue = CByte(12)
                Case 1
                    dt.Columns.Add("@CINS", System.Type.GetType("System.Byte")).DefaultValue = CByte(2)
                Case 0
                    dt.Columns.Add("@CINS", System.Type.GetType("System.Byte")).DefaultValue = CByte(0)
            End Select
            dt.Columns.Add("@NORMALIADE", System.Type.GetType("System.Byte")).DefaultValue = CByte(0)
            dt.Columns.Add("@EVRAKTIP", System.Type.GetType("System.Byte")).DefaultValue = CByte(1)
            dt.Columns.Add("@ANAGRUP", System.Type.GetType("System.String")).DefaultValue = Me.mstrStokAnaGrup
            dt.Columns.Add("@ALTGRUP", System.Type.GetType("System.String")).DefaultValue = Me.mstrStokAltGrup
            dt.Columns.Add("@USERNO", System.Type.GetType("System.Int32")).DefaultValue = pintUserNo
            dt.Columns.Add("@SIPOKUTMA", System.Type.GetType("System.Byte")).DefaultValue = pbytParamSipOkutma

            dt = Nothing

            dsGrupSil.Tables(0).Rows.Add(dsGrupSil.Tables(0).NewRow)
            Dim dr As DataRow
            dr = dsGrupSil.Tables(0).NewRow
            dr("@TIP") = CByte(2)
            dr("@CINS") = CByte(6)
            dr("@NORMALIADE") = CByte(0)
            dr("@EVRAKTIP") = CByte(2)
            dsGrupSil.Tables(0).Rows.Add(dr)
            Return True
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlaIrsDepoGrupSil" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Creates empty schemas for dsStokHar and dsDepoFis, both with no rows. The series, date,
    ''' warehouses, account and currency are fixed as defaults from the controls at this moment. If
    ''' the header changes later, this must run again for the new values to reach the tables.
    ''' </summary>
    Private Sub DatasetTabloHazirlaStokHar()
        Try
            Dim dt As DataTable

            dsStokHar = New DataSet

            '************************************************************
            '*   Stok Hareket detay tablosu kolonlarinin yaratilmasi    *
            '************************************************************
            dsStokHar.Tables.Add("STOKHAR")
            dt = dsStokHar.Tables.Item("STOKHAR")
            dt.Columns.Add("@FIRMANO", System.Type.GetType("System.Byte")).DefaultValue = pintFirmaNo
            dt.Columns.Add("@SERI", System.Type.GetType("System.String")).DefaultValue = Me.txtIrsSeri.Text.Trim
            dt.Columns.Add("@EVRAKNO", System.Type.GetType("System.Int32")).DefaultValue = 0
            dt.Columns.Add("@TIP", System.Type.GetType("System.Byte")).DefaultValue = CByte(1)
            ' The stock movement table is always built with TIP 1, CINS 12 and EVRAKTIP 1, and its
            ' source and target are both the dispatch warehouse. The sale type does not change
            ' these values here.
            dt.Columns.Add("@CINS", System.Type.GetType("System.Byte")).DefaultValue = CByte(12)
            dt.Columns.Add("@NORMALIADE", System.Type.GetType("System.Byte")).DefaultValue = CByte(0)
            dt.Columns.Add("@EVRAKTIP", System.Type.GetType("System.Byte")).DefaultValue = CByte(1)
            dt.Columns.Add("@HARTARIH", System.Type.GetType("System.DateTime")).DefaultValue = Me.dtpIrsTarih.Value.Date
            dt.Columns.Add("@KAYNAKDEPO", System.Type.GetType("System.Byte")).DefaultValue = Me.cmbIrsDepo.SelectedValue
            dt.Columns.Add("@HEDEFDEPO", System.Type.GetType("System.Byte")).DefaultValue = Me.cmbIrsDepo.SelectedValue
            dt.Columns.Add("@STOKKODU", System.Type.GetType("System.String")).DefaultValue = ""
            dt.Columns.Add("@PARTI", System.Type.GetType("System.String")).DefaultValue = ""
            dt.Columns.Add("@LOT", System.Type.GetType("System.Int32")).DefaultValue = 0
            dt.Columns.Add("@MIKTAR", System.Type.GetType("System.Double")).DefaultValue = 0
            dt.Columns.Add("@USERNO", System.Type.GetType("System.Int32")).DefaultValue = pintUserNo
            dt.Columns.Add("@ACIKLAMA", System.Type.GetType("System.String")).DefaultValue = ""

            dt.Columns.Add("@CARICINS", System.Type.GetType("System.Byte")).DefaultValue = CByte(0)
            dt.Columns.Add("@CARIKODU", System.Type.GetType("System.String")).DefaultValue = Me.txtIrsCariKodu.Text
            dt.Columns.Add("@DVZCINSI", System.Type.GetType("System.Byte")).DefaultValue = Me.cmbIrsDoviz.SelectedValue
            dt.Columns.Add("@ODEME", System.Type.GetType("System.Int32")).DefaultValue = 0
            dt.Columns.Add("@EXIMKODU", System.Type.GetType("System.String")).DefaultValue = ""
            dt.Columns.Add("@FIYATLISTENO", System.Type.GetType("System.Int32")).DefaultValue = 0

            dt.Columns.Add("@PLASIYERKODU", System.Type.GetType("System.String")).DefaultValue = ""

            dt.Columns.Add("@EKLE", System.Type.GetType("System.Boolean")).DefaultValue = True
            dt = Nothing

            dsDepoFis = New DataSet

            '************************************************************
            '*   Stok Hareket detay tablosu kolonlarinin yaratilmasi    *
            '************************************************************
            dsDepoFis.Tables.Add("STOKHAR")
            dt = dsDepoFis.Tables.Item("STOKHAR")
            dt.Columns.Add("@FIRMANO", System.Type.GetType("System.Byte")).DefaultValue = pintFirmaNo
            dt.Columns.Add("@SERI", System.Type.GetType("System.String")).DefaultValue = Me.txtIrsSeri.Text.Trim
            dt.Columns.Add("@EVRAKNO", System.Type.GetType("System.Int32")).DefaultValue = 0
            ' The depot table uses TIP 2, CINS 6 and EVRAKTIP 2. It moves stock from the order
            ' warehouse (cmbSipDepo) to the dispatch warehouse (cmbIrsDepo).
            dt.Columns.Add("@TIP", System.Type.GetType("System.Byte")).DefaultValue = CByte(2)
            dt.Columns.Add("@CINS", System.Type.GetType("System.Byte")).DefaultValue = CByte(6)
            dt.Columns.Add("@NORMALIADE", System.Type.GetType("System.Byte")).DefaultValue = CByte(0)
            dt.Columns.Add("@EVRAKTIP", System.Type.GetType("System.Byte")).DefaultValue = CByte(2)
            dt.Columns.Add("@HARTARIH", System.Type.GetType("System.DateTime")).DefaultValue = Me.dtpIrsTarih.Value.Date
            dt.Columns.Add("@KAYNAKDEPO", System.Type.GetType("System.Byte")).DefaultValue = Me.cmbSipDepo.SelectedValue
            dt.Columns.Add("@HEDEFDEPO", System.Type.GetType("System.Byte")).DefaultValue = Me.cmbIrsDepo.SelectedValue
            dt.Columns.Add("@STOKKODU", System.Type.GetType("System.String")).DefaultValue = ""
            dt.Columns.Add("@PARTI", System.Type.GetType("System.String")).DefaultValue = ""
            dt.Columns.Add("@LOT", System.Type.GetType("System.Int32")).DefaultValue = 0
            dt.Columns.Add("@MIKTAR", System.Type.GetType("System.Double")).DefaultValue = 0
            dt.Columns.Add("@USERNO", System.Type.GetType("System.Int32")).DefaultValue = pintUserNo
            dt.Columns.Add("@EKLE", System.Type.GetType("System.Boolean")).DefaultValue = True
            dt = Nothing


        Catch ex As Exception
            ' This is a Sub, so a failure is only reported to the user. Callers get no result and
            ' cannot tell whether the tables were built.
            MsgBox("Hata! Blok:DatasetTabloHazirlaStokHar" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

End Class
End Namespace
