' Handles quantity entry and line removal on the order-to-waybill form, and builds the DataSet
' schemas that the save path fills. Pressing Enter on a row in grdListe loads its barcode and
' stock code through Button_Sec. After that, txtMiktar accepts a decimal amount, and Enter, F1 and
' F2 call Button_Ekle, Button_Cikar and Button_Sil, each only while the matching button is
' enabled. Removal totals the quantity, checks the depot and saves through Sakla, which prepares
' the depot slip and one stock movement row before passing dsDepoFis, dsStokHar and dsSipDurum to
' SiparisIrsaliyeKaydet_4. The DatasetTabloHazirla methods must have created those DataSets first,
' because StokHarHazirlik clears and refills the first table of dsStokHar.
Namespace FENBEDOR
Partial Public Class frm_SiparisIrsaliyeHazirla2
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region

    Private Sub btnSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSil.Click
        Button_Sil()
    End Sub

    ''Sil butonunu aktifleştirerek işlemi yapar.
    Private Sub Button_Sil()

        ' Each guard below exits before anything is saved. The waybill date must update, must not
        ' fall before pdGnParTarihLimit, and FarkKontrol must not return 1 or 3.
        If Not IrsaliyeTarihGuncelle() Then Exit Sub

        If dtpIrsTarih.Value.Date < pdGnParTarihLimit Then
            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", MsgBoxStyle.Exclamation, "UYARI")
            Exit Sub
        End If

        ' Results 1 and 3 stop the removal; any other value lets it continue.
        Select Case FarkKontrol()
            Case 1, 3
                Exit Sub
        End Select

        ' When ListedeVarYok returns False nothing is removed, but the jump to yazdir still clears
        ' the barcode fields and resets the cursor.
        If Not ListedeVarYok() Then GoTo yazdir

        Dim dblMiktar As Double = 0

        ' pbytParamSipOkutma decides which counts form the total. Mode 0 adds ADET, PAKET and
        ' KOLI; mode 1 adds ADET only; mode 2 adds ADET and PAKET; mode 3 adds KOLI only. For
        ' example, in mode 2 with ADET 3 and a PAKET conversion returning 12, the total is 15.
        If pbytParamSipOkutma = 0 Or pbytParamSipOkutma = 1 Or pbytParamSipOkutma = 2 Then
            dblMiktar = dblMiktar + dr.Item("ADET")
        End If

        Dim intPAKETBirimPntr As Integer = 0
        Dim intKOLIBirimPntr As Integer = 0

        ' Looks up the unit pointers for PAKET and KOLI in the first table of dsBirim. If a unit
        ' has no row its pointer stays 0 and its count is skipped below; if a unit appears twice,
        ' the last row wins.
        For intBirim As Integer = 0 To dsBirim.Tables(0).Rows.Count - 1


            With dsBirim.Tables(0).Rows(intBirim)
                Select Case .Item("BIRIM")

                    Case "PAKET"
                        intPAKETBirimPntr = .Item("BIRIMPNTR")
                    Case "KOLI"
                        intKOLIBirimPntr = .Item("BIRIMPNTR")

                End Select
            End With
        Next

        If pbytParamSipOkutma = 0 Or pbytParamSipOkutma = 2 Then
            Try
                If intPAKETBirimPntr <> 0 Then
                    ' If the conversion throws, the removal stops and nothing is saved. The same
                    ' holds for KOLI below.
                    dblMiktar = dblMiktar + MiktarHesapla2(strStokKodu, intPAKETBirimPntr, dr.Item("PAKET"), 1)
                End If
            Catch ex As Exception
                Cursor.Current = Cursors.Default
                MsgBox("Hata! Blok:Button_Sil" & vbNewLine & "Mesaj:" & ex.Message, 16, "HATA")
                Exit Sub
            End Try
        End If

        If pbytParamSipOkutma = 0 Or pbytParamSipOkutma = 3 Then
            Try
                If intKOLIBirimPntr <> 0 Then
                    dblMiktar = dblMiktar + MiktarHesapla2(strStokKodu, intKOLIBirimPntr, dr.Item("KOLI"), 1)
                End If
            Catch ex As Exception
                Cursor.Current = Cursors.Default
                MsgBox("Hata! Blok:Button_Sil" & vbNewLine & "Mesaj:" & ex.Message, 16, "HATA")
                Exit Sub
            End Try
        End If

        ' The same amount is passed as both quantity arguments. The row is deleted locally only
        ' after the depot check and the save both succeed, so a failed save leaves the grid as it
        ' was.
        If DepodakiMiktarKontrol(True, False, strStokKodu, strStokAdi, cmbIrsDepo.SelectedValue, dtpIrsTarih.Value.Date, dtpIrsTarih.Value.Date, dblMiktar, dblMiktar) Then
            ' The False flag reaches the @EKLE column through StokHarHazirlik.
            If Sakla(dblMiktar, False) Then
                dr.Delete()
            End If
        End If

