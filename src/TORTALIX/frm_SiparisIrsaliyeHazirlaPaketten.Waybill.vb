' Prepares a dispatch note (irsaliye) from a sales order whose barcode has been read, as one part
' of a form class. IrsaliyeSec loads the note header and its quantity list from stored procedures
' through WebServisIslem, and binds the list to the grid. StokHarHazirlik, DepoFisHazirlik and
' SiparisDurumHazirlik each clear and refill a one-table parameter dataset (stock movement, depot
' transfer, order status), so each must run right before the call that consumes its dataset.
' Shared state is the first row of dsBarkod, the series and number text boxes, bytSatisTipi and
' pbytParamSipOkutma. The rest validates, deletes, re-dates and prints the note.
Imports DataGridCustomColumns
Imports System.Data.SqlServerCe

Namespace TORTALIX
Partial Public Class frm_SiparisIrsaliyeHazirlaPaketten
    Inherits System.Windows.Forms.Form

    Dim blnMiktarOtomatik As Boolean = False
    ''' <summary>
    ''' When True, IrsaliyeTarihGuncelle returns True at once without offering a date change.
    ''' </summary>
    Dim blnIrsHazir As Boolean = False
    ''' <summary>
    ''' Also read only by IrsaliyeTarihGuncelle: a closed order skips the date prompt.
    ''' </summary>
    Dim blnSiparisKapandi As Boolean = False
    Dim blnSiparisSilindi As Boolean = False
    ''' <summary>
    ''' Starts True so the date prompt can be offered; after the user answers No it is set False,
    ''' and every later call skips the prompt until something sets it back.
    ''' </summary>
    Dim blnIrsTarihGuncelle As Boolean = True

    Private Enum FarkSonuc As Byte
        FarkYok = 0
        Hata = 1
        FarkTamamlandi = 3
    End Enum

    Public Sub New()
        InitializeComponent()
        ' Set after InitializeComponent, so the shared intWindowsState value overrides whatever
        ' the designer set.
        WindowState = intWindowsState
    End Sub

    ''' <summary>
    ''' Fills dsStokHar with a single parameter row for one stock movement of dblMiktar on the
    ''' current note, and returns False after showing a message on any failure.
    ''' </summary>
    Private Function StokHarHazirlik(ByVal dblMiktar As Double, ByVal blnEkle As Boolean) As Boolean
        'Stok hareket dataset'ini doldurur
        Try
            ' Cleared first, so on success the table holds exactly one row and on any failure it
            ' is left empty.
            dsStokHar.Tables(0).Rows.Clear()
            Dim Row As DataRow
            Dim i As Integer = 0

            Row = dsStokHar.Tables(0).NewRow
            ' An empty number is rejected here; text that is not numeric makes CInt throw instead,
            ' and the Catch then reports only the stock code.
            If txtIrsNo.Text.Trim = "" Then
                frmStatusMessage.Hide()
                Cursor.Current = Cursors.Default
                MsgBox("Hata! Blok:" & "StokHarHazirlik" & vbNewLine & _
                       "Irsaliye no boş!", MsgBoxStyle.Critical, "HATA")
                Return False
            Else
                Row.Item("@EVRAKNO") = CInt(txtIrsNo.Text.Trim) '1
            End If
            Row.Item("@SERI") = txtIrsSeri.Text.Trim '2
            ' Sale type mapped to the movement kind: 0 gives 0, 1 gives 2, and both 2 and 3 give
            ' 12; any other value leaves @CINS as DBNull in the new row.
            Select Case bytSatisTipi
                Case 2
                    Row.Item("@CINS") = 12 'SatisCins.Ihracat '4
                Case 1
                    Row.Item("@CINS") = 2 'SatisCins.IhracKayitli '4
                Case 0
                    Row.Item("@CINS") = 0 'SatisCins.Normal '4
                Case 3
                    Row.Item("@CINS") = 12 'SatisCins.Ozel '4
            End Select

            Row.Item("@STOKKODU") = strStokKodu
            Row.Item("@MIKTAR") = dblMiktar
            ' Price list and salesperson come from row 0 of dsBarkod; if that table is empty, the
            ' exception is caught below.
            Row.Item("@FIYATLISTENO") = dsBarkod.Tables(0).Rows(0).Item("FIYATLISTENO")
            Row.Item("@PLASIYERKODU") = dsBarkod.Tables(0).Rows(0).Item("SATICIKODU") '10
            Row.Item("@EXIMKODU") = strEximKodu
            Row.Item("@HARTARIH") = dtpIrsTarih.Value.Date
            ' Source and target are both the note's depot, unlike the transfer row built in
            ' DepoFisHazirlik.
            Row.Item("@KAYNAKDEPO") = cmbIrsDepo.SelectedValue
            Row.Item("@HEDEFDEPO") = cmbIrsDepo.SelectedValue
            Row.Item("@CARIKODU") = txtIrsCariKodu.Text '15
            Row.Item("@DVZCINSI") = cmbIrsDoviz.SelectedValue
            Row.Item("@EKLE") = blnEkle
            dsStokHar.Tables(0).Rows.Add(Row)

            Return True

        Catch ex As Exception
            frmStatusMessage.Hide()
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:" & "StokHarHazirlik" & vbNewLine & _
                    "Stok:" & strStokKodu, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Fills dsDepoFis with one transfer row that moves dblMiktar of the current stock from the
    ''' order's depot to the note's depot, dated with the note date.
    ''' </summary>
    Private Function DepoFisHazirlik(ByVal dblMiktar As Double, ByVal blnEkle As Boolean) As Boolean

        ' This Clear sits outside the Try, so an error here goes to the caller instead of the
        ' message below.
        dsDepoFis.Tables(0).Rows.Clear()
        Try
            Dim Row As DataRow

            Row = dsDepoFis.Tables(0).NewRow
            Row.Item("@HARTARIH") = dtpIrsTarih.Value.Date
            If txtIrsNo.Text.Trim = "" Then
                frmStatusMessage.Hide()
                Cursor.Current = Cursors.Default
                MsgBox("Hata! Blok:" & "DepoFisHazirlik" & vbNewLine & _
                       "Irsaliye no boş!", MsgBoxStyle.Critical, "HATA")
                Return False
            Else
                Row.Item("@EVRAKNO") = CInt(txtIrsNo.Text.Trim)
            End If
            ' Order series prefixed with P; for example, order series A gives series PA.
            Row.Item("@SERI") = "P" & txtSipSeri.Text.Trim
            'Geri dönüşte kullanılacağı için sipariş fişi kullanılıyor
            Row.Item("@KAYNAKDEPO") = cmbSipDepo.SelectedValue
            Row.Item("@HEDEFDEPO") = cmbIrsDepo.SelectedValue
            Row.Item("@STOKKODU") = strStokKodu
            Row.Item("@MIKTAR") = dblMiktar
            Row.Item("@EKLE") = blnEkle
            dsDepoFis.Tables(0).Rows.Add(Row)
            Return True
        Catch ex As Exception
            frmStatusMessage.Hide()
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:" & "DepoFisHazirlik" & vbNewLine & _
                    "Stok:" & strStokKodu, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Fills dsSipDurum with one status row per order line in dsBarkod, all carrying bytDurum;
    ''' returns True with an empty table when dsBarkod has no rows.
    ''' </summary>
    Private Function SiparisDurumHazirlik(ByVal bytDurum As Byte) As Boolean
        'Sipariş durum datasetini doldurur

        dsSipDurum.Tables(0).Rows.Clear()
        Try
            Dim Row As DataRow

            Dim i As Integer = 0
            For i = 0 To dsBarkod.Tables(0).Rows.Count - 1
                Row = dsSipDurum.Tables(0).NewRow
                With dsBarkod.Tables(0).Rows(i)
                    Row.Item("@RECNO") = .Item("RECNO")
                    Row.Item("@EVRAKSERI") = .Item("EVRAKSERI")
                    Row.Item("@EVRAKNO") = .Item("EVRAKNO")
                    Row.Item("@REVIZYONID") = .Item("REVIZYONID")
                    Row.Item("@DURUM") = bytDurum
                    ' Codes 10 to 13 get a description; any other code leaves @ACIKLAMA unset.
                    Select Case bytDurum
                        Case 11
                            Row.Item("@ACIKLAMA") = String.Format("İrsaliye hazırlanıyor.")
                        Case 13
                            ' Number passed through CInt, so series A with number text 0042 gives
                            ' "İrsaliye silindi. No:A-42"; empty or non-numeric text throws and
                            ' fails the whole preparation.
                            Row.Item("@ACIKLAMA") = String.Format("İrsaliye silindi. No:{0}-{1}", _
                                    txtIrsSeri.Text.Trim, CInt(txtIrsNo.Text))
                        Case 12
                            Row.Item("@ACIKLAMA") = String.Format("İrsaliye hazır. No:{0}-{1}", _
                                    txtIrsSeri.Text.Trim, CInt(txtIrsNo.Text))
                        Case 10
                            Row.Item("@ACIKLAMA") = String.Format("Sipariş kapandı.")
                    End Select
                    Row.Item("@KULLANICI") = pintUserNo '7
                    ' Copied unchanged from the barcode row, as RECNO and REVIZYONID are.
                    Row.Item("@GUNCELLEMESAYISI") = .Item("GUNCELLEMESAYISI")
                    dsSipDurum.Tables(0).Rows.Add(Row)
                End With
            Next


            Return True

        Catch ex As Exception
            frmStatusMessage.Hide()
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:SiparisDurumHazirlik" & vbNewLine & _
                    "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Reads the note header for the scanned order and, when one exists, loads its line quantities
    ''' into dsListe and the grid; when none exists, it dates the new note with the server's date.
    ''' </summary>
    Private Function IrsaliyeSec() As Boolean
        'Sipariş Barkod okutulduktan sonra
        Dim Param As String = ""
        Dim Deger() As Object
        Dim MyTarih As DateTime
        Dim dsMiktar As DataSet

        '------------------------------------------------
        'Parametre hazırlığı
        ReDim Deger(2)
        'İrsaliye ana bilgilerinin okunduğu blok
        dsIrsaliye = New DataSet
        ' Names are joined with | and matched by position to Deger, so index 0 belongs to
        ' @IRSSERI, 1 to @IRSNO, 2 to @IRSCINS.
        Param = "@IRSSERI"
        Deger(0) = txtIrsSeri.Text.Trim
        Param += "|@IRSNO"
        ' The note number is taken from the order's EVRAKNO.
        Deger(1) = dsBarkod.Tables(0).Rows(0).Item("EVRAKNO")
        Param += "|@IRSCINS"
        ' Same mapping as in StokHarHazirlik; a SATISTIPI outside the four cases leaves Deger(2)
        ' as Nothing.
        Select Case dsBarkod.Tables(0).Rows(0).Item("SATISTIPI")
            Case SiparisCins.Ihracat
                Deger(2) = 12 'SatisCins.Ihracat
            Case SiparisCins.IhracKayitli
                Deger(2) = 2 'SatisCins.IhracKayitli
            Case SiparisCins.Normal
                Deger(2) = 0 'SatisCins.Normal
            Case SiparisCins.Ozel
                Deger(2) = 12 'SatisCins.Ozel
        End Select

        'stokçudaki çalışma mantığı siparis kaynağı olarak siparisi seçmeli mantığında çalışıyor
        'Bu nedenle cins değerini de sadece sipariş olarak kullanıyor
        'Burada ise siparişi direk olarak sipariş tablosundan okuyoruz.
        'Ayrıca başka bir işlem de yok.
        'Bu nedeniler cins değerinin + 10 yapılmasına gerek yok

        dsIrsaliye = WebServisIslem(0, "sp_EB_SiparistenIrsaliyeSec_3", Param, Deger)
        ' Three outcomes: a null result returns False, a header row loads the lines and returns
        ' from inside, and zero rows falls through to the server-date step.
        If Not dsIrsaliye Is Nothing Then
            If dsIrsaliye.Tables(0).Rows.Count > 0 Then
                With dsIrsaliye.Tables(0).Rows(0)
                    txtIrsSeri.Text = .Item("EVRAKSERI")
                    txtIrsNo.Text = .Item("EVRAKNO") '2
                    txtIrsCariKodu.Text = .Item("CARIKODU")
                    txtIrsCariAdi.Text = .Item("CARIADI") '5
                    ' Depot comes from the global order-fulfilment setting, not from the result
                    ' row.
                    cmbIrsDepo.SelectedValue = pintGnParSipKarsilamaDepo
                    cmbIrsDoviz.SelectedValue = .Item("DOVIZCINSI") '7
                    dtpIrsTarih.Value = .Item("TARIH")
                End With
                pnlIrsaliyeIslemler.Enabled = True
                ' ReDim Preserve keeps the first three values, so the quantity procedure gets the
                ' same key plus the scan mode and the user number.
                ReDim Preserve Deger(4)
                Param += "|@PARAM"
                Deger(3) = pbytParamSipOkutma
                Param += "|@USERNO"
                Deger(4) = pintUserNo
                ' Emptied before the merge so lines from the previously scanned order do not
                ' remain.
                dsListe.Tables(0).Rows.Clear()
                dsMiktar = WebServisIslem(0, "sp_EB_SiparistenIrsaliyeMiktarSec", Param, Deger)
                If Not dsMiktar Is Nothing Then
                    'Detayları listeye ekler
                    '----------------------------------------------------------------
                    dsMiktar.Tables(0).TableName = ("IRSALIYE")
                    dsMiktar.Tables(0).PrimaryKey = New DataColumn() _
                                {dsMiktar.Tables(0).Columns("ANAGRUP"), _
                                 dsMiktar.Tables(0).Columns("ALTGRUP"), _
                                 dsMiktar.Tables(0).Columns("STOK KODU")}
                    ' Add the DataTable to DataSet.

                    dsListe.Merge(dsMiktar)

                    Dim dvListe As DataView = dsListe.Tables(0).DefaultView
                    dvListe.AllowDelete = False '0 ile silme kısmı kontrol amaçlı kapatıldı.
                    dvListe.Sort = "STOK KODU"
                    grdListe.DataSource = dvListe
                    '---------------------------
                    Return True
                Else
                    Return False
                End If
            End If
        Else
            Return False
        End If
        ' Reached only when the header query returned no rows.
        Cursor.Current = Cursors.Default

        MyTarih = ServerTarihi()
        ' A DateTime compared with Nothing tests for DateTime.MinValue, which is how a failed
        ' server read shows here.
        If MyTarih = Nothing Then
            Cursor.Current = Cursors.Default
            MsgBox("Server tarihi okunamadı!İrsaliye tarihini kontrol ediniz!", MsgBoxStyle.Critical, "UYARI")
            Return False
        Else
            ' The new note takes the server's date, not the device clock.
            dtpIrsTarih.Value = MyTarih.Date
        End If

        Return True
    End Function

    ''' <summary>
    ''' Runs every check instead of stopping at the first, so each missing field gets its own
    ''' message; the tab left selected is the last failing one, so a missing order customer plus a
    ''' missing note depot ends on tab 1.
    ''' </summary>
    Private Function KayitKontrol() As Boolean

        ' Reset to True first, so only failures found in this call make it False.
        blnIlkKontrol = True

        If txtSipCariKodu.Text = "" Then
            MsgBox("Sipariş cari kaydı okunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 0
            blnIlkKontrol = False
        End If
        If cmbSipDoviz.SelectedIndex = -1 Then
            MsgBox("Sipariş döviz cinsi okunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 0
            blnIlkKontrol = False
        End If
        If cmbSipDepo.SelectedIndex = -1 Then
            MsgBox("Sipariş depo kaydı okunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 0
            blnIlkKontrol = False
        End If


        If txtIrsCariKodu.Text = "" Then
            MsgBox("İrsaliye cari kaydı okunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 1
            blnIlkKontrol = False
        End If
        If cmbIrsDepo.SelectedIndex = -1 Then
            MsgBox("İrsaliye depo kaydı okunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 1
            blnIlkKontrol = False
        End If
        If cmbIrsDoviz.SelectedIndex = -1 Then
            MsgBox("İrsaliye döviz cinsi okunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 1
            blnIlkKontrol = False
        End If

        Return blnIlkKontrol
    End Function

    ''' <summary>
    ''' Returns True at the first list row whose note quantity is above zero; an empty list, or rows
    ''' all at zero or below, gives False.
    ''' </summary>
    Private Function IrsaliyeVarYok() As Boolean

        'Miktarı olan kayıt var mı kontrolü
        Dim i As Integer = 0
        For i = 0 To dsListe.Tables(0).Rows.Count - 1
            If dsListe.Tables(0).Rows(i).Item("IRSALIYE MIKTAR") > 0 Then
                Return True
            End If
        Next
        Return False
    End Function
    Private Sub btnIrsaliyeSil_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnIrsaliyeSil.Click
        Button_IrsaliyeyiSil()
    End Sub
    ''' <summary>
    ''' Deletes the note, or only the current user's scans, after a date-limit check and a
    ''' confirmation, then reloads the order from its barcode.
    ''' </summary>
    Private Sub Button_IrsaliyeyiSil()
        Dim strMesaj As String
        Dim strSonuc As String
        Dim strBarkod As String
        GenelParametreler()
        ' Notes dated before the limit are refused; with the limit at the first of a month, a note
        ' dated the day before is blocked.
        If dtpIrsTarih.Value.Date < pdGnParTarihLimit Then
            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", _
                    MsgBoxStyle.Exclamation, "UYARI")
            Exit Sub
        End If

        strMesaj = "Sadece sizin kodunuzla okutulanlar silinecektir!" & vbNewLine & _
        "Devam etmek istiyormusunuz?"
        ' The warning follows the scan mode: with Tamami the whole note goes, otherwise only lines
        ' scanned under this user.
        If pbytParamSipOkutma = SiparisOkumaParametresi.Tamami Then
            strMesaj = "İrsaliye tümüyle silinecektir!" & vbNewLine & _
            "Devam etmek istiyormusunuz?"
        End If

        If MsgBox(strMesaj, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "İRSALİYE SİL") = MsgBoxResult.Yes Then
            Cursor.Current = Cursors.WaitCursor

            ' The delete-slip dataset and the status rows (state Silindi) are prepared first and
            ' sent together; if either preparation returns False, nothing is sent.
            If DatasetTabloHazirlaIrsDepoFisSil() Then
                If SiparisDurumHazirlik(IrsaliyeDurum.Silindi) Then
                    strSonuc = ""
                    strSonuc = SiparisIrsaliyeSil_1(dsDepoFisSil, dsSipDurum)
                    Cursor.Current = Cursors.Default

                    ' Results beginning with "Hata" are treated as failure; any other text counts
                    ' as success.
                    If Not strSonuc.StartsWith("Hata") Then
                        pnlIrsaliyeIslemler.Enabled = False
                        If pbytParamSipOkutma = SiparisOkumaParametresi.Tamami Then
                            MsgBox("İrsaliye tümüyle silindi.", MsgBoxStyle.Information, "İRSALİYE SİL")
                        Else
                            MsgBox("İrsaliyeden sizin okuttuklarınız silindi.", MsgBoxStyle.Information, "İRSALİYE SİL")
                        End If

                        ' Blanking the barcode box before putting the saved value back guarantees
                        ' a text change, so any TextChanged handler on it runs again after
                        ' Temizle.
                        strBarkod = txtSipBarkod.Text
                        Temizle()
                        txtSipBarkod.Text = ""
                        txtSipBarkod.Text = strBarkod
                    Else
                        MsgBox("İrsaliye silinemedi!", MsgBoxStyle.Critical, "HATA")
                    End If
                End If
            End If

        End If

    End Sub
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged

        ' Moves focus to the scan box of the selected tab; tab 1 keeps its focus.
        Select Case TabControl1.SelectedIndex
            Case 0
                txtSipBarkod.Focus()
            Case 2
                txtBarkod.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Offers to move the note's date to the server's date; returns False only when the update was
    ''' attempted and failed, and True whenever processing may continue.
    ''' </summary>
    Private Function IrsaliyeTarihGuncelle() As Boolean
        Dim intRetSonuc As Integer
        If blnIrsTarihGuncelle = False Then
            Return True
        End If

        If blnSiparisKapandi Then
            Return True
        End If

        If blnIrsHazir = True Then
            Return True
        End If

        Dim MyTarih As DateTime = ServerTarihi()

        ' An unreadable server date lets the work go on without any update.
        If MyTarih = Nothing Then
            Return True 'Server tarihi okunamazsa işlemlere devam edilsin
        End If

        ' The picker's full value, time part included, is compared with the server date at
        ' midnight.
        If dtpIrsTarih.Value = MyTarih.Date Then
            Return True
        End If

        intRetSonuc = MsgBox("İrsaliye tarihi güncellensin mi?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "TARİH GÜNCELLEME")
        If intRetSonuc = MsgBoxResult.Yes Then
            Dim strSonuc As String

            blnIrsTarihGuncelle = True

            Cursor.Current = Cursors.WaitCursor
            If Not DatasetTabloHazirlaStokHarTarih() Then
                Cursor.Current = Cursors.Default
                Return False
            End If

            ' Sends the dsTarih table filled by the call just above.
            strSonuc = SiparisIrsaliyeTarihGuncelle(dsTarih)
            Cursor.Current = Cursors.Default
            If Not strSonuc.StartsWith("Hata") Then
                MsgBox("İrsaliye tarihi güncellendi!", MsgBoxStyle.Information, "İRSALİYE")

                Cursor.Current = Cursors.WaitCursor
                ' After a successful update the form is cleared and the order is reloaded from its
                ' barcode, so the screen shows the stored date.
                Temizle()
                BarkoddanSiparisGetir()
                Return True
            Else
                MsgBox("Oluşan hata nedeniyle işlem iptal edildi!", MsgBoxStyle.Exclamation, "İRSALİYE")
                Return False
            End If
        Else
            ' Answering No turns the prompt off for later calls.
            blnIrsTarihGuncelle = False
            Return True
        End If

    End Function

#Region "Raporlama"
    Private Sub btnYazdir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnYazdir.Click
        Button_RaporTumYazdir()
    End Sub

    ''' <summary>
    ''' Prints the dispatch note report for the current series, number and sale type, filtered by
    ''' scan mode and user.
    ''' </summary>
    Private Sub Button_RaporTumYazdir()
        Dim rptAdi As String
        Dim Mesaj As String

        Cursor.Current = Cursors.WaitCursor

        KullaniciParametreAl()
        Try
            Dim strParam As String = ""
            Dim Deger() As Object

            ' Seven names, and ReDim 6 gives indexes 0 to 6; adding a parameter means extending
            ' both the name string and this bound.
            ReDim Deger(6)
            strParam += "@IRSSERI"
            Deger(0) = txtIrsSeri.Text
            strParam += "|@IRSNO"
            ' An empty or non-numeric note number throws here and is reported by the Catch.
            Deger(1) = CInt(txtIrsNo.Text)
            strParam += "|@IRSCINS"
            Select Case bytSatisTipi
                Case SiparisCins.Ihracat
                    Deger(2) = 12 'SatisCins.Ihracat
                Case SiparisCins.IhracKayitli
                    Deger(2) = 2 'SatisCins.IhracKayitli
                Case SiparisCins.Normal
                    Deger(2) = 0 'SatisCins.Normal
                Case SiparisCins.Ozel
                    Deger(2) = 12 'SatisCins.Ozel
            End Select
            strParam += "|@PARAM"
            Deger(3) = pbytParamSipOkutma
            strParam += "|@USERNO"
            Deger(4) = pintUserNo
            strParam += "|FIRMAADI"
            Deger(5) = pstrFirma
            strParam += "|KULLANICI"
            Deger(6) = pstrUserName

            rptAdi = "rpt_SiparisIrsaliyesi.rpt"

            ' A False result exits without a message, leaving any report to RaporCrystal_2.
            If Not RaporCrystal_2(rptAdi, strParam, pstrParamCurrentPrinter, 1, Deger) Then
                Cursor.Current = Cursors.Default
                Exit Sub
            Else
                Cursor.Current = Cursors.Default
                frmStatusMessage.Hide()
                Mesaj = "Yazıcıya gönderildi."
                MsgBox(Mesaj, MsgBoxStyle.Information, "BİLGİ")
            End If
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            frmStatusMessage.Hide()
            MsgBox("Hata! Blok:" & "Button_Yazdir " & vbNewLine & _
                    "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub
    Private Sub btnHata_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHata.Click
        Button_RaporHataYazdir()
    End Sub
    ''' <summary>
    ''' Prints the scan report for the order barcode, the user and the scan mode.
    ''' </summary>
    Private Sub Button_RaporHataYazdir()
        Dim rptAdi As String
        Dim Mesaj As String

        Cursor.Current = Cursors.WaitCursor

        KullaniciParametreAl()
        Try
            Dim strParam As String = ""
            Dim Deger() As Object

            ReDim Deger(4)
            strParam += "@BARKOD"
            Deger(0) = txtSipBarkod.Text
            strParam += "|@USERNO"
            Deger(1) = pintUserNo
            strParam += "|@SIPOKUTMA"
            Deger(2) = pbytParamSipOkutma
            strParam += "|FIRMAADI"
            Deger(3) = pstrFirma
            strParam += "|KULLANICI"
            Deger(4) = pstrUserName

            rptAdi = "rpt_SiparisOkumaRapor.rpt"

            If Not RaporCrystal_2(rptAdi, strParam, pstrParamCurrentPrinter, 1, Deger) Then
                Cursor.Current = Cursors.Default
                Exit Sub
            Else
                Cursor.Current = Cursors.Default
                frmStatusMessage.Hide()
                Mesaj = "Yazıcıya gönderildi."
                MsgBox(Mesaj, MsgBoxStyle.Information, "BİLGİ")
            End If
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            frmStatusMessage.Hide()
            MsgBox("Hata! Blok:" & "Button_RaporYazdir " & vbNewLine & _
                    "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub
    Private Sub btnGrupSil_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGrupSil.Click
        Button_GrupSil()
    End Sub

    Private Sub btnFark_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFark.Click
        Button_RaporFarkYazdir()
    End Sub
    ''' <summary>
    ''' Prints the difference report between order and note, adding order series, order number, note
    ''' date and customer to the note parameters.
    ''' </summary>
    Private Sub Button_RaporFarkYazdir()
        Dim rptAdi As String
        Dim Mesaj As String

        Cursor.Current = Cursors.WaitCursor

        KullaniciParametreAl()
        Try
            Dim strParam As String = ""
            Dim Deger() As Object

            ' Eleven names for indexes 0 to 10; both lists must stay in the same order.
            ReDim Deger(10)
            strParam += "@IRSSERI"
            Deger(0) = txtIrsSeri.Text
            strParam += "|@IRSNO"
            Deger(1) = CInt(txtIrsNo.Text)
            strParam += "|@IRSCINS"
            Select Case bytSatisTipi
                Case SiparisCins.Ihracat
                    Deger(2) = 12 'SatisCins.Ihracat
                Case SiparisCins.IhracKayitli
                    Deger(2) = 2 'SatisCins.IhracKayitli
                Case SiparisCins.Normal
                    Deger(2) = 0 'SatisCins.Normal
                Case SiparisCins.Ozel
                    Deger(2) = 12 'SatisCins.Ozel
            End Select
            strParam += "|@PARAM"
            Deger(3) = pbytParamSipOkutma
            strParam += "|@USERNO"
            Deger(4) = pintUserNo
            strParam += "|FIRMAADI"
            Deger(5) = pstrFirma
            strParam += "|KULLANICI"
            Deger(6) = pstrUserName
            strParam += "|@SIPSERI"
            Deger(7) = txtSipSeri.Text
            strParam += "|@SIPNO"
            ' The order number goes through CInt too, so an empty order number aborts into the
            ' Catch.
            Deger(8) = CInt(txtSipNo.Text)
            strParam += "|TARIH"
            ' Sent with its time part, not truncated to the date as in the parameter rows above.
            Deger(9) = dtpIrsTarih.Value
            strParam += "|MUSTERI"
            Deger(10) = txtIrsCariKodu.Text

            rptAdi = "rpt_SiparisIrsaliyeFark.rpt"

            If Not RaporCrystal_2(rptAdi, strParam, pstrParamCurrentPrinter, 1, Deger) Then
                Cursor.Current = Cursors.Default
                Exit Sub
            Else
                Cursor.Current = Cursors.Default
                frmStatusMessage.Hide()
                Mesaj = "Yazıcıya gönderildi."
                MsgBox(Mesaj, MsgBoxStyle.Information, "BİLGİ")
            End If
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            frmStatusMessage.Hide()
            MsgBox("Hata! Blok:" & "Button_Yazdir " & vbNewLine & _
                    "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

#End Region

End Class
End Namespace
