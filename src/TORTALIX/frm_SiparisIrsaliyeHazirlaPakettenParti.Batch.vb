' Resolves the batch (parti) and lot for the currently scanned stock on the order-to-waybill form,
' then sends the line on to be checked and added. The form-level fields hold the scanned stock's
' barcode, code, name, groups, unit, batch, lot and shelf, and the Enter handler passes all of
' them to ListedeVarYok and Button_Ekle. A batch can be typed or scanned and confirmed with Enter,
' which looks up its lot through the sp_EB_StokPartiLotGetir stored procedure. It can also be
' chosen from a batch list dialog filtered by stock, warehouse and waybill date. Lookup problems
' are logged through RaporEkle when chkMiktar is checked and shown in a message box otherwise.
Namespace TORTALIX
Partial Public Class frm_SiparisIrsaliyeHazirlaPakettenParti
    Inherits System.Windows.Forms.Form

    Private blnMiktarOtomatik As Boolean = False
    Private blnIrsHazir As Boolean = False
    Private blnSiparisKapandi As Boolean = False
    Private blnSiparisSilindi As Boolean = False
    Private blnIrsTarihGuncelle As Boolean = True
    Private intBirimPntr As Int32 = 0

    Private strStokBarkodu As String = ""
    Private strStokKodu As String = ""
    Private strStokAnaGrup As String = ""
    Private strStokAltGrup As String = ""
    Private strStokAdi As String = ""
    Private strPartiKodu As String = ""
    Private intLotNo As Integer = 0
    Private strRaf As String = ""
    Private blnStokPartiLotTakip As Boolean = False
    Private blnIlkKontrol As Boolean = False
    Private strEximKodu As String = ""
    Private bytSatisTipi As Byte = 3
    Friend strSipBarkod As String = ""

    Private Enum FarkSonuc As Byte
        FarkYok = 0
        Hata = 1
        FarkTamamlandi = 3
    End Enum
    

    Public Sub New()
        MyBase.New()

        'Bu çağrı, Windows Form Tasarımcısı için gerekli.
        InitializeComponent()

        ' Applies the window state held in intWindowsState once the designer controls exist.
        Me.WindowState = intWindowsState
    End Sub

#Region "BARKOD OKUMA"

    Private Sub txtParti_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtParti.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Escape
                ' Escape only toggles the input panel and leaves the entered batch untouched.
                inputPanel1.Enabled = Not inputPanel1.Enabled
                Return

            Case System.Windows.Forms.Keys.Enter
                ' Only lot-tracked stock goes through the lot lookup; other stock keeps the
                ' current strPartiKodu and intLotNo values.
                If blnStokPartiLotTakip = True Then
                    strPartiKodu = txtParti.Text.Trim
                    ' The lot is cleared before the lookup, so a failed lookup cannot leave the
                    ' previous lot in place.
                    intLotNo = 0
                    If Not Me.StokPartiGetir(strStokBarkodu, strStokKodu, strPartiKodu, intLotNo) Then
                        BarkodTemizle()
                        Exit Sub
                    End If
                End If
                ' If ListedeVarYok returns False, the handler stops without clearing the barcode.
                If Not Me.ListedeVarYok(strStokBarkodu, strStokKodu, strStokAdi, intBirimPntr, blnStokPartiLotTakip, _
                    strPartiKodu, intLotNo, strRaf, strStokAnaGrup, strStokAltGrup) Then Exit Sub

                ' With automatic quantity on, the line is added at once; otherwise the quantity
                ' panel is enabled and the quantity must be entered.
                If blnMiktarOtomatik Then
                    Me.Button_Ekle(strStokBarkodu, strStokKodu, strStokAdi, intBirimPntr, blnStokPartiLotTakip, _
                        strPartiKodu, intLotNo, strRaf, strStokAnaGrup, strStokAltGrup)
                Else
                    pnlMiktar.Enabled = True
                    txtMiktar.Focus()
                End If
                Return
        End Select
    End Sub

    ''' <summary>
    ''' The caller passes the form fields ByRef, so a successful lookup writes the batch and lot
    ''' straight back into them. The result is True only when the procedure returns at least one
    ''' row, and the LOT column of the first row is used.
    ''' </summary>
    Private Function StokPartiGetir(ByRef strStokBarkodu As String, ByRef strStokKodu As String, ByRef strPartiKodu As String, ByRef intLotNo As Integer) As Boolean
        intLotNo = 0
        If txtParti.Text.Trim = "" Then
            ' An empty batch resets the lot kept in Tag to 0 and reports "Parti boş!" with zero
            ' quantities.
            txtParti.Tag = 0
            If chkMiktar.Checked Then
                Me.RaporEkle(strStokKodu, strPartiKodu, 0, 0, strStokBarkodu, "Parti boş!", "Oku")
            Else
                MsgBox("Lütfen parti giriniz!", MsgBoxStyle.Exclamation, "UYARI")
            End If
            txtParti.Focus()
            Return False
        Else
            Dim objParam(1) As Object
            ' The parameter names are separated by "|" and match objParam by position: stock code
            ' first, then batch code.
            Dim strParam As String = "@STOKKODU|@PARTIKODU"
            objParam(0) = strStokKodu
            objParam(1) = strPartiKodu

            Using ds As DataSet = WebServisIslem(0, "sp_EB_StokPartiLotGetir", strParam, objParam)
                ' A Nothing dataset returns False without any message or report.
                If Not ds Is Nothing Then
                    If ds.Tables(0).Rows.Count > 0 Then
                        strPartiKodu = txtParti.Text.Trim
                        intLotNo = ds.Tables(0).Rows(0)("LOT")
                        intLotNo = intLotNo
                        ' Tag mirrors the lot in the same way Button_Parti stores the lot chosen
                        ' in the dialog.
                        txtParti.Tag = ds.Tables(0).Rows(0)("LOT")

                        txtMiktar.Focus()
                        Return True
                    Else

                        If chkMiktar.Checked Then
                            Me.RaporEkle(strStokKodu, strPartiKodu, 0, 0, strStokBarkodu, "Parti-lot tanımlı değil!", "Oku")
                        Else
                            MsgBox("Parti-lot tanımlı değil!", MsgBoxStyle.Exclamation, "BARKOD OKU")
                        End If
                        Return False
                    End If
                Else
                    Return False
                End If
            End Using
        End If
    End Function

    Private Sub txtParti_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtParti.KeyPress

    End Sub

    Private Sub txtParti_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtParti.LostFocus
        Me.inputPanel1.Enabled = False
    End Sub

    Private Sub btnParti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnParti.Click
        Button_Parti()
    End Sub
#End Region

    ''' <summary>
    ''' Opens the batch list modally for the current stock, the selected warehouse and the waybill
    ''' date. On OK it fills only the textbox and its Tag, so strPartiKodu and intLotNo change only
    ''' after Enter runs the lookup.
    ''' </summary>
    Private Sub Button_Parti()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        txtParti.Focus()

        Using frm As New frm_PartiListe
            frm.pstrStok = strStokKodu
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

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub txtParti_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

    End Sub

End Class
End Namespace
