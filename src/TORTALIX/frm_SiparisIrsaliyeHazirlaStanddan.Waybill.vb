' Partial form code that turns a scanned order into a waybill and keeps the two in step through
' web-service calls in TORTALIX.mod_Genel. IrsaliyeSec loads any existing waybill for the order
' along with its line quantities into dsListe and grdListe, or falls back to the server date for a
' new one. The *Hazirlik helpers each clear and refill a one-purpose DataSet (stock movement,
' depot slip, order status) that the caller then hands to the service. Delete, date-update and
' print actions read the waybill fields the form already holds and the per-user scan setting
' pbytParamSipOkutma. The form-level fields carry the current stock item, sale type and prompt
' flags between these calls.
Namespace TORTALIX
Partial Public Class frm_SiparisIrsaliyeHazirlaStanddan
    Inherits System.Windows.Forms.Form

#Region "Globals"
    Dim blnMiktarOtomatik As Boolean = False

    ''' <summary>
    ''' Once set, blnIrsHazir and blnSiparisKapandi each make IrsaliyeTarihGuncelle return True
    ''' without prompting.
    ''' </summary>
    Dim blnIrsHazir As Boolean = False
    Dim blnSiparisKapandi As Boolean = False
    Dim blnSiparisSilindi As Boolean = False
    ''' <summary>
    ''' Starts True so the first IrsaliyeTarihGuncelle call may prompt; answering No clears it, and
    ''' later calls then skip the prompt.
    ''' </summary>
    Dim blnIrsTarihGuncelle As Boolean = True

    Dim intBirimPntr As Integer = 0
    ''' <summary>
    ''' The current stock item's code, used by StokHarHazirlik and DepoFisHazirlik as the row's
    ''' stock and in their error messages.
    ''' </summary>
    Dim strStokKodu As String = ""
    Dim strStokAnaGrup As String = ""
    Dim strStokAltGrup As String = ""
    Dim strStokAdi As String = ""
    ''' <summary>
    ''' Holds the result of the last KayitKontrol run.
    ''' </summary>
    Dim blnIlkKontrol As Boolean = False
    Dim strEximKodu As String = ""

    ''' <summary>
    ''' The order's sale type, which decides the waybill kind. Ozel is handled as Ihracat wherever
    ''' this is mapped in this file.
    ''' </summary>
    Dim bytSatisTipi As Byte = TORTALIX.mod_Genel.SiparisCins.Ozel

    Dim strSipBarkod As String = ""

    Private Enum FarkSonuc As Byte
        FarkYok = 0
        Hata = 1
        FarkTamamlandi = 3
    End Enum

#End Region

    Public Sub New()
        InitializeComponent()
        ' Takes the window state from a shared module value so that every form opens in the same
        ' state.
        WindowState = CType(TORTALIX.mod_Genel.intWindowsState, FormWindowState)
    End Sub

#Region "Helper"
#Region "Siparis"

#Region "StokHareketi"


    ''' <summary>
    ''' Builds the single parameter row for one stock movement of dblMiktar. The table is cleared
    ''' first, so it never holds more than this row, and it stays empty when the function returns
    ''' False. A blank waybill number is refused with a message. A non-numeric one, or an empty
    ''' dsBarkod, throws and ends in the catch block with the stock code shown.
    ''' </summary>
    Private Function StokHarHazirlik(ByVal dblMiktar As Double, ByVal blnEkle As Boolean) As Boolean
        Try
            dsStokHar.Tables(0).Rows.Clear()
            Dim drSH As DataRow
            Dim intRecno As Integer = 0

            drSH = dsStokHar.Tables(0).NewRow
            ' The row is created before this check but only added at the end, so an early return
            ' leaves the table empty.
            If txtIrsNo.Text.Trim = "" Then
                frmStatusMessage.Hide()
                Cursor.Current() = Cursors.Default
                MsgBox("Hata! Blok:StokHarHazirlik" & ControlChars.NewLine & "Irsaliye no boş!", 16, "HATA")
                Return False
            End If
            drSH.Item("@EVRAKNO") = CInt(txtIrsNo.Text.Trim)
            drSH.Item("@SERI") = txtIrsSeri.Text.Trim
            ' If the sale type matches no case, @CINS keeps the new row's default value.
            Select Case bytSatisTipi
                Case TORTALIX.mod_Genel.SiparisCins.Ihracat
                    drSH.Item("@CINS") = TORTALIX.mod_Genel.IrsaliyeCins.Ihracat
                Case TORTALIX.mod_Genel.SiparisCins.IhracKayitli
                    drSH.Item("@CINS") = TORTALIX.mod_Genel.IrsaliyeCins.IhracKayitli
                Case TORTALIX.mod_Genel.SiparisCins.Normal
                    drSH.Item("@CINS") = TORTALIX.mod_Genel.IrsaliyeCins.Normal
                Case TORTALIX.mod_Genel.SiparisCins.Ozel
                    drSH.Item("@CINS") = TORTALIX.mod_Genel.IrsaliyeCins.Ihracat
            End Select

            drSH.Item("@STOKKODU") = strStokKodu
            drSH.Item("@MIKTAR") = dblMiktar
            ' Price list and seller code come from the first scanned order row, so dsBarkod must
            ' already be loaded.
            drSH.Item("@FIYATLISTENO") = dsBarkod.Tables(0).Rows(0).Item("FIYATLISTENO")
            drSH.Item("@PLASIYERKODU") = dsBarkod.Tables(0).Rows(0).Item("SATICIKODU")
            drSH.Item("@EXIMKODU") = strEximKodu
            drSH.Item("@HARTARIH") = dtpIrsTarih.Value.Date
            ' Source and target are both the waybill depot, so this movement does not move stock
            ' between depots.
            drSH.Item("@KAYNAKDEPO") = cmbIrsDepo.SelectedValue
            drSH.Item("@HEDEFDEPO") = cmbIrsDepo.SelectedValue
            drSH.Item("@CARIKODU") = txtIrsCariKodu.Text
            drSH.Item("@DVZCINSI") = cmbIrsDoviz.SelectedValue
            drSH.Item("@EKLE") = blnEkle

            dsStokHar.Tables(0).Rows.Add(drSH)
            Return True
        Catch ex As Exception
            frmStatusMessage.Hide()
            Cursor.Current() = Cursors.Default
            MsgBox("Hata! Blok:StokHarHazirlik" & ControlChars.NewLine & "Stok:" & strStokKodu, 16, "HATA")
            Return False
        End Try

    End Function

#End Region

    ''' <summary>
    ''' Builds the single depot-slip row that moves dblMiktar of the current stock from the order
    ''' depot to the waybill depot. The table is cleared outside the Try, so a failed build still
    ''' leaves it empty.
    ''' </summary>
    Private Function DepoFisHazirlik(ByVal dblMiktar As Double, ByVal blnEkle As Boolean) As Boolean
        dsDepoFis.Tables(0).Rows.Clear()
        Try
            Dim drD As DataRow
            drD = dsDepoFis.Tables(0).NewRow
            drD.Item("@HARTARIH") = dtpIrsTarih.Value.Date
            If txtIrsNo.Text.Trim = "" Then
                frmStatusMessage.Hide()
                Cursor.Current() = Cursors.Default
                MsgBox("Hata! Blok:DepoFisHazirlik" & ControlChars.NewLine & "Irsaliye no boş!", 16, "HATA")
                Return False
            End If
            drD.Item("@EVRAKNO") = CInt(txtIrsNo.Text.Trim)
            ' The slip series is the order series with an "S" prefix. For example, order series
            ' "A" gives slip series "SA".
            drD.Item("@SERI") = "S" & txtSipSeri.Text.Trim

            drD.Item("@KAYNAKDEPO") = cmbSipDepo.SelectedValue
            drD.Item("@HEDEFDEPO") = cmbIrsDepo.SelectedValue
            drD.Item("@STOKKODU") = strStokKodu
            drD.Item("@MIKTAR") = dblMiktar


            drD.Item("@EKLE") = blnEkle

            dsDepoFis.Tables(0).Rows.Add(drD)
            Return True
        Catch ex As Exception
            frmStatusMessage.Hide()
            Cursor.Current() = Cursors.Default
            MsgBox("Hata! Blok:DepoFisHazirlik" & ControlChars.NewLine & "Stok:" & strStokKodu, 16, "HATA")
            Return False
        End Try

    End Function

    Private Function SiparisDurumHazirlik(ByVal bytDurum As Byte) As Boolean
        dsSipDurum.Tables(0).Rows.Clear()
        Try
            Dim drSD As DataRow
            For i As Integer = 0 To dsBarkod.Tables(0).Rows.Count - 1
                drSD = dsSipDurum.Tables(0).NewRow
                With dsBarkod.Tables(0).Rows(i)
                    drSD.Item("@RECNO") = .Item("RECNO")
                    drSD.Item("@EVRAKSERI") = .Item("EVRAKSERI")
                    drSD.Item("@EVRAKNO") = .Item("EVRAKNO")
                    drSD.Item("@REVIZYONID") = .Item("REVIZYONID")
                    drSD.Item("@DURUM") = bytDurum

                    Select Case bytDurum
                        Case TORTALIX.mod_Genel.IrsaliyeDurum.Hazirlaniyor
                            drSD.Item("@ACIKLAMA") = String.Format("İrsaliye hazırlanıyor.")
                        Case TORTALIX.mod_Genel.IrsaliyeDurum.Silindi
                            ' CInt throws on an empty or non-numeric waybill number. The catch
                            ' then shows the exception message and the whole build returns False.
                            drSD.Item("@ACIKLAMA") = String.Format("İrsaliye silindi. No:{0}-{1}", txtIrsSeri.Text.Trim, CInt(txtIrsNo.Text))
                        Case TORTALIX.mod_Genel.IrsaliyeDurum.Hazirlandi
                            drSD.Item("@ACIKLAMA") = String.Format("İrsaliye hazır. No:{0}-{1}", txtIrsSeri.Text.Trim, CInt(txtIrsNo.Text))
                        Case TORTALIX.mod_Genel.SiparisDurum.Kapandi
                            drSD.Item("@ACIKLAMA") = String.Format("Sipariş kapandı.")
                    End Select

                    drSD.Item("@KULLANICI") = TORTALIX.mod_Genel.pintUserNo
                    ' The update counter is passed through unchanged from the loaded order row.
                    drSD.Item("@GUNCELLEMESAYISI") = .Item("GUNCELLEMESAYISI")
                End With
                dsSipDurum.Tables(0).Rows.Add(drSD)
            Next
            Return True
        Catch ex As Exception
            frmStatusMessage.Hide()
            Cursor.Current() = Cursors.Default
            MsgBox("Hata! Blok:SiparisDurumHazirlik" & ControlChars.NewLine & "Mesaj:" & ex.Message, 16, "HATA")
            Return False
        End Try
    End Function

