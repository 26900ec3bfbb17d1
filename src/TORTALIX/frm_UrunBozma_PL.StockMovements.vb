' Prepares a product-breakdown document on a handheld form and turns it into stock and accounting
' rows. UretimGetir checks the product quantity and lot, pulls the product's production record
' from the web service and merges it into mdsListe. It also sets mdblUrunMiktar, which the costing
' later relies on, so it must run before StokHarHazirlik. StokHarHazirlik prices every list row,
' spreads the product's cost over the rows and writes one stock-movement row per list row plus one
' for the main product into mdsStokHar. For each stock row it calls MuhFisHazirlik, which adds a
' matching voucher row to mdsMuhFis. Key and TextChanged handlers move focus with Enter, toggle
' the input panel with Escape and keep the quantity boxes to a single-comma decimal.
Imports System.Data.SqlServerCe

Namespace TORTALIX
Partial Public Class frm_UrunBozma_PL
    Inherits System.Windows.Forms.Form

    'Stok hareketi tablosuna eklemek için data hazırlama işlemleri
    Private Function StokHarHazirlik() As Boolean
        ' Returns False when a unit price cannot be found, when a voucher row fails or when any
        ' exception occurs; every failure path hides frmStatusMessage and resets the cursor.
        ' Callers should use mdsStokHar and mdsMuhFis only after a True result.
        Try
            ' Both output tables are emptied first, so running the method again rebuilds the
            ' document instead of appending to the previous attempt.
            mdsStokHar.Tables(0).Rows.Clear()
            mdsMuhFis.Tables(0).Rows.Clear()

            Dim i, y, z As Integer
            Dim dblBirimFiyat(), dblCinsMaliyet() As Double
            Dim dblToplamMaliyet, dblTopUretimCinsMaliyet, dblTopYanCinsMaliyet, dblUretimFiyat As Double
            Dim mblnUretimCins, mblnYanCins As Boolean
            Dim dblStokFiyat As Double
            Dim dblTopHazirlikCinsMaliyet As Double
            Dim drStokHar As DataRow
            Dim strMuhKodu As String

            dblToplamMaliyet = 0
            dblTopUretimCinsMaliyet = 0
            mblnUretimCins = False
            mblnYanCins = False
            dblTopYanCinsMaliyet = 0
            dblUretimFiyat = 0

            'Ürüne hangi cinsteki maliyet yansıtılacağını belirliyoruz
            If chkTamUrunBozma.Checked = False Then
                'Bozulacak ürünlerin içinde ana ürün cinsinde ürün varsa
                For i = 0 To mdsListe.Tables(0).Rows.Count - 1
                    ' The first row with CINS 4 sets mblnUretimCins. The two flags decide which
                    ' rows are priced directly and which only share the leftover cost later.
                    If mdsListe.Tables(0).Rows(i).Item("CINS") = 4 Then
                        mblnUretimCins = True
                        Exit For
                    End If
                Next
                ' The search for CINS 2, 3 or 5 runs only when no CINS 4 row exists. When
                ' chkTamUrunBozma is checked, neither search runs, so both flags stay False and
                ' every row takes the final Else branch below.
                If mblnUretimCins = False Then
                    'Bozulacak ürünlerin içinde ana ürün cinsinde ürün yoksa ve içlerinde yarı mamul, ambalaj veya işçilik cinsinde ürün varsa
                    For i = 0 To mdsListe.Tables(0).Rows.Count - 1
                        Select Case mdsListe.Tables(0).Rows(i).Item("CINS")
                            Case 2, 3, 5
                                mblnYanCins = True
                                Exit For
                        End Select
                    Next
                End If
            End If

            ' ReDim zeroes both arrays. A row that never receives a value keeps 0 there, and the
            ' redistribution step relies on that zero.
            ReDim dblBirimFiyat(mdsListe.Tables(0).Rows.Count - 1)
            ReDim dblCinsMaliyet(mdsListe.Tables(0).Rows.Count - 1)

            'Bozulacak ürünlerin maliyetlerini buluyoruz
            For y = 0 To mdsListe.Tables(0).Rows.Count - 1
                ' BirimFiyatHesapla returns -1 to signal failure, so the whole preparation stops.
                ' At this point nothing has been written to mdsStokHar yet.
                dblStokFiyat = BirimFiyatHesapla(mdsListe.Tables(0).Rows(y).Item("STOK KODU"), dtpTarih.Value.Date) 'bozulacak ürünün birim fiyatını al
                If dblStokFiyat = -1 Then
                    Cursor.Current = Cursors.Default
                    frmStatusMessage.Hide()
                    Return False
                End If

                ' dblBirimFiyat(y) holds the unit price that goes onto the stock row.
                ' dblCinsMaliyet(y) holds the price used only to weight this row's share of the
                ' leftover cost.
                dblBirimFiyat(y) = 0
                ' With a CINS 4 row present, rows other than CINS 4 are priced directly and add to
                ' the production total. CINS 4 rows keep a 0 unit price and feed the side total
                ' instead. For example, a component at 5 with quantity 6 adds 30 to
                ' dblTopUretimCinsMaliyet.
                If mblnUretimCins = True Then
                    'Ana ürün cinsinde ürün varsa
                    If mdsListe.Tables(0).Rows(y).Item("CINS") <> 4 Then
                        dblBirimFiyat(y) = dblStokFiyat
                        dblTopUretimCinsMaliyet = dblTopUretimCinsMaliyet + (dblStokFiyat * mdsListe.Tables(0).Rows(y).Item("MIKTAR"))
                    Else
                        dblCinsMaliyet(y) = dblStokFiyat
                        dblTopYanCinsMaliyet = dblTopYanCinsMaliyet + (dblStokFiyat * mdsListe.Tables(0).Rows(y).Item("MIKTAR"))
                    End If
                ElseIf mblnYanCins = True Then
                    'Ana ürün cinsinde ürün yoksa
                    'yarı mamul, ambalaj veya işçilik cinsinde ürün varsa
                    Select Case mdsListe.Tables(0).Rows(y).Item("CINS")
                        ' Without CINS 4, the CINS 2, 3 and 5 rows become the side rows that share
                        ' the leftover cost. Every other row is priced directly.
                        Case 2, 3, 5
                            dblCinsMaliyet(y) = dblStokFiyat
                            dblTopYanCinsMaliyet = dblTopYanCinsMaliyet + (dblStokFiyat * mdsListe.Tables(0).Rows(y).Item("MIKTAR"))
                        Case Else
                            dblBirimFiyat(y) = dblStokFiyat
                            dblTopUretimCinsMaliyet = dblTopUretimCinsMaliyet + (dblStokFiyat * mdsListe.Tables(0).Rows(y).Item("MIKTAR"))
                    End Select
                Else
                    'Ana ürün ve yarımamul cinsinde ürün yoksa
                    dblCinsMaliyet(y) = dblStokFiyat
                    ' In this branch each row is both priced and counted in both totals, so the
                    ' two totals end up equal. The redistribution step below then finds no
                    ' zero-priced row to fill, except a row whose own price is 0.
                    dblTopYanCinsMaliyet = dblTopYanCinsMaliyet + (dblStokFiyat * mdsListe.Tables(0).Rows(y).Item("MIKTAR"))
                    dblBirimFiyat(y) = dblStokFiyat
                    dblTopUretimCinsMaliyet = dblTopUretimCinsMaliyet + (dblStokFiyat * mdsListe.Tables(0).Rows(y).Item("MIKTAR"))
                End If
            Next

            'Ürüne yansıtılacak maliyet buluyoruz
            If chkTamUrunBozma.Checked = True Then
                ' A full breakdown values the produced item at exactly the sum of its components,
                ' so nothing is redistributed.
                dblToplamMaliyet = dblTopUretimCinsMaliyet
            Else
                ' Otherwise the product is valued at its own unit price times mdblUrunMiktar, the
                ' quantity parsed in UretimGetir.
                dblUretimFiyat = BirimFiyatHesapla(mstrUrunKodu, dtpTarih.Value.Date)

                If dblUretimFiyat = -1 Then
                    Cursor.Current = Cursors.Default
                    frmStatusMessage.Hide()
                    Return False
                Else
                    dblToplamMaliyet = dblUretimFiyat * mdblUrunMiktar
                    ' The remainder is the product cost that the directly priced rows do not
                    ' cover. For example, a product price of 10 times quantity 5 gives 50; with
                    ' priced components worth 30, 20 is left to spread.
                    dblTopHazirlikCinsMaliyet = dblToplamMaliyet - dblTopUretimCinsMaliyet

                    'ürün maliyetimiz üretim cinsi ve alt cinsler eşleşmiyorsa
                    If dblTopHazirlikCinsMaliyet <> 0 Then
                        'ürün maliyetimizi yansıtmak için gerekirse hazırlık cinsine maliyet atıyoruz
                        For z = 0 To mdsListe.Tables(0).Rows.Count - 1
                            ' Only rows still at a unit price of 0 receive a share. Each share is
                            ' that row's dblCinsMaliyet divided by the side total, times the
                            ' remainder. Example: side rows A (price 2, quantity 3, worth 6) and B
                            ' (price 4, quantity 1, worth 4) give a side total of 10. A's unit
                            ' price becomes 2/10*20 = 4, so its amount is 12; B's becomes 8, so
                            ' its amount is 8. Together they make up the 20.
                            If dblBirimFiyat(z) = 0 Then
                                If dblTopYanCinsMaliyet <> 0 Then
                                    dblBirimFiyat(z) = (dblCinsMaliyet(z) / dblTopYanCinsMaliyet * dblTopHazirlikCinsMaliyet)
                                Else
                                    ' When the side total is 0, every zero-priced row gets the
                                    ' whole remainder as its unit price rather than a split of it.
                                    dblBirimFiyat(z) = dblTopHazirlikCinsMaliyet
                                End If
                            End If
                        Next
                    End If
                End If
            End If

            'Malzeme bozma: ana ürün ve hazırlık cinsi daha sonra diğer cinsler cinsi şeklinde yazılacak
            For i = 0 To mdsListe.Tables(0).Rows.Count
                ' The loop runs one index past the last list row. Indexes 0 to Count-1 write the
                ' consumed components, and index Count writes the produced main product, so three
                ' list rows give four stock rows with the product last.
                drStokHar = mdsStokHar.Tables(0).NewRow
                drStokHar.Item("@FIRMANO") = pintFirmaNo
                drStokHar.Item("@SERI") = "VRM"
                ' Series, document number, type 6 and the dates are the same on every row of this
                ' document. Only the fields set in the If/Else below differ per row.
                drStokHar.Item("@EVRAKNO") = 0
                drStokHar.Item("@CINS") = 3 ' Üretimde üretim cinsi 4 kabul ediliyor
                drStokHar.Item("@NORMALIADE") = 0
                drStokHar.Item("@EVRAKTIP") = 6 'Ürün Bozma
                drStokHar.Item("@HARTARIH") = dtpTarih.Value.Date
                drStokHar.Item("@BELGENO") = ""
                drStokHar.Item("@BELGETARIHI") = dtpTarih.Value.Date
                drStokHar.Item("@HEDEFDEPO") = cmbDepo.SelectedValue
                drStokHar.Item("@USERNO") = pintUserNo
                drStokHar.Item("@ACIKLAMA") = ""
                ' The main product row takes its source depot from the combo box, its parti from
                ' txtUrunParti and its lot from that box's Tag. Its amount is the total product
                ' cost computed above, and it uses line number 0.
                If i = mdsListe.Tables(0).Rows.Count Then
                    drStokHar.Item("@TIP") = 1 ' Ana ürün oluşuyor
                    drStokHar.Item("@KAYNAKDEPO") = cmbDepo.SelectedValue
                    drStokHar.Item("@PARTI") = txtUrunParti.Text.Trim.ToUpper
                    drStokHar.Item("@LOT") = txtUrunParti.Tag
                    drStokHar.Item("@SATIRNO") = 0
                    drStokHar.Item("@STOKKODU") = mstrUrunKodu
                    drStokHar.Item("@MIKTAR") = mdblUrunMiktar
                    drStokHar.Item("@TUTAR") = dblToplamMaliyet
                Else
                    ' A component row takes its parti, lot, stock code and quantity from the list
                    ' row. Its line number is its list index plus 1, and its amount is its final
                    ' unit price times quantity.
                    drStokHar.Item("@TIP") = 0 ' Alt ürün kullanılıyor
                    drStokHar.Item("@KAYNAKDEPO") = 1
                    drStokHar.Item("@PARTI") = mdsListe.Tables(0).Rows(i).Item("PARTI KODU")
                    drStokHar.Item("@LOT") = mdsListe.Tables(0).Rows(i).Item("LOT NO")
                    drStokHar.Item("@STOKKODU") = mdsListe.Tables(0).Rows(i).Item("STOK KODU")
                    drStokHar.Item("@SATIRNO") = i + 1
                    drStokHar.Item("@MIKTAR") = mdsListe.Tables(0).Rows(i).Item("MIKTAR")
                    drStokHar.Item("@TUTAR") = dblBirimFiyat(i) * drStokHar.Item("@MIKTAR")
                End If
                ' Each stock row is followed by one voucher row. The main product uses
                ' mstrUrunMuhKod with quantity and amount negated, while components use their own
                ' MUHHESAP with positive values. In the worked example, the components give
                ' 30+12+8 = 50 against -50 for the product.
                mdsStokHar.Tables(0).Rows.Add(drStokHar)

                'Muhasebe fişine kayıt yapılıyor
                If i = mdsListe.Tables(0).Rows.Count Then
                    'Toplu yarı mamul ve ambalaj da muhaeseleşmesi halinde bunların kodlarını al ve fiş kes
                    If Not MuhFisHazirlik(mstrUrunMuhKod, mintMuhFisSiraNo, drStokHar.Item("@MIKTAR") * -1, drStokHar.Item("@TUTAR") * -1, drStokHar.Item("@STOKKODU"), 6) Then
                        ' MuhFisHazirlik has already shown its own error message. The rows added
                        ' so far stay in both tables until the next call clears them.
                        Return False
                    End If
                Else
                    strMuhKodu = (mdsListe.Tables(0).Rows(i).Item("MUHHESAP"))
                    If Not MuhFisHazirlik(strMuhKodu, mintMuhFisSiraNo, drStokHar.Item("@MIKTAR"), drStokHar.Item("@TUTAR"), drStokHar.Item("@STOKKODU"), 6) Then
                        Return False
                    End If
                End If
            Next

            Return True
        Catch ex As Exception
            frmStatusMessage.Hide()
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:StokHarHazirlik" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try
    End Function

    'sarf muhasebe fişine ekleme yapar
    Private Function MuhFisHazirlik(ByVal strHesap As String, _
    ByVal intFisSiraNo As Integer, _
    ByVal dblMiktar As Double, _
    ByVal dblTutar As Double, _
    ByVal strStkKodu As String, _
    ByVal intEvrakTip As Integer) As Boolean

        ' Appends a single voucher row to mdsMuhFis, copying the given account, sequence number,
        ' quantity, amount, stock code and document type. Journal number, stock record number and
        ' stock line are written as 0. Returns False after showing a message if any assignment or
        ' the add throws.
        Try
            Dim drMuhFis As DataRow

            With mdsMuhFis.Tables(0)
                drMuhFis = .NewRow

                drMuhFis.Item("@FIRMANO") = pintFirmaNo
                ' CInt throws if pstrYil is not numeric; the Catch below turns that into a message
                ' and a False result.
                drMuhFis.Item("@YIL") = CInt(pstrYil)
                drMuhFis.Item("@HARTARIH") = dtpTarih.Value.Date
                drMuhFis.Item("@FISSIRANO") = intFisSiraNo
                drMuhFis.Item("@HESAP") = strHesap
                drMuhFis.Item("@YEVMIYENO") = 0
                drMuhFis.Item("@MIKTAR") = dblMiktar
                drMuhFis.Item("@TUTAR") = dblTutar
                drMuhFis.Item("@STOKHARRECNO") = 0
                drMuhFis.Item("@STOKHAREVRAKTIP") = intEvrakTip
                drMuhFis.Item("@STOKHARSERI") = "VRM"
                drMuhFis.Item("@STOKHARSIRA") = 0
                drMuhFis.Item("@STOKKODU") = strStkKodu
                drMuhFis.Item("@URUNMIKTAR") = 0
                drMuhFis.Item("@USERNO") = pintUserNo

                .Rows.Add(drMuhFis)
            End With

            Return True
        Catch ex As Exception
            frmStatusMessage.Hide()
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:MuhFisHazirlik" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try
    End Function

    'Barkod değeri listenin ürünler tablosuna eklenir
    Private Sub ListeyeEkle()
        ' Adds the item currently looked up by barcode to mdsListe, or updates the existing row
        ' that has the same barcode, parti and lot. BarkodTemizle runs afterwards even if an error
        ' is caught.
        Try
            Dim drListe As DataRow
            Dim blnKayitVar As Boolean
            Dim strAnahtar(2) As Object

            ' An empty mstrStokKodu means no item is loaded. Exit Sub leaves before BarkodTemizle,
            ' so the entered barcode stays on screen.
            If mstrStokKodu = "" Then
                Exit Sub
            End If

            ' The three-part key is used by Rows.Contains and Rows.Find, which need the table's
            ' primary key to be these three columns in this order; without a primary key they
            ' throw.
            strAnahtar(0) = txtBarkod.Text
            strAnahtar(1) = mstrPartiKodu
            strAnahtar(2) = mintLotNo

            blnKayitVar = mdsListe.Tables(0).Rows.Contains(strAnahtar)

            If blnKayitVar = True Then
                drListe = mdsListe.Tables(0).Rows.Find(strAnahtar)

                ' In edit mode the quantity is replaced, and depot, parti and lot are taken from
                ' the current controls. Otherwise the scanned quantity is added to the existing
                ' one, so 2 already listed plus 3 scanned gives 5.
                If mblnDuzelt = True Then
                    drListe.Item("MIKTAR") = mdblStokMiktar1
                    drListe.Item("DEPO") = cmbDepo.SelectedValue
                    drListe.Item("PARTI KODU") = txtParti.Text
                    drListe.Item("LOT NO") = CInt(txtParti.Tag)
                Else
                    drListe.Item("MIKTAR") += mdblStokMiktar1
                End If
            Else
                drListe = mdsListe.Tables(0).NewRow

                With drListe
                    .Item("BARKOD") = txtBarkod.Text
                    .Item("STOK KODU") = mstrStokKodu
                    .Item("STOK ADI") = mstrStokAdi
                    .Item("PARTI KODU") = mstrPartiKodu
                    .Item("LOT NO") = mintLotNo
                    .Item("BIRIM") = mstrBirim1
                    .Item("MIKTAR") = mdblStokMiktar1
                    .Item("DEPO") = cmbDepo.SelectedValue
                    .Item("CINS") = mintCins
                    .Item("MUHHESAP") = mstrStokMuhHesap
                End With

                mdsListe.Tables(0).Rows.Add(drListe)
            End If

            ' AcceptChanges marks every list row as unchanged, so later code sees no pending added
            ' or modified rows.
            mdsListe.AcceptChanges()

        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:ListeyeEkle" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
        ' This line sits outside the Try, so it runs both after success and after a caught error.
        BarkodTemizle()
    End Sub

