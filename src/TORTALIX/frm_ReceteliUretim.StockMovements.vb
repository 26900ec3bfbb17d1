' This partial form class turns a recipe-based production entry into in-memory posting rows.
' StokHarHazirlik first walks every component in mdsListe, then makes one final pass for the
' finished product. Each pass appends a stock-movement row and passes it to IsEmriHarHazirlik and
' MuhFisHazirlik, which append work-order and accounting-voucher rows to their own DataSets. The
' running total mdblUretimeSevkToplam links the two phases, so the components must be processed
' before the product. The rest of the class handles editing and deleting list rows, filtering the
' product quantity box, printing, and moving focus with the Enter key.
Namespace TORTALIX
Partial Public Class frm_ReceteliUretim
    Inherits System.Windows.Forms.Form

    '''-------------------------------------------------------------------------------
    ''' <summary>
    '''   Üretim sevk fişi satırlarını hazırlar 
    ''' </summary>
    '''-------------------------------------------------------------------------------
    Private Function StokHarHazirlik() As Boolean
        Try
            Dim dr As DataRow = Nothing 'Yeni satır nesnesi

            Dim i As Integer 'Döngü sayacı
            Dim intIslem As Byte 'İşlem olarak adlandırılan alanı doldurur (0-> sevkiyat, 1-> üretim fişi)
            Dim strSeri As String 'Yapılmak istenen stok hareketine ait evrak serisi

            ' The product row later takes this total as its amount, so it must start at zero on
            ' every call; otherwise a second call would add the earlier components again.
            mdblUretimeSevkToplam = 0
            intIslem = 0
            ' The series is the day and the month, each padded to two digits, so 5 March gives
            ' "0503". MuhFisHazirlik builds the same series, so the stock rows and the voucher
            ' rows of one run match.
            strSeri = Format(dtpTarih.Value.Day, "0#") & Format(dtpTarih.Value.Month, "0#")

            ' The upper bound is the row count, not count minus one, so the loop runs once more
            ' than there are components. With 3 components, i = 0, 1 and 2 write component rows
            ' and i = 3 writes the product row. With an empty list, only the product row is
            ' written, and its amount is 0.
            For i = 0 To mdsListe.Tables(0).Rows.Count
                With mdsStokHar.Tables(0)
                    dr = .NewRow
                    dr.Item("@FIRMANO") = pintFirmaNo
                    dr.Item("@SERI") = strSeri
                    dr.Item("@EVRAKNO") = 0
                    dr.Item("@CINS") = 7
                    dr.Item("@NORMALIADE") = 0
                    dr.Item("@HARTARIH") = dtpTarih.Value.Date
                    dr.Item("@BELGENO") = ""
                    dr.Item("@BELGETARIHI") = dtpTarih.Value.Date
                    dr.Item("@ISEMRIKOD") = lblTxtIsEmri.Text
                    dr.Item("@USERNO") = pintUserNo
                    dr.Item("@ACIKLAMA") = mstrUrunKodu & "-" & txtUrunMiktar.Text

                    ' Every index below the count is a component taken from the list. The one
                    ' extra index is handled by the Else branch as the produced item.
                    If i < mdsListe.Tables(0).Rows.Count Then
                        dr.Item("@TIP") = 1
                        dr.Item("@EVRAKTIP") = 0
                        dr.Item("@KAYNAKDEPO") = mdsListe.Tables(0).Rows(i).Item("CIKIS DEPO")
                        ' Components go into depot 1, and the product row below leaves from depot
                        ' 1 to the chosen dispatch depot. Both branches therefore rely on the same
                        ' depot number.
                        dr.Item("@HEDEFDEPO") = 1

                        ' The line number is the zero-based list index. The product row also uses
                        ' 0, so the first component and the product share a line number.
                        dr.Item("@SATIRNO") = i
                        dr.Item("@STOKKODU") = mdsListe.Tables(0).Rows(i).Item("STOK KODU")
                        dr.Item("@PARTI") = mdsListe.Tables(0).Rows(i).Item("PARTI KODU")
                        dr.Item("@LOT") = mdsListe.Tables(0).Rows(i).Item("LOT NO")
                        dr.Item("@MIKTAR") = mdsListe.Tables(0).Rows(i).Item("MIKTAR")
                        'Stok miktar varsa birim fiyat hesaplanacak
                        If Not DepodakiMiktarKontrol(True, False, dr.Item("@STOKKODU"), mdsListe.Tables(0).Rows(i).Item("STOK ADI"), dr.Item("@KAYNAKDEPO"), dtpTarih.Value.Date, pdtTarih, dr.Item("@MIKTAR"), _
                                                     mdsListe.Tables(0).Rows(i).Item("KAYITLIMIKTAR")) Then
                            ' The grid row that was current is unselected, unless it is row 0 or
                            ' there is no current row. The failing component row is then selected
                            ' and made current, so the user sees which line failed the depot
                            ' quantity check.
                            If grdListe.CurrentRowIndex <> 0 AndAlso _
                                grdListe.CurrentRowIndex > -1 Then
                                Me.grdListe.UnSelect(grdListe.CurrentRowIndex)
                            End If
                            grdListe.Select(i)
                            grdListe.CurrentRowIndex = i
                            ' Every early False return in this method restores the cursor and
                            ' hides the status window before leaving, so the caller only has to
                            ' stop.
                            Cursor.Current = Cursors.Default
                            frmStatusMessage.Hide()
                            Return False
                        End If

                        ' A price of -1 is treated as the failure signal from BirimFiyatHesapla,
                        ' so a real price of exactly -1 cannot be told apart from an error.
                        Dim dblBirimFiyat As Double = BirimFiyatHesapla(dr.Item("@STOKKODU"), dr.Item("@HARTARIH"))
                        If dblBirimFiyat = -1 Then
                            Cursor.Current = Cursors.Default
                            frmStatusMessage.Hide()
                            Return False
                        End If
                        ' The amount is the unit price times the quantity. For example, a price of
                        ' 2.5 and a quantity of 4 give 10, and that 10 is also added to the run
                        ' total.
                        dr.Item("@TUTAR") = dblBirimFiyat * dr.Item("@MIKTAR")

                        mdblUretimeSevkToplam += dr.Item("@TUTAR")
                        ' Component rows carry no cost parameters. Only the product row fills
                        ' these twenty fields, from the mdblMalParam and mdblMalCarpan arrays.
                        dr.Item("@PARSTDIS1") = 0
                        dr.Item("@PARSTDIS2") = 0
                        dr.Item("@PARSTDIS3") = 0
                        dr.Item("@PARSTDIS4") = 0
                        dr.Item("@PARSTDIS5") = 0
                        dr.Item("@PARGNURT1") = 0
                        dr.Item("@PARGNURT2") = 0
                        dr.Item("@PARGNURT3") = 0
                        dr.Item("@PARGNURT4") = 0
                        dr.Item("@PARGNURT5") = 0
                        dr.Item("@STDIS1") = 0
                        dr.Item("@STDIS2") = 0
                        dr.Item("@STDIS3") = 0
                        dr.Item("@STDIS4") = 0
                        dr.Item("@STDIS5") = 0
                        dr.Item("@GNURT1") = 0
                        dr.Item("@GNURT2") = 0
                        dr.Item("@GNURT3") = 0
                        dr.Item("@GNURT4") = 0
                        dr.Item("@GNURT5") = 0
                        dr.Item("@CARICINS") = 0
                    Else
                        ' intIslem changes only on this final pass, so every component row is sent
                        ' to IsEmriHarHazirlik with 0 and the product row with 1.
                        intIslem = 1
                        ' The product quantity is checked only after all components have passed
                        ' their depot and price checks.
                        If Not UrunMiktarKontrol(False) Then
                            Cursor.Current = Cursors.Default
                            frmStatusMessage.Hide()
                            Return False
                        End If

                        dr.Item("@TIP") = 0
                        dr.Item("@EVRAKTIP") = 12
                        dr.Item("@KAYNAKDEPO") = 1
                        dr.Item("@HEDEFDEPO") = cmbSevkDepo.SelectedValue

                        dr.Item("@SATIRNO") = 0
                        dr.Item("@STOKKODU") = mstrUrunKodu
                        dr.Item("@PARTI") = txtUrunParti.Text.Trim
                        dr.Item("@LOT") = 0

                        ' The conversion follows the current culture. The text box filter below
                        ' treats the comma as the decimal mark. Text that does not convert throws,
                        ' and the outer Catch reports it.
                        dr.Item("@MIKTAR") = Convert.ToDouble(txtUrunMiktar.Text)
                        ' The product's stock amount equals the sum of all component amounts
                        ' collected above. Overhead costs are added only on the accounting side.
                        dr.Item("@TUTAR") = mdblUretimeSevkToplam
                        ' Indexes 0 to 4 fill the five STDIS or PARSTDIS fields and indexes 5 to 9
                        ' fill the GNURT or PARGNURT fields. This is the same 0 to 9 range the
                        ' expense loop below uses.
                        dr.Item("@PARSTDIS1") = mdblMalParam(0)
                        dr.Item("@PARSTDIS2") = mdblMalParam(1)
                        dr.Item("@PARSTDIS3") = mdblMalParam(2)
                        dr.Item("@PARSTDIS4") = mdblMalParam(3)
                        dr.Item("@PARSTDIS5") = mdblMalParam(4)
                        dr.Item("@PARGNURT1") = mdblMalParam(5)
                        dr.Item("@PARGNURT2") = mdblMalParam(6)
                        dr.Item("@PARGNURT3") = mdblMalParam(7)
                        dr.Item("@PARGNURT4") = mdblMalParam(8)
                        dr.Item("@PARGNURT5") = mdblMalParam(9)
                        dr.Item("@STDIS1") = mdblMalCarpan(0)
                        dr.Item("@STDIS2") = mdblMalCarpan(1)
                        dr.Item("@STDIS3") = mdblMalCarpan(2)
                        dr.Item("@STDIS4") = mdblMalCarpan(3)
                        dr.Item("@STDIS5") = mdblMalCarpan(4)
                        dr.Item("@GNURT1") = mdblMalCarpan(5)
                        dr.Item("@GNURT2") = mdblMalCarpan(6)
                        dr.Item("@GNURT3") = mdblMalCarpan(7)
                        dr.Item("@GNURT4") = mdblMalCarpan(8)
                        dr.Item("@GNURT5") = mdblMalCarpan(9)
                        dr.Item("@CARICINS") = 0
                    End If
                    ' The stock row is added before the work-order and voucher rows. If a later
                    ' step fails, this row is already in the table when False is returned.
                    .Rows.Add(dr)

                    ' The work-order row receives the quantity and amount just written to the
                    ' stock row. For the product, that amount is the material total without
                    ' overhead.
                    If Not IsEmriHarHazirlik(intIslem, dr.Item("@STOKKODU"), dr.Item("@MIKTAR"), dr.Item("@TUTAR")) Then Return False

                    If i < mdsListe.Tables(0).Rows.Count Then
                        'Üretime hammadde sevkinde ürün stok muhasebe hesabındaki ürün tutarı yansıtır.
                        Dim strMuhStok As String = mdsListe.Tables(0).Rows(i).Item("MUHHESAP")
                        ' The item's subaccount code is read here because it forms the second half
                        ' of the accumulation account used in the second voucher line.
                        Dim strStok As String = mdsListe.Tables(0).Rows(i).Item("ARTIKEL")

                        ' Each component makes a balanced pair on the transfer voucher. For an
                        ' amount of 10, the item's own account gets -10 and the accumulation
                        ' subaccount gets +10, with quantities signed the same way.
                        If Not MuhFisHazirlik(strMuhStok, mintUretimeSevkFisSiraNo, dr.Item("@MIKTAR") * -1, _
                                               dr.Item("@TUTAR") * -1, dr.Item("@STOKKODU")) Then Return False

                        ' The accumulation account is the prefix and the item subaccount joined
                        ' with a dot, so a prefix "A" and a subaccount "B" give "A.B".
                        strMuhStok = mstrMuhStokBirikim & "." & strStok

                        If Not MuhFisHazirlik(strMuhStok, mintUretimeSevkFisSiraNo, dr.Item("@MIKTAR"), _
                                              dr.Item("@TUTAR"), dr.Item("@STOKKODU")) Then Return False
                    Else
                        'Üretilen mamul ürün stokları yansıtılır.
                        Dim dblToplam As Double
                        Dim dblMuhTutar As Double
                        Dim dblDepoTutar As Double

                        dblToplam = 0
                        dblMuhTutar = 0
                        ' The depot value is the material total plus the unit work and production
                        ' costs times the quantity. For example, 100 + (2 + 3) × 10 gives 150.
                        dblDepoTutar = dr.Item("@TUTAR") + ((mdblBirimMasrafIs + mdblBirimMasrafUrt) * dr.Item("@MIKTAR")) 'Depodaki tutarı hesaplanıyor.

                        ' A copy is kept because dblDepoTutar is reused inside the expense loop.
                        ' This value is the debit side that the rounding check compares against.
                        dblMuhTutar = dblDepoTutar

                        'Ana mamul bedeli
                        If Not MuhFisHazirlik(mstrUrunMuhKod, mintUrunGirisFisSiraNo, dr.Item("@MIKTAR"), _
                                              dblDepoTutar, dr.Item("@STOKKODU")) Then Return False

                        ' dblToplam collects the credit side. It starts with the material total,
                        ' and each expense line is added to it.
                        dblToplam += dr.Item("@TUTAR")

                        'Stok yansıtma hesabı
                        If Not MuhFisHazirlik(mstrMuhStokYansitma, mintUrunGirisFisSiraNo, dr.Item("@MIKTAR") * -1, _
                                              dr.Item("@TUTAR") * -1, dr.Item("@STOKKODU")) Then Return False

                        'Üretim maliyeti masrafları yansıtılır
                        For j As Integer = 0 To 9
                            ' Each expense is its parameter times its multiplier times the product
                            ' quantity. For example, 0.5 × 2 × 10 gives 10.
                            dblDepoTutar = mdblMalParam(j) * mdblMalCarpan(j) * dr.Item("@MIKTAR")
                            dblToplam += dblDepoTutar

                            ' Because AndAlso short-circuits, a zero expense is still added to the
                            ' total but writes no voucher row.
                            If dblDepoTutar <> 0 AndAlso Not MuhFisHazirlik(mstrMuhHesap(j), mintUrunGirisFisSiraNo, dr.Item("@MIKTAR") * -1, _
                                                                            dblDepoTutar * -1, dr.Item("@STOKKODU")) Then Return False
                        Next j

                        'Muhasebeye aktarılacak mamul toplam tutarı ile üretim maliyeti masrafların toplamı arasındaki
                        'fark kadar yevmiyeye yuvarlama yapılır.

                        Dim dblFark As Double
                        ' Both sides are rounded to 3 decimals before subtracting. A positive
                        ' difference goes to the credit rounding account, negated. A negative
                        ' difference goes to the debit rounding account, negated too. A zero
                        ' difference writes nothing. These rows have quantity 0.
                        dblFark = CDbl(FormatNumber(dblMuhTutar, 3)) - CDbl(FormatNumber(dblToplam, 3))

                        ' With a debit side of 150.0004 and a credit side of 149.999, the rounded
                        ' values are 150.000 and 149.999. The difference of 0.001 goes to the
                        ' credit rounding account as -0.001, so the voucher nets to zero.
                        If dblFark > 0 Then
                            If Not MuhFisHazirlik(mstrAlacakYuvarlama, mintUrunGirisFisSiraNo, 0, _
                                                  dblFark * -1, dr.Item("@STOKKODU")) Then Return False
                        ElseIf dblFark < 0 Then
                            If Not MuhFisHazirlik(mstrBorcYuvarlama, mintUrunGirisFisSiraNo, 0, _
                                                  dblFark * -1, dr.Item("@STOKKODU")) Then Return False
                        End If
                    End If
                End With
            Next i

            ' True is reached only after every component and the product have written their stock,
            ' work-order and voucher rows.
            Return True
        Catch ex As Exception
            frmStatusMessage.Hide()
            ' Any exception in the loop is caught here, including failed conversions or a missing
            ' column. It hides the status window, shows the block name, and returns False.
            MsgBox("Hata! Blok:StokHarHazirlik" & vbNewLine & _
                   "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try
    End Function
    '''-------------------------------------------------------------------------------
    ''' <summary>
    '''   Stok hareketi fişine ait iş emri hareketi hazırlar
    ''' </summary>
    ''' <param name="bytUrun">Yazılacak stok hareketi ham metaryal (0) mı yoksa ürün (1) mü? </param>
    ''' <param name="strStkKodu">İlgili fişe ait stok kodu </param>
    ''' <param name="dblMiktar">İlgili fişe ait stok miktarı </param>
    ''' <param name="dblTutar">İlgili fişe ait stok tutarı</param>
    ''' <returns>True </returns>
    '''-------------------------------------------------------------------------------
    Private Function IsEmriHarHazirlik(ByVal bytUrun As Byte, ByVal strStkKodu As String, ByVal dblMiktar As Double, _
                                       ByVal dblTutar As Double) As Boolean
        Dim dr As DataRow 'Satır nesnesi
        Dim i As Integer

        Try
            i = 0
            With mdsIsEmriHar.Tables(0)
                ' One work-order row is appended for each call. The two main cost values are
                ' copied from form fields unchanged into every row of a run.
                dr = .NewRow
                dr.Item("@FIRMANO") = pintFirmaNo
                dr.Item("@ISEMRIKOD") = lblTxtIsEmri.Text
                dr.Item("@STOKKODU") = strStkKodu
                dr.Item("@MIKTAR") = dblMiktar
                dr.Item("@DEGER0") = dblTutar
                ' StokHarHazirlik passes 0 for component rows and 1 for the product row.
                dr.Item("@URUN") = bytUrun
                dr.Item("@ISMALIYETANA") = mdblIsMalAna
                dr.Item("@URTMALIYETANA") = mdblUrtMalAna
                dr.Item("@USERNO") = pintUserNo

                .Rows.Add(dr)
            End With

            Return True
        Catch ex As Exception
            frmStatusMessage.Hide()
            MsgBox("Hata! Blok:IsEmriHarHazirlik" & vbNewLine & _
                   "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try
    End Function

    '''-------------------------------------------------------------------------------
    ''' <summary>
    '''   Stok hareketinde kullanılan muhasebe fişini hazırlar
    ''' </summary>
    ''' <param name="strHesap">Muhasebe hesabı</param>
    ''' <param name="intFisSiraNo">Muhasebe fişi sıra no</param>
    ''' <param name="dblMiktar">Muhasebe fişi hareketi miktarı</param>
    ''' <param name="dblTutar">Muhasebe fişi hareketi tutarı</param>
    ''' <param name="strStkKodu">Muhasebe hareketine ait stok kodu</param>
    ''' <returns>True </returns>
    '''-------------------------------------------------------------------------------
    Private Function MuhFisHazirlik(ByVal strHesap As String, ByVal intFisSiraNo As Integer, ByVal dblMiktar As Double, _
                                    ByVal dblTutar As Double, ByVal strStkKodu As String) As Boolean
        Dim dr As DataRow 'Satır nesnesi
        Dim strSeri As String 'Fişe ait evrak serisi

        Try
            ' This series is computed the same way as in StokHarHazirlik, so voucher rows point to
            ' the matching stock series for the same date.
            strSeri = Format(dtpTarih.Value.Day, "0#") & Format(dtpTarih.Value.Month, "0#")

            With mdsMuhFis.Tables(0)
                dr = .NewRow
                dr.Item("@FIRMANO") = pintFirmaNo
                ' The year comes from a string and is converted to an integer here. Non-numeric
                ' text throws and is reported by the Catch below.
                dr.Item("@YIL") = CInt(pstrYil)
                dr.Item("@HARTARIH") = dtpTarih.Value.Date
                ' The sequence number keeps the two vouchers of a run apart. Component transfers
                ' use mintUretimeSevkFisSiraNo and product entries use mintUrunGirisFisSiraNo,
                ' while both share the journal number below.
                dr.Item("@FISSIRANO") = intFisSiraNo
                dr.Item("@HESAP") = strHesap
                dr.Item("@YEVMIYENO") = mintYevmiyeNo
                dr.Item("@MIKTAR") = dblMiktar
                dr.Item("@TUTAR") = dblTutar
                dr.Item("@STOKHARRECNO") = 0
                dr.Item("@STOKHARSERI") = strSeri
                dr.Item("@STOKHARSIRA") = 0
                dr.Item("@STOKKODU") = strStkKodu
                ' The product quantity is re-read from the text box for every voucher row and
                ' formatted with four decimals, so all rows of a run carry the same value.
                dr.Item("@URUNMIKTAR") = FormatNumber(Convert.ToDouble(txtUrunMiktar.Text), 4)
                dr.Item("@USERNO") = pintUserNo

                .Rows.Add(dr)
            End With

            Return True
        Catch ex As Exception
            frmStatusMessage.Hide()
            MsgBox("Hata! Blok:MuhFisHazirlik" & vbNewLine & _
                   "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try
    End Function

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Dim index As Integer

        index = TabControl1.SelectedIndex

        ' Each time the second tab is opened, the header check runs again. Its result decides
        ' whether the add-to-list panel is usable, and focus moves to the barcode box.
        If index = 1 Then
            mblnKontrolEvrakAnaBaslik = KontrolEvrakAnaBaslik()
            pnlListeyeEkle.Enabled = mblnKontrolEvrakAnaBaslik
            txtBarkod.Focus()
        End If
    End Sub
    Private Sub grdListe_CurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs) Handles grdListe.CurrentCellChanged
        ' Clicking any cell selects its whole row. This enables editing and deleting, which both
        ' act on the current row.
        grdListe.Select(grdListe.CurrentCell.RowNumber)
        btnDuzelt.Enabled = True
        btnSatirSil.Enabled = True
    End Sub
    Private Sub btnSatirSil_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSatirSil.Click
        Button_SatirSil()
    End Sub
    Private Sub Button_SatirSil()
        Cursor.Current = Cursors.Default
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim intIndex As Integer = grdListe.CurrentRowIndex
            Dim strSatirNo As String
            Dim strStokAdi As String
            Dim ArrPrimaryKey() As Object

            ' Grid column 1 holds the line number and column 2 the stock name. With lot tracking
            ' on, columns 7 and 8 hold the lot code and lot number.
            strSatirNo = CStr(grdListe.Item(intIndex, 1))
            strStokAdi = CStr(grdListe.Item(intIndex, 2))

            If pblnPartiLotTakip Then
                mstrPartiKodu = CStr(grdListe.Item(intIndex, 7))
                mintLotNo = CInt(grdListe.Item(intIndex, 8))
            Else
                mstrPartiKodu = ""
                mintLotNo = 0
            End If

            ReDim ArrPrimaryKey(2)
            ArrPrimaryKey(0) = strSatirNo
            ArrPrimaryKey(1) = mstrPartiKodu
            ArrPrimaryKey(2) = mintLotNo

            ' The list key is (row no, lot code, lot no). Without lot tracking the key uses "" and
            ' 0, so only rows stored with those values match. If nothing matches, Find returns
            ' Nothing, the exception is reported and the form is cleared.
            mdsListe.Tables(0).Rows.Find(ArrPrimaryKey).Delete()
            ' AcceptChanges removes the deleted row from the table outright, so it is gone before
            ' the total is recalculated.
            mdsListe.AcceptChanges()
            lblToplam.Text = ToplamMiktar()
            MsgBox(strStokAdi & " silindi!", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "BİLGİ")
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:Button_SatirSil" & vbNewLine & _
                   "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try

        ' The barcode fields are cleared after a successful delete and after a failed one.
        BarkodTemizle()
        Cursor.Current = Cursors.Default
    End Sub
    Private Sub btnDuzelt_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDuzelt.Click
        Button_Duzelt()
    End Sub
    Private Sub Button_Duzelt()
        Try
            Cursor.Current = Cursors.WaitCursor
            ' The edit flag is set before the stock lookup. BarkoddanStokGetir can leave it
            ' cleared, and the check after the call then skips showing the edit panel.
            mblnDuzelt = True
            Dim intIndex As Integer = grdListe.CurrentRowIndex

            ' The grid row is copied back into the entry fields: column 0 is the source depot,
            ' column 1 the barcode and column 5 the quantity.
            cmbCikisDepo.SelectedValue = grdListe.Item(intIndex, 0)
            txtBarkod.Text = CStr(grdListe.Item(intIndex, 1))
            txtMiktar.Text = CStr(grdListe.Item(intIndex, 5))
            If pblnPartiLotTakip Then
                txtParti.Text = CStr(grdListe.Item(intIndex, 7))
                txtLot.Text = CStr(grdListe.Item(intIndex, 8))
                mstrPartiKodu = txtParti.Text
                ' A lot number that is not an integer throws here, and the Catch clears the
                ' barcode fields instead of entering edit mode.
                mintLotNo = CInt(txtLot.Text)
            End If
            BarkoddanStokGetir()
            If Not mblnDuzelt Then Exit Try
            pnlMiktar.Visible = True
            ' The add button's caption is changed so the same button serves the update.
            btnEkle.Text = "Gncll"
            txtMiktar.Focus()
        Catch ex As Exception
            BarkodTemizle()
        End Try
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnBarkodTemizle_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBarkodTemizle.Click
        BarkodTemizle()
    End Sub

    Private Sub txtUrunMiktar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUrunMiktar.TextChanged
        With txtUrunMiktar
            ' An empty box or a lone comma is replaced with "1", which is then selected so the
            ' next keystroke overwrites it. Setting Text raises this handler again, and that
            ' second pass leaves "1" unchanged.
            If .TextLength = 0 Or .Text = "," Then
                .Text = 1
                .Select(0, 1)
            End If
            ' A two-character entry without a comma that starts with zero loses the zero, so "05"
            ' becomes "5". An entry such as "0," is left alone.
            If .Text.IndexOf(",") < 0 And .TextLength = 2 And .Text.StartsWith("0") Then
                .Text = .Text.Substring(1)
                .Select(1, 0)
            End If
            ' If there is a second comma, the last character is dropped. For example, "1,2,"
            ' becomes "1,2".
            If .Text.IndexOf(",") <> .Text.LastIndexOf(",") Then
                .Text = .Text.Substring(0, Len(.Text) - 1)
                .Select(.TextLength, 0)
            End If
        End With
    End Sub

    Private Sub btnYazdir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnYazdir.Click
        Button_Yazdir(False)
    End Sub
    Private Function Button_Yazdir(ByVal blnOtomatik As Boolean) As Boolean
        Cursor.Current = Cursors.WaitCursor

        'Yazdırma yapılmadan önce, kullanıcının "Otomatik Yazdır" parametresinin değeri okunur.
        KullaniciParametreAl()

        ' An automatic call returns True without printing when the print-immediately parameter is
        ' off. The parameter is re-read just above, so a change takes effect at once.
        If blnOtomatik And Not pblnParamHemenYazdir Then
            'Eğer, Otomatik Yazdır parametresi "yuvarlak 1" olmadan, 
            'fişi yazdır diye gelen çağırı varsa, fişin yazdırılması olmadan, yazdırılıyor mesajı verilir.
            Return True
        Else
            'Eğer Otomatik yazdır parametresi "yuvarlak 1" olma şartıyla gelen bir çağırı ise ekranda 'İşlem Tamamlandı Yazıcıya Gönderiliyor mesajı verilir.
            'Eğer, otomatik olmayan ve yazdır diye gelen çağırı ise, Yazıcıya gönderiliyor mesajı verilir.
            If blnOtomatik Then frmStatusMessage.Show("İşlem tamamlandı." & vbNewLine & _
                                                      "Yazıcıya gönderiliyor...")

            Try
                Dim strForName As String = ""
                ' The four values line up by position with the names joined by "|" below, giving
                ' "KULLANICI|FIRMAADI|EANISEMRI|@ISEMRI".
                Dim objPrmDegerler(3) As Object

                strForName = strForName & "KULLANICI"
                objPrmDegerler(0) = pstrUserName

                strForName = strForName & "|FIRMAADI"
                objPrmDegerler(1) = pstrFirma

                strForName = strForName & "|EANISEMRI"
                ' The barcode value is built by passing the work-order code with a "26" prefix to
                ' EAN13.
                objPrmDegerler(2) = EAN13("26" & lblTxtIsEmri.Text)

                strForName = strForName & "|@ISEMRI"
                objPrmDegerler(3) = lblTxtIsEmri.Text

                ' A failed report run and a thrown exception both log the document event with 7 as
                ' the second argument. Only a successful run logs it with 6.
                If Not RaporCrystal_2("rpt_UrunTeslim.rpt", strForName, pstrParamCurrentPrinter, 1, objPrmDegerler) Then
                    EvrakHareketleri(5, 7, lblTxtIsEmri.Text, CInt(lblTxtEvrakNo.Text), lblTxtEvrakSeri.Text, "")
                    Cursor.Current = Cursors.Default
                    Return False
                End If

                EvrakHareketleri(5, 6, lblTxtIsEmri.Text, CInt(lblTxtEvrakNo.Text), lblTxtEvrakSeri.Text, "")
                Cursor.Current = Cursors.Default

                frmStatusMessage.Hide()
                MsgBox("Yazıcıya gönderildi.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "BİLGİ")
                Return True
            Catch ex As Exception
                EvrakHareketleri(5, 7, lblTxtIsEmri.Text, CInt(lblTxtEvrakNo.Text), lblTxtEvrakSeri.Text, "")
                Cursor.Current = Cursors.Default
                frmStatusMessage.Hide()
                ' The error box appears only for manual prints, so an automatic print after saving
                ' fails without a message.
                If Not blnOtomatik Then
                    MsgBox("Hata! Blok:Button_Yazdir " & vbNewLine & _
                    "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
                End If
                Return False
            End Try
        End If
    End Function

    Private Sub dtpTarih_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles dtpTarih.KeyDown
        ' The Enter key moves focus along the header fields: from the date to the dispatch depot,
        ' then to the product barcode.
        If e.KeyCode = Keys.Enter Then
            cmbSevkDepo.Focus()
        End If
    End Sub
    Private Sub cmbSevkDepo_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles cmbSevkDepo.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtUrunBarkod.Focus()
        End If
    End Sub

    Private Sub btnIptal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnIptal.Click
        Button_Iptal()
    End Sub
End Class
End Namespace