#End Region


#Region "Irsaliye Listesi"

#Region "Irsaliye"


    ''' <summary>
    ''' Looks up the waybill for the scanned order with three parameters. Parameter names are joined
    ''' with "|" and must line up by position with strParamValue. If a record is found, the waybill
    ''' fields are filled, the action panel is enabled, and the line quantities are loaded into
    ''' grdListe. If no record comes back, control falls through to the server-date block below,
    ''' which is the start of a new waybill. A Nothing result from either service call returns
    ''' False.
    ''' </summary>
    Private Function IrsaliyeSec() As Boolean

        Dim strParamName As String = ""
        Dim strParamValue() As Object

        Dim sifresiz As DateTime

        ReDim strParamValue(2)
        dsIrsaliye = New DataSet
        strParamName = "@IRSSERI"
        strParamValue(0) = txtIrsSeri.Text.Trim
        strParamName += "|@IRSNO"
        ' The waybill number sent is the order's EVRAKNO from dsBarkod, while the series comes
        ' from the waybill text box.
        strParamValue(1) = dsBarkod.Tables(0).Rows(0).Item("EVRAKNO")

        strParamName += "|@IRSCINS"
        ' SATISTIPI is compared as an Object. A value none of these cases matches leaves the third
        ' parameter as Nothing.
        Select Case dsBarkod.Tables(0).Rows(0).Item("SATISTIPI")
            Case TORTALIX.mod_Genel.SiparisCins.Ihracat
                strParamValue(2) = TORTALIX.mod_Genel.IrsaliyeCins.Ihracat
            Case TORTALIX.mod_Genel.SiparisCins.IhracKayitli
                strParamValue(2) = TORTALIX.mod_Genel.IrsaliyeCins.IhracKayitli
            Case TORTALIX.mod_Genel.SiparisCins.Normal
                strParamValue(2) = TORTALIX.mod_Genel.IrsaliyeCins.Normal
            Case TORTALIX.mod_Genel.SiparisCins.Ozel
                strParamValue(2) = TORTALIX.mod_Genel.IrsaliyeCins.Ihracat
        End Select
        dsIrsaliye = TORTALIX.mod_Genel.WebServisIslem(0, "sp_EB_SiparistenIrsaliyeSec_3", strParamName, strParamValue)
        If dsIrsaliye Is Nothing = False Then
            If dsIrsaliye.Tables(0).Rows.Count > 0 Then
                With dsIrsaliye.Tables(0).Rows(0)
                    txtIrsSeri.Text = CType(.Item("EVRAKSERI"), String)
                    txtIrsNo.Text = CType(.Item("EVRAKNO"), String)
                    txtIrsCariKodu.Text = CType(.Item("CARIKODU"), String)
                    txtIrsCariAdi.Text = CType(.Item("CARIADI"), String)
                    ' The depot always comes from the general parameter for the fulfilment depot,
                    ' not from the stored waybill.
                    cmbIrsDepo.SelectedValue = TORTALIX.mod_Genel.pintGnParSipKarsilamaDepo
                    cmbIrsDoviz.SelectedValue = .Item("DOVIZCINSI")
                    dtpIrsTarih.Value = CType(.Item("TARIH"), Date)
                End With
                pnlIrsaliyeIslemler.Enabled = True

                ' Reuses the first three parameters and appends @PARAM and @USERNO, so the
                ' quantity query is scoped by the same scan setting and user as the delete and
                ' print actions.
                ReDim Preserve strParamValue(4)
                strParamName += "|@PARAM"
                strParamValue(3) = TORTALIX.mod_Genel.pbytParamSipOkutma
                strParamName += "|@USERNO"
                strParamValue(4) = TORTALIX.mod_Genel.pintUserNo

                dsListe.Tables(0).Rows.Clear()

                Dim dsGrid As DataSet
                dsGrid = TORTALIX.mod_Genel.WebServisIslem(0, "sp_EB_SiparistenIrsaliyeMiktarSec", strParamName, strParamValue)
                If dsGrid Is Nothing = False Then
                    dsGrid.Tables(0).TableName = "IRSALIYE"
                    ' DataSet.Merge matches incoming rows to existing rows by primary key, so
                    ' group, subgroup and stock code together identify one grid line.
                    dsGrid.Tables(0).PrimaryKey = New DataColumn() {dsGrid.Tables(0).Columns("ANAGRUP"), dsGrid.Tables(0).Columns("ALTGRUP"), dsGrid.Tables(0).Columns("STOK KODU")}
                    dsListe.Merge(dsGrid)

                    Dim dvLst As DataView
                    dvLst = dsListe.Tables(0).DefaultView
                    dvLst.AllowDelete = False
                    ' Sorting the view by stock code keeps the grid ordered no matter what order
                    ' the service returns rows in.
                    dvLst.Sort = "STOK KODU"
                    grdListe.DataSource = dvLst
                    Return True
                Else
                    Return False
                End If
            End If
        Else
            Return False
        End If
        ' Only reached when the lookup returned a table with no rows.
        Cursor.Current = Cursors.Default
        sifresiz = TORTALIX.mod_Genel.ServerTarihi
        ' A DateTime compared with Nothing equals its default value, so this catches a failed
        ' server-date read.
        If sifresiz = Nothing Then
            Cursor.Current() = Cursors.Default
            MsgBox("Server tarihi okunamadı!İrsaliye tarihini kontrol ediniz!", MsgBoxStyle.Critical, "UYARI")
            Return False
        Else
            dtpIrsTarih.Value = sifresiz.Date
            Return True
        End If

    End Function

