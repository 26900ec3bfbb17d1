' Builds parameter tables for stock movements, warehouse transfer slips and order status updates,
' and loads or deletes the waybill tied to a scanned order. Each table's column names are
' stored-procedure parameter names beginning with "@". The tables are filled from the form's
' controls, from the scanned order rows in dsBarkod and from the waybill lines in dsListe.
' IrsaliyeSec reads the waybill header and its quantity lines through WebServisIslem, fills the
' form and binds the lines to the grid. The Hazirlik functions clear their target table before
' adding rows, so each call replaces the previous batch, and on error they show a message and
' return False. Several routines read dsBarkod.Tables(0).Rows(0), so an order must already be
' loaded.
Namespace TORTALIX
Partial Public Class frm_SiparisIrsaliyeHazirlaPL_2
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

#Region " DATASET "

    ''' <summary>
    ''' Returns True or False boxed as Object. It builds dsTarih with two rows: the first takes
    ''' header values from the first dsIrsaliye row, and the second replaces the type fields with
    ''' fixed values. If dsIrsaliye has no rows, the indexing throws, the error is caught and the
    ''' function returns False.
    ''' </summary>
    Private Function DatasetTabloHazirlaStokHarTarih() As Object
        Dim drNew As DataRow
        Dim dtSrvTarih As Date

        Try
            dtSrvTarih = ServerTarihi()
            ' #12:00:00 AM# is the zero Date value, so ServerTarihi returning an unset Date is
            ' treated as a failed read, and nothing is built.
            If dtSrvTarih = #12:00:00 AM# Then
                System.Windows.Forms.Cursor.Current = Cursors.Default
                MsgBox("Server tarihi okunamadı!", MsgBoxStyle.Critical, "UYARI")
                Return False
            End If

            dsTarih = New DataSet
            dsTarih.Tables.Add("STOKHAR")
            With dsTarih.Tables("STOKHAR")
                ' DefaultValue is fixed when the column is created, so later changes to dsIrsaliye
                ' do not reach rows added afterwards.
                .Columns.Add("@SERI", Type.GetType("System.String")).DefaultValue = dsIrsaliye.Tables(0).Rows(0)("EVRAKSERI")
                .Columns.Add("@EVRAKNO", Type.GetType("System.Int32")).DefaultValue = dsIrsaliye.Tables(0).Rows(0)("EVRAKNO")
                .Columns.Add("@TIP", Type.GetType("System.Byte")).DefaultValue = dsIrsaliye.Tables(0).Rows(0)("TIP")
                .Columns.Add("@CINS", Type.GetType("System.Byte")).DefaultValue = dsIrsaliye.Tables(0).Rows(0)("CINS")
                .Columns.Add("@NORMALIADE", Type.GetType("System.Byte")).DefaultValue = dsIrsaliye.Tables(0).Rows(0)("NORMALIADE")
                .Columns.Add("@EVRAKTIP", Type.GetType("System.Byte")).DefaultValue = dsIrsaliye.Tables(0).Rows(0)("EVRAKTIP")
                .Columns.Add("@TARIH", Type.GetType("System.DateTime")).DefaultValue = dtSrvTarih.Date
            End With

            ' No fields are set on this row, so every column gets its default: the waybill's own
            ' series, number, type fields and the server date.
            drNew = dsTarih.Tables(0).NewRow
            dsTarih.Tables(0).Rows.Add(drNew)
            ' The second row keeps the waybill's @SERI and @EVRAKNO defaults and overrides only
            ' the four type fields. DepoFisHazirlikHepsi writes the same fixed values.
            drNew = dsTarih.Tables(0).NewRow
            drNew("@TIP") = 2
            drNew("@CINS") = 6
            drNew("@NORMALIADE") = 0
            drNew("@EVRAKTIP") = 2
            drNew("@TARIH") = dtSrvTarih.Date
            dsTarih.Tables(0).Rows.Add(drNew)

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
                .Columns.Add("@RECNO", Type.GetType("System.Int32")).DefaultValue = CType(0, Integer)
                .Columns.Add("@EVRAKSERI", Type.GetType("System.String")).DefaultValue = CType("", String)
                .Columns.Add("@EVRAKNO", Type.GetType("System.Int32")).DefaultValue = CType(0, Integer)
                .Columns.Add("@REVIZYONID", Type.GetType("System.Int32")).DefaultValue = CType(0, Integer)
                .Columns.Add("@DURUM", Type.GetType("System.Int32")).DefaultValue = CType(0, Integer)
                .Columns.Add("@KULLANICI", Type.GetType("System.Int32")).DefaultValue = pintUserNo
                .Columns.Add("@ACIKLAMA", Type.GetType("System.String")).DefaultValue = CType("", String)
                .Columns.Add("@GUNCELLEMESAYISI", Type.GetType("System.Int32")).DefaultValue = CType(0, Integer)
            End With
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlaSipDurum" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try

    End Sub
    ''' <summary>
    ''' Creates an empty table for setting order, waybill and fulfilled quantities side by side. Its
    ''' column names contain spaces, unlike the "@" parameter tables.
    ''' </summary>
    Private Sub DatasetTabloHazirlaFark()

        Try
            dsFark = New DataSet
            dsFark.Tables.Add("IRSALIYE")
            With dsFark.Tables("IRSALIYE")
                .Columns.Add("REC NO", Type.GetType("System.Int32")).DefaultValue = CType(0, Integer)
                .Columns.Add("BARKOD", Type.GetType("System.String")).DefaultValue = CType("", String)
                .Columns.Add("SIP EVRAK NO", Type.GetType("System.String")).DefaultValue = CType("", String)
                .Columns.Add("STOK KODU", Type.GetType("System.String")).DefaultValue = CType("", String)
                .Columns.Add("STOK ADI", Type.GetType("System.String")).DefaultValue = CType("", String)
                .Columns.Add("SIPARIS MIKTAR", Type.GetType("System.Double")).DefaultValue = CType(0, Double)
                .Columns.Add("IRSALIYE MIKTAR", Type.GetType("System.Double")).DefaultValue = CType(0, Double)
                .Columns.Add("KARSILANAN MIKTAR", Type.GetType("System.Double")).DefaultValue = CType(0, Double)
            End With
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirla" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try

    End Sub

