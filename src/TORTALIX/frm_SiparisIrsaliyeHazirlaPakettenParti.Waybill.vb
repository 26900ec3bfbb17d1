' Builds, deletes, re-dates and prints a waybill that is prepared from a scanned order, using the
' form's datasets, its controls and stored procedures reached through mod_Genel.WebServisIslem.
' IrsaliyeSec loads the waybill header into the controls and merges its item quantities into
' dsListe. Later steps read that shared state: DepoFisHazirlikHepsi and IrsaliyeVarYok read the
' IRSALIYE MIKTAR column of dsListe, and SiparisDurumHazirlik reads the order keys in dsBarkod.
' Each deletion first builds parameter tables and then sends them together in a single call. Every
' web service and report call takes its parameter names as one "|"-joined string, matched by
' position to an object array.
Imports System.Data
Imports System.Data.SqlServerCe
Imports TORTALIX.mod_Genel
Imports System.Web.Services

Namespace TORTALIX
Partial Public Class frm_SiparisIrsaliyeHazirlaPakettenParti
    Inherits System.Windows.Forms.Form

#Region "Kısmi Depo Fişi Hazırlık"
    'Kısmi irsaliye oluşturma dataset hazırlık fonksiyonu.
    Private Function DepoFisHazirlikHepsi(ByVal strStokKodu As String, ByVal strPartiKodu As String, ByVal intLotNo As String, ByVal blnEkle As Boolean) As Boolean
        ' Clears the table first so rows from an earlier call are not sent again.
        dsDepoFis.Tables(0).Rows.Clear()

        Dim drDepofis As DataRow
        Try
            Dim intKaynakDepo As Integer = cmbSipDepo.SelectedValue
            Dim intHedefDepo As Integer = cmbIrsDepo.SelectedValue
            Dim intEvrakNo As Integer = 1
            ' When blnEkle is False the direction is reversed. Stock moves from the waybill depot
            ' back to the order depot, and @EVRAKNO becomes 2 instead of 1.
            If (Not blnEkle) Then
                intKaynakDepo = cmbIrsDepo.SelectedValue
                intHedefDepo = cmbSipDepo.SelectedValue
                intEvrakNo = 2
            End If
            For i As Integer = 0 To dsListe.Tables(0).Rows.Count - 1 Step +1
                With dsListe.Tables(0).Rows(i)
                    If .Item("IRSALIYE MIKTAR") > 0 Then
                        drDepofis = dsDepoFis.Tables(0).NewRow
                        drDepofis.Item("@FIRMANO") = pintFirmaNo
                        drDepofis.Item("@SERI") = txtIrsSeri.Text.Trim
                        drDepofis.Item("@EVRAKNO") = intEvrakNo
                        drDepofis.Item("@TIP") = 2
                        drDepofis.Item("@CINS") = 6
                        drDepofis.Item("@NORMALIADE") = 0
                        drDepofis.Item("@EVRAKTIP") = 2
                        drDepofis.Item("@HARTARIH") = dtpIrsTarih.Value.Date
                        drDepofis.Item("@BELGENO") = ""
                        drDepofis.Item("@BELGETARIHI") = dtpIrsTarih.Value.Date
                        drDepofis.Item("@KAYNAKDEPO") = intKaynakDepo
                        drDepofis.Item("@HEDEFDEPO") = intHedefDepo
                        drDepofis.Item("@ISEMRIKOD") = ""
                        drDepofis.Item("@STOKKODU") = strStokKodu
                        drDepofis.Item("@PARTI") = strPartiKodu
                        drDepofis.Item("@LOT") = intLotNo
                        drDepofis.Item("@MIKTAR") = .Item("IRSALIYE MIKTAR")
                        drDepofis.Item("@TUTAR") = 0
                        drDepofis.Item("@USERNO") = mod_Genel.pintUserNo
                        dsDepoFis.Tables(0).Rows.Add(drDepofis)
                    End If
                End With
            Next
            Return True
        Catch ex As Exception
            frmStatusMessage.Hide()
            Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:DepoFisHazirlikHepsi" & ControlChars.NewLine & _
                    "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try
    End Function
