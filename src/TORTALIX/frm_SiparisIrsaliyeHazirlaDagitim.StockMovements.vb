' Prepares the in-memory parameter tables for turning order lines into a waybill and a depot
' transfer slip, loads any existing waybill for the scanned order, and checks the form before
' saving. The DatasetTabloHazirla methods create each table with its columns and defaults. The
' Hazirlik methods then clear that table and fill it with fresh rows, so the builders must run
' first. Several methods share state: row 0 of dsBarkod, strStokKodu, strEximKodu and the waybill
' controls (txtIrsSeri, txtIrsNo, cmbIrsDepo, dtpIrsTarih). IrsaliyeSec fills dsIrsaliye, which
' DatasetTabloHazirlaStokHarTarih later reads, and merges the waybill quantities into dsListe,
' which is bound to grdListe.
Imports System.Windows.Forms
Imports DataGridCustomColumns
Imports System.Data.SqlServerCe

Namespace TORTALIX
Partial Public Class frm_SiparisIrsaliyeHazirlaDagitim
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each DefaultValue is read from the controls only when this runs, so later edits on the form
    ''' do not change these defaults. StokHarHazirlik and DepoFisHazirlik therefore write the
    ''' control-dependent fields again on every row. The column names use the same @ style as the
    ''' parameter names passed to WebServisIslem.
    ''' </summary>
    Private Sub DatasetTabloHazirlaStokHar()
        Try
            dsStokHar = New DataSet
            dsStokHar.Tables.Add("STOKHAR")
            With dsStokHar.Tables("STOKHAR")
                .Columns.Add("@FIRMANO", GetType(Byte)).DefaultValue = pintFirmaNo
                .Columns.Add("@SERI", GetType(String)).DefaultValue = txtIrsSeri.Text
                .Columns.Add("@EVRAKNO", GetType(Int32)).DefaultValue = 0
                .Columns.Add("@TIP", GetType(Byte)).DefaultValue = 1
                ' The default of 12 only applies when bytSatisTipi matches none of the cases in
                ' StokHarHazirlik.
                .Columns.Add("@CINS", GetType(Byte)).DefaultValue = 12
                .Columns.Add("@NORMALIADE", GetType(Byte)).DefaultValue = 0
                .Columns.Add("@EVRAKTIP", GetType(Byte)).DefaultValue = 1
                .Columns.Add("@HARTARIH", GetType(DateTime)).DefaultValue = dtpIrsTarih.Value.Date
                ' Source and target are the same waybill depot, so this movement does not move
                ' stock between depots.
                .Columns.Add("@KAYNAKDEPO", GetType(Byte)).DefaultValue = cmbIrsDepo.SelectedValue
                .Columns.Add("@HEDEFDEPO", GetType(Byte)).DefaultValue = cmbIrsDepo.SelectedValue
                .Columns.Add("@STOKKODU", GetType(String)).DefaultValue = ""
                .Columns.Add("@PARTI", GetType(String)).DefaultValue = ""
                .Columns.Add("@LOT", GetType(Int32)).DefaultValue = 0
                .Columns.Add("@MIKTAR", GetType(Double)).DefaultValue = 0
                .Columns.Add("@USERNO", GetType(Int32)).DefaultValue = pintUserNo
                .Columns.Add("@ACIKLAMA", GetType(String)).DefaultValue = ""
                .Columns.Add("@CARICINS", GetType(Byte)).DefaultValue = 0
                .Columns.Add("@CARIKODU", GetType(String)).DefaultValue = txtIrsCariKodu.Text
                .Columns.Add("@DVZCINSI", GetType(Byte)).DefaultValue = cmbIrsDoviz.SelectedValue
                .Columns.Add("@ODEME", GetType(Int32)).DefaultValue = 0
                .Columns.Add("@EXIMKODU", GetType(String)).DefaultValue = ""
                .Columns.Add("@FIYATLISTENO", GetType(Int32)).DefaultValue = 0
                .Columns.Add("@PLASIYERKODU", GetType(String)).DefaultValue = ""
                .Columns.Add("@EKLE", GetType(Boolean)).DefaultValue = True
            End With

            ' This is a separate DataSet whose table has the same name, STOKHAR. It differs from
            ' the waybill table in TIP 2, CINS 6 and EVRAKTIP 2, and it moves goods from the order
            ' depot to the waybill depot.
            dsDepoFis = New DataSet
            dsDepoFis.Tables.Add("STOKHAR")
            With dsDepoFis.Tables("STOKHAR")
                .Columns.Add("@FIRMANO", GetType(Byte)).DefaultValue = pintFirmaNo
                ' The trimmed order series is prefixed with P, for example an order series of "A "
                ' gives "PA".
                .Columns.Add("@SERI", GetType(String)).DefaultValue = "P" & txtSipSeri.Text.Trim
                .Columns.Add("@EVRAKNO", GetType(Int32)).DefaultValue = 0
                .Columns.Add("@TIP", GetType(Byte)).DefaultValue = 2
                .Columns.Add("@CINS", GetType(Byte)).DefaultValue = 6
                .Columns.Add("@NORMALIADE", GetType(Byte)).DefaultValue = 0
                .Columns.Add("@EVRAKTIP", GetType(Byte)).DefaultValue = 2
                .Columns.Add("@HARTARIH", GetType(DateTime)).DefaultValue = dtpIrsTarih.Value.Date
                .Columns.Add("@KAYNAKDEPO", GetType(Byte)).DefaultValue = cmbSipDepo.SelectedValue
                .Columns.Add("@HEDEFDEPO", GetType(Byte)).DefaultValue = cmbIrsDepo.SelectedValue
                .Columns.Add("@STOKKODU", GetType(String)).DefaultValue = ""
                .Columns.Add("@PARTI", GetType(String)).DefaultValue = ""
                .Columns.Add("@LOT", GetType(Int32)).DefaultValue = 0
                .Columns.Add("@MIKTAR", GetType(Double)).DefaultValue = 0
                .Columns.Add("@USERNO", GetType(Int32)).DefaultValue = pintUserNo
                .Columns.Add("@EKLE", GetType(Boolean)).DefaultValue = True

            End With
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlaStokHar" & vbCrLf & _
                    "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    ''' <summary>
    ''' The function is declared without an As clause, so it returns Object, although it only ever
    ''' returns True or False. It returns False when the server date cannot be read, or when
    ''' dsIrsaliye has no row 0 (the exception is caught). It copies the waybill header from the
    ''' first row that IrsaliyeSec loaded.
    ''' </summary>
    Private Function DatasetTabloHazirlaStokHarTarih()
        Try
            'server tarihi al
            Dim dtTarih As Date = ServerTarihi()
            ' Comparing a Date with Nothing tests for the default Date value, which is how a
            ' failed server date read shows up here.
            If dtTarih = Nothing Then
                Cursor.Current = Cursors.Default
                MsgBox("Server tarihi okunamadı!", MsgBoxStyle.Critical, "UYARI")
                Return False
            End If

            dsTarih = New DataSet
            dsTarih.Tables.Add("STOKHAR")
            With dsTarih.Tables("STOKHAR")
                .Columns.Add("@SERI", GetType(String)).DefaultValue = dsIrsaliye.Tables(0).Rows(0)("EVRAKSERI")
                .Columns.Add("@EVRAKNO", GetType(Int32)).DefaultValue = dsIrsaliye.Tables(0).Rows(0)("EVRAKNO")
                .Columns.Add("@TIP", GetType(Byte)).DefaultValue = dsIrsaliye.Tables(0).Rows(0)("TIP")
                .Columns.Add("@CINS", GetType(Byte)).DefaultValue = dsIrsaliye.Tables(0).Rows(0)("CINS")
                .Columns.Add("@NORMALIADE", GetType(Byte)).DefaultValue = dsIrsaliye.Tables(0).Rows(0)("NORMALIADE")
                .Columns.Add("@EVRAKTIP", GetType(Byte)).DefaultValue = dsIrsaliye.Tables(0).Rows(0)("EVRAKTIP")
                .Columns.Add("@TARIH", GetType(DateTime)).DefaultValue = dtTarih.Date
            End With
            ' The single row is built only from the column defaults: the existing waybill header
            ' plus the server date.
            dsTarih.Tables(0).Rows.Add(dsTarih.Tables(0).NewRow)
            Return True
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlaStokHarTarih" & vbCrLf & _
                    "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' SiparisDurumHazirlik adds one row to this table per barcode row. The default user number is
    ''' fixed at the value it has when this method runs.
    ''' </summary>
    Private Sub DatasetTabloHazirlaSipDurum()
        Try
            dsSipDurum = New DataSet
            dsSipDurum.Tables.Add("DURUM")
            With dsSipDurum.Tables("DURUM")
                .Columns.Add("@RECNO", GetType(Int32)).DefaultValue = 0
                .Columns.Add("@EVRAKSERI", GetType(String)).DefaultValue = ""
                .Columns.Add("@EVRAKNO", GetType(Int32)).DefaultValue = 0
                .Columns.Add("@REVIZYONID", GetType(Int32)).DefaultValue = 0
                .Columns.Add("@DURUM", GetType(Int32)).DefaultValue = 0
                .Columns.Add("@KULLANICI", GetType(Int32)).DefaultValue = pintUserNo
                .Columns.Add("@ACIKLAMA", GetType(String)).DefaultValue = ""
                .Columns.Add("@GUNCELLEMESAYISI", GetType(Int32)).DefaultValue = 0
            End With
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlaSipDurum" & vbCrLf & _
                    "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    ''' <summary>
    ''' The column names contain spaces, in the same style as the dsListe columns (for example "STOK
    ''' KODU" and "IRSALIYE MIKTAR").
    ''' </summary>
    Private Sub DatasetTabloHazirlaFark()
        Try
            dsFark = New DataSet
            dsFark.Tables.Add("IRSALIYE")
            With dsFark.Tables("IRSALIYE")
                .Columns.Add("REC NO", GetType(Int32)).DefaultValue = 0
                .Columns.Add("BARKOD", GetType(String)).DefaultValue = ""
                .Columns.Add("SIP EVRAK NO", GetType(String)).DefaultValue = ""
                .Columns.Add("STOK KODU", GetType(String)).DefaultValue = ""
                .Columns.Add("STOK ADI", GetType(String)).DefaultValue = ""
                .Columns.Add("SIPARIS MIKTAR", GetType(Double)).DefaultValue = 0.0
                .Columns.Add("IRSALIYE MIKTAR", GetType(Double)).DefaultValue = 0.0
                .Columns.Add("KARSILANAN MIKTAR", GetType(Double)).DefaultValue = 0.0
            End With
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirla" & vbCrLf & _
                    "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    ''' <summary>
    ''' Fills the STOKHAR table with exactly one waybill movement row for strStokKodu. Any field not
    ''' set here keeps the default captured in DatasetTabloHazirlaStokHar. It returns False when the
    ''' waybill number is empty or when any step throws; in both cases it hides the status form
    ''' first.
    ''' </summary>
    Private Function StokHarHazirlik(ByVal dblMiktar As Double, ByVal blnEkle As Boolean) As Boolean
        Try
            Dim drNewStokHar As DataRow
            Dim dr As Integer = 0
            ' Clearing the table first means each call replaces the previous row, so the caller
            ' must use the row before calling again.
            dsStokHar.Tables(0).Rows.Clear()

            drNewStokHar = dsStokHar.Tables(0).NewRow
            If txtIrsNo.Text.Trim = "" Then
                frmStatusMessage.Hide()
                Cursor.Current = Cursors.Default

                MsgBox("Hata! Blok:StokHarHazirlik" & vbCrLf & _
                       "Irsaliye no boş!", MsgBoxStyle.Critical, "HATA")
                Return False
            End If
            ' A non-numeric waybill number makes CInt throw, and the Catch below reports it
            ' together with the stock code.
            drNewStokHar("@EVRAKNO") = CInt(txtIrsNo.Text.Trim)

            ' The sales type sets @CINS, for example IhracKayitli gives 2 and Normal gives 0.
            ' Ihracat and Ozel both give 12, and any other value leaves the default of 12.
            Select Case bytSatisTipi
                Case SiparisCins.Ihracat
                    drNewStokHar("@CINS") = 12
                Case SiparisCins.IhracKayitli
                    drNewStokHar("@CINS") = 2
                Case SiparisCins.Normal
                    drNewStokHar("@CINS") = 0
                Case SiparisCins.Ozel
                    drNewStokHar("@CINS") = 12
            End Select

            drNewStokHar("@SERI") = txtIrsSeri.Text
            drNewStokHar("@STOKKODU") = strStokKodu
            drNewStokHar("@MIKTAR") = dblMiktar
            ' The price list and salesperson are always taken from the first barcode row, whatever
            ' stock is being written.
            drNewStokHar("@FIYATLISTENO") = dsBarkod.Tables(0).Rows(0).Item("FIYATLISTENO")
            drNewStokHar("@PLASIYERKODU") = dsBarkod.Tables(0).Rows(0).Item("SATICIKODU")
            drNewStokHar("@EXIMKODU") = strEximKodu
            drNewStokHar("@HARTARIH") = dtpIrsTarih.Value.Date
            drNewStokHar("@KAYNAKDEPO") = cmbIrsDepo.SelectedValue
            drNewStokHar("@HEDEFDEPO") = cmbIrsDepo.SelectedValue
            drNewStokHar("@CARIKODU") = txtIrsCariKodu.Text
            drNewStokHar("@DVZCINSI") = cmbIrsDoviz.SelectedValue
            drNewStokHar("@EKLE") = blnEkle
            dsStokHar.Tables(0).Rows.Add(drNewStokHar)

            Return True
        Catch ex As Exception
            frmStatusMessage.Hide()
            Cursor.Current = Cursors.Default

            MsgBox("Hata! Blok:StokHarHazirlik" & vbCrLf & _
               "Stok:" & strStokKodu, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fills the depot transfer table with one row that moves dblMiktar of strStokKodu from the
    ''' order depot to the waybill depot. Rows.Clear runs outside the Try, so if dsDepoFis has not
    ''' been built, the exception reaches the caller instead of this method's message box.
    ''' </summary>
    Private Function DepoFisHazirlik(ByVal dblMiktar As Double, ByVal blnEkle As Boolean) As Boolean
        Dim drNewStokHar As DataRow
        dsDepoFis.Tables(0).Rows.Clear()
        Try

            drNewStokHar = dsDepoFis.Tables(0).NewRow
            drNewStokHar("@HARTARIH") = dtpIrsTarih.Value.Date

            If txtIrsNo.Text.Trim = "" Then
                frmStatusMessage.Hide()
                Cursor.Current = Cursors.Default

                MsgBox("Hata! Blok:DepoFisHazirlik" & vbCrLf & _
                       "Irsaliye no boş!", MsgBoxStyle.Critical, "HATA")
                Return False
            End If
            drNewStokHar("@EVRAKNO") = CInt(txtIrsNo.Text.Trim)
            drNewStokHar("@KAYNAKDEPO") = cmbSipDepo.SelectedValue
            drNewStokHar("@HEDEFDEPO") = cmbIrsDepo.SelectedValue
            drNewStokHar("@STOKKODU") = strStokKodu
            drNewStokHar("@MIKTAR") = dblMiktar
            drNewStokHar("@EKLE") = blnEkle
            dsDepoFis.Tables(0).Rows.Add(drNewStokHar)

            Return True
        Catch ex As Exception
            frmStatusMessage.Hide()
            Cursor.Current = Cursors.Default

            MsgBox("Hata! Blok:DepoFisHazirlik" & vbCrLf & _
               "Stok:" & strStokKodu, MsgBoxStyle.Critical, "HATA")
            Return False

        End Try
    End Function

    ''' <summary>
    ''' Builds one status row for every row in dsBarkod, so each order line in the scanned set gets
    ''' the same status. REVIZYONID and GUNCELLEMESAYISI are copied from the barcode row unchanged.
    ''' </summary>
    Private Function SiparisDurumHazirlik(ByVal bytDurum As Byte) As Boolean
        Dim drNewSipDurum As DataRow
        Dim dr As Integer
        dsSipDurum.Tables(0).Rows.Clear()
        Try
            For dr = 0 To dsBarkod.Tables(0).Rows.Count - 1
                drNewSipDurum = dsSipDurum.Tables(0).NewRow
                With dsBarkod.Tables(0).Rows(dr)
                    drNewSipDurum("@RECNO") = .Item("RECNO")
                    drNewSipDurum("@EVRAKSERI") = .Item("EVRAKSERI")
                    drNewSipDurum("@EVRAKNO") = .Item("EVRAKNO")
                    drNewSipDurum("@REVIZYONID") = .Item("REVIZYONID")
                    drNewSipDurum("@DURUM") = bytDurum
                    ' The cases mix IrsaliyeDurum and SiparisDurum constants, and a status that
                    ' matches none of them leaves @ACIKLAMA empty. For example, series A with
                    ' number "0012" and status Hazirlandi gives "İrsaliye hazır. No:A-12". In that
                    ' case an empty number makes CInt throw, and the method returns False.
                    Select Case bytDurum
                        Case IrsaliyeDurum.Hazirlaniyor
                            drNewSipDurum("@ACIKLAMA") = String.Format("İrsaliye hazırlanıyor.")
                        Case IrsaliyeDurum.Silindi
                            drNewSipDurum("@ACIKLAMA") = String.Format("İrsaliye silindi. No:{0}-{1}", txtIrsSeri.Text, CInt(txtIrsNo.Text))
                        Case IrsaliyeDurum.Hazirlandi
                            drNewSipDurum("@ACIKLAMA") = String.Format("İrsaliye hazır. No:{0}-{1}", txtIrsSeri.Text, CInt(txtIrsNo.Text))
                        Case SiparisDurum.Kapandi
                            drNewSipDurum("@ACIKLAMA") = String.Format("Sipariş kapandı.")
                    End Select
                    drNewSipDurum("@KULLANICI") = pintUserNo
                    drNewSipDurum("@GUNCELLEMESAYISI") = .Item("GUNCELLEMESAYISI")
                    dsSipDurum.Tables(0).Rows.Add(drNewSipDurum)
                End With
            Next
            Return True
        Catch ex As Exception
            frmStatusMessage.Hide()
            Cursor.Current = Cursors.Default

            MsgBox("Hata! Blok:SiparisDurumHazirlik" & vbCrLf & _
               "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Looks up a waybill for the current order through the web service. When one exists, it copies
    ''' the header into the controls, loads the waybill quantities into dsListe, binds them to the
    ''' grid and returns True. When none exists, it sets the waybill date to the server date
    ''' instead. It returns False if either service call returns Nothing or the server date cannot
    ''' be read.
    ''' </summary>
    Private Function IrsaliyeSec() As Boolean
        Dim strParamName As String = ""
        Dim prmValue(2) As Object
        Dim dtTarih As Date
        'dataset oluştur
        dsIrsaliye = New DataSet

        ' Parameter names are joined with a pipe character, and name i pairs with prmValue(i), so
        ' the order of the names must match the order of the values.
        strParamName = "@IRSSERI"
        prmValue(0) = txtIrsSeri.Text
        strParamName += "|@IRSNO"
        ' The number is the order's EVRAKNO from the barcode row, not txtIrsNo.
        prmValue(1) = dsBarkod.Tables(0).Rows(0).Item("EVRAKNO")
        strParamName += "|@IRSCINS"

        ' This uses the same sales type to CINS mapping as StokHarHazirlik, but reads SATISTIPI
        ' from the barcode row. An unmatched type leaves prmValue(2) as Nothing.
        Select Case dsBarkod.Tables(0).Rows(0).Item("SATISTIPI")
            Case SiparisCins.Ihracat
                prmValue(2) = 12
            Case SiparisCins.IhracKayitli
                prmValue(2) = 2
            Case SiparisCins.Normal
                prmValue(2) = 0
            Case SiparisCins.Ozel
                prmValue(2) = 12
        End Select

        dsIrsaliye = WebServisIslem(0, "sp_EB_SiparistenIrsaliyeSec_3", strParamName, prmValue)
        'web servisten al
        If dsIrsaliye Is Nothing = True Then
            Return False
        End If

        If dsIrsaliye.Tables(0).Rows.Count > 0 Then
            With dsIrsaliye.Tables(0).Rows(0)
                txtIrsSeri.Text = .Item("EVRAKSERI")
                txtIrsNo.Text = .Item("EVRAKNO")
                txtIrsCariKodu.Text = .Item("CARIKODU")
                txtIrsCariAdi.Text = .Item("CARIADI")
                cmbIrsDepo.SelectedValue = .Item("DEPO")
                cmbIrsDoviz.SelectedValue = .Item("DOVIZCINSI")
                dtpIrsTarih.Value = CDate(.Item("TARIH"))
            End With
            btnIrsaliyeSil.Enabled = True
            btnIrsaliyeBirlestir.Enabled = True

            ' ReDim Preserve keeps the three existing values. The quantity call therefore receives
            ' five parameters: the three lookup keys, then @PARAM and @USERNO.
            ReDim Preserve prmValue(4)
            strParamName += "|@PARAM"
            prmValue(3) = bytOkutmaParam
            strParamName += "|@USERNO"
            prmValue(4) = pintUserNo

            'dsListe önceki veriyi temizle
            dsListe.Tables(0).Rows.Clear()

            ' dsListe was emptied just above, so the grid shows only the quantities of this
            ' waybill.
            Dim dsIrsaliyeMiktar As DataSet
            'sp çağır
            dsIrsaliyeMiktar = WebServisIslem(0, "sp_EB_SiparistenIrsaliyeMiktarSec", strParamName, prmValue)
            If Not dsIrsaliyeMiktar Is Nothing Then
                ' Merge pairs tables by name, and where primary keys exist, it updates rows with
                ' matching keys rather than appending them. The rename and the three-column key
                ' (ANAGRUP, ALTGRUP, STOK KODU) serve that matching.
                dsIrsaliyeMiktar.Tables(0).TableName = "IRSALIYE"
                dsIrsaliyeMiktar.Tables(0).PrimaryKey = New DataColumn() {dsIrsaliyeMiktar.Tables(0).Columns("ANAGRUP"), dsIrsaliyeMiktar.Tables(0).Columns("ALTGRUP"), dsIrsaliyeMiktar.Tables(0).Columns("STOK KODU")}
                dsListe.Merge(dsIrsaliyeMiktar)

                Dim dv As DataView
                dv = dsListe.Tables(0).DefaultView
                ' Stops rows from being deleted through the bound grid.
                dv.AllowDelete = False
                dv.Sort = "STOK KODU"
                grdListe.DataSource = dv
                Return True
            Else
                Return False
            End If

        Else
            ' No existing waybill: delete is disabled but merge stays enabled, and control falls
            ' through to set the server date.
            btnIrsaliyeSil.Enabled = False
            btnIrsaliyeBirlestir.Enabled = True
        End If

        Cursor.Current = Cursors.Default
        'server tarihi al
        dtTarih = ServerTarihi()
        If dtTarih = Nothing Then
            Cursor.Current = Cursors.Default
            MsgBox("Server tarihi okunamadı!İrsaliye tarihini kontrol ediniz!", MsgBoxStyle.Critical, "UYARI")
            Return False
        End If
        ' Only a new waybill gets the server date; an existing one keeps the TARIH it was loaded
        ' with.
        dtpIrsTarih.Value = dtTarih.Date
        Return True
    End Function

    ''' <summary>
    ''' Runs every check instead of stopping at the first failure, so the user sees one message for
    ''' each missing field. The selected tab ends on the last failing check, so a failure on the
    ''' waybill side leaves tab 1 showing. The result is also kept in blnIlkKontrol.
    ''' </summary>
    Private Function KayitKontrol() As Boolean
        blnIlkKontrol = True

        If txtSipCariKodu.Text = "" Then
            MsgBox("Sipariş cari kaydı okunamadı!", MsgBoxStyle.Exclamation, "UYARI")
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
    ''' Returns True as soon as any dsListe row has a waybill quantity above zero, and False when
    ''' none does or the list is empty.
    ''' </summary>
    Private Function IrsaliyeVarYok() As Boolean
        Dim st As Integer

        For st = 0 To dsListe.Tables(0).Rows.Count - 1
            If dsListe.Tables(0).Rows(st).Item("IRSALIYE MIKTAR") > 0 Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' All deletion work happens in Button_IrsaliyeyiSil; the button is enabled only after
    ''' IrsaliyeSec finds an existing waybill.
    ''' </summary>
    Private Sub btnIrsaliyeSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIrsaliyeSil.Click
        Button_IrsaliyeyiSil()
    End Sub

End Class
End Namespace
