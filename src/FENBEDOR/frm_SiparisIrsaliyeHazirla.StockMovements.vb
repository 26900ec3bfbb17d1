' Builds DataSets whose "@" column names line up with stored procedure parameters, then fills them
' one row at a time from the grid DataSet dsListe, the form controls and dsBarkod. The table
' builders (dsTarih, dsSipDurum, dsSip, dsStokHarSil, dsFark) must run before the fill methods
' that use them. Each fill method clears its target table before adding rows. StokHarHazirlik and
' StokHarSilHazirlik clear dsSip and refill it through SipTeslimHazirlik, so dsSip always matches
' the stock row just built. IrsaliyeSec loads the header controls from a web service result for
' the first dsBarkod order, or falls back to number 0 and the server date.
Namespace FENBEDOR
Partial Public Class frm_SiparisIrsaliyeHazirla
    Inherits System.Windows.Forms.Form

#Region "DATASET TABLOLARI"
	''' <summary>
	''' Returns True or False, typed as Object. Every column value comes from a DefaultValue: the
	''' header fields of the first dsIrsaliye row plus the server date. dsIrsaliye must therefore
	''' hold at least one row, or the Catch reports False. When the server date can't be read, the
	''' method returns False before dsTarih is replaced.
	''' </summary>
	Private Function DatasetTabloHazirlaStokHarTarih() As Object

		Dim newRow As DataRow

		Try

			Dim dateServerTarihi As Date = ServerTarihi()
			' Comparing a Date with Nothing tests for the default Date value, which is how a
			' failed server read shows up here.
			If dateServerTarihi = Nothing Then
				System.Windows.Forms.Cursor.Current = Cursors.Default
				MsgBox("Server tarihi okunamadı!", MsgBoxStyle.Critical, "UYARI")
				DatasetTabloHazirlaStokHarTarih = False
				Exit Function
			End If

			dsTarih = New DataSet
			dsTarih.Tables.Add("STOKHAR")
			With dsTarih.Tables("STOKHAR")
				' The values go in as column defaults so that the single NewRow call below picks
				' all of them up without any per-field assignment.
				.Columns.Add("@SERI", System.Type.GetType("System.String")).DefaultValue = dsIrsaliye.Tables(0).Rows(0).Item("EVRAKSERI")
				.Columns.Add("@EVRAKNO", System.Type.GetType("System.Int32")).DefaultValue = dsIrsaliye.Tables(0).Rows(0).Item("EVRAKNO")
				.Columns.Add("@TIP", System.Type.GetType("System.Byte")).DefaultValue = dsIrsaliye.Tables(0).Rows(0).Item("TIP")
				.Columns.Add("@CINS", System.Type.GetType("System.Byte")).DefaultValue = dsIrsaliye.Tables(0).Rows(0).Item("CINS")
				.Columns.Add("@NORMALIADE", System.Type.GetType("System.Byte")).DefaultValue = dsIrsaliye.Tables(0).Rows(0).Item("NORMALIADE")
				.Columns.Add("@EVRAKTIP", System.Type.GetType("System.Byte")).DefaultValue = dsIrsaliye.Tables(0).Rows(0).Item("EVRAKTIP")
				' .Date keeps only the day, so a reading of 14:35 becomes midnight of that same
				' day.
				.Columns.Add("@TARIH", System.Type.GetType("System.DateTime")).DefaultValue = dateServerTarihi.Date
			End With

			' The row needs no further assignment, because NewRow copies every column default set
			' above.
			newRow = dsTarih.Tables(0).NewRow
			dsTarih.Tables(0).Rows.Add(newRow)

			DatasetTabloHazirlaStokHarTarih = True

		Catch ex As Exception
			MsgBox("Hata! Blok:DatasetTabloHazirlaStokHarTarih" & vbCrLf & _
			   "Mesaj:" & ex.Message(), MsgBoxStyle.Critical, "HATA")
			DatasetTabloHazirlaStokHarTarih = False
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
				' This default is read from pintUserNo when the table is built, but
				' SiparisDurumHazirlik writes pintUserNo into every row anyway.
				.Columns.Add("@KULLANICI", System.Type.GetType("System.Int32")).DefaultValue = pintUserNo
				.Columns.Add("@ACIKLAMA", System.Type.GetType("System.String")).DefaultValue = ""
				.Columns.Add("@GUNCELLEMESAYISI", System.Type.GetType("System.Int32")).DefaultValue = 0
			End With

		Catch ex As Exception
			MsgBox("Hata! Blok:DatasetTabloHazirlaSipDurum" & vbCrLf & _
			   "Mesaj:" & ex.Message(), MsgBoxStyle.Critical, "HATA")
		End Try
	End Sub
	''' <summary>
	''' Each dsSip row pairs an order line record number with a delivered quantity;
	''' SipTeslimHazirlik adds these rows.
	''' </summary>
	Private Sub DatasetTabloHazirlaSipTeslim()

		Try
			dsSip = New DataSet
			dsSip.Tables.Add("SIPARIS")
			With dsSip.Tables("SIPARIS")
				.Columns.Add("@RECNO", System.Type.GetType("System.Int32")).DefaultValue = 0
				.Columns.Add("@MIKTAR", System.Type.GetType("System.Double")).DefaultValue = 0.0
			End With

		Catch ex As Exception
			MsgBox("Hata! Blok:DatasetTabloHazirla" & vbCrLf & _
			   "Mesaj:" & ex.Message(), MsgBoxStyle.Critical, "HATA")
		End Try
	End Sub
	Private Sub DatasetTabloHazirlaStokHarSil()

		Try
			dsStokHarSil = New DataSet
			dsStokHarSil.Tables.Add("STOKHAR")
			With dsStokHarSil.Tables("STOKHAR")
				.Columns.Add("@FIRMANO", System.Type.GetType("System.Byte")).DefaultValue = pintFirmaNo
				.Columns.Add("@SERI", System.Type.GetType("System.String")).DefaultValue = pstrParamSipIrsSeri
				.Columns.Add("@EVRAKNO", System.Type.GetType("System.Int32")).DefaultValue = 0
				.Columns.Add("@TIP", System.Type.GetType("System.Byte")).DefaultValue = 1
				.Columns.Add("@CINS", System.Type.GetType("System.Byte")).DefaultValue = 12
				.Columns.Add("@NORMALIADE", System.Type.GetType("System.Byte")).DefaultValue = 0
				.Columns.Add("@EVRAKTIP", System.Type.GetType("System.Byte")).DefaultValue = 1
				' SIPRECNO and STOKKODU have no "@" prefix, and StokHarSilHazirlik writes them
				' under exactly these names, so renaming one breaks those assignments.
				.Columns.Add("SIPRECNO", System.Type.GetType("System.Int32")).DefaultValue = 0
				' The default of -1 equals the all-lines value that StokHarSilHazirlik writes when
				' called with i = -1.
				.Columns.Add("@SATIRNO", System.Type.GetType("System.Int32")).DefaultValue = -1
				.Columns.Add("STOKKODU", System.Type.GetType("System.String")).DefaultValue = ""
			End With

		Catch ex As Exception
			MsgBox("Hata! Blok:DatasetTabloHazirlaStokHarSil" & vbCrLf & _
			   "Mesaj:" & ex.Message(), MsgBoxStyle.Critical, "HATA")
		End Try
	End Sub
	''' <summary>
	''' Builds an empty IRSALIYE table whose display-style column names contain spaces and no "@".
	''' Each row holds order, document and matched quantities for one line.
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
			MsgBox("Hata! Blok:DatasetTabloHazirla" & vbCrLf & _
			   "Mesaj:" & ex.Message(), MsgBoxStyle.Critical, "HATA")
		End Try
	End Sub
#End Region

#Region "STOK HAREKETLERİ"
	''' <summary>
	''' Replaces dsStokHar's contents with one row for grid row i, then rebuilds dsSip for the same
	''' line. The movement quantity and the order delivery quantity arrive as separate arguments.
	''' dsStokHar is not created here, so its schema must already contain every column assigned
	''' below.
	''' </summary>
	Private Function StokHarHazirlik(ByVal i As Integer, ByVal dblIrsaliyeMiktar As Double, ByVal dblSipTeslimMiktar As Double) As Boolean
		Dim strStokKodu As String = ""
		Try
			' Both tables are cleared first so that after each call they hold only this line's
			' parameters.
			dsStokHar.Tables(0).Rows.Clear()
			dsSip.Tables(0).Rows.Clear()

			With dsListe.Tables(0).Rows(i)
				strStokKodu = .Item("STOK KODU")

				Dim newRow As DataRow = dsStokHar.Tables(0).NewRow
				' An empty number is sent as 0. Non-numeric text makes CInt throw, and the Catch
				' then returns False.
				If txtIrsNo.Text.Trim = "" Then
					newRow("@EVRAKNO") = 0
				Else
					newRow("@EVRAKNO") = CInt(txtIrsNo.Text.Trim)
				End If

				' A bytSatisTipi outside 0–3 skips every assignment, leaving @CINS as NewRow
				' produced it.
				Select Case bytSatisTipi
					Case 2 ' Satış
						newRow("@CINS") = 12
					Case 1 ' Ödeme
						newRow("@CINS") = 2
					Case 0 ' Tahsilat
						newRow("@CINS") = 0
					Case 3
						newRow("@CINS") = 12
					Case Else
				End Select
				newRow("@STOKKODU") = strStokKodu
				newRow("@MIKTAR") = dblIrsaliyeMiktar

				' The amount is quantity times unit price, e.g. 5 units at 12.50 gives 62.5.
				newRow("@TUTAR") = dblIrsaliyeMiktar * .Item("BIRIM FIYAT")

				newRow("@SIPRECNO") = .Item("REC NO")
				newRow("@FIYATLISTENO") = .Item("FIYAT LISTE NO")
				newRow("@PLASIYERKODU") = .Item("SATICI KODU")
				' The discounts cascade, each applying to what the previous ones leave. With
				' @TUTAR 100 and rates 0.10, 0.05, 0.02: ISKONTO1 = 10, ISKONTO2 = 90 × 0.05 =
				' 4.5, ISKONTO3 = 85.5 × 0.02 = 1.71. The rates are multiplied as fractions.
				newRow("@ISKONTO1") = newRow("@TUTAR") * .Item("ISKYUZDE1")
				newRow("@ISKONTO2") = (newRow("@TUTAR") - newRow("@ISKONTO1")) * .Item("ISKYUZDE2")
				newRow("@ISKONTO3") = (newRow("@TUTAR") - newRow("@ISKONTO1") - newRow("@ISKONTO2")) * .Item("ISKYUZDE3")
				newRow("@EXIMKODU") = strEximKodu
				newRow("@HARTARIH") = dtpIrsTarih.Value
				newRow("@BELGETARIHI") = dtpIrsTarih.Value
				' Source and target depot are the same selected document depot.
				newRow("@KAYNAKDEPO") = cmbIrsDepo.SelectedValue
				newRow("@HEDEFDEPO") = cmbIrsDepo.SelectedValue
				newRow("@CARIKODU") = txtIrsCariKodu.Text
				newRow("@DVZCINSI") = cmbIrsDoviz.SelectedValue
				newRow("@GELENDVZCINSI") = cmbIrsDoviz.SelectedValue

				dsStokHar.Tables(0).Rows.Add(newRow)

				' SIPARISTEN TESLİM GÜNCELLE
				If Not SipTeslimHazirlik(i, dblSipTeslimMiktar) Then Return False

			End With


			Return True

		Catch ex As Exception
			' The progress form is hidden and the cursor reset before the message box appears. The
			' message shows the stock code rather than ex.Message.
			frmStatusMessage.Hide()
			System.Windows.Forms.Cursor.Current = Cursors.Default
			MsgBox("Hata! Blok:StokHarHazirlik" & vbCrLf & _
			   "Stok:" & strStokKodu, MsgBoxStyle.Critical, "HATA")
			Return False
		End Try
	End Function

	Private Function DepoFisHazirlik(ByVal i As Integer, ByVal dblIrsaliyeMiktar As Double, ByVal blnEkle As Boolean) As Boolean
		dsDepoFis.Tables(0).Rows.Clear()
		Try

			Dim intKaynakDepo As Integer = CInt(cmbSipDepo.SelectedValue)
			Dim intHedefDepo As Integer = CInt(cmbIrsDepo.SelectedValue)
			Dim intEvrakNo As Integer = 1


			If Not blnEkle Then
				intKaynakDepo = CInt(cmbIrsDepo.SelectedValue)
				intHedefDepo = CInt(cmbSipDepo.SelectedValue)
				intEvrakNo = 2
			End If

			With dsListe.Tables(0).Rows(i)
				Dim newRow As DataRow
				strStokKodu = .Item("STOK KODU")

				newRow = dsDepoFis.Tables(0).NewRow
				' @SERI is the two-digit day followed by the two-digit month, so 5 March gives
				' "0503".
				newRow("@SERI") = Format(dtpIrsTarih.Value.Day, "0#") & Format(dtpIrsTarih.Value.Month, "0#")
				newRow("@EVRAKNO") = intEvrakNo
				newRow("@HARTARIH") = dtpIrsTarih.Value.Date
				newRow("@BELGETARIHI") = dtpIrsTarih.Value.Date
				newRow("@KAYNAKDEPO") = intKaynakDepo
				newRow("@HEDEFDEPO") = intHedefDepo
				newRow("@STOKKODU") = strStokKodu
				newRow("@MIKTAR") = dblIrsaliyeMiktar
				newRow("@TUTAR") = 0

				dsDepoFis.Tables(0).Rows.Add(newRow)
			End With

			Return True

		Catch ex As Exception
			frmStatusMessage.Hide()
			System.Windows.Forms.Cursor.Current = Cursors.Default
			MsgBox("Hata! Blok:StokHarHazirlik" & vbCrLf & _
			   "Stok:" & strStokKodu, MsgBoxStyle.Critical, "HATA")
			Return False
		End Try
	End Function
	''' <summary>
	''' Same transfer rule as DepoFisHazirlik, but it adds one fully populated row per grid line
	''' whose IRSALIYE MIKTAR is above zero. If no line qualifies, the table ends up empty and the
	''' method still returns True.
	''' </summary>
	Private Function DepoFisHazirlikHepsi(ByVal blnEkle As Boolean) As Boolean
		dsDepoFis.Tables(0).Rows.Clear()
		Try
			Dim intKaynakDepo As Integer = CInt(cmbSipDepo.SelectedValue)
			Dim intHedefDepo As Integer = CInt(cmbIrsDepo.SelectedValue)

			Dim intEvrakNo As Integer = 1


			If Not blnEkle Then
				intKaynakDepo = CInt(cmbIrsDepo.SelectedValue)
				intHedefDepo = CInt(cmbSipDepo.SelectedValue)
				intEvrakNo = 2
			End If


			For i As Integer = 0 To dsListe.Tables(0).Rows.Count - 1
				With dsListe.Tables(0).Rows(i)
					' Lines with zero or negative document quantity get no transfer row.
					If .Item("IRSALIYE MIKTAR") > 0 Then
						Dim newRow As DataRow

						strStokKodu = .Item("STOK KODU")

						newRow = dsDepoFis.Tables(0).NewRow

						newRow("@FIRMANO") = pintFirmaNo
						newRow("@SERI") = Format(dtpIrsTarih.Value.Day, "0#") & Format(dtpIrsTarih.Value.Month, "0#")
						newRow("@EVRAKNO") = intEvrakNo
						newRow("@TIP") = 2
						newRow("@CINS") = 6
						newRow("@NORMALIADE") = 0
						newRow("@EVRAKTIP") = 2
						newRow("@HARTARIH") = dtpIrsTarih.Value.Date
						newRow("@BELGENO") = ""
						newRow("@BELGETARIHI") = dtpIrsTarih.Value.Date
						newRow("@KAYNAKDEPO") = intKaynakDepo
						newRow("@HEDEFDEPO") = intHedefDepo
						newRow("@ISEMRIKOD") = ""
						newRow("@STOKKODU") = strStokKodu
						newRow("@PARTI") = ""
						newRow("@LOT") = 0
						newRow("@MIKTAR") = .Item("IRSALIYE MIKTAR")
						newRow("@TUTAR") = 0
						newRow("@USERNO") = pintUserNo

						dsDepoFis.Tables(0).Rows.Add(newRow)
					End If

				End With
			Next

			Return True

		Catch ex As Exception
			frmStatusMessage.Hide()
			System.Windows.Forms.Cursor.Current = Cursors.Default
			MsgBox("Hata! Blok:StokHarHazirlik" & vbCrLf & _
			   "Mesaj:" & ex.Message(), MsgBoxStyle.Critical, "HATA")
			Return False
		End Try
	End Function
	''' <summary>
	''' Adds one status row per dsBarkod row, all carrying the same bytDurum. Codes 10 and 11 get
	''' fixed text, 12 and 13 get text with series and document number, and any other code keeps the
	''' empty default description. GUNCELLEMESAYISI is copied unchanged from dsBarkod.
	''' </summary>
	Private Function SiparisDurumHazirlik(ByVal bytDurum As Byte) As Boolean
		dsSipDurum.Tables(0).Rows.Clear()

		Dim newRow As DataRow
		Dim h As Integer
		Try
			For h = 0 To dsBarkod.Tables(0).Rows.Count - 1

				newRow = dsSipDurum.Tables(0).NewRow

				With dsBarkod.Tables(0).Rows(h)
					newRow("@RECNO") = .Item("RECNO")
					newRow("@EVRAKSERI") = .Item("EVRAKSERI")
					newRow("@EVRAKNO") = .Item("EVRAKNO")
					newRow("@REVIZYONID") = .Item("REVIZYONID")
					newRow("@DURUM") = bytDurum
					Select Case bytDurum
						Case 11 ' İşlemde
							newRow("@ACIKLAMA") = String.Format("İrsaliye hazırlanıyor.")
						Case 13 ' iptal
							' CInt on an empty or non-numeric txtIrsNo throws, and the Catch turns
							' that into False. Only codes 12 and 13 read this field.
							newRow("@ACIKLAMA") = String.Format("İrsaliye silindi. No:{0}-{1}", pstrParamSipIrsSeri, CInt(txtIrsNo.Text))
						Case 12 ' işlemde
							newRow("@ACIKLAMA") = String.Format("İrsaliye hazır. No:{0}-{1}", pstrParamSipIrsSeri, CInt(txtIrsNo.Text))
						Case 10 ' kapandi
							newRow("@ACIKLAMA") = String.Format("Sipariş kapandı.")
						Case Else ' açık
					End Select
					newRow("@KULLANICI") = pintUserNo
					newRow("@GUNCELLEMESAYISI") = .Item("GUNCELLEMESAYISI")
				End With

				dsSipDurum.Tables(0).Rows.Add(newRow)
			Next

			Return True

		Catch ex As Exception
			frmStatusMessage.Hide()
			System.Windows.Forms.Cursor.Current = Cursors.Default
			MsgBox("Hata! Blok:SiparisDurumHazirlik" & vbCrLf & _
			   "Mesaj:" & ex.Message(), MsgBoxStyle.Critical, "HATA")
			Return False
		End Try
	End Function
	Private Function StokHarSilHazirlik(ByVal i As Integer) As Boolean
		Try
			dsStokHarSil.Tables(0).Rows.Clear()
			dsSip.Tables(0).Rows.Clear()

			With dsStokHarSil.Tables(0)
				Dim newRow As DataRow = .NewRow

				If txtIrsNo.Text.Trim = "" Then
					newRow("@EVRAKNO") = 0
				Else
					newRow("@EVRAKNO") = CInt(txtIrsNo.Text.Trim)
				End If

				If i = -1 Then
					' TÜM SATIRLARI SİL
					newRow("@SATIRNO") = -1
					newRow("SIPRECNO") = 0
					newRow("STOKKODU") = ""
				Else
					newRow("@SATIRNO") = 0
					newRow("SIPRECNO") = dsListe.Tables(0).Rows(i).Item("REC NO")
					newRow("STOKKODU") = dsListe.Tables(0).Rows(i).Item("STOK KODU")
				End If

				.Rows.Add(newRow)
			End With

			' SIPARISTEN TESLİM GÜNCELLE
			If Not SipTeslimHazirlik(i, 0) Then Return False

			Return True

		Catch ex As Exception
			frmStatusMessage.Hide()
			System.Windows.Forms.Cursor.Current = Cursors.Default
			MsgBox("Hata! Blok:StokHarSilHazirlik" & vbCrLf & _
			   "Stok:" & strStokKodu, MsgBoxStyle.Critical, "HATA")
			Return False
		End Try
	End Function
#End Region

#Region "SIPARISTEN TESLIM GÜNCELLE"
	''' <summary>
	''' Does not clear dsSip, so callers clear it first. With inti = -1 it adds one row per grid
	''' line, all with dblMiktar: three grid lines give three rows. Any other index adds a single
	''' row for that line.
	''' </summary>
	Private Function SipTeslimHazirlik(ByVal inti As Integer, ByVal dblMiktar As Double) As Boolean
		Try

			If inti = -1 Then
				' tüm satırlar
				Dim newRowSip As DataRow
				For i As Integer = 0 To dsListe.Tables(0).Rows.Count - 1

					newRowSip = dsSip.Tables(0).NewRow
					newRowSip("@RECNO") = dsListe.Tables(0).Rows(i).Item("REC NO")
					newRowSip("@MIKTAR") = dblMiktar

					dsSip.Tables(0).Rows.Add(newRowSip)
				Next
			Else
				Dim newRowSip As DataRow
				newRowSip = dsSip.Tables(0).NewRow
				newRowSip("@RECNO") = dsListe.Tables(0).Rows(inti).Item("REC NO")
				newRowSip("@MIKTAR") = dblMiktar

				dsSip.Tables(0).Rows.Add(newRowSip)
			End If

			Return True

		Catch ex As Exception
			frmStatusMessage.Hide()
			System.Windows.Forms.Cursor.Current = Cursors.Default
			MsgBox("Hata! Blok:SipTeslimHazirlik" & vbCrLf & _
			   "Stok:" & strStokKodu, MsgBoxStyle.Critical, "HATA")
			Return False
		End Try
	End Function
