' Lets a user build a document of stock lines by scanning barcodes, then save, print or delete it
' through remote stored-procedure calls made via WebServisIslem, IrsaliyeKaydet and
' SiparisIrsaliyeSil. Load fills the lookup combos and builds local DataSets: dsListe holds the
' on-screen lines keyed by stock code, dsBirim the units of the current item, and dsStokHar, dsSip
' and dsStokHarSil are parameter tables whose column names carry the "@" prefix of
' stored-procedure parameters. A scan runs BarkoddanStokGetir, then ListedeVarYok, then
' ListeyeEkle or Button_Cikar. The shared field dr points at the existing list row or at a new
' detached one, and BarkodTemizle resets that state afterwards. Saving runs the header checks and
' KayitVarKontrol, then StokHarHazirlik fills the parameter tables before IrsaliyeKaydet is
' called.
Imports System.Data.SqlServerCe
Imports System.Web.Services.Protocols



Namespace TORTALIX
Public Class frm_MalKabul

    ''' <summary>
    ''' Set by the caller before the form is shown; when pintEvrakNo is above zero, Load copies both
    ''' into the header boxes and opens that document with EvrakGetir.
    ''' </summary>
    Public pstrEvrakSeri As String = ""
    Public pintEvrakNo As Integer = 0

    ''' <summary>
    ''' Grid source. EvrakGetir replaces it with the server result, so after a load its columns are
    ''' whatever the stored procedure returns rather than those built in DatasetTabloHazirla.
    ''' </summary>
    Private dsListe As DataSet
    ''' <summary>
    ''' One row per list line, filled by StokHarHazirlik and passed to IrsaliyeKaydet; column names
    ''' match the stored-procedure parameter names.
    ''' </summary>
    Private dsStokHar As DataSet
    ''' <summary>
    ''' Holds the single key row that identifies the document for SiparisIrsaliyeSil.
    ''' </summary>
    Private dsStokHarSil As DataSet
    ''' <summary>
    ''' Units of the currently scanned item, bound to cmbBirim; its BIRIMPNTR values 1 to 4 are
    ''' passed to MiktarHesapla.
    ''' </summary>
    Private dsBirim As DataSet
    ''' <summary>
    ''' Order-line rows (record number and new delivered quantity) built by SipTeslimHazirlik and
    ''' sent along with a save or a delete.
    ''' </summary>
    Private dsSip As DataSet

    ''' <summary>
    ''' Filled from the account dialog; the save and check paths read txtCariKodu.Text instead.
    ''' </summary>
    Private strCariKodu As String = ""
    ''' <summary>
    ''' Written into SATIR NO of every new list row; within this form it only holds -1, and the
    ''' saved line number comes from the loop counter in StokHarHazirlik.
    ''' </summary>
    Private intSatirNo As Integer = -1
    Private intEvrakSiraNo As Integer = 0
    ''' <summary>
    ''' Unit pointer of the scanned item, 1 to 4; BarkoddanStokGetir turns a stored 0 into 1.
    ''' </summary>
    Private intBirimPntr As Integer = 0
    ''' <summary>
    ''' Per-scan state. An empty strStokKodu means no item is selected, and the add, subtract and
    ''' TextChanged paths stop early on it.
    ''' </summary>
    Private strStokKodu As String = ""
    Private strBarkod As String = ""
    Private strStokAdi As String = ""
    ''' <summary>
    ''' Mirrors chkMiktar. When True, a scan adds the quantity from txtMiktar at once, without the
    ''' user pressing add.
    ''' </summary>
    Private blnMiktarOtomatik As Boolean = False
    ''' <summary>
    ''' Shared between the scan steps: ListedeVarYok points it at the found list row or at a new
    ''' detached row, and ListeyeEkle, Button_Cikar and Button_SatirSil work on it. BarkodTemizle
    ''' sets it to Nothing, so those steps need a fresh lookup first.
    ''' </summary>
    Private dr As DataRow

    ''' <summary>
    ''' True until the document is saved or loaded. Its negation goes to IrsaliyeKaydet as the
    ''' update flag, and it switches KayitVarKontrol between a duplicate check and a FATURA NO
    ''' check.
    ''' </summary>
    Private blnYeniKayit As Boolean = True
    ''' <summary>
    ''' Set when the loaded document has FATURA NO above zero; it keeps the save, delete and
    ''' row-select controls disabled.
    ''' </summary>
    Private blnFaturalasmis As Boolean = False

#Region "Form Olayları"
    Private Sub frm_MalKabul_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.F3
                Button_Cikis()
        End Select
    End Sub
    ''' <summary>
    ''' Order matters. Grid styles are set before binding. A failed currency fill closes the form.
    ''' All tables must exist before Temizle, because Temizle clears dsListe and BarkodTemizle
    ''' clears dsBirim and reads dsListe. EvrakGetir runs last so it can overwrite the cleared
    ''' header.
    ''' </summary>
    Private Sub frm_MalKabul_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GridKolonHazirla()
        KullaniciParametreAl()
        If ComboDovizDoldur() = False Then
            Me.Close()
            Exit Sub
        End If
        ComboDepoDoldur()
        ComboOdemePlaniDoldur()
        DatasetTabloHazirla()
        DatasetTabloHazirlaBirim()
        DatasetTabloHazirlaStokHar()
        DatasetTabloHazirlaSipTeslim()
        DatasetTabloHazirlaStokHarSil()
        Temizle()
        If pintEvrakNo > 0 Then
            txtEvrakSeri.Text = pstrEvrakSeri
            txtEvrakNo.Text = pintEvrakNo
            Me.EvrakGetir()
        End If
    End Sub
    ''' <summary>
    ''' Loads the payment plans and puts two fixed choices in front of them. Index 0 (value -1) and
    ''' index 1 (value 0) are read by position in OdemePlaniKontrol, StokHarHazirlik and
    ''' cmbOdeme_SelectedIndexChanged, so the server rows start at index 2.
    ''' </summary>
    Private Sub ComboOdemePlaniDoldur()
        Dim drTumu, drGun As DataRow

        Dim dsS As DataSet

        Dim pstrSpAdi, pstrParamAdi As String
        Dim pParams(0) As Object

        pstrSpAdi = "sp_EB_OdemePlaniSec"
        pstrParamAdi = "@KOD"
        pParams(0) = ""

        cmbOdeme.Items.Clear()
        dsS = WebServisIslem(0, pstrSpAdi, pstrParamAdi, pParams)

        ' Columns are filled by position, so the result must have at least three columns, with the
        ' third and first matching DisplayMember ADI and ValueMember NO set below.
        drTumu = dsS.Tables(0).NewRow()
        drTumu(0) = -1
        drTumu(1) = ""
        drTumu(2) = "PEŞİN"
        dsS.Tables(0).Rows.InsertAt(drTumu, 0)

        drGun = dsS.Tables(0).NewRow()
        drGun(0) = 0
        drGun(1) = ""
        drGun(2) = "GÜN"
        dsS.Tables(0).Rows.InsertAt(drGun, 1)

        cmbOdeme.DataSource = dsS.Tables(0)
        cmbOdeme.DisplayMember = "ADI"
        cmbOdeme.ValueMember = "NO"

        cmbOdeme.SelectedIndex = 0

    End Sub
    Private Sub DatasetTabloHazirlaBirim()
        dsBirim = New DataSet
        dsBirim.Tables.Add("BIRIM")
        With dsBirim.Tables(0)
            ' DefaultValue is set on the DataColumn returned by Columns.Add, so new rows start
            ' with 0 and an empty string.
            .Columns.Add("BIRIMPNTR", System.Type.GetType("System.Int32")).DefaultValue = 0
            .Columns.Add("BIRIM", System.Type.GetType("System.String")).DefaultValue = ""
        End With

        cmbBirim.DataSource = dsBirim.Tables(0)
        cmbBirim.DisplayMember = "BIRIM"
        cmbBirim.ValueMember = "BIRIMPNTR"
    End Sub
    ''' <summary>
    ''' Builds the empty local table behind the grid; the column names must match the grid style
    ''' mappings and the names read in the add, subtract and save code.
    ''' </summary>
    Private Sub DatasetTabloHazirla()
        Try
            Dim dv As DataView
            dsListe = New DataSet
            dsListe.Tables.Add("IRSALIYE")
            With dsListe.Tables("IRSALIYE")
                .Columns.Add("SATIR NO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("BARKOD", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("STOK KODU", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("STOK ADI", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("MIKTAR", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("REC NO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("SIPARIS MIKTAR", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("KARSILANAN MIKTAR", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("BIRIM FIYAT", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("VERGI", System.Type.GetType("System.Double")).DefaultValue = 0

                ' A primary key on STOK KODU makes Rows.Contains and Rows.Find work, and keeps
                ' each stock code in at most one row. A repeated scan is merged into the existing
                ' row, because a second Rows.Add with the same code would throw a
                ' ConstraintException.
                Dim columns(0) As DataColumn
                columns(0) = .Columns("STOK KODU")
                .PrimaryKey = columns
            End With

            dv = dsListe.Tables(0).DefaultView
            ' Grid users cannot delete rows directly; removal goes through Button_SatirSil.
            dv.AllowDelete = False
            grdListe.DataSource = dv
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirla" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub
    Private Sub DatasetTabloHazirlaStokHar()
        Try
            dsStokHar = New DataSet
            dsStokHar.Tables.Add("STOKHAR")
            With dsStokHar.Tables("STOKHAR")
                .Columns.Add("@FIRMANO", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@SERI", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@EVRAKNO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@TIP", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@CINS", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@NORMALIADE", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@EVRAKTIP", System.Type.GetType("System.Byte")).DefaultValue = 0
                ' No default for the date columns; StokHarHazirlik sets both explicitly.
                .Columns.Add("@HARTARIH", System.Type.GetType("System.DateTime"))
                .Columns.Add("@BELGENO", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@BELGETARIHI", System.Type.GetType("System.DateTime"))
                .Columns.Add("@KAYNAKDEPO", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@HEDEFDEPO", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@ISEMRIKOD", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@SATIRNO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@STOKKODU", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@PARTI", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@LOT", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@MIKTAR", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@TUTAR", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@USERNO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@ACIKLAMA", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@CARICINS", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@CARIKODU", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@DVZCINSI", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@SIPRECNO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@FATRECNO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@ODEME", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@VERGI", System.Type.GetType("System.Double")).DefaultValue = 0
            End With
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlaStokHar" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub
    ''' <summary>
    ''' DatasetTabloHazirlaSipTeslim is also called before a delete, and it replaces dsSip with a
    ''' new empty DataSet.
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
            MsgBox("Hata! Blok:DatasetTabloHazirla" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub
    ''' <summary>
    ''' Only the seven key columns are needed to identify the document being deleted.
    ''' </summary>
    Private Sub DatasetTabloHazirlaStokHarSil()
        Try
            dsStokHarSil = New DataSet
            dsStokHarSil.Tables.Add("STOKHAR")
            With dsStokHarSil.Tables("STOKHAR")
                .Columns.Add("@FIRMANO", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@SERI", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@EVRAKNO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@TIP", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@CINS", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@NORMALIADE", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@EVRAKTIP", System.Type.GetType("System.Byte")).DefaultValue = 0
            End With
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlaStokHarSil" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub
    ''' <summary>
    ''' Column order matters: Button_Sec reads grid column 0 as the barcode and column 1 as the
    ''' stock code. The barcode column has width 0, so it is hidden but still indexed. The other
    ''' widths are 40, 25 and 25 percent of the grid width; for example, a 240-pixel grid gives 96,
    ''' 60 and 60.
    ''' </summary>
    Private Sub GridKolonHazirla()
        Try
            Dim clrAlternate As Color = pclrAlternate
            Dim datagridtextboxcolumnbarkod, datagridtextboxcolumnstokkodu As DataGridCustomColumns.DataGridCustomTextBoxColumn
            Dim datagridtextboxcolumnstokadi, datagridtextboxcolumnmiktar As DataGridCustomColumns.DataGridCustomTextBoxColumn

            grdTableStyle.GridColumnStyles.Clear()


            datagridtextboxcolumnbarkod = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With datagridtextboxcolumnbarkod
                .Owner = grdListe
                .HeaderText = "Barkod"
                .MappingName = "BARKOD"
                .Width = 0
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(datagridtextboxcolumnbarkod)

            datagridtextboxcolumnstokkodu = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With datagridtextboxcolumnstokkodu
                .Owner = grdListe
                .HeaderText = "Kodu"
                .MappingName = "STOK KODU"
                .Width = grdListe.Width * 40 / 100
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(datagridtextboxcolumnstokkodu)

            datagridtextboxcolumnstokadi = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With datagridtextboxcolumnstokadi
                .Owner = grdListe
                .HeaderText = "Adı"
                .MappingName = "STOK ADI"
                .Width = grdListe.Width * 25 / 100
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(datagridtextboxcolumnstokadi)


            datagridtextboxcolumnmiktar = New DataGridCustomColumns.DataGridCustomTextBoxColumn
            With datagridtextboxcolumnmiktar
                .Owner = grdListe
                .HeaderText = "Miktar"
                .MappingName = "MIKTAR"
                .Format = "#,##0.00"
                .Width = grdListe.Width * 25 / 100
                .Alignment = HorizontalAlignment.Right
                .AlternatingBackColor = clrAlternate
                .ReadOnly = True
            End With
            grdTableStyle.GridColumnStyles.Add(datagridtextboxcolumnmiktar)

            ' Must equal the table name; EvrakGetir renames the server table to IRSALIYE so this
            ' style still applies after a load.
            grdTableStyle.MappingName = "IRSALIYE"

        Catch ex As Exception
            MsgBox("Hata! Blok:GridKolonHazirla" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try

    End Sub
    ''' <summary>
    ''' Leaves nothing selected; Temizle later picks the first depot when there is one.
    ''' </summary>
    Private Sub ComboDepoDoldur()
        Dim dsD As DataSet
        Dim pstrSpAdi, pstrParamAdi As String
        Dim pParams(0) As Object

        pstrSpAdi = "sp_EB_DepoSecNodan"
        pstrParamAdi = "@DEPOLAR"
        pParams(0) = ""

        cmbDepo.DataSource = Nothing

        Try
            dsD = WebServisIslem(0, pstrSpAdi, pstrParamAdi, pParams)

            If Not dsD Is Nothing Then

                cmbDepo.DataSource = dsD.Tables(0)
                cmbDepo.DisplayMember = "DEPO ADI"
                cmbDepo.ValueMember = "DEPO NO"
                cmbDepo.SelectedIndex = -1
            End If
        Catch ex As Exception
            MsgBox("Hata! Blok:ComboDepoDoldur" & vbNewLine & "Mesaj:" & ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Calls the currency procedure once for each code from 0 to 20 and adds an item for every code
    ''' that returns a row. Item position is used elsewhere as the currency code (StokHarHazirlik,
    ''' EvrakGetir, Button_Cari), so positions and codes stay aligned only while the returned codes
    ''' run without gaps from 0. Any Nothing result returns False, and Load then closes the form.
    ''' </summary>
    Private Function ComboDovizDoldur() As Boolean
        Dim dsD As DataSet
        Dim pstrSpAdi, pstrParamAdi As String
        Dim pParams(0) As Object
        Dim c As Integer = 0

        pstrSpAdi = "sp_EB_DovizGetir"
        pstrParamAdi = "@DNO"
        c = 0

        For c = 0 To 20
            pParams(0) = c
            dsD = WebServisIslem(0, pstrSpAdi, pstrParamAdi, pParams)

            If Not dsD Is Nothing Then
                If dsD.Tables(0).Rows.Count > 0 Then

                    cmbDoviz.Items.Add(dsD.Tables(0).Rows(0).Item("Sembol") & " " & dsD.Tables(0).Rows(0).Item("Adi"))
                End If
            Else
                cmbDoviz.DataSource = Nothing
                Return False
            End If
        Next
        Return True
    End Function
#End Region

#Region "Barkod Okuma"
    ''' <summary>
    ''' Attached to txtOdemeGun.KeyPress, so the day-count box accepts only what RestrictTxtNumeric
    ''' allows.
    ''' </summary>
    Private Sub txtBarkod_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOdemeGun.KeyPress
        e.Handled = RestrictTxtNumeric(Asc(e.KeyChar))
    End Sub
    Private Sub txtMiktar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMiktar.KeyPress
        e.Handled = RestrictTxtDecimal(Asc(e.KeyChar))
    End Sub
    ''' <summary>
    ''' Enter looks up the typed barcode; an unknown code leaves strStokKodu empty and stops here.
    ''' In automatic mode ListedeVarYok has just reset txtMiktar to "1", so each scan adds one of
    ''' the selected unit.
    ''' </summary>
    Private Sub txtBarkod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBarkod.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Me.BarkoddanStokGetir()
                If strStokKodu = "" Then
                    Exit Sub
                End If

                ListedeVarYok()
                If blnMiktarOtomatik = True Then
                    ListeyeEkle()
                End If

        End Select
    End Sub
    ''' <summary>
    ''' Clears the code first so that any failure leaves strStokKodu empty for the caller's check.
    ''' On success it fills the unit list and returns early. When no row is found, or the call
    ''' throws, control reaches BarkodTemizle at the end; a Nothing result also clears, but shows no
    ''' message.
    ''' </summary>
    Private Sub BarkoddanStokGetir()
        strStokKodu = ""
        strBarkod = ""

        Dim dsD As DataSet
        Dim pstrSpAdi, pstrParamAdi As String
        Dim pParams(0) As Object
        pstrSpAdi = "sp_EB_BarkoddanStokSec"
        pstrParamAdi = "@BARKOD"

        pParams(0) = txtBarkod.Text

        dsD = WebServisIslem(0, pstrSpAdi, pstrParamAdi, pParams)
        If Not dsD Is Nothing Then
            If dsD.Tables(0).Rows.Count > 0 Then
                With dsD.Tables(0).Rows(0)
                    Dim intC As Integer
                    Dim dr As DataRow
                    Try
                        strBarkod = txtBarkod.Text.Trim
                        strStokKodu = .Item("STOK KODU")
                        strStokAdi = .Item("STOK ADI")

                        ' Each non-blank BIRIM1 to BIRIM4 becomes a unit row whose pointer is its
                        ' suffix; for example, blank BIRIM2 and BIRIM3 give pointers 1 and 4 only.
                        For intC = 1 To 4
                            If .Item("BIRIM" & intC.ToString).ToString.Trim <> "" Then
                                dr = dsBirim.Tables(0).NewRow
                                dr("BIRIMPNTR") = intC
                                dr("BIRIM") = .Item("BIRIM" & intC.ToString)
                                dsBirim.Tables(0).Rows.Add(dr)
                            End If
                        Next
                        ' A stored pointer of 0 falls back to the first unit before it selects the
                        ' combo entry.
                        intBirimPntr = CInt(.Item("BIRIM PNTR"))
                        If intBirimPntr = 0 Then
                            intBirimPntr = 1
                        End If
                        cmbBirim.SelectedValue = intBirimPntr

                        ' The quantity panel is usable only in manual mode; in automatic mode the
                        ' scan handler adds straight away.
                        pnlMiktar.Enabled = (blnMiktarOtomatik = False)
                        ' Skips the BarkodTemizle call at the end, which only the failure paths
                        ' reach.
                        Exit Sub

                    Catch ex As Exception
                        MsgBox("Hata! Blok:BarkoddanStokGetir" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
                    End Try
                End With


            Else
                MsgBox("Stok bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
            End If
        End If

        BarkodTemizle()
    End Sub
#End Region

#Region "Miktar"
    ''' <summary>
    ''' Selecting all text lets typing replace the default "1"; the on-screen keyboard appears only
    ''' in manual mode.
    ''' </summary>
    Private Sub txtMiktar_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.GotFocus
        txtMiktar.Select(0, txtMiktar.TextLength)
        inputPanel1.Enabled = Not chkMiktar.Checked
    End Sub
    ''' <summary>
    ''' Normalises the quantity text as it changes, then enables add when the value is above zero,
    ''' and subtract only when the stock code is already in the list. Setting .Text here raises
    ''' TextChanged again; the second pass finds a valid value and changes nothing.
    ''' </summary>
    Private Sub txtMiktar_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMiktar.TextChanged
        With txtMiktar
            ' An empty box, or one holding a lone comma, becomes "1" with the digit selected so
            ' the next keystroke replaces it.
            If (.TextLength = 0) Or (.Text = ",") Then
                .Text = "1"
                .Select(0, 1)
            End If

            ' Drops a leading zero from a two-character whole number: "05" becomes "5", while
            ' "0,5" is kept because it contains the comma.
            If (.Text.IndexOf(",") < 0) And (.TextLength = 2) And (.Text.StartsWith("0")) Then
                .Text = .Text.Substring(1)
                .Select(1, 0)
            End If

            ' VB reads this as (first comma index = last comma index) = False, so it is True only
            ' when a second comma was typed; for example, "1,5," has commas at 1 and 3, and the
            ' last character is cut to give "1,5".
            If .Text.IndexOf(",") = .Text.LastIndexOf(",") = False Then
                .Text = .Text.Substring(0, Len(.Text) - 1)
                .Select(.TextLength, 0)
            End If

            Dim dblm As Double = 0
            btnEkle.Enabled = False
            btnCikar.Enabled = False
            If strStokKodu = "" Then Exit Sub
            ' Text that does not parse leaves both buttons disabled; the exception is swallowed.
            Try
                dblm = Convert.ToDouble(.Text)
                If dblm > 0 Then
                    btnEkle.Enabled = True
                    Dim boolBulundu As Boolean = False
                    Dim Ftr As Object() = New Object(0) {strStokKodu}
                    boolBulundu = dsListe.Tables(0).Rows.Contains(Ftr)
                    If boolBulundu = True Then
                        btnCikar.Enabled = True
                    End If
                End If
            Catch ex As Exception
            End Try
        End With
    End Sub
#End Region

#Region "Cari"
    Private Sub btnCari_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCari.Click
        Button_Cari()
    End Sub
    ''' <summary>
    ''' Opens the account picker with empty filters. On OK it copies the code and title, and selects
    ''' the currency by using the account's currency code as the combo index.
    ''' </summary>
    Private Sub Button_Cari()
        Cursor.Current = Cursors.WaitCursor

        Using dlgResult As New frm_CariListe
            dlgResult.pstrKodu = ""
            dlgResult.pstrUnvani = ""
            dlgResult.pintTip = -1
            dlgResult.Owner = Me

            If dlgResult.ShowDialog = Windows.Forms.DialogResult.OK Then
                txtCariKodu.Text = dlgResult.pstrKodu
                txtCariAdi.Text = dlgResult.pstrUnvani
                strCariKodu = dlgResult.pstrKodu
                cmbDoviz.SelectedIndex = dlgResult.pintDvzCinsi
                txtCariAdi.Focus()
            End If
        End Using

        Cursor.Current = Cursors.Default
    End Sub
#End Region

#Region "Çıkış"
    Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
        Button_Cikis()
    End Sub
    Private Sub Button_Cikis()
        If MsgBox("Çıkmak istediğinize emin misiniz?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Çıkış") = MsgBoxResult.Yes Then
            Me.Close()
        End If
    End Sub
#End Region

#Region "Listeye Ekleme"
    ''' <summary>
    ''' Adds the entered quantity for the current stock code. The amount is converted through
    ''' MiktarHesapla with the selected unit pointer and rounded to two decimals by formatting and
    ''' re-parsing. It is then merged into the existing row or written into the detached row from
    ''' ListedeVarYok. dr must have been set by ListedeVarYok for this code; when it is Nothing, the
    ''' access throws and the outer Catch reports it.
    ''' </summary>
    Private Sub ListeyeEkle()
        Try
            If strStokKodu = "" Then Exit Sub
            Cursor.Current = Cursors.WaitCursor

            Dim dblm As Double
            Try
                ' Unparsable text becomes 0, which the zero check below rejects.
                dblm = Convert.ToDouble(txtMiktar.Text)
            Catch ex As Exception
                dblm = 0
            End Try

            dblm = CDbl(FormatNumber(MiktarHesapla(strStokKodu, CInt(cmbBirim.SelectedValue), dblm), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
            ' The early Exit Sub paths skip the BarkodTemizle after End Try, so the scanned item
            ' stays loaded and the user can correct the quantity.
            If dblm = 0 Then
                Cursor.Current = Cursors.Default
                MsgBox("Miktar sıfır olamaz!", MsgBoxStyle.Exclamation, "UYARI")
                Exit Sub
            End If
            Dim intSatir As Integer = -1


            Dim boolBulundu As Boolean = False
            Dim Ftr As Object() = New Object(0) {strStokKodu}
            boolBulundu = dsListe.Tables(0).Rows.Contains(Ftr)
            If boolBulundu = True Then
                intSatir = dr.Item("SATIR NO")
                dblm += dr.Item("MIKTAR")
            Else
                intSatir = -1
            End If

            If boolBulundu = True Then
                ' Rows tied to an order line (REC NO above zero) are capped at SIPARIS MIKTAR
                ' times pdblParamSipKabul. For example, an order of 10 with a factor of 1.1 allows
                ' 11, so an existing 8 plus 4 is rejected and the row keeps 8.
                If dr.Item("REC NO") > 0 Then
                    If (dblm <= (dr.Item("SIPARIS MIKTAR") * pdblParamSipKabul)) Then
                        dr.Item("MIKTAR") = dblm
                    Else
                        MsgBox("Miktar en fazla " & (dr.Item("SIPARIS MIKTAR") * pdblParamSipKabul) & " olabilir.", MsgBoxStyle.Exclamation, "UYARI")
                        Cursor.Current = Cursors.Default
                        txtMiktar.Focus()
                        Exit Sub
                    End If
                Else
                    dr.Item("MIKTAR") = dblm
                End If
            Else
                ' New item: the detached row from ListedeVarYok is filled and added; zero price,
                ' tax and order link mark it as not taken from an order.
                With dr
                    .Item("SATIR NO") = intSatirNo
                    .Item("BARKOD") = strBarkod
                    .Item("STOK KODU") = strStokKodu
                    .Item("STOK ADI") = strStokAdi
                    .Item("MIKTAR") = dblm
                    .Item("SIPARIS MIKTAR") = 0
                    .Item("REC NO") = 0
                    .Item("BIRIM FIYAT") = 0
                    .Item("VERGI") = 0
                End With

                dsListe.Tables(0).Rows.Add(dr)
                ' Commits the row state at once; dsListe is not used for change tracking, and the
                ' save code reads every row.
                dsListe.AcceptChanges()
            End If


        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:ListeyeEkle" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
        BarkodTemizle()
        Cursor.Current = Cursors.Default
    End Sub
#End Region

#Region "Keyboard"
    Private Sub txtEvrakSeri_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEvrakSeri.GotFocus
        txtEvrakSeri.Select(0, txtEvrakSeri.TextLength)
        inputPanel1.Enabled = True
    End Sub
#End Region

#Region "Miktar Otomatik Ekleme"
    ''' <summary>
    ''' Switches between automatic and manual entry by hiding or showing the quantity and action
    ''' panels and resizing the entry panel. When switched on with a 13-character barcode already
    ''' typed, that barcode is added immediately.
    ''' </summary>
    Private Sub chkMiktar_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMiktar.CheckedChanged
        blnMiktarOtomatik = chkMiktar.Checked
        pnlIslemler.Visible = (blnMiktarOtomatik = False)
        pnlMiktar.Visible = (blnMiktarOtomatik = False)
        If blnMiktarOtomatik = True Then
            pnlStokGiris.Height = 44
        Else
            pnlStokGiris.Height = 90
        End If
        txtBarkod.Focus()

        If blnMiktarOtomatik = True And txtBarkod.TextLength = 13 Then
            ListeyeEkle()
        End If
    End Sub
    Private Sub chkMiktar_Keydown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkMiktar.KeyDown
        ' Lets Enter toggle the check box for keyboard-only use.
        If e.KeyCode = Keys.Enter Then
            chkMiktar.Checked = Not chkMiktar.Checked
        End If
    End Sub
#End Region

#Region "Temizleme"
    Private Sub btnYeni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYeni.Click
        Temizle()
        txtEvrakSeri.Focus()
    End Sub
    ''' <summary>
    ''' Resets the form for a new document. It does nothing when VersiyonKontrol fails or
    ''' pblnGuncelle is True. The form closes when ServerTarihi returns the default Date. Otherwise
    ''' the date is set to the server date with its time dropped, and the header, combos (first item
    ''' when there is one), payment-day box and list are cleared.
    ''' </summary>
    Private Sub Temizle()
        If VersiyonKontrol() = False Then Exit Sub

        If pblnGuncelle = True Then Exit Sub

        blnYeniKayit = True
        blnFaturalasmis = False
        dtpTarih.Enabled = True
        Dim dtGnTarihi As Date = ServerTarihi()
        If dtGnTarihi = Nothing Then
            Me.Close()
            Exit Sub
        Else
            dtGnTarihi = dtGnTarihi.Date
        End If

        intSatirNo = -1
        intEvrakSiraNo = 0
        txtEvrakSeri.Text = ""
        txtEvrakSeri.Enabled = True
        txtEvrakNo.Enabled = True
        txtEvrakNo.Text = ""

        dtpTarih.Value = dtGnTarihi
        strCariKodu = ""
        txtCariKodu.Text = ""
        btnCari.Visible = True
        txtCariAdi.Text = ""
        If cmbDoviz.Items.Count > 0 Then
            cmbDoviz.SelectedIndex = 0
        Else
            cmbDoviz.SelectedIndex = -1
        End If

        If cmbDepo.Items.Count > 0 Then
            cmbDepo.SelectedIndex = 0
        Else
            cmbDepo.SelectedIndex = -1
        End If

        Me.txtOdemeGun.Text = ""
        Me.txtOdemeGun.Visible = False

        If cmbOdeme.Items.Count > 0 Then
            cmbOdeme.SelectedIndex = 0
        Else
            cmbOdeme.SelectedIndex = -1
        End If
        ' Line entry stays disabled until switching to the second tab passes
        ' KontrolEvrakAnaBaslik.
        pnlListeyeEkle.Enabled = False
        pnlStokGiris.Visible = True
        pnlEvrak.Enabled = True

        btnEvrakSil.Enabled = False
        btnYazdir.Enabled = False
        btnSakla.Enabled = True

        TabControl1.SelectedIndex = 0
        ' Guards the case where dsListe has not been built yet.
        If Not dsListe Is Nothing Then
            dsListe.Tables(0).Rows.Clear()
        End If

        BarkodTemizle()
        txtEvrakSeri.Focus()

    End Sub
    ''' <summary>
    ''' Clears all per-scan state after an add, subtract, delete or failed lookup. dr becomes
    ''' Nothing, so the next action needs a new lookup. The save button follows whether the list has
    ''' rows, unless the document is locked.
    ''' </summary>
    Private Sub BarkodTemizle()
        dr = Nothing
        lblOncekiMiktar.Text = ""
        intBirimPntr = 0
        dsBirim.Tables(0).Rows.Clear()
        strBarkod = ""
        strStokKodu = ""
        strStokAdi = ""
        txtMiktar.Text = "1"
        txtBarkod.Text = ""
        pnlMiktar.Enabled = False
        pnlIslemler.Visible = (blnMiktarOtomatik = False)
        btnEkle.Enabled = False
        btnCikar.Enabled = False
        btnSil.Enabled = False
        btnSec.Enabled = False
        If grdListe.CurrentRowIndex > -1 Then grdListe.UnSelect(grdListe.CurrentRowIndex)
        If blnFaturalasmis = False Then
            btnSakla.Enabled = (dsListe.Tables(0).Rows.Count > 0)
        End If
        txtBarkod.Focus()
    End Sub
#End Region

#Region "Tab Control"
    ''' <summary>
    ''' Moving to the line-entry tab validates the header. On failure KontrolEvrakAnaBaslik sends
    ''' the user back to tab 0 and entry stays disabled.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Select Case TabControl1.SelectedIndex
            Case 1
                Dim bool As Boolean = KontrolEvrakAnaBaslik()
                pnlListeyeEkle.Enabled = bool
                txtBarkod.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Checks the header fields in a fixed order: number, account, currency, depot, payment plan,
    ''' then year. The first failure shows a warning, returns to tab 0, focuses the field concerned
    ''' and returns False. The number must be parsed by CInt and must not be zero; non-numeric or
    ''' overflowing text lands in the Catch.
    ''' </summary>
    Private Function KontrolEvrakAnaBaslik() As Boolean
        If txtEvrakNo.Text = "" Then
            MsgBox("Evrak numarası giriniz.", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 0
            txtEvrakNo.Focus()
            Return False
        Else
            Dim intEvrakNo As Int32
            Try
                intEvrakNo = CInt(txtEvrakNo.Text)
                Select Case intEvrakNo
                    Case 0
                        MsgBox("Evrak numarası giriniz.", MsgBoxStyle.Exclamation, "UYARI")
                        TabControl1.SelectedIndex = 0
                        txtEvrakNo.Focus()
                        Return False
                    Case Is > Int32.MaxValue
                        MsgBox("Evrak numarası geçersiz.", MsgBoxStyle.Exclamation, "UYARI")
                        TabControl1.SelectedIndex = 0
                        txtEvrakNo.Focus()
                        Return False
                End Select
            Catch ex As Exception
                MsgBox("Evrak numarası geçersiz.", MsgBoxStyle.Exclamation, "UYARI")
                TabControl1.SelectedIndex = 0
                txtEvrakNo.Focus()
                Return False
            End Try
        End If
        If txtCariKodu.Text.Trim = "" Then
            MsgBox("Cari seçiniz.", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 0
            txtCariKodu.Focus()
            Return False
        End If
        If cmbDoviz.SelectedIndex = -1 Then
            MsgBox("Döviz cinsi seçiniz.", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 0
            cmbDoviz.Focus()
            Return False
        End If

        If cmbDepo.SelectedIndex = -1 Then
            MsgBox("Depo seçiniz.", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 0
            cmbDepo.Focus()
            Return False
        End If

        If OdemePlaniKontrol() = False Then
            Return False
        End If

        ' A date whose year is below CInt(pstrYil) is rejected.
        If dtpTarih.Value.Year < CInt(pstrYil) Then
            MsgBox("Geçmiş yıla veri girilemez.", MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 0
            dtpTarih.Focus()
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Index -1 means nothing chosen. Index 1 is the fixed day entry added in ComboOdemePlaniDoldur
    ''' and needs a day count. Index 0 and the server plans need nothing more.
    ''' </summary>
    Private Function OdemePlaniKontrol() As Boolean
        Select Case Me.cmbOdeme.SelectedIndex
            Case -1
                MsgBox("Ödeme planı giriniz.", MsgBoxStyle.Exclamation, "UYARI")
                TabControl1.SelectedIndex = 0
                cmbOdeme.Focus()
                Return False
            Case 1 'gün
                If Me.txtOdemeGun.Text = "" Then
                    MsgBox("Ödeme günü giriniz.", MsgBoxStyle.Exclamation, "UYARI")
                    TabControl1.SelectedIndex = 0
                    txtOdemeGun.Focus()
                    Return False
                End If
        End Select
        Return True
    End Function
#End Region

#Region "Listeye Ekle Butonu"
    Private Sub btnEkle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEkle.Click
        Button_Ekle()
    End Sub
    Private Sub grdListe_CurrentCellChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdListe.CurrentCellChanged
        ' Clicking any cell selects the whole row; selecting it for editing is allowed only while
        ' the document is not locked.
        grdListe.Select(grdListe.CurrentCell.RowNumber)
        btnSec.Enabled = (blnFaturalasmis = False)
    End Sub
#End Region

#Region "Yazdır"
    Private Sub txtEvrakNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEvrakNo.KeyPress
        e.Handled = RestrictTxtNumeric(Asc(e.KeyChar))
    End Sub
    Private Sub btnYazdir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYazdir.Click
        Button_Yazdir()
    End Sub
    ''' <summary>
    ''' Sends the document to the report. Formula and parameter names are joined with "|" in
    ''' pstrFormulaFields, and position i in that list pairs with pParams(i), giving eight pairs.
    ''' The key values 0, 0, 0 and 13 match those used by the save, check and delete paths, so the
    ''' report reads the same document. EvrakHareketleri is called with 6 on success and with 7 on a
    ''' failed or throwing print.
    ''' </summary>
    Private Sub Button_Yazdir()
        Cursor.Current = Cursors.WaitCursor

        Try
            KullaniciParametreAl()
            Dim pstrFormulaFields As String = ""
            Dim pParams(7) As Object

            pstrFormulaFields = "KULLANICI"
            pParams(0) = pstrUserName
            pstrFormulaFields &= "|FIRMAADI"
            pParams(1) = pstrFirma
            pstrFormulaFields &= "|@TIP"
            pParams(2) = 0
            pstrFormulaFields &= "|@CINS"
            pParams(3) = 0
            pstrFormulaFields &= "|@NORMALIADE"
            pParams(4) = 0
            pstrFormulaFields &= "|@EVRAKTIP"
            pParams(5) = 13
            pstrFormulaFields &= "|@EVRAKSERI"
            pParams(6) = txtEvrakSeri.Text.Trim
            pstrFormulaFields &= "|@EVRAKNO"
            ' An empty or non-numeric number throws here and is logged by the Catch with code 7.
            pParams(7) = CInt(txtEvrakNo.Text.Trim)

            If Not (RaporCrystal_2("rpt_Irsaliye.rpt", pstrFormulaFields, pstrParamCurrentPrinter, 1, pParams)) Then
                EvrakHareketleri(6, 7, "", txtEvrakNo.Text, txtEvrakSeri.Text.Trim, "")
                Cursor.Current = Cursors.Default
                Exit Sub
            End If

            EvrakHareketleri(6, 6, "", txtEvrakNo.Text, txtEvrakSeri.Text.Trim, "")
            Cursor.Current = Cursors.Default
            MsgBox("Yazıcıya gönderildi.", MsgBoxStyle.Information, "BİLGİ")

        Catch ex As Exception
            EvrakHareketleri(6, 7, "", txtEvrakNo.Text, txtEvrakSeri.Text.Trim, "")
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:Yazdır " & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub
#End Region

#Region "Evrak Silme"
    Private Sub btnEvrakSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEvrakSil.Click

        Button_EvrakSil()
    End Sub
    ''' <summary>
    ''' Deletes the saved document. GenelParametreler refreshes pdGnParTarihLimit first, and dates
    ''' before that limit are refused. After confirmation, FaturalasmisKontrol stops the delete for
    ''' a document with FATURA NO above zero or an unreadable result. The delete key and the
    ''' order-line rows are then built and passed to SiparisIrsaliyeSil.
    ''' </summary>
    Private Sub Button_EvrakSil()
        GenelParametreler()
        If dtpTarih.Value.Date < pdGnParTarihLimit Then
            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", MsgBoxStyle.Exclamation, "UYARI")
            Exit Sub
        End If

        If MsgBox("Evrağı silmek istediğinize emin misiniz?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "EVRAK SİL") = MsgBoxResult.Yes Then

            If FaturalasmisKontrol() Then Exit Sub

            Dim intCSip As Integer

            If Not StokHarSilHazirlik() Then Exit Sub

            DatasetTabloHazirlaSipTeslim()
            For intCSip = 0 To dsListe.Tables(0).Rows.Count - 1
                If dsListe.Tables(0).Rows(intCSip).Item("REC NO") > 0 Then
                    ' With blnSil True only the row's KARSILANAN MIKTAR is sent, while a save
                    ' sends KARSILANAN MIKTAR plus MIKTAR; for example, 5 and 3 give 8 on save and
                    ' 5 on delete.
                    If SipTeslimHazirlik(intCSip, True) = False Then
                        Exit For
                    End If
                End If
            Next

            Dim sstr As String = ""
            sstr = SiparisIrsaliyeSil(dsStokHarSil, dsSip)
            Cursor.Current = Cursors.Default

            ' A result starting with "Hata" signals failure; any other text is written into the
            ' number box before logging and clearing the form.
            If sstr.StartsWith("Hata") = False Then
                txtEvrakNo.Text = sstr
                EvrakHareketleri(6, 1, "", txtEvrakNo.Text.Trim, txtEvrakSeri.Text.Trim, "")
                MsgBox("Evrak silindi.", MsgBoxStyle.Information, "BİLGİ")
                Temizle()
            Else
                MsgBox("Silme sırasında hata oluştu.", MsgBoxStyle.Critical, "HATA")
            End If
        End If
    End Sub
#End Region

#Region "Keydown"
    Private Sub txtMiktar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.LostFocus
        inputPanel1.Enabled = False

    End Sub
    ''' <summary>
    ''' F1 and F2 check the button Enabled state first, so the keys follow the same rules as the
    ''' buttons.
    ''' </summary>
    Private Sub txtMiktar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMiktar.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Button_Ekle()
            Case Keys.Escape
                inputPanel1.Enabled = Not inputPanel1.Enabled
            Case Keys.F1
                If btnCikar.Enabled Then
                    Button_Cikar()
                End If
            Case Keys.F2
                If btnSil.Enabled Then
                    Button_SatirSil()
                End If

        End Select
    End Sub
#End Region

#Region "Varmı"
    ''' <summary>
    ''' Finds the current stock code in the list. If found, dr points at that row, its quantity is
    ''' shown and add, subtract and delete are enabled. Otherwise dr is a detached NewRow that joins
    ''' the table only when ListeyeEkle adds it, and only add is enabled. Either way the quantity
    ''' resets to "1" and gets focus.
    ''' </summary>
    Private Sub ListedeVarYok()

        pnlIslemler.Enabled = True

        Dim boolBulundu As Boolean = False
        Dim Ftr As Object() = New Object(0) {strStokKodu}
        boolBulundu = dsListe.Tables(0).Rows.Contains(Ftr)
        If boolBulundu = True Then
            dr = CType(dsListe.Tables(0).Rows.Find(Ftr), DataRow)
            lblOncekiMiktar.Text = String.Format("{0}", FormatNumber((dr.Item("MIKTAR")), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
            btnEkle.Enabled = True
            btnSil.Enabled = True
            btnCikar.Enabled = True
        Else
            dr = dsListe.Tables(0).NewRow

            lblOncekiMiktar.Text = String.Format("{0}", FormatNumber(0, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
            btnEkle.Enabled = True
            btnSil.Enabled = False
            btnCikar.Enabled = False
        End If

        txtMiktar.Text = "1"
        pnlMiktar.Enabled = True
        txtMiktar.Focus()
    End Sub
#End Region

#Region "Barkod"
    Private Sub btnBarkodSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBarkodSil.Click
        BarkodTemizle()
    End Sub
#End Region

#Region "Listeye Ekle"
    ''' <summary>
    ''' Shared by the add button and the Enter key in the quantity and unit boxes.
    ''' </summary>
    Private Sub Button_Ekle()
        ListeyeEkle()
    End Sub
    Private Sub btnCikar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikar.Click
        Button_Cikar()
    End Sub
    Private Sub btnSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSil.Click
        Button_SatirSil()
    End Sub
    ''' <summary>
    ''' Subtracts the entered quantity from the current row, converted through MiktarHesapla like an
    ''' add. The existing quantity must be strictly larger; for example, removing 5 from 5 is
    ''' refused, and removing 2 leaves 3.
    ''' </summary>
    Private Sub Button_Cikar()
        Try
            If strStokKodu = "" Then Exit Sub
            Cursor.Current = Cursors.WaitCursor
            Dim dblm As Double
            Try
                dblm = Convert.ToDouble(txtMiktar.Text)
            Catch ex As Exception
                dblm = 0
            End Try

            dblm = CDbl(FormatNumber(MiktarHesapla(strStokKodu, CInt(cmbBirim.SelectedValue), Convert.ToDouble(txtMiktar.Text)), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
            If dblm = 0 Then
                Cursor.Current = Cursors.Default
                MsgBox("Miktar sıfır olamaz!", MsgBoxStyle.Exclamation, "UYARI")
                Exit Sub
            End If

            If dr.Item("MIKTAR") <= dblm Then
                Cursor.Current = Cursors.Default
                MsgBox("Çıkartılacak miktar mevcut miktardan küçük olmalıdır.", MsgBoxStyle.Information, "UYARI")
                txtMiktar.Focus()
                Exit Sub
            Else
                Dim intSatirNo As Integer = -1
                Dim boolBulundu As Boolean = False
                Dim Ftr As Object() = New Object(0) {strStokKodu}
                boolBulundu = dsListe.Tables(0).Rows.Contains(Ftr)
                If boolBulundu = True Then
                    intSatirNo = dr.Item("SATIR NO")
                    dblm = dr.Item("MIKTAR") - dblm
                    ' For order rows the remainder may not exceed (SIPARIS MIKTAR − KARSILANAN
                    ' MIKTAR) × pdblParamSipKabul; for example, 10 ordered, 4 delivered and a
                    ' factor of 1 cap it at 6. Unlike the add path, a refusal here also clears the
                    ' scan.
                    If dr.Item("REC NO") > 0 Then
                        If dblm <= ((dr.Item("SIPARIS MIKTAR") - dr.Item("KARSILANAN MIKTAR")) * pdblParamSipKabul) Then
                            dr.Item("MIKTAR") = dblm
                        Else
                            MsgBox("Girilen miktar sipariş miktarından büyük olamaz!", MsgBoxStyle.Exclamation, "UYARI")
                            BarkodTemizle()
                            Cursor.Current = Cursors.Default
                            Exit Sub
                        End If
                    Else
                        dr.Item("MIKTAR") = dblm
                    End If
                End If

            End If

        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:ListeyeEkle" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
        BarkodTemizle()
        Cursor.Current = Cursors.Default
    End Sub
#End Region

#Region "Seç"
    Private Sub btnSec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSec.Click
        Button_Sec()
    End Sub
    ''' <summary>
    ''' Reopens the selected grid row for editing. It reads the barcode and stock code by grid
    ''' column index, which depends on the order built in GridKolonHazirla.
    ''' </summary>
    Private Sub Button_Sec()
        Cursor.Current = Cursors.WaitCursor

        Dim r As Integer = grdListe.CurrentRowIndex
        ' Forces manual mode so that reloading the row cannot add a quantity on its own.
        blnMiktarOtomatik = False
        txtBarkod.Text = grdListe(r, 0)
        strStokKodu = grdListe(r, 1)

        pnlMiktar.Visible = True
        pnlIslemler.Visible = True
        ' Unchecking raises CheckedChanged, which shows the quantity panels and focuses the
        ' barcode box. Focus is moved to the quantity afterwards.
        chkMiktar.Checked = False
        ' The row is read as a scan of its barcode is, so its units and list row are loaded.
        BarkoddanStokGetir()
        ' Only a successful lookup sets up dr for the add and subtract buttons.
        If strStokKodu <> "" Then ListedeVarYok()
        txtMiktar.Focus()

        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Removes the row for dr's stock code through the primary key. Delete followed by
    ''' AcceptChanges drops the row from the table. When the list becomes empty, EvrakHareketleri is
    ''' called with 1 and save and print are disabled.
    ''' </summary>
    Private Sub Button_SatirSil()
        Cursor.Current = Cursors.WaitCursor

        dsListe.Tables(0).Rows.Find(dr.Item("STOK KODU")).Delete()
        dsListe.AcceptChanges()
        dr = Nothing
        If grdListe.CurrentRowIndex >= 0 Then grdListe.UnSelect(grdListe.CurrentRowIndex)
        If dsListe.Tables(0).Rows.Count = 0 Then
            EvrakHareketleri(6, 1, "", CStr(CInt(txtEvrakNo.Text)), txtEvrakSeri.Text.Trim, "")
            btnSakla.Enabled = False
            btnYazdir.Enabled = False
        End If
        Cursor.Current = Cursors.Default
        ' The message uses strStokKodu before BarkodTemizle clears it.
        MsgBox(strStokKodu & " silindi!", MsgBoxStyle.Information, "UYARI")
        BarkodTemizle()
        Cursor.Current = Cursors.Default
    End Sub
#End Region

#Region "Ödeme"
    Private Sub btnOdeme_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOdeme.Click
        Button_Odeme()
    End Sub
    ''' <summary>
    ''' Opens the payment-plan picker and copies the chosen code into txtOdemePlani.
    ''' </summary>
    Private Sub Button_Odeme()
        Cursor.Current = Cursors.WaitCursor

        Using dlgResult As New frm_OdemeListe
            dlgResult.pstrKodu = ""
            dlgResult.Owner = Me

            If dlgResult.ShowDialog = Windows.Forms.DialogResult.OK Then
                txtOdemePlani.Text = dlgResult.pstrKodu
            End If
        End Using

        Cursor.Current = Cursors.Default
    End Sub
#End Region

#Region "Sakla"
    ''' <summary>
    ''' Saves the document and returns True on success; each early Exit Function returns the default
    ''' False. Order: date limit, header checks, a non-empty list, then KayitVarKontrol, which
    ''' blocks a duplicate new document or a locked existing one.
    ''' </summary>
    Private Function Button_Sakla() As Boolean
        GenelParametreler()

        If dtpTarih.Value.Date < pdGnParTarihLimit Then
            MsgBox(Format(pdGnParTarihLimit, "dd.MM.yyyy") & " tarihinden öncesine işlem yapamazsınız!", MsgBoxStyle.Exclamation, "UYARI")
            Exit Function
        End If

        If KontrolEvrakAnaBaslik() = False Then
            Exit Function
        End If
        If dsListe.Tables(0).Rows.Count = 0 Then
            Exit Function
        End If

        If KayitVarKontrol() Then
            Exit Function
        End If

        ' Disabled while the server call runs, so a second press cannot send the document twice;
        ' every exit path below enables it again.
        btnSakla.Enabled = False
        Cursor.Current = Cursors.WaitCursor

        If StokHarHazirlik() = False Then
            ' A failed preparation resets the document to new, so the next save runs the duplicate
            ' check again.
            If blnYeniKayit = False Then
                blnYeniKayit = True
            End If
            btnSakla.Enabled = True
            pnlEvrak.Enabled = True
            Cursor.Current = Cursors.Default
            Return False
        End If

        Dim sstr As String = ""
        ' The third argument is True when updating an existing document. The result is either text
        ' starting with "Hata" or the saved document number.
        sstr = IrsaliyeKaydet(dsStokHar, dsSip, (blnYeniKayit = False))
        Cursor.Current = Cursors.Default

        If sstr.StartsWith("Hata") = False Then
            txtEvrakNo.Text = sstr
            ' From here on, saves are updates, and KayitVarKontrol checks FATURA NO instead of
            ' duplicates.
            blnYeniKayit = False
            Call EvrakHareketleri(6, 0, "", txtEvrakNo.Text.Trim, txtEvrakSeri.Text.Trim, "")
            MsgBox(txtEvrakSeri.Text & "-" & txtEvrakNo.Text & " no'lu fiş kaydedildi.", MsgBoxStyle.Information, "BİLGİ")
            btnYazdir.Enabled = True
            btnEvrakSil.Enabled = True
            txtEvrakSeri.Enabled = False
            txtEvrakNo.Enabled = False
            btnSakla.Enabled = True
            Return True
        Else
            btnSakla.Enabled = True
            pnlEvrak.Enabled = True
            MsgBox("Kayıt sırasında hata oluştu.", MsgBoxStyle.Critical, "HATA")
            Return False
        End If
    End Function
#End Region

#Region "Keydown"
    ''' <summary>
    ''' F2 on the account or payment box opens the matching picker.
    ''' </summary>
    Private Sub txtCariKodu_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCariKodu.KeyUp
        If e.KeyCode = Keys.F2 Then
            Me.Button_Cari()
        End If
    End Sub
    Private Sub txtOdemePlani_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtOdemePlani.KeyUp
        If e.KeyCode = Keys.F2 Then
            Me.Button_Odeme()
        End If
    End Sub
#End Region

#Region "Stok Hareket Hazırlık"
    ''' <summary>
    ''' Rebuilds the save parameters from scratch: one StokHar row per list row, with a line number
    ''' from 0 to n−1 in list order. Rows linked to an order also add an order row through
    ''' SipTeslimHazirlik. The first failure returns False, so nothing partial is sent.
    ''' </summary>
    Private Function StokHarHazirlik() As Boolean
        Try
            dsStokHar.Tables(0).Rows.Clear()
            dsSip.Tables(0).Rows.Clear()

            Dim intC, intD As Integer
            Dim dr As DataRow
            intD = -1
            For intC = 0 To dsListe.Tables(0).Rows.Count - 1
                With dsStokHar.Tables(0)
                    intD += 1
                    dr = .NewRow
                    dr("@FIRMANO") = pintFirmaNo
                    dr("@SERI") = txtEvrakSeri.Text.Trim
                    dr("@EVRAKNO") = CInt(txtEvrakNo.Text)
                    dr("@TIP") = 0
                    dr("@CINS") = 0
                    dr("@NORMALIADE") = 0
                    dr("@EVRAKTIP") = 13
                    dr("@HARTARIH") = dtpTarih.Value.Date
                    dr("@BELGENO") = ""
                    dr("@BELGETARIHI") = dtpTarih.Value.Date

                    ' Source and target depot are both the selected depot.
                    dr("@KAYNAKDEPO") = cmbDepo.SelectedValue
                    dr("@HEDEFDEPO") = cmbDepo.SelectedValue
                    dr("@ISEMRIKOD") = ""
                    dr("@SATIRNO") = intD
                    dr("@STOKKODU") = dsListe.Tables(0).Rows(intC).Item("STOK KODU")
                    dr("@PARTI") = ""
                    dr("@LOT") = 0
                    dr("@MIKTAR") = dsListe.Tables(0).Rows(intC).Item("MIKTAR")
                    ' TUTAR is quantity times unit price, and VERGI is the row's VERGI times
                    ' quantity; for example, 3 × 2.5 gives 7.5.
                    dr("@TUTAR") = dr("@MIKTAR") * dsListe.Tables(0).Rows(intC).Item("BIRIM FIYAT")
                    dr("@USERNO") = pintUserNo
                    dr("@ACIKLAMA") = ""

                    dr("@CARICINS") = 0
                    dr("@CARIKODU") = txtCariKodu.Text.Trim
                    ' The currency is saved as the combo position, matching how EvrakGetir and
                    ' Button_Cari restore it.
                    dr("@DVZCINSI") = cmbDoviz.SelectedIndex
                    dr("@SIPRECNO") = dsListe.Tables(0).Rows(intC).Item("REC NO")
                    dr("@FATRECNO") = 0
                    dr("@VERGI") = (dsListe.Tables(0).Rows(intC).Item("VERGI") * dr("@MIKTAR"))

                    ' Payment is encoded in one number: 0 for the first entry, the negated day
                    ' count for the day entry (30 days gives -30), otherwise the plan's NO.
                    ' EvrakGetir decodes it by sign. OdemePlaniKontrol has already made sure the
                    ' day text is present.
                    Select Case cmbOdeme.SelectedIndex
                        Case 0
                            dr("@ODEME") = 0
                        Case 1
                            dr("@ODEME") = -1 * CInt(txtOdemeGun.Text)
                        Case Else
                            dr("@ODEME") = cmbOdeme.SelectedValue
                    End Select
                    .Rows.Add(dr)
                    If dsListe.Tables(0).Rows(intC).Item("REC NO") > 0 Then
                        If SipTeslimHazirlik(intC, False) = False Then
                            Return False
                        End If
                    End If
                End With
            Next

            Return True

        Catch ex As Exception
            frmStatusMessage.Hide()
            MsgBox("Hata! Blok:StokHarHazirlik" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' inti is the list row index. The delivered quantity sent is the row's KARSILANAN MIKTAR alone
    ''' when blnSil is True, and KARSILANAN MIKTAR plus MIKTAR otherwise.
    ''' </summary>
    Private Function SipTeslimHazirlik(ByVal inti As Integer, ByVal blnSil As Boolean) As Boolean
        Try
            With dsSip.Tables(0)
                Dim dr As DataRow = .NewRow
                dr("@RECNO") = dsListe.Tables(0).Rows(inti).Item("REC NO")
                If blnSil = True Then
                    dr("@MIKTAR") = dsListe.Tables(0).Rows(inti).Item("KARSILANAN MIKTAR")
                Else
                    dr("@MIKTAR") = dsListe.Tables(0).Rows(inti).Item("KARSILANAN MIKTAR") + dsListe.Tables(0).Rows(inti).Item("MIKTAR")
                End If
                .Rows.Add(dr)
            End With
            Return True
        Catch ex As Exception
            frmStatusMessage.Hide()
            MsgBox("Hata! Blok:SipTeslimHazirlik" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try
    End Function
#End Region

#Region "Ödeme Planı"
    Private Sub cmbOdeme_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbOdeme.SelectedIndexChanged
        ' The day box is shown only for the fixed day entry at index 1.
        Me.txtOdemeGun.Visible = (Me.cmbOdeme.SelectedIndex = 1)
        If Me.cmbOdeme.SelectedIndex = 1 Then
            Me.txtOdemeGun.Focus()
        End If
    End Sub
#End Region

#Region "Kayıt Kontrol"
    ''' <summary>
    ''' Returns True when the save must stop. For a new document, any existing record with the same
    ''' key is a duplicate. For a loaded one, FATURA NO above zero locks the form and blocks the
    ''' save. A Nothing result also blocks; no rows, or an existing row with FATURA NO 0, lets the
    ''' save go ahead.
    ''' </summary>
    Private Function KayitVarKontrol() As Boolean
        Dim dsD As DataSet

        Dim pstrSpAdi, pstrParamAdi As String
        Dim pParams(5) As Object

        pstrSpAdi = "sp_EB_IrsaliyeSec_1"
        pstrParamAdi = "@TIP|@CINS|@NORMALIADE|@EVRAKTIP|@EVRAKSERI|@EVRAKNO"

        pParams(0) = 0
        pParams(1) = 0
        pParams(2) = 0
        pParams(3) = 13
        pParams(4) = txtEvrakSeri.Text
        pParams(5) = CInt(txtEvrakNo.Text.Trim)

        dsD = WebServisIslem(0, pstrSpAdi, pstrParamAdi, pParams)

        If Not dsD Is Nothing Then
            If dsD.Tables(0).Rows.Count > 0 Then
                If blnYeniKayit = True Then
                    MsgBox(String.Format("{0} - {1} no'lu irsaliye mevcut.Evrak numarasını kontrol edip yeniden deneyiniz.", txtEvrakSeri.Text, txtEvrakNo.Text), MsgBoxStyle.Exclamation, "UYARI")
                Else
                    If dsD.Tables(0).Rows(0).Item("FATURA NO") > 0 Then
                        blnFaturalasmis = True
                        MsgBox(String.Format("{0} - {1} no'lu irsaliye faturalaşmış.", txtEvrakSeri.Text, txtEvrakNo.Text), MsgBoxStyle.Exclamation, "UYARI")
                        pnlEvrak.Enabled = False
                        txtEvrakSeri.Enabled = False
                        txtEvrakNo.Enabled = False
                        pnlListeyeEkle.Enabled = True
                        pnlStokGiris.Visible = False
                        btnSakla.Enabled = False
                        btnEvrakSil.Enabled = False
                    Else
                        Return False
                    End If
                End If
                Return True
            End If
        Else
            Return True
        End If

        Return False
    End Function
#End Region

#Region "Evrak Get"
    ''' <summary>
    ''' Loads a saved document by series and number. The server table replaces dsListe and is
    ''' renamed and keyed so the grid style and primary-key lookups keep working; setting the key
    ''' throws if the result repeats a stock code. Header fields are read from the first row. An
    ''' empty result just binds an empty list. A Nothing result rebuilds the local table and clears
    ''' the form.
    ''' </summary>
    Private Sub EvrakGetir()
        dsListe.Tables(0).Rows.Clear()

        Dim pstrSpAdi, pstrParamAdi As String
        Dim pParams(5) As Object

        pstrSpAdi = "sp_EB_IrsaliyeSec_1"
        pstrParamAdi = "@TIP|@CINS|@NORMALIADE|@EVRAKTIP|@EVRAKSERI|@EVRAKNO"

        pParams(0) = 0
        pParams(1) = 0
        pParams(2) = 0
        pParams(3) = 13
        pParams(4) = txtEvrakSeri.Text
        pParams(5) = CInt(txtEvrakNo.Text)

        dsListe = WebServisIslem(0, pstrSpAdi, pstrParamAdi, pParams)

        If Not dsListe Is Nothing Then
            With dsListe.Tables(0)
                .TableName = "IRSALIYE"

                Dim columns(0) As DataColumn
                columns(0) = .Columns("STOK KODU")
                .PrimaryKey = columns
            End With

            If dsListe.Tables(0).Rows.Count > 0 Then
                With dsListe.Tables(0)
                    If .Rows(0).Item("FATURA NO") > 0 Then
                        blnFaturalasmis = True
                        MsgBox("Faturalaşmış irsaliye üzerinde değişiklik yapılamaz.", MsgBoxStyle.Exclamation, "UYARI")
                    End If
                    blnYeniKayit = False
                    ' A document with FATURA NO above zero opens read-only: header, entry, save
                    ' and delete are disabled, but printing stays available.
                    pnlEvrak.Enabled = (blnFaturalasmis = False)
                    txtEvrakSeri.Enabled = False
                    txtEvrakNo.Enabled = False
                    pnlListeyeEkle.Enabled = True
                    pnlStokGiris.Visible = (blnFaturalasmis = False)
                    btnSakla.Enabled = (blnFaturalasmis = False)
                    btnEvrakSil.Enabled = (blnFaturalasmis = False)
                    btnYazdir.Enabled = True
                    txtEvrakSeri.Text = .Rows(0).Item("SERI")
                    txtEvrakNo.Text = .Rows(0).Item("EVRAK NO")
                    txtCariKodu.Text = .Rows(0).Item("CARI KODU")
                    txtCariAdi.Text = .Rows(0).Item("CARI ADI")
                    cmbDepo.SelectedValue = .Rows(0).Item("DEPO")
                    cmbDoviz.SelectedIndex = .Rows(0).Item("DOVIZ")
                    Me.txtOdemeGun.Visible = False
                    Select Case .Rows(0).Item("ODEME")
                        Case 0
                            Me.cmbOdeme.SelectedIndex = 0
                        Case Is < 0 'gün
                            ' Passing through -1 makes sure SelectedIndexChanged fires even when
                            ' index 1 was already selected.
                            Me.cmbOdeme.SelectedIndex = -1
                            Me.cmbOdeme.SelectedIndex = 1
                            txtOdemeGun.Text = -1 * .Rows(0).Item("ODEME")
                            Me.txtOdemeGun.Visible = True
                        Case Else 'ödeme planı kodu
                            Me.cmbOdeme.SelectedValue = .Rows(0).Item("ODEME")
                    End Select

                    ' Moving to the line tab runs the tab handler, which validates the header and
                    ' enables line entry.
                    TabControl1.SelectedIndex = 1
                End With
            End If

            Dim dv As DataView
            dv = dsListe.Tables(0).DefaultView
            dv.AllowDelete = False
            grdListe.DataSource = dv
        Else
            MsgBox("Evrak okunamadı!", MsgBoxStyle.Critical, "UYARI")
            ' dsListe is Nothing at this point, so the local table is rebuilt before Temizle
            ' clears it.
            DatasetTabloHazirla()
            Temizle()

        End If
    End Sub
#End Region

    Private Sub txtEvrakSeri_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEvrakSeri.LostFocus
        inputPanel1.Enabled = False
    End Sub

#Region "Sakla"
    Private Sub btnSakla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSakla.Click
        Button_Sakla()
    End Sub
#End Region

#Region "Evrak No Klavye"
    Private Sub btnEvrakNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEvrakNo.Click
        Button_EvrakNo()
    End Sub
    ''' <summary>
    ''' Opens the document picker, filtered by the current series, and loads the chosen document.
    ''' </summary>
    Private Sub Button_EvrakNo()
        Cursor.Current = Cursors.WaitCursor

        Using dlgResult As New frm_MalKabulListe
            dlgResult.pstrEvrakSeri = txtEvrakSeri.Text.Trim
            dlgResult.pintEvrakNo = 0
            dlgResult.pstrCariKodu = ""
            dlgResult.pstrBarkod = ""
            dlgResult.Owner = Me

            If dlgResult.ShowDialog = Windows.Forms.DialogResult.OK Then
                txtEvrakSeri.Text = dlgResult.pstrEvrakSeri
                txtEvrakNo.Text = dlgResult.pintEvrakNo
                Me.EvrakGetir()
            End If
        End Using

        Cursor.Current = Cursors.Default
    End Sub
#End Region

    Private Sub txtEvrakNo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEvrakNo.LostFocus
        ' A typed number is loaded only while the list is empty, so lines already entered are not
        ' replaced.
        If txtEvrakNo.Text.Trim <> "" And dsListe.Tables(0).Rows.Count = 0 Then
            EvrakGetir()
        End If
    End Sub

    ''' <summary>
    ''' Gives the unit combo the same Enter, F1 and F2 keys as the quantity box.
    ''' </summary>
    Private Sub cmbBirim_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbBirim.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Button_Ekle()
            Case Keys.F1
                If btnCikar.Enabled Then
                    Button_Cikar()
                End If
            Case Keys.F2
                If btnSil.Enabled Then
                    Button_SatirSil()
                End If
        End Select
    End Sub

    Private Sub Saklandi()
        Dim intC As Integer
        Dim dr As DataRow
        For intC = 0 To dsListe.Tables(0).Rows.Count - 1
            dr = dsListe.Tables(0).Rows(intC)
            If dr.Item("SIP REC NO") > 0 Then
                dr("KARSILANAN MIKTAR") += dr("MIKTAR")
            End If
        Next
    End Sub

    Private Sub grdListe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdListe.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter reopens the selected row for editing unless the document is locked.
            If grdListe.CurrentRowIndex > -1 And (blnFaturalasmis = False) Then
                Button_Sec()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True when a delete must stop: the document has FATURA NO above zero (after a
    ''' warning) or the lookup returned Nothing. No matching rows, or FATURA NO 0, returns False.
    ''' </summary>
    Private Function FaturalasmisKontrol() As Boolean
        Dim dsD As DataSet

        Dim pstrSpAdi, pstrParamAdi As String
        Dim pParams(5) As Object

        pstrSpAdi = "sp_EB_IrsaliyeSec_1"
        pstrParamAdi = "@TIP|@CINS|@NORMALIADE|@EVRAKTIP|@EVRAKSERI|@EVRAKNO"

        pParams(0) = 0
        pParams(1) = 0
        pParams(2) = 0
        pParams(3) = 13
        pParams(4) = txtEvrakSeri.Text
        pParams(5) = CInt(txtEvrakNo.Text.Trim)

        dsD = WebServisIslem(0, pstrSpAdi, pstrParamAdi, pParams)

        If Not dsD Is Nothing Then
            If dsD.Tables(0).Rows.Count > 0 Then
                If dsD.Tables(0).Rows(0).Item("FATURA NO") > 0 Then
                    MsgBox(String.Format("{0} - {1} no'lu irsaliye faturalaşmış.", txtEvrakSeri.Text, txtEvrakNo.Text), MsgBoxStyle.Exclamation, "UYARI")
                    TabControl1.SelectedIndex = 0
                    txtEvrakNo.Focus()
                Else
                    Return False
                End If
                Return True
            End If
        Else
            Return True
        End If

        Return False
    End Function
    ''' <summary>
    ''' Builds the single key row for the delete, using the same fixed type values as the save, so
    ''' the same records are matched.
    ''' </summary>
    Private Function StokHarSilHazirlik() As Boolean
        Try
            dsStokHarSil.Tables(0).Rows.Clear()

            With dsStokHarSil.Tables(0)
                Dim dr As DataRow = .NewRow
                dr("@FIRMANO") = pintFirmaNo
                dr("@SERI") = txtEvrakSeri.Text.Trim
                dr("@EVRAKNO") = CInt(txtEvrakNo.Text)
                dr("@TIP") = 0
                dr("@CINS") = 0
                dr("@NORMALIADE") = 0
                dr("@EVRAKTIP") = 13
                .Rows.Add(dr)
            End With

            Return True

        Catch ex As Exception
            frmStatusMessage.Hide()
            MsgBox("Hata! Blok:StokHarSilHazirlik" & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
            Return False
        End Try
    End Function
End Class
End Namespace
