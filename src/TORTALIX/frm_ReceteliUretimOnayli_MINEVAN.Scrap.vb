' Records a work order's Üretim rows and its Fire (scrap) entries through two independent flows.
' Üretim rows are deleted only from the in-memory dataset mdsUretimBilgi and are persisted as a
' whole by one asynchronous web service call, whose callback hands the result string back to the
' UI thread. The Fire section styles two read-only grids, fills them from stored procedures
' through WebServisIslem, and adds or deletes single Fire records. Each stored-procedure call
' pairs a "|"-separated list of parameter names with an object array in the same order. Every
' successful Fire add or delete reloads both Fire grids, and choosing a row in one Fire grid
' deselects the other and decides which of the add and delete buttons is enabled.
Namespace TORTALIX
Partial Public Class frm_ReceteliUretimOnayli_MINEVAN
    Inherits System.Windows.Forms.Form

    Private Delegate Sub MyDelegate(ByVal strSonuc As String)
    ''' <summary>
    ''' Same signature as IslemTamamlandiUretimBilgileri, so UretimBilgileriCallback can Invoke that
    ''' method with the result string.
    ''' </summary>
    Private Delegate Sub MyDelegateUretim(ByVal strSonuc As String)

#Region "Üretim"
    Private Sub cmbMakine_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbMakine.SelectedValueChanged
        ' This handler and the next each look only at their own combo, so the combo changed last
        ' decides btnUrtEkle; picking a machine enables it even while no personnel is selected.
        btnUrtEkle.Enabled = (cmbMakine.SelectedIndex <> -1)
    End Sub
    Private Sub cmbPersonel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPersonel.SelectedIndexChanged
        btnUrtEkle.Enabled = (cmbPersonel.SelectedIndex <> -1)
    End Sub
    Private Sub btnUrtKaydet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUrtKaydet.Click
        ' The label text is also the key sent with the save, so an empty label stops here before
        ' any service call starts.
        If lblTxtIsEmri.Text = "" Then
            MsgBox("Üretimi onaya göndermelisiniz!", MsgBoxStyle.Exclamation, "UYARI")
            Exit Sub
        End If
        Button_UretimBilgileriKaydet()
    End Sub
    ''' <summary>
    ''' Starts the save and returns at once without waiting; the cursor is reset and the result
    ''' shown later by IslemTamamlandiUretimBilgileri, reached through UretimBilgileriCallback.
    ''' </summary>
    Private Sub Button_UretimBilgileriKaydet()
        Cursor.Current = Cursors.WaitCursor
        Dim pResult As IAsyncResult
        Dim pCallBack As New AsyncCallback(AddressOf UretimBilgileriCallback)
        ' The proxy itself is passed as the async state so that the callback can call
        ' EndUretimBilgileriKaydet on the same instance that began the call.
        pResult = FenbedorWebService.BeginUretimBilgileriKaydet(mdsUretimBilgi, lblTxtIsEmri.Text, pintUserNo, pCallBack, FenbedorWebService)
        Cursor.Current = Cursors.WaitCursor
    End Sub
    Private Sub UretimBilgileriCallback(ByVal ar As IAsyncResult)
        ' A leading "*" marks failure for IslemTamamlandiUretimBilgileri. If the End call
        ' throws, the error message follows this marker.
        Dim strSonuc As String = "*"
        ' The instance created here is replaced by the cast below; the outer Catch covers a
        ' failing cast, the inner one a failing End call.
        Dim TheWs As EWS.Service = New EWS.Service
        Try
            TheWs = CType(ar.AsyncState, EWS.Service)
            Try
                ' Whatever string the service returns is passed on unchanged and counts as success
                ' unless it begins with "*".
                strSonuc = TheWs.EndUretimBilgileriKaydet(ar)
            Catch exp As Exception
                strSonuc = "*" & exp.Message
            End Try
        Catch exp As Exception
            strSonuc = "*" & exp.Message
        End Try
        ' The callback may run off the UI thread, and the handler shows message boxes and touches
        ' controls, so it is marshalled with Invoke when required.
        If InvokeRequired Then
            Invoke(New MyDelegateUretim(AddressOf IslemTamamlandiUretimBilgileri), New Object() {strSonuc})
        Else
            IslemTamamlandiUretimBilgileri(strSonuc)
        End If
    End Sub
    ''' <summary>
    ''' On success, UretimBilgileriGetir reloads the rows after the message is closed. On failure
    ''' the whole string, marker included, is shown; an exception "Timeout" thrown by the End call
    ''' appears as "*Timeout".
    ''' </summary>
    Private Sub IslemTamamlandiUretimBilgileri(ByVal strSonuc As String)
        If Not strSonuc.StartsWith("*") Then
            Cursor.Current = Cursors.Default
            MsgBox("Üretim bilgileri kaydedildi!", MsgBoxStyle.Information, "BİLGİ")
            UretimBilgileriGetir()
            frmStatusMessage.Hide()
        Else
            frmStatusMessage.Hide()
            Cursor.Current = Cursors.Default
            MsgBox(strSonuc, MsgBoxStyle.Exclamation, "UYARI")
        End If
    End Sub
    Private Sub btnUrtSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUrtSil.Click
        Button_UretimBilgileriSil()
    End Sub
    ''' <summary>
    ''' Removes the current grid row from mdsUretimBilgi only; nothing is sent to the service until
    ''' btnUrtKaydet saves the remaining rows.
    ''' </summary>
    Private Sub Button_UretimBilgileriSil()
        Cursor.Current = Cursors.WaitCursor
        Try
            Dim i As Integer = grdMakine.CurrentRowIndex
            ' Grid columns 0, 1, 4 and 5 are used as the key, so the table's primary key must be
            ' exactly these four columns in this order for Rows.Find to match. If nothing matches,
            ' Find returns Nothing and Delete throws, which ends in the "Silinemedi!" message.
            Dim PKvalue(3) As Object
            PKvalue(0) = grdMakine(i, 0)
            PKvalue(1) = grdMakine(i, 1)
            PKvalue(2) = grdMakine(i, 4)
            PKvalue(3) = grdMakine(i, 5)
            mdsUretimBilgi.Tables(0).Rows.Find(PKvalue).Delete()
            ' AcceptChanges removes the deleted row from the table entirely, so the row no longer
            ' appears in later saves as a Deleted row.
            mdsUretimBilgi.AcceptChanges()
            Cursor.Current = Cursors.Default
            btnUrtSil.Enabled = (mdsUretimBilgi.Tables(0).Rows.Count <> 0)
            ' The save button stays visible only while rows remain and a work order text is
            ' present.
            btnUrtKaydet.Visible = ((mdsUretimBilgi.Tables(0).Rows.Count <> 0) And (lblTxtIsEmri.Text.Trim <> ""))
        Catch exp As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Silinemedi!" + vbCrLf + exp.Message, MsgBoxStyle.Exclamation, "Uyarı")
        End Try
    End Sub
#End Region
#Region "Fire"
    ''' <summary>
    ''' Rebuilds the column styles of grdFireStok. Their order fixes the column indexes that
    ''' Button_FireEkle reads: 0 KODU, 1 ADI, 2 PARTI, 3 BIRIM, 4 LOT, 5 DEPO. Reordering them would
    ''' send the wrong values.
    ''' </summary>
    Private Sub GridKolonHazirlaFireStok()
        Dim AlternatingColor As Color
        Try
            AlternatingColor = pclrAlternate
            DataGridTableStyle3.GridColumnStyles.Clear()
            Dim tscFireStokKodu As New DataGridCustomColumns.DataGridCustomTextBoxColumn()
            With tscFireStokKodu
                .Owner = grdFireStok
                .HeaderText = "Kodu"
                .MappingName = "KODU"
                ' Visible widths are percentages of the grid width: 50, 30 and 15, which is 95
                ' percent in all. A 400-pixel grid gives 200, 120 and 60. Columns with width 0 are
                ' hidden but still readable by index.
                .Width = CInt((grdFireStok.Width * 50) / 100)
                .AlternatingBackColor = AlternatingColor
                .ReadOnly = True
            End With
            DataGridTableStyle3.GridColumnStyles.Add(tscFireStokKodu)
            Dim tscFireStokAdi As New DataGridCustomColumns.DataGridCustomTextBoxColumn()
            With tscFireStokAdi
                .Owner = grdFireStok
                .HeaderText = "Adı"
                .MappingName = "ADI"
                .Width = 0
                .AlternatingBackColor = AlternatingColor
                .ReadOnly = True
            End With
            DataGridTableStyle3.GridColumnStyles.Add(tscFireStokAdi)
            Dim tscFireStokParti As New DataGridCustomColumns.DataGridCustomTextBoxColumn()
            With tscFireStokParti
                .Owner = grdFireStok
                .HeaderText = "Parti"
                .MappingName = "PARTI"
                .Width = CInt((grdFireStok.Width * 30) / 100)
                .AlternatingBackColor = AlternatingColor
                .ReadOnly = True
            End With
            DataGridTableStyle3.GridColumnStyles.Add(tscFireStokParti)
            Dim tscFireStokBirim As New DataGridCustomColumns.DataGridCustomTextBoxColumn()
            With tscFireStokBirim
                .Owner = grdFireStok
                .HeaderText = "Birim"
                .MappingName = "BIRIM"
                .Width = CInt((grdFireStok.Width * 15) / 100)
                .AlternatingBackColor = AlternatingColor
                .ReadOnly = True
            End With
            DataGridTableStyle3.GridColumnStyles.Add(tscFireStokBirim)
            Dim tscFireStokLot As New DataGridCustomColumns.DataGridCustomTextBoxColumn()
            With tscFireStokLot
                .Owner = grdFireStok
                .HeaderText = "Lot"
                .MappingName = "LOT"
                .Width = 0
                .AlternatingBackColor = AlternatingColor
                .ReadOnly = True
            End With
            DataGridTableStyle3.GridColumnStyles.Add(tscFireStokLot)
            Dim tscFireStokDepo As New DataGridCustomColumns.DataGridCustomTextBoxColumn()
            With tscFireStokDepo
                .Owner = grdFireStok
                .HeaderText = "Depo"
                .MappingName = "DEPO"
                .Width = 0
                .AlternatingBackColor = AlternatingColor
                .ReadOnly = True
            End With
            DataGridTableStyle3.GridColumnStyles.Add(tscFireStokDepo)
            ' Must equal the TableName set in FireStokGetir, or the DataGrid will not apply this
            ' style to the bound view.
            DataGridTableStyle3.MappingName = "FIRESTOK"
        Catch exp As Exception
            MsgBox("Hata! Blok:GridKolonHazirlaFireStok" + vbCrLf + "Mesaj:" + exp.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub
    Private Sub GridKolonHazirlaFire()
        Dim AlternatingColor As Color
        Try
            AlternatingColor = pclrAlternate
            DataGridTableStyle2.GridColumnStyles.Clear()
            Dim tscFireID As New DataGridCustomColumns.DataGridCustomTextBoxColumn()
            With tscFireID
                .Owner = grdFire
                .HeaderText = "Id"
                .MappingName = "ID"
                .Width = 0
                .AlternatingBackColor = AlternatingColor
                .ReadOnly = True
            End With
            DataGridTableStyle2.GridColumnStyles.Add(tscFireID)
            Dim tscFireStokKodu As New DataGridCustomColumns.DataGridCustomTextBoxColumn()
            With tscFireStokKodu
                .Owner = grdFire
                .HeaderText = "Kodu"
                .MappingName = "KODU"
                ' The visible widths of 40, 15, 20 and 25 percent add up to the full grid width.
                .Width = CInt((grdFire.Width * 40) / 100)
                .AlternatingBackColor = AlternatingColor
                .ReadOnly = True
            End With
            DataGridTableStyle2.GridColumnStyles.Add(tscFireStokKodu)
            Dim tscFireStokAdi As New DataGridCustomColumns.DataGridCustomTextBoxColumn()
            With tscFireStokAdi
                .Owner = grdFire
                .HeaderText = "Adı"
                .MappingName = "ADI"
                .Width = 0
                .AlternatingBackColor = AlternatingColor
                .ReadOnly = True
            End With
            DataGridTableStyle2.GridColumnStyles.Add(tscFireStokAdi)
            Dim tscFireStokParti As New DataGridCustomColumns.DataGridCustomTextBoxColumn()
            With tscFireStokParti
                .Owner = grdFire
                .HeaderText = "Parti"
                .MappingName = "PARTI"
                .Width = CInt((grdFire.Width * 15) / 100)
                .AlternatingBackColor = AlternatingColor
                .ReadOnly = True
            End With
            DataGridTableStyle2.GridColumnStyles.Add(tscFireStokParti)
            Dim tscFireMiktar As New DataGridCustomColumns.DataGridCustomTextBoxColumn()
            With tscFireMiktar
                .Owner = grdFire
                .HeaderText = "Miktar"
                .MappingName = "MIKTAR"
                ' Miktar is shown with thousands grouping and four decimals, so 1234.5 displays as
                ' 1,234.5000 under a culture that uses those separators.
                .Format = "#,##0.0000"
                .Width = CInt((grdFire.Width * 20) / 100)
                .Alignment = HorizontalAlignment.Right
                .AlternatingBackColor = AlternatingColor
                .ReadOnly = True
            End With
            DataGridTableStyle2.GridColumnStyles.Add(tscFireMiktar)
            Dim tscFireStokBirim As New DataGridCustomColumns.DataGridCustomTextBoxColumn()
            With tscFireStokBirim
                .Owner = grdFire
                .HeaderText = "Birim"
                .MappingName = "BIRIM"
                .Width = 0
                .AlternatingBackColor = AlternatingColor
                .ReadOnly = True
            End With
            DataGridTableStyle2.GridColumnStyles.Add(tscFireStokBirim)
            Dim tscFireNeden As New DataGridCustomColumns.DataGridCustomTextBoxColumn()
            With tscFireNeden
                .Owner = grdFire
                .HeaderText = "Nedeni"
                .MappingName = "NEDEN"
                .Width = CInt((grdFire.Width * 25) / 100)
                .AlternatingBackColor = AlternatingColor
                .ReadOnly = True
            End With
            DataGridTableStyle2.GridColumnStyles.Add(tscFireNeden)
            ' Must match the TableName "FIRE" set in FireKayitGetir.
            DataGridTableStyle2.MappingName = "FIRE"
        Catch exp As Exception
            MsgBox("Hata! Blok:GridKolonHazirlaFire" + vbCrLf + "Mesaj:" + exp.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub
    ''' <summary>
    ''' Loads the stock rows for pstrIsEmriKodu, not for lblTxtIsEmri. If WebServisIslem returns
    ''' Nothing, the grid keeps its previous data source.
    ''' </summary>
    Private Sub FireStokGetir()
        Dim pstrSorgu As String = ""
        Dim pobjParameters(0) As Object
        pstrSorgu &= "@ISEMRI"
        pobjParameters(0) = pstrIsEmriKodu
        ' WebServisIslem gets 0 here and in FireKayitGetir, and 1 in the add and delete methods.
        Dim pdsGridBilgi As DataSet = WebServisIslem(0, "sp_EB_IsemrindenFireStokSec", pstrSorgu, pobjParameters)
        If Not pdsGridBilgi Is Nothing Then
            ' The table is renamed so that it matches DataGridTableStyle3.MappingName.
            pdsGridBilgi.Tables(0).TableName = "FIRESTOK"
            Dim dv As DataView = pdsGridBilgi.Tables(0).DefaultView
            ' AllowDelete = False stops rows from being removed through the grid itself; Fire
            ' records change only through the stored procedures.
            dv.AllowDelete = False
            grdFireStok.DataSource = dv
        End If
    End Sub
    ''' <summary>
    ''' Clears the inputs and disables both buttons until a row is chosen again in one of the grids.
    ''' </summary>
    Private Sub Button_FireYeni()
        txtFireMiktar.Text = ""
        cmbNeden.SelectedIndex = -1
        btnFireEkle.Enabled = False
        btnFireSatirSil.Enabled = False
    End Sub
    ''' <summary>
    ''' Checks the input first, then inserts one Fire record for the selected stock row, reloads
    ''' both grids and resets the inputs.
    ''' </summary>
    Private Sub Button_FireEkle()
        Try
            Dim pstrSorgu As String
            Dim pobjParameters() As Object
            Try
                If lblTxtIsEmri.Text = "" Then
                    Cursor.Current = Cursors.Default
                    MsgBox("Önce üretimi kaydediniz!", MsgBoxStyle.Exclamation, "UYARI")
                    ' Switches TabControl1 to tab index 1 so the user can deal with the missing
                    ' work order there.
                    TabControl1.SelectedIndex = 1
                    Exit Sub
                End If
                Dim miktar As Double = Convert.ToDouble(txtFireMiktar.Text)
                If miktar = 0 Then
                    Cursor.Current = Cursors.Default
                    MsgBox("Miktar sıfır olamaz!", MsgBoxStyle.Exclamation, "UYARI")
                    txtFireMiktar.Focus()
                    Exit Sub
                End If
                If cmbNeden.SelectedIndex = -1 Then
                    Cursor.Current = Cursors.Default
                    MsgBox("Neden seçiniz!", MsgBoxStyle.Exclamation, "UYARI")
                    cmbNeden.Focus()
                    Exit Sub
                End If
            Catch exp As Exception
                Cursor.Current = Cursors.Default
                MsgBox("Hatalı miktar girişi!", MsgBoxStyle.Exclamation, "UYARI")
                txtFireMiktar.Focus()
                Exit Sub
            End Try
            pstrSorgu = ""
            ' Makes room for nine values. The names are built as "@TARIH|@ISEMRI|...|@USERNO", and
            ' index n of the array belongs to the n-th name.
            ReDim pobjParameters(8)

            pstrSorgu &= "@TARIH"
            pobjParameters(0) = dtpTarih.Value.Date
            pstrSorgu &= "|@ISEMRI"
            pobjParameters(1) = lblTxtIsEmri.Text
            pstrSorgu &= "|@STOKKODU"
            ' Indexes 0, 2, 4 and 5 select KODU, PARTI, LOT and DEPO from the column order set in
            ' GridKolonHazirlaFireStok.
            pobjParameters(2) = grdFireStok.Item(grdFireStok.CurrentRowIndex, 0)
            pstrSorgu &= "|@PARTIKODU"
            pobjParameters(3) = grdFireStok.Item(grdFireStok.CurrentRowIndex, 2)
            pstrSorgu &= "|@LOTNO"
            pobjParameters(4) = grdFireStok.Item(grdFireStok.CurrentRowIndex, 4)
            pstrSorgu &= "|@MIKTAR"
            ' The text is parsed again; it already passed the same conversion during validation.
            pobjParameters(5) = Convert.ToDouble(txtFireMiktar.Text)
            pstrSorgu &= "|@DEPO"
            pobjParameters(6) = grdFireStok.Item(grdFireStok.CurrentRowIndex, 5)
            pstrSorgu &= "|@NEDEN"
            pobjParameters(7) = cmbNeden.SelectedValue
            pstrSorgu &= "|@USERNO"
            pobjParameters(8) = pintUserNo

            Dim pdsGridBilgi As DataSet = WebServisIslem(1, "sp_EB_FenbedorFireEkle", pstrSorgu, pobjParameters)
            If Not pdsGridBilgi Is Nothing Then
                ' The first cell of the first result row is the outcome: -1 reports a cancelled
                ' operation, and any other value counts as success. An empty result table throws
                ' here and is reported by the outer Catch.
                Dim prowIslemSonucu As DataRow = pdsGridBilgi.Tables(0).Rows(0)
                ' When WebServisIslem returns Nothing, neither a reload nor a message follows.
                If prowIslemSonucu.Item(0) <> -1 Then
                    FireStokGetir()
                    FireKayitGetir()
                Else
                    Cursor.Current = Cursors.Default
                    MsgBox("Hata! Blok:Button_FireEkle" + vbCrLf + "Mesaj: İşlem iptal edildi.", MsgBoxStyle.Critical, "HATA")
                End If
            End If
        Catch exp As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:Button_FireEkle" + vbCrLf + "Mesaj:" + exp.Message, MsgBoxStyle.Critical, "HATA")
        End Try
        ' Runs after success, failure and exceptions alike once validation has passed.
        Button_FireYeni()
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Deletes the Fire record whose hidden ID sits in column 0 of the current grdFire row, then
    ''' reloads both grids as Button_FireEkle does.
    ''' </summary>
    Private Sub Button_FireSatirSil()
        Try
            Dim pstrSorgu As String
            Dim pobjParameters(1) As Object
            pstrSorgu = ""
            pstrSorgu &= "@RECNO"
            pobjParameters(0) = grdFire.Item(grdFire.CurrentRowIndex, 0)
            pstrSorgu &= "|@USERNO"
            pobjParameters(1) = pintUserNo
            Dim pdsGridBilgi As DataSet = WebServisIslem(1, "sp_EB_FenbedorFireSil", pstrSorgu, pobjParameters)
            If Not pdsGridBilgi Is Nothing Then
                Dim prowIslemSonucu As DataRow = pdsGridBilgi.Tables(0).Rows(0)
                If prowIslemSonucu.Item(0) <> -1 Then
                    FireStokGetir()
                    FireKayitGetir()
                Else
                    Cursor.Current = Cursors.Default
                    MsgBox("Hata! Blok:Button_FireSatirSil" + vbCrLf + "Mesaj: İşlem iptal edildi.", MsgBoxStyle.Critical, "HATA")
                End If
            End If
        Catch exp As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hata! Blok:Button_FireSatirSil" + vbCrLf + "Mesaj:" + exp.Message, MsgBoxStyle.Critical, "HATA")
        End Try
        Button_FireYeni()
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Loads the saved Fire records for pstrIsEmriKodu and binds them under the table name "FIRE"
    ''' expected by DataGridTableStyle2.
    ''' </summary>
    Private Sub FireKayitGetir()
        Dim pstrSorgu As String = ""
        Dim pobjParameters(0) As Object
        pstrSorgu &= "@ISEMRI"
        pobjParameters(0) = pstrIsEmriKodu
        Dim pdsGridBilgi As DataSet = WebServisIslem(0, "sp_EB_FenbedorFireSec", pstrSorgu, pobjParameters)
        If Not pdsGridBilgi Is Nothing Then
            pdsGridBilgi.Tables(0).TableName = "FIRE"
            Dim dv As DataView = pdsGridBilgi.Tables(0).DefaultView
            dv.AllowDelete = False
            grdFire.DataSource = dv
        End If
    End Sub
    Private Sub btnFireYeni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFireYeni.Click
        Button_FireYeni()
    End Sub
    ''' <summary>
    ''' Choosing a row in grdFire enables only deletion and clears the highlight in grdFireStok, so
    ''' the two buttons are never both enabled by these handlers.
    ''' </summary>
    Private Sub grdFire_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdFire.CurrentCellChanged
        grdFire.Select(Me.grdFire.CurrentCell.RowNumber)
        btnFireSatirSil.Enabled = True
        If grdFireStok.CurrentRowIndex >= 0 Then
            grdFireStok.UnSelect(grdFireStok.CurrentRowIndex)
        End If
        btnFireEkle.Enabled = False
    End Sub
    Private Sub btnFireEkle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFireEkle.Click
        Button_FireEkle()
    End Sub
    Private Sub btnFireSatirSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFireSatirSil.Click
        Button_FireSatirSil()
    End Sub
    ''' <summary>
    ''' The mirror of grdFire_CurrentCellChanged: a stock row enables adding, disables deletion and
    ''' clears the grdFire highlight.
    ''' </summary>
    Private Sub grdFireStok_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdFireStok.CurrentCellChanged
        grdFireStok.Select(Me.grdFireStok.CurrentCell.RowNumber)
        btnFireEkle.Enabled = True
        If grdFire.CurrentRowIndex >= 0 Then
            grdFire.UnSelect(grdFire.CurrentRowIndex)
        End If
        btnFireSatirSil.Enabled = False
    End Sub
#End Region
End Class
End Namespace
