' Lets the user scan a 13-character order barcode, look up the order header and its recorded
' vehicle status through web service calls, and move that status forward one step at a time:
' reset, arrived, loaded, departed. Load fills the status combo and builds the dsDurum parameter
' table. Enter in the barcode box fills dsBarkod and sets pintDurumIndex. Degistir unlocks
' editing. Tamam copies dsBarkod rows into dsDurum, sends them through SiparisAracDurumGuncelle,
' then emails the new status. pintDurumIndex is shared by the loading, validation and saving code,
' and -1 means no status is loaded.
Namespace TORTALIX
Public Class frm_AracDurum

    ''' <summary>
    ''' Load copies this into the barcode box but does not run the lookup, so the user still has to
    ''' press Enter.
    ''' </summary>
    Friend pstrSiparisBarkod As String = ""
    ''' <summary>
    ''' Combo index of the status last loaded or saved; -1 switches off the step checks in
    ''' cmbDurum_SelectedValueChanged.
    ''' </summary>
    Dim pintDurumIndex As Integer = -1

    ''' <summary>
    ''' Filled by BarkoddanSiparisleriGetir; Button_Tamam reads row 0 and AracDurumHazirlik reads
    ''' every row.
    ''' </summary>
    Dim dsBarkod As DataSet
    Dim dsDurum As DataSet

    Private Sub frm_AracDurum_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Binding the combo raises SelectedValueChanged, which exits early while pintDurumIndex is
        ' still -1; the dsDurum table must exist before any save clears it.
        ComboDurumDoldur()
        DatasetTabloHazirlaAracDurum()
        txtSipBarkod.Text = pstrSiparisBarkod
    End Sub

    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Me.Close()
    End Sub

    Private Sub btnTamam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTamam.Click
        Button_Tamam()
    End Sub

    Private Sub Button_Tamam()
        Windows.Forms.Cursor.Current = Cursors.WaitCursor

        If AracDurumHazirlik() = True Then
            Dim strHata As String
            ' The returned text counts as a failure when it starts with "Hata"; otherwise it is
            ' shown in lblTarih as the new status time.
            strHata = SiparisAracDurumGuncelle(dsDurum)
            frmStatusMessage.Hide() : Windows.Forms.Cursor.Current = Cursors.Default
            If strHata.StartsWith("Hata") = False Then
                Windows.Forms.Cursor.Current = Cursors.Default
                MsgBox("Durum güncellendi!", MsgBoxStyle.Information, "BİLGİ")
                lblTarih.Text = strHata
                ' Later combo changes are checked against the saved index, and the combo stays
                ' locked until Degistir is pressed again.
                pintDurumIndex = cmbDurum.SelectedIndex
                cmbDurum.Enabled = False
                btnTamam.Enabled = False

                '-----------------------------------------------------------

                Windows.Forms.Cursor.Current = Cursors.WaitCursor
                ' Runs before the pstrGnPar mail settings below are read.
                GenelParametreler()
                Dim strKonu As String = String.Format("Sipariş araç durum {0} - {1} {2}", dsBarkod.Tables(0).Rows(0)("EVRAKSERI"), dsBarkod.Tables(0).Rows(0)("EVRAKNO"), dsBarkod.Tables(0).Rows(0)("ASILMUSTERIADI"))
                ' The status wording comes from the first dsDurum row, as set in
                ' AracDurumHazirlik.
                Dim strMesaj As String = String.Format("{0} - {1} no'lu siparişle {2} müşterisinin araç durumu :{3}", dsBarkod.Tables(0).Rows(0)("EVRAKSERI"), dsBarkod.Tables(0).Rows(0)("EVRAKNO"), dsBarkod.Tables(0).Rows(0)("ASILMUSTERIADI"), dsDurum.Tables(0).Rows(0)("@ACIKLAMA"))

                '-----------------------------------------------------------

                Dim strMailTo As String
                Dim strMailToX As String

                strMailTo = pstrGnParSiparisYetkiliMail
                ' Recipients are joined with ";"; for example, authorised A, status list B and
                ' salesperson C give "A;B;C", and any empty optional part is skipped.
                If pstrGnParSiparisAracDurumMail <> "" Then strMailTo = strMailTo & ";" & pstrGnParSiparisAracDurumMail

                strMailToX = ""

                ' The salesperson address is looked up only when the order has a salesperson code.
                If DegerGetir(dsBarkod.Tables(0).Rows(0)("SATICIKODU")) <> "" Then
                    strMailToX = SaticiEmail(dsBarkod.Tables(0).Rows(0)("SATICIKODU"))
                End If

                If strMailToX <> "" Then strMailTo = strMailTo & ";" & strMailToX

                strMesaj = strMesaj & "<BR><BR>Not:Otomatik maildir.Lütfen cevap yazmayınız."
                ' A mail failure is ignored because the status is already saved and confirmed to
                ' the user.
                Try
                    MailGonder_2(pstrGnParMailFromInfo, strMailTo, strKonu, strMesaj, Nothing)
                Catch ex As Exception
                End Try

                '-----------------------------------------------------------
                Windows.Forms.Cursor.Current = Cursors.Default
            Else
                Windows.Forms.Cursor.Current = Cursors.Default
                MsgBox("Oluşan hata nedeniyle işlem iptal edildi!", MsgBoxStyle.Exclamation, "UYARI")
            End If
        Else
            Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox("Oluşan hata nedeniyle işlem iptal edildi!", MsgBoxStyle.Exclamation, "UYARI")
        End If
    End Sub

    Private Sub txtSipBarkod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSipBarkod.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Other lengths are ignored without any message.
            If txtSipBarkod.TextLength = 13 Then
                BarkoddanSiparisleriGetir()
            End If
        End If
    End Sub

    Private Sub BarkoddanSiparisleriGetir()

        ' Cleared so that combo changes made while loading are not checked against the previous
        ' order.
        pintDurumIndex = -1

        Dim strAlan As String
        Dim strDeger() As Object

        strAlan = "@BARKOD"
        ReDim strDeger(0)
        strDeger(0) = txtSipBarkod.Text.Trim

        dsBarkod = WebServisIslem(0, _
        "sp_EB_FenbedorSiparisBaslik_1_SecBarkoddan_1", _
        strAlan, strDeger)

        If dsBarkod Is Nothing = False Then
            If dsBarkod.Tables(0).Rows.Count > 0 Then

                '----------------------------------------------

                ReDim Preserve strDeger(1)
                strDeger(0) = dsBarkod.Tables(0).Rows(0)("EVRAKSERI")
                strDeger(1) = dsBarkod.Tables(0).Rows(0)("EVRAKNO")

                Dim DSLocal As DataSet
                DSLocal = WebServisIslem(0, _
               "sp_EB_FenbedorSiparisAracDurumSec", _
               "@EVRAKSERI|@EVRAKNO", strDeger)

                If DSLocal Is Nothing = False Then
                    If DSLocal.Tables(0).Rows.Count > 0 Then
                        ' A KULLANICI of 0 means no status has been recorded yet, so
                        ' pintDurumIndex stays -1 and any first choice is accepted.
                        If DSLocal.Tables(0).Rows(0)("KULLANICI") = 0 Then 'YENİ
                            lblTarih.Text = "-"
                        Else 'DEVAM VAR
                            ' Selecting by value picks the matching combo row, and its position
                            ' becomes the baseline for the step checks.
                            cmbDurum.SelectedValue = DSLocal.Tables(0).Rows(0)("DURUM")
                            pintDurumIndex = cmbDurum.SelectedIndex
                            lblTarih.Text = Format(DSLocal.Tables(0).Rows(0)("TARIH"), "dd.MM.yyyy HH:mm")
                        End If
                    Else
                        lblTarih.Text = "-"
                    End If
                    ' Degistir is enabled whenever the status query returns a dataset, even one
                    ' with no rows.
                    btnDegistir.Enabled = True
                Else
                    Windows.Forms.Cursor.Current = Cursors.Default
                    MsgBox("Kayıt okunamadı!", MsgBoxStyle.Exclamation, "UYARI")
                    Temizle()
                End If

                '----------------------------------------------
            Else
                Windows.Forms.Cursor.Current = Cursors.Default
                MsgBox("Kayıt bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
                Temizle()
            End If
        Else
            Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox("Kayıt okunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            Temizle()
        End If

    End Sub

    Private Sub Temizle()
        txtSipBarkod.Text = ""
        ' Selecting index 0 (Sıfırla) passes the change handler because a value of 0 always exits
        ' there.
        cmbDurum.SelectedIndex = 0
        lblTarih.Text = "-"
        pintDurumIndex = -1
        btnTamam.Enabled = False
        btnDegistir.Enabled = False
        txtSipBarkod.Focus()
    End Sub

    ''' <summary>
    ''' Rows are added in a fixed order, so combo index equals step number, which the +1 check
    ''' relies on; AracDurumHazirlik expects the values 0, 14, 15 or 16.
    ''' </summary>
    Private Sub ComboDurumDoldur()
        Dim ds As DataSet = New DataSet
        ds.Tables.Add("DURUM")
        ds.Tables("DURUM").Columns.Add("DURUM", Type.GetType("System.String"))
        ds.Tables("DURUM").Columns.Add("INDEX", Type.GetType("System.Int32"))


        Dim dr As DataRow
        For i As Integer = 0 To 3
            dr = ds.Tables(0).NewRow
            Select Case i
                Case 0
                    dr("INDEX") = AracDurum.Sifir
                    dr("DURUM") = "Sıfırla"
                Case 1
                    dr("INDEX") = AracDurum.Geldi
                    dr("DURUM") = "Araç Geldi"
                Case 2
                    dr("INDEX") = AracDurum.Yuklendi
                    dr("DURUM") = "Araç Yüklendi"
                Case 3
                    dr("INDEX") = AracDurum.Ayrildi
                    dr("DURUM") = "Araç Ayrıldı"
            End Select
            ds.Tables(0).Rows.Add(dr)
        Next

        cmbDurum.DataSource = ds.Tables(0)
        cmbDurum.DisplayMember = "DURUM"
        cmbDurum.ValueMember = "INDEX"
    End Sub

    ''' <summary>
    ''' Example: with a saved index of 1 (Araç Geldi), picking 2 is accepted and picking 3 warns and
    ''' reverts to 1; from 3 only Sıfırla is accepted. A revert raises this event again, but the
    ''' index then equals pintDurumIndex and it exits.
    ''' </summary>
    Private Sub cmbDurum_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDurum.SelectedValueChanged
        If pintDurumIndex = -1 Then Exit Sub
        If cmbDurum.SelectedIndex = pintDurumIndex Then Exit Sub
        If cmbDurum.SelectedValue = 0 Then Exit Sub 'SIFIRLAMA DA SIRA OLMAZ

        If pintDurumIndex = 3 Then
            MsgBox("Önce sıfırlamalısınız!", MsgBoxStyle.Exclamation, "UYARI")
            cmbDurum.SelectedIndex = pintDurumIndex
        Else

            If cmbDurum.SelectedIndex = (pintDurumIndex + 1) Then
            Else
                MsgBox("İşlemleri sırayla yapmalısınız!", MsgBoxStyle.Exclamation, "UYARI")
                cmbDurum.SelectedIndex = pintDurumIndex
            End If
        End If
    End Sub

    Private Sub btnDegistir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDegistir.Click
        cmbDurum.Enabled = True
        btnTamam.Enabled = True
    End Sub

    ''' <summary>
    ''' Builds one parameter row per order header row; any exception returns False, and Button_Tamam
    ''' then shows its cancel message.
    ''' </summary>
    Private Function AracDurumHazirlik() As Boolean

        Try
            dsDurum.Tables(0).Rows.Clear()

            Dim dr As DataRow
            Dim intLoop As Integer

            For intLoop = 0 To dsBarkod.Tables(0).Rows.Count - 1
                dr = dsDurum.Tables(0).NewRow

                With dsBarkod.Tables(0).Rows(intLoop)
                    dr("@RECNO") = .Item("RECNO")
                    dr("@REVIZYONID") = .Item("REVIZYONID")
                    dr("@GUNCELLEMESAYISI") = .Item("GUNCELLEMESAYISI")

                    ' Any other value leaves @ACIKLAMA as DBNull.
                    Select Case cmbDurum.SelectedValue
                        Case 0 : dr("@ACIKLAMA") = "Araç durumu sıfırlandı"
                        Case 14 : dr("@ACIKLAMA") = "Araç geldi"
                        Case 15 : dr("@ACIKLAMA") = "Araç yüklendi"
                        Case 16 : dr("@ACIKLAMA") = "Araç ayrıldı"
                    End Select

                    dr("@EVRAKSERI") = .Item("EVRAKSERI")
                    dr("@EVRAKNO") = .Item("EVRAKNO")
                    ' The @DURUM column is Byte, so status values must fit in 0–255.
                    dr("@DURUM") = cmbDurum.SelectedValue
                    dr("@KULLANICI") = pintUserNo
                End With
                dsDurum.Tables(0).Rows.Add(dr)
            Next

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Column names carry the "@" prefix used for parameter names elsewhere in this form.
    ''' </summary>
    Private Sub DatasetTabloHazirlaAracDurum()
        Try
            dsDurum = New DataSet
            dsDurum.Tables.Add("DURUM")
            With dsDurum.Tables("DURUM")
                'GÖNDERECEĞİMİZ PARAMETRELER
                .Columns.Add("@RECNO", Type.GetType("System.Int32"))
                .Columns.Add("@REVIZYONID", Type.GetType("System.Int32"))
                .Columns.Add("@GUNCELLEMESAYISI", Type.GetType("System.Int32"))
                .Columns.Add("@EVRAKSERI", Type.GetType("System.String"))
                .Columns.Add("@EVRAKNO", Type.GetType("System.Int32"))
                .Columns.Add("@DURUM", Type.GetType("System.Byte"))
                .Columns.Add("@KULLANICI", Type.GetType("System.Int32"))
                .Columns.Add("@ACIKLAMA", Type.GetType("System.String"))
            End With

        Catch ex As Exception
            ' On failure only a message is shown, and later saves then fail inside
            ' AracDurumHazirlik.
            MsgBox("Hata! Blok:DatasetTabloHazirlaAracDurum" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub
End Class
End Namespace