#End Region

	Private Function IrsaliyeSec() As Boolean
		Dim strAlanlar As String = ""
		' The declaration (3) gives four elements, indexes 0 to 3, one per parameter name.
		Dim obDegerler(3) As Object
		dsIrsaliye = New DataSet
		strAlanlar = "@SIPSERI"
		obDegerler(0) = dsBarkod.Tables(0).Rows(0).Item("EVRAKSERI")
		strAlanlar = strAlanlar & "|@SIPNO"
		obDegerler(1) = dsBarkod.Tables(0).Rows(0).Item("EVRAKNO")
		strAlanlar = strAlanlar & "|@SIPTIP"
		obDegerler(2) = dsBarkod.Tables(0).Rows(0).Item("TIP")
		strAlanlar = strAlanlar & "|@SIPCINS"
		obDegerler(3) = dsBarkod.Tables(0).Rows(0).Item("CINS")

		dsIrsaliye = WebServisIslem(0, "sp_EB_SiparistenIrsaliyeSec_1", strAlanlar, obDegerler)
		If Not dsIrsaliye Is Nothing Then
			If dsIrsaliye.Tables(0).Rows.Count > 0 Then
				With dsIrsaliye.Tables(0).Rows(0)
					txtIrsSeri.Text = .Item("EVRAKSERI")
					txtIrsNo.Text = .Item("EVRAKNO")
					txtIrsCariKodu.Text = .Item("CARIKODU")
					txtIrsCariAdi.Text = .Item("CARIADI")

					' The depot comes from pintGnParSipKarsilamaDepo, not from the result row.
					cmbIrsDepo.SelectedValue = pintGnParSipKarsilamaDepo
					cmbIrsDoviz.SelectedValue = .Item("DOVIZCINSI")
					dtpIrsTarih.Value = .Item("TARIH")
				End With

				' Once a document is loaded, its operations panel is enabled and btnCekiList is
				' disabled.
				pnlIrsaliyeIslemler.Enabled = True
				btnCekiList.Enabled = False

				Return True
			End If

		Else
			Return False
		End If

		' Reached only when the query returned a table with no rows.
		Dim dateServerTarihi As Date
		System.Windows.Forms.Cursor.Current = Cursors.Default
		' "0" stands for no existing document, and the later CInt reads it as 0.
		txtIrsNo.Text = "0"
		dateServerTarihi = ServerTarihi()
		If dateServerTarihi = Nothing Then
			System.Windows.Forms.Cursor.Current = Cursors.Default
			MsgBox("Server tarihi okunamadı!İrsaliye tarihini kontrol ediniz!", MsgBoxStyle.Critical, "UYARI")
			Return False
		End If

		' Only the day part of the server date is put into the picker.
		dtpIrsTarih.Value = dateServerTarihi.Date
		Return True
	End Function
End Class
End Namespace
