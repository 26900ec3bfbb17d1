' Runs the print, line-delete, parked-document and request-lookup steps of a form that moves stock
' between a source depot and a target depot, and fills each depot combo from the other. Print
' routines pass pipe-separated parameter names with a matching value array to RaporCrystal_2, then
' record the outcome through EvrakHareketleri. Line deletion reads the key columns of the selected
' grid row into module fields and looks the row up in mdsListe. It may run a stock check on the
' target depot before asking the web service to delete the row. The depot SelectedIndexChanged
' handlers set dsIndx, which Button_Yazdir_1 later uses to find the second printer.
Namespace TORTALIX
Partial Public Class frm_DepoSevkPLR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prints the packing-list report once on the current printer. The code passes 6 to
    ''' EvrakHareketleri after a successful print and 7 after a failed print or any exception, so
    ''' every path records one outcome.
    ''' </summary>
    Private Sub Button_Yazdir_0()
        Try
            Cursor.Current = Cursors.WaitCursor
            ' Called before the values are read, since pstrUserName, pstrFirma and
            ' pstrParamCurrentPrinter are read right after it.
            KullaniciParametreAl()
            Dim strParamName As String
            Dim objParamValue() As Object

            strParamName = ""
            ' ReDim(3) gives four slots (0 to 3), one for each of the four names joined into
            ' strParamName below; names and values pair up by position.
            ReDim objParamValue(3)

            strParamName = strParamName & "@EVRAKNO"
            objParamValue(0) = txtBelgeNo.Text

            strParamName = strParamName & "|EANEVRAK"
            ' The barcode parameter is built from the same document number held in slot 0, so it
            ' must be set after slot 0.
            objParamValue(1) = EAN13(objParamValue(0))

            strParamName = strParamName & "|KULLANICI"
            objParamValue(2) = pstrUserName

            strParamName = strParamName & "|FIRMAADI"
            objParamValue(3) = pstrFirma

            Dim strRaporName As String = "rpt_DepoSevkEvrak_PL.rpt"

            If RaporCrystal_2(strRaporName, strParamName, pstrParamCurrentPrinter, 1, objParamValue) = False Then
                EvrakHareketleri(1, 7, txtBelgeNo.Text, lblTxtEvrakNo.Text, lblTxtEvrakSeri.Text, "")
                Cursor.Current = Cursors.Default
                Exit Sub
            Else
                EvrakHareketleri(1, 6, txtBelgeNo.Text, lblTxtEvrakNo.Text, lblTxtEvrakSeri.Text, "")
            End If
            Cursor.Current = Cursors.Default

            MsgBox("Yazıcıya gönderildi.", MsgBoxStyle.Information, "BİLGİ")
        Catch ex As Exception
            EvrakHareketleri(1, 7, txtBelgeNo.Text, lblTxtEvrakNo.Text, lblTxtEvrakSeri.Text, "")
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:Yazdır " & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    ''' <summary>
    ''' Prints the approval packing list on the current printer. If the YAZICI column of the
    ''' dsDepoOnay row at dsIndx is not empty, it also prints the document report on that printer.
    ''' Success is recorded only after both prints succeed; the first failure records 7 and returns,
    ''' so the second print is skipped when the first fails.
    ''' </summary>
    Private Sub Button_Yazdir_1()
        Try
            Cursor.Current = Cursors.WaitCursor
            KullaniciParametreAl()
            Dim strParamName As String
            Dim objParamValue() As Object

            strParamName = ""
            ReDim objParamValue(3)

            strParamName = strParamName & "@EVRAKNO"
            objParamValue(0) = txtBelgeNo.Text

            strParamName = strParamName & "|EANEVRAK"
            objParamValue(1) = EAN13(objParamValue(0))

            strParamName = strParamName & "|KULLANICI"
            objParamValue(2) = pstrUserName

            strParamName = strParamName & "|FIRMAADI"
            objParamValue(3) = pstrFirma

            Dim strRaporName As String = "rpt_DepoSevkOnay_PL.rpt"

            If RaporCrystal_2(strRaporName, strParamName, pstrParamCurrentPrinter, 1, objParamValue) = False Then
                EvrakHareketleri(1, 7, txtBelgeNo.Text, lblTxtEvrakNo.Text, lblTxtEvrakSeri.Text, "")
                Cursor.Current = Cursors.Default
                Exit Sub
            End If

            ' dsIndx is set by the depot combo SelectedIndexChanged handlers, so this row is the
            ' one found for the last depot chosen there.
            If dsDepoOnay.Tables(0).Rows(dsIndx).Item("YAZICI") <> "" Then
                strRaporName = "rpt_DepoSevkEvrak.rpt"
                ' Reuses the same parameter names and values as the first print; only the report
                ' file and the printer change.
                If RaporCrystal_2(strRaporName, strParamName, dsDepoOnay.Tables(0).Rows(dsIndx).Item("YAZICI"), 1, objParamValue) = False Then
                    EvrakHareketleri(1, 7, txtBelgeNo.Text, lblTxtEvrakNo.Text, lblTxtEvrakSeri.Text, "")
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If
            End If
            EvrakHareketleri(1, 6, txtBelgeNo.Text, lblTxtEvrakNo.Text, lblTxtEvrakSeri.Text, "")
            Cursor.Current = Cursors.Default

            MsgBox("Yazıcıya gönderildi.", MsgBoxStyle.Information, "BİLGİ")
        Catch ex As Exception
            EvrakHareketleri(1, 7, txtBelgeNo.Text, lblTxtEvrakNo.Text, lblTxtEvrakSeri.Text, "")
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:Yazdır " & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as Button_Yazdir_0 but with the approval report file, and with a single print on
    ''' the current printer only.
    ''' </summary>
    Private Sub Button_Yazdir_2()
        Try
            Cursor.Current = Cursors.WaitCursor
            KullaniciParametreAl()
            Dim strParamName As String
            Dim objParamValue() As Object

            strParamName = ""
            ReDim objParamValue(3)

            strParamName = strParamName & "@EVRAKNO"
            objParamValue(0) = txtBelgeNo.Text

            strParamName = strParamName & "|EANEVRAK"
            objParamValue(1) = EAN13(objParamValue(0))

            strParamName = strParamName & "|KULLANICI"
            objParamValue(2) = pstrUserName

            strParamName = strParamName & "|FIRMAADI"
            objParamValue(3) = pstrFirma

            Dim strRaporName As String = "rpt_DepoSevkOnay_PL.rpt"

            If RaporCrystal_2(strRaporName, strParamName, pstrParamCurrentPrinter, 1, objParamValue) = False Then
                EvrakHareketleri(1, 7, txtBelgeNo.Text, lblTxtEvrakNo.Text, lblTxtEvrakSeri.Text, "")
                Cursor.Current = Cursors.Default
                Exit Sub
            Else
                EvrakHareketleri(1, 6, txtBelgeNo.Text, lblTxtEvrakNo.Text, lblTxtEvrakSeri.Text, "")
            End If
            Cursor.Current = Cursors.Default

            MsgBox("Yazıcıya gönderildi.", MsgBoxStyle.Information, "BİLGİ")
        Catch ex As Exception
            EvrakHareketleri(1, 7, txtBelgeNo.Text, lblTxtEvrakNo.Text, lblTxtEvrakSeri.Text, "")
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:Yazdır " & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    Private Sub cmbKaynakDepo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbKaynakDepo.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            cmbHedefDepo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter on the target depot moves to the second tab only if KontrolEvrakAnaBaslik returns
    ''' True, so the document header must pass its checks before line entry.
    ''' </summary>
    Private Sub cmbHedefDepo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbHedefDepo.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True

            If KontrolEvrakAnaBaslik() Then
                TabControl1.SelectedIndex = 1
            End If
        End If
    End Sub

    Private Sub txtMiktar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMiktar.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Button_Ekle()
            Case Keys.Escape
                ' Escape toggles the input panel, and losing focus below always turns it off.
                inputPanel1.Enabled = Not inputPanel1.Enabled
        End Select
    End Sub

    Private Sub txtMiktar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.LostFocus
        inputPanel1.Enabled = False
    End Sub

    Private Sub dtpBelgeTarihi_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            cmbKaynakDepo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Refuses deletion when the document date falls before the general date limit.
    ''' GenelParametreler is called first so that pdGnParTarihLimit is current. EvrakSil runs only
    ''' after the user confirms.
    ''' </summary>
    Private Sub Button_EvrakSil()
        GenelParametreler()
        If dtpTarih.Value.Date < pdGnParTarihLimit Then
            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", MsgBoxStyle.Exclamation, "UYARI")
            Exit Sub
        End If
        If MsgBox("Evrağı silmek istediğinize emin misiniz?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "EVRAK SİL") = MsgBoxResult.Yes Then
            EvrakSil()
        End If
    End Sub

    Private Sub btnSatirSil_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSatirSil.Click
        Button_SatirSil()
    End Sub

    ''' <summary>
    ''' Copies the key columns of the current grid row into module fields that SatirSil reads.
    ''' Columns 1, 6 and 7 give barcode, batch code and lot number, and column 8 gives the shelf.
    ''' </summary>
    Private Sub Button_SatirSil()
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim intSatirIndex As Integer = grdListe.CurrentRowIndex
            mstrBarkod = grdListe.Item(intSatirIndex, 1)
            mstrPartiKodu = grdListe.Item(intSatirIndex, 6)
            mintLotNo = grdListe.Item(intSatirIndex, 7)
            ' The shelf is read only when shelf tracking is on both globally and for the source
            ' depot; otherwise it is set to empty. SatirSil uses this value as the fourth part of
            ' its lookup key, so it has to match what the list holds in that case.
            If pblnRafTakibi And mblnRafTakip Then
                mstrRaf = grdListe.Item(intSatirIndex, 8)
            Else
                mstrRaf = ""
            End If
            SatirSil()
            ' Clears the grid selection after deletion so a stale row does not stay highlighted; a
            ' negative index means no current row.
            If grdListe.CurrentRowIndex >= 0 Then grdListe.UnSelect(grdListe.CurrentRowIndex)
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:SatirSil" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
        ' Reached on both the normal path and after the Catch, so the wait cursor is always reset.
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Deletes one line from the document and from the local list. Nothing happens without a
    ''' document number. The row is found by the four-part key barcode, batch, lot and shelf, in
    ''' that order, which Rows.Find matches against the table's primary key columns.
    ''' </summary>
    Private Sub SatirSil()
        If txtBelgeNo.Text = "" Then Exit Sub

        Dim objSearchValue(3) As Object
        objSearchValue(0) = mstrBarkod
        objSearchValue(1) = mstrPartiKodu
        objSearchValue(2) = mintLotNo
        objSearchValue(3) = mstrRaf
        Dim drwListe As DataRow = mdsListe.Tables(0).Rows.Find(objSearchValue)
        If drwListe Is Nothing = False Then
            ' Reloads the module fields from the found row, so the stock code, quantity and batch
            ' values used below come from the list rather than the grid.
            mstrStokAdi = drwListe.Item("STOK ADI")
            mdblStokMiktar1 = drwListe.Item("MIKTAR1")
            mintSatirNo = drwListe.Item("SATIR NO")
            mstrStokKodu = drwListe.Item("STOK KODU")
            mstrPartiKodu = drwListe.Item("PARTI KODU")
            mintLotNo = drwListe.Item("LOT NO")
            mstrRaf = drwListe.Item("RAF")

            ' The quantity check runs only when the service's FLAG for this line is True. blnOK
            ' starts True, so when the flag is False the delete goes ahead without a check.
            Dim blnFlag As Boolean = StokTeslimAlindi(drwListe.Item("ID"), txtBelgeNo.Text, drwListe.Item("SATIR NO"))
            Dim blnOK As Boolean = True
            If blnFlag = True Then
                ' Target depot values 19, 54 and 20 always take the unbatched quantity check, even
                ' for batch-tracked stock. Other depots take the batch and lot check only when
                ' mblnStokPartiLotTakip is set.
                If cmbHedefDepo.SelectedValue = 19 Or cmbHedefDepo.SelectedValue = 54 Or cmbHedefDepo.SelectedValue = 20 Then
                    blnOK = DepodakiMiktarKontrol(True, False, mstrStokKodu, mstrStokAdi, cmbHedefDepo.SelectedValue, dtpTarih.Value.Date, dtpTarih.Value.Date, mdblStokMiktar1, 0)
                Else
                    If mblnStokPartiLotTakip Then
                        blnOK = DepodakiPartiliMiktarKontrol(True, False, mstrStokKodu, mstrStokAdi, cmbHedefDepo.SelectedValue, mstrPartiKodu, mintLotNo, dtpTarih.Value.Date, dtpTarih.Value.Date, mdblStokMiktar1, 0)
                    Else
                        blnOK = DepodakiMiktarKontrol(True, False, mstrStokKodu, mstrStokAdi, cmbHedefDepo.SelectedValue, dtpTarih.Value.Date, dtpTarih.Value.Date, mdblStokMiktar1, 0)
                    End If
                End If
            End If

            If blnOK = True Then
                Dim objData() As Object
                ReDim objData(2)
                Dim strParam As String = ""
                strParam = strParam & "@ID"
                objData(0) = drwListe.Item("ID")

                strParam = strParam & "|@EVRAKNO"
                objData(1) = txtBelgeNo.Text

                strParam = strParam & "|@SATIRNO"
                objData(2) = drwListe.Item("SATIR NO")

                ' Sends the same ID, document number and line number that were used for the flag
                ' query.
                Dim mdsSonuc As DataSet = WebServisIslem(1, "sp_EB_DepoNakliyeSil", strParam, objData)
                If mdsSonuc Is Nothing = False Then
                    Dim drwSonuc As DataRow = mdsSonuc.Tables(0).Rows(0)

                    ' A negative first column in the first result row means the service rejected
                    ' the delete; the local row is kept.
                    If drwSonuc(0) < 0 Then
                        Cursor.Current = Cursors.Default
                        MsgBox("Hata! İşlem iptal edildi." & vbNewLine & "Blok:Sil", MsgBoxStyle.Critical, "HATA")
                    Else
                        Try
                            ' Finds the row again by the same key. If it is gone, Find returns
                            ' Nothing and the Delete call throws; the Catch then reports that the
                            ' row was not found.
                            mdsListe.Tables(0).Rows.Find(objSearchValue).Delete()
                            MsgBox(mstrStokKodu & " silindi!", MsgBoxStyle.Information, "UYARI")
                            ' Once the last row is removed, the document is treated as unchanged,
                            ' a movement with code 1 is logged and the form returns to its
                            ' new-document state; otherwise it stays in edit mode with changes
                            ' pending.
                            If mdsListe.Tables(0).Rows.Count = 0 Then
                                mblnDegisiklikVar = False
                                EvrakHareketleri(1, 1, txtBelgeNo.Text, lblTxtEvrakNo.Text, lblTxtEvrakSeri.Text, "")
                                FormDurumu_Yeni()
                            Else
                                mblnDegisiklikVar = True
                                FormDurumu_Ekle_SatirSil_EvrakDuzelt()
                            End If
                        Catch ex As Exception
                            Cursor.Current = Cursors.Default
                            MsgBox("Satır bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
                            BarkodTemizle()
                            Exit Sub
                        End Try
                    End If
                End If

                BarkodTemizle()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the FLAG column of the first result row for the given ID, document number and line
    ''' number. It returns False when the service returns Nothing or no rows; only the no-rows case
    ''' shows a message.
    ''' </summary>
    Private Function StokTeslimAlindi(ByVal intID As Integer, ByVal strBelgeNo As String, ByVal intSatirNo As Integer) As Boolean
        Dim strParam As String
        Dim objData() As Object
        ReDim objData(2)

        strParam = ""

        strParam = strParam & "@ID"
        objData(0) = intID

        strParam = strParam & "|@EVRAKNO"
        objData(1) = strBelgeNo

        strParam = strParam & "|@SATIRNO"
        objData(2) = intSatirNo

        Dim mdsSonuc As DataSet = WebServisIslem(1, "sp_EB_DepoNakliyeStokFlagSec", strParam, objData)
        If mdsSonuc Is Nothing = False Then
            If mdsSonuc.Tables(0).Rows.Count > 0 Then
                Return mdsSonuc.Tables(0).Rows(0).Item("FLAG")
            Else
                MsgBox("Stok bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            End If
        End If
        Return False
    End Function

    Private Sub grdListe_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.CurrentCellChanged
        ' Row selection and the delete-row button respond only while a document is being edited.
        If blnEvrakDuzelt Then
            grdListe.Select(grdListe.CurrentCell.RowNumber)
            btnSatirSil.Enabled = True
        End If
    End Sub

    Private Sub btnEvrakSil_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEvrakSil.Click
        Button_EvrakSil()
    End Sub

    ''' <summary>
    ''' Looks for a parked document of the current user. It loads one only when the SEVK TIPI of the
    ''' first row equals this form's mbytTip, so a parked document of the other transfer direction
    ''' is ignored.
    ''' </summary>
    Private Sub AskidaKalanKontrol()
        Dim strParam As String
        Dim objData() As Object
        ReDim objData(0)

        strParam = "@USERNO"
        objData(0) = pintUserNo

        Dim mdsSonuc As DataSet = WebServisIslem(0, "sp_EB_DepoNakliyeEvrakDetayAskidaSec", strParam, objData)
        If mdsSonuc Is Nothing = False Then
            If mdsSonuc.Tables(0).Rows.Count > 0 Then
                Dim bytTipAskida As Byte = mdsSonuc.Tables(0).Rows(0).Item("SEVK TIPI")
                If bytTipAskida = mbytTip Then
                    MsgBox("Askıda kalan evrağınız var.", MsgBoxStyle.Information, "BİLGİ")
                    lblDurum.Text = "Askıda kalan evrak"

                    mblnDegisiklikVar = True
                    txtBelgeNo.Text = mdsSonuc.Tables(0).Rows(0).Item("EVRAK NO")
                    ' Both flags are set before EvrakGetir runs. The form switches to its loaded
                    ' state only if EvrakGetir returns True.
                    mblnDegistir = True
                    If EvrakGetir() = True Then FormDurumu_EvrakGetir()
                End If
            End If
        End If
    End Sub

    Private Sub cmbBirim_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbBirim.KeyDown
        If e.KeyCode = Keys.Enter Then Button_Ekle()
    End Sub

    Private Sub txtTalepNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTalepNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Only a 13-character request number triggers the lookup, but focus moves to the
            ' source depot either way.
            If txtTalepNo.TextLength = 13 Then TalepGetir()
            cmbKaynakDepo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Loads a request and selects its source and target depots. On success it stores the request
    ''' ID in txtTalepNo.Tag and returns. If the result has no rows, or the service returns Nothing,
    ''' it clears the number, sets Tag to 0 and deselects both depots. Only the no-rows case shows a
    ''' message.
    ''' </summary>
    Private Sub TalepGetir()
        Dim strParam As String
        Dim objData() As Object
        ReDim objData(0)

        strParam = "@EVRAKNO"
        objData(0) = txtTalepNo.Text

        Dim mdsSonuc As DataSet = WebServisIslem(0, "sp_EB_DepoTalepEvrakDetaySec", strParam, objData)
        If mdsSonuc Is Nothing = False Then
            If mdsSonuc.Tables(0).Rows.Count > 0 Then
                txtTalepNo.Tag = mdsSonuc.Tables(0).Rows(0).Item("ID")

                Dim intKaynakDepoID As Integer, intHedefDepoID As Integer
                intKaynakDepoID = mdsSonuc.Tables(0).Rows(0).Item("KAYNAK DEPO")
                intHedefDepoID = mdsSonuc.Tables(0).Rows(0).Item("HEDEF DEPO")

                cmbKaynakDepo.SelectedValue = intKaynakDepoID
                cmbHedefDepo.SelectedValue = intHedefDepoID

                ' Setting SelectedValue to an ID that is not in a combo's list leaves
                ' SelectedIndex at -1. This is read as the user lacking rights to that depot, and
                ' the whole form is reset.
                If (cmbKaynakDepo.SelectedIndex = -1) Or (cmbHedefDepo.SelectedIndex = -1) Then
                    MsgBox("İşlemi gerçekleştirmek için depo haklarınız yeterli değil.", MsgBoxStyle.Exclamation, "UYARI")
                    FormDurumu_Yeni()
                    Exit Sub
                End If
                Exit Sub
            Else
                MsgBox("Talep no bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            End If
        End If

        txtTalepNo.Text = ""
        txtTalepNo.Tag = 0
        cmbKaynakDepo.SelectedIndex = -1
        cmbHedefDepo.SelectedIndex = -1
    End Sub

    Private Sub cmbHedefDepo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbHedefDepo.KeyPress
    End Sub

    ''' <summary>
    ''' In mode 1 the target depot drives the source list. The handler finds the dsDepoOnay row
    ''' whose DEPONO equals the target and stores it in dsIndx. It then keeps the ids in its
    ''' KARSIDEPOLARI list that are non-empty, differ from the target and appear in
    ''' pstrParamKaynakDepo. In every mode it then decides whether the reason panel is shown.
    ''' </summary>
    Private Sub cmbHedefDepo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbHedefDepo.SelectedIndexChanged
        If blnFormLoaded = False Then Exit Sub 'form yuklenmeden ve form aciliminda bu bolume girmesin
        If cmbHedefDepo Is Nothing Then Exit Sub
        'hedefdepo icin hedef degisecek
        If cmbHedefDepo.SelectedIndex = -1 Then Exit Sub
        If cmbHedefDepo.SelectedValue Is Nothing Then Exit Sub

        If mbytTip = 1 Then
            If cmbHedefDepo.SelectedValue = 0 Then
                cmbKaynakDepo.DataSource = Nothing
            Else
                'kaynak depo combo doldur
                'secilen yerin karsi depolarini dataset uzerinden bulup combosunu doldur
                Dim i As Integer
                ' If no row matches, dsIndx keeps its earlier value and the list below comes from
                ' that earlier row.
                For i = 0 To dsDepoOnay.Tables(0).Rows.Count - 1
                    If dsDepoOnay.Tables(0).Rows(i).Item("DEPONO").ToString = cmbHedefDepo.SelectedValue.ToString Then
                        dsIndx = i : Exit For
                    End If
                Next

                Dim strKaynakCbo As String
                strKaynakCbo = ""
                Dim k As Integer

                For k = 0 To dsDepoOnay.Tables(0).Rows(dsIndx).Item("KARSIDEPOLARI").ToString.Split(",").GetUpperBound(0)
                    If dsDepoOnay.Tables(0).Rows(dsIndx).Item("KARSIDEPOLARI").ToString.Split(",")(k) <> "" And dsDepoOnay.Tables(0).Rows(dsIndx).Item("KARSIDEPOLARI").ToString.Split(",")(k) <> cmbHedefDepo.SelectedValue.ToString Then
                        ' Both strings are wrapped in commas so that only whole ids match. For
                        ' example, id 2 is not found in ",12,". With KARSIDEPOLARI "3,5,,7",
                        ' target 5 and allowed "3,7,12", the result is "3,7," and becomes "3,7"
                        ' after the trailing comma is removed.
                        If InStr("," + pstrParamKaynakDepo + ",", "," + dsDepoOnay.Tables(0).Rows(dsIndx).Item("KARSIDEPOLARI").ToString.Split(",")(k) + ",", CompareMethod.Text) > 0 Then
                            strKaynakCbo = strKaynakCbo + dsDepoOnay.Tables(0).Rows(dsIndx).Item("KARSIDEPOLARI").ToString.Split(",")(k) & ","
                        End If
                    End If
                Next

                ' Drops the single trailing comma left by the loop; an empty result is passed to
                ' ComboDepoDoldur as it is.
                If strKaynakCbo <> "" Then If strKaynakCbo.Substring(Len(strKaynakCbo) - 1, 1) = "," Then strKaynakCbo = strKaynakCbo.Substring(0, Len(strKaynakCbo) - 1)

                ComboDepoDoldur(cmbKaynakDepo, strKaynakCbo)
            End If
        End If

        'savunma depolari secilince neden cbo goz
        mblnNeden = False
        pnlNeden.Visible = False
        pnlNeden.Enabled = False

        ' pstrGnParDepoSevkNeden is a comma list of target depot ids that need a reason. An empty
        ' parameter gives one empty element, and the check below then returns with the panel
        ' hidden.
        Dim aryNeden() As String = pstrGnParDepoSevkNeden.Split(",")

        If aryNeden Is Nothing Then Exit Sub
        If aryNeden(0) = "" Then Exit Sub
        Dim k1 As Integer
        For k1 = 0 To aryNeden.GetUpperBound(0)
            ' Matches on the ToString of the selected value. On a match, the panel is shown with
            ' no reason preselected and mblnNeden is set so later steps know a reason is needed.
            If cmbHedefDepo.SelectedValue.ToString = aryNeden(k1) Then
                mblnNeden = True
                pnlNeden.Visible = True
                cmbNeden.SelectedIndex = -1
                Exit For
            End If
        Next
    End Sub

    Private Sub cmbNeden_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbNeden.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtMiktar.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the target handler for mode 2: the chosen source depot sets dsIndx and fills the
    ''' target combo from the allowed ids in KARSIDEPOLARI. Unlike the target handler, it compares
    ''' DEPONO with the selected value directly rather than through ToString.
    ''' </summary>
    Private Sub cmbKaynakDepo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbKaynakDepo.SelectedIndexChanged
        If blnFormLoaded = False Then Exit Sub 'form yuklenmeden ve form aciliminda bu bolume girmesin

        If mbytTip = 2 Then
            If cmbKaynakDepo.SelectedIndex = -1 Then
                cmbHedefDepo.DataSource = Nothing
            Else
                'target combo doldur
                'secilen yerin karsi depolarini dataset uzerinden bulup combosunu doldur

                Dim i As Integer
                For i = 0 To dsDepoOnay.Tables(0).Rows.Count - 1
                    If dsDepoOnay.Tables(0).Rows(i).Item("DEPONO") = cmbKaynakDepo.SelectedValue Then
                        dsIndx = i : Exit For
                    End If
                Next

                Dim strHedefCbo As String
                strHedefCbo = ""
                Dim k As Integer
                For k = 0 To dsDepoOnay.Tables(0).Rows(dsIndx).Item("KARSIDEPOLARI").ToString.Split(",").GetUpperBound(0)
                    If dsDepoOnay.Tables(0).Rows(dsIndx).Item("KARSIDEPOLARI").ToString.Split(",")(k) <> "" And dsDepoOnay.Tables(0).Rows(dsIndx).Item("KARSIDEPOLARI").ToString.Split(",")(k) <> cmbKaynakDepo.SelectedValue.ToString Then
                        ' Same whole-id matching as in the target handler, here against
                        ' pstrParamHedefDepo.
                        If InStr("," + pstrParamHedefDepo + ",", "," + dsDepoOnay.Tables(0).Rows(dsIndx).Item("KARSIDEPOLARI").ToString.Split(",")(k) + ",", CompareMethod.Text) > 0 Then
                            strHedefCbo = strHedefCbo + dsDepoOnay.Tables(0).Rows(dsIndx).Item("KARSIDEPOLARI").ToString.Split(",")(k) & ","
                        End If
                    End If
                Next

                If strHedefCbo <> "" Then If strHedefCbo.Substring(Len(strHedefCbo) - 1, 1) = "," Then strHedefCbo = strHedefCbo.Substring(0, Len(strHedefCbo) - 1)
                ComboDepoDoldur(cmbHedefDepo, strHedefCbo)
            End If
        End If

        'raf
        If pblnRafTakibi Then
            mblnRafTakip = DepodaRafTakibiVar()
            pnlRaf.Visible = mblnRafTakip
        Else
            mblnRafTakip = False
            pnlRaf.Visible = False
        End If
    End Sub

End Class
End Namespace
