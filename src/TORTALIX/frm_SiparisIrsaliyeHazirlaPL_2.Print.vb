' Prints this form's order-waybill reports, optionally moves the waybill date to the server date,
' and resolves a batch code to a lot number while a scanned item is being added. Each print
' routine builds a "|"-joined string of parameter names and an Object array whose indexes follow
' the same order, then passes both to RaporCrystal_2 with the current printer. The scanned item is
' held in the mstrStok* fields. Pressing Enter in txtParti sends it through StokPartiGetir, then
' ListedeVarYok, then either Button_Ekle or the quantity panel. bytSatisTipi is shared by two of
' the reports and sets their @IRSCINS value.
Imports System.Data.SqlServerCe
Imports System.Data.Common

Namespace TORTALIX
Partial Public Class frm_SiparisIrsaliyeHazirlaPL_2
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' When True, Enter in txtParti adds the item at once through Button_Ekle. When False, the
    ''' quantity panel is opened for manual entry instead.
    ''' </summary>
    Private mblnMiktarOtomatik As Boolean = False
    Private blnIrsHazir As Boolean = False 'irsaliye hazırlanmaya başlandığında true oluyor, eğer true ise başlangıç tarihine 1 gün ekleyemez
    Private blnSiparisKapandi As Boolean = False
    Private blnSiparisSilindi As Boolean = False
    ''' <summary>
    ''' Starts True. It is set to False when the user answers No to the date prompt, so later calls
    ''' to IrsaliyeTarihGuncelle return True without asking again.
    ''' </summary>
    Private blnIrsTarihGuncelle As Boolean = True

    Private mintBirimPntr As Integer = 0
    Private mstrStokBarkodu As String = ""
    Private mstrStokKodu As String = ""
    Private mstrStokAnaGrup As String = ""
    Private mstrStokAltGrup As String = ""
    Private mstrStokAdi As String = ""
    Private mstrPartiKodu As String = ""
    ''' <summary>
    ''' Reset to 0 before each lot lookup and filled from the LOT column when the batch is found.
    ''' </summary>
    Private mintLotNo As Integer = 0
    Private mstrRaf As String = ""
    ''' <summary>
    ''' When True, Enter in txtParti must find a lot for the typed batch before the item can be
    ''' listed.
    ''' </summary>
    Private mblnStokPartiLotTakip As Boolean = False

    Private blnIlkKontrol As Boolean = False
    Private strEximKodu As String = ""
    Private bytSatisTipi As Byte = 3 '0-yurtiçi, 1-yurtdışı, 2-yurtdışı kdv siz, 3-mutabakat

    Private blnDIR As Boolean = False

    Friend strSipBarkod As String = ""


    Public Sub New()
        InitializeComponent()
        WindowState = intWindowsState
    End Sub


    ''' <summary>
    ''' Returns True to let the caller go on and False only when preparing the stock-date data fails
    ''' or the update result starts with "Hata". Each early return skips the prompt: the feature was
    ''' declined, the order is closed, preparation has started, no server date was obtained, or the
    ''' dates already match.
    ''' </summary>
    Private Function IrsaliyeTarihGuncelle() As Boolean
        If blnIrsTarihGuncelle = False Then
            Return True
        End If

        If blnSiparisKapandi = True Then
            Return True
        End If

        If blnIrsHazir = True Then
            Return True
        End If

        Dim dtSistemTarihi As Date = ServerTarihi()
        ' A default (zero) Date from ServerTarihi counts as no server date, so nothing is changed.
        If dtSistemTarihi = #12:00:00 AM# Then
            Return True
        End If

        ' Compares against the date part of the server time, so a waybill already dated today is
        ' left alone.
        If dtpIrsTarih.Value = dtSistemTarihi.Date Then
            Return True
        End If

        ' Style 36 is Yes/No with a question icon, and a result of 6 means Yes.
        If MsgBox("İrsaliye tarihi güncellensin mi?", 36, "TARİH GÜNCELLEME") = 6 Then
            blnIrsTarihGuncelle = True
            Cursor.Current = Cursors.WaitCursor

            ' Runs before dsTarih is handed to SiparisIrsaliyeTarihGuncelle. A False result
            ' restores the cursor and aborts with False.
            If Not DatasetTabloHazirlaStokHarTarih() Then
                Cursor.Current = Cursors.Default
                Return False
            End If

            Dim strTarihGuncelleDurum As String = SiparisIrsaliyeTarihGuncelle(dsTarih)
            Cursor.Current = Cursors.Default

            ' Only the "Hata" prefix marks failure, so any other returned text, including an empty
            ' one, counts as success.
            If Not strTarihGuncelleDurum.StartsWith("Hata") Then
                MsgBox("İrsaliye tarihi güncellendi!", 64, "İRSALİYE")

                'stok girişi yapıldığında alındığından depolardaki stoklar etkisiz olaııyor bu sebeple gelen stok sorgulama tekrar yapılmalı.
                Cursor.Current = Cursors.WaitCursor
                ' Clears the form before reloading the order by its barcode, so the stock query
                ' runs again on an empty screen.
                Temizle()
                BarkoddanSiparisGetir()

                Return True
            Else
                MsgBox("Oluşan hata nedeniyle işlem iptal edildi!", 48, "İRSALİYE")
                Return False
            End If
        Else
            ' Turns the prompt off for the rest of this form's life.
            blnIrsTarihGuncelle = False
            Return True
        End If
    End Function


    Private Sub btnYazdir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYazdir.Click
        Button_RaporTumYazdir()
    End Sub
    Private Sub Button_RaporTumYazdir()
        Cursor.Current = Cursors.WaitCursor
        ' Runs before the user and parameter globals are copied into the value array.
        KullaniciParametreAl()
        Try
            Dim stProcDeger As String = ""
            Dim diDeger(6) As Object

            stProcDeger = stProcDeger & "@IRSSERI"
            diDeger(0) = txtIrsSeri.Text
            stProcDeger = stProcDeger & "|@IRSNO"
            ' CInt throws on an empty or non-numeric waybill number. The Catch below reports this
            ' as an error box.
            diDeger(1) = CInt(txtIrsNo.Text)
            stProcDeger = stProcDeger & "|@IRSCINS"

            ' Sale types 2 and 3 both send 12, type 1 sends 2, and type 0 sends 0. Any other byte
            ' value leaves diDeger(2) as Nothing.
            Select Case bytSatisTipi
                Case 2, 3
                    diDeger(2) = 12
                Case 1
                    diDeger(2) = 2
                Case 0
                    diDeger(2) = 0
            End Select

            stProcDeger = stProcDeger & "|@PARAM"
            diDeger(3) = pbytParamSipOkutma
            stProcDeger = stProcDeger & "|@USERNO"
            diDeger(4) = pintUserNo

            stProcDeger = stProcDeger & "|FIRMAADI"
            diDeger(5) = pstrFirma
            stProcDeger = stProcDeger & "|KULLANICI"
            diDeger(6) = pstrUserName

            ' On a False result only the cursor is restored, and the "sent" message is not shown.
            If RaporCrystal_2("rpt_SiparisIrsaliyesi_PL.rpt", stProcDeger, pstrParamCurrentPrinter, 1, diDeger) = False Then
                Cursor.Current = Cursors.Default
                Exit Sub
            End If

            Cursor.Current = Cursors.Default
            frmStatusMessage.Hide()
            MsgBox("Yazıcıya gönderildi.", 64, "BİLGİ")

        Catch ex As Exception
            Cursor.Current = Cursors.Default
            frmStatusMessage.Hide()
            MsgBox("Hata! Blok:Button_Yazdir " & vbCrLf & "Mesaj:" & ex.Message, 16, "HATA")
        End Try
    End Sub


    Private Sub btnHata_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHata.Click
        Button_RaporHataYazdir()
    End Sub
    Private Sub Button_RaporHataYazdir()
        Cursor.Current = Cursors.WaitCursor
        KullaniciParametreAl()
        Try
            Dim stProcDeger As String = ""
            Dim diDeger(4) As Object

            stProcDeger = stProcDeger & "@BARKOD"
            diDeger(0) = txtSipBarkod.Text

            stProcDeger = stProcDeger & "|@USERNO"
            diDeger(1) = pintUserNo

            stProcDeger = stProcDeger & "|@SIPOKUTMA"
            diDeger(2) = pbytParamSipOkutma

            stProcDeger = stProcDeger & "|FIRMAADI"
            diDeger(3) = pstrFirma
            stProcDeger = stProcDeger & "|KULLANICI"
            diDeger(4) = pstrUserName

            If RaporCrystal_2("rpt_SiparisOkumaRapor.rpt", stProcDeger, pstrParamCurrentPrinter, 1, diDeger) = False Then
                Cursor.Current = Cursors.Default
                Exit Sub
            End If

            Cursor.Current = Cursors.Default
            frmStatusMessage.Hide()
            MsgBox("Yazıcıya gönderildi.", 64, "BİLGİ")

        Catch ex As Exception
            Cursor.Current = Cursors.Default
            frmStatusMessage.Hide()
            MsgBox("Hata! Blok:Button_RaporYazdir " & vbCrLf & "Mesaj:" & ex.Message, 16, "HATA")
        End Try
    End Sub


    Private Sub btnRapSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Button_RaporSil()
    End Sub
    ''' <summary>
    ''' Asks for confirmation only when pbytParamSipOkutma is 0, the case the prompt describes as
    ''' deleting every section's report. Other values delete without asking.
    ''' </summary>
    Private Sub Button_RaporSil()
        If pbytParamSipOkutma = 0 Then
            Dim intMsg As Integer = MsgBox("Bu sipariş için tüm bölümlerin okutma raporu silincektir. Devam etmek istiyor musunuz?", 36, "RAPOR SİL")
            ' 7 is the No result of a Yes/No box.
            If intMsg = 7 Then
                Exit Sub
            End If
        End If

        Try
            Dim dsX As DataSet
            Dim stProcDeger As String
            Dim diDeger(2) As Object

            stProcDeger = "@BARKOD|@USERNO|@SIPOKUTMA"
            diDeger(0) = txtSipBarkod.Text
            diDeger(1) = pintUserNo
            diDeger(2) = pbytParamSipOkutma
            dsX = WebServisIslem(1, "sp_EB_FenbedorSiparisRaporSil", stProcDeger, diDeger)

            If Not dsX Is Nothing Then
                ' Success means the first cell of the first row of the first table equals 0. A
                ' Nothing dataset, any other value, or an exception such as an empty table all end
                ' in the same warning.
                If dsX.Tables(0).Rows(0).Item(0) = 0 Then
                    MsgBox("Okutma raporu silindi.", 64, "BİLGİ")
                    Exit Sub
                End If
            End If

            MsgBox("Okutma raporu silinemedi.", 48, "UYARI")
            Exit Sub
        Catch ex As Exception
            MsgBox("Okutma raporu silinemedi.", 48, "UYARI")
            Exit Sub
        End Try
    End Sub

    Private Sub btnGrupSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGrupSil.Click
        Button_GrupSil()
    End Sub

    Private Sub btnFark_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFark.Click
        Button_RaporFarkYazdir()
    End Sub
    ''' <summary>
    ''' The first seven values match Button_RaporTumYazdir. Order series and number, waybill date
    ''' and customer code are then added as indexes 7 to 10, giving 11 values in total.
    ''' </summary>
    Private Sub Button_RaporFarkYazdir()
        Cursor.Current = Cursors.WaitCursor

        KullaniciParametreAl()

        Try
            Dim stProcDeger As String = ""
            Dim diDeger(10) As Object
            stProcDeger = stProcDeger & "@IRSSERI"
            diDeger(0) = txtIrsSeri.Text

            stProcDeger = stProcDeger & "|@IRSNO"
            diDeger(1) = CInt(txtIrsNo.Text)

            stProcDeger = stProcDeger & "|@IRSCINS"
            Select Case bytSatisTipi
                Case 2, 3
                    diDeger(2) = 12
                Case 1
                    diDeger(2) = 2
                Case 0
                    diDeger(2) = 0
            End Select


            stProcDeger = stProcDeger & "|@PARAM"
            diDeger(3) = pbytParamSipOkutma

            stProcDeger = stProcDeger & "|@USERNO"
            diDeger(4) = pintUserNo

            stProcDeger = stProcDeger & "|FIRMAADI"
            diDeger(5) = pstrFirma
            stProcDeger = stProcDeger & "|KULLANICI"
            diDeger(6) = pstrUserName

            stProcDeger = stProcDeger & "|@SIPSERI"
            diDeger(7) = txtSipSeri.Text

            stProcDeger = stProcDeger & "|@SIPNO"
            ' Like the waybill number, an empty or non-numeric order number throws and is reported
            ' by the Catch.
            diDeger(8) = CInt(txtSipNo.Text)

            stProcDeger = stProcDeger & "|TARIH"
            diDeger(9) = dtpIrsTarih.Value

            stProcDeger = stProcDeger & "|MUSTERI"
            diDeger(10) = txtIrsCariKodu.Text

            If RaporCrystal_2("rpt_SiparisIrsaliyeFark.rpt", stProcDeger, pstrParamCurrentPrinter, 1, diDeger) = False Then
                Cursor.Current = Cursors.Default
                Exit Sub
            End If

            Cursor.Current = Cursors.Default
            frmStatusMessage.Hide()
            MsgBox("Yazıcıya gönderildi.", 64, "BİLGİ")

        Catch ex As Exception
            Cursor.Current = Cursors.Default
            frmStatusMessage.Hide()
            MsgBox("Hata! Blok:Button_Yazdir " & vbCrLf & "Mesaj:" & ex.Message, 16, "HATA")
        End Try
    End Sub



    Private Sub txtParti_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtParti.GotFocus
        inputPanel1.Enabled = True
    End Sub
    ''' <summary>
    ''' Escape toggles the on-screen input panel. Enter runs the add path for the item already held
    ''' in the mstrStok* fields.
    ''' </summary>
    Private Sub txtParti_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtParti.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                inputPanel1.Enabled = Not inputPanel1.Enabled

            Case Keys.Enter

                ' Without lot tracking, the batch and lot fields keep their current values and go
                ' straight to the list check.
                If mblnStokPartiLotTakip = True Then
                    mstrPartiKodu = txtParti.Text.Trim
                    mintLotNo = 0
                    If Not StokPartiGetir(mstrStokBarkodu, mstrStokKodu, mstrPartiKodu, mintLotNo) Then
                        BarkodTemizle()
                        Exit Sub
                    End If
                End If

                'hemelliste'ye ekle.
                If ListedeVarYok(mstrStokBarkodu, mstrStokKodu, mstrStokAdi, mintBirimPntr, mblnStokPartiLotTakip, mstrPartiKodu, mintLotNo, mstrRaf, mstrStokAnaGrup, mstrStokAltGrup) = False Then Exit Sub

                'yanda miktar dizi ekran varsa kapatılmalı. sonra miktar kullanılmalı.
                If mblnMiktarOtomatik = True Then
                    ' Reached only when ListedeVarYok returned True.
                    Button_Ekle(mstrStokBarkodu, mstrStokKodu, mstrStokAdi, mintBirimPntr, mblnStokPartiLotTakip, mstrPartiKodu, mintLotNo, mstrRaf, mstrStokAnaGrup, mstrStokAltGrup)
                Else
                    ' Leaves the add step to the quantity entry in txtMiktar.
                    pnlMiktar.Enabled = True
                    txtMiktar.Focus()
                End If

        End Select
    End Sub

    ''' <summary>
    ''' The blank check reads txtParti, not strPartiKodu. Errors become RaporEkle rows when
    ''' chkMiktar is checked and message boxes otherwise. On a match, the first row's LOT is written
    ''' to intLotNo, mintLotNo and txtParti.Tag, and strPartiKodu is reset to the trimmed box text
    ''' through ByRef.
    ''' </summary>
    Private Function StokPartiGetir(ByRef strStokBarkodu As String, ByRef strStokKodu As String, ByRef strPartiKodu As String, ByRef intLotNo As Integer) As Boolean
        mintLotNo = 0

        If txtParti.Text.Trim = "" Then
            ' A Tag of 0 marks that no lot is chosen.
            txtParti.Tag = 0
            If chkMiktar.Checked = True Then
                RaporEkle(strStokKodu, strPartiKodu, 0, 0, strStokBarkodu, "Parti boş!", "Oku")
            Else
                MsgBox("Lütfen parti giriniz!", 48, "UYARI")
            End If
            txtParti.Focus()
            Return False
        End If

        Dim strSQL As String
        Dim peDeger(1) As Object

        strSQL = "@STOKKODU|@PARTIKODU"
        peDeger(0) = strStokKodu
        peDeger(1) = strPartiKodu

        ' The Using block disposes the dataset even when a Return inside it exits early.
        Using dsPartiLot As DataSet = WebServisIslem(0, "sp_EB_StokPartiLotGetir", strSQL, peDeger)
            If Not dsPartiLot Is Nothing Then
                With dsPartiLot.Tables(0)
                    If .Rows.Count > 0 Then
                        strPartiKodu = txtParti.Text.Trim
                        ' If several rows come back, only the first lot is used.
                        intLotNo = .Rows(0).Item("LOT")
                        mintLotNo = intLotNo
                        txtParti.Tag = .Rows(0).Item("LOT")
                        txtMiktar.Focus()

                        Return True
                    Else
                        If chkMiktar.Checked = True Then
                            RaporEkle(strStokKodu, strPartiKodu, 0, 0, strStokBarkodu, "Parti-lot tanımlı değil!", "Oku")
                        Else
                            MsgBox("Parti-lot tanımlı değil!", 48, "BARKOD OKU")
                        End If
                        Return False
                    End If
                End With
            End If
        End Using
        ' Reached when the web service returns Nothing. No message or report row is added in that
        ' case.
        Return False
    End Function


    Private Sub txtParti_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtParti.KeyPress

    End Sub

    Private Sub txtParti_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtParti.LostFocus
        inputPanel1.Enabled = False
    End Sub

    Private Sub btnParti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnParti.Click
        Button_Parti()
    End Sub
    ''' <summary>
    ''' Opens the batch list for the current stock, the selected depot and the waybill date. On OK,
    ''' the chosen batch goes into txtParti.Text and its lot into txtParti.Tag, the same places
    ''' StokPartiGetir fills.
    ''' </summary>
    Private Sub Button_Parti()
        Cursor.Current = Cursors.WaitCursor
        txtParti.Focus()
        Using nForm As New frm_PartiListe
            nForm.pstrStok = mstrStokKodu
            nForm.pintDepo = CInt(cmbSipDepo.SelectedValue)
            nForm.pblnSayimIcin = False
            nForm.pdTarih = dtpIrsTarih.Value.Date
            nForm.Owner = Me
            If nForm.ShowDialog = DialogResult.OK Then
                txtParti.Text = nForm.pstrParti
                txtParti.Tag = nForm.pintLot
                txtMiktar.Focus()
            End If
        End Using
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub txtParti_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

    End Sub


    ''' <summary>
    ''' No member has the value 2, so a byte value of 2 cast to this enum matches none of the names.
    ''' </summary>
    Private Enum FarkSonuc As Byte
        FarkYok = 0
        Hata = 1
        FarkTamamlandi = 3
        '3 kez okutuldu. sipbarkodu varsayılan olarak 0 olacağı için burada sorun olurdu. farkın tünü tamamlandı diye düşünülür.
    End Enum


    Private Sub grdListe_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.EnabledChanged

    End Sub
End Class
End Namespace