#Region "Text Box LOSTFOCUS dan kaldırıldı"
    ''' <summary>
    ''' Selecting all the text lets the first typed digit replace the old quantity. The soft input
    ''' panel opens while either quantity box has focus.
    ''' </summary>
    Private Sub txtMiktar_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUrunMiktar.GotFocus, txtMiktar.GotFocus
        With CType(sender, TextBox)
            .Select(0, .TextLength)

            inputPanel1.Enabled = True

        End With
    End Sub

    Private Sub txtMiktar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtUrunMiktar.KeyPress, txtMiktar.KeyPress
        ' Whatever RestrictTxtDecimal returns becomes Handled, and a True value stops the key from
        ' reaching the box.
        e.Handled = RestrictTxtDecimal(Asc(e.KeyChar))
    End Sub

    Private Sub txtMiktar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMiktar.KeyDown
        Select Case e.KeyCode
            'Enter tuşuna basıldığında Listeye ekle butonu çalıştırılıyor
            Case Keys.Enter
                ' Enter in the component quantity box adds the item, the same as pressing the add
                ' button.
                Button_Ekle()

                'Esc tuşuna basıldığında input panelin durumunu değiştirir
            Case Keys.Escape
                inputPanel1.Enabled = Not inputPanel1.Enabled
        End Select
    End Sub

    Private Sub txtUrunMiktar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUrunMiktar.KeyDown
        Select Case e.KeyCode
            'Enter tuşuna basıldığında evrak başlığı kontrol edilip liste sekmesine geçiliyor
            Case Keys.Enter
                ' The stored result lets other code know the header passed. The list tab opens
                ' only when it did.
                mblnKontrolEvrakAnaBaslik = KontrolEvrakAnaBaslik(True)

                If mblnKontrolEvrakAnaBaslik = True Then
                    TabControl1.SelectedIndex = 1
                    txtBarkod.Focus()
                End If

                'Esc tuşuna basıldığında input panelin durumunu değiştirir
            Case Keys.Escape
                inputPanel1.Enabled = Not inputPanel1.Enabled
        End Select
    End Sub


    ''' <summary>
    ''' Leaving either quantity box closes the soft input panel opened on GotFocus.
    ''' </summary>
    Private Sub txtMiktar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUrunMiktar.LostFocus, txtMiktar.LostFocus
        inputPanel1.Enabled = False
    End Sub

#End Region

#Region "TextBox yazma kısıtlamaları"
    ''' <summary>
    ''' Setting .Text inside this handler raises TextChanged again, and the rules then run on the
    ''' new text. Examples: an empty box or "," becomes "1" with the digit selected, "05" becomes
    ''' "5", and "1,2," becomes "1,2". The duplicate-comma rule drops only the last character, so it
    ''' undoes a comma typed at the end.
    ''' </summary>
    Private Sub txtMiktar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.TextChanged
        'Miktar alanını düzeltir
        With txtMiktar
            'Boş veya sadece virgül ise 1 yap
            If .TextLength = 0 Or .Text = "," Then
                .Text = 1
                .Select(0, 1)
            End If
            'İki haneli, sıfırla başlıyor ve virgül yoksa baştaki sıfırı sil
            If .Text.IndexOf(",") < 0 And .TextLength = 2 And .Text.StartsWith("0") = True Then
                .Text = .Text.Substring(1)
                .Select(1, 0)
            End If
            'Ikinci virgülü yazmasını engelle
            If .Text.IndexOf(",") <> .Text.LastIndexOf(",") Then
                .Text = .Text.Substring(0, Len(.Text) - 1)
                .Select(.TextLength, 0)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Applies the same three rules to the product quantity box as txtMiktar_TextChanged does to
    ''' the component box.
    ''' </summary>
    Private Sub txtUrunMiktar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUrunMiktar.TextChanged
        'Miktar alanını düzeltir
        With txtUrunMiktar
            'Boş veya sadece virgül ise 1 yap
            If .TextLength = 0 Or .Text = "," Then
                .Text = 1
                .Select(0, 1)
            End If
            'İki haneli, sıfırla başlıyor ve virgül yoksa baştaki sıfırı sil
            If .Text.IndexOf(",") < 0 And .TextLength = 2 And .Text.StartsWith("0") = True Then
                .Text = .Text.Substring(1)
                .Select(1, 0)
            End If
            'Ikinci virgülü yazmasını engelle
            If .Text.IndexOf(",") <> .Text.LastIndexOf(",") Then
                .Text = .Text.Substring(0, Len(.Text) - 1)
                .Select(.TextLength, 0)
            End If
        End With
    End Sub


#End Region

    ''' <summary>
    ''' Opening tab 1 re-checks the document header, passing True when no document number has been
    ''' assigned yet. The result decides whether items can be added.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Dim intTab As Integer = TabControl1.SelectedIndex

        Select Case intTab
            Case 1
                mblnKontrolEvrakAnaBaslik = KontrolEvrakAnaBaslik(lblTxtEvrakNo.Text = "")

                pnlListeyeEkle.Enabled = mblnKontrolEvrakAnaBaslik
                txtBarkod.Focus()

        End Select
    End Sub


    ''' <summary>
    ''' Clicking any cell selects its whole row. For a lot-tracked product the edit and delete
    ''' buttons stay disabled, so the rows loaded from production cannot be changed by hand.
    ''' </summary>
    Private Sub grdListe_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.CurrentCellChanged
        'Listenin başlığına tıklayınca satır seçiliyor ve parti seçmeksiznin duzelt un enabled lanmaması sağlanıyor
        grdListe.Select(grdListe.CurrentCell.RowNumber)

        If mblnUrunPartiLotTakip = True Then
            btnDuzelt.Enabled = False
            btnSatirSil.Enabled = False
        Else
            btnDuzelt.Enabled = True
            btnSatirSil.Enabled = True
        End If
    End Sub