#End Region

    Private Function SiparisDurumHazirlik(ByVal bytDurum As Byte) As Boolean
        dsSipDurum.Tables(0).Rows.Clear()

        Dim drSipDurum As DataRow
        Try
            For i As Integer = 0 To dsBarkod.Tables(0).Rows.Count - 1 Step +1
                drSipDurum = dsSipDurum.Tables(0).NewRow
                With dsBarkod.Tables(0).Rows(i)
                    drSipDurum.Item("@RECNO") = .Item("RECNO")
                    drSipDurum.Item("@EVRAKSERI") = .Item("EVRAKSERI")
                    drSipDurum.Item("@EVRAKNO") = .Item("EVRAKNO")
                    drSipDurum.Item("@REVIZYONID") = .Item("REVIZYONID")
                    drSipDurum.Item("@DURUM") = bytDurum
                    Select Case bytDurum
                        Case 11
                            'İrsaliye hazırlanıyor.
                            drSipDurum.Item("@ACIKLAMA") = String.Format("İrsaliye hazırlanıyor.")
                        Case 13
                            'İrsaliye silindi!
                            drSipDurum.Item("@ACIKLAMA") = String.Format("İrsaliye silindi. No:{0}-{1}", txtIrsSeri.Text.Trim, CInt(txtIrsNo.Text))
                        ' Codes 12 and 13 put the waybill number into the text through
                        ' CInt(txtIrsNo.Text). A non-numeric number throws, which ends in the
                        ' Catch and a False result.
                        Case 12
                            'İrsaliye hazır!
                            drSipDurum.Item("@ACIKLAMA") = String.Format("İrsaliye hazır. No:{0}-{1}", txtIrsSeri.Text.Trim, CInt(txtIrsNo.Text))
                        Case 10
                            'Sipariş kapandı!
                            drSipDurum.Item("@ACIKLAMA") = String.Format("Sipariş kapandı.")
                    End Select
                    drSipDurum.Item("@KULLANICI") = pintUserNo
                    drSipDurum.Item("@GUNCELLEMESAYISI") = .Item("GUNCELLEMESAYISI")
                    dsSipDurum.Tables(0).Rows.Add(drSipDurum)
                End With
            Next
            Return True
        Catch ex As Exception
            frmStatusMessage.Hide()
            Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:SiparisDurumHazirlik" & ControlChars.NewLine & _
                    "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Looks up the waybill for the order in dsBarkod row 0 and, if found, fills the header
    ''' controls and loads its item quantities into dsListe. Returns True only when both queries
    ''' return data, and False when either returns Nothing. When the first query returns a table
    ''' with no rows, control skips the If block and goes to the server-date step below.
    ''' </summary>
    Private Function IrsaliyeSec() As Boolean
        Dim strSP As String = ""
        Dim objParam() As Object = New Object(2) {}

        dsIrsaliye = New DataSet

        strSP = "@IRSSERI"
        objParam(0) = txtIrsSeri.Text.Trim
        strSP &= "|@IRSNO"
        ' The order number in the first dsBarkod row is used as the waybill number, so dsBarkod
        ' must already hold at least one row.
        objParam(1) = dsBarkod.Tables(0).Rows(0).Item("EVRAKNO")

        strSP &= "|@IRSCINS"
        With dsBarkod.Tables(0).Rows(0)
            ' Maps the order's sale type to the waybill kind code. Ihracat and Ozel both give 12,
            ' IhracKayitli gives 2 and Normal gives 0. Any other value leaves objParam(2) as
            ' Nothing.
            Select Case .Item("SATISTIPI")
                Case SiparisCins.Ihracat
                    objParam(2) = 12
                Case SiparisCins.IhracKayitli
                    objParam(2) = 2
                Case SiparisCins.Normal
                    objParam(2) = 0
                Case SiparisCins.Ozel
                    objParam(2) = 12
            End Select
        End With

        dsIrsaliye = mod_Genel.WebServisIslem(0, "sp_EB_SiparistenIrsaliyeSec_3", strSP, objParam)

        If dsIrsaliye IsNot Nothing Then
            If dsIrsaliye.Tables(0).Rows.Count > 0 Then
                With dsIrsaliye.Tables(0).Rows(0)
                    txtIrsSeri.Text = .Item("EVRAKSERI")
                    txtIrsNo.Text = .Item("EVRAKNO")
                    txtIrsCariKodu.Text = .Item("CARIKODU")
                    txtIrsCariAdi.Text = .Item("CARIADI")
                    ' The depot comes from pintGnParSipKarsilamaDepo, not from the returned row.
                    cmbIrsDepo.SelectedValue = pintGnParSipKarsilamaDepo
                    cmbIrsDoviz.SelectedValue = .Item("DOVIZCINSI")
                    dtpIrsTarih.Value = .Item("TARIH")
                End With
                ' The action panel is enabled here, before the quantity query runs. It stays
                ' enabled even if that query then returns Nothing.
                pnlIrsaliyeIslemler.Enabled = True

                ' ReDim Preserve keeps the three key values already set. The quantity procedure
                ' therefore gets the same waybill key plus @PARAM and @USERNO.
                ReDim Preserve objParam(4)
                strSP &= "|@PARAM"
                objParam(3) = pbytParamSipOkutma
                strSP &= "|@USERNO"
                objParam(4) = pintUserNo

                Dim DataView1 As DataView

                dsListe.Tables(0).Rows.Clear()
                Dim dsyetki As DataSet
                dsyetki = mod_Genel.WebServisIslem(0, "sp_EB_SiparistenIrsaliyeMiktarSec", strSP, objParam)

                If dsyetki IsNot Nothing Then
                    ' DataSet.Merge pairs tables by name. The returned table is renamed and given
                    ' a five-column key so that its rows can be matched by group, stock code,
                    ' batch and lot.
                    dsyetki.Tables(0).TableName = "IRSALIYE"
                    With dsyetki.Tables("IRSALIYE")
                        .PrimaryKey = New DataColumn() { _
                            dsyetki.Tables(0).Columns("ANAGRUP"), _
                            dsyetki.Tables(0).Columns("ALTGRUP"), _
                            dsyetki.Tables(0).Columns("STOK KODU"), _
                            dsyetki.Tables(0).Columns("PARTI"), _
                            dsyetki.Tables(0).Columns("LOT")}
                    End With
                    dsListe.Merge(dsyetki)

                    DataView1 = dsListe.Tables(0).DefaultView
                    ' Deleting from the view is turned off, so rows cannot be removed through the
                    ' bound grid.
                    DataView1.AllowDelete = False

                    DataView1.Sort = "STOK KODU"
                    grdListe.DataSource = DataView1
                    Return True
                Else
                    Return False
                End If
            End If
        Else
            Return False
        End If

        Windows.Forms.Cursor.Current = Cursors.Default

        ' Reached only when the waybill query returned an empty table. ServerTarihi returning the
        ' default Date counts as a failed read.
        Dim dtTarih As Date = ServerTarihi()

        If dtTarih = Nothing Then
            Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox("Server tarihi okunamadı!" & "İrsaliye tarihini kontrol ediniz!", MsgBoxStyle.Critical, "UYARI")
            Return False
        Else
            dtpIrsTarih.Value = dtTarih.Date
            Return True
        End If

    End Function

    ''' <summary>
    ''' Runs all six checks without stopping early, so each missing field shows its own warning. The
    ''' tab switches to the page of the last failing check: order fields use tab 0 and waybill
    ''' fields use tab 1. The result is kept in blnIlkKontrol as well as being returned.
    ''' </summary>
    Private Function KayitKontrol() As Boolean
        blnIlkKontrol = True
        If txtSipCariKodu.Text = "" Then
            MsgBox("Sipariş cari kaydı okunamadı!", 48, "UYARI")
            TabControl1.SelectedIndex = 0
            blnIlkKontrol = False
        End If
        If cmbSipDoviz.SelectedIndex = -1 Then
            MsgBox("Sipariş döviz cinsi okunamadı!", 48, "UYARI")
            TabControl1.SelectedIndex = 0
            blnIlkKontrol = False
        End If

        If cmbSipDepo.SelectedIndex = -1 Then
            MsgBox("Sipariş depo kaydı okunamadı!", 48, "UYARI")
            TabControl1.SelectedIndex = 0
            blnIlkKontrol = False
        End If

        If txtIrsCariKodu.Text = "" Then
            MsgBox("İrsaliye cari kaydı okunamadı!", 48, "UYARI")
            TabControl1.SelectedIndex = 1
            blnIlkKontrol = False
        End If
        If cmbIrsDepo.SelectedIndex = -1 Then
            MsgBox("İrsaliye depo kaydı okunamadı!", 48, "UYARI")
            TabControl1.SelectedIndex = 1
            blnIlkKontrol = False
        End If
        If cmbIrsDoviz.SelectedIndex = -1 Then
            MsgBox("İrsaliye döviz cinsi okunamadı!", 48, "UYARI")
            TabControl1.SelectedIndex = 1
            blnIlkKontrol = False
        End If


        Return blnIlkKontrol
    End Function

    Private Function IrsaliyeVarYok() As Boolean
        'İrsaliyede miktar olup olmadığını kontrol eder.

        For i As Integer = 0 To dsListe.Tables(0).Rows.Count - 1
            ' Returns on the first positive quantity; an empty list gives False.
            If dsListe.Tables(0).Rows(i).Item("IRSALIYE MIKTAR") > 0 Then
                Return True
            End If
        Next
        Return False
    End Function

#Region "İrsaliye sil"
    Private Sub btnIrsaliyeSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIrsaliyeSil.Click
        Call Button_IrsaliyeyiSil()
    End Sub

    ''' <summary>
    ''' Deletes the waybill after a date-limit check and a confirmation. The slip deletion table and
    ''' the status-13 table are built first, and then both are sent in one SiparisIrsaliyeSil_1
    ''' call. If either build fails, nothing is sent.
    ''' </summary>
    Private Sub Button_IrsaliyeyiSil()
        ' GenelParametreler runs before pdGnParTarihLimit is compared, and waybills dated before
        ' that limit are refused.
        GenelParametreler()
        If dtpIrsTarih.Value.Date < pdGnParTarihLimit Then
            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", MsgBoxStyle.Exclamation, "UYARI")
            Exit Sub
        End If
        Dim strMsg As String = "Sadece sizin kodunuzla okutulanlar silinecektir!" & ControlChars.NewLine & _
        "Devam etmek istiyormusunuz?"
        ' The wording follows pbytParamSipOkutma. When it is 0 the whole waybill is removed;
        ' otherwise only the current user's scans are removed.
        If pbytParamSipOkutma = 0 Then strMsg = "İrsaliye tümüyle silinecektir!" & ControlChars.NewLine & _
        "Devam etmek istiyormusunuz?"

        If MsgBox(strMsg, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "İRSALİYE SİL") = MsgBoxResult.Yes Then
            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            If DatasetTabloHazirlaIrsDepoFisSil() Then
                If SiparisDurumHazirlik(13) Then
                    Dim strResult As String = ""

                    strResult = SiparisIrsaliyeSil_1(dsDepoFisSil, dsSipDurum)

                    Windows.Forms.Cursor.Current = Cursors.Default
                    ' The call reports failure as a result string that starts with "Hata".
                    If Not strResult.StartsWith("Hata") Then

                        pnlIrsaliyeIslemler.Enabled = False
                        If pbytParamSipOkutma = 0 Then
                            MsgBox("İrsaliye tümüyle silindi.", MsgBoxStyle.Information, "İRSALİYE SİL")
                        Else
                            MsgBox("İrsaliyeden sizin okuttuklarınız silindi.", MsgBoxStyle.Information, "İRSALİYE SİL")
                        End If

                        ' After Temizle, the barcode is blanked and then restored. This makes the
                        ' text really change, so txtSipBarkod raises its text change event even if
                        ' the old text was still there.
                        Dim s As String = txtSipBarkod.Text
                        Temizle()
                        txtSipBarkod.Text = ""
                        txtSipBarkod.Text = s

                    Else
                        MsgBox("İrsaliye silinemedi!", MsgBoxStyle.Critical, "HATA")
                    End If
                End If
            End If
        End If
    End Sub


    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        ' Only tabs 0 and 2 move focus; other tabs leave focus where it is.
        Select Case TabControl1.SelectedIndex
            Case 0
                txtSipBarkod.Focus()
            Case 2
                txtBarkod.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Offers to move the waybill date to the server date. It returns True without asking when the
    ''' flag is off, the order is closed, the waybill is ready, the server date cannot be read, or
    ''' the date already matches. Answering No clears blnIrsTarihGuncelle, so later calls return at
    ''' the first check without asking again. Returns False only when building dsTarih fails or the
    ''' update result starts with "Hata".
    ''' </summary>
    Private Function IrsaliyeTarihGuncelle() As Boolean
        If Not blnIrsTarihGuncelle Then Return True
        If blnSiparisKapandi Then Return True
        If blnIrsHazir Then Return True
        Dim dtServerTarih As Date = ServerTarihi()
        If dtServerTarih = Nothing Then Return True
        If dtpIrsTarih.Value = dtServerTarih.Date Then Return True

        If MsgBox("İrsaliye tarihi güncellensin mi?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "TARİH GÜNCELLEME") = MsgBoxResult.Yes Then
            blnIrsTarihGuncelle = True

            Windows.Forms.Cursor.Current = Cursors.WaitCursor

            If Not DatasetTabloHazirlaStokHarTarih() Then
                'hata!
                Windows.Forms.Cursor.Current = Cursors.Default
                Return False
            End If

            Dim strResult As String = ""
            strResult = SiparisIrsaliyeTarihGuncelle(dsTarih)
            Windows.Forms.Cursor.Current = Cursors.Default
            If Not strResult.StartsWith("Hata") Then
                MsgBox("İrsaliye tarihi güncellendi!", MsgBoxStyle.Information, "İRSALİYE")
                Windows.Forms.Cursor.Current = Cursors.WaitCursor
                ' On success the form is cleared and the order is reloaded from its barcode so the
                ' new date shows.
                Temizle()
                BarkoddanSiparisGetir()
                Return True
            Else
                MsgBox("Oluşan hata nedeniyle işlem iptal edildi!", MsgBoxStyle.Exclamation, "İRSALİYE")
                Return False
            End If
        Else
            blnIrsTarihGuncelle = False
            Return True
        End If
    End Function
#End Region

#Region "Rapor Yazdır"
    Private Sub btnYazdir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYazdir.Click
        Call Button_RaporTumYazdir()
    End Sub

    ''' <summary>
    ''' Prints the waybill report with seven parameters. The waybill number goes through CInt, so
    ''' non-numeric text throws and ends in the Catch message. When RaporCrystal_2 returns False,
    ''' only the cursor is reset here.
    ''' </summary>
    Private Sub Button_RaporTumYazdir()
        Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' KullaniciParametreAl runs before pbytParamSipOkutma, the user fields and
        ' pstrParamCurrentPrinter are read below.
        KullaniciParametreAl()

        Try
            Dim strParamName As String = ""
            Dim objParam() As Object = New Object(6) {}

            strParamName &= "@IRSSERI"
            objParam(0) = txtIrsSeri.Text
            strParamName &= "|@IRSNO"
            objParam(1) = CInt(txtIrsNo.Text)
            strParamName &= "|@IRSCINS"
            ' Uses bytSatisTipi with the same codes as IrsaliyeSec: 2 or 3 give 12, 1 gives 2 and
            ' 0 gives 0. For example, bytSatisTipi 3 sends @IRSCINS 12.
            Select Case bytSatisTipi
                Case 2, 3
                    objParam(2) = 12
                Case 1
                    objParam(2) = 2
                Case 0
                    objParam(2) = 0
            End Select
            strParamName &= "|@PARAM"
            objParam(3) = pbytParamSipOkutma
            strParamName &= "|@USERNO"
            objParam(4) = pintUserNo
            strParamName &= "|FIRMAADI"
            objParam(5) = pstrFirma
            strParamName &= "|KULLANICI"
            objParam(6) = pstrUserName

            If RaporCrystal_2("rpt_SiparisIrsaliyesi_PL.rpt", strParamName, pstrParamCurrentPrinter, 1, objParam) = False Then
                Windows.Forms.Cursor.Current = Cursors.Default
                Exit Sub
            Else
                Windows.Forms.Cursor.Current = Cursors.Default
                frmStatusMessage.Hide()
                MsgBox("Yazıcıya gönderildi.", MsgBoxStyle.Information, "BİLGİ")
            End If

        Catch ex As Exception
            Windows.Forms.Cursor.Current = Cursors.Default
            frmStatusMessage.Hide()
            MsgBox("Hata! Blok:Button_Yazdir " & ControlChars.NewLine & _
                   "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    Private Sub btnHata_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHata.Click
        Call Button_RaporHataYazdir()
    End Sub

    ''' <summary>
    ''' Prints the scan report, keyed by the order barcode text rather than the waybill number, with
    ''' the user and the pbytParamSipOkutma setting.
    ''' </summary>
    Private Sub Button_RaporHataYazdir()
        Windows.Forms.Cursor.Current = Cursors.WaitCursor

        KullaniciParametreAl()

        Try
            Dim strParamName As String = ""
            Dim objParam() As Object = New Object(4) {}

            strParamName &= "@BARKOD"
            objParam(0) = txtSipBarkod.Text
            strParamName &= "|@USERNO"
            objParam(1) = pintUserNo
            strParamName &= "|@SIPOKUTMA"
            objParam(2) = pbytParamSipOkutma
            strParamName &= "|FIRMAADI"
            objParam(3) = pstrFirma
            strParamName &= "|KULLANICI"
            objParam(4) = pstrUserName

            If RaporCrystal_2("rpt_SiparisOkumaRapor.rpt", strParamName, pstrParamCurrentPrinter, 1, objParam) = False Then
                Windows.Forms.Cursor.Current = Cursors.Default
                Exit Sub
            Else
                Windows.Forms.Cursor.Current = Cursors.Default
                frmStatusMessage.Hide()
                MsgBox("Yazıcıya gönderildi.", MsgBoxStyle.Information, "BİLGİ")
            End If

        Catch ex As Exception
            Windows.Forms.Cursor.Current = Cursors.Default
            frmStatusMessage.Hide()
            MsgBox("Hata! Blok:Button_RaporYazdir " & ControlChars.NewLine & _
                    "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub
#End Region

#Region "Rapor Sil"
    Private Sub btnRapSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call Button_RaporSil()
    End Sub

    ''' <summary>
    ''' Deletes the scan report for the current barcode. A confirmation is asked only when
    ''' pbytParamSipOkutma is 0; otherwise the deletion goes ahead without asking.
    ''' </summary>
    Private Sub Button_RaporSil()
        If pbytParamSipOkutma = 0 Then
            If MsgBox("Bu sipariş için tüm bölümlerin okutma raporu silincektir. Devam etmek istiyor musunuz?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "RAPOR SİL") = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        Try
            Dim strSP As String = ""
            Dim objParam() As Object = New Object(2) {}
            Dim dsSil As New DataSet

            strSP = "@BARKOD|@USERNO|@SIPOKUTMA"
            objParam(0) = txtSipBarkod.Text
            objParam(1) = pintUserNo
            objParam(2) = pbytParamSipOkutma

            dsSil = mod_Genel.WebServisIslem(1, "sp_EB_FenbedorSiparisRaporSil", strSP, objParam)

            If dsSil IsNot Nothing Then
                ' Success means the first cell of the returned first row is 0. Any other value, a
                ' Nothing result, or an exception (such as an empty table) all give the same
                ' failure message.
                If dsSil.Tables(0).Rows(0).Item(0) = 0 Then
                    MsgBox("Okutma raporu silindi.", MsgBoxStyle.Information, "BİLGİ")
                    Exit Sub
                End If
            End If
            MsgBox("Okutma raporu silinemedi.", MsgBoxStyle.Exclamation, "UYARI")
        Catch ex As Exception
            MsgBox("Okutma raporu silinemedi.", MsgBoxStyle.Exclamation, "UYARI")
        End Try

    End Sub
#End Region

#Region "Partiye Göre Grup Sil"
    Private Sub btnGrupSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGrupSil.Click
        Call Button_GrupSil()
    End Sub

#End Region

#Region "Rapor Fark Yazdır"
    Private Sub btnFark_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFark.Click
        Call Button_RaporFarkYazdir()
    End Sub
    ''' <summary>
    ''' Prints the difference report with eleven parameters. It sends the same first seven values as
    ''' the waybill report, plus the order series and number, the waybill date and the customer
    ''' code. Both txtIrsNo and txtSipNo go through CInt, so non-numeric text in either ends in the
    ''' Catch message.
    ''' </summary>
    Private Sub Button_RaporFarkYazdir()
        Windows.Forms.Cursor.Current = Cursors.WaitCursor

        KullaniciParametreAl()

        Try
            Dim strParamName As String = ""
            Dim objParam() As Object = New Object(10) {}

            strParamName &= "@IRSSERI"
            objParam(0) = txtIrsSeri.Text
            strParamName &= "|@IRSNO"
            objParam(1) = CInt(txtIrsNo.Text)
            strParamName &= "|@IRSCINS"
            ' Maps the sale type to the kind code in the same way as the waybill report, so the
            ' two reports get the same @IRSCINS.
            Select Case bytSatisTipi
                Case 2, 3
                    objParam(2) = 12
                Case 1
                    objParam(2) = 2
                Case 0
                    objParam(2) = 0
            End Select
            strParamName &= "|@PARAM"
            objParam(3) = pbytParamSipOkutma
            strParamName &= "|@USERNO"
            objParam(4) = pintUserNo
            strParamName &= "|FIRMAADI"
            objParam(5) = pstrFirma
            strParamName &= "|KULLANICI"
            objParam(6) = pstrUserName
            strParamName &= "|@SIPSERI"
            objParam(7) = txtSipSeri.Text
            strParamName &= "|@SIPNO"
            objParam(8) = CInt(txtSipNo.Text)
            strParamName &= "|TARIH"
            objParam(9) = dtpIrsTarih.Value
            strParamName &= "|MUSTERI"
            objParam(10) = txtIrsCariKodu.Text

            If RaporCrystal_2("rpt_SiparisIrsaliyeFark.rpt", strParamName, pstrParamCurrentPrinter, 1, objParam) = False Then
                Windows.Forms.Cursor.Current = Cursors.Default
                Exit Sub
            Else
                Windows.Forms.Cursor.Current = Cursors.Default
                frmStatusMessage.Hide()
                MsgBox("Yazıcıya gönderildi.", MsgBoxStyle.Information, "BİLGİ")
            End If

        Catch ex As Exception
            Windows.Forms.Cursor.Current = Cursors.Default
            frmStatusMessage.Hide()
            MsgBox("Hata! Blok:Button_Yazdir " & ControlChars.NewLine & _
                   "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub
#End Region

    Private Sub txtParti_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtParti.GotFocus
        ' Turns on inputPanel1 each time the batch field receives focus.
        inputPanel1.Enabled = True
    End Sub

End Class
End Namespace
