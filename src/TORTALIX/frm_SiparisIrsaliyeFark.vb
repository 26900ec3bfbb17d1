' Lets a user reconcile a list of stock lines by adjusting how much of each was counted against
' the delivered and ordered amounts, then sends the result as update data. Load builds the grid
' style and the unit and delivery tables, resets the form, and fills the header from the first
' list row. Button_Sec or a 13-character barcode scan sets strStokKodu. ListedeVarYok then gathers
' that stock's rows into objSatir with their totals, and MiktarEkleCikarGuncelle spreads a new
' counted total back over those rows. Button_KontrolEt rebuilds dsIrs and dsDepoFis from every
' list row, and Button_Uygula passes them, together with each document in dsBarkod, to
' IrsaliyeSiparisGuncelle. The caller must set dsListe before the form loads and dsBarkod before
' changes are applied.
Namespace TORTALIX
Public Class frm_SiparisIrsaliyeFark

    ''' <summary>
    ''' Mirrors chkMiktar. When True, each accepted scan immediately subtracts the quantity in
    ''' txtMiktar, and the quantity and action panels stay hidden.
    ''' </summary>
    Private blnMiktarOtomatik As Boolean = False
    Private dsBirim As DataSet
    ''' <summary>
    ''' Supplied by the caller before Load. Its first table's default view feeds the grid, while
    ''' ListedeVarYok, Button_KontrolEt and FarklariGetir walk the underlying rows, so rows hidden
    ''' by the view filter are still included there.
    ''' </summary>
    Friend dsListe As DataSet
    ''' <summary>
    ''' Holds one row per list row, built by Button_KontrolEt and keyed on order series, order
    ''' number and stock code. It is passed only on the first IrsaliyeSiparisGuncelle call.
    ''' </summary>
    Private dsIrs As DataSet
    ''' <summary>
    ''' Recreated by DatasetTabloHazirlaStokHar on every check. It holds one row per stock line
    ''' whose delivered and counted quantities differ.
    ''' </summary>
    Private dsDepoFis As DataSet
    ''' <summary>
    ''' Unit slot (1 to 4) taken from the last barcode lookup; zero when nothing is selected.
    ''' </summary>
    Private intBirimPntr As Int32 = 0
    Private strStokKodu As String = ""
    Private strBarkod As String = ""
    Private strStokAdi As String = ""
    ''' <summary>
    ''' Rows of dsListe's table whose STOK KODU matches the current stock, in table order, or
    ''' Nothing when no stock is selected. The entries are references to the table's rows, so
    ''' MiktarEkleCikarGuncelle changes dsListe directly through them.
    ''' </summary>
    Private objSatir() As Object
    ''' <summary>
    ''' Counted, delivered and ordered totals over objSatir, summed by ListedeVarYok.
    ''' MiktarEkleCikarGuncelle builds the new counted total from the first and checks it against
    ''' the second.
    ''' </summary>
    Private dblKarsilananMiktar As Double = 0
    Private dblIrsaliyeMiktar As Double = 0
    Private dblSiparisMiktar As Double = 0
    Private blnIlkKontrol As Boolean = False
    ''' <summary>
    ''' Supplied by the caller. Button_Uygula makes one update call per row, reading EVRAKSERI and
    ''' EVRAKNO from each.
    ''' </summary>
    Friend dsBarkod As DataSet
    Friend strSipBarkod As String = ""

    Private Sub frm_SiparisIrsaliyeFark_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F3 anywhere on the form exits with DialogResult Cancel.
        If e.KeyCode = Windows.Forms.Keys.F3 Then
            Button_Cikis()
        End If
    End Sub

    Private Sub frm_SiparisIrsaliyeFark_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call GenelParametreler()

        Call GridKolonHazirla()

        ' Creation order matters: Temizle below clears dsIrs rows, and BarkodTemizle clears
        ' dsBirim rows, so both tables must exist before Temizle runs.
        Call DatasetTabloHazirla()
        Call DatasetTabloHazirlaBirim()
        Call DatasetTabloHazirlaIrsaliye()

        Call Temizle()

        ' Runs after Temizle so that the header fields Temizle blanked are refilled from the first
        ' list row and the second tab is selected.
        If Not FarklariGetir() Then
            Me.Close()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Builds six read-only columns. Button_Sec relies on their order, reading column 0 (the hidden
    ''' barcode) and column 2 (the stock code) by index. Widths are percentages of the grid width,
    ''' rounded to whole pixels on assignment: a 240-pixel grid gives the visible columns 48, 72, 48
    ''' and 60, and the two zero-width columns stay hidden.
    ''' </summary>
    Private Sub GridKolonHazirla()
        Dim dgCTStringCol3 As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Dim dgCTStringCol2 As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Dim dgCTStringCol1 As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Dim dgCTStringCol6 As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Dim dgCTStringCol5 As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Dim dgCTStringCol4 As DataGridCustomColumns.DataGridCustomTextBoxColumn
        Dim clrAlternate As Color

        Try

            clrAlternate = pclrAlternate

            grdTableStyle.GridColumnStyles.Clear()

            dgCTStringCol1 = New DataGridCustomColumns.DataGridCustomTextBoxColumn

            With dgCTStringCol1
                .Owner = grdListe
                .HeaderText = "Barkod"
                .MappingName = "BARKOD"
                .Width = 0
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(dgCTStringCol1)

            dgCTStringCol2 = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With dgCTStringCol2
                .Owner = grdListe
                .HeaderText = "No"
                .MappingName = "SIP EVRAK NO"
                .Width = (grdListe.Width * 20) / 100
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(dgCTStringCol2)

            dgCTStringCol6 = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With dgCTStringCol6
                .Owner = grdListe
                .HeaderText = "Kodu"
                .MappingName = "STOK KODU"
                .Width = (grdListe.Width * 30) / 100
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(dgCTStringCol6)
            dgCTStringCol3 = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With dgCTStringCol3
                .Owner = grdListe
                .HeaderText = "Adı"
                .MappingName = "STOK ADI"
                .Width = 0
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(dgCTStringCol3)

            dgCTStringCol5 = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With dgCTStringCol5
                .Owner = grdListe
                .HeaderText = "Sipariş"
                .MappingName = "SIPARIS MIKTAR"
                .Format = "#,##0.00"
                .Width = (grdListe.Width * 20) / 100
                .Alignment = HorizontalAlignment.Right
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(dgCTStringCol5)

            dgCTStringCol4 = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With dgCTStringCol4
                .Owner = grdListe
                .HeaderText = "Okutulan"
                .MappingName = "KARSILANAN MIKTAR"
                .Format = "#,##0.00"
                .Width = (grdListe.Width * 25) / 100
                .Alignment = HorizontalAlignment.Right
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(dgCTStringCol4)

            ' The style takes effect only when the bound table's name matches this mapping name;
            ' otherwise the grid does not use these column settings.
            grdTableStyle.MappingName = "IRSALIYE"
        Catch ex As Exception
            Call MsgBox("Hata! Blok:GridKolonHazirla" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    ''' <summary>
    ''' Unit list for cmbBirim. BIRIMPNTR is the slot number that reaches MiktarHesapla through
    ''' SelectedValue, and BIRIM is the text shown. BarkoddanStokGetir fills it and BarkodTemizle
    ''' empties it.
    ''' </summary>
    Private Sub DatasetTabloHazirlaBirim()
        dsBirim = New DataSet
        dsBirim.Tables.Add("BIRIM")

        With dsBirim.Tables(0)
            .Columns.Add("BIRIMPNTR", Type.GetType("System.Int32")).DefaultValue = 0
            .Columns.Add("BIRIM", Type.GetType("System.String")).DefaultValue = ""
        End With

        With cmbBirim
            .DataSource = dsBirim.Tables(0)
            .DisplayMember = "BIRIM"
            .ValueMember = "BIRIMPNTR"
        End With
    End Sub

    Private Sub DatasetTabloHazirla()
        Try
            ' The view sorts by stock code and then REC NO, and shows only lines whose ordered
            ' quantity is below the delivered one: ordered 8 with delivered 10 is shown, while 10
            ' with 10 is not. The filter ignores KARSILANAN MIKTAR, so editing counted amounts
            ' never hides a line. AllowDelete False stops lines being removed through the grid.
            With dsListe.Tables(0).DefaultView
                .AllowDelete = False
                .Sort = "STOK KODU, REC NO"

                .RowFilter = "[SIPARIS MIKTAR] < [IRSALIYE MIKTAR]"
                grdListe.DataSource = dsListe.Tables(0).DefaultView
            End With
        Catch ex As Exception
            Call MsgBox("Hata! Blok:DatasetTabloHazirla" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    Private Sub DatasetTabloHazirlaIrsaliye()
        Dim objCol() As DataColumn

        Try
            dsIrs = New DataSet
            dsIrs.Tables.Add("IRSALIYE")

            With dsIrs.Tables("IRSALIYE")
                .Columns.Add("IRS REC NO", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("SIP EVRAK SERI", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("SIP EVRAK NO", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("STOK KODU", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("MIKTAR", Type.GetType("System.Double")).DefaultValue = 0.0

                ' The composite key makes each combination of order series, order number and stock
                ' code unique. Adding a second row with the same three values raises a
                ' ConstraintException inside Button_KontrolEt.
                ReDim objCol(2)
                objCol(0) = .Columns("SIP EVRAK SERI")
                objCol(1) = .Columns("SIP EVRAK NO")
                objCol(2) = .Columns("STOK KODU")
                .PrimaryKey = objCol
            End With
        Catch ex As Exception
            Call MsgBox("Hata! Blok:DatasetTabloHazirla" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub

    Private Function DatasetTabloHazirlaStokHar() As Boolean
        Dim tarSunucu As Date
        Dim strseri As String
        Try
            dsDepoFis = New DataSet
            dsDepoFis.Tables.Add("STOKHAR")
            With dsDepoFis.Tables("STOKHAR")

                tarSunucu = ServerTarihi()
                strseri = ""
                ' A ServerTarihi result equal to the Date default is treated as a failed read.
                If tarSunucu = Nothing Then
                    Cursor.Current = Cursors.Default
                    Call MsgBox("Server tarihi okunamadı!", MsgBoxStyle.Critical, "UYARI")
                    Return False
                End If

                ' The series is the two-digit day followed by the two-digit month of the server
                ' date, so 5 March gives "0503".
                strseri = Format(tarSunucu.Day, "0#") & Format(tarSunucu.Month, "0#")

                .Columns.Add("@FIRMANO", Type.GetType("System.Byte")).DefaultValue = pintFirmaNo
                .Columns.Add("@SERI", Type.GetType("System.String")).DefaultValue = strseri
                .Columns.Add("@EVRAKNO", Type.GetType("System.Int32")).DefaultValue = 2
                .Columns.Add("@TIP", Type.GetType("System.Byte")).DefaultValue = 2
                .Columns.Add("@CINS", Type.GetType("System.Byte")).DefaultValue = 6

                .Columns.Add("@NORMALIADE", Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@EVRAKTIP", Type.GetType("System.Byte")).DefaultValue = 2

                .Columns.Add("@HARTARIH", Type.GetType("System.DateTime")).DefaultValue = tarSunucu.Date
                .Columns.Add("@BELGENO", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@BELGETARIHI", Type.GetType("System.DateTime")).DefaultValue = tarSunucu.Date

                ' Both depots default to global parameters, and the date defaults capture the
                ' server date. All of them are read when the check runs, not when the form loads.
                .Columns.Add("@KAYNAKDEPO", Type.GetType("System.Byte")).DefaultValue = pintGnParSipKarsilamaDepo
                .Columns.Add("@HEDEFDEPO", Type.GetType("System.Byte")).DefaultValue = pintGnParSiparisDepo

                .Columns.Add("@ISEMRIKOD", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@SATIRNO", Type.GetType("System.Int32")).DefaultValue = -1
                .Columns.Add("@STOKKODU", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@PARTI", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@LOT", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@MIKTAR", Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@TUTAR", Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@USERNO", Type.GetType("System.Int32")).DefaultValue = pintUserNo
                .Columns.Add("@ACIKLAMA", Type.GetType("System.String")).DefaultValue = ""

                .Columns.Add("@PARSTDIS1", Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@PARSTDIS2", Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@PARSTDIS3", Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@PARSTDIS4", Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@PARSTDIS5", Type.GetType("System.Double")).DefaultValue = 0

                .Columns.Add("@PARGNURT1", Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@PARGNURT2", Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@PARGNURT3", Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@PARGNURT4", Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@PARGNURT5", Type.GetType("System.Double")).DefaultValue = 0

                .Columns.Add("@STDIS1", Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@STDIS2", Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@STDIS3", Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@STDIS4", Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@STDIS5", Type.GetType("System.Double")).DefaultValue = 0

                .Columns.Add("@GNURT1", Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@GNURT2", Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@GNURT3", Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@GNURT4", Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@GNURT5", Type.GetType("System.Double")).DefaultValue = 0

                .Columns.Add("@CARICINS", Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@CARIKODU", Type.GetType("System.String")).DefaultValue = ""

                .Columns.Add("@DVZCINSI", Type.GetType("System.Byte")).DefaultValue = 0

                .Columns.Add("@SIPRECNO", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@FATRECNO", Type.GetType("System.Int32")).DefaultValue = 0

                .Columns.Add("@ODEME", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@GELENDVZCINSI", Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@EXIMKODU", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@FIYATLISTENO", Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@KILITLI", Type.GetType("System.Boolean")).DefaultValue = True
                .Columns.Add("@PLASIYERKODU", Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@ISKONTO1", Type.GetType("System.Double")).DefaultValue = 0.0
                .Columns.Add("@ISKONTO2", Type.GetType("System.Double")).DefaultValue = 0.0
                .Columns.Add("@ISKONTO3", Type.GetType("System.Double")).DefaultValue = 0.0

                .Columns.Add("@DEPOSEVKNEDEN", Type.GetType("System.String")).DefaultValue = ""
            End With
            Return True
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            Call MsgBox("Hata! Blok:DatasetTabloHazirlaStokHar" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try
    End Function

    Private Sub btnKontrolEt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnKontrolEt.Click
        Call Button_KontrolEt(True)
    End Sub

    Private Sub btnSec_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSec.Click
        Call Button_Sec()
    End Sub

    Private Sub btnUygula_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUygula.Click
        Call Button_Uygula(True)
    End Sub

    Private Sub btnEkle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEkle.Click
        Call MiktarEkleCikarGuncelle(0)
    End Sub

    Private Sub btnCikar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCikar.Click
        Call MiktarEkleCikarGuncelle(1)
    End Sub

    Private Sub btnGuncelle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGuncelle.Click
        Call MiktarEkleCikarGuncelle(2)
    End Sub

    Private Sub btnBarkodSil_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBarkodSil.Click
        Call Button_BarkodSil()
    End Sub

    Private Sub btnCikis_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Call Button_Cikis()
    End Sub

    Private Sub Button_BarkodSil()
        Call BarkodTemizle()
    End Sub

    ''' <summary>
    ''' Rebuilds dsIrs and dsDepoFis from every row of dsListe's table. With blnUyar True (the
    ''' Kontrol Et button) it ends by asking whether to apply now; with False (called from
    ''' Button_Uygula) it just enables Uygula. It returns False when the dsDepoFis table cannot be
    ''' built or a counted amount exceeds its ordered amount.
    ''' </summary>
    Private Function Button_KontrolEt(ByVal blnUyar As Boolean) As Boolean
        Dim R, i As Int32
        Dim Arow As DataRow
        Dim BRow As DataRow
        Dim strTumDepolar As String
        Dim objRow As DataRow

        Cursor.Current = Cursors.WaitCursor

        ' Cleared first so a repeated check never keeps rows from an earlier run; the call below
        ' likewise recreates dsDepoFis.
        dsIrs.Tables(0).Rows.Clear()

        strTumDepolar = TumDepolar()

        If DatasetTabloHazirlaStokHar() Then

            ' Walks the table rather than the filtered view, so lines whose ordered quantity is
            ' not below the delivered one are included too.
            For R = 0 To dsListe.Tables(0).Rows.Count - 1

                objRow = dsListe.Tables(0).Rows(R)

                Arow = dsIrs.Tables(0).NewRow
                Arow("IRS REC NO") = objRow("REC NO")
                Arow("SIP EVRAK SERI") = objRow("SIPARIS SERI")
                Arow("SIP EVRAK NO") = objRow("SIPARIS NO")
                Arow("STOK KODU") = objRow("STOK KODU")
                Arow("MIKTAR") = objRow("KARSILANAN MIKTAR")
                dsIrs.Tables(0).Rows.Add(Arow)

                ' Stops at the first line counted above its ordered amount: ordered 8 and counted
                ' 9 asks for 1 to be removed. At that point dsIrs holds only the lines up to this
                ' one, and Uygula stays disabled.
                If objRow("KARSILANAN MIKTAR") > objRow("SIPARIS MIKTAR") Then
                    Cursor.Current = Cursors.Default
                    Call MsgBox(String.Format("{0} kodlu stoktan {1} birim çıkarılmalıdır!", objRow("STOK KODU"), objRow("KARSILANAN MIKTAR") - objRow("SIPARIS MIKTAR")), MsgBoxStyle.Exclamation, "UYARI")
                    Me.btnUygula.Enabled = False
                    Me.grdListe.Focus()
                    Return False
                Else
                    ' Any difference between delivered and counted becomes a dsDepoFis line:
                    ' delivered 10 and counted 7 gives @MIKTAR 3. Equal amounts add nothing.
                    If (objRow("IRSALIYE MIKTAR") - objRow("KARSILANAN MIKTAR")) <> 0 Then
                        BRow = dsDepoFis.Tables(0).NewRow
                        BRow("@STOKKODU") = objRow("STOK KODU")
                        BRow("@MIKTAR") = (objRow("IRSALIYE MIKTAR") - objRow("KARSILANAN MIKTAR"))
                        dsDepoFis.Tables(0).Rows.Add(BRow)
                    End If
                End If
            Next
        Else
            Me.btnUygula.Enabled = False
            Return False
        End If

        If blnUyar Then
            Cursor.Current = Cursors.Default
            ' OK applies at once with blnKontrolEt False, because the tables were just built.
            ' Cancel leaves Uygula disabled, so the check has to be run again before applying.
            If MsgBox("Düzeltmeler uygulansın mı?", MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, "UYGULA") = MsgBoxResult.Ok Then
                Call Button_Uygula(False)
                Return True
            Else
                Me.btnUygula.Enabled = False
                Me.grdListe.Focus()
                Return True
            End If
        End If

        Me.btnUygula.Enabled = True
        Me.grdListe.Focus()
        Cursor.Current = Cursors.Default
        Return True
    End Function

    ''' <summary>
    ''' Makes the grid's current line the stock to edit, reading the barcode and stock code by
    ''' column indexes 0 and 2. Setting txtBarkod.Text does not trigger the Enter-key lookup, so the
    ''' unit list is not reloaded on this path. ListedeVarYok then gathers every line of that stock,
    ''' not only the selected one.
    ''' </summary>
    Private Sub Button_Sec()
        Dim intRow As Int32

        Cursor.Current = Cursors.WaitCursor
        intRow = grdListe.CurrentRowIndex
        ' Leaving automatic mode here, with chkMiktar unchecked below, keeps the quantity panels
        ' visible for manual entry.
        blnMiktarOtomatik = False

        txtBarkod.Text = grdListe.Item(intRow, 0) 'Barkod
        strStokKodu = grdListe.Item(intRow, 2) 'Stok Kodu

        pnlMiktar.Visible = True
        pnlIslemler.Visible = True

        chkMiktar.Checked = False
        txtMiktar.Focus()
        Call ListedeVarYok()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' blnKontrolEt True comes from the Uygula button: it requires the button to be enabled and
    ''' reruns the check without prompting, so the tables match the current counts. False comes from
    ''' the prompt inside the check and skips both steps.
    ''' </summary>
    Private Sub Button_Uygula(ByVal blnKontrolEt As Boolean)
        Dim strMesaj As String = ""
        Dim intResult As Int32
        Dim intDeger As Int32

        If blnKontrolEt And Not Me.btnUygula.Enabled Then
            Exit Sub
        End If

        ' Both checks come before any change, and either one stops the apply here.
        If Not VersiyonKontrol() Then Exit Sub
        If pblnGuncelle Then Exit Sub

        If blnKontrolEt Then
            If Not Button_KontrolEt(False) Then Exit Sub
        End If

        Me.btnUygula.Enabled = False

        Cursor.Current = Cursors.WaitCursor

        ' Makes one update call per document in dsBarkod. Only the first call receives dsIrs and
        ' dsDepoFis; later calls pass Nothing for both.
        For intDeger = 0 To dsBarkod.Tables(0).Rows.Count - 1
            strMesaj = ""
            Try
                If intDeger = 0 Then
                    strMesaj = IrsaliyeSiparisGuncelle(dsIrs, dsDepoFis, dsBarkod.Tables(0).Rows(intDeger).Item("EVRAKSERI"), dsBarkod.Tables(0).Rows(intDeger).Item("EVRAKNO"), pintUserNo)
                Else
                    strMesaj = IrsaliyeSiparisGuncelle(Nothing, Nothing, dsBarkod.Tables(0).Rows(intDeger).Item("EVRAKSERI"), dsBarkod.Tables(0).Rows(intDeger).Item("EVRAKNO"), pintUserNo)
                End If
            Catch ex As Exception
                MsgBox("error: " + ex.Message, MsgBoxStyle.Information, "HATA")
                strMesaj = "Hata: " & ex.Message
            End Try


            ' A result starting with "Hata", including caught exceptions turned into such text,
            ' ends the loop with a message. Calls already made for earlier documents are not
            ' reversed by this method, the form stays open, and Uygula remains disabled.
            If strMesaj.StartsWith("Hata") Then
                Cursor.Current = Cursors.Default
                Call MsgBox("Hata! İşlem iptal edildi." & vbNewLine & "Blok:Button_Uygula" & vbNewLine & strMesaj, MsgBoxStyle.Critical, "HATA")
                Exit Sub
            End If
        Next

        ' Closing with DialogResult OK, as opposed to the Cancel set by Button_Cikis, lets the
        ' caller tell an applied update from an exit.
        If Not strMesaj.StartsWith("Hata") Then
            Cursor.Current = Cursors.Default
            Call MsgBox("İrsaliye güncellendi!", MsgBoxStyle.Information, "BİLGİ")
            DialogResult = System.Windows.Forms.DialogResult.OK
            Close()
        End If
    End Sub

    Private Sub Button_Cikis()
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    ''' <summary>
    ''' bytTur 0 adds the entered quantity to the current counted total, 1 subtracts it, and 2
    ''' replaces the total with it. Validation failures return early and keep the selection for
    ''' another try. Success or an exception clears the selection through BarkodTemizle at Yeni.
    ''' </summary>
    Private Sub MiktarEkleCikarGuncelle(ByVal bytTur As Byte)
        Dim R As Int32
        Dim dblMiktar As Double
        Dim Arow As DataRow
        Dim dblSonuc As Double
        Dim blnVarYok As Boolean

        Cursor.Current = Cursors.WaitCursor

        Try

            If strStokKodu = "" Then Exit Sub

            Cursor.Current = Cursors.WaitCursor


            Try
                ' Text that cannot be parsed counts as zero and is refused below.
                dblMiktar = Convert.ToDouble(txtMiktar.Text)
            Catch ex As Exception
                dblMiktar = 0
            End Try
            ' MiktarHesapla converts the entry using the selected unit slot; FormatNumber rounds
            ' the result to four decimals as text, which is converted back to Double.
            dblMiktar = FormatNumber(MiktarHesapla(strStokKodu, cmbBirim.SelectedValue, dblMiktar), 4)

            If dblMiktar = 0 Then
                Cursor.Current = Cursors.Default
                Call MsgBox("Miktar sıfır olamaz!", MsgBoxStyle.Exclamation, "UYARI")
                Exit Sub
            End If

            Select Case bytTur
                Case 0 'Ekle
                    dblSonuc = dblKarsilananMiktar + dblMiktar
                Case 1 'Çıkar
                    dblSonuc = dblKarsilananMiktar - dblMiktar
                Case 2 'Güncelle
                    dblSonuc = dblMiktar
            End Select

            ' With a counted total of 4, subtracting 5 gives -1 and is refused.
            If dblSonuc < 0 Then
                Cursor.Current = Cursors.Default
                Call MsgBox("Çıkılan toplam miktar okutulan miktardan fazla olamaz!", MsgBoxStyle.Exclamation, "UYARI")
                txtMiktar.Focus()
                Exit Sub
            End If

            ' The new total must stay strictly below the delivered total. With delivered 10 and
            ' counted 4, adding 6 gives 10 and is refused, while adding 5 gives 9 and is accepted.
            If dblSonuc >= dblIrsaliyeMiktar Then
                Cursor.Current = Cursors.Default
                Call MsgBox("Girilen toplam miktar irsaliye miktarından fazla olamaz!", MsgBoxStyle.Exclamation, "UYARI")
                txtMiktar.Focus()
                Exit Sub
            End If

            ' Spreads the new counted total over the matching rows in table order. Each row is
            ' filled up to its delivered quantity, the rest goes on the first row not filled up,
            ' and later rows get zero. Example: rows delivered 6 and 4 with a new total of 8 give
            ' the first row 6 and the second 2. With a single row the whole total goes there.
            If Not objSatir Is Nothing Then
                For R = 0 To objSatir.GetUpperBound(0)
                    Arow = objSatir(R)
                    If dblSonuc > Arow.Item("IRSALIYE MIKTAR") And objSatir.GetLength(0) > 1 Then
                        dblSonuc = dblSonuc - Arow.Item("IRSALIYE MIKTAR")
                        Arow.Item("KARSILANAN MIKTAR") = Arow.Item("IRSALIYE MIKTAR")
                    Else
                        Arow.Item("KARSILANAN MIKTAR") = dblSonuc
                        dblSonuc = 0
                    End If
                Next

                ' Skips the not-found message and goes to Yeni, which resets the selection after
                ' the update.
                GoTo Yeni
            End If

            ' Reached when objSatir is Nothing, meaning no stock lines were gathered for the
            ' current code.
            Cursor.Current = Cursors.Default
            Call MsgBox("Stok bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            Call BarkodTemizle()
            Exit Sub
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            Call MsgBox("Hata! Blok:MiktarEkleCikarGuncelle" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
Yeni:
        BarkodTemizle()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Returns the form to waiting for a scan. It clears the selected stock, its rows and totals,
    ''' and the unit list, resets the quantity to "1", disables the edit buttons and Sec, and
    ''' unselects the grid row. Because strStokKodu becomes empty, callers can detect a failed
    ''' lookup by testing it.
    ''' </summary>
    Private Sub BarkodTemizle()
        objSatir = Nothing
        dblIrsaliyeMiktar = 0
        dblKarsilananMiktar = 0
        dblSiparisMiktar = 0
        lblOncekiMiktar.Text = ""

        intBirimPntr = 0
        dsBirim.Tables(0).Rows.Clear()
        strBarkod = ""
        strStokKodu = ""
        strStokAdi = ""

        txtMiktar.Text = "1"
        txtBarkod.Text = ""

        pnlMiktar.Enabled = False

        pnlMiktar.Visible = Not blnMiktarOtomatik '"Miktar otomatik eklensin" kontrolü seçili değilse görünür yap
        pnlIslemler.Visible = Not blnMiktarOtomatik '"Miktar otomatik eklensin" kontrolü seçili değilse görünür yap

        Me.btnEkle.Enabled = False
        Me.btnCikar.Enabled = False
        Me.btnSec.Enabled = False
        Me.btnGuncelle.Enabled = False
        If grdListe.CurrentRowIndex > -1 Then
            grdListe.UnSelect(grdListe.CurrentRowIndex)
        End If
        txtBarkod.Focus()
    End Sub

    ''' <summary>
    ''' Resets the header fields and panels when the form loads. The version and pblnGuncelle checks
    ''' come first, and if either stops it, nothing below runs.
    ''' </summary>
    Private Sub Temizle()
        Dim tarSunucu As Date

        If Not VersiyonKontrol() Then Exit Sub
        If pblnGuncelle Then Exit Sub

        dsIrs.Tables(0).Rows.Clear()

        tarSunucu = ServerTarihi()
        ' Close does not end this method, so the fields below are still set.
        If tarSunucu = Nothing Then
            Me.Close()
        Else
            tarSunucu = tarSunucu.Date
        End If
        'MUAL DEĞERLERİ
        txtIrsCariKodu.Text = ""
        txtIrsCariAdi.Text = ""
        txtIrsNo.Text = ""

        txtIrsTarihi.Text = tarSunucu.Date
        txtIrsDepo.Text = ""
        txtIrsDovizCinsi.Text = ""

        pnlListeyeEkle.Enabled = False

        pnlIslemler.Visible = True
        pnlMiktar.Visible = True
        pnlBarkod.Visible = True

        TabControl1.SelectedIndex = 0

        'MAL İZLEME
        BarkodTemizle()

    End Sub

    ''' <summary>
    ''' Looks up txtBarkod through the web service procedure. On a hit it sets strBarkod,
    ''' strStokKodu and strStokAdi from the first returned row and loads the unit list. strStokKodu
    ''' is cleared before the call, and the null, empty and caught-exception paths all end in
    ''' BarkodTemizle, so a failed lookup leaves it empty.
    ''' </summary>
    Private Sub BarkoddanStokGetir()
        Dim objDs As DataSet
        Dim intD As Int32
        Dim Arow As DataRow

        strStokKodu = ""
        strBarkod = ""
        dsBirim.Tables(0).Rows.Clear()

        Dim intFonk As String = "@BARKOD"
        Dim Ara(0) As Object
        Ara(0) = txtBarkod.Text
        objDs = WebServisIslem(0, "sp_EB_BarkoddanStokSec", intFonk, Ara)

        If objDs Is Nothing Then GoTo Hata


        If objDs.Tables(0).Rows.Count > 0 Then
            Try
                With objDs.Tables(0).Rows(0)
                    strBarkod = txtBarkod.Text.Trim
                    strStokKodu = .Item("STOK KODU")
                    strStokAdi = .Item("STOK ADI")

                    ' Each non-blank BIRIM1 to BIRIM4 becomes a unit row whose BIRIMPNTR is its
                    ' slot number, so gaps are kept: units only in slots 1 and 3 give rows 1 and
                    ' 3.
                    For intD = 1 To 4
                        If .Item("BIRIM" & intD.ToString).ToString.Trim <> "" Then
                            Arow = dsBirim.Tables(0).NewRow
                            Arow.Item("BIRIMPNTR") = intD
                            Arow.Item("BIRIM") = .Item("BIRIM" & intD.ToString)
                            dsBirim.Tables(0).Rows.Add(Arow)
                        End If
                    Next

                    intBirimPntr = .Item("BIRIM PNTR")
                    ' A stored default slot of 0 is treated as slot 1.
                    If intBirimPntr = 0 Then intBirimPntr = 1

                    cmbBirim.SelectedValue = intBirimPntr
                    pnlMiktar.Enabled = Not blnMiktarOtomatik 'Miktar otomatik ekleniyorsa miktar kontrollerini disable et
                End With
            Catch ex As Exception
                Call MsgBox("Hata! Blok:BarkoddanStokGetir" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
                GoTo Hata
            End Try
        Else
            Call MsgBox("Stok bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            GoTo Hata
        End If

        Exit Sub
Hata:
        Call BarkodTemizle()
    End Sub

    ''' <summary>
    ''' Gathers every row of dsListe's table with the current stock code into objSatir, in table
    ''' order rather than the grid's sorted order, and sums their quantities. For example, two lines
    ''' delivered 6 and 4 and counted 5 and 0 give delivered 10 and counted 5. On a hit it shows the
    ''' counted total and enables btnEkle, btnCikar and btnGuncelle; otherwise it warns and resets
    ''' through BarkodTemizle.
    ''' </summary>
    Private Function ListedeVarYok() As Boolean
        Dim blnDurum As Boolean
        Dim blnVeri As Boolean
        Dim R, intIndis As Int32
        Dim Arow As DataRow

        pnlIslemler.Enabled = True

        blnDurum = False
        blnVeri = False
        intIndis = -1
        ' The previous selection is dropped first, so a new stock never inherits rows or totals.
        objSatir = Nothing
        dblIrsaliyeMiktar = 0
        dblKarsilananMiktar = 0
        dblSiparisMiktar = 0

        For R = 0 To dsListe.Tables(0).Rows.Count - 1
            Arow = dsListe.Tables(0).Rows(R)

            If Arow.Item("STOK KODU") = strStokKodu Then
                intIndis = intIndis + 1
                ' ReDim Preserve grows the array by one per match and keeps the earlier entries.
                ReDim Preserve objSatir(intIndis)
                objSatir(intIndis) = dsListe.Tables(0).Rows(R)
                blnDurum = True
                ' Adds onto the running totals, which are zeroed before the loop.
                dblIrsaliyeMiktar = dblIrsaliyeMiktar + Arow.Item("IRSALIYE MIKTAR")
                dblKarsilananMiktar = dblKarsilananMiktar + Arow.Item("KARSILANAN MIKTAR")
                dblSiparisMiktar = dblSiparisMiktar + Arow.Item("SIPARIS MIKTAR")
            End If
        Next

        If blnDurum Then
            lblOncekiMiktar.Text = String.Format("{0}", FormatNumber(dblKarsilananMiktar, 2))
            Me.btnEkle.Enabled = True
            Me.btnGuncelle.Enabled = True
            Me.btnCikar.Enabled = True
            txtMiktar.Text = "1"
            pnlMiktar.Enabled = True
            txtMiktar.Focus()
            Return True
        Else
            Call MsgBox("Okutulan stok listesinde yok!", MsgBoxStyle.Exclamation, "UYARI")
            Call BarkodTemizle()
            Return False
        End If
    End Function

    ''' <summary>
    ''' Fills the header fields from the first row of dsListe's table, storing the depot and
    ''' currency codes in the Tag of their text boxes. With no rows, the fields keep Temizle's
    ''' values. It then enables the add panel, switches to the second tab and returns True.
    ''' </summary>
    Private Function FarklariGetir() As Boolean
        Dim Arow As DataRow

        If dsListe.Tables(0).Rows.Count > 0 Then
            Arow = dsListe.Tables(0).Rows(0)

            txtIrsNo.Text = Arow.Item("IRSALIYE SERI") & " - " & Arow.Item("IRSALIYE NO")
            txtIrsCariAdi.Text = Arow.Item("CARI ADI")
            txtIrsCariKodu.Text = Arow.Item("CARI KODU")
            txtIrsDepo.Text = Arow.Item("DEPO ADI")
            txtIrsDepo.Tag = Arow.Item("DEPO NO")
            txtIrsDovizCinsi.Text = Arow.Item("DOVIZ ADI")
            txtIrsDovizCinsi.Tag = Arow.Item("DOVIZ CINSI")
            txtIrsTarihi.Text = Format(Arow.Item("TARIH"), "dd.MM.yyyy")

        End If

        pnlListeyeEkle.Enabled = True
        TabControl1.SelectedIndex = 1

        Return True
    End Function

    Private Sub chkMiktar_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMiktar.CheckedChanged
        ' Hiding both panels in automatic mode leaves the barcode box as the only input; each scan
        ' then subtracts a quantity of 1.
        blnMiktarOtomatik = chkMiktar.Checked
        pnlIslemler.Visible = Not blnMiktarOtomatik '"Miktar otomatik eklensin" kontrolü seçili değilse görünür yap
        pnlMiktar.Visible = Not blnMiktarOtomatik
        txtBarkod.Focus()
    End Sub

    'BARKOD TEXTBOXU
    Private Sub txtBarkod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBarkod.KeyDown
        ' Enter with "0" clears the selection, and any length other than 13 is ignored. A
        ' 13-character code is looked up and checked against the list. In automatic mode it is
        ' then subtracted at once, using the "1" that ListedeVarYok puts in txtMiktar.
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            If txtBarkod.Text = "0" Then
                Call BarkodTemizle()
                Exit Sub
            End If

            If txtBarkod.TextLength = 13 Then
                Call BarkoddanStokGetir()
                If strStokKodu = "" Then Exit Sub
                'Şimdi varmı listede yokmu bakmak lazım
                If ListedeVarYok() Then
                    If blnMiktarOtomatik Then
                        Call MiktarEkleCikarGuncelle(1)
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub txtBarkod_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBarkod.TextChanged
    End Sub

    'MİKTAR TEXTBOXU
    Private Sub txtMiktar_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.GotFocus
        ' Selecting the whole text makes the next key replace the old quantity.
        txtMiktar.Select(0, txtMiktar.TextLength)
        inputPanel1.Enabled = Not chkMiktar.Checked 'Miktar otomatik ekleniyorsa klavye gösterme

    End Sub

    Private Sub txtMiktar_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMiktar.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Enter
                ' Enter subtracts, as a scan does in automatic mode, without checking btnCikar;
                ' only F1 and F2 check their buttons first.
                Call MiktarEkleCikarGuncelle(1)
            Case Windows.Forms.Keys.Escape
                inputPanel1.Enabled = Not inputPanel1.Enabled
            Case Windows.Forms.Keys.F1
                If btnEkle.Enabled Then
                    Call MiktarEkleCikarGuncelle(0)
                End If
            Case Windows.Forms.Keys.F2
                If btnGuncelle.Enabled Then
                    Call MiktarEkleCikarGuncelle(2)
                End If
        End Select
    End Sub

    Private Sub txtMiktar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMiktar.KeyPress
        ' Keys for which RestrictTxtDecimal returns True are discarded before they reach the text.
        e.Handled = RestrictTxtDecimal(Asc(e.KeyChar))
    End Sub

    Private Sub txtMiktar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.LostFocus
        inputPanel1.Enabled = False
    End Sub

    Private Sub txtMiktar_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMiktar.TextChanged
        ' Normalises the quantity text, then enables btnEkle and btnCikar only when a stock is
        ' selected and the text parses to more than zero. Each assignment to Text raises this
        ' handler again, and that nested run sees the corrected value.
        With txtMiktar
            ' Empty text or a lone comma becomes "1", selected so the next key replaces it.
            If .TextLength = 0 Or .Text = "," Then
                .Text = "1"
                .Select(0, 1)
            End If

            ' "05" becomes "5" with the caret after it; "0,5" is left alone because it contains a
            ' comma.
            If .Text.IndexOf(",") < 0 And .TextLength = 2 And .Text.StartsWith("0") Then 'Tam sayı bekleniyor.
                .Text = .Text.Substring(1)
                .Select(1, 0)
            End If

            ' A second comma is removed by dropping the last character: "1,5," becomes "1,5".
            If .Text.IndexOf(",") <> .Text.LastIndexOf(",") Then
                .Text = .Text.Substring(0, Len(.Text) - 1)
                .Select(.TextLength, 0)
            End If

            Dim dblMiktar As Double = 0
            Me.btnEkle.Enabled = False
            Me.btnCikar.Enabled = False
            If strStokKodu = "" Then Exit Sub

            Try
                dblMiktar = Convert.ToDouble(.Text)
                If dblMiktar > 0 Then
                    Me.btnEkle.Enabled = True
                    Me.btnCikar.Enabled = True
                End If
            Catch ex As Exception

            End Try
        End With
    End Sub

    'CHEKC BOX MİKTAR OTOMATİK
    Private Sub chkMiktar_Keydown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkMiktar.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            ' Changing Checked raises CheckedChanged, which updates blnMiktarOtomatik and the
            ' panels.
            chkMiktar.Checked = Not chkMiktar.Checked
        End If
    End Sub

    'İRSALİYE BİRİM COMBO
    Private Sub cmbBirim_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbBirim.KeyDown
        ' Uses the same keys as the quantity box, so the unit can be changed and the entry
        ' confirmed without leaving the combo.
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Enter
                Call MiktarEkleCikarGuncelle(1)
            Case Windows.Forms.Keys.Escape
                inputPanel1.Enabled = Not inputPanel1.Enabled
            Case Windows.Forms.Keys.F1
                If btnEkle.Enabled Then
                    Call MiktarEkleCikarGuncelle(0)
                End If
            Case Windows.Forms.Keys.F2
                If btnGuncelle.Enabled Then
                    Call MiktarEkleCikarGuncelle(2)
                End If
        End Select
    End Sub

    'LİSTE GRİD
    Private Sub grdListe_CurrentCellChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdListe.CurrentCellChanged
        ' Highlights the whole current row and enables Sec once the user moves in the grid;
        ' BarkodTemizle disables Sec again.
        grdListe.Select(grdListe.CurrentCell.RowNumber)
        Me.btnSec.Enabled = True
    End Sub

    Private Sub grdListe_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdListe.KeyDown
        ' Enter on a current row acts like Sec.
        If e.KeyCode = Windows.Forms.Keys.Enter AndAlso grdListe.CurrentRowIndex > -1 Then
            Call Button_Sec()
        End If
    End Sub

    'SEKMELER
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged

        ' Only the third tab moves the focus, to the barcode box.
        Select Case TabControl1.SelectedIndex
            Case 2
                txtBarkod.Focus()
        End Select

    End Sub

End Class
End Namespace
