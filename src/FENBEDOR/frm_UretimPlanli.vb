' Drives a handheld form that turns a scanned work-order barcode into a finished-production
' posting. A valid order barcode loads the order status, then its plan or production slip into one
' local table that the grid shows. Command barcodes for the same order start it or finish it, and
' a finish first recomputes material quantities from the entered output amount. The finish is then
' sent to a web service asynchronously, and the result is marshalled back to the form thread. The
' fields below hold the loaded order's state between scans, and Temizle resets them all.
Option Explicit On 
Imports System.Data.SqlServerCe
Imports DataGridCustomColumns

Namespace FENBEDOR
Public Class frm_UretimPlanli
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "


#End Region

    ''' <summary>
    ''' Work-order code as read from the database row, not the barcode substring; it is used for the
    ''' status update, the production call and the notification text.
    ''' </summary>
    Private mstrIsEmriKodu As String = ""
    ''' <summary>
    ''' Order status as the code treats it: 0 passive, 1 active, 2 finished. It selects which stored
    ''' procedure loads the list and which commands are accepted.
    ''' </summary>
    Private mbytDurum As Byte = 0
    ''' <summary>
    ''' Holds the single STOKHAR table, created once on load and cleared and refilled for each
    ''' order; its first row carries the product header data.
    ''' </summary>
    Private mdsListe As DataSet
    Private mintSevkDepo As Integer = 0
    Private mstrIsEmriMuhGrpKod As String = ""
    ''' <summary>
    ''' Ledger code of the produced item, taken from the first loaded row and passed to the
    ''' production call.
    ''' </summary>
    Private mstrUrunMuhKod As String = ""

    ''' <summary>
    ''' F3 asks for exit confirmation, the same as the exit button.
    ''' </summary>
    Private Sub frm_UretimPlanli_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F3 Then Button_Cikis()
    End Sub

    ''' <summary>
    ''' Order matters: the grid style must exist before the table is bound, and the table must exist
    ''' before Temizle, because Temizle calls mdsListe.Clear().
    ''' </summary>
    Private Sub frm_UretimPlanli_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GridKolonHazirla()
        KullaniciParametreAl()
        DatasetTabloHazirla()
        Temizle()
    End Sub

    Private Sub txtIsEmri_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIsEmri.TextChanged
        If txtIsEmri.TextLength = 13 Then
            ' The barcode is accepted only when recomputing the check digit from the first 12
            ' characters reproduces all 13. Clearing the text re-raises this event with length 0,
            ' which does nothing. A code with a non-digit gives no check digit and is refused.
            Dim strKontrol As String = ""
            Try
                ' Substring(0, 12) cannot fail here because the length is already 13. Only the
                ' check-digit routine can throw, and that leaves strKontrol empty so the
                ' comparison fails.
                strKontrol = EanWithCheckSum(txtIsEmri.Text.Substring(0, 12))
            Catch ex As Exception
            End Try
            If strKontrol = txtIsEmri.Text Then
                ' The list is loaded only when the order exists, and IsEmriKontrol has already set
                ' mbytDurum, which PlanliReceteGetir relies on.
                If IsEmriKontrol() Then PlanliReceteGetir()
            Else
                MsgBox("Girilen barkod hatalı!", MsgBoxStyle.Exclamation, "UYARI")
                txtIsEmri.Text = ""
                txtIsEmri.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the local table that receives the service rows by name; the columns must match what
    ''' the stored procedures return for Merge to fill them.
    ''' </summary>
    Private Sub DatasetTabloHazirla()
        Try
            mdsListe = New DataSet
            With mdsListe
                'MALZEME LİSTESİ İÇİN TABLO
                .Tables.Add("STOKHAR")
                With .Tables("STOKHAR")
                    ' Defaults let rows added without a value still meet the typed columns'
                    ' expectations, for example SATIRNO 0.
                    .Columns.Add("ISEMRIKODU", Type.GetType("System.String")).DefaultValue = ""
                    .Columns.Add("EVRAKSERI", Type.GetType("System.String")).DefaultValue = ""
                    .Columns.Add("EVRAKNO", Type.GetType("System.Int32")).DefaultValue = 0
                    .Columns.Add("SATIRNO", Type.GetType("System.Int32")).DefaultValue = 0
                    .Columns.Add("STOK KODU", Type.GetType("System.String")).DefaultValue = ""
                    .Columns.Add("STOK ADI", Type.GetType("System.String")).DefaultValue = ""
                    .Columns.Add("PARTI KODU", Type.GetType("System.String")).DefaultValue = ""
                    .Columns.Add("LOT NO", Type.GetType("System.Int32")).DefaultValue = 0
                    .Columns.Add("RECETEBIRIM", Type.GetType("System.Byte")).DefaultValue = 0 'URETIM MALZEME PLANININ\RECETEDEKI BIRIMI
                    .Columns.Add("BIRIM", Type.GetType("System.String")).DefaultValue = "" 'BARKOD MIKTARINI KULLANDIGIMIZDAN DATA GIRISI YAPMADIKTAN SONRABIRIMLERE DORT-KO-KU'YA CEVIRECEGIM
                    .Columns.Add("MIKTAR1", Type.GetType("System.Double")).DefaultValue = 0.0
                    .Columns.Add("MIKTAR", Type.GetType("System.Double")).DefaultValue = 0.0
                    .Columns.Add("CIKIS DEPO", Type.GetType("System.Int32")).DefaultValue = 0 'URETIM MALZEME PLANININ\GIRISI YAPILACAK DEPO
                    .Columns.Add("CIKIS DEPO ADI", Type.GetType("System.String")).DefaultValue = "" 'URETIM MALZEME PLANININ\GIRISI YAPILACAK DEPO
                    .Columns.Add("MUHHESAP", Type.GetType("System.String")).DefaultValue = "" 'MUHASEBE HESAP KODU
                    .Columns.Add("MUHGRUPKODU", Type.GetType("System.String")).DefaultValue = "" 'MUHASEBE GRUP KODU
                    .Columns.Add("ARTIKEL", Type.GetType("System.String")).DefaultValue = ""
                End With
                Dim dv As DataView = .Tables(0).DefaultView
                dv.AllowDelete = False
                ' Rows whose SATIRNO is 0, including any row created with the default, stay in the
                ' table but are hidden from the grid.
                dv.RowFilter = "SATIRNO > 0"
                ' The grid binds to the view, not the table, so the filter and no-delete rule
                ' apply to what the user sees.
                grdListe.DataSource = dv
            End With
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirla" & ControlChars.CrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    ''' <summary>
    ''' Loads the order's material or production rows and fills the header labels from the first
    ''' row. Status 0 or 1 reads the plan; status 2 reads the production slip instead.
    ''' </summary>
    Private Sub PlanliReceteGetir()
        Cursor.Current = Cursors.WaitCursor
        Try
            Dim sParamName As String = "@ISEMRIKODU"
            ' Characters 2 to 11 of the 13-digit barcode form the 10-character order code sent to
            ' the database.
            Dim oParamValue() As Object = {CObj(txtIsEmri.Text.Substring(2, 10))}
            cmbBirim.DataSource = Nothing
            ' Clearing before the call means a failed or empty load leaves no rows from a previous
            ' order.
            mdsListe.Clear()
            Dim SP_ADI As String = ""
            Select Case mbytDurum
                Case 0, 1
                    SP_ADI = "sp_EB_UretimMalzemePlaniSec_2"
                Case 2
                    SP_ADI = "sp_EB_PlanliUretimSec"
            End Select
            ' A Nothing result skips all handling and leaves the form as it is, with the list
            ' already cleared.
            Dim MyDs As DataSet = WebServisIslem(0, SP_ADI, sParamName, oParamValue)
            If Not MyDs Is Nothing Then
                If MyDs.Tables(0).Rows.Count > 0 Then
                    ' Renaming is what makes Merge fill the existing STOKHAR table; under another
                    ' name the rows would land in a new table that the grid and the later steps
                    ' never read.
                    MyDs.Tables(0).TableName = "STOKHAR"
                    mdsListe.Merge(MyDs)
                    Dim dr As DataRow = mdsListe.Tables(0).Rows(0)

                    ' Only orders whose product code starts with one of these two prefixes are
                    ' handled on this form; any other order is rejected and the form reset.
                    If Not (dr.Item("STOK KODU").ToString().StartsWith("1HA.O") Or dr.Item("STOK KODU").ToString().StartsWith("O-")) Then
                        MsgBox("Bu işemri bu menüden izlenemez!", MsgBoxStyle.Exclamation, "UYARI")
                        Temizle()
                        Exit Sub
                    End If
                    ' The depot of the first row becomes the shipping depot passed to the
                    ' production call.
                    mintSevkDepo = CType(dr.Item("CIKIS DEPO"), Integer)
                    lblTxtDepo.Text = CType(dr.Item("CIKIS DEPO ADI"), String)
                    lblTxtUrunKodu.Text = CType(dr.Item("STOK KODU"), String)
                    lblTxtUrunAdi.Text = CType(dr.Item("STOK ADI"), String)
                    lblTxtUrunMiktar.Text = CType(dr.Item("MIKTAR"), String)
                    lblTxtBirim.Text = CType(dr.Item("BIRIM"), String)
                    mstrUrunMuhKod = CType(dr.Item("MUHHESAP"), String)
                    lblTxtEvrakNo.Text = CType(dr.Item("EVRAKNO"), String)
                    lblTxtEvrakSeri.Text = CType(dr.Item("EVRAKSERI"), String)
                    If mbytDurum <> 2 Then
                        ' The quantity panel is offered only for active or passive orders whose
                        ' product code does not start with "1HA."; for those, the planned amount
                        ' is the starting value.
                        pnlMiktar.Visible = Not dr.Item("STOK KODU").ToString().StartsWith("1HA.")
                        If pnlMiktar.Visible Then
                            txtGercekMiktar.Text = lblTxtUrunMiktar.Text
                            Dim ParamValue() As Object = {CObj(lblTxtUrunKodu.Text)}
                            ' Unit list for the product; BIRIMPNTR becomes the combo value that
                            ' Button_Uygula converts to an integer.
                            Dim ds2 As DataSet = WebServisIslem(0, "sp_EB_StokBirimGetir", "@KOD", ParamValue)
                            If Not ds2 Is Nothing Then
                                cmbBirim.DataSource = ds2.Tables(0)
                                cmbBirim.DisplayMember = "BIRIM"
                                cmbBirim.ValueMember = "BIRIMPNTR"
                            Else
                                ' Without units a quantity cannot be converted, so the whole form
                                ' is reset.
                                Temizle()
                                Exit Sub
                            End If
                        End If
                    End If
                    dr = Nothing
                Else
                    Cursor.Current = Cursors.Default
                    If mbytDurum = 2 Then
                        MsgBox("Bu işemri için üretim fişi bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
                    Else
                        MsgBox("Bu işemri için plan bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
                    End If
                    Temizle()
                End If
            End If
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok: PlanGetir" + ControlChars.NewLine + ex.Message, MsgBoxStyle.Exclamation, "  UYARI")
        End Try
    End Sub

    ''' <summary>
    ''' Reads the order header and stores status, ledger group and code. It returns True for any
    ''' found order, even a finished one, so the caller still loads its production slip. Not-found
    ''' and service failures fall through to Temizle and return False.
    ''' </summary>
    Private Function IsEmriKontrol() As Boolean
        Dim sParamName As String = "@ISEMRIKODU"
        Dim oParamValue() As Object = {CObj(txtIsEmri.Text.Substring(2, 10))}
        Dim MyDs As DataSet = WebServisIslem(0, "sp_EB_IsEmriSec", sParamName, oParamValue)
        If Not MyDs Is Nothing Then
            'geçerli bir işemri girilmiş.
            If MyDs.Tables(0).Rows.Count > 0 Then
                mbytDurum = CType(MyDs.Tables(0).Rows(0)("DURUM"), Byte)
                mstrIsEmriMuhGrpKod = CType(MyDs.Tables(0).Rows(0)("ISEMRIMUHGRUPKOD"), String)
                mstrIsEmriKodu = CType(MyDs.Tables(0).Rows(0)("ISEMRIKODU"), String)
                ' For a finished order, both panels are hidden so no command or quantity can be
                ' entered.
                If mbytDurum = 2 Then
                    'işemri veritabanında tamamlanmış göründüğü için burada herhangibir işlem yapılmayacak.
                    Cursor.Current = Cursors.Default
                    MsgBox("İşemri kapanmıştır. İşlem yapamazsınız!", MsgBoxStyle.Information, "BİLGİ")
                    pnlKomut.Visible = False
                    pnlMiktar.Visible = False
                Else
                    'işemri ya aktif edilebilir ya da bitirilebilir.Dolayısı ile komut ekledikten sonra plani göstereceğim
                    pnlKomut.Visible = True
                End If
                Return True
            Else
                Cursor.Current = Cursors.Default
                MsgBox("İşemri bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            End If
        End If
        Temizle()
        Return False
    End Function

    ''' <summary>
    ''' Defines four read-only grid columns bound to STOKHAR. The name column has width 0: it is
    ''' hidden, but as column 0 it is still read by grdListe_CurrentCellChanged.
    ''' </summary>
    Private Sub GridKolonHazirla()
        Try
            Dim pclrAlternate As Color = mod_Genel.pclrAlternate
            With grdTableStyle
                .GridColumnStyles.Clear()
                'STOK ADI
                Dim colProductName As New DataGridCustomTextBoxColumn
                With colProductName
                    .Owner = grdListe
                    .HeaderText = "Adı"
                    .MappingName = "STOK ADI"
                    .Width = 0
                    .AlternatingBackColor = pclrAlternate
                    .ReadOnly = True
                End With
                .GridColumnStyles.Add(colProductName)
                'STOK KODU
                Dim colProductCode As New DataGridCustomTextBoxColumn
                With colProductCode
                    .Owner = grdListe
                    .HeaderText = "Kodu"
                    .MappingName = "STOK KODU"
                    .Width = 90
                    .AlternatingBackColor = pclrAlternate
                    .ReadOnly = True
                End With
                .GridColumnStyles.Add(colProductCode)
                'BIRIM
                Dim colBirim As New DataGridCustomTextBoxColumn
                With colBirim
                    .Owner = grdListe
                    .HeaderText = "Br."
                    .MappingName = "BIRIM"
                    .Width = 30
                    .AlternatingBackColor = pclrAlternate
                    .ReadOnly = True
                End With
                .GridColumnStyles.Add(colBirim)
                'MİKTAR
                Dim colMiktar As New DataGridCustomTextBoxColumn
                With colMiktar
                    .Owner = grdListe
                    .HeaderText = "Miktar"
                    .MappingName = "MIKTAR"
                    .Format = "#,##0.0000"
                    .Width = 80
                    .Alignment = HorizontalAlignment.Right
                    .AlternatingBackColor = pclrAlternate
                    .ReadOnly = True
                End With
                .GridColumnStyles.Add(colMiktar)
                ' The style applies only while the bound table is named STOKHAR, the name
                ' PlanliReceteGetir gives to the service result.
                .MappingName = "STOKHAR"
            End With
        Catch ex As Exception
            MsgBox("Hata! Blok:GridKolonHazirla" & ControlChars.CrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

#Region " button click "
    Private Sub btnYeni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYeni.Click
        Button_Yeni()
    End Sub

    Private Sub Button_Yeni()
        Temizle()
    End Sub

#End Region

#Region "Temizle"

    ''' <summary>
    ''' Resets every header label, cached order field and the list, and puts focus back on the order
    ''' barcode. It does nothing when VersiyonKontrol fails or pblnGuncelle is set, and it closes
    ''' the form when no server date can be obtained.
    ''' </summary>
    Private Sub Temizle()
        If Not VersiyonKontrol() Then Exit Sub
        If pblnGuncelle Then Exit Sub
        dtpTarih.Enabled = pblnParamUrtTarihEnabled
        Dim dtSisTarih As DateTime = ServerTarihi()
        If dtSisTarih = DateTime.MinValue Then
            Close()
            Exit Sub
        Else
            ' Only the date part of the server time is used as the default production date.
            dtSisTarih = dtSisTarih.Date
        End If
        cmbBirim.DataSource = Nothing
        dtpTarih.Value = dtSisTarih
        txtIsEmri.Enabled = True
        txtIsEmri.Text = ""
        lblTxtDepo.Text = ""
        lblTxtUrunKodu.Text = ""
        lblTxtUrunAdi.Text = ""
        lblTxtUrunMiktar.Text = ""
        lblTxtBirim.Text = ""
        lblTxtEvrakSeri.Text = ""
        lblTxtEvrakNo.Text = ""
        txtGercekMiktar.Text = ""
        ' The unit list is unbound first, so clearing the selection cannot select a stale unit.
        cmbBirim.SelectedIndex = -1
        txtKomut.Text = ""
        mstrIsEmriKodu = ""
        pnlKomut.Visible = False
        pnlMiktar.Visible = False
        mbytDurum = 0
        mintSevkDepo = 0
        mstrIsEmriMuhGrpKod = ""
        mstrUrunMuhKod = ""
        mdsListe.Clear()
        TabControl1.SelectedIndex = 0
        txtIsEmri.Focus()
    End Sub

#End Region

#Region " Cikis "

    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Button_Cikis()
    End Sub

    Private Sub Button_Cikis()
        If MsgBox("Çıkmak istediğinize emin misiniz?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Çıkış") = MsgBoxResult.Yes Then Me.Close()
    End Sub

#End Region

#Region "Komut Gerceklestir"

    ''' <summary>
    ''' Same 13-character check-digit gate as the order barcode. Clearing the box inside
    ''' KomutGerceklestir re-raises this event with length 0, which does nothing.
    ''' </summary>
    Private Sub txtKomut_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKomut.TextChanged
        If txtKomut.TextLength = 13 Then

            Dim strKontrol As String = ""
            Try
                strKontrol = EanWithCheckSum(txtKomut.Text.Substring(0, 12))
            Catch ex As Exception
            End Try
            If strKontrol = txtKomut.Text Then
                KomutGerceklestir()
            Else
                MsgBox("Girilen barkod hatalı!", MsgBoxStyle.Exclamation, "UYARI")
                txtKomut.Text = ""
                txtKomut.Focus()
            End If

        End If
    End Sub

    Private Sub KomutGerceklestir()
        ' A command barcode belongs to the loaded order when its characters 2–5 and 7–11, with "0"
        ' put in place of character 6, rebuild the order code. For example, an order code
        ' "1234056789" matches a command whose characters 2–11 are "1234156789". Character 6 is
        ' then the command digit.
        If txtIsEmri.Text.Substring(2, 10) = txtKomut.Text.Substring(2, 4) + "0" + txtKomut.Text.Substring(7, 5) Then
            Dim strKomutKodu As String = txtKomut.Text.Substring(6, 1)
            ' Digit 0 is refused, 1 starts the order and 2 finishes it. Other digits do nothing
            ' except clear the box.
            If strKomutKodu = CStr(0) Then
                MsgBox("Geçersiz komut lütfen kontrol ediniz.", MsgBoxStyle.Exclamation, "UYARI")
            ElseIf strKomutKodu = CStr(1) Then
                Select Case mbytDurum
                    Case 0 'PASIF
                        'İşemri aktifleştireceğim
                        IsEmriAktiflestir(1)
                    Case 1 'AKTIF
                        'Bu işemri daha önce aktifleştirilmiş.
                        MsgBox("İşemri aktif durumdadır. Ancak bitirme komutunu okutabilirsiniz!", MsgBoxStyle.Exclamation, "UYARI")
                    Case 2 'BITIRILDI
                        'Bu işemri daha önce aktifleştirilmiş ve bitirilmiş durumda.
                        MsgBox("İşemri kapanmıştır. İşlem yapamazsınız!", MsgBoxStyle.Exclamation, "UYARI")
                End Select
            ElseIf strKomutKodu = CStr(2) Then
                Select Case mbytDurum
                    Case 0 'PASIF
                        'Bu işemri aktif edilmeden bitirilemez!
                        MsgBox("Önce başlama komutunu okutunuz!", MsgBoxStyle.Exclamation, "UYARI")
                    Case 1 'AKTIF
                        '////////////////////////////////////////BU ISEMRINI BITIRECEGIM/////////////////////////////////////
                        If pnlMiktar.Visible Then
                            If txtGercekMiktar.Text = "" Then
                                MsgBox("Lütfen miktar giriniz!", MsgBoxStyle.Exclamation, "UYARI")
                            Else
                                'Üretim işlemlerini başlat
                                UretimIslemleriniYap()
                            End If
                        Else
                            'Üretim işlemlerini başlat
                            UretimIslemleriniYap()
                        End If
                    Case 2 'BITIRILDI
                        MsgBox("İşemri kapanmıştır. İşlem yapamazsınız!", MsgBoxStyle.Exclamation, "UYARI")
                End Select
            End If
        Else
            MsgBox("Komut çağrılan işemrine ait değil. Lütfen kontrol ediniz!", MsgBoxStyle.Exclamation, "UYARI")
        End If
        ' The box is always cleared so the next scan starts from an empty text.
        txtKomut.Text = ""
    End Sub

    ''' <summary>
    ''' Sends the new status with the user number; a first result cell of 0 means success. Only then
    ''' is the cached status changed and the order box locked, so a different order cannot be
    ''' scanned over an active one.
    ''' </summary>
    Private Sub IsEmriAktiflestir(ByVal bytDurum As Byte)
        Try
            Dim SParamName As String = "@ISEMRIKODU|@DURUM|@USERNO"
            Dim oParamValue() As Object = {CObj(mstrIsEmriKodu), _
             CObj(bytDurum), _
             CObj(pintUserNo)}
            Dim ds As DataSet = WebServisIslem(1, "sp_EB_IsEmriDurumGuncelle_1", SParamName, oParamValue)
            If Not ds Is Nothing Then
                If ds.Tables(0).Rows(0).Item(0) = 0 Then
                    'işemri aktifleştirildi
                    mbytDurum = bytDurum
                    MsgBox("İşemri aktifleşti!", MsgBoxStyle.Information, "BİLGİ")
                    txtIsEmri.Enabled = False
                Else
                    MsgBox("İşemri aktifleşmedi!", MsgBoxStyle.Exclamation, "UYARI")
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Starts the production posting without blocking the form: the whole list, the order and
    ''' product data, the first row's MIKTAR1 and the chosen date are sent. The service proxy is
    ''' passed as the async state so the callback can finish the call.
    ''' </summary>
    Private Sub UretimIslemleriniYap()
        Cursor.Current = Cursors.WaitCursor
        frmStatusMessage.Show("Üretim işlemleri yapılıyor.Lütfen bekleyiniz...")
        Dim Ar As IAsyncResult
        Dim MyCallBac As New AsyncCallback(AddressOf UretimCallback)
        Ar = FenbedorWebService.BeginPlanliUretim( _
        mdsListe, _
        pintFirmaNo, _
        pstrYil, _
        pintUserNo, _
        mstrIsEmriKodu, mstrIsEmriMuhGrpKod, lblTxtUrunKodu.Text, _
         CType(mdsListe.Tables(0).Rows(0).Item("MIKTAR1"), Double), _
         mintSevkDepo, dtpTarih.Value.Date, _
        mstrUrunMuhKod, _
        MyCallBac, _
        FenbedorWebService)

        Cursor.Current = Cursors.WaitCursor
    End Sub

    Private Delegate Sub MyDelegate(ByVal strSonuc As String)
    ''' <summary>
    ''' Runs on the thread that completes the web call. It turns either the service reply or an
    ''' exception into a result string, with "*" marking failure, then calls IslemTamamlandi on the
    ''' form's thread through Invoke, because controls may only be touched there.
    ''' </summary>
    Private Sub UretimCallback(ByVal ar As System.IAsyncResult)
        Dim MyService As TORTALIX.EWS.Service
        Dim strSonuc As String = "*"
        MyService = New TORTALIX.EWS.Service
        Try
            MyService = CType(ar.AsyncState, TORTALIX.EWS.Service)
        Catch MyEx As System.Net.WebException
            frmStatusMessage.Hide()
            MsgBox(MyEx.Message, MsgBoxStyle.Exclamation, "UYARI")
            GoTo Sonuc
        End Try

        Try
            strSonuc = MyService.EndUretim_3(ar)
        Catch MyEx As Exception
            ' Failures are prefixed with "*", the marker IslemTamamlandi uses to tell errors from
            ' success.
            strSonuc = "*" & MyEx.Message
        End Try

Sonuc:
        If Me.InvokeRequired Then
            Dim d As New MyDelegate(AddressOf IslemTamamlandi)
            Me.Invoke(d, New Object() {CType(strSonuc, String)})
        Else
            IslemTamamlandi(CType(strSonuc, String))
        End If

    End Sub

    ''' <summary>
    ''' Treats any result not starting with "*" as success, in the form "x|documentNo". On success
    ''' it locks the order as finished, shows the new document, mails a notice, records the document
    ''' movement and reloads the list, which now uses the production-slip procedure.
    ''' </summary>
    Private Sub IslemTamamlandi(ByVal strSonuc As String)
        If Not strSonuc.StartsWith("*") Then
            mbytDurum = 2
            dtpTarih.Enabled = False
            pnlKomut.Visible = False
            txtIsEmri.Enabled = False
            ' The document series is day then month, each as two digits: a date of 5 March gives
            ' "0503".
            Dim sSeri As String = Format(dtpTarih.Value.Day, "0#") & Format(dtpTarih.Value.Month, "0#")
            lblTxtEvrakSeri.Text = sSeri
            ' The second field of the service reply is the new document number; CInt of it is used
            ' again below.
            lblTxtEvrakNo.Text = CType(strSonuc.Split(CChar("|")).GetValue(1), String)

            frmStatusMessage.Show("İşlem tamamlandı.")
            Dim strKonu As String = "Ürün Giriş Fişi : " & lblTxtEvrakSeri.Text & " - " & lblTxtEvrakNo.Text & " / " & lblTxtUrunKodu.Text & " - " & lblTxtUrunMiktar.Text & " " & lblTxtBirim.Text '' 5 - 7257 / 0107-3  - 171 ADET
            Dim strMesaj As String = mstrIsEmriKodu & " no'lu iş emri kodu ile " & lblTxtUrunKodu.Text & " kodlu stoktan " & lblTxtUrunMiktar.Text & " " & lblTxtBirim.Text & " üretilmiştir. "
            strMesaj &= "<BR><BR>Not:Otomatik maildir.Lütfen cevap yazmayınız."
            ' Mail and movement-record failures are caught here, so they never undo or hide the
            ' completed posting.
            Try
                'MAİL GÖNDER
                MailGonder(pstrGnParMailFromAdmin, pstrGnParUretimMail, strKonu, strMesaj, Nothing)
                EvrakHareketleri(5, 0, mstrIsEmriKodu, CInt(lblTxtEvrakNo.Text), lblTxtEvrakSeri.Text, "")
            Catch ex As Exception

            End Try
            Cursor.Current = Cursors.Default
            MsgBox("İşlem tamamlandı!", MsgBoxStyle.Information, "BİLGİ")
            ' mbytDurum is already 2, so this reload shows the production slip rather than the
            ' plan.
            PlanliReceteGetir()
            frmStatusMessage.Hide()
        Else
            frmStatusMessage.Hide()
            Cursor.Current = Cursors.Default
            ' An error reply of the form "message|rowIndex" shows the message and moves the grid
            ' selection to the row that caused it. For example, "*...|3" selects row 3.
            If strSonuc.IndexOf("|") > -1 Then
                MsgBox(strSonuc.Split(CChar("|")).GetValue(0), MsgBoxStyle.Exclamation, "UYARI")
                Dim RowIndex As Integer = CInt(strSonuc.Split(CChar("|")).GetValue(1))
                ' The previous highlight is removed first, except for row 0 or no selection, so
                ' only the failing row stays selected.
                If Not grdListe.CurrentRowIndex = 0 AndAlso grdListe.CurrentRowIndex > -1 Then grdListe.UnSelect(grdListe.CurrentRowIndex)
                grdListe.Select(RowIndex)
                grdListe.CurrentRowIndex = RowIndex
            Else
                MsgBox(strSonuc, MsgBoxStyle.Exclamation, "UYARI")
            End If
        End If
    End Sub
#End Region

#Region " Miktar "
    Private Sub txtGercekMiktar_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtGercekMiktar.GotFocus
        ' Selecting all text lets the next key press replace the whole amount.
        txtGercekMiktar.Select(0, txtGercekMiktar.TextLength) 'textin hepsini sectim
        inputPanel1.Enabled = True
    End Sub

    Private Sub txtGercekMiktar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtGercekMiktar.KeyPress
        ' RestrictTxtDecimal decides per key code whether the key is swallowed.
        e.Handled = RestrictTxtDecimal(Asc(e.KeyChar))
    End Sub

    Private Sub txtGercekMiktar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGercekMiktar.LostFocus
        inputPanel1.Enabled = False
    End Sub

    ''' <summary>
    ''' Normalises typed amounts. Each assignment to .Text re-raises this handler, so every rule
    ''' must settle on a value that the other rules leave alone.
    ''' </summary>
    Private Sub txtGercekMiktar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGercekMiktar.TextChanged
        With txtGercekMiktar
            ' An empty box or a lone comma becomes "1", selected so the next key overwrites it.
            If .TextLength = 0 Or .Text = "," Then
                .Text = CType(1, String)
                .Select(0, 1)
            End If
            ' A leading zero before a second digit is dropped when there is no comma: "05" becomes
            ' "5".
            If .Text.IndexOf(",") < 0 And .TextLength = 2 And .Text.StartsWith("0") Then
                .Text = .Text.Substring(1)
                .Select(1, 0)
            End If
            'Virgülden sonra bir basamak olacak. En fazla bir virgül olacak.
            If Not .Text.IndexOf(",") = .Text.LastIndexOf(",") Then
                .Text = .Text.Substring(0, Len(.Text) - 1)
                .Select(.TextLength, 0)
            End If
        End With
    End Sub

    Private Sub txtGercekMiktar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtGercekMiktar.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Button_Uygula()
            Case Keys.Escape
                ' Escape shows or hides the on-screen keyboard.
                inputPanel1.Enabled = Not inputPanel1.Enabled
        End Select
    End Sub
#End Region

#Region " Uygula "

    Private Sub btnUygula_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUygula.Click
        Button_Uygula()
    End Sub

    ''' <summary>
    ''' Converts the entered amount to the product's base quantity, then rewrites MIKTAR1 and MIKTAR
    ''' of every row by stock-code prefix, using the product's unit factors. Bad input or a zero
    ''' result clears the box and returns focus to it.
    ''' </summary>
    Private Sub Button_Uygula()
        Dim dblMiktar As Double = 0
        Try
            ' This bare conversion is there to throw on non-numeric text before the unit
            ' conversion runs.
            Convert.ToDouble(txtGercekMiktar.Text)
            ' The selected combo value is the BIRIMPNTR loaded in PlanliReceteGetir; no selection
            ' makes the conversion throw, which lands in the catch.
            dblMiktar = MiktarHesapla2(lblTxtUrunKodu.Text, CInt(cmbBirim.SelectedValue), CDbl(txtGercekMiktar.Text), 1)
        Catch ex As Exception
            MsgBox("Miktar hesaplanamadı!", MsgBoxStyle.Exclamation, "UYARI")
            txtGercekMiktar.Text = ""
            txtGercekMiktar.Focus()
            Exit Sub
        End Try

        If dblMiktar = 0 Then
            MsgBox("Miktar sıfır olamaz!", MsgBoxStyle.Exclamation, "UYARI")
            txtGercekMiktar.Text = ""
            txtGercekMiktar.Focus()
            Exit Sub
        End If

        'STOKTAKİ BİRİM KATSAYILARINI AL
        Dim sParamName As String = "@STOKKODU"
        Dim oParamValue() As Object = {CObj(lblTxtUrunKodu.Text)}
        Dim MyDs As DataSet = WebServisIslem(0, "sp_EB_StokKatsayiSec", sParamName, oParamValue)
        If MyDs Is Nothing Then Exit Sub

        If MyDs.Tables(0).Rows.Count = 0 Then
            'MUHTEMELEN STOK KKARTINDA BOYLE BIR STOK YOKTUR
            MsgBox(oParamValue(0) & " bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            Exit Sub
        End If

        ' Both factors must be non-zero because they are used as divisors below.
        If MyDs.Tables(0).Rows(0).Item("BIRIM3") <> 0 And MyDs.Tables(0).Rows(0).Item("BIRIM2") <> 0 Then
            Dim n As Integer
            For n = 0 To mdsListe.Tables(0).Rows.Count - 1
                Dim dr As DataRow = mdsListe.Tables(0).Rows(n)
                ' Only the first four characters choose the rule, so every stock code in the list
                ' must be at least four characters long.
                Dim strIdentifier As String = dr.Item("STOK KODU").ToString().Substring(0, 4)
                Select Case strIdentifier
                    ' Rows with these two prefixes keep the quantities that came from the service.
                    Case "1HA."
                    Case "1HA-"
                    Case "1KU." 'BIRIM2
                        ' Rounded up to whole units of the BIRIM3 factor: an amount of 100 with a
                        ' factor of 12 gives Ceiling(8.33) = 9. The sign of the factor is ignored.
                        dr.Item("MIKTAR1") = Math.Ceiling(dblMiktar / Math.Abs(CDbl(MyDs.Tables(0).Rows(0).Item("BIRIM3"))))
                        dr.Item("MIKTAR") = dr.Item("MIKTAR1")
                    Case "1KO." 'BIRIM1
                        dr.Item("MIKTAR1") = Math.Ceiling(dblMiktar / Math.Abs(CDbl(MyDs.Tables(0).Rows(0).Item("BIRIM2"))))
                        dr.Item("MIKTAR") = dr.Item("MIKTAR1")
                    Case Else
                        ' Any other row takes the converted amount itself; MIKTAR mirrors MIKTAR1
                        ' so the grid shows the value that will be sent.
                        dr.Item("MIKTAR1") = dblMiktar
                        dr.Item("MIKTAR") = dr.Item("MIKTAR1")
                End Select
                dr = Nothing
            Next n
        Else
            MsgBox("Ürün birim katsayılarını kontrol ediniz!", MsgBoxStyle.Exclamation, "UYARI")
        End If
        ' Focus moves to the command box so the finish barcode can be scanned next.
        txtKomut.Focus()
    End Sub
#End Region

#Region "TabControl"
    ''' <summary>
    ''' Opening the second tab puts focus where input is expected: the amount when the quantity
    ''' panel is shown, otherwise the command box.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        If TabControl1.SelectedIndex = 1 Then
            If pnlMiktar.Visible = True Then
                txtGercekMiktar.Focus()
            Else
                txtKomut.Focus()
            End If
        End If
    End Sub
#End Region

    Private Sub grdListe_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.CurrentCellChanged
        grdListe.Select(grdListe.CurrentRowIndex)
        ' Column 0 is the hidden name column, so the full stock name of the current row appears in
        ' the label.
        lblStokAdi.Text = CType(grdListe.Item(grdListe.CurrentRowIndex, 0), String)
    End Sub
End Class
End Namespace
