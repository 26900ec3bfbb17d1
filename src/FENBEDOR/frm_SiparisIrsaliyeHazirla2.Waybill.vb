' Builds the parameter tables and web-service calls behind a waybill that is prepared from a
' scanned order. It covers warehouse transfer slip rows, order status rows, loading the waybill
' and its item quantities, header checks, deletion, the date update and printing. Scanned order
' rows are read from dsBarkod and per-item waybill quantities from dsListe. These are copied into
' dsDepoFis and dsSipDurum, and those tables go to mod_Genel routines. The methods share form
' state: strStokKodu, txtIrsNo, dtpIrsTarih and the depot combos. dsBarkod must already hold at
' least one row before IrsaliyeSec or SiparisDurumHazirlik can produce anything.
Imports FENBEDOR.mod_Genel

Namespace FENBEDOR
Partial Public Class frm_SiparisIrsaliyeHazirla2
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

#End Region

#Region "DEPO FİŞİ"
    ''' <summary>
    ''' Fills dsDepoFis with exactly one row for the current strStokKodu and the given quantity. The
    ''' table is cleared before the Try block, so it is left empty whenever the method returns
    ''' False. Any later reader sees either this single row or nothing.
    ''' </summary>
    Private Function DepoFisHazirlik(ByVal dblMiktar As Double, ByVal blnEkle As Boolean) As Boolean
        dsDepoFis.Tables(0).Rows.Clear()

        Try

            Dim rowDepoFis As DataRow = dsDepoFis.Tables(0).NewRow()
            rowDepoFis.Item("@HARTARIH") = dtpIrsTarih.Value.Date
            ' An empty waybill number is rejected here with its own message. A non-empty but
            ' non-numeric number makes the CInt below throw instead, which lands in the Catch that
            ' reports the stock code.
            If txtIrsNo.Text.Trim = "" Then
                frmStatusMessage.Hide()
                Windows.Forms.Cursor.Current = Cursors.Default
                MsgBox("Hata! Blok:DepoFisHazirlik" & vbNewLine & "Irsaliye no boş!", MsgBoxStyle.Critical, "HATA")
                Return False
            Else
                rowDepoFis.Item("@EVRAKNO") = CInt(txtIrsNo.Text.Trim)
            End If
            ' The transfer goes from the order depot (source) to the waybill depot (target). These
            ' are the raw SelectedValue objects, with no conversion.
            rowDepoFis.Item("@KAYNAKDEPO") = cmbSipDepo.SelectedValue
            rowDepoFis.Item("@HEDEFDEPO") = cmbIrsDepo.SelectedValue
            rowDepoFis.Item("@STOKKODU") = strStokKodu
            rowDepoFis.Item("@MIKTAR") = dblMiktar
            rowDepoFis.Item("@EKLE") = blnEkle

            dsDepoFis.Tables(0).Rows.Add(rowDepoFis)
            Return True
        Catch ex As Exception
            frmStatusMessage.Hide()
            Windows.Forms.Cursor.Current = Cursors.Default
            Call MsgBox("Hata! Blok:DepoFisHazirlik" & vbNewLine & _
                        "Stok:" & strStokKodu, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try

    End Function
    'Sipariş okuttukanda depo fişi hazırla
    Private Function DepoFisHazirlikHepsi(ByVal blnEkle As Boolean) As Boolean
        dsDepoFis.Tables(0).Rows.Clear()

        Try
            Dim intHedefDepoKodu As Integer
            Dim intKaynakDepoKodu As Integer
            Dim intEvrakNo As Integer
            intKaynakDepoKodu = CInt(cmbSipDepo.SelectedValue)
            intHedefDepoKodu = CInt(cmbIrsDepo.SelectedValue)
            intEvrakNo = 1
            ' Reversal mode (blnEkle False) swaps source and target depots and uses document
            ' number 2 instead of 1. This lets the same row layout move stock back to the order
            ' depot.
            If Not blnEkle Then
                intKaynakDepoKodu = CInt(cmbIrsDepo.SelectedValue)
                intHedefDepoKodu = CInt(cmbSipDepo.SelectedValue)
                intEvrakNo = 2
            End If

            For i As Integer = 0 To dsListe.Tables(0).Rows.Count - 1
                Dim rowListe As DataRow = dsListe.Tables(0).Rows(i)
                If rowListe("IRSALIYE MIKTAR") > 0 Then
                    strStokKodu = rowListe("STOK KODU")

                    Dim rowDepoFis As DataRow = dsDepoFis.Tables(0).NewRow()
                    rowDepoFis.Item("@FIRMANO") = pintFirmaNo
                    ' The series is the day and month padded to two digits each. For example, 5
                    ' March gives "05" & "03" = "0503", and 12 November gives "1211".
                    rowDepoFis.Item("@SERI") = Format(dtpIrsTarih.Value.Day, "0#") & Format(dtpIrsTarih.Value.Month, "0#")
                    rowDepoFis.Item("@EVRAKNO") = intEvrakNo
                    rowDepoFis.Item("@TIP") = 2
                    rowDepoFis.Item("@CINS") = 6
                    rowDepoFis.Item("@NORMALIADE") = 0
                    rowDepoFis.Item("@EVRAKTIP") = 2
                    rowDepoFis.Item("@HARTARIH") = dtpIrsTarih.Value.Date
                    rowDepoFis.Item("@BELGENO") = ""
                    rowDepoFis.Item("@BELGETARIHI") = dtpIrsTarih.Value.Date
                    rowDepoFis.Item("@KAYNAKDEPO") = intKaynakDepoKodu
                    rowDepoFis.Item("@HEDEFDEPO") = intHedefDepoKodu
                    rowDepoFis.Item("@ISEMRIKOD") = ""
                    rowDepoFis.Item("@STOKKODU") = strStokKodu
                    rowDepoFis.Item("@PARTI") = ""
                    rowDepoFis.Item("@LOT") = 0
                    ' The quantity is taken straight from the list row rather than from a
                    ' parameter, unlike the single-item DepoFisHazirlik.
                    rowDepoFis.Item("@MIKTAR") = rowListe("IRSALIYE MIKTAR")
                    rowDepoFis.Item("@TUTAR") = 0
                    rowDepoFis.Item("@USERNO") = pintUserNo
                    dsDepoFis.Tables(0).Rows.Add(rowDepoFis)
                End If
            Next
            Return True
        Catch ex As Exception
            frmStatusMessage.Hide()
            Windows.Forms.Cursor.Current = Cursors.Default
            Call MsgBox("Hata! Blok:DepoFisHazirlikHepsi" & vbNewLine & _
                        "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try
    End Function
#End Region

#Region "SIPARIS DURUM"

    'Siparış durum tablosu hazırla
    Private Function SiparisDurumHazirlik(ByVal bytDurum As Byte) As Boolean
        dsSipDurum.Tables(0).Rows.Clear()
        Dim rowSipDurum As DataRow
        Try
            For i As Integer = 0 To dsBarkod.Tables(0).Rows.Count - 1
                rowSipDurum = dsSipDurum.Tables(0).NewRow
                Dim rowBarkod As DataRow = dsBarkod.Tables(0).Rows(i)
                rowSipDurum.Item("@RECNO") = rowBarkod.Item("RECNO")
                rowSipDurum.Item("@EVRAKSERI") = rowBarkod.Item("EVRAKSERI")
                rowSipDurum.Item("@EVRAKNO") = rowBarkod.Item("EVRAKNO")
                rowSipDurum.Item("@REVIZYONID") = rowBarkod.Item("REVIZYONID")
                rowSipDurum.Item("@DURUM") = bytDurum
                ' The description depends on the status code. 11 and 10 give fixed text; 12 and 13
                ' append the waybill series and number. Any other code leaves @ACIKLAMA unset.
                Select Case bytDurum
                    Case 11
                        rowSipDurum.Item("@ACIKLAMA") = String.Format("İrsaliye hazırlanıyor.")
                    Case 13
                        ' CInt on txtIrsNo.Text throws when the box is empty or non-numeric. For
                        ' codes 12 and 13 that sends the whole method to the Catch, and it returns
                        ' False.
                        rowSipDurum.Item("@ACIKLAMA") = String.Format("İrsaliye silindi. No:{0}-{1}", mod_Genel.pstrParamSipIrsSeri, CInt(txtIrsNo.Text))
                    Case 12
                        rowSipDurum.Item("@ACIKLAMA") = String.Format("İrsaliye hazır. No:{0}-{1}", mod_Genel.pstrParamSipIrsSeri, CInt(txtIrsNo.Text))
                    Case 10
                        rowSipDurum.Item("@ACIKLAMA") = String.Format("Sipariş kapandı.")
                End Select
                rowSipDurum.Item("@KULLANICI") = mod_Genel.pintUserNo
                rowSipDurum.Item("@GUNCELLEMESAYISI") = rowBarkod.Item("GUNCELLEMESAYISI")
                dsSipDurum.Tables(0).Rows.Add(rowSipDurum)
            Next
            Return True
        Catch ex As Exception
            frmStatusMessage.Hide()
            Windows.Forms.Cursor.Current = Cursors.Default
            Call MsgBox("Hata! Blok:SiparisDurumHazirlik" & vbNewLine & _
                        "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try

    End Function
#End Region

    Private Function IrsaliyeSec() As Boolean
        Dim strParamNames As String
        Dim objParamValues(2) As Object
        strParamNames = ""
        dsIrsaliye = New DataSet()
        'Siparisi getir.
        strParamNames = "@IRSSERI"
        objParamValues(0) = mod_Genel.pstrParamSipIrsSeri
        strParamNames = strParamNames & "|@IRSNO"
        objParamValues(1) = dsBarkod.Tables(0).Rows(0).Item("EVRAKNO")
        strParamNames = strParamNames & "|@IRSCINS"
        Dim dsIrsaliyeMiktar As DataSet
        ' Order kind maps to the waybill kind sent as @IRSCINS: Ihracat and Ozel both give 12,
        ' IhracKayitli gives 2, and Normal gives 0. Any other kind leaves element 2 as Nothing.
        Select Case dsBarkod.Tables(0).Rows(0).Item("CINS")
            Case SiparisCins.Ihracat
                objParamValues(2) = 12
            Case SiparisCins.IhracKayitli
                objParamValues(2) = 2
            Case SiparisCins.Normal
                objParamValues(2) = 0
            Case SiparisCins.Ozel
                objParamValues(2) = 12
            Case Else
        End Select

        ' A Nothing result means the call failed, and the method returns False without touching
        ' the form.
        dsIrsaliye = mod_Genel.WebServisIslem(0, "sp_EB_SiparistenIrsaliyeSec_3", strParamNames, objParamValues)
        If dsIrsaliye Is Nothing Then
            Return False
        Else
            If dsIrsaliye.Tables(0).Rows.Count > 0 Then
                Dim rowIrsaliye As DataRow = dsIrsaliye.Tables(0).Rows(0)
                txtIrsSeri.Text = rowIrsaliye.Item("EVRAKSERI")
                txtIrsNo.Text = rowIrsaliye.Item("EVRAKNO")
                txtIrsCariKodu.Text = rowIrsaliye.Item("CARIKODU")
                txtIrsCariAdi.Text = rowIrsaliye.Item("CARIADI")
                ' The waybill depot always comes from the general order-fulfilment depot setting,
                ' not from the returned row.
                cmbIrsDepo.SelectedValue = mod_Genel.pintGnParSipKarsilamaDepo
                cmbIrsDoviz.SelectedValue = rowIrsaliye.Item("DOVIZCINSI")
                dtpIrsTarih.Value = CDate(rowIrsaliye.Item("TARIH"))
                pnlIrsaliyeIslemler.Enabled = True

                ' The array grows from 3 to 5 elements while keeping the first three. The quantity
                ' query then receives "@IRSSERI|@IRSNO|@IRSCINS|@PARAM|@USERNO" with matching
                ' values.
                ReDim Preserve objParamValues(4)
                strParamNames = strParamNames & "|@PARAM"
                objParamValues(3) = mod_Genel.pbytParamSipOkutma
                strParamNames = strParamNames & "|@USERNO"
                objParamValues(4) = mod_Genel.pintUserNo
                'Liste
                dsListe.Tables(0).Rows.Clear()

                dsIrsaliyeMiktar = mod_Genel.WebServisIslem(0, "sp_EB_SiparistenIrsaliyeMiktarSec", strParamNames, objParamValues)

                If Not (dsIrsaliyeMiktar Is Nothing) Then
                    ' The table is renamed so DataSet.Merge pairs it by name with the dsListe
                    ' table. The STOK KODU primary key lets merged rows match by stock code
                    ' instead of being blindly appended.
                    dsIrsaliyeMiktar.Tables(0).TableName = "IRSALIYE"
                    dsIrsaliyeMiktar.Tables(0).PrimaryKey = _
                       New DataColumn() _
                       {dsIrsaliyeMiktar.Tables(0).Columns("STOK KODU")}
                    dsListe.Merge(dsIrsaliyeMiktar)
                    Dim myView As DataView
                    myView = dsListe.Tables(0).DefaultView
                    ' The grid shows a sorted view that forbids deleting rows, so the list can
                    ' only be edited, not shortened, through the grid.
                    myView.AllowDelete = False
                    myView.Sort = "STOK KODU"
                    grdListe.DataSource = myView
                    Return True
                Else
                    Return False
                End If
            End If
        End If

        ' Reached only when the waybill query succeeded but returned no rows. In that case the
        ' waybill date is taken from the server instead.
        Windows.Forms.Cursor.Current = Cursors.Default

        'Tarih
        Dim dteTarih As Date
        dteTarih = mod_Genel.ServerTarihi()
        ' Date.MinValue is how ServerTarihi signals that it could not read the server date. The
        ' picker is then left unchanged and False is returned.
        If dteTarih = Date.MinValue Then
            Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox("Server tarihi okunamadı!İrsaliye tarihini kontrol ediniz!", MsgBoxStyle.Critical, "UYARI")
            Return False
        Else
            dtpIrsTarih.Value = CDate(dteTarih).Date
        End If

        Return True
    End Function

#Region "KONTROL"
    ''' <summary>
    ''' Runs all six header checks rather than stopping at the first failure, so the user sees one
    ''' message per missing field. Each failure switches tabs, and the last one wins. For example, a
    ''' missing order currency and a missing waybill depot give two messages and end on tab 1. The
    ''' result is also kept in the form field blnIlkKontrol.
    ''' </summary>
    Private Function KayitKontrol() As Boolean
        blnIlkKontrol = True
        'Sipariş Cari
        If txtSipCariKodu.Text = "" Then
            MsgBox("Sipariş cari kaydı okunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 0
            blnIlkKontrol = False
        End If
        'Sipariş Dövizi
        If cmbSipDoviz.SelectedIndex = -1 Then
            MsgBox("Sipariş döviz cinsi okunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 0
            blnIlkKontrol = False
        End If
        'Sipariş Depo
        If cmbSipDepo.SelectedIndex = -1 Then
            MsgBox("Sipariş depo kaydı okunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 0
            blnIlkKontrol = False
        End If
        'İrsaliye Cari
        If txtIrsCariKodu.Text = "" Then
            MsgBox("İrsaliye cari kaydı okunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 1
            blnIlkKontrol = False
        End If
        'İrsaliye Depo
        If cmbIrsDepo.SelectedIndex = -1 Then
            MsgBox("İrsaliye depo kaydı okunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 1
            blnIlkKontrol = False
        End If
        'İrsaliye Dövizi
        If cmbIrsDoviz.SelectedIndex = -1 Then
            MsgBox("İrsaliye döviz cinsi okunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 1
            blnIlkKontrol = False
        End If
        Return blnIlkKontrol
    End Function
    ''' <summary>
    ''' Returns True as soon as one list row has a positive waybill quantity. An empty list gives
    ''' False.
    ''' </summary>
    Private Function IrsaliyeVarYok() As Boolean
        For i As Integer = 0 To dsListe.Tables(0).Rows.Count - 1
            If dsListe.Tables(0).Rows(i).Item("IRSALIYE MIKTAR") > 0 Then
                Return True
            End If
        Next
        Return False
    End Function
#End Region

#Region "ENUM"
    'İrsaliye sil
    Private Enum FarkSonuc As Byte
        FarkYok = 0
        Hata = 1
        FarkTamamlandi = 3
    End Enum
#End Region

#Region "IRSALIYE SIL"
    Private Sub btnIrsaliyeSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIrsaliyeSil.Click
        Call Button_IrsaliyeyiSil()
    End Sub
    Private Sub Button_IrsaliyeyiSil()
        ' General parameters are refreshed first so the date limit below reflects the current
        ' settings.
        GenelParametreler()

        If dtpIrsTarih.Value.Date < pdGnParTarihLimit Then
            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", MsgBoxStyle.Exclamation, "UYARI")
            Exit Sub
        End If

        Dim strMessage As String
        Dim intCevap As Integer
        strMessage = "Sadece sizin kodunuzla okutulanlar silinecektir!" & vbNewLine & _
                          "Devam etmek istiyormusunuz?"
        ' The warning depends on the reading mode. In Tamami mode the whole waybill goes;
        ' otherwise only the current user's scans are removed.
        If pbytParamSipOkutma = SiparisOkumaParametresi.Tamami Then
            strMessage = "İrsaliye tümüyle silinecektir!" & vbNewLine & _
            "Devam etmek istiyormusunuz?"
        End If

        ' Set message, title, and icon; display message box; 
        ' get user response.
        intCevap = MsgBox(strMessage, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "İRSALİYE İPTAL")
        ' If answer is yes, process; if no, end procedure.
        If intCevap = MsgBoxResult.Yes Then
            Windows.Forms.Cursor.Current = Cursors.WaitCursor

            ' Deletion needs both tables. Either preparation step returning False ends the process
            ' silently here, because those steps show their own messages.
            If DatasetTabloHazirlaIrsDepoFisSil() Then
                If SiparisDurumHazirlik(IrsaliyeDurum.Silindi) Then
                    Dim strSonuc As String = ""
                    strSonuc = mod_Genel.SiparisIrsaliyeSil_1(dsDepoFisSil, dsSipDurum)

                    Windows.Forms.Cursor.Current = Cursors.Default

                    ' The service reports failure through a result string beginning with "Hata",
                    ' not through an exception.
                    If strSonuc.StartsWith("Hata") = False Then
                        pnlIrsaliyeIslemler.Enabled = False
                        If pbytParamSipOkutma = SiparisOkumaParametresi.Tamami Then
                            MsgBox("İrsaliye tümüyle silindi.", MsgBoxStyle.Information, "İRSALİYE İPTAL")
                        Else
                            MsgBox("İrsaliyeden sizin okuttuklarınız silindi.", MsgBoxStyle.Information, "İRSALİYE İPTAL")
                        End If
                        Dim strBarkod As String
                        strBarkod = Me.txtSipBarkod.Text
                        Temizle()

                        ' The barcode is blanked and then restored so its Text really changes.
                        ' This makes any TextChanged handling run again for the same order after
                        ' Temizle.
                        Me.txtSipBarkod.Text = ""
                        Me.txtSipBarkod.Text = strBarkod
                    Else
                        MsgBox("İrsaliye silinemedi!", MsgBoxStyle.Critical, "HATA")
                    End If
                End If
            End If
        Else
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Tabs 0 and 2 put focus in their barcode boxes so scanning can continue; tab 1 gets no focus
    ''' change.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Select Case Me.TabControl1.SelectedIndex
            Case 0
                txtSipBarkod.Focus()
            Case 2
                txtBarkod.Focus()
        End Select
    End Sub