#Region "Enter tuşunun yönetimi"

    ''' <summary>
    ''' Enter moves focus from date to depot to product barcode, giving a keyboard-only path through
    ''' the header.
    ''' </summary>
    Private Sub dtpTarih_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpTarih.KeyDown
        If e.KeyCode = Keys.Enter Then
            cmbDepo.Focus()
        End If
    End Sub

    Private Sub cmbDepo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbDepo.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtUrunBarkod.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter on the unit combo adds the item, like Enter in the quantity box.
    ''' </summary>
    Private Sub cmbBirim_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbBirim.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Button_Ekle()
        End Select
    End Sub

#End Region

    'Lot takibi yapılan malzemelerin uygunluğunu tüketilmeden kontrol eder
    Private Function TuketilenPartiLotKontrol() As Object
        ' Checks each list row's stock code and parti against the sp_EB_StokPartiKontrol service
        ' and stops at the first failure. The Boolean result is returned as Object.
        Dim blnKontrol As Boolean
        Dim dsKontrol As DataSet
        Dim strServis() As Object
        Dim strParam As String
        Dim i As Integer

        blnKontrol = True

        For i = 0 To mdsListe.Tables(0).Rows.Count - 1
            With mdsListe.Tables(0).Rows(i)
                ReDim strServis(1)

                strParam = "@STOKKODU|@PARTIKODU"
                strServis(0) = .Item("STOK KODU")
                strServis(1) = .Item("PARTI KODU")
                dsKontrol = WebServisIslem(0, "sp_EB_StokPartiKontrol", strParam, strServis)

                ' A Nothing result from the service fails the check without a message here.
                If dsKontrol Is Nothing = False Then
                    If dsKontrol.Tables(0).Rows.Count > 0 Then
                        ' A returned row with DETAYTAKIP 2 and an empty PARTI fails the check. The
                        ' message asks for a lot when the list row has none, and otherwise reports
                        ' the given lot as invalid.
                        If dsKontrol.Tables(0).Rows(0).Item("DETAYTAKIP") = 2 Then
                            If dsKontrol.Tables(0).Rows(0).Item("PARTI") = "" Then
                                blnKontrol = False
                                If mdsListe.Tables(0).Rows(i).Item("PARTI KODU") = "" Then
                                    MsgBox(String.Format("{0} için lot giriniz!", mdsListe.Tables(0).Rows(i).Item("STOK KODU")), MsgBoxStyle.Exclamation, "UYARI")
                                    Exit For
                                Else
                                    MsgBox(String.Format("{0} {1} için doğru veya tanımlı bir lot değil! Kontrol ediniz.", mdsListe.Tables(0).Rows(i).Item("PARTI KODU"), mdsListe.Tables(0).Rows(i).Item("STOK KODU")), MsgBoxStyle.Exclamation, "UYARI")
                                    Exit For
                                End If
                            End If
                        End If
                    Else
                        ' If the service returns no row for the stock code, that also fails the
                        ' check.
                        MsgBox(String.Format("{0} kayıt bulunamadı!", .Item("STOK KODU")), MsgBoxStyle.Exclamation, "UYARI")
                        blnKontrol = False
                        Exit For
                    End If
                Else
                    blnKontrol = False
                    Exit For
                End If
            End With
        Next

        Return blnKontrol
    End Function

    Private Sub btnRecete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRecete.Click
        UretimGetir()
    End Sub

    ''' <summary>
    ''' Loads the production record that the breakdown undoes and replaces the list with it.
    ''' Quantity, then lot, then the service result are checked in order, and any failure leaves the
    ''' list untouched.
    ''' </summary>
    Private Sub UretimGetir()
        Cursor.Current = Cursors.WaitCursor

        If txtUrunMiktar.Text = "" Then
            Cursor.Current = Cursors.Default
            MsgBox("Ürün miktarını giriniz.", MsgBoxStyle.Exclamation, "UYARI")
            txtUrunMiktar.Focus()
            Exit Sub
        Else
            Try
                mdblUrunMiktar = Convert.ToDouble(txtUrunMiktar.Text)

                If mdblUrunMiktar = 0 Then
                    Cursor.Current = Cursors.Default
                    MsgBox("Ürün miktarı sıfır olamaz.", MsgBoxStyle.Exclamation, "UYARI")
                    txtUrunMiktar.Focus()
                    Exit Sub
                End If
            Catch ex As Exception
                Cursor.Current = Cursors.Default
                MsgBox("Ürün miktarı hatalı.", MsgBoxStyle.Exclamation, "UYARI")
                txtUrunMiktar.Focus()
                Exit Sub
            End Try
        End If

        ' A lot-tracked product needs a parti, and UrunPartiGetir must succeed before the
        ' production record is requested.
        If mblnUrunPartiLotTakip = True Then
            'Ürün getirmeden önce paketlenen ürün parti ve lot olmazsa olmazdır
            If txtUrunParti.Text = "" Then
                Cursor.Current = Cursors.Default
                MsgBox("Ürün parti giriniz.", MsgBoxStyle.Exclamation, "UYARI")
                txtUrunParti.Focus()
                Exit Sub
            Else
                If UrunPartiGetir() = False Then
                    Exit Sub
                End If
            End If
        End If

        Dim dsUretim As DataSet
        Dim strParam As String
        Dim strServis(2) As Object
        'Ürüne ait üretim kaydını servisten çekiyor
        strParam = "@STOKKODU|@PARTI|@MIKTAR"
        ' The names in strParam are separated by pipes and match the order of the strServis
        ' values.
        strServis(0) = mstrUrunKodu
        strServis(1) = txtUrunParti.Text.Trim
        strServis(2) = mdblUrunMiktar
        dsUretim = WebServisIslem(0, "sp_EB_UrunBozmaUretimGetir_1", strParam, strServis)

        ' A Nothing result ends the load silently here.
        If dsUretim Is Nothing Then
            Cursor.Current = Cursors.Default
            Exit Sub
        End If

        If dsUretim.Tables(0).Rows.Count = 0 Then
            Cursor.Current = Cursors.Default
            MsgBox(mstrUrunKodu & " kodlu ürüne ait üretim bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            Exit Sub
        End If

        ' Merge matches tables by name, so renaming to STOKHAR lets the rows flow into mdsListe's
        ' table of that name.
        dsUretim.Tables(0).TableName = "STOKHAR"

        ' Only the first row's URUNMIKTAR is compared. For example, with 100 produced, a request
        ' to break down 120 is refused.
        If dsUretim.Tables(0).Rows(0).Item("URUNMIKTAR") < mdblUrunMiktar Then
            Cursor.Current = Cursors.Default
            MsgBox(String.Format("Bozmak istediğiniz miktar {0} kodlu {1} lotlu ürüne ait üretim miktarından daha fazladır. Kontrol ediniz!", mstrUrunKodu, txtUrunParti.Text.Trim), MsgBoxStyle.Exclamation, "UYARI")
            Exit Sub
        Else
            ' Clearing before Merge replaces the list instead of adding to it.
            mdsListe.Clear()

            mdsListe.Merge(dsUretim)
            TabControl1.SelectedIndex = 1
            If mdsListe.Tables(0).Rows.Count > 0 Then
                btnSakla.Enabled = True
            End If
            ' Hiding the manual entry panels and disabling btnRecete keeps the list fixed to the
            ' loaded production for this document.
            pnlPartiLot.Visible = False
            pnlBarkod.Visible = False
            pnlMiktar.Visible = False
            btnRecete.Enabled = False
        End If

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Forwards the click to Button_Parti.
    ''' </summary>
    Private Sub btnParti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnParti.Click
        Button_Parti()
    End Sub

End Class
End Namespace