#End Region

#Region " ROUTINES "

    ''' <summary>
    ''' Replaces the contents of dsStokHar's first table with exactly one movement row. The lot
    ''' argument is passed as a string. The source and target warehouse are both cmbIrsDepo. The
    ''' price list and salesperson come from the first scanned order row.
    ''' </summary>
    Private Function StokHarHazirlik(ByVal strStokKodu As String _
                                  , ByVal strPartiKodu As String _
                                  , ByVal intLotNo As String _
                                  , ByVal dblMiktar As Double _
                                  , ByVal blnEkle As Boolean) As Boolean
        Dim drNew As DataRow
        Dim intT As Integer = 0

        Try

            ' The table is cleared before validation, so a call that fails leaves it empty rather
            ' than holding the previous row.
            dsStokHar.Tables(0).Rows.Clear()

            drNew = dsStokHar.Tables(0).NewRow

            If txtIrsNo.Text.Trim = "" Then
                frmStatusMessage.Hide()
                System.Windows.Forms.Cursor.Current = Cursors.Default
                MsgBox("Hata! Blok:StokHarHazirlik" & vbCrLf & "Irsaliye no boş!", MsgBoxStyle.Critical, "HATA")
                Return False
            End If

            ' CInt throws on non-numeric text. The Catch then reports only the stock code, not the
            ' exception message.
            drNew("@EVRAKNO") = CInt(txtIrsNo.Text.Trim)
            drNew("@SERI") = txtIrsSeri.Text.Trim
            ' Sale types 2 and 3 map to 12, 1 maps to 2, and 0 maps to 0, the same mapping
            ' IrsaliyeSec uses. Any other value leaves @CINS at the column's default.
            Select Case bytSatisTipi
                Case 2
                    drNew("@CINS") = 12
                Case 1
                    drNew("@CINS") = 2
                Case 0
                    drNew("@CINS") = 0
                Case 3
                    drNew("@CINS") = 12
            End Select
            drNew("@STOKKODU") = strStokKodu
            drNew("@PARTI") = strPartiKodu
            drNew("@LOT") = intLotNo
            drNew("@MIKTAR") = dblMiktar
            drNew("@FIYATLISTENO") = dsBarkod.Tables(0).Rows(0).Item("FIYATLISTENO")
            drNew("@PLASIYERKODU") = dsBarkod.Tables(0).Rows(0).Item("SATICIKODU")
            drNew("@EXIMKODU") = strEximKodu
            drNew("@HARTARIH") = dtpIrsTarih.Value.Date
            drNew("@KAYNAKDEPO") = cmbIrsDepo.SelectedValue
            drNew("@HEDEFDEPO") = cmbIrsDepo.SelectedValue
            drNew("@CARIKODU") = txtIrsCariKodu.Text
            drNew("@DVZCINSI") = cmbIrsDoviz.SelectedValue
            drNew("@EKLE") = blnEkle

            dsStokHar.Tables(0).Rows.Add(drNew)

            Return True
        Catch ex As Exception
            frmStatusMessage.Hide()
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:StokHarHazirlik" & vbCrLf & "Stok:" & strStokKodu, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Builds a one-row transfer slip that moves the given quantity from the order warehouse
    ''' (cmbSipDepo) to the waybill warehouse (cmbIrsDepo).
    ''' </summary>
    Private Function DepoFisHazirlik(ByVal strStokKodu As String _
                                  , ByVal strPartiKodu As String _
                                  , ByVal intLotNo As String _
                                  , ByVal dblMiktar As Double _
                                  , ByVal blnEkle As Boolean) As Boolean
        Dim drNew As DataRow

        ' This Clear runs outside the Try, so an exception here reaches the caller instead of
        ' producing a message and False.
        dsDepoFis.Tables(0).Rows.Clear()

        Try

            drNew = dsDepoFis.Tables(0).NewRow

            drNew("@HARTARIH") = dtpIrsTarih.Value.Date
            If txtIrsNo.Text.Trim = "" Then
                frmStatusMessage.Hide()
                System.Windows.Forms.Cursor.Current = Cursors.Default
                MsgBox("Hata! Blok:DepoFisHazirlik" & vbCrLf & "Irsaliye no boş!", MsgBoxStyle.Critical, "HATA")
                Return False
            End If

            drNew("@EVRAKNO") = CInt(txtIrsNo.Text.Trim)
            drNew("@SERI") = txtIrsSeri.Text.Trim
            drNew("@KAYNAKDEPO") = cmbSipDepo.SelectedValue
            drNew("@HEDEFDEPO") = cmbIrsDepo.SelectedValue
            drNew("@STOKKODU") = strStokKodu
            drNew("@PARTI") = strPartiKodu
            drNew("@LOT") = intLotNo
            drNew("@MIKTAR") = dblMiktar
            drNew("@EKLE") = blnEkle
            dsDepoFis.Tables(0).Rows.Add(drNew)

            Return True
        Catch ex As Exception
            frmStatusMessage.Hide()
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:DepoFisHazirlik" & vbCrLf & "Stok:" & strStokKodu, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Builds one transfer row for each list line with a positive waybill quantity, taking stock
    ''' code, lot, parti and quantity from that line. It returns True even if no line qualifies and
    ''' the table stays empty.
    ''' </summary>
    Private Function DepoFisHazirlikHepsi(ByVal strStokKodu As String _
                                  , ByVal strPartiKodu As String _
                                  , ByVal intLotNo As String _
                                  , ByVal blnEkle As Boolean) As Boolean
        Dim drNew As DataRow
        Dim intT As Integer

        dsDepoFis.Tables(0).Rows.Clear()
        Try
            Dim intKaynakDepo As Integer
            Dim intHedefDepo As Integer
            Dim intEvrakNo As Integer

            intKaynakDepo = cmbSipDepo.SelectedValue
            intHedefDepo = cmbIrsDepo.SelectedValue
            intEvrakNo = 1
            ' With blnEkle False the direction flips, and the slip uses evrak number 2 instead of
            ' 1. Example: order warehouse 5, waybill warehouse 7: adding moves 5→7 with number 1,
            ' removing moves 7→5 with number 2.
            If blnEkle = False Then
                intKaynakDepo = cmbIrsDepo.SelectedValue
                intHedefDepo = cmbSipDepo.SelectedValue
                intEvrakNo = 2
            End If

            ' One row per list line with a positive IRSALIYE MIKTAR. Stock code, lot, parti and
            ' quantity come from the line.
            For intT = 0 To dsListe.Tables(0).Rows.Count - 1
                With dsListe.Tables(0).Rows(intT)
                    If .Item("IRSALIYE MIKTAR") > 0 Then
                        drNew = dsDepoFis.Tables(0).NewRow
                        drNew("@FIRMANO") = pintFirmaNo
                        drNew("@SERI") = txtIrsSeri.Text.Trim
                        ' The slip number is the 1 or 2 chosen above, not the number in txtIrsNo.
                        drNew("@EVRAKNO") = intEvrakNo
                        drNew("@TIP") = 2
                        drNew("@CINS") = 6
                        drNew("@NORMALIADE") = 0
                        drNew("@EVRAKTIP") = 2
                        drNew("@HARTARIH") = dtpIrsTarih.Value.Date
                        drNew("@BELGENO") = ""
                        drNew("@BELGETARIHI") = dtpIrsTarih.Value.Date
                        drNew("@KAYNAKDEPO") = intKaynakDepo
                        drNew("@HEDEFDEPO") = intHedefDepo
                        drNew("@ISEMRIKOD") = ""
                        drNew("@STOKKODU") = .Item("STOK KODU")
                        drNew("@PARTI") = .Item("PARTI")
                        drNew("@LOT") = .Item("LOT")
                        drNew("@MIKTAR") = .Item("IRSALIYE MIKTAR")
                        drNew("@TUTAR") = 0
                        drNew("@USERNO") = pintUserNo
                        dsDepoFis.Tables(0).Rows.Add(drNew)
                    End If
                End With
            Next

            Return True
        Catch ex As Exception
            frmStatusMessage.Hide()
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:DepoFisHazirlikHepsi" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Builds one status row for each scanned order row in dsBarkod. Each row carries that order's
    ''' key fields, its revision and its update count, all set to the given status.
    ''' </summary>
    Private Function SiparisDurumHazirlik(ByVal bytDurum As Byte) As Boolean
        Dim drNew As DataRow
        Dim drTemp As DataRow

        ' This Clear runs outside the Try, like the one in DepoFisHazirlik.
        dsSipDurum.Tables(0).Rows.Clear()
        Try

            For intT As Integer = 0 To dsBarkod.Tables(0).Rows.Count - 1
                drNew = dsSipDurum.Tables(0).NewRow
                drTemp = dsBarkod.Tables(0).Rows(intT)
                drNew("@RECNO") = drTemp("RECNO")
                drNew("@EVRAKSERI") = drTemp("EVRAKSERI")
                drNew("@EVRAKNO") = drTemp("EVRAKNO")
                drNew("@REVIZYONID") = drTemp("REVIZYONID")
                drNew("@DURUM") = bytDurum
                ' Codes 10 to 13 get a description. Any other code keeps the empty-string default
                ' from DatasetTabloHazirlaSipDurum.
                Select Case bytDurum
                    Case 11
                        drNew("@ACIKLAMA") = String.Format("İrsaliye hazırlanıyor.")
                    Case 13
                        ' The number passes through an Integer conversion, so series "A" with
                        ' number "00042" becomes "No:A-42". Non-numeric text throws, and the
                        ' function returns False.
                        drNew("@ACIKLAMA") = String.Format("İrsaliye silindi. No:{0}-{1}", txtIrsSeri.Text.Trim, CType(txtIrsNo.Text, Integer))
                    Case 12
                        drNew("@ACIKLAMA") = String.Format("İrsaliye hazır. No:{0}-{1}", txtIrsSeri.Text.Trim, CType(txtIrsNo.Text, Integer))
                    Case 10
                        drNew("@ACIKLAMA") = String.Format("Sipariş kapandı.")
                End Select
                drNew("@KULLANICI") = pintUserNo
                drNew("@GUNCELLEMESAYISI") = drTemp("GUNCELLEMESAYISI")
                dsSipDurum.Tables(0).Rows.Add(drNew)
            Next

            Return True
        Catch ex As Exception
            frmStatusMessage.Hide()
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:SiparisDurumHazirlik" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The criteria string lists parameter names separated by "|", and each name pairs by position
    ''' with the strKriterDegerleri entry of the same index. The first query looks for the waybill
    ''' by series, the order's EVRAKNO and the waybill kind derived from the sale type.
    ''' </summary>
    Private Function IrsaliyeSec() As Boolean
        Dim strKriter As String = ""
        Dim strKriterDegerleri() As Object
        Dim dsTemp As DataSet

        ReDim strKriterDegerleri(2)
        dsIrsaliye = New DataSet

        strKriter = "@IRSSERI"
        strKriterDegerleri(0) = txtIrsSeri.Text.Trim
        strKriter &= "|@IRSNO"
        strKriterDegerleri(1) = dsBarkod.Tables(0).Rows(0).Item("EVRAKNO")
        strKriter &= "|@IRSCINS"

        ' A sale type outside these four cases leaves the third value Nothing.
        Select Case dsBarkod.Tables(0).Rows(0).Item("SATISTIPI")
            Case SiparisCins.Ihracat
                strKriterDegerleri(2) = 12
            Case SiparisCins.IhracKayitli
                strKriterDegerleri(2) = 2
            Case SiparisCins.Normal
                strKriterDegerleri(2) = 0
            Case SiparisCins.Ozel
                strKriterDegerleri(2) = 12
        End Select
        ' Three outcomes follow. A Nothing result returns False. A found header loads the lines
        ' and returns True, or False if the line query returns Nothing. An empty result falls
        ' through to the server-date step below.
        dsIrsaliye = WebServisIslem(0, "sp_EB_SiparistenIrsaliyeSec_3", strKriter, strKriterDegerleri)

        If Not dsIrsaliye Is Nothing Then
            If dsIrsaliye.Tables(0).Rows.Count > 0 Then
                With dsIrsaliye.Tables(0).Rows(0)
                    txtIrsSeri.Text = .Item("EVRAKSERI")
                    txtIrsNo.Text = .Item("EVRAKNO")
                    txtIrsCariKodu.Text = .Item("CARIKODU")
                    txtIrsCariAdi.Text = .Item("CARIADI")
                    ' The warehouse comes from the pintGnParSipKarsilamaDepo parameter, not from
                    ' the waybill record.
                    cmbIrsDepo.SelectedValue = pintGnParSipKarsilamaDepo
                    cmbIrsDoviz.SelectedValue = .Item("DOVIZCINSI")
                    dtpIrsTarih.Value = .Item("TARIH")
                End With

                pnlIrsaliyeIslemler.Enabled = True
                ' ReDim Preserve keeps the three header criteria, so the line query is filtered
                ' the same way plus @PARAM and @USERNO.
                ReDim Preserve strKriterDegerleri(4)
                strKriter &= "|@PARAM"
                strKriterDegerleri(3) = pbytParamSipOkutma
                strKriter &= "|@USERNO"
                strKriterDegerleri(4) = pintUserNo

                ' dsListe is emptied before the line query, so a Nothing result leaves the grid
                ' with no rows.
                dsListe.Tables(0).Rows.Clear()

                dsTemp = WebServisIslem(0, "sp_EB_SiparistenIrsaliyeMiktarSec", strKriter, strKriterDegerleri)
                If Not dsTemp Is Nothing Then

                    ' Merge pairs tables by name, so the rename sends the rows into dsListe's
                    ' table of that name. Because that table was just cleared, every fetched row
                    ' is added.
                    dsTemp.Tables(0).TableName = "IRSALIYE"
                    dsTemp.Tables(0).PrimaryKey = New DataColumn() {dsTemp.Tables(0).Columns("ANAGRUP"), dsTemp.Tables(0).Columns("ALTGRUP") _
                                                                   , dsTemp.Tables(0).Columns("STOK KODU"), dsTemp.Tables(0).Columns("PARTI") _
                                                                   , dsTemp.Tables(0).Columns("LOT")}

                    dsListe.Merge(dsTemp)

                    Dim datview As DataView = dsListe.Tables(0).DefaultView
                    ' AllowDelete False stops the grid from deleting rows through this view.
                    datview.AllowDelete = False
                    datview.Sort = "STOK KODU"
                    grdListe.DataSource = datview
                    Return True
                Else
                    Return False
                End If

            End If
        Else
            Return False
        End If

        ' This step is reached only when the header query returned no rows. The waybill date is
        ' then set from the server date.
        System.Windows.Forms.Cursor.Current = Cursors.Default

        Dim dtSrvTarih As Date
        dtSrvTarih = ServerTarihi()
        If dtSrvTarih = #12:00:00 AM# Then
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox("Server tarihi okunamadı!İrsaliye tarihini kontrol ediniz!", MsgBoxStyle.Critical, "UYARI")
            Return False
        Else
            dtpIrsTarih.Value = dtSrvTarih.Date
            Return True
        End If

    End Function
    ''' <summary>
    ''' Checks the order-side fields, then the waybill-side fields, and stops at the first missing
    ''' one. It switches to the tab holding that field (0 for order, 1 for waybill) and stores the
    ''' result in blnIlkKontrol as well as returning it.
    ''' </summary>
    Private Function KayitKontrol() As Boolean

        If txtSipCariKodu.Text = "" Then
            MsgBox("Sipariş cari kaydı okunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 0
            blnIlkKontrol = False
            Return blnIlkKontrol
        End If

        If cmbSipDoviz.SelectedIndex = -1 Then
            MsgBox("Sipariş döviz cinsi okunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 0
            blnIlkKontrol = False
            Return blnIlkKontrol
        End If

        If cmbSipDepo.SelectedIndex = -1 Then
            MsgBox("Sipariş depo kaydı okunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 0
            blnIlkKontrol = False
            Return blnIlkKontrol
        End If

        If txtIrsCariKodu.Text = "" Then
            MsgBox("İrsaliye cari kaydı okunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 1
            blnIlkKontrol = False
            Return blnIlkKontrol
        End If

        If cmbIrsDepo.SelectedIndex = -1 Then
            MsgBox("İrsaliye depo kaydı okunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 1
            blnIlkKontrol = False
            Return blnIlkKontrol
        End If

        If cmbIrsDoviz.SelectedIndex = -1 Then
            MsgBox("İrsaliye döviz cinsi okunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 1
            blnIlkKontrol = False
            Return blnIlkKontrol
        End If

        blnIlkKontrol = True
        Return blnIlkKontrol
    End Function
    ''' <summary>
    ''' Returns True at the first line with a positive waybill quantity, and False for an empty
    ''' list. It uses the same test as DepoFisHazirlikHepsi, so True means that method would produce
    ''' at least one row.
    ''' </summary>
    Private Function IrsaliyeVarYok() As Boolean
        For intT As Integer = 0 To dsListe.Tables(0).Rows.Count - 1
            If dsListe.Tables(0).Rows(intT)("IRSALIYE MIKTAR") > 0 Then
                Return True
            End If
        Next

        Return False
    End Function

#End Region

#Region " EVENTS "

    ''' <summary>
    ''' Moves focus to the barcode box on the order tab (0) or the scanning tab (2). Other tabs
    ''' leave the focus unchanged.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Select Case TabControl1.SelectedIndex
            Case 0
                txtSipBarkod.Focus()
            Case 2
                txtBarkod.Focus()
        End Select
    End Sub
    Private Sub btnIrsaliyeSil_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnIrsaliyeSil.Click
        Button_IrsaliyeyiSil()
    End Sub
    ''' <summary>
    ''' Called after GenelParametreler, compares the waybill date with pdGnParTarihLimit and refuses
    ''' dates before the limit. The confirmation text depends on pbytParamSipOkutma: 0 deletes the
    ''' whole waybill, any other value deletes only the current user's scans.
    ''' </summary>
    Private Sub Button_IrsaliyeyiSil()
        GenelParametreler()
        If dtpIrsTarih.Value.Date < pdGnParTarihLimit Then
            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", MsgBoxStyle.Exclamation, "UYARI")
            Exit Sub
        End If

        Dim strMesaj As String = "Sadece sizin kodunuzla okutulanlar silinecektir!" & vbCrLf & "Devam etmek istiyormusunuz?"
        If pbytParamSipOkutma = 0 Then
            strMesaj = "İrsaliye tümüyle silinecektir!" & vbCrLf & "Devam etmek istiyormusunuz?"
        End If

        Dim strSonuc As String
        Dim strSipBarkod As String
        If MsgBox(strMesaj, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "İRSALİYE SİL") = MsgBoxResult.Yes Then
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' AndAlso builds the status rows only after the delete tables are prepared. If either
            ' step fails, no message is shown here, because each of them shows its own.
            If DatasetTabloHazirlaIrsDepoFisSil() AndAlso SiparisDurumHazirlik(13) Then
                strSonuc = ""
                strSonuc = SiparisIrsaliyeSil_1(dsDepoFisSil, dsSipDurum)
                System.Windows.Forms.Cursor.Current = Cursors.Default
                ' Success is judged only by whether the returned text starts with "Hata".
                If Not strSonuc.StartsWith("Hata") Then
                    pnlIrsaliyeIslemler.Enabled = False
                    If pbytParamSipOkutma = 0 Then
                        MsgBox("İrsaliye tümüyle silindi.", MsgBoxStyle.Information, "İRSALİYE SİL")
                    Else
                        MsgBox("İrsaliyeden sizin okuttuklarınız silindi.", MsgBoxStyle.Information, "İRSALİYE SİL")
                    End If
                    ' Temizle runs between saving and restoring the order barcode. Clearing the
                    ' box before restoring it makes the Text really change, so TextChanged
                    ' handling runs again for the same barcode.
                    strSipBarkod = txtSipBarkod.Text
                    Temizle()
                    txtSipBarkod.Text = ""
                    txtSipBarkod.Text = strSipBarkod
                    Exit Sub
                End If
                ' Reached only when the delete call returned a result starting with "Hata". The
                ' form keeps its current data.
                MsgBox("İrsaliye silinemedi!", MsgBoxStyle.Critical, "HATA")
            End If
        End If
    End Sub

#End Region

End Class
End Namespace
