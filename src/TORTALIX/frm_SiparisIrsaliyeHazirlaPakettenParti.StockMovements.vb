' Prepares the parameter DataSets for saving, deleting and re-dating a document, and saves one
' stock line. Sakla fills one row in dsDepoFis through DepoFisHazirlik and one row in dsStokHar
' through StokHarHazirlik. It then passes both, together with dsSipDurum, to
' mod_Genel.SiparisIrsaliyeKaydet_PL. The DatasetTabloHazirla* routines must run first: they
' create those tables, and their column defaults supply every field the Hazirlik methods leave
' unset. The delete and date sets each hold two rows, one with the document's own
' TIP/CINS/EVRAKTIP and one with TIP 2, CINS 6, EVRAKTIP 2, the same values dsDepoFis uses as
' defaults.
Imports System.Data.SqlServerCe

Namespace TORTALIX
Partial Public Class frm_SiparisIrsaliyeHazirlaPakettenParti
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when both rows are prepared and the save message does not start with
    ''' "Hata". Every early Exit Function returns the Boolean default False. If DepoFisHazirlik
    ''' succeeds but StokHarHazirlik fails, dsDepoFis keeps its new row until the next call clears
    ''' it.
    ''' </summary>
    Private Function Sakla(ByVal strStokKodu As String, ByVal strPartiKodu As String, ByVal intLotNo As String, ByVal dblMiktar As Double, ByVal blnEkle As Boolean) As Boolean
        If DepoFisHazirlik(strStokKodu, strPartiKodu, intLotNo, dblMiktar, blnEkle) = False Then
            Exit Function
        End If

        If StokHarHazirlik(strStokKodu, strPartiKodu, intLotNo, dblMiktar, blnEkle) = False Then
            Exit Function
        End If

        Dim strMsg As String = ""
        ' Success is judged only by the "Hata" prefix, so any other message counts as saved.
        ' dsSipDurum is passed with whatever rows it holds; nothing in this method adds rows to
        ' it.
        strMsg = mod_Genel.SiparisIrsaliyeKaydet_PL(dsDepoFis, dsStokHar, dsSipDurum)
        Cursor.Current = Cursors.Default

        If strMsg.StartsWith("Hata") = True Then
            Cursor.Current = Cursors.Default
            MsgBox(strMsg + vbCrLf + "Stok :" + strStokKodu, MsgBoxStyle.Critical, "HATA")
            Exit Function
        End If
        ' The panel is enabled only after a successful save, so its actions stay unavailable until
        ' at least one line has been stored.
        pnlIrsaliyeIslemler.Enabled = True
        Return True

    End Function
    ''' <summary>
    ''' Rows.Find needs dsListe.Tables(0) to have a five-column primary key in the same order as
    ''' grid columns 0–4. Without that key, Find throws. When no row matches, the label is blanked
    ''' rather than left showing the previous stock name.
    ''' </summary>
    Private Sub grdListe_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.CurrentCellChanged
        grdListe.Select(grdListe.CurrentCell.RowNumber)
        Dim objRow As DataRow = dsListe.Tables(0).Rows.Find(New Object() {grdListe(grdListe.CurrentCell.RowNumber, 0), grdListe(grdListe.CurrentCell.RowNumber, 1), grdListe(grdListe.CurrentCell.RowNumber, 2), grdListe(grdListe.CurrentCell.RowNumber, 3), grdListe(grdListe.CurrentCell.RowNumber, 4)})

        If lblStokAdi.Visible = False Then
            lblStokAdi.Visible = True
        End If
        If Not objRow Is Nothing Then
            lblStokAdi.Text = CStr(objRow.Item("STOK ADI"))
        Else
            lblStokAdi.Text = ""
        End If

    End Sub
    ''' <summary>
    ''' Builds dsDepoFisSil from txtIrsSeri and txtIrsNo. An empty or non-numeric txtIrsNo makes
    ''' CInt throw, which the Catch turns into a message and False. Defaults are captured when the
    ''' method runs, so later edits to those text boxes are not reflected until it runs again.
    ''' </summary>
    Private Function DatasetTabloHazirlaIrsDepoFisSil() As Boolean
        Try
            dsDepoFisSil = New DataSet

            dsDepoFisSil.Tables.Add("STOKHAR")
            With dsDepoFisSil.Tables("STOKHAR")

                .Columns.Add("@SERI", Type.GetType("System.String")).DefaultValue = txtIrsSeri.Text.Trim
                .Columns.Add("@EVRAKNO", Type.GetType("System.Int32")).DefaultValue = CInt(txtIrsNo.Text)
                .Columns.Add("@TIP", Type.GetType("System.Byte")).DefaultValue = 1
                ' Example: bytSatisTipi 3 gives a @CINS default of 12, 1 gives 2, and 0 gives 0.
                ' Any other value adds no @CINS column, and the drYeni("@CINS") assignment below
                ' then throws into the Catch.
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

            Dim drYeni As DataRow
            ' The first row is added without assignments, so it carries only the column defaults:
            ' TIP 1, the chosen CINS and EVRAKTIP 1.
            dsDepoFisSil.Tables(0).Rows.Add(dsDepoFisSil.Tables(0).NewRow)

            ' The second row overrides only TIP, CINS, NORMALIADE and EVRAKTIP. It inherits the
            ' same series, number, user and SIPOKUTMA defaults as the first row.
            drYeni = dsDepoFisSil.Tables(0).NewRow
            drYeni("@TIP") = 2
            drYeni("@CINS") = 6
            drYeni("@NORMALIADE") = 0
            drYeni("@EVRAKTIP") = 2
            dsDepoFisSil.Tables(0).Rows.Add(drYeni)

            Return True
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlaDepoFisSil" + vbCrLf + "Mesaj:" + ex.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try
    End Function
    Private Function DatasetTabloHazirlaIrsDepoGrupSil() As Boolean
        Try
            dsGrupSil = New DataSet

            dsGrupSil.Tables.Add("STOKHAR")
            With dsGrupSil.Tables("STOKHAR")

                .Columns.Add("@SERI", Type.GetType("System.String")).DefaultValue = txtIrsSeri.Text.Trim
                .Columns.Add("@EVRAKNO", Type.GetType("System.Int32")).DefaultValue = CInt(txtIrsNo.Text)
                .Columns.Add("@TIP", Type.GetType("System.Byte")).DefaultValue = 1
                ' The same bytSatisTipi mapping applies as for dsDepoFisSil. A value outside 0–3
                ' again leaves no @CINS column, so the Catch returns False.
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
                .Columns.Add("@ANAGRUP", Type.GetType("System.String")).DefaultValue = strStokAnaGrup
                .Columns.Add("@ALTGRUP", Type.GetType("System.String")).DefaultValue = strStokAltGrup
                .Columns.Add("@USERNO", Type.GetType("System.Int32")).DefaultValue = pintUserNo
                .Columns.Add("@SIPOKUTMA", Type.GetType("System.Byte")).DefaultValue = pbytParamSipOkutma
            End With

            Dim drYeni As DataRow
            dsGrupSil.Tables(0).Rows.Add(dsGrupSil.Tables(0).NewRow)

            drYeni = dsGrupSil.Tables(0).NewRow
            drYeni("@TIP") = 2
            drYeni("@CINS") = 6
            drYeni("@NORMALIADE") = 0
            drYeni("@EVRAKTIP") = 2
            dsGrupSil.Tables(0).Rows.Add(drYeni)

            Return True
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlaIrsDepoGrupSil" + vbCrLf + "Mesaj:" + ex.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try
    End Function
    Private Sub DatasetTabloHazirlaStokHar()
        Try

            dsStokHar = New DataSet
            dsStokHar.Tables.Add("STOKHAR")
            With dsStokHar.Tables("STOKHAR")
                .Columns.Add("@FIRMANO", Type.GetType("System.Byte")).DefaultValue = pintFirmaNo
                .Columns.Add("@SERI", Type.GetType("System.String")).DefaultValue = txtIrsSeri.Text.Trim
                ' The 0 default is always replaced by CInt(txtIrsNo) in StokHarHazirlik before a
                ' row is sent.
                .Columns.Add("@EVRAKNO", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@TIP", Type.GetType("System.Byte")).DefaultValue = 1
                ' A default of 12 remains whenever StokHarHazirlik's Select Case finds no matching
                ' bytSatisTipi. For example, bytSatisTipi 5 is saved with @CINS 12.
                .Columns.Add("@CINS", Type.GetType("System.Byte")).DefaultValue = 12
                .Columns.Add("@NORMALIADE", Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@EVRAKTIP", Type.GetType("System.Byte")).DefaultValue = 1
                .Columns.Add("@HARTARIH", Type.GetType("System.DateTime")).DefaultValue = dtpIrsTarih.Value.Date
                ' Source and target are both cmbIrsDepo here. In dsDepoFis below, the movement
                ' runs from cmbSipDepo to cmbIrsDepo.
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


            dsDepoFis = New DataSet
            dsDepoFis.Tables.Add("STOKHAR")
            With dsDepoFis.Tables("STOKHAR")
                .Columns.Add("@FIRMANO", Type.GetType("System.Byte")).DefaultValue = pintFirmaNo
                .Columns.Add("@SERI", Type.GetType("System.String")).DefaultValue = txtIrsSeri.Text.Trim
                .Columns.Add("@EVRAKNO", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@TIP", Type.GetType("System.Byte")).DefaultValue = 2
                ' DepoFisHazirlik never sets @TIP, @CINS or @EVRAKTIP, so every dsDepoFis row is
                ' sent with 2, 6 and 2 from these defaults.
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
            MsgBox("Hata! Blok:DatasetTabloHazirlaStokHar" + vbCrLf + "Mesaj:" + ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub
    ''' <summary>
    ''' Declared without As, so it returns Object holding a Boolean. All keys come from the first
    ''' row of dsIrsaliye.Tables(0), which must already be loaded. With no rows the indexer throws
    ''' and the Catch returns False.
    ''' </summary>
    Private Function DatasetTabloHazirlaStokHarTarih()
        Try
            Dim dtServerTarihi As DateTime = ServerTarihi()

            ' Comparing a DateTime to Nothing tests for DateTime.MinValue. This guard therefore
            ' catches ServerTarihi returning the default date, not a null.
            If dtServerTarihi = Nothing Then
                Cursor.Current = Cursors.Default
                MsgBox("Server tarihi okunamadı!", MsgBoxStyle.Critical, "UYARI")
                Return False
            End If

            dsTarih = New DataSet
            dsTarih.Tables.Add("STOKHAR")
            With dsTarih.Tables("STOKHAR")
                .Columns.Add("@SERI", Type.GetType("System.String")).DefaultValue = dsIrsaliye.Tables(0).Rows(0).Item("EVRAKSERI")
                .Columns.Add("@EVRAKNO", Type.GetType("System.Int32")).DefaultValue = dsIrsaliye.Tables(0).Rows(0).Item("EVRAKNO")
                .Columns.Add("@TIP", Type.GetType("System.Byte")).DefaultValue = dsIrsaliye.Tables(0).Rows(0).Item("TIP")
                .Columns.Add("@CINS", Type.GetType("System.Byte")).DefaultValue = dsIrsaliye.Tables(0).Rows(0).Item("CINS")
                .Columns.Add("@NORMALIADE", Type.GetType("System.Byte")).DefaultValue = dsIrsaliye.Tables(0).Rows(0).Item("NORMALIADE")
                .Columns.Add("@EVRAKTIP", Type.GetType("System.Byte")).DefaultValue = dsIrsaliye.Tables(0).Rows(0).Item("EVRAKTIP")
                .Columns.Add("@TARIH", Type.GetType("System.DateTime")).DefaultValue = dtServerTarihi.Date
            End With

            Dim drYeni As DataRow

            ' The first row takes only defaults: the document's own TIP, CINS, NORMALIADE and
            ' EVRAKTIP, and the server date.
            drYeni = dsTarih.Tables(0).NewRow
            dsTarih.Tables(0).Rows.Add(drYeni)

            ' The second row keeps the same series and number defaults but switches to TIP 2, CINS
            ' 6 and EVRAKTIP 2. Its @TARIH is the same server date as the default.
            drYeni = dsTarih.Tables(0).NewRow
            drYeni("@TIP") = 2
            drYeni("@CINS") = 6
            drYeni("@NORMALIADE") = 0
            drYeni("@EVRAKTIP") = 2
            drYeni("@TARIH") = dtServerTarihi.Date
            dsTarih.Tables(0).Rows.Add(drYeni)

            Return True
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlaStokHarTarih" + vbCrLf + "Mesaj:" + ex.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try
    End Function

    Private Sub DatasetTabloHazirlaSipDurum()

        Try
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
            MsgBox("Hata! Blok:DatasetTabloHazirlaSipDurum" + vbCrLf + "Mesaj:" + ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    ''' <summary>
    ''' Builds an empty IRSALIYE table whose column names contain spaces. Code reading it must use
    ''' these exact names, such as "SIPARIS MIKTAR" and "KARSILANAN MIKTAR". The Double columns
    ''' default to 0R so that new rows start with numeric zero rather than DBNull.
    ''' </summary>
    Private Sub DatasetTabloHazirlaFark()
        Try
            dsFark = New DataSet
            dsFark.Tables.Add("IRSALIYE")
            With dsFark.Tables("IRSALIYE")
                .Columns.Add("REC NO", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("BARKOD", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("SIP EVRAK NO", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("STOK KODU", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("STOK ADI", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("SIPARIS MIKTAR", Type.GetType("System.Double")).DefaultValue = 0R
                .Columns.Add("IRSALIYE MIKTAR", Type.GetType("System.Double")).DefaultValue = 0R
                .Columns.Add("KARSILANAN MIKTAR", Type.GetType("System.Double")).DefaultValue = 0R
            End With
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirla" + vbCrLf + "Mesaj:" + ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub
    Private Function StokHarHazirlik(ByVal strStokKodu As String, ByVal strPartiKodu As String, ByVal intLotNo As String, ByVal dblMiktar As Double, ByVal blnEkle As Boolean) As Boolean
        Try


            dsStokHar.Tables(0).Rows.Clear()
            Dim intSira As Integer = 0

            Dim drYeni As DataRow
            drYeni = dsStokHar.Tables(0).NewRow
            ' The empty-number check runs before CInt so the user sees a specific message.
            ' Non-numeric text such as "12A" still reaches CInt and falls into the Catch.
            If txtIrsNo.Text.Trim = "" Then
                frmStatusMessage.Hide()
                Cursor.Current = Cursors.Default
                MsgBox("Hata! Blok:StokHarHazirlik" + vbCrLf + "Irsaliye no boş!", MsgBoxStyle.Critical, "HATA")
                Return False
            End If

            drYeni("@EVRAKNO") = CInt(txtIrsNo.Text.Trim)
            drYeni("@SERI") = txtIrsSeri.Text.Trim


            ' Values 2 and 3 both give 12, 1 gives 2 and 0 gives 0. Any other value keeps the
            ' column default of 12.
            Select Case bytSatisTipi
                Case 2
                    drYeni("@CINS") = 12
                Case 1
                    drYeni("@CINS") = 2
                Case 0
                    drYeni("@CINS") = 0
                Case 3
                    drYeni("@CINS") = 12
            End Select
            drYeni("@STOKKODU") = strStokKodu
            drYeni("@PARTI") = strPartiKodu
            drYeni("@LOT") = intLotNo
            drYeni("@MIKTAR") = dblMiktar
            ' FIYATLISTENO and SATICIKODU come from the first row of dsBarkod. If dsBarkod has no
            ' rows, the indexer throws and the method returns False.
            drYeni("@FIYATLISTENO") = dsBarkod.Tables(0).Rows(0).Item("FIYATLISTENO")
            drYeni("@PLASIYERKODU") = dsBarkod.Tables(0).Rows(0).Item("SATICIKODU")
            drYeni("@EXIMKODU") = strEximKodu

            ' Date, depots, cari code and currency are re-read from the controls at call time.
            ' This overrides the defaults captured when the template was built, so the current
            ' form values are what get saved.
            drYeni("@HARTARIH") = dtpIrsTarih.Value.Date
            drYeni("@KAYNAKDEPO") = cmbIrsDepo.SelectedValue
            drYeni("@HEDEFDEPO") = cmbIrsDepo.SelectedValue
            drYeni("@CARIKODU") = txtIrsCariKodu.Text
            drYeni("@DVZCINSI") = cmbIrsDoviz.SelectedValue
            ' The blnEkle flag from the caller is passed through unchanged. dsDepoFis receives the
            ' same value, so both rows of one save agree.
            drYeni("@EKLE") = blnEkle

            dsStokHar.Tables(0).Rows.Add(drYeni)

            Return True
        Catch ex As Exception
            frmStatusMessage.Hide()
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:StokHarHazirlik" + vbCrLf + "Stok:" + strStokKodu, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Rows.Clear runs outside the Try. If dsDepoFis was never created by
    ''' DatasetTabloHazirlaStokHar, the resulting exception is not caught here and propagates out
    ''' through Sakla.
    ''' </summary>
    Private Function DepoFisHazirlik(ByVal strStokKodu As String, ByVal strPartiKodu As String, ByVal intLotNo As String, ByVal dblMiktar As Double, ByVal blnEkle As Boolean) As Boolean
        dsDepoFis.Tables(0).Rows.Clear()
        Try

            Dim drYeni As DataRow

            drYeni = dsDepoFis.Tables(0).NewRow

            drYeni("@HARTARIH") = dtpIrsTarih.Value.Date
            ' The date is assigned before this check, but that is harmless: on the early return
            ' the row is never added to the table.
            If txtIrsNo.Text.Trim = "" Then
                frmStatusMessage.Hide()
                Cursor.Current = Cursors.Default
                MsgBox("Hata! Blok:DepoFisHazirlik" + vbCrLf + "Irsaliye no boş!", MsgBoxStyle.Critical, "HATA")
                Return False
            End If
            drYeni("@EVRAKNO") = CInt(txtIrsNo.Text.Trim)
            drYeni("@SERI") = txtIrsSeri.Text.Trim

            ' The depot move runs from the order depot to the document depot. @TIP, @CINS and
            ' @EVRAKTIP are left at their template defaults.
            drYeni("@KAYNAKDEPO") = cmbSipDepo.SelectedValue
            drYeni("@HEDEFDEPO") = cmbIrsDepo.SelectedValue
            drYeni("@STOKKODU") = strStokKodu
            drYeni("@PARTI") = strPartiKodu
            ' The same String-to-Int32 conversion as in StokHarHazirlik applies. Non-numeric lot
            ' text throws here first, so StokHarHazirlik is never reached for that call.
            drYeni("@LOT") = intLotNo
            drYeni("@MIKTAR") = dblMiktar
            drYeni("@EKLE") = blnEkle

            dsDepoFis.Tables(0).Rows.Add(drYeni)

            Return True
        Catch ex As Exception
            frmStatusMessage.Hide()
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:DepoFisHazirlik" + vbCrLf + "Stok:" + strStokKodu, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try
    End Function

End Class
End Namespace