' Reached on every path that gets past the guards, whether or not a row was removed.
yazdir:

        ' Temizleme İşlemleri
        BarkodTemizle()

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub txtMiktar_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.GotFocus
        With txtMiktar
            ' Selecting the whole text makes the first keystroke replace the amount.
            .Select(0, txtMiktar.TextLength)

            ' The on-screen input panel opens only when chkMiktar is unchecked.
            inputPanel1.Enabled = Not chkMiktar.Checked

        End With
    End Sub

    ''' <summary>
    ''' The shortcuts call the same routines as the buttons and honour their Enabled state, so they
    ''' follow the enabling rules in txtMiktar_TextChanged.
    ''' </summary>
    Private Sub txtMiktar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMiktar.KeyDown
        Select Case e.KeyCode

            ''Enter tuşuna basınca ekleme işlemini başlatır.
            Case Keys.Enter
                If btnEkle.Enabled Then Button_Ekle()

                ''Esc tuşuna basınca inputpanel'i gizler.
            Case Keys.Escape
                ' Escape toggles the panel rather than only hiding it, so a second press shows it
                ' again.
                inputPanel1.Enabled = Not inputPanel1.Enabled

            Case Keys.F1
                If btnCikar.Enabled Then Button_Cikar()

            Case Keys.F2
                If btnSil.Enabled Then Button_Sil()

        End Select
    End Sub

    Private Sub txtMiktar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMiktar.KeyPress
        ' RestrictTxtDecimal decides per character; a True result marks the key handled and drops
        ' it.
        e.Handled = RestrictTxtDecimal(Asc(e.KeyChar))
    End Sub

    Private Sub txtMiktar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.LostFocus
        inputPanel1.Enabled = False
    End Sub

    Private Sub txtMiktar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.TextChanged
        With txtMiktar
            ' An empty box or a lone comma becomes 1, selected so the next key overwrites it.
            ' Setting Text raises TextChanged again, and the nested run sets the button states for
            ' the new text.
            If .TextLength = 0 Or .Text = "," Then
                .Text = "1"
                .Select(0, 1)
            End If

            ' Drops the leading zero of a two-digit whole number, so 05 becomes 5. 0,5 keeps its
            ' zero because it contains a comma.
            If .Text.IndexOf(",") < 0 And .TextLength = 2 And .Text.StartsWith("0") Then
                .Text = .Text.Substring(1)
                .Select(1, 0)
            End If

            ' A second comma is removed by trimming the last character, so 1,5, becomes 1,5.
            If .Text.IndexOf(",") <> .Text.LastIndexOf(",") Then
                .Text = .Text.Substring(0, Len(.Text) - 1)
                .Select(.TextLength, 0)
            End If

            Dim dblMiktar As Double = 0

            ' Both buttons start disabled. They turn on only when a stock is selected and the text
            ' parses to a number above zero; a parse failure is swallowed and leaves them off.
            btnEkle.Enabled = False
            btnCikar.Enabled = False

            If strStokKodu = "" Then Exit Sub

            Try
                dblMiktar = Convert.ToDouble(.Text)

                If dblMiktar > 0 Then
                    btnEkle.Enabled = True
                    btnCikar.Enabled = True
                End If
            Catch ex As Exception

            End Try

        End With
    End Sub

    Private Sub chkMiktar_Keydown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkMiktar.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter toggles the check box from the keyboard; its state decides whether
            ' txtMiktar_GotFocus enables the input panel.
            chkMiktar.Checked = Not chkMiktar.Checked
        End If
    End Sub

    Private Sub cmbBirim_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbBirim.KeyDown
        ' Same shortcuts as txtMiktar except Escape, so the unit box never toggles the input
        ' panel.
        Select Case e.KeyCode

            Case Keys.Enter
                If btnEkle.Enabled Then Button_Ekle()

            Case Keys.F1
                If btnCikar.Enabled Then Button_Cikar()

            Case Keys.F2
                If btnSil.Enabled Then Button_Sil()

        End Select
    End Sub

    Private Sub btnBarkodSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBarkodSil.Click
        BarkodTemizle()
    End Sub

    ''' <summary>
    ''' Returns True only when both preparations succeed and the result string does not start with
    ''' Hata. AndAlso skips StokHarHazirlik when DepoFisHazirlik fails, and the function then ends
    ''' without a Return, which yields False.
    ''' </summary>
    Private Function Sakla(ByVal dblMiktar As Double, ByVal blnEkle As Boolean) As Boolean
        If DepoFisHazirlik(dblMiktar, blnEkle) AndAlso StokHarHazirlik(dblMiktar, blnEkle) Then
            Dim pstrSonuc As String = ""
            pstrSonuc = SiparisIrsaliyeKaydet_4(dsDepoFis, dsStokHar, dsSipDurum)
            Cursor.Current = Cursors.Default

            If Not pstrSonuc.StartsWith("Hata") Then
                ' A successful save enables the waybill actions panel.
                pnlIrsaliyeIslemler.Enabled = True
                Return True
            Else
                Cursor.Current = Cursors.Default
                MsgBox(pstrSonuc & vbNewLine & "Stok :" & strStokKodu, MsgBoxStyle.Critical, "HATA")
                Return False
            End If
        End If
    End Function

    Private Sub grdListe_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.CurrentCellChanged
        ' Selects the whole row of the current cell and sets blnSec, which Button_Sec requires
        ' before it loads anything.
        grdListe.Select(grdListe.CurrentCell.RowNumber)

        blnSec = True
    End Sub

    Private Sub grdListe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdListe.KeyDown

        If e.KeyCode = Keys.Enter Then
            ' Enter picks the current row only when one exists; CurrentRowIndex is -1 otherwise.
            If Me.grdListe.CurrentRowIndex > -1 Then Button_Sec()
            Exit Sub
        End If

    End Sub

    Private Sub Button_Sec()
        If blnSec = False Then Exit Sub
        Cursor.Current = Cursors.WaitCursor

        Dim lrow As Integer = grdListe.CurrentRowIndex

        blnMiktarOtomatik = False

        ' Column 0 of the grid holds the barcode and column 1 the stock code. The strStokKodu set
        ' here is what txtMiktar_TextChanged and the save methods read.
        txtBarkod.Text = grdListe.Item(lrow, 0)

        strStokKodu = grdListe.Item(lrow, 1)

        ' A missing barcode only warns; the selection continues and the quantity panels still
        ' open.
        If grdListe.Item(lrow, 0) = "" Then
            MsgBox(String.Format("{0} kodlu stoğun barkodu tanımlı değil!", strStokKodu), 48, "UYARI")
        End If

        pnlMiktar.Visible = True
        pnlIslemler.Visible = True
        ' Unchecking chkMiktar before focusing txtMiktar lets txtMiktar_GotFocus open the input
        ' panel and select the amount.
        chkMiktar.Checked = False
        txtMiktar.Focus()

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Builds a two-row table. The first row takes every column default (TIP 1, EVRAKTIP 1, CINS by
    ''' sale type); the second overrides TIP 2, CINS 6 and EVRAKTIP 2 while sharing SERI, EVRAKNO,
    ''' USERNO and SIPOKUTMA. A non-numeric txtIrsNo makes CInt throw, and the function returns
    ''' False.
    ''' </summary>
    Private Function DatasetTabloHazirlaIrsDepoFisSil() As Boolean
        Try
            dsDepoFisSil = New DataSet
            dsDepoFisSil.Tables.Add("STOKHAR")
            With dsDepoFisSil.Tables("STOKHAR")
                .Columns.Add("@SERI", Type.GetType("System.String")).DefaultValue = pstrParamSipIrsSeri
                .Columns.Add("@EVRAKNO", Type.GetType("System.Int32")).DefaultValue = CInt(txtIrsNo.Text)
                .Columns.Add("@TIP", Type.GetType("System.Byte")).DefaultValue = 1
                ' Sale types 2 and 3 map to CINS 12, 1 to 2 and 0 to 0. For any other value no
                ' @CINS column is added, so setting it on the second row throws and the function
                ' returns False.
                Select Case bytSatisTipi
                    Case 2, 3
                        .Columns.Add("@CINS", Type.GetType("System.Byte")).DefaultValue = 12
                    Case 1
                        .Columns.Add("@CINS", Type.GetType("System.Byte")).DefaultValue = 2
                    Case 0
                        .Columns.Add("@CINS", Type.GetType("System.Byte")).DefaultValue = 0
                End Select
                .Columns.Add("@NORMALIADE", Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@EVRAKTIP", Type.GetType("System.Byte")).DefaultValue = 1
                .Columns.Add("@USERNO", Type.GetType("System.Int32")).DefaultValue = pintUserNo
                .Columns.Add("@SIPOKUTMA", Type.GetType("System.Byte")).DefaultValue = pbytParamSipOkutma
            End With
            dsDepoFisSil.Tables(0).Rows.Add(dsDepoFisSil.Tables(0).NewRow)
            Dim drRow As DataRow
            drRow = dsDepoFisSil.Tables(0).NewRow
            drRow.Item("@TIP") = 2
            drRow.Item("@CINS") = 6
            drRow.Item("@NORMALIADE") = 0
            drRow.Item("@EVRAKTIP") = 2
            dsDepoFisSil.Tables(0).Rows.Add(drRow)
            Return True
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlaDepoFisSil" & vbNewLine & "Mesaj:" & ex.Message, 16, "HATA")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Creates empty schemas for dsStokHar and dsDepoFis. The defaults read the form controls at
    ''' call time, so later changes to date, depot, customer or currency apply only where a row
    ''' overrides them, as StokHarHazirlik does.
    ''' </summary>
    Private Sub DatasetTabloHazirlaStokHar()
        Try
            dsStokHar = New DataSet
            dsStokHar.Tables.Add("STOKHAR")
            With dsStokHar.Tables("STOKHAR")
                .Columns.Add("@FIRMANO", Type.GetType("System.Byte")).DefaultValue = pintFirmaNo
                .Columns.Add("@SERI", Type.GetType("System.String")).DefaultValue = pstrParamSipIrsSeri
                .Columns.Add("@EVRAKNO", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@TIP", Type.GetType("System.Byte")).DefaultValue = 1
                .Columns.Add("@CINS", Type.GetType("System.Byte")).DefaultValue = 12
                .Columns.Add("@NORMALIADE", Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@EVRAKTIP", Type.GetType("System.Byte")).DefaultValue = 1
                .Columns.Add("@HARTARIH", Type.GetType("System.DateTime")).DefaultValue = dtpIrsTarih.Value.Date
                .Columns.Add("@KAYNAKDEPO", Type.GetType("System.Byte")).DefaultValue = cmbIrsDepo.SelectedValue
                .Columns.Add("@HEDEFDEPO", Type.GetType("System.Byte")).DefaultValue = cmbIrsDepo.SelectedValue
                .Columns.Add("@STOKKODU", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@PARTI", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@LOT", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@MIKTAR", Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@USERNO", Type.GetType("System.Int32")).DefaultValue = pintUserNo
                .Columns.Add("@ACIKLAMA", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@CARICINS", Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@CARIKODU", Type.GetType("System.String")).DefaultValue = txtIrsCariKodu.Text
                .Columns.Add("@DVZCINSI", Type.GetType("System.Byte")).DefaultValue = cmbIrsDoviz.SelectedValue
                .Columns.Add("@ODEME", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@EXIMKODU", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@FIYATLISTENO", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@PLASIYERKODU", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@EKLE", Type.GetType("System.Boolean")).DefaultValue = True
            End With

            ' Moves stock from the depot in cmbSipDepo to the one in cmbIrsDepo, with TIP 2, CINS
            ' 6 and EVRAKTIP 2. These are the same values used for the second row in the delete
            ' and date tables.
            dsDepoFis = New DataSet
            dsDepoFis.Tables.Add("STOKHAR")
            With dsDepoFis.Tables("STOKHAR")
                .Columns.Add("@FIRMANO", Type.GetType("System.Byte")).DefaultValue = pintFirmaNo
                .Columns.Add("@SERI", Type.GetType("System.String")).DefaultValue = pstrParamSipIrsSeri
                .Columns.Add("@EVRAKNO", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@TIP", Type.GetType("System.Byte")).DefaultValue = 2
                .Columns.Add("@CINS", Type.GetType("System.Byte")).DefaultValue = 6
                .Columns.Add("@NORMALIADE", Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@EVRAKTIP", Type.GetType("System.Byte")).DefaultValue = 2
                .Columns.Add("@HARTARIH", Type.GetType("System.DateTime")).DefaultValue = dtpIrsTarih.Value.Date
                .Columns.Add("@KAYNAKDEPO", Type.GetType("System.Byte")).DefaultValue = cmbSipDepo.SelectedValue
                .Columns.Add("@HEDEFDEPO", Type.GetType("System.Byte")).DefaultValue = cmbIrsDepo.SelectedValue
                .Columns.Add("@STOKKODU", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@PARTI", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@LOT", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@MIKTAR", Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@USERNO", Type.GetType("System.Int32")).DefaultValue = pintUserNo
                .Columns.Add("@EKLE", Type.GetType("System.Boolean")).DefaultValue = True
            End With
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlaStokHar" & vbNewLine & "Mesaj:" & ex.Message, 16, "HATA")
        End Try
    End Sub

    ''' <summary>
    ''' Declared without a return type, so it returns an Object holding a Boolean.
    ''' </summary>
    Private Function DatasetTabloHazirlaStokHarTarih()
        Try
            Dim dtServerTarihi As Date = ServerTarihi()
            ' Comparing a Date with Nothing tests for the default date value, so an unread server
            ' date stops here with False before dsTarih is replaced.
            If dtServerTarihi = Nothing Then
                Cursor.Current = Cursors.Default
                MsgBox("Server tarihi okunamadı!", 16, "UYARI")
                Return False
            End If
            dsTarih = New DataSet
            dsTarih.Tables.Add("STOKHAR")
            With dsTarih.Tables("STOKHAR")
                ' The first row copies the key fields of the first row of dsIrsaliye; if that
                ' table has no rows, the lookup throws and the catch returns False.
                .Columns.Add("@SERI", Type.GetType("System.String")).DefaultValue = dsIrsaliye.Tables(0).Rows(0).Item("EVRAKSERI")
                .Columns.Add("@EVRAKNO", Type.GetType("System.Int32")).DefaultValue = dsIrsaliye.Tables(0).Rows(0).Item("EVRAKNO")
                .Columns.Add("@TIP", Type.GetType("System.Byte")).DefaultValue = dsIrsaliye.Tables(0).Rows(0).Item("TIP")
                .Columns.Add("@CINS", Type.GetType("System.Byte")).DefaultValue = dsIrsaliye.Tables(0).Rows(0).Item("CINS")
                .Columns.Add("@NORMALIADE", Type.GetType("System.Byte")).DefaultValue = dsIrsaliye.Tables(0).Rows(0).Item("NORMALIADE")
                .Columns.Add("@EVRAKTIP", Type.GetType("System.Byte")).DefaultValue = dsIrsaliye.Tables(0).Rows(0).Item("EVRAKTIP")
                .Columns.Add("@TARIH", Type.GetType("System.DateTime")).DefaultValue = dtServerTarihi.Date
            End With
            Dim drRow As DataRow
            drRow = dsTarih.Tables(0).NewRow
            dsTarih.Tables(0).Rows.Add(drRow)
            ' The second row keeps SERI and EVRAKNO from the defaults but switches TIP, CINS,
            ' NORMALIADE and EVRAKTIP to the depot slip values.
            drRow = dsTarih.Tables(0).NewRow
            drRow.Item("@TIP") = 2
            drRow.Item("@CINS") = 6
            drRow.Item("@NORMALIADE") = 0
            drRow.Item("@EVRAKTIP") = 2
            drRow.Item("@TARIH") = dtServerTarihi.Date
            dsTarih.Tables(0).Rows.Add(drRow)
            Return True
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlaStokHarTarih" & vbNewLine & "Mesaj:" & ex.Message, 16, "HATA")
            Return False
        End Try
    End Function

    Private Sub DatasetTabloHazirlaSipDurum()
        Try
            ' Only the schema is built here; no rows are added, and KULLANICI defaults to the
            ' current user.
            dsSipDurum = New DataSet
            dsSipDurum.Tables.Add("DURUM")
            With dsSipDurum.Tables("DURUM")
                .Columns.Add("@RECNO", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@EVRAKSERI", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@EVRAKNO", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@REVIZYONID", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@DURUM", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@KULLANICI", Type.GetType("System.Int32")).DefaultValue = pintUserNo
                .Columns.Add("@ACIKLAMA", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@GUNCELLEMESAYISI", Type.GetType("System.Int32")).DefaultValue = 0
            End With
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlaSipDurum" & vbNewLine & "Mesaj:" & ex.Message, 16, "HATA")
        End Try
    End Sub

    Private Sub DatasetTabloHazirlaFark()
        Try
            ' Unlike the other tables, the column names contain spaces and no @ prefix. The table
            ' has five text or key columns and three Double quantity columns defaulting to 0.0.
            dsFark = New DataSet
            dsFark.Tables.Add("IRSALIYE")
            With dsFark.Tables("IRSALIYE")
                .Columns.Add("REC NO", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("BARKOD", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("SIP EVRAK NO", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("STOK KODU", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("STOK ADI", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("SIPARIS MIKTAR", Type.GetType("System.Double")).DefaultValue = 0.0
                .Columns.Add("IRSALIYE MIKTAR", Type.GetType("System.Double")).DefaultValue = 0.0
                .Columns.Add("KARSILANAN MIKTAR", Type.GetType("System.Double")).DefaultValue = 0.0
            End With
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirla" & vbNewLine & "Mesaj:" & ex.Message, 16, "HATA")
        End Try
    End Sub

    Private Function StokHarHazirlik(ByVal dblMiktar As Double, ByVal blnEkle As Boolean) As Boolean
        Try
            ' Clearing first keeps exactly one row in the table per save, so the save sees only
            ' the current stock.
            dsStokHar.Tables(0).Rows.Clear()
            Dim intDepoNo As Integer = 0
            Dim drRow As DataRow
            drRow = dsStokHar.Tables(0).NewRow
            ' An empty waybill number stops the save; a non-numeric one makes CInt throw, which
            ' the catch reports.
            If txtIrsNo.Text.Trim = "" Then
                frmStatusMessage.Hide()
                Cursor.Current = Cursors.Default
                MsgBox("Hata! Blok:StokHarHazirlik" & vbNewLine & "Irsaliye no boş!", 16, "HATA")
                Return False
            Else
                drRow.Item("@EVRAKNO") = CInt(txtIrsNo.Text.Trim)
            End If

            ' Same sale-type mapping as the delete table; for any other value the column default
            ' of 12 remains.
            Select Case bytSatisTipi
                Case 2
                    drRow.Item("@CINS") = 12
                Case 1
                    drRow.Item("@CINS") = 2
                Case 0
                    drRow.Item("@CINS") = 0
                Case 3
                    drRow.Item("@CINS") = 12
            End Select
            drRow.Item("@STOKKODU") = strStokKodu
            drRow.Item("@MIKTAR") = dblMiktar

            ' Price list and salesperson come from the first row of dsBarkod, so that table must
            ' hold a row; otherwise the catch reports a failure for this stock.
            drRow.Item("@FIYATLISTENO") = dsBarkod.Tables(0).Rows(0).Item("FIYATLISTENO")
            drRow.Item("@PLASIYERKODU") = dsBarkod.Tables(0).Rows(0).Item("SATICIKODU")

            drRow.Item("@EXIMKODU") = strEximKodu

            ' These override the defaults captured in DatasetTabloHazirlaStokHar with the current
            ' control values.
            drRow.Item("@HARTARIH") = dtpIrsTarih.Value
            drRow.Item("@KAYNAKDEPO") = cmbIrsDepo.SelectedValue
            drRow.Item("@HEDEFDEPO") = cmbIrsDepo.SelectedValue
            drRow.Item("@CARIKODU") = txtIrsCariKodu.Text
            drRow.Item("@DVZCINSI") = cmbIrsDoviz.SelectedValue
            drRow.Item("@EKLE") = blnEkle
            dsStokHar.Tables(0).Rows.Add(drRow)
            Return True
        Catch ex As Exception
            frmStatusMessage.Hide()
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:StokHarHazirlik" & vbNewLine & "Stok:" & strStokKodu, 16, "HATA")
            Return False
        End Try
    End Function

End Class
End Namespace
