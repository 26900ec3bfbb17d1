' Runs one stock-count session on a form, keeping each scanned barcode and its counted quantity in
' the in-memory table SAYIM, keyed by barcode, shown in grdListe. Entering a barcode calls
' ListedeVarYok, which points the shared row field dr at the existing row or a new detached one;
' Button_Ekle, Button_Cikar and Button_Sil then act on dr and keep dblToplamMiktar in step with
' the rows. Sessions are saved to and reopened from text files of "barcode;quantity" lines, and a
' chosen file can be uploaded through the web service. blnSaklandi tracks unsaved edits, so new,
' open and exit first offer to save through SaklandiKontrol.
Imports System.IO

Namespace TORTALIX
Public Class frm_Sayim
   Inherits System.Windows.Forms.Form

   ''' <summary>
   ''' False after any add, subtract or delete; True after a successful save or a file open, which
   ''' stops SaklandiKontrol from asking.
   ''' </summary>
   Private blnSaklandi As Boolean = False
   Private blnYeni As Boolean = False
   Private dsSayim As DataSet
   ''' <summary>
   ''' Running sum of every row's MIKTAR, updated by each edit rather than recomputed from the
   ''' table, so each change must also adjust it.
   ''' </summary>
   Private dblToplamMiktar As Double = 0
   ''' <summary>
   ''' Mirrors chkMiktar: when True, pressing Enter on a barcode adds the current quantity (reset to
   ''' 1) at once and hides the quantity and action panels.
   ''' </summary>
   Private blnMiktarOtomatik As Boolean = False
   Private strStokKodu As String = ""
   ''' <summary>
   ''' The host name is the base of the default open and save file names, so a save-and-reopen on
   ''' the same device lands on the same file.
   ''' </summary>
   Private strDeviceName As String = DeviceName()
   Private blnListedeVar As Boolean = False
   ''' <summary>
   ''' Row being edited, set by ListedeVarYok to the found row or a new detached row, and cleared by
   ''' BarkodTemizle; Button_Cikar and Button_Sil read it, so they depend on a lookup having run
   ''' first.
   ''' </summary>
   Private dr As DataRow

   Private Sub frm_Sayim_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
      If e.KeyCode = Keys.F3 Then ' Çıkış
         Button_Cikis()
      End If
   End Sub

   Private Sub frm_Sayim_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
      ' The save name has no extension because TextDosyayaYaz appends ".txt", which makes it match
      ' this open name.
      openfd.FileName = GetBackUpDirectory() & "\" & strDeviceName & ".txt"
      savefd.FileName = GetBackUpDirectory() & "\" & strDeviceName

      GridKolonHazirla()
      ' Must run before Temizle, which clears dsSayim and reads its row count.
      DatasetTabloHazirlaSayim()
      Temizle()
   End Sub

   ''' <summary>
   ''' Starts an empty session: the table and total are zeroed, and Save stays disabled because
   ''' ToplamMiktarGoster only ever enables it.
   ''' </summary>
   Private Sub Temizle()
      dblToplamMiktar = 0
      blnSaklandi = False
      blnYeni = True
      btnSakla.Enabled = False
      dsSayim.Clear()
      ToplamMiktarGoster()

      BarkodTemizle()
   End Sub

   ''' <summary>
   ''' Resets the entry fields for the next scan; dr is cleared, so subtract and delete have no row
   ''' until another barcode lookup.
   ''' </summary>
   Private Sub BarkodTemizle()
      dr = Nothing
      blnListedeVar = False
      txtBarkod.Text = ""
      txtMiktar.Text = 1
      lblOncekiMiktar.Text = ""
      pnlIslemler.Enabled = False
      pnlMiktar.Enabled = False
      pnlMiktar.Visible = Not blnMiktarOtomatik
      pnlIslemler.Visible = Not blnMiktarOtomatik
      txtBarkod.Focus()
   End Sub

   Private Sub GridKolonHazirla()
      Try
         Dim clrAlternate As Color = pclrAlternate

         grdTableStyle.GridColumnStyles.Clear()

         Dim mStyle1 As New DataGridCustomColumns.DataGridCustomTextBoxColumn
         With mStyle1
            .Owner = grdListe
            .HeaderText = "Barkod"
            .MappingName = "BARKOD"
            ' Widths are fractions of the grid: 50% for the barcode and 25% for the quantity.
            .Width = grdListe.Width * 50 / 100
            .AlternatingBackColor = clrAlternate
            .ReadOnly = True
         End With
         grdTableStyle.GridColumnStyles.Add(mStyle1)

         Dim mStyle2 As New DataGridCustomColumns.DataGridCustomTextBoxColumn
         With mStyle2
            .Owner = grdListe
            .HeaderText = "Miktar"
            .MappingName = "MIKTAR"
            .Format = "#,##0.00"
            .Width = grdListe.Width * 25 / 100
            .Alignment = HorizontalAlignment.Right
            .AlternatingBackColor = clrAlternate
            .ReadOnly = True
         End With
         grdTableStyle.GridColumnStyles.Add(mStyle2)

         ' Matches the table name created in DatasetTabloHazirlaSayim, so the grid uses these
         ' column styles for the bound view.
         grdTableStyle.MappingName = "SAYIM"

      Catch ex As Exception
         MsgBox("Hata! Blok:GridKolonHazirla" & vbCrLf & "Mesaj:" & ex.Message, 16, "HATA")
      End Try
   End Sub

#Region "DataSet"

   Private Sub DatasetTabloHazirlaSayim()
      ' Dataset oluştur
      Try
         dsSayim = New DataSet
         dsSayim.Tables.Add("SAYIM")

         With dsSayim.Tables("SAYIM")
            .Columns.Add("BARKOD", Type.GetType("System.String")).DefaultValue = ""
            .Columns.Add("MIKTAR", Type.GetType("System.Double")).DefaultValue = 0
            ' Barcode is the primary key, so Rows.Contains/Find can look it up and a second row
            ' with the same barcode raises a constraint error.
            .PrimaryKey = New DataColumn() {.Columns("BARKOD")}
         End With

         Dim dvT1 As DataView = dsSayim.Tables(0).DefaultView
         ' Rows cannot be deleted from the grid itself; removal goes only through Button_Sil,
         ' which also corrects the total.
         dvT1.AllowDelete = False

         grdListe.DataSource = dvT1

      Catch ex As Exception
         Cursor.Current = Cursors.Default
         MsgBox("Hata! Blok:DatasetTabloHazirlaSayim" & vbCrLf & "Mesaj:" & ex.Message, 16, "HATA")
      End Try
   End Sub

#End Region

#Region "btnAc_Click"
   Private Sub btnAc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAc.Click
      Button_Ac()
   End Sub

   Private Sub Button_Ac()
      ' Offers to save unsaved work before the current rows are replaced by the file's contents.
      SaklandiKontrol()

      Dim strFilePath As String = ""
      If openfd.ShowDialog() = DialogResult.OK Then
         inputPanel1.Enabled = False
         strFilePath = openfd.FileName
      End If

      If strFilePath = "" Then Return

      ' Clears the table first, so an opened file replaces the session instead of merging into it.
      Temizle()

      Cursor.Current = Cursors.WaitCursor

      frmStatusMessage.Show("Lütfen bekleyiniz...")

      blnYeni = False
      ' The loaded rows equal the file's contents, so no save prompt is needed until the next
      ' edit.
      blnSaklandi = True
      Dim streamIn As StreamReader = Nothing
      Try
         streamIn = File.OpenText(strFilePath)
         Dim strS As String
         dblToplamMiktar = 0

         Do While streamIn.Peek() >= 0
            strS = streamIn.ReadLine

            ' Each line is "barcode;quantity"; lines with an empty barcode are skipped, while a
            ' missing quantity field, a non-numeric quantity or a repeated barcode throws and ends
            ' the load, keeping the rows read so far.
            Dim strArray As Object() = strS.Split(";")
            If strArray(0).ToString.Trim.Length > 0 Then
               Dim dr As DataRow = dsSayim.Tables(0).NewRow
               dr("BARKOD") = strArray(0).ToString.Trim
               dr("MIKTAR") = CDbl(strArray(1).ToString.Trim)
               dsSayim.Tables(0).Rows.Add(dr)
               dblToplamMiktar += dr("MIKTAR")
               ToplamMiktarGoster()
            End If
         Loop

         streamIn.Close()

      Catch exp As Exception
         frmStatusMessage.Hide()
         Cursor.Current = Cursors.Default
         MsgBox("Hata:" & exp.Message, 16, "UYARI")
         If streamIn IsNot Nothing Then
            streamIn.Close()
         End If
      End Try

      frmStatusMessage.Hide()
      Cursor.Current = Cursors.Default

   End Sub

#End Region

#Region "btnBarkodTemizle"
   Private Sub btnBarkodTemizle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBarkodTemizle.Click
      BarkodTemizle()

   End Sub

#End Region

#Region "btnEkleClick"
   Private Sub btnEkle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEkle.Click
      Button_Ekle()
   End Sub

   Private Function MiktarKontrol() As Boolean
      Dim blnMiktarOK As Boolean = False
      Try
         blnMiktarOK = Convert.ToDouble(txtMiktar.Text) <> 0
      Catch exp As Exception
         MsgBox("Hatalı miktar girişi.", MsgBoxStyle.Exclamation, "UYARI")
         txtMiktar.Focus()
         Return False
      End Try
      If blnMiktarOK = False Then
         MsgBox("Miktar sıfır olamaz.", MsgBoxStyle.Exclamation, "UYARI")
         txtMiktar.Focus()
         Return False
      End If
      Return True
   End Function

   Private Sub Button_Ekle()
      If MiktarKontrol() = False Then Return

      Dim dblEklenecekMiktar As Double = Convert.ToDouble(txtMiktar.Text.Trim)
      Cursor.Current = Cursors.WaitCursor
      Try
         blnSaklandi = False
         ' Existing barcode: the old amount is removed from the total and added to the new amount;
         ' e.g. row 3, total 10, entry 2 gives total 7, row 5, then total 12 at the +=.
         If blnListedeVar Then
            ' toplam miktarı düzelt
            dblToplamMiktar -= dr("MIKTAR")
            ' stok miktarını düzelt
            dblEklenecekMiktar += dr("MIKTAR")
            ' miktarı eklensin
            dr("MIKTAR") = dblEklenecekMiktar
         Else
            ' Listeye dataset'i ekle
            dr("BARKOD") = txtBarkod.Text.Trim
            ' New barcode: dr is the detached row made by ListedeVarYok, so adding it here is what
            ' puts it into the table.
            dr("MIKTAR") = dblEklenecekMiktar
            dsSayim.Tables(0).Rows.Add(dr)

            ' Selects the new row in the grid so the latest scan is highlighted.
            Dim iSatirNo As Integer = dsSayim.Tables(0).Rows.IndexOf(dr)
            grdListe.UnSelect(grdListe.CurrentRowIndex)
            grdListe.Select(iSatirNo)
            grdListe.CurrentRowIndex = iSatirNo
         End If
         dblToplamMiktar += dblEklenecekMiktar
         ToplamMiktarGoster()
         BarkodTemizle()

      Catch ex As Exception
         MsgBox("Hata:" & ex.Message, 16, "HATA")
      End Try
      Cursor.Current = Cursors.Default

   End Sub

#End Region

#Region "btnYeni_Click"
   Private Sub btnYeni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYeni.Click
      SaklandiKontrol()
      Temizle()
   End Sub

#End Region

#Region "btnCikis_Click"
   Private Sub btnCikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikis.Click
      Button_Cikis()
   End Sub

   Private Sub Button_Cikis()
      If MsgBox("Çıkmak istediğinize emin misiniz?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Çıkış") = MsgBoxResult.Yes Then
         ' Offers to save before closing; if the save dialog is cancelled the form still closes.
         SaklandiKontrol()
         Me.Close()
      End If
   End Sub

#End Region

#Region "btnSakla_Click"
   Private Sub btnSakla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSakla.Click
      Button_Sakla()
   End Sub

   ''' <summary>
   ''' Asks for a file name; a cancelled dialog leaves the path empty and nothing is written.
   ''' </summary>
   Private Sub Button_Sakla()
      Dim strPath As String = ""

      ' Save dialog'u aç            
      If savefd.ShowDialog() = DialogResult.OK Then
         inputPanel1.Enabled = False
         strPath = savefd.FileName
      End If
      MsgBox(strPath)

      ' Dosya adı boş ise işlemi iptal et
      If strPath = "" Then
         Return
      End If

      ' Text dosyasına yaz
      TextDosyayaYaz(strPath & ".txt")

   End Sub

   Private Sub TextDosyayaYaz(ByVal strFilePath As String)
      frmStatusMessage.Show("Lütfen bekleyiniz...")

      Cursor.Current = Cursors.WaitCursor

      Try
         Using streamWriter As StreamWriter = File.CreateText(strFilePath)
            ' Writes rows in table order, one "barcode;quantity" line each, the same layout
            ' Button_Ac reads back.
            For i As Integer = 0 To dsSayim.Tables(0).Rows.Count - 1
               With dsSayim.Tables(0).Rows(i)
                  streamWriter.WriteLine(.Item("BARKOD") & ";" & .Item("MIKTAR").ToString)
               End With
            Next
         End Using

         ' Only reached when every line was written; a failure leaves the session marked unsaved.
         blnSaklandi = True
      Catch exp As Exception
         Cursor.Current = Cursors.Default
         frmStatusMessage.Hide()
         MsgBox("Hata:" & exp.Message, 16, "HATA")
      End Try

      Cursor.Current = Cursors.Default
      frmStatusMessage.Hide()

   End Sub

#End Region

   Private Sub txtMiktar_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.GotFocus
      txtMiktar.Select(0, txtMiktar.TextLength)
      inputPanel1.Enabled = True
   End Sub

   Private Sub txtMiktar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMiktar.KeyDown
      Select Case e.KeyCode
         Case Keys.Enter
            Button_Ekle()
         Case Keys.Escape
            ' Escape shows or hides the input panel without leaving the field.
            inputPanel1.Enabled = Not inputPanel1.Enabled
         Case Keys.F1
            ' F1/F2 only act when the buttons are enabled, which ListedeVarYok allows only for a
            ' barcode already in the list.
            If btnCikar.Enabled Then Button_Cikar()
         Case Keys.F2
            If btnSil.Enabled Then Button_Sil()
      End Select

   End Sub

   Private Sub txtMiktar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMiktar.KeyPress
      ' The key is swallowed whenever RestrictTxtDecimal returns True.
      e.Handled = RestrictTxtDecimal(Asc(e.KeyChar))
   End Sub

   Private Sub txtMiktar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMiktar.LostFocus
      inputPanel1.Enabled = False
   End Sub

   Private Sub txtMiktar_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMiktar.TextChanged
      With txtMiktar

         ' An empty field or a lone comma becomes "1", selected so the next keystroke replaces it.
         If .TextLength = 0 Or .Text = "," Then
            .Text = 1
            .Select(0, 1)
         End If
         ' Drops a leading zero from a two-character whole number, e.g. "05" becomes "5".
         If .Text.IndexOf(",") < 0 And .TextLength = 2 And .Text.StartsWith("0") Then
            .Text = .Text.Substring(1)
            .Select(1, 0)
         End If
         ' A second comma is cut off as it is typed, e.g. "1,2," becomes "1,2".
         If .Text.IndexOf(",") <> .Text.LastIndexOf(",") Then
            .Text = .Text.Substring(0, Len(.Text) - 1)
            .Select(.TextLength, 0)
         End If

         Dim dblMiktar As Double = 0
         btnEkle.Enabled = False
         Try
            ' Add is enabled only for a value that parses and is above zero; text that fails to
            ' parse leaves it disabled.
            dblMiktar = Convert.ToDouble(.Text)
            If dblMiktar > 0 Then
               btnEkle.Enabled = True
            End If
         Catch ex As Exception

         End Try
      End With
   End Sub

   Private Sub txtBarkod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBarkod.KeyDown
      Select Case e.KeyCode
         Case Keys.Enter
            ' Empty or "0" barcodes are discarded rather than looked up.
            If txtBarkod.Text.Trim = "" Or txtBarkod.Text.Trim = "0" Then
               BarkodTemizle()
               Return
            End If
            ListedeVarYok()
            If blnMiktarOtomatik Then
               ' In automatic mode txtMiktar still holds the 1 set by BarkodTemizle, so each scan
               ' adds one unit.
               Button_Ekle()
            End If
         Case Keys.Escape
            inputPanel1.Enabled = Not inputPanel1.Enabled
      End Select

   End Sub

   Private Sub ToplamMiktarGoster()
      lblToplamMiktar.Text = String.Format("Satır:{0} - Miktar:{1} ", dsSayim.Tables(0).Rows.Count, dblToplamMiktar)
      ' Save is enabled once rows exist and is disabled again only by Temizle.
      If dsSayim.Tables(0).Rows.Count > 0 Then
         btnSakla.Enabled = True
      End If
   End Sub


   Private Sub grdListe_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdListe.CurrentCellChanged
      ' Highlights the whole row of the current cell.
      grdListe.Select(grdListe.CurrentCell.RowNumber)
   End Sub

   Private Sub SaklandiKontrol()
      ' Asks only when there are rows and edits since the last save or open; answering No discards
      ' nothing but skips saving.
      If Not blnSaklandi And dsSayim.Tables(0).Rows.Count > 0 Then
         If MsgBox("Henüz kaydedilmemiş. Kaydedilsin mi?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Button_Sakla()
         End If
      End If
   End Sub

   Private Sub chkMiktar_Keydown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkMiktar.KeyDown
      If e.KeyCode = Keys.Enter Then
         chkMiktar.Checked = Not chkMiktar.Checked
      End If
   End Sub

   Private Sub chkMiktar_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMiktar.CheckedChanged
      ' Changing the mode also clears the current entry so the panels match the new mode.
      blnMiktarOtomatik = chkMiktar.Checked
      pnlMiktar.Visible = Not blnMiktarOtomatik
      BarkodTemizle()
   End Sub

   ''' <summary>
   ''' Returns True only when the web service finds stock for the entered barcode; an unreachable
   ''' server, no rows or a null result each show a message, clear the entry and return False.
   ''' </summary>
   Private Function BarkoddanStokGetir() As Boolean
      Try
         strStokKodu = ""

         Dim ds As New DataSet

         ' Stok kodu bulma
         Dim strParamName As String = "@BARKOD"
         Dim psParamValue As Object() = {txtBarkod.Text}

         Try
            ds = FenbedorWebService.Kayit_Oku("sp_EB_BarkoddanStokSec", strParamName, psParamValue)
         Catch ex As Exception
            MsgBox("Sunucuya ulaşılamadı!", 48, "UYARI")
            BarkodTemizle()
            Return False
         End Try

         If ds IsNot Nothing Then
            If ds.Tables(0).Rows.Count > 0 Then
               Return True
            Else
               MsgBox("Stok bulunamadı!", 48, "UYARI")
               BarkodTemizle()
               Return False
            End If
         Else
            MsgBox("Hata! Blok:BarkoddanStokGetir" & vbCrLf & "Mesaj:Sorgu hatası", 16, "HATA")
            BarkodTemizle()
            Return False
         End If

      Catch ex As Exception
         MsgBox("Hata! Blok:BarkoddanStokGetir" & vbCrLf & "Mesaj:" & ex.Message, 16, "HATA")
         BarkodTemizle()
         Return False
      End Try


   End Function

   Private Function DeviceName() As String
      ' The device's host name, which sets the default file names.
      Dim strName As String = System.Net.Dns.GetHostName()
      Return strName
   End Function

   Private Function ReadFile(ByVal FilePath As String) As Byte()
      Dim stream As FileStream = Nothing
      Try
         stream = File.Open(FilePath, FileMode.Open, FileAccess.Read)
         ' Reads the whole file into one buffer sized to its length; any error returns Nothing
         ' instead of throwing.
         Dim buf(stream.Length - 1) As Byte
         stream.Read(buf, 0, stream.Length)
         Return buf
      Catch exp As Exception
         Return Nothing
      Finally
         If stream IsNot Nothing Then
            stream.Close()
         End If
      End Try
   End Function

   Private Sub UploadFile()
      Dim strFilePath As String = ""
      If openfd.ShowDialog = DialogResult.OK Then
         strFilePath = openfd.FileName
      End If
      If strFilePath = "" Then Return
      Try
         Cursor.Current = Cursors.WaitCursor
         frmStatusMessage.Show("Dosya yükleniyor." & vbCrLf & "Lütfen bekleyiniz...")
         Dim binary As Byte() = ReadFile(strFilePath)
         Dim strReturn As String = FenbedorWebService.UploadFile("", strFilePath, binary)
         Cursor.Current = Cursors.Default
         frmStatusMessage.Hide()
         ' The service's reply is treated as a failure only when it starts with "Hata"; otherwise
         ' the upload is reported as done.
         If Not strReturn.StartsWith("Hata") Then
            MsgBox(strFilePath & " başarıyla yüklendi.", 64, "UPLOAD")
         Else
            MsgBox(strFilePath & " yüklenemedi." & strReturn, 16, "UPLOAD")
         End If
      Catch exp As Exception
         Cursor.Current = Cursors.Default
         frmStatusMessage.Hide()
         MsgBox("Hata:" & exp.Message, 16, "UPLOAD")
      End Try
   End Sub

   Private Sub btnGonder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGonder.Click
      UploadFile()
   End Sub

   Private Sub Button_Sil()
      ' Reads the values first, since a deleted row's fields can no longer be read.
      Dim strBarkod As String = dr("BARKOD")
      Dim dblSilinecekMiktar As Double = dr("MIKTAR")
      If MsgBox(strBarkod & " silinsin mi?", 36, "Barkod Sil") = MsgBoxResult.Yes Then
         blnSaklandi = False
         Cursor.Current = Cursors.WaitCursor
         Try

            ' Rows here are only ever added, never accepted, so Delete removes the row outright
            ' and it drops out of the row count and the saved file.
            dr.Delete()
            dblToplamMiktar -= dblSilinecekMiktar
            ToplamMiktarGoster()
            BarkodTemizle()
            If dsSayim.Tables(0).Rows.Count > 0 Then
               grdListe.UnSelect(grdListe.CurrentRowIndex)
            End If
         Catch exp As Exception
            Cursor.Current = Cursors.Default
            MsgBox("Hata : " & exp.Message)
         End Try
         Cursor.Current = Cursors.Default
      End If
      txtBarkod.Focus()
   End Sub

   Private Sub Button_Cikar()
      If MiktarKontrol() = False Then Return

      Dim dblCikarilacakMiktar As Double = Convert.ToDouble(txtMiktar.Text.Trim)
      Try
         ' The amount must be less than the current quantity, so a row never reaches zero this
         ' way; e.g. row 5: subtracting 2 leaves 3, subtracting 5 is refused.
         If dr("MIKTAR") <= dblCikarilacakMiktar Then
            MsgBox("Çıkartılacak miktar mevcut miktardan küçük olmalıdır.", 64, "UYARI")
            txtMiktar.Focus()
            Return
         End If

         Cursor.Current = Cursors.WaitCursor

         blnSaklandi = False
         If blnListedeVar Then
            dr("MIKTAR") -= dblCikarilacakMiktar
            dblToplamMiktar -= dblCikarilacakMiktar
            ToplamMiktarGoster()
            BarkodTemizle()
         End If

      Catch ex As Exception
         MsgBox("Hata:" & ex.Message, 16, "HATA")
      End Try
      Cursor.Current = Cursors.Default

   End Sub


   Private Sub ListedeVarYok()
      If Not blnMiktarOtomatik Then pnlIslemler.Enabled = True

      ' Listede barkod var mı?
      Dim objBarkod() As Object = {txtBarkod.Text.Trim}
      ' Looks up the trimmed barcode through the primary key.
      blnListedeVar = dsSayim.Tables(0).Rows.Contains(objBarkod)

      If blnListedeVar Then
         dr = dsSayim.Tables(0).Rows.Find(objBarkod)
         lblOncekiMiktar.Text = String.Format("Miktar={0}", FormatNumber(dr("MIKTAR"), 2))
         Dim iSatirNo As Integer = dsSayim.Tables(0).Rows.IndexOf(dr)
         grdListe.UnSelect(grdListe.CurrentRowIndex)
         grdListe.Select(iSatirNo)
         grdListe.CurrentRowIndex = iSatirNo

         If Not blnMiktarOtomatik Then
            btnEkle.Enabled = True
            btnSil.Enabled = True
            btnCikar.Enabled = True
         End If
      Else
         ' Unknown barcode: a detached row with the default quantity 0 is prepared for Button_Ekle
         ' to fill in and add.
         dr = dsSayim.Tables(0).NewRow
         lblOncekiMiktar.Text = String.Format("Miktar={0}", FormatNumber(0, 2))
         If Not blnMiktarOtomatik Then
            btnEkle.Enabled = True
            btnSil.Enabled = False
            btnCikar.Enabled = False
         End If
      End If

      ' In manual mode the quantity is reset to 1 and focused so the user can confirm or change
      ' it.
      If Not blnMiktarOtomatik Then
         txtMiktar.Text = "1"
         pnlMiktar.Enabled = True
         txtMiktar.Focus()
      End If
   End Sub

   Private Sub btnCikar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCikar.Click
      Button_Cikar()
   End Sub

   Private Sub btnSil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSil.Click
      Button_Sil()
   End Sub


End Class
End Namespace
