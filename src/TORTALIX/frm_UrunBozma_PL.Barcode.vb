' Drives a product-breakdown entry screen: it looks up barcodes through the `WebServisIslem`
' stored-procedure call, fills product and component fields, validates batch codes and checks the
' header before saving. The main product is loaded by `UrunGetir`, which sets
' `mblnUrunPartiLotTakip`; that flag later decides whether `KontrolEvrakAnaBaslik` demands a batch
' and which stock-quantity check it runs. A component read goes through `BarkodOkundu`, then
' `BarkoddanStokGetir`, which sets `mstrStokKodu` and `mblnStokPartiLotTakip`, and only then
' `StokPartiGetir`, which needs both. `Temizle` resets the shared fields, grids and panels to the
' starting state.
Imports System.Data.SqlServerCe

Namespace TORTALIX
Partial Public Class frm_UrunBozma_PL
    Inherits System.Windows.Forms.Form




    ''' <summary>
    ''' Reads the first row returned for the barcode into the product fields and the unit table, and
    ''' reports the outcome through `UrunBulundu`, so focus handling follows every exit path. A
    ''' `Nothing` result from the service shows no message here and just returns False.
    ''' </summary>
    Private Function UrunGetir(ByVal blnFocus As Boolean, ByVal strUrunBarkod As String) As Boolean
        Dim dsUrunBarkod As DataSet
        Dim drUrunBarkod As DataRow

        dsUrunBarkod = WebServisIslem(0, "sp_EB_BarkoddanStokSec", "@BARKOD", strUrunBarkod)

        If Not dsUrunBarkod Is Nothing Then
            If dsUrunBarkod.Tables(0).Rows.Count > 0 Then
                With dsUrunBarkod.Tables(0).Rows(0)
                    Try
                        mstrUrunKodu = .Item("STOK KODU")
                        txtUrunKodu.Text = mstrUrunKodu

                        mstrUrunAdi = .Item("STOK ADI")
                        txtUrunAdi.Text = mstrUrunAdi

                        ' Batch tracking applies when `DETAY TAKIP` is 2 or the stock code starts
                        ' with "T"; `Or` evaluates both sides, so a missing column throws into the
                        ' Catch.
                        mblnUrunPartiLotTakip = _
                            (.Item("DETAY TAKIP") = 2 Or .Item("STOK KODU").ToString.StartsWith("T"))

                        ' Depot values 19 and 54 switch batch tracking off whatever the stock
                        ' record says, which also disables the batch controls below.
                        If cmbDepo.SelectedValue = 19 Or _
                            cmbDepo.SelectedValue = 54 Then
                            mblnUrunPartiLotTakip = False
                        End If
                        txtUrunParti.Enabled = mblnUrunPartiLotTakip
                        btnUrunParti.Enabled = mblnUrunPartiLotTakip
                        ' The "T" prefix re-enables this button even when the depot rule above has
                        ' turned tracking off.
                        btnRecete.Enabled = (mblnUrunPartiLotTakip Or .Item("STOK KODU").ToString.StartsWith("T"))

                        mdsBirimUrun.Clear()

                        ' Only the first unit column is copied: with `BIRIM1` = "ADET", the table
                        ' gets one row (1, "ADET"). Blank unit names are skipped, which leaves the
                        ' table empty.
                        For i As Integer = 1 To 1
                            If .Item("BIRIM" & i.ToString).ToString.Trim <> "" Then
                                drUrunBarkod = mdsBirimUrun.Tables(0).NewRow
                                drUrunBarkod.Item("BIRIMPNTR") = i
                                drUrunBarkod.Item("BIRIM") = .Item("BIRIM" & i.ToString)
                                mdsBirimUrun.Tables(0).Rows.Add(drUrunBarkod)
                            End If
                        Next

                        mintUrunBirimPntr = .Item("BIRIM PNTR")
                        mstrUrunMuhKod = DegerGetir(.Item("MUHHESAP"))

                    Catch ex As Exception
                        frmStatusMessage.Hide()
                        MsgBox("Hata : UrunGetirAtama!" & vbNewLine & "Mesaj : " & ex.Message, _
                               MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "UYARI")

                        UrunBulundu(blnFocus, False)
                        Return False
                    End Try
                End With


                UrunBulundu(blnFocus, True)
                Return True
            Else
                frmStatusMessage.Hide()
                MsgBox("Ürün bulunamadı!", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "UYARI")
                UrunBulundu(blnFocus, False)
                Return False
            End If
        Else
            UrunBulundu(blnFocus, False)
            Return False
        End If

    End Function

    ''' <summary>
    ''' Puts the form back to a new, empty document. It does nothing when `VersiyonKontrol` fails or
    ''' `pblnGuncelle` is set, so an update in progress keeps its data.
    ''' </summary>
    Private Sub Temizle()
        If Not VersiyonKontrol() Then
            Exit Sub
        End If

        If pblnGuncelle Then
            Exit Sub
        End If

        dtpTarih.Enabled = pblnParamUrtTarihEnabled

        Dim dTarih As DateTime = ServerTarihi()
        ' Me.Close does not end this method, so the method exits right after it.
        If dTarih = Nothing Then
            Me.Close()
            Exit Sub
        Else
            ' The time part is dropped, so `mdTarih` holds a pure date; it is later passed to the
            ' quantity checks together with the picker date.
            dTarih = dTarih.Date
        End If
        dtpTarih.Value = dTarih
        mdTarih = dTarih

        mblnKontrolEvrakAnaBaslik = False

        TabControl1.SelectedIndex = 0
        mblnKaydedildi = False
        btnIptal.Enabled = False
        btnRecete.Enabled = False

        pnlListeyeEkle.Enabled = False
        pnlUrun.Enabled = True
        pnlEvrak.Enabled = True
        pnlEvrakNo.Visible = False
        lblTxtEvrakNo.Text = ""
        lblTxtEvrakSeri.Text = "VRM"
        lbltxtEvrakBarkod.Text = ""

        chkTamUrunBozma.Checked = True

        ' If 6 cannot be selected (for example, the list is not bound yet), the combo falls back
        ' to having no depot, which `KontrolEvrakAnaBaslik` then rejects.
        Try
            cmbDepo.SelectedValue = 6
        Catch ex As Exception
            cmbDepo.SelectedIndex = -1
            cmbDepo.SelectedIndex = -1
        End Try

        mintUrunBirimPntr = Nothing
        cmbBirimUrun.SelectedIndex = -1
        mdblUrunMiktar = 1

        txtUrunBarkod.Text = ""
        mstrUrunKodu = ""
        txtUrunKodu.Text = ""
        txtUrunAdi.Text = ""
        txtUrunMiktar.Text = "1"
        txtUrunParti.Text = ""
        txtUrunParti.Tag = 0
        txtUrunBarkod.Visible = True
        txtUrunParti.Enabled = False

        btnSakla.Enabled = False
        btnYazdir.Enabled = False

        ' The stock and voucher datasets are assumed to exist; only `mdsListe` is null-checked
        ' because it may not be created yet.
        mdsStokHar.Tables(0).Rows.Clear()
        mdsMuhFis.Tables(0).Rows.Clear()
        If mdsListe IsNot Nothing Then
            mdsListe.Tables(0).Rows.Clear()
        End If
        BarkodTemizle()
    End Sub


    Private Sub txtUrunBarkod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUrunBarkod.KeyDown

        ' The lookup fires only on Enter with exactly 13 characters; `TextLength` counts untrimmed
        ' text, so a 13-digit code with a trailing space is ignored.
        If e.KeyCode = System.Windows.Forms.Keys.Enter AndAlso txtUrunBarkod.TextLength = 13 Then
            UrunGetir(True, txtUrunBarkod.Text.Trim)
        End If

    End Sub

    Private Sub txtBarkod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBarkod.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            BarkodOkundu()
        End If
    End Sub
    ''' <summary>
    ''' Splits a scanned label into a 13-character barcode and an optional batch suffix. For
    ''' example, an 18-character scan gives the first 13 characters as the barcode and the last 5 as
    ''' the batch code.
    ''' </summary>
    Private Sub BarkodOkundu()

        Dim strStokBarkod As String = ""
        Dim strPartiKodu As String = ""

        If txtBarkod.TextLength >= 13 Then
            strStokBarkod = txtBarkod.Text.Substring(0, 13)
        Else
            ' Anything shorter than 13 characters is treated as a bad read and wiped.
            BarkodTemizle()
            Exit Sub
        End If

        If txtBarkod.TextLength > 13 Then
            strPartiKodu = txtBarkod.Text.Substring(13)
        End If

        ' The box is cut back to the barcode first, because `BarkoddanStokGetir` reads
        ' `txtBarkod.Text` directly.
        txtBarkod.Text = strStokBarkod
        BarkoddanStokGetir()

        ' `mblnStokPartiLotTakip` has just been set by `BarkoddanStokGetir`; for untracked stock
        ' the suffix is discarded. An empty suffix leaves the batch for manual entry.
        If mblnStokPartiLotTakip Then
            txtParti.Text = strPartiKodu
            If strPartiKodu <> "" Then StokPartiGetir()
        End If

    End Sub
    ''' <summary>
    ''' Checks that the typed batch belongs to `mstrStokKodu` and stores its lot number both in
    ''' `txtParti.Tag` and in `mintLotNo`.
    ''' </summary>
    Private Function StokPartiGetir() As Boolean

        ' Cleared first, so every False return leaves no stale batch or lot behind.
        mstrPartiKodu = ""
        mintLotNo = 0

        If Me.txtParti.Text.Trim = "" Then
            txtParti.Tag = 0
            Cursor.Current = Cursors.Default
            MsgBox("Lütfen parti giriniz!", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "UYARI")
            txtParti.Focus()

            Return False
        End If

        Dim dsStokPartiLot As DataSet

        ' The two parameter names are joined with "|" and matched in order to the two values that
        ' follow.
        dsStokPartiLot = WebServisIslem(0, "sp_EB_StokPartiLotGetir", "@STOKKODU|@PARTIKODU", mstrStokKodu, txtParti.Text)
        If Not dsStokPartiLot Is Nothing Then
            If dsStokPartiLot.Tables(0).Rows.Count > 0 Then
                mstrPartiKodu = txtParti.Text
                txtParti.Tag = dsStokPartiLot.Tables(0).Rows(0).Item("LOT")
                mintLotNo = dsStokPartiLot.Tables(0).Rows(0).Item("LOT")
                txtMiktar.Focus()

                Return True
            Else
                MsgBox(String.Format("{0} {1} kodlu stoğa ait bir parti kodu değil. Kontrol ediniz!", _
                                     txtParti.Text, mstrStokKodu), MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "UYARI")
                mstrPartiKodu = ""
                mintLotNo = 0
                txtParti.Text = ""
                txtParti.Tag = 0
                txtParti.Focus()

                Return False
            End If
        Else
            ' A `Nothing` result returns False without a message and without clearing the box.
            Return False
        End If

    End Function
    ''' <summary>
    ''' Same batch check as `StokPartiGetir`, but for the main product. The codes come from the
    ''' trimmed text boxes and only `txtUrunParti.Tag` is set; `KontrolEvrakAnaBaslik` later passes
    ''' that Tag to `DepodakiPartiliMiktarKontrol`.
    ''' </summary>
    Private Function UrunPartiGetir() As Boolean

        If Me.txtUrunParti.Text.Trim = "" Then
            txtUrunParti.Tag = 0
            Cursor.Current = Cursors.Default
            MsgBox("Lütfen ürün parti giriniz!", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "UYARI")
            txtUrunParti.Focus()

            Return False
        End If

        Dim dsStokPartiLot As DataSet

        dsStokPartiLot = WebServisIslem(0, "sp_EB_StokPartiLotGetir", _
                               "@STOKKODU|@PARTIKODU", _
                               txtUrunKodu.Text.Trim, txtUrunParti.Text.Trim)
        If Not dsStokPartiLot Is Nothing Then
            If dsStokPartiLot.Tables(0).Rows.Count > 0 Then
                txtUrunParti.Tag = dsStokPartiLot.Tables(0).Rows(0).Item("LOT")

                Return True
            Else

                MsgBox(String.Format("{0} {1} kodlu stoğa ait bir parti kodu değil. Kontrol ediniz!", _
                                     txtUrunParti.Text.Trim, txtUrunKodu.Text.Trim), _
                       MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "UYARI")

                txtUrunParti.Text = ""
                txtUrunParti.Tag = 0
                txtUrunParti.Focus()

                Return False
            End If
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' One handler serves all three entry boxes, so focusing any of them turns on `inputPanel1`.
    ''' </summary>
    Private Sub txtUrunBarkod_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUrunBarkod.GotFocus, txtBarkod.GotFocus, txtUrunParti.GotFocus
        inputPanel1.Enabled = True
    End Sub

    ''' <summary>
    ''' Loads the component stock for the barcode now in `txtBarkod`. On success it exits early;
    ''' every failure path (no service result, no rows, an exception) falls through to
    ''' `BarkodTemizle`.
    ''' </summary>
    Private Sub BarkoddanStokGetir()

        Dim drBarkod As DataRow
        Dim dsBarkod As DataSet

        ' Emptied first, so a failed lookup never leaves the previous stock code for
        ' `StokPartiGetir`.
        mstrStokKodu = ""

        dsBarkod = WebServisIslem(0, "sp_EB_BarkoddanStokSec", "@BARKOD", txtBarkod.Text)
        If Not dsBarkod Is Nothing Then
            If dsBarkod.Tables(0).Rows.Count > 0 Then
                Try
                    With dsBarkod.Tables(0).Rows(0)
                        mstrStokKodu = .Item("STOK KODU")
                        mstrStokAdi = .Item("STOK ADI")

                        mdsBirim.Clear()

                        ' Unlike the product lookup, up to four units are copied, and only the
                        ' non-blank ones. If `BIRIM2` is blank, the table holds pointers 1, 3 and
                        ' 4.
                        For i As Integer = 1 To 4
                            If .Item("BIRIM" & i.ToString).ToString.Trim <> "" Then
                                drBarkod = mdsBirim.Tables(0).NewRow
                                drBarkod.Item("BIRIMPNTR") = i
                                drBarkod.Item("BIRIM") = .Item("BIRIM" & i.ToString)
                                mdsBirim.Tables(0).Rows.Add(drBarkod)
                            End If
                        Next
                        mstrBirim1 = .Item("BIRIM1")

                        mstrBirim = .Item("BIRIM")
                        mintBirimPntr = .Item("BIRIM PNTR")
                        ' A pointer of 0 means no default unit; it is mapped to 1 so the combo
                        ' still selects a real unit.
                        If mintBirimPntr = 0 Then
                            mintBirimPntr = 1
                        End If
                        cmbBirim.SelectedValue = mintBirimPntr

                        mstrStokMuhHesap = .Item("MUHHESAP")
                        mintCins = .Item("CINS")

                        pnlMiktar.Enabled = True

                        Dim objArray(2) As Object
                        objArray(0) = txtBarkod.Text
                        objArray(1) = mstrPartiKodu
                        objArray(2) = mintLotNo

                        Dim blnFound As Boolean
                        Dim drListe As DataRow

                        ' `Contains` and `Find` with an object array need a three-column primary
                        ' key on the list table, in this order: barcode, batch code, lot number.
                        blnFound = mdsListe.Tables(0).Rows.Contains(objArray)
                        If blnFound = True Then
                            drListe = mdsListe.Tables(0).Rows.Find(objArray)
                        End If

                        txtMiktar.Focus()

                        ' The tracking flag is set only after the focus call above, so the final
                        ' focus lands on the batch box for tracked stock and on the quantity box
                        ' otherwise.
                        mblnStokPartiLotTakip = (.Item("DETAY TAKIP") = 2)
                        If mblnStokPartiLotTakip Then
                            pnlPartiLot.Enabled = True
                            txtParti.Focus()
                        Else
                            pnlPartiLot.Enabled = False
                            txtMiktar.Focus()
                        End If

                        ' Disabling the barcode box locks in this stock until the form is reset.
                        txtBarkod.Enabled = False
                    End With

                    Exit Sub

                Catch ex As Exception
                    MsgBox("Hata! Blok:BarkoddanStokGetir" & vbNewLine & "Mesaj:" & ex.Message, _
                           MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "HATA")
                End Try
            Else
                MsgBox("Stok bulunamadı!", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "UYARI")
            End If
        End If

        BarkodTemizle()

    End Sub

    ''' <summary>
    ''' Runs the pre-save checks in a fixed order and stops at the first failure, which switches to
    ''' the first tab and focuses the offending control. On success it disables the product panel so
    ''' the checked product cannot change.
    ''' </summary>
    Private Function KontrolEvrakAnaBaslik(ByVal blnDepoKontrol As Boolean) As Boolean
        Cursor.Current = Cursors.WaitCursor

        If dtpTarih.Value.Year < CInt(pstrYil) Then

            MsgBox("Geçmiş yıla veri girilemez.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 0
            dtpTarih.Focus()

            Return False
        End If

        If cmbDepo.SelectedIndex = -1 Then
            Cursor.Current = Cursors.Default

            MsgBox("Depo seçiniz.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 0
            cmbDepo.Focus()
            Return False
        End If

        If txtUrunKodu.Text = "" Then
            Cursor.Current = Cursors.Default

            MsgBox("Ürün giriniz.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 0
            UrunBulundu(True, False)
            Return False
        End If

        If txtUrunMiktar.Text = "" Then
            Cursor.Current = Cursors.Default

            MsgBox("Ürün miktarını giriniz.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 0
            txtUrunMiktar.Focus()
            Return False
        End If

        ' Batch-tracked products need a batch. Those whose code does not start with "T" also need
        ' rows already in `mdsListe`.
        If mblnUrunPartiLotTakip Then
            If txtUrunParti.Text.Trim = "" Then
                Cursor.Current = Cursors.Default

                MsgBox("Ürün parti giriniz.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "UYARI")
                TabControl1.SelectedIndex = 0
                txtUrunParti.Focus()
                Return False
            End If

            If txtUrunKodu.Text.StartsWith("T") = False AndAlso _
                mdsListe.Tables(0).Rows.Count = 0 Then

                Cursor.Current = Cursors.Default

                MsgBox("Üretim evrağını çağırınız.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "UYARI")
                TabControl1.SelectedIndex = 0
                txtUrunMiktar.Focus()
                Return False
            End If
        End If

        Try
            mdblUrunMiktar = Convert.ToDouble(txtUrunMiktar.Text)

            If mdblUrunMiktar = 0 Then
                Cursor.Current = Cursors.Default

                MsgBox("Ürün miktarı sıfır olamaz.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "UYARI")
                TabControl1.SelectedIndex = 0
                txtUrunMiktar.Focus()
                Return False
            End If
        Catch ex As Exception
            Cursor.Current = Cursors.Default

            MsgBox("Ürün miktarı hatalı.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "UYARI")
            TabControl1.SelectedIndex = 0
            txtUrunMiktar.Focus()
            Return False
        End Try

        ' The stock check runs only when the caller asks for it.
        If blnDepoKontrol Then
            Dim blnSonuc As Boolean = False

            ' When an evrak number is shown (neither blank nor "0"), the entered quantity is
            ' passed as the already-saved amount; for a new document it is 0.
            If Not (lblTxtEvrakNo.Text.Trim = "" Or lblTxtEvrakNo.Text.Trim = "0") Then
                mdblUrunKayitliMiktar = txtUrunMiktar.Text.Trim
            Else
                mdblUrunKayitliMiktar = 0
            End If

            ' Batch-tracked products are checked per batch, using the batch text and the lot
            ' number held in `txtUrunParti.Tag`.
            If mblnUrunPartiLotTakip Then
                blnSonuc = DepodakiPartiliMiktarKontrol(True, False, mstrUrunKodu, mstrUrunAdi, cmbDepo.SelectedValue, _
                                                        txtUrunParti.Text.Trim, txtUrunParti.Tag, _
                                                        dtpTarih.Value.Date, mdTarih, _
                                                        mdblUrunMiktar, mdblUrunKayitliMiktar)
            Else
                blnSonuc = DepodakiMiktarKontrol(True, False, mstrUrunKodu, mstrUrunAdi, cmbDepo.SelectedValue, _
                                                 dtpTarih.Value.Date, mdTarih, _
                                                 mdblUrunMiktar, mdblUrunKayitliMiktar)
            End If

            ' The check functions are given True as their first argument; this method adds no
            ' message of its own on failure.
            If Not blnSonuc Then
                Cursor.Current = Cursors.Default

                TabControl1.SelectedIndex = 0
                txtUrunMiktar.Focus()
                Return False
            End If

        End If


        Cursor.Current = Cursors.Default

        pnlUrun.Enabled = False

        Return True

    End Function
End Class
End Namespace