#End Region

#Region "İRSALİYE TARİH"

    ''' <summary>
    ''' Returns True for every case that needs no update: the feature is off, the order is closed,
    ''' the waybill is ready, the server date is unreadable, or the dates already match. False means
    ''' only that the update was attempted and failed.
    ''' </summary>
    Private Function IrsaliyeTarihGuncelle() As Boolean
        If Not blnIrsTarihGuncelle Then Return True
        If blnSiparisKapandi Then Return True
        If blnIrsHazir Then Return True

        Dim dteTarih As Date
        dteTarih = mod_Genel.ServerTarihi()
        If dteTarih = Date.MinValue Then
            Return True
        End If
        If dtpIrsTarih.Value = CDate(dteTarih).Date Then Return True
        ' On Yes the waybill rows are re-dated through dsTarih. On success the form is cleared and
        ' the order reloaded from its barcode, so it shows the stored state.
        If MsgBox("İrsaliye tarihi güncellensin mi?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "TARİH GÜNCELLEME") = MsgBoxResult.Yes Then
            blnIrsTarihGuncelle = True
            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            If Not DatasetTabloHazirlaStokHarTarih() Then
                Windows.Forms.Cursor.Current = Cursors.Default
                Return False
            End If
            Dim strSonuc As String = mod_Genel.SiparisIrsaliyeTarihGuncelle(dsTarih)
            Windows.Forms.Cursor.Current = Cursors.Default

            If strSonuc.StartsWith("Hata") = False Then
                MsgBox("İrsaliye tarihi güncellendi!", MsgBoxStyle.Information, "İRSALİYE")
                Windows.Forms.Cursor.Current = Cursors.WaitCursor
                Temizle()
                BarkoddanSiparisGetir()
                Return True
            Else
                MsgBox("Oluşan hata nedeniyle işlem iptal edildi!", MsgBoxStyle.Exclamation, "İRSALİYE")
                Return False
            End If
        Else
            ' Declining switches the flag off, so later calls return at once and do not ask again.
            blnIrsTarihGuncelle = False
            Return True
        End If

    End Function
#End Region

#Region "RAPOR"

    Private Sub btnYazdir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYazdir.Click
        Call Button_Yazdir()
    End Sub
    Private Sub Button_Yazdir()
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' User parameters are refreshed before printing so the printer, company name and user name
        ' sent below are current.
        mod_Genel.KullaniciParametreAl()
        Try
            Dim objRaporParamValues(6) As Object
            Dim strRaporParamNames As String = ""
            strRaporParamNames = strRaporParamNames & "@IRSSERI"
            objRaporParamValues(0) = txtIrsSeri.Text
            strRaporParamNames = strRaporParamNames & "|@IRSNO"
            ' A non-numeric waybill number throws here and is reported by the Catch, which stops
            ' anything from being sent to the printer.
            objRaporParamValues(1) = CInt(txtIrsNo.Text)
            strRaporParamNames = strRaporParamNames & "|@IRSCINS"
            ' The waybill kind follows the same mapping as in IrsaliyeSec, but keyed on
            ' bytSatisTipi: 2 and 3 give 12, 1 gives 2, and 0 gives 0. Other values leave element
            ' 2 as Nothing.
            Select Case bytSatisTipi
                Case 2
                    objRaporParamValues(2) = 12
                Case 1
                    objRaporParamValues(2) = 2
                Case 0
                    objRaporParamValues(2) = 0
                Case 3
                    objRaporParamValues(2) = 12
                Case Else
            End Select
            strRaporParamNames = strRaporParamNames & "|@PARAM"
            objRaporParamValues(3) = pbytParamSipOkutma
            strRaporParamNames = strRaporParamNames & "|@USERNO"
            objRaporParamValues(4) = pintUserNo
            strRaporParamNames = strRaporParamNames & "|FIRMAADI"
            objRaporParamValues(5) = pstrFirma
            strRaporParamNames = strRaporParamNames & "|KULLANICI"
            objRaporParamValues(6) = pstrUserName

            ' A False result just restores the cursor and exits without a confirmation message.
            If Not mod_Genel.RaporCrystal_2("rpt_SiparisIrsaliyesi.rpt", strRaporParamNames, pstrParamCurrentPrinter, 1, objRaporParamValues) Then
                Windows.Forms.Cursor.Current = Cursors.Default
                Exit Sub
            End If
            Windows.Forms.Cursor.Current = Cursors.Default
            frmStatusMessage.Hide()
            MsgBox("Yazıcıya gönderildi.", MsgBoxStyle.Information, "BİLGİ")
        Catch ex As Exception
            Windows.Forms.Cursor.Current = Cursors.Default
            frmStatusMessage.Hide()
            Call MsgBox("Hata! Blok:Button_Yazdir " & vbNewLine & _
                        "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub
    Private Sub btnRapor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRapor.Click
        Call Button_RaporYazdir()
    End Sub
    ''' <summary>
    ''' Prints the scan report for the order barcode, filtered by user and reading mode. Like the
    ''' waybill print, it stops quietly when the report call returns False.
    ''' </summary>
    Private Sub Button_RaporYazdir()
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        mod_Genel.KullaniciParametreAl()
        Try
            Dim objRaporParamValues(4) As Object
            Dim strRaporParamNames As String = ""
            strRaporParamNames = strRaporParamNames & "@BARKOD"
            objRaporParamValues(0) = txtSipBarkod.Text
            strRaporParamNames = strRaporParamNames & "|@USERNO"
            objRaporParamValues(1) = pintUserNo
            strRaporParamNames = strRaporParamNames & "|@SIPOKUTMA"
            objRaporParamValues(2) = pbytParamSipOkutma
            strRaporParamNames = strRaporParamNames & "|FIRMAADI"
            objRaporParamValues(3) = pstrFirma
            strRaporParamNames = strRaporParamNames & "|KULLANICI"
            objRaporParamValues(4) = pstrUserName
            If Not mod_Genel.RaporCrystal_2("rpt_SiparisOkumaRapor.rpt", strRaporParamNames, pstrParamCurrentPrinter, 1, objRaporParamValues) Then

                Windows.Forms.Cursor.Current = Cursors.Default
                Exit Sub
            End If
            Windows.Forms.Cursor.Current = Cursors.Default
            frmStatusMessage.Hide()
            MsgBox("Yazıcıya gönderildi.", MsgBoxStyle.Information, "BİLGİ")
        Catch ex As Exception
            Windows.Forms.Cursor.Current = Cursors.Default
            frmStatusMessage.Hide()
            Call MsgBox("Hata! Blok:Button_RaporYazdir " & vbNewLine & _
                        "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub
    Private Sub btnRapSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRapSil.Click
        Call Button_RaporSil()
    End Sub
    Private Sub Button_RaporSil()
        ' Confirmation is asked only in Tamami mode, where every section's report is removed. In
        ' the other mode the delete runs without asking.
        If pbytParamSipOkutma = SiparisOkumaParametresi.Tamami Then
            If MsgBox("Bu sipariş için tüm bölümlerin okutma raporu silincektir. Devam etmek istiyor musunuz?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "RAPOR SİL") = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        Try
            Dim strParamNames As String = "@BARKOD|@USERNO|@SIPOKUTMA"
            Dim objParamValues(2) As Object
            objParamValues(0) = txtSipBarkod.Text
            objParamValues(1) = pintUserNo
            objParamValues(2) = pbytParamSipOkutma
            Dim dsSonuc As DataSet
            dsSonuc = mod_Genel.WebServisIslem(1, "sp_EB_FenbedorSiparisRaporSil", strParamNames, objParamValues)

            ' Success requires a result set whose first cell is 0. Nothing or any other value
            ' counts as failure, and so does an empty result that throws, through the Catch below.
            If Not (dsSonuc Is Nothing) AndAlso dsSonuc.Tables(0).Rows(0).Item(0) = 0 Then
                MsgBox("Okutma raporu silindi.", MsgBoxStyle.Information, "BİLGİ")
            Else
                MsgBox("Okutma raporu silinemedi.", MsgBoxStyle.Exclamation, "UYARI")
            End If
        Catch ex As Exception
            MsgBox("Okutma raporu silinemedi.", MsgBoxStyle.Exclamation, "UYARI")
        End Try
    End Sub
#End Region

End Class
End Namespace