#End Region

    ''' <summary>
    ''' Runs every check rather than stopping at the first failure, so each missing field shows its
    ''' own message. The tab left selected belongs to the last failing check. For example, a missing
    ''' order depot and a missing waybill currency give two messages and end on tab 1.
    ''' </summary>
    Private Function KayitKontrol() As Boolean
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
    ''' Returns True when any grid line has a waybill quantity above zero. An empty list gives
    ''' False.
    ''' </summary>
    Private Function IrsaliyeVarYok() As Boolean
        For i As Integer = 0 To dsListe.Tables(0).Rows.Count - 1
            If dsListe.Tables(0).Rows(i).Item("IRSALIYE MIKTAR") > 0 Then Return True
        Next
        Return False
    End Function

#End Region


#End Region




    Private Sub btnIrsaliyeSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIrsaliyeSil.Click
        Button_IrsaliyeyiSil()
    End Sub

    ''' <summary>
    ''' Deletes the waybill, or only the current user's scans when pbytParamSipOkutma is not 0. It
    ''' does this in one service call that takes both the depot-slip delete set and the "Silindi"
    ''' status rows.
    ''' </summary>
    Private Sub Button_IrsaliyeyiSil()
        ' Parameters are refreshed first so that the date-limit check uses the current limit.
        TORTALIX.mod_Genel.GenelParametreler()

        If dtpIrsTarih.Value.Date < TORTALIX.mod_Genel.pdGnParTarihLimit Then
            MsgBox(Format(TORTALIX.mod_Genel.pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", MsgBoxStyle.Exclamation, "UYARI")
            Exit Sub
        End If
        Dim strMsg As String = "Sadece sizin kodunuzla okutulanlar silinecektir!" & ControlChars.NewLine & "Devam etmek istiyormusunuz?"
        If TORTALIX.mod_Genel.pbytParamSipOkutma = 0 Then
            strMsg = "İrsaliye tümüyle silinecektir!" & ControlChars.NewLine & "Devam etmek istiyormusunuz?"
        End If
        If MsgBox(strMsg, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "İRSALİYE SİL") = MsgBoxResult.Yes Then
            Cursor.Current = Cursors.WaitCursor
            ' Both datasets must be built before the single service call. Either failing aborts
            ' the delete with nothing sent.
            If DatasetTabloHazirlaIrsDepoFisSil() = False Then Exit Sub
            If SiparisDurumHazirlik(TORTALIX.mod_Genel.IrsaliyeDurum.Silindi) = False Then Exit Sub
            Dim strHata As String = ""

            strHata = TORTALIX.mod_Genel.SiparisIrsaliyeSil_1(dsDepoFisSil, dsSipDurum)

            Cursor.Current() = Cursors.Default
            ' The service reports failure through a string that starts with "Hata", not by
            ' throwing.
            If strHata.StartsWith("Hata") = True Then
                MsgBox("İrsaliye silinemedi!", MsgBoxStyle.Critical, "HATA")
            Else
                pnlIrsaliyeIslemler.Enabled = False
                If TORTALIX.mod_Genel.pbytParamSipOkutma = 0 Then
                    MsgBox("İrsaliye tümüyle silindi.", MsgBoxStyle.Information, "İRSALİYE SİL")
                Else
                    MsgBox("İrsaliyeden sizin okuttuklarınız silindi.", MsgBoxStyle.Information, "İRSALİYE SİL")

                End If
                Dim sipNo As String = txtSipBarkod.Text
                Temizle()
                ' Blanking the box before restoring the saved barcode makes the restore a real
                ' text change, so TextChanged is raised even if Temizle left the same text behind.
                txtSipBarkod.Text = ""
                txtSipBarkod.Text = sipNo
            End If
        End If
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        ' Tab 1 has no scan box, so only tabs 0 and 2 move the focus.
        Select Case TabControl1.SelectedIndex
            Case 0
                txtSipBarkod.Focus()
            Case 2
                txtBarkod.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' Offers to move the waybill date to the server date. True means the caller may go on,
    ''' including every case where nothing was asked or changed. False comes only from a failed
    ''' dataset build or a service error. The checks run from cheapest to costliest, so the server
    ''' date is only fetched when no flag has already ended the call.
    ''' </summary>
    Private Function IrsaliyeTarihGuncelle() As Boolean
        If blnIrsTarihGuncelle = False Then Return True

        If blnSiparisKapandi = True Then Return True

        If blnIrsHazir = True Then Return True

        Dim sifresiz As DateTime = TORTALIX.mod_Genel.ServerTarihi
        ' An unreadable server date is not treated as an error here, so the caller carries on with
        ' the old date.
        If sifresiz = Nothing Then Return True

        If dtpIrsTarih.Value = sifresiz.Date Then Return True

        If MsgBox("İrsaliye tarihi güncellensin mi?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "TARİH GÜNCELLEME") = MsgBoxResult.Yes Then
            blnIrsTarihGuncelle = True

            Cursor.Current = Cursors.WaitCursor
            ' The cursor has to be reset on this early return because the wait cursor was set just
            ' above.
            If Not DatasetTabloHazirlaStokHarTarih() Then Cursor.Current = Cursors.Default : Return False

            Dim strHata As String = TORTALIX.mod_Genel.SiparisIrsaliyeTarihGuncelle(dsTarih)
            Cursor.Current = Cursors.Default

            If strHata.StartsWith("Hata") = False Then
                MsgBox("İrsaliye tarihi güncellendi!", MsgBoxStyle.Information, "İRSALİYE")

                Cursor.Current = Cursors.WaitCursor
                ' After a successful update the form is cleared and the order is reloaded from its
                ' barcode, so every field shows the stored state.
                Temizle()
                BarkoddanSiparisGetir()
                Return True
            Else
                MsgBox("Oluşan hata nedeniyle işlem iptal edildi!", MsgBoxStyle.Exclamation, "İRSALİYE")
                Return False
            End If
        Else
            ' Declining turns the prompt off for later calls.
            blnIrsTarihGuncelle = False
            Return True
        End If

    End Function

    Private Sub btnYazdir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYazdir.Click
        Button_RaporTumYazdir()
    End Sub

    ''' <summary>
    ''' Prints the waybill report for the current waybill. Names in strParameterName are joined with
    ''' "|" and map by position to the seven values. A non-numeric waybill number throws in CInt,
    ''' and the catch reports it.
    ''' </summary>
    Private Sub Button_RaporTumYazdir()
        Cursor.Current = Cursors.WaitCursor
        ' User parameters are reloaded first so that the current printer and user name are used.
        TORTALIX.mod_Genel.KullaniciParametreAl()
        Try

            Dim strParameterName As String
            Dim strParameterValue2(6) As Object

            strParameterName = ""
            strParameterName += "@IRSSERI"
            strParameterValue2(0) = txtIrsSeri.Text
            strParameterName += "|@IRSNO"
            strParameterValue2(1) = CInt(txtIrsNo.Text)
            strParameterName += "|@IRSCINS"

            Select Case bytSatisTipi
                ' Ozel shares the Ihracat waybill kind, in the same way as StokHarHazirlik and
                ' IrsaliyeSec.
                Case TORTALIX.mod_Genel.SiparisCins.Ihracat, TORTALIX.mod_Genel.SiparisCins.Ozel
                    strParameterValue2(2) = TORTALIX.mod_Genel.IrsaliyeCins.Ihracat
                Case TORTALIX.mod_Genel.SiparisCins.IhracKayitli
                    strParameterValue2(2) = TORTALIX.mod_Genel.IrsaliyeCins.IhracKayitli
                Case TORTALIX.mod_Genel.SiparisCins.Normal
                    strParameterValue2(2) = TORTALIX.mod_Genel.IrsaliyeCins.Normal
            End Select

            strParameterName += "|@PARAM"
            ' Passing the scan setting and user number lets the report apply the same per-user
            ' scope as the delete action.
            strParameterValue2(3) = TORTALIX.mod_Genel.pbytParamSipOkutma
            strParameterName += "|@USERNO"
            strParameterValue2(4) = TORTALIX.mod_Genel.pintUserNo

            strParameterName += "|FIRMAADI"
            strParameterValue2(5) = TORTALIX.mod_Genel.pstrFirma
            strParameterName += "|KULLANICI"
            strParameterValue2(6) = TORTALIX.mod_Genel.pstrUserName

            ' When the report call returns False, only the cursor is reset and no confirmation is
            ' shown.
            If TORTALIX.mod_Genel.RaporCrystal_2("rpt_SiparisIrsaliyesi.rpt", strParameterName, TORTALIX.mod_Genel.pstrParamCurrentPrinter, 1, strParameterValue2) = False Then
                Cursor.Current = Cursors.Default
                Exit Sub
            End If
            Cursor.Current = Cursors.Default
            frmStatusMessage.Hide()
            MsgBox("Yazıcıya gönderildi.", MsgBoxStyle.Information, "BİLGİ")

        Catch ex As Exception
            Cursor.Current = Cursors.Default
            frmStatusMessage.Hide()
            MsgBox("Hata! Blok:Button_Yazdir " & ControlChars.NewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "HATA")
        End Try

    End Sub


    Private Sub btnHata_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHata.Click
        Button_RaporHataYazdir()
    End Sub

    ''' <summary>
    ''' Prints the scan report keyed by the order barcode rather than by the waybill, so it works
    ''' before any waybill number exists. It sends five values.
    ''' </summary>
    Private Sub Button_RaporHataYazdir()
        Cursor.Current = Cursors.WaitCursor
        TORTALIX.mod_Genel.KullaniciParametreAl()
        Try

            Dim strParameterName As String
            Dim strParameterValue2(4) As Object
            strParameterName = ""
            strParameterName += "@BARKOD"
            strParameterValue2(0) = txtSipBarkod.Text
            strParameterName += "|@USERNO"
            strParameterValue2(1) = TORTALIX.mod_Genel.pintUserNo

            strParameterName += "|@SIPOKUTMA"
            strParameterValue2(2) = TORTALIX.mod_Genel.pbytParamSipOkutma

            strParameterName += "|FIRMAADI"
            strParameterValue2(3) = TORTALIX.mod_Genel.pstrFirma
            strParameterName += "|KULLANICI"
            strParameterValue2(4) = TORTALIX.mod_Genel.pstrUserName

            If TORTALIX.mod_Genel.RaporCrystal_2("rpt_SiparisOkumaRapor.rpt", strParameterName, TORTALIX.mod_Genel.pstrParamCurrentPrinter, 1, strParameterValue2) = False Then
                Cursor.Current = Cursors.Default
                Exit Sub
            End If
            Cursor.Current = Cursors.Default
            frmStatusMessage.Hide()
            MsgBox("Yazıcıya gönderildi.", MsgBoxStyle.Information, "BİLGİ")

        Catch ex As Exception
            Cursor.Current = Cursors.Default
            frmStatusMessage.Hide()
            MsgBox("Hata! Blok:Button_RaporYazdir " & ControlChars.NewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "HATA")
        End Try

    End Sub

    Private Sub btnGrupSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGrupSil.Click
        Button_GrupSil()

    End Sub


    Private Sub btnFark_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFark.Click
        Button_RaporFarkYazdir()
    End Sub

    ''' <summary>
    ''' Prints the difference report. It adds order series and number, waybill date and customer
    ''' code to the seven waybill parameters, giving eleven values in total. Both the waybill number
    ''' and the order number go through CInt, so either being blank or non-numeric ends in the catch
    ''' block.
    ''' </summary>
    Private Sub Button_RaporFarkYazdir()
        Cursor.Current = Cursors.WaitCursor
        TORTALIX.mod_Genel.KullaniciParametreAl()
        Try
            Dim strParameterName As String
            Dim strParameterValue2(10) As Object

            strParameterName = ""
            strParameterName += "@IRSSERI"
            strParameterValue2(0) = txtIrsSeri.Text
            strParameterName += "|@IRSNO"
            strParameterValue2(1) = CInt(txtIrsNo.Text)
            strParameterName += "|@IRSCINS"
            Select Case bytSatisTipi
                Case TORTALIX.mod_Genel.SiparisCins.Ihracat, TORTALIX.mod_Genel.SiparisCins.Ozel
                    strParameterValue2(2) = TORTALIX.mod_Genel.IrsaliyeCins.Ihracat
                Case TORTALIX.mod_Genel.SiparisCins.IhracKayitli
                    strParameterValue2(2) = TORTALIX.mod_Genel.IrsaliyeCins.IhracKayitli
                Case TORTALIX.mod_Genel.SiparisCins.Normal
                    strParameterValue2(2) = TORTALIX.mod_Genel.IrsaliyeCins.Normal
            End Select
            strParameterName += "|@PARAM"
            strParameterValue2(3) = TORTALIX.mod_Genel.pbytParamSipOkutma
            strParameterName += "|@USERNO"
            strParameterValue2(4) = TORTALIX.mod_Genel.pintUserNo
            strParameterName += "|FIRMAADI"
            strParameterValue2(5) = TORTALIX.mod_Genel.pstrFirma
            strParameterName += "|KULLANICI"
            strParameterValue2(6) = TORTALIX.mod_Genel.pstrUserName
            strParameterName += "|@SIPSERI"
            strParameterValue2(7) = CStr(txtSipSeri.Text)
            strParameterName += "|@SIPNO"
            strParameterValue2(8) = CInt(txtSipNo.Text)
            strParameterName += "|TARIH"
            ' The full picker value, time included, is passed as the date.
            strParameterValue2(9) = dtpIrsTarih.Value
            strParameterName += "|MUSTERI"
            strParameterValue2(10) = txtIrsCariKodu.Text
            If TORTALIX.mod_Genel.RaporCrystal_2("rpt_SiparisIrsaliyeFark.rpt", strParameterName, TORTALIX.mod_Genel.pstrParamCurrentPrinter, 1, strParameterValue2) = False Then
                Cursor.Current = Cursors.Default
                Exit Sub
            End If
            Cursor.Current = Cursors.Default
            frmStatusMessage.Hide()
            MsgBox("Yazıcıya gönderildi.", MsgBoxStyle.Information, "BİLGİ")

        Catch ex As Exception
            Cursor.Current = Cursors.Default
            frmStatusMessage.Hide()
            MsgBox("Hata! Blok:Button_Yazdir " & ControlChars.NewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "HATA")
        End Try

    End Sub


End Class
End Namespace
