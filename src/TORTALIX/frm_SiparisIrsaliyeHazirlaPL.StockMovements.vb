' Builds the DataSet parameter tables that this form hands to web-service and stored-procedure
' calls, and runs the select, check and delete steps around them. The DatasetTabloHazirla routines
' create each table's columns once, with defaults taken from dsIrsaliye, pintUserNo or the server
' date. The Hazirlik routines then clear and refill those tables from form controls, dsBarkod and
' dsListe before each call. IrsaliyeSec fills dsIrsaliye and dsListe, which
' DatasetTabloHazirlaStokHarTarih and DepoFisHazirlikHepsi read. Errors caught here are shown in a
' MsgBox and, in the functions, become a False result instead of being rethrown.
Imports System.Data.SqlServerCe
Imports System.Drawing


Namespace TORTALIX
Partial Public Class frm_SiparisIrsaliyeHazirlaPL
    Inherits System.Windows.Forms.Form

#Region "Değişkenler"

    Private Function DatasetTabloHazirlaStokHarTarih()
        Try

            Dim dr As DataRow
            Dim dtarih As Date
            ' A ServerTarihi result equal to the Date default (Nothing) is treated as a failed
            ' read, and the cursor is reset before the message box.
            dtarih = mod_Genel.ServerTarihi
            If dtarih = Nothing Then
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                MsgBox("Server tarihi okunamadı!", MsgBoxStyle.Critical, "UYARI")
                Return False
            End If


            dsTarih = New DataSet


            dsTarih.Tables.Add("STOKHAR")
            With dsTarih.Tables("STOKHAR")
                ' Defaults are copied once, when each column is created. dsIrsaliye must already
                ' hold at least one row; otherwise Rows(0) throws and the Catch returns False.
                .Columns.Add("@SERI", System.Type.GetType("System.String")).DefaultValue = dsIrsaliye.Tables(0).Rows(0)("EVRAKSERI")
                .Columns.Add("@EVRAKNO", System.Type.GetType("System.Int32")).DefaultValue = dsIrsaliye.Tables(0).Rows(0)("EVRAKNO")
                .Columns.Add("@TIP", System.Type.GetType("System.Byte")).DefaultValue = dsIrsaliye.Tables(0).Rows(0)("TIP")
                .Columns.Add("@CINS", System.Type.GetType("System.Byte")).DefaultValue = dsIrsaliye.Tables(0).Rows(0)("CINS")
                .Columns.Add("@NORMALIADE", System.Type.GetType("System.Byte")).DefaultValue = dsIrsaliye.Tables(0).Rows(0)("NORMALIADE")
                .Columns.Add("@EVRAKTIP", System.Type.GetType("System.Byte")).DefaultValue = dsIrsaliye.Tables(0).Rows(0)("EVRAKTIP")
                .Columns.Add("@TARIH", System.Type.GetType("System.DateTime")).DefaultValue = dtarih.Date
            End With

            ' With no values assigned, this row carries every column's DefaultValue, which is the
            ' header of the loaded document.
            dr = dsTarih.Tables(0).NewRow()

            dsTarih.Tables(0).Rows.Add(dr)

            ' The fixed codes 2, 6, 0, 2 for TIP, CINS, NORMALIADE and EVRAKTIP are the same ones
            ' DepoFisHazirlikHepsi writes into each dsDepoFis row.
            dr = dsTarih.Tables(0).NewRow()
            dr("@TIP") = 2
            dr("@CINS") = 6
            dr("@NORMALIADE") = 0
            dr("@EVRAKTIP") = 2
            dr("@TARIH") = dtarih.Date
            dsTarih.Tables(0).Rows.Add(dr)

            Return True

        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlaStokHarTarih" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try

    End Function

    Private Sub DatasetTabloHazirlaSipDurum()
        Try

            dsSipDurum = New DataSet


            dsSipDurum.Tables.Add("DURUM")
            With dsSipDurum.Tables("DURUM")
                .Columns.Add("@RECNO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@EVRAKSERI", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@EVRAKNO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@REVIZYONID", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@DURUM", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@KULLANICI", System.Type.GetType("System.Int32")).DefaultValue = pintUserNo
                .Columns.Add("@ACIKLAMA", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@GUNCELLEMESAYISI", System.Type.GetType("System.Int32")).DefaultValue = 0
            End With
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlaSipDurum" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try

    End Sub

    ''' <summary>
    ''' Creates an empty IRSALIYE table in dsFark. Its column names contain spaces, such as "STOK
    ''' KODU" and "IRSALIYE MIKTAR", matching the column names that dsListe rows are read by
    ''' elsewhere in this form.
    ''' </summary>
    Private Sub DatasetTabloHazirlaFark()
        Try

            dsFark = New DataSet


            dsFark.Tables.Add("IRSALIYE")
            With dsFark.Tables("IRSALIYE")
                .Columns.Add("REC NO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("BARKOD", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("SIP EVRAK NO", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("STOK KODU", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("STOK ADI", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("SIPARIS MIKTAR", System.Type.GetType("System.Double")).DefaultValue = 0.0
                .Columns.Add("IRSALIYE MIKTAR", System.Type.GetType("System.Double")).DefaultValue = 0.0
                .Columns.Add("KARSILANAN MIKTAR", System.Type.GetType("System.Double")).DefaultValue = 0.0

            End With
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirla" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try

    End Sub

    ''' <summary>
    ''' Replaces the contents of dsStokHar's first table with a single row for one stock line.
    ''' dsStokHar must already have every @ column assigned here, or the assignment throws into the
    ''' Catch. The result is False when the number box is empty or any step fails.
    ''' </summary>
    Private Function StokHarHazirlik(ByVal strStokKodu As String, ByVal strPartiKodu As String, ByVal intLotNo As String, ByVal dblMiktar As Double, ByVal blnEkle As Boolean) As Boolean
        Try

            ' Clearing first means each call sends exactly one row. A failure after this point
            ' leaves the table empty rather than holding the previous line.
            dsStokHar.Tables(0).Rows.Clear()

            Dim dr As DataRow
            Dim intSatirNo As Integer = 0
            dr = dsStokHar.Tables(0).NewRow

            ' The empty check comes before CInt. Non-numeric text still throws in CInt and reaches
            ' the Catch, whose message shows only the stock code.
            If txtIrsNo.Text.Trim = "" Then
                frmStatusMessage.Hide()
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                MsgBox("Hata! Blok:StokHarHazirlik" & vbCrLf & "Irsaliye no boş!", MsgBoxStyle.Critical, "HATA")
                Return False
            End If

            dr.Item("@EVRAKNO") = CInt(txtIrsNo.Text.Trim)
            dr.Item("@SERI") = txtIrsSeri.Text.Trim

            ' bytSatisTipi maps to @CINS as follows: Ihracat and Ozel give 12, IhracKayitli gives
            ' 2, and Normal gives 0. Any other value leaves @CINS unassigned.
            Select Case bytSatisTipi
                Case SiparisCins.Ihracat
                    dr("@CINS") = 12
                Case SiparisCins.IhracKayitli
                    dr("@CINS") = 2
                Case SiparisCins.Normal
                    dr("@CINS") = 0
                Case SiparisCins.Ozel
                    dr("@CINS") = 12
            End Select
            dr.Item("@STOKKODU") = strStokKodu
            dr.Item("@PARTI") = strPartiKodu
            dr.Item("@LOT") = intLotNo
            dr.Item("@MIKTAR") = CDbl(dblMiktar)
            ' The price list and salesperson always come from the first dsBarkod row, whichever
            ' line is being prepared, so dsBarkod needs at least one row.
            dr.Item("@FIYATLISTENO") = dsBarkod.Tables(0).Rows(0)("FIYATLISTENO")
            dr.Item("@PLASIYERKODU") = dsBarkod.Tables(0).Rows(0)("SATICIKODU")
            dr.Item("@EXIMKODU") = strEximKodu
            dr.Item("@HARTARIH") = dtpIrsTarih.Value.Date
            ' Source and target warehouse are both cmbIrsDepo here, unlike DepoFisHazirlik, which
            ' moves from cmbSipDepo to cmbIrsDepo.
            dr.Item("@KAYNAKDEPO") = cmbIrsDepo.SelectedValue
            dr.Item("@HEDEFDEPO") = cmbIrsDepo.SelectedValue
            dr.Item("@CARIKODU") = txtIrsCariKodu.Text
            dr.Item("@DVZCINSI") = cmbIrsDoviz.SelectedValue
            dr.Item("@EKLE") = blnEkle
            dsStokHar.Tables(0).Rows.Add(dr)

            Return True

        Catch ex As Exception
            frmStatusMessage.Hide()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            MsgBox("Hata! Blok:StokHarHazirlik" & vbCrLf & "Stok:" & strStokKodu, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Same single-row pattern as StokHarHazirlik, but for dsDepoFis, moving stock from the
    ''' cmbSipDepo warehouse to the cmbIrsDepo warehouse. The Clear runs before the Try, so a
    ''' missing dsDepoFis table throws to the caller instead of showing the MsgBox.
    ''' </summary>
    Private Function DepoFisHazirlik(ByVal strStokKodu As String, ByVal strPartiKodu As String, ByVal intLotNo As String, ByVal dblMiktar As Double, ByVal blnEkle As Boolean) As Boolean
        dsDepoFis.Tables(0).Rows.Clear()
        Try

            Dim dr As DataRow
            dr = dsDepoFis.Tables(0).NewRow()
            dr.Item("@HARTARIH") = dtpIrsTarih.Value.Date
            ' @HARTARIH is set before this check, but the row is added only after every field is
            ' filled, so a failed check adds nothing.
            If txtIrsNo.Text.Trim = "" Then
                frmStatusMessage.Hide()
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                MsgBox("Hata! Blok:DepoFisHazirlik" & vbCrLf & "Irsaliye no boş!", MsgBoxStyle.Critical, "HATA")
                Return False
            End If
            dr.Item("@EVRAKNO") = CInt(txtIrsNo.Text.Trim)
            dr.Item("@SERI") = txtIrsSeri.Text.Trim
            dr.Item("@KAYNAKDEPO") = cmbSipDepo.SelectedValue
            dr.Item("@HEDEFDEPO") = cmbIrsDepo.SelectedValue
            dr.Item("@STOKKODU") = strStokKodu
            dr.Item("@PARTI") = strPartiKodu
            dr.Item("@LOT") = intLotNo
            dr.Item("@MIKTAR") = CDbl(dblMiktar)
            dr.Item("@EKLE") = blnEkle
            dsDepoFis.Tables(0).Rows.Add(dr)
            Return True
        Catch ex As Exception
            frmStatusMessage.Hide()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            MsgBox("Hata! Blok:DepoFisHazirlik" & vbCrLf & "Stok:" & strStokKodu, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try
    End Function

    Private Function DepoFisHazirlikHepsi(ByVal strStokKodu As String, ByVal strPartiKodu As String, ByVal intLotNo As String, ByVal blnEkle As Boolean) As Boolean
        dsDepoFis.Tables(0).Rows.Clear()
        Try

            Dim intDepoFirma As Integer
            Dim intDepoHedef As Integer
            Dim intEvrakNo As Integer
            intDepoFirma = cmbSipDepo.SelectedValue
            intDepoHedef = cmbIrsDepo.SelectedValue
            intEvrakNo = 1
            ' Swapping source and target turns the same list into the reverse movement, so the
            ' same lines can be both added and taken back.
            If blnEkle = False Then
                intDepoFirma = cmbIrsDepo.SelectedValue
                intDepoHedef = cmbSipDepo.SelectedValue
                intEvrakNo = 2
            End If


            For intSatirNo = 0 To dsListe.Tables(0).Rows.Count - 1

                With dsListe.Tables(0).Rows(intSatirNo)
                    ' Zero and negative quantities are skipped, so lines that are not yet on the
                    ' document produce no movement.
                    If .Item("IRSALIYE MIKTAR") > 0 Then


                        Dim dr As DataRow
                        dr = dsDepoFis.Tables(0).NewRow()
                        dr.Item("@FIRMANO") = pintFirmaNo
                        dr.Item("@SERI") = txtIrsSeri.Text.Trim
                        dr.Item("@EVRAKNO") = intEvrakNo
                        dr.Item("@TIP") = 2
                        dr.Item("@CINS") = 6
                        dr.Item("@NORMALIADE") = 0
                        dr.Item("@EVRAKTIP") = 2
                        dr.Item("@HARTARIH") = dtpIrsTarih.Value.Date
                        dr.Item("@BELGENO") = ""
                        dr.Item("@BELGETARIHI") = dtpIrsTarih.Value.Date
                        dr.Item("@KAYNAKDEPO") = intDepoFirma
                        dr.Item("@HEDEFDEPO") = intDepoHedef
                        dr.Item("@ISEMRIKOD") = ""
                        ' Every row carries the stock code, batch, lot and quantity of its list line.
                        dr.Item("@STOKKODU") = .Item("STOK KODU")
                        dr.Item("@PARTI") = .Item("PARTI")
                        dr.Item("@LOT") = .Item("LOT")
                        ' @MIKTAR is the line's whole IRSALIYE MIKTAR, so one row moves the full
                        ' listed quantity of that stock, batch and lot.
                        dr.Item("@MIKTAR") = .Item("IRSALIYE MIKTAR")
                        dr.Item("@TUTAR") = 0
                        dr.Item("@USERNO") = pintUserNo
                        dsDepoFis.Tables(0).Rows.Add(dr)
                    End If

                End With

            Next

            Return True
        Catch ex As Exception
            frmStatusMessage.Hide()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            MsgBox("Hata! Blok:DepoFisHazirlikHepsi" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds dsSipDurum with one row per dsBarkod row. Each row copies that row's RECNO, series,
    ''' number, revision and GUNCELLEMESAYISI unchanged and adds the new bytDurum. An empty dsBarkod
    ''' gives an empty table and True. The Clear runs outside the Try.
    ''' </summary>
    Private Function SiparisDurumHazirlik(ByVal bytDurum As Byte) As Boolean
        dsSipDurum.Tables(0).Rows.Clear()
        Try


            Dim dr As DataRow
            For itag = 0 To dsBarkod.Tables(0).Rows.Count - 1
                dr = dsSipDurum.Tables(0).NewRow()
                With dsBarkod.Tables(0).Rows(itag)
                    dr.Item("@RECNO") = .Item("RECNO")
                    dr.Item("@EVRAKSERI") = .Item("EVRAKSERI")
                    dr.Item("@EVRAKNO") = .Item("EVRAKNO")
                    dr.Item("@REVIZYONID") = .Item("REVIZYONID")
                    dr.Item("@DURUM") = bytDurum
                    ' The description depends on bytDurum. Silindi and Hazirlandi embed the series
                    ' and number, for example "No:A-15" for series A and number 15. A non-numeric
                    ' txtIrsNo throws in CInt and the function returns False. Unmatched values
                    ' keep the column default.
                    Select Case bytDurum
                        Case IrsaliyeDurum.Hazirlaniyor
                            dr.Item("@ACIKLAMA") = String.Format("İrsaliye hazırlanıyor.")
                        Case IrsaliyeDurum.Silindi
                            dr.Item("@ACIKLAMA") = String.Format("İrsaliye silindi. No:{0}-{1}", txtIrsSeri.Text.Trim, CInt(txtIrsNo.Text))
                        Case IrsaliyeDurum.Hazirlandi
                            dr.Item("@ACIKLAMA") = String.Format("İrsaliye hazır. No:{0}-{1}", txtIrsSeri.Text.Trim, CInt(txtIrsNo.Text))
                        Case SiparisDurum.Kapandi
                            dr.Item("@ACIKLAMA") = String.Format("Sipariş kapandı.")
                    End Select
                    dr.Item("@KULLANICI") = pintUserNo
                    dr.Item("@GUNCELLEMESAYISI") = .Item("GUNCELLEMESAYISI")
                End With
                dsSipDurum.Tables(0).Rows.Add(dr)

            Next

            Return True
        Catch ex As Exception
            frmStatusMessage.Hide()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            MsgBox("Hata! Blok:SiparisDurumHazirlik" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Asks the web service for the document matching the series text, the order number from
    ''' dsBarkod and a CINS code. If a row comes back, it fills the document controls, loads the
    ''' line quantities into dsListe and binds the grid. It returns True only when both calls return
    ''' data. If the first call returns Nothing, it returns False. If the first call returns zero
    ''' rows, it falls through to setting the date from the server.
    ''' </summary>
    Private Function IrsaliyeSec() As Boolean
        Dim strParmAdi As String = ""
        Dim strParmDeger(2) As Object
        Dim dvList As DataView
        Dim dsIrsaliyeMiktar As DataSet

        dsIrsaliye = New DataSet


        'Stok Miktar kontrol
        strParmAdi = "@IRSSERI"
        strParmDeger(0) = txtIrsSeri.Text.Trim

        ' Parameter names are joined with "|" in the same order as the values array: @IRSSERI is
        ' 0, @IRSNO is 1 and @IRSCINS is 2. Adding a parameter needs both a name and a value at
        ' the matching index.
        strParmAdi += "|@IRSNO"
        strParmDeger(1) = dsBarkod.Tables(0).Rows(0)("EVRAKNO")

        strParmAdi += "|@IRSCINS"
        ' Uses the same CINS mapping as StokHarHazirlik, but reads SATISTIPI from dsBarkod instead
        ' of bytSatisTipi. An unmatched value leaves strParmDeger(2) as Nothing.
        Select Case dsBarkod.Tables(0).Rows(0)("SATISTIPI")
            Case SiparisCins.Ihracat
                strParmDeger(2) = 12
            Case SiparisCins.IhracKayitli
                strParmDeger(2) = 2
            Case SiparisCins.Normal
                strParmDeger(2) = 0
            Case SiparisCins.Ozel
                strParmDeger(2) = 12
        End Select

        dsIrsaliye = WebServisIslem(0, "sp_EB_SiparistenIrsaliyeSec_3", strParmAdi, strParmDeger)
        If dsIrsaliye Is Nothing = False Then
            If dsIrsaliye.Tables(0).Rows.Count > 0 Then

                With dsIrsaliye.Tables(0).Rows(0)
                    txtIrsSeri.Text = .Item("EVRAKSERI")
                    txtIrsNo.Text = .Item("EVRAKNO")
                    txtIrsCariKodu.Text = .Item("CARIKODU")
                    txtIrsCariAdi.Text = .Item("CARIADI")
                    ' The warehouse comes from pintGnParSipKarsilamaDepo, not from the returned
                    ' row.
                    cmbIrsDepo.SelectedValue = pintGnParSipKarsilamaDepo
                    cmbIrsDoviz.SelectedValue = .Item("DOVIZCINSI")
                    dtpIrsTarih.Value = CType(.Item("TARIH"), Date)
                End With

                pnlIrsaliyeIslemler.Enabled = True

                ' ReDim Preserve keeps the first three values. The second call therefore gets the
                ' same three parameters plus @PARAM and @USERNO, and the name string grows in step
                ' to five names.
                ReDim Preserve strParmDeger(4)

                strParmAdi += "|@PARAM"
                strParmDeger(3) = pbytParamSipOkutma
                strParmAdi += "|@USERNO"
                strParmDeger(4) = pintUserNo

                ' dsListe is cleared before the call, so the old lines are gone even when this
                ' call returns Nothing and the function returns False.
                dsListe.Tables(0).Rows.Clear()
                dsIrsaliyeMiktar = WebServisIslem(0, "sp_EB_SiparistenIrsaliyeMiktarSec", strParmAdi, strParmDeger)
                If dsIrsaliyeMiktar Is Nothing = False Then
                    ' Renaming the table to IRSALIYE lets Merge pair it with a dsListe table of
                    ' the same name. The five-column key (ANAGRUP, ALTGRUP, STOK KODU, PARTI, LOT)
                    ' identifies one line.
                    dsIrsaliyeMiktar.Tables(0).TableName = "IRSALIYE"
                    Dim pColumns(4) As DataColumn
                    pColumns(0) = dsIrsaliyeMiktar.Tables(0).Columns("ANAGRUP")
                    pColumns(1) = dsIrsaliyeMiktar.Tables(0).Columns("ALTGRUP")
                    pColumns(2) = dsIrsaliyeMiktar.Tables(0).Columns("STOK KODU")
                    pColumns(3) = dsIrsaliyeMiktar.Tables(0).Columns("PARTI")
                    pColumns(4) = dsIrsaliyeMiktar.Tables(0).Columns("LOT")
                    dsIrsaliyeMiktar.Tables(0).PrimaryKey = pColumns

                    dsListe.Merge(dsIrsaliyeMiktar)

                    dvList = dsListe.Tables(0).DefaultView
                    ' Rows can't be deleted through the grid-bound view. Sorting by STOK KODU
                    ' affects only the view, not dsListe's row order, which DepoFisHazirlikHepsi
                    ' walks.
                    dvList.AllowDelete = False
                    dvList.Sort = "STOK KODU"
                    grdListe.DataSource = dvList
                    Return True
                End If
                Return False
            End If

        Else
            Return False

        End If

        ' Reached only when the first call returned a DataSet with zero rows. The document date
        ' then defaults to the server's date, and an unreadable date gives False.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Dim dtarih As Date
        dtarih = mod_Genel.ServerTarihi
        If dtarih = Nothing Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            MsgBox("Server tarihi okunamadı!İrsaliye tarihini kontrol ediniz!", MsgBoxStyle.Critical, "UYARI")
            Return False
        End If
        dtpIrsTarih.Value = dtarih.Date

        Return True


    End Function

    ''' <summary>
    ''' Runs all six checks without stopping, so the user may see several messages. The tab ends on
    ''' the last failing check: 0 for order-side fields, 1 for document-side fields. The result is
    ''' also left in the blnIlkKontrol field.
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
    ''' Uses the same positive IRSALIYE MIKTAR test that DepoFisHazirlikHepsi uses to emit rows, so
    ''' False means that routine would produce no rows.
    ''' </summary>
    Private Function IrsaliyeVarYok() As Boolean
        For intId = 0 To dsListe.Tables(0).Rows.Count - 1
            If dsListe.Tables(0).Rows(intId)("IRSALIYE MIKTAR") > 0 Then Return True
        Next
        Return False
    End Function

    Private Sub btnIrsaliyeSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIrsaliyeSil.Click
        Button_IrsaliyeyiSil()
    End Sub
    ''' <summary>
    ''' Refuses dates before pdGnParTarihLimit and asks for confirmation, with wording that depends
    ''' on pbytParamSipOkutma. It then builds the delete table and the Silindi status rows and sends
    ''' both to SiparisIrsaliyeSil_1. If either preparation step returns False, nothing is sent.
    ''' </summary>
    Private Sub Button_IrsaliyeyiSil()
        Dim strSonuc As String
        GenelParametreler()


        ' Only the date part is compared, so a document dated exactly on the limit is still
        ' allowed.
        If dtpIrsTarih.Value.Date < pdGnParTarihLimit Then
            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", MsgBoxStyle.Exclamation, "UYARI")
            Exit Sub
        End If
        Dim strUyari As String = "Sadece sizin kodunuzla okutulanlar silinecektir!" & vbCrLf & "Devam etmek istiyormusunuz?"
        If pbytParamSipOkutma = SiparisOkumaParametresi.Tamami Then strUyari = "İrsaliye tümüyle silinecektir!" & vbCrLf & "Devam etmek istiyormusunuz?"
        If MsgBox(strUyari, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "İRSALİYE SİL") = MsgBoxResult.Yes Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            If DatasetTabloHazirlaIrsDepoFisSil() Then


                ' The Silindi description embeds txtIrsSeri and txtIrsNo, so this must run while
                ' they still hold the document shown, before Temizle.
                If SiparisDurumHazirlik(IrsaliyeDurum.Silindi) Then


                    strSonuc = ""
                    strSonuc = SiparisIrsaliyeSil_1(dsDepoFisSil, dsSipDurum)
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    ' Any result that doesn't start with "Hata", including an empty string, counts
                    ' as success.
                    If Not strSonuc.StartsWith("Hata") Then
                        pnlIrsaliyeIslemler.Enabled = False

                        If pbytParamSipOkutma = SiparisOkumaParametresi.Tamami Then
                            MsgBox("İrsaliye tümüyle silindi.", MsgBoxStyle.Information, "İRSALİYE SİL")
                        Else
                            MsgBox("İrsaliyeden sizin okuttuklarınız silindi.", MsgBoxStyle.Information, "İRSALİYE SİL")
                        End If
                        ' The barcode is saved across Temizle, then blanked and restored. This
                        ' makes the Text value change, so any TextChanged handler runs again even
                        ' if the value ends up the same.
                        Dim strBarkod As String = txtSipBarkod.Text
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

    ''' <summary>
    ''' Moves focus to the input box of the selected tab. Tab 1 gets no focus change.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Select Case TabControl1.SelectedIndex
            Case 0
                txtSipBarkod.Focus()
            Case 2
                txtBarkod.Focus()
        End Select
    End Sub

#End Region
End Class
End Namespace
