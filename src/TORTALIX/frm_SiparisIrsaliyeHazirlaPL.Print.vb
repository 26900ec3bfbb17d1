' Printing, okutma-report deletion and parti/lot entry for the frm_SiparisIrsaliyeHazirlaPL form.
' Each print routine builds a pipe-separated list of parameter names and an object array whose
' indexes follow the same order. It passes both to mod_Genel.RaporCrystal_2 with a report file
' name and the current printer. On the Enter path of txtParti, the lot is looked up through a web
' service into the module-level stock fields, which ListedeVarYok and Button_Ekle then read.
' IrsaliyeTarihGuncelle decides whether to offer moving the waybill date to the server date, and
' reloads the order after a successful change.
Imports System.Data.SqlServerCe
Imports TORTALIX.mod_Genel
Imports System.Windows.Forms.DataGrid
Imports System.Windows.Forms.DataGridTableStyle
Imports System.Windows.Forms.DataGridColumnStyle
Namespace TORTALIX
Partial Public Class frm_SiparisIrsaliyeHazirlaPL
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When True, a stock item that passes ListedeVarYok on the Enter key is added at once through
    ''' Button_Ekle; when False, the quantity panel is opened instead.
    ''' </summary>
    Dim mblnMiktarOtomatik As Boolean = False
    Dim blnIrsHazir As Boolean = False
    Dim blnSiparisKapandi As Boolean = False
    Dim blnSiparisSilindi As Boolean = False

    ''' <summary>
    ''' Starts True so the first call to IrsaliyeTarihGuncelle may ask; after the user declines once
    ''' it becomes False, and every later call returns True without asking again.
    ''' </summary>
    Dim blnIrsTarihGuncelle As Boolean = True

    Private mintBirimPntr As Integer = 0
    Private mstrStokBarkodu As String = ""
    Private mstrStokKodu As String = ""
    Private mstrStokAnaGrup As String = ""
    Private mstrStokAltGrup As String = ""
    Private mstrStokAdi As String = ""
    Private mstrPartiKodu As String = ""
    Private mintLotNo As Integer = 0
    Private mstrRaf As String = ""

    ''' <summary>
    ''' Returns True whenever no change is needed or the user declines. Returns False only when
    ''' filling dsTarih fails or the update result starts with "Hata", so callers can treat False as
    ''' "stop".
    ''' </summary>
    Private Function IrsaliyeTarihGuncelle() As Boolean
        If Not blnIrsTarihGuncelle Then Return True 'tekrar kontrol etme
        If blnSiparisKapandi Then Return True 'kapalı siparişin irsaliyesi değiştirilmesin (eski tarih olabilir)
        If blnIrsHazir Then Return True 'hazırlanmış irsaliyelerin tarihi değiştirilmesin
        Dim ServerTarihi As DateTime = mod_Genel.ServerTarihi()
        ' Assigning Nothing to a DateTime gives its default value, so this catches the case where
        ' no server date could be read and leaves the waybill date as it is.
        If ServerTarihi = Nothing Then Return True
        ' DateTime equality includes the time of day, so a picker value that carries a time other
        ' than midnight counts as different from the server date and triggers the question.
        If dtpIrsTarih.Value = ServerTarihi.Date Then Return True
        If MsgBox("İrsaliye tarihi güncellensin mi?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "TARİH GÜNCELLEME") = MsgBoxResult.Yes Then
            blnIrsTarihGuncelle = True
            Cursor.Current = Cursors.WaitCursor
            ' dsTarih must be filled before SiparisIrsaliyeTarihGuncelle is called, because that
            ' call receives the dataset directly; on failure the cursor is reset here before
            ' returning.
            If Not DatasetTabloHazirlaStokHarTarih() Then Cursor.Current = Cursors.Default : Return False 'sipariş stok hareketlerini tabloya doldur
            Dim Sonuc As String = mod_Genel.SiparisIrsaliyeTarihGuncelle(dsTarih)
            Cursor.Current = Cursors.Default
            ' The update call reports failure only through a result that starts with "Hata"; any
            ' other text is treated as success.
            If Not Sonuc.StartsWith("Hata") Then
                MsgBox("İrsaliye tarihi güncellendi!", MsgBoxStyle.Information, "İRSALİYE")
                Cursor.Current = Cursors.WaitCursor
                ' Clearing the form and reloading the order from its barcode makes the screen show
                ' the new date and the stock movements that belong to it.
                Temizle()
                BarkoddanSiparisGetir()
                Return True
            Else
                MsgBox("Oluşan hata nedeniyle işlem iptal edildi!", MsgBoxStyle.Exclamation, "İRSALİYE")
                Return False
            End If
        Else
            blnIrsTarihGuncelle = False
            Return True 'değiştirmek istemiyor
        End If
    End Function

    Private Sub btnYazdir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnYazdir.Click
        Button_RaporTumYazdir()
    End Sub

    ''' <summary>
    ''' Prints the full waybill report. Parameter names and values are paired by position, so
    ''' inserting a parameter means changing both the name string and the array index.
    ''' </summary>
    Private Sub Button_RaporTumYazdir()
        Cursor.Current = Cursors.WaitCursor
        mod_Genel.KullaniciParametreAl()
        Try
            Dim strSorgu As String = ""
            Dim varParametreler(6) As Object
            strSorgu &= "@IRSSERI"
            varParametreler(0) = txtIrsSeri.Text
            strSorgu &= "|@IRSNO"
            ' CInt throws on an empty or non-numeric number; the Catch below turns that into the
            ' error message box and the report is not sent.
            varParametreler(1) = CInt(txtIrsNo.Text)
            strSorgu &= "|@IRSCINS"
            ' Any bytSatisTipi other than 0 to 3 matches no case and leaves slot 2 as Nothing.
            ' With the field's default of 3, the value sent is 12.
            Select Case bytSatisTipi
                Case 2, 3
                    'Konsinye irsaliyesi
                    varParametreler(2) = 12
                Case 1
                    'Perakende,depo irsaliyesi
                    varParametreler(2) = 2
                Case 0
                    'Toptan,depo irsaliyesi
                    varParametreler(2) = 0
            End Select
            strSorgu &= "|@PARAM"
            varParametreler(3) = pbytParamSipOkutma
            strSorgu &= "|@USERNO"
            varParametreler(4) = pintUserNo
            strSorgu &= "|FIRMAADI"
            varParametreler(5) = pstrFirma
            strSorgu &= "|KULLANICI"
            varParametreler(6) = pstrUserName
            ' A False return from the report helper exits early without the success message; the
            ' cursor is reset first because Exit Sub skips the lines after the If.
            If mod_Genel.RaporCrystal_2("rpt_SiparisIrsaliyesi_PL.rpt", strSorgu, pstrParamCurrentPrinter, 1, varParametreler) = False Then
                Cursor.Current = Cursors.Default
                Exit Sub
            End If
            Cursor.Current = Cursors.Default
            frmStatusMessage.Hide()
            MsgBox("Yazıcıya gönderildi.", MsgBoxStyle.Information, "BİLGİ")
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            frmStatusMessage.Hide()
            MsgBox("Hata! Blok:Button_Yazdir " & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    Private Sub btnHata_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHata.Click
        Button_RaporHataYazdir()
    End Sub

    ''' <summary>
    ''' Prints the okutma report by order barcode rather than by waybill series and number, so it
    ''' needs no numeric parse and no selection on bytSatisTipi.
    ''' </summary>
    Private Sub Button_RaporHataYazdir()
        Cursor.Current = Cursors.WaitCursor
        mod_Genel.KullaniciParametreAl()
        Try
            Dim strSorgu As String = ""
            Dim varParametreler(4) As Object
            strSorgu &= "@BARKOD"
            varParametreler(0) = txtSipBarkod.Text
            strSorgu &= "|@USERNO"
            varParametreler(1) = pintUserNo
            strSorgu &= "|@SIPOKUTMA"
            varParametreler(2) = pbytParamSipOkutma
            strSorgu &= "|FIRMAADI"
            varParametreler(3) = pstrFirma
            strSorgu &= "|KULLANICI"
            varParametreler(4) = pstrUserName
            If mod_Genel.RaporCrystal_2("rpt_SiparisOkumaRapor.rpt", strSorgu, pstrParamCurrentPrinter, 1, varParametreler) = False Then
                Cursor.Current = Cursors.Default
                Exit Sub
            End If
            Cursor.Current = Cursors.Default
            frmStatusMessage.Hide()
            MsgBox("Yazıcıya gönderildi.", MsgBoxStyle.Information, "BİLGİ")
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            frmStatusMessage.Hide()
            MsgBox("Hata! Blok:Button_RaporYazdir " & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    Private Sub btnRapSil_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Button_RaporSil()
    End Sub

    ''' <summary>
    ''' Confirmation is asked only when pbytParamSipOkutma is 0; any other value deletes at once,
    ''' scoped by the same three values that are sent to the stored procedure.
    ''' </summary>
    Private Sub Button_RaporSil()
        If pbytParamSipOkutma = 0 Then 'tüm bölümler seçili
            If MsgBox("Bu sipariş için tüm bölümlerin okutma raporu silincektir. Devam etmek istiyor musunuz?", _
                MsgBoxStyle.YesNo + MsgBoxStyle.Question, _
                "RAPOR SİL") = MsgBoxResult.No Then Exit Sub
        End If
        Try
            Dim ds As DataSet
            Dim strSorgu As String = "@BARKOD|@USERNO|@SIPOKUTMA"
            Dim varDegerler(2) As Object

            varDegerler(0) = txtSipBarkod.Text
            varDegerler(1) = pintUserNo
            varDegerler(2) = pbytParamSipOkutma
            ds = mod_Genel.WebServisIslem(1, "sp_EB_FenbedorSiparisRaporSil", strSorgu, varDegerler)
            ' A first cell of 0 in the first returned table is the only success signal. A Nothing
            ' dataset gives the warning, and a dataset with no table or no row throws into the
            ' Catch, which shows the same warning.
            If Not ds Is Nothing AndAlso ds.Tables(0).Rows(0)(0) = 0 Then
                MsgBox("Okutma raporu silindi.", MsgBoxStyle.Information, "BİLGİ")
            Else
                MsgBox("Okutma raporu silinemedi.", MsgBoxStyle.Exclamation, "UYARI")
            End If
        Catch ex As Exception
            MsgBox("Okutma raporu silinemedi.", MsgBoxStyle.Exclamation, "UYARI")
        End Try
    End Sub

    Private Sub btnGrupSil_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGrupSil.Click
        Button_GrupSil()
    End Sub

    Private Sub btnFark_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFark.Click
        Button_RaporFarkYazdir()
    End Sub

    ''' <summary>
    ''' Sends the same first seven parameters as the full waybill print and adds the order series
    ''' and number, the waybill date and the customer code. Indexes 0 to 6 must therefore stay in
    ''' step with Button_RaporTumYazdir.
    ''' </summary>
    Private Sub Button_RaporFarkYazdir()
        Cursor.Current = Cursors.WaitCursor
        mod_Genel.KullaniciParametreAl()
        Try
            Dim strSorgu As String = ""
            Dim varParametreler(10) As Object
            strSorgu &= "@IRSSERI"
            varParametreler(0) = txtIrsSeri.Text
            strSorgu &= "|@IRSNO"
            varParametreler(1) = CInt(txtIrsNo.Text)
            strSorgu &= "|@IRSCINS"
            Select Case bytSatisTipi
                Case 2, 3
                    'Konsinye irsaliyesi
                    varParametreler(2) = 12
                Case 1
                    'Perakende,depo irsaliyesi
                    varParametreler(2) = 2
                Case 0
                    'Toptan,depo irsaliyesi
                    varParametreler(2) = 0
            End Select
            strSorgu &= "|@PARAM"
            varParametreler(3) = pbytParamSipOkutma
            strSorgu &= "|@USERNO"
            varParametreler(4) = pintUserNo
            strSorgu &= "|FIRMAADI"
            varParametreler(5) = pstrFirma
            strSorgu &= "|KULLANICI"
            varParametreler(6) = pstrUserName
            strSorgu &= "|@SIPSERI"
            varParametreler(7) = txtSipSeri.Text
            strSorgu &= "|@SIPNO"
            ' A second CInt on the order number; either parse failing lands in the Catch.
            varParametreler(8) = CInt(txtSipNo.Text)
            strSorgu &= "|TARIH"
            varParametreler(9) = dtpIrsTarih.Value
            strSorgu &= "|MUSTERI"
            varParametreler(10) = txtIrsCariKodu.Text
            If mod_Genel.RaporCrystal_2("rpt_SiparisIrsaliyeFark.rpt", strSorgu, pstrParamCurrentPrinter, 1, varParametreler) = False Then
                Cursor.Current = Cursors.Default
                Exit Sub
            End If
            Cursor.Current = Cursors.Default
            frmStatusMessage.Hide()
            MsgBox("Yazıcıya gönderildi.", MsgBoxStyle.Information, "BİLGİ")
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            frmStatusMessage.Hide()
            MsgBox("Hata! Blok:Button_Yazdir " & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    ''' <summary>
    ''' The members are numbered 0, 1 and 3, so casting 2 to this type gives a value that matches
    ''' none of them.
    ''' </summary>
    Private Enum FarkSonuc As Byte
        FarkYok = 0
        Hata = 1
        FarkTamamlandi = 3
    End Enum

    Private mblnStokPartiLotTakip As Boolean = False
    Private blnIlkKontrol As Boolean = False

    Private strEximKodu As String = ""
    ''' <summary>
    ''' The default of 3 falls under Case 2, 3 in both waybill print routines.
    ''' </summary>
    Private bytSatisTipi As Byte = 3
    Private blnDIR As Boolean = False

    Private Sub txtParti_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtParti.GotFocus
        inputPanel1.Enabled = True
    End Sub

    Private Sub txtParti_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles txtParti.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                ' Escape toggles the on-screen input panel instead of clearing the field.
                inputPanel1.Enabled = Not inputPanel1.Enabled
            Case Keys.Enter
                ' The lot is looked up only for stock under parti/lot tracking. A failed lookup
                ' clears the barcode and stops before the list check, so an item with no valid lot
                ' is never added.
                If mblnStokPartiLotTakip Then
                    mstrPartiKodu = txtParti.Text.Trim
                    ' Zeroed before the lookup so a lot from an earlier item cannot carry over if
                    ' the lookup fails.
                    mintLotNo = 0
                    If StokPartiGetir(mstrStokBarkodu, mstrStokKodu, mstrPartiKodu, mintLotNo) = False Then
                        BarkodTemizle()
                        Exit Sub
                    End If
                End If
                If ListedeVarYok(mstrStokBarkodu, mstrStokKodu, mstrStokAdi, mintBirimPntr, mblnStokPartiLotTakip, mstrPartiKodu, mintLotNo, _
                                   mstrRaf, mstrStokAnaGrup, mstrStokAltGrup) Then
                    If mblnMiktarOtomatik Then
                        Button_Ekle(mstrStokBarkodu, mstrStokKodu, mstrStokAdi, mintBirimPntr, mblnStokPartiLotTakip, mstrPartiKodu, mintLotNo, _
                                   mstrRaf, mstrStokAnaGrup, mstrStokAltGrup)
                    Else
                        pnlMiktar.Enabled = True
                        txtMiktar.Focus()
                    End If
                End If
        End Select
    End Sub

    Private Function StokPartiGetir(ByRef strStokBarkodu As String, _
                                    ByRef strStokKodu As String, _
                                    ByRef strPartiKodu As String, _
                                    ByRef intLotNo As Integer) As Boolean
        mintLotNo = 0
        If txtParti.Text.Trim = "" Then
            txtParti.Tag = 0
            ' When chkMiktar is checked, the problem is written as a report row through RaporEkle
            ' instead of a message box, so batch scanning is not interrupted by dialogs.
            If chkMiktar.Checked Then
                RaporEkle(strStokKodu, strPartiKodu, 0, 0, strStokBarkodu, "Parti boş!", "Oku")
            Else
                MsgBox("Lütfen parti giriniz!", MsgBoxStyle.Exclamation, "UYARI")
            End If
            txtParti.Focus()
            Return False
        End If
        Dim strSorgu As String = "@STOKKODU|@PARTIKODU"
        Dim varDegerler(1) As Object
        varDegerler(0) = strStokKodu
        varDegerler(1) = strPartiKodu
        ' A Nothing dataset skips both branches and reaches the final Return False, with no
        ' message to the user.
        Using ds As DataSet = mod_Genel.WebServisIslem(0, "sp_EB_StokPartiLotGetir", strSorgu, varDegerler)
            If ds Is Nothing = False Then
                If ds.Tables(0).Rows.Count > 0 Then
                    strPartiKodu = txtParti.Text.Trim
                    ' Only the first row's LOT column is used, even if the procedure returns
                    ' several rows. The lot is also kept in txtParti.Tag, which Button_Parti sets
                    ' the same way.
                    intLotNo = ds.Tables(0).Rows(0)("LOT")
                    mintLotNo = intLotNo
                    txtParti.Tag = ds.Tables(0).Rows(0)("LOT")
                    txtMiktar.Focus()
                    Return True
                Else
                    If chkMiktar.Checked Then
                        RaporEkle(strStokKodu, strPartiKodu, 0, 0, strStokBarkodu, "Parti-lot tanımlı değil!", "Oku")
                    Else
                        MsgBox("Parti-lot tanımlı değil!", MsgBoxStyle.Exclamation, "BARKOD OKU")
                    End If
                    Return False
                End If
            End If
        End Using
        Return False
    End Function

#Region "Parti-Lot Giriş"

    Private Sub txtParti_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtParti.KeyPress
    End Sub

    Private Sub txtParti_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtParti.LostFocus
        inputPanel1.Enabled = False
    End Sub

    Private Sub btnParti_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnParti.Click
        Button_Parti()
    End Sub

    ''' <summary>
    ''' The dialog is filtered by the current stock code, the selected depot and the waybill date.
    ''' On OK only txtParti.Text and Tag are filled; mstrPartiKodu and mintLotNo are set on the
    ''' Enter path of txtParti.
    ''' </summary>
    Private Sub Button_Parti()
        Cursor.Current = Cursors.WaitCursor
        txtParti.Focus()
        Using frm As New frm_PartiListe
            frm.pstrStok = mstrStokKodu
            frm.pintDepo = cmbSipDepo.SelectedValue
            frm.pblnSayimIcin = False
            frm.pdTarih = dtpIrsTarih.Value.Date
            frm.Owner = Me
            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                txtParti.Text = frm.pstrParti
                txtParti.Tag = frm.pintLot
                txtMiktar.Focus()
            End If
        End Using
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub txtParti_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
    End Sub

#End Region


    ''' <summary>
    ''' Declared Friend, so other code in the same assembly can set it.
    ''' </summary>
    Friend strSipBarkod As String = ""

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.WindowState = mod_Genel.intWindowsState
    End Sub

    Private Sub grdListe_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.EnabledChanged
    End Sub

End Class

End Namespace
