' Loads the accounting settings for a recipe-based production form and builds the empty tables
' that later steps fill. Two lookup functions call stored procedures through WebServisIslem. One
' reads the stock, labour and production account codes for the product's accounting group. The
' other reads five labour and five production parameters for the company and year, then derives
' totals and weighted unit costs from them. Both write only into form-level fields and return a
' Boolean, and most failure paths hide the status window and show a message box before returning
' False. The five DatasetTablo builders each replace one form-level DataSet with a single table
' whose column names use the '@' prefix seen in the lookup parameter names.
Namespace TORTALIX
Partial Public Class frm_ReceteliUretim
    Inherits System.Windows.Forms.Form

#Region "Degiskenler"

#End Region

#Region "Entegrasyon Parametreleri"

    ''' <summary>
    ''' Reads account codes for the product's accounting group (mstrUrunMuhGrpKod) into
    ''' mstrMuhStokBirikim, mstrMuhStokYansitma and the ten-slot mstrMuhHesap array. Slots 0-4 take
    ''' ISCILIK1-5 and slots 5-9 take URETIM1-5, the same order IscilikUretimParametre uses for
    ''' mdblMalParam. Returns True only when both stock codes are non-empty after the '#' cut below.
    ''' </summary>
    Private Function EntegrasyonMuhasebeKodlari() As Boolean

        Dim ds As DataSet
        Dim strSQL As String = "", spName As String = "sp_EB_EntegrasyonMuhHesapSec"
        Dim prmNames(0) As Object

        ' Parameter names go in strSQL, separated by '|' when there is more than one, in the same
        ' order as the values in prmNames; here there is one name and one value.
        strSQL &= "@MUHGRPKOD"
        prmNames(0) = mstrUrunMuhGrpKod
        ds = WebServisIslem(0, spName, strSQL, prmNames)
        ' If the service call gives Nothing, the function returns False without any message,
        ' unlike the other failure paths.
        If (Not ds Is Nothing) Then
            If (ds.Tables(0).Rows.Count > 0) Then
                Try
                    ' Only the first row is read. CStr on a DBNull column throws and lands in the
                    ' Catch below, so a null account column is reported as an error rather than as
                    ' a missing code.
                    With ds.Tables(0).Rows(0)
                        mstrMuhStokBirikim = CStr(.Item("STOKBIRIKIM"))
                        mstrMuhStokYansitma = CStr(.Item("STOKYANSITMA"))
                        mstrMuhHesap(0) = CStr(.Item("ISCILIK1"))
                        mstrMuhHesap(1) = CStr(.Item("ISCILIK2"))
                        mstrMuhHesap(2) = CStr(.Item("ISCILIK3"))
                        mstrMuhHesap(3) = CStr(.Item("ISCILIK4"))
                        mstrMuhHesap(4) = CStr(.Item("ISCILIK5"))
                        mstrMuhHesap(5) = CStr(.Item("URETIM1"))
                        mstrMuhHesap(6) = CStr(.Item("URETIM2"))
                        mstrMuhHesap(7) = CStr(.Item("URETIM3"))
                        mstrMuhHesap(8) = CStr(.Item("URETIM4"))
                        mstrMuhHesap(9) = CStr(.Item("URETIM5"))
                    End With

                    If mstrMuhStokBirikim <> "" Then
                        ' Cuts the stock accumulation code at a '#' marker. The Substring length
                        ' is IndexOf-1, so the character just before '#' is also dropped: in
                        ' "150.01 #A" the '#' is at index 7, giving Substring(0, 6) = "150.01". A
                        ' '#' at index 0 gives a length of -1, which throws and is caught below.
                        If mstrMuhStokBirikim.IndexOf("#") > -1 Then
                            mstrMuhStokBirikim = mstrMuhStokBirikim.Substring(0, mstrMuhStokBirikim.IndexOf("#") - 1)
                        End If
                    End If

                    ' Only these two codes are required; the labour and production slots in
                    ' mstrMuhHesap are not checked and may be empty strings.
                    If mstrMuhStokBirikim = "" Or mstrMuhStokYansitma = "" Then
                        frmStatusMessage.Hide()
                        MsgBox("Entegrasyon için muhasebe hesapları eksik!", MsgBoxStyle.Exclamation, "UYARI")
                        Return False
                    End If

                    Return True
                Catch ex As Exception
                    frmStatusMessage.Hide()
                    MsgBox("Hata! Blok:EntegrasyonMuhasebeKodlari" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
                    Return False
                End Try
            Else
                frmStatusMessage.Hide()
                MsgBox("Entegrasyon için muhasebe hesapları eksik!", MsgBoxStyle.Exclamation, "UYARI")
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Reads the ten labour and production parameters for pintFirmaNo and the year into
    ''' mdblMalParam, then derives the plain sums and the multiplier-weighted unit costs from them.
    ''' Returns True only when a row was read and every value converted.
    ''' </summary>
    Private Function IscilikUretimParametre() As Boolean

        Dim ds As DataSet
        Dim strSQL As String = "", spName As String = "sp_EB_IscilikUretimParamSec"
        Dim prmNames(1) As Object

        strSQL &= "@FIRMANO"
        prmNames(0) = pintFirmaNo
        strSQL &= "|@YIL"
        ' pstrYil is converted before the Try, so a non-numeric year throws to the caller instead
        ' of showing the message box.
        prmNames(1) = CInt(pstrYil)
        ds = WebServisIslem(0, spName, strSQL, prmNames)
        If (Not ds Is Nothing) Then

            ' With no rows, this If ends with no Return, so the function falls through and returns
            ' the Boolean default False. No message is shown, and the earlier parameter values
            ' stay in place.
            If ds.Tables(0).Rows.Count > 0 Then
                Try
                    With ds.Tables(0).Rows(0)
                        ' CDbl throws on DBNull or non-numeric text. Values are assigned one by
                        ' one, so a failure part way leaves earlier slots updated, later slots
                        ' holding their former values and the sums below not recomputed.
                        mdblMalParam(0) = CDbl(.Item("ISCILIK1"))
                        mdblMalParam(1) = CDbl(.Item("ISCILIK2"))
                        mdblMalParam(2) = CDbl(.Item("ISCILIK3"))
                        mdblMalParam(3) = CDbl(.Item("ISCILIK4"))
                        mdblMalParam(4) = CDbl(.Item("ISCILIK5"))
                        mdblMalParam(5) = CDbl(.Item("URETIM1"))
                        mdblMalParam(6) = CDbl(.Item("URETIM2"))
                        mdblMalParam(7) = CDbl(.Item("URETIM3"))
                        mdblMalParam(8) = CDbl(.Item("URETIM4"))
                        mdblMalParam(9) = CDbl(.Item("URETIM5"))

                        ' Plain sums of the labour slots (0-4) and the production slots (5-9).
                        mdblIsMalAna = mdblMalParam(0) + mdblMalParam(1) + mdblMalParam(2) + mdblMalParam(3) + mdblMalParam(4)
                        mdblUrtMalAna = mdblMalParam(5) + mdblMalParam(6) + mdblMalParam(7) + mdblMalParam(8) + mdblMalParam(9)

                        ' Weighted sums: each parameter is multiplied by the value in the same
                        ' slot of mdblMalCarpan. Example: ISCILIK1=2 and ISCILIK2=3, the others 0,
                        ' with multipliers 1.5 and 1, gives mdblIsMalAna = 5 and mdblBirimMasrafIs
                        ' = 2*1.5 + 3*1 = 6.
                        mdblBirimMasrafIs = (mdblMalParam(0) * mdblMalCarpan(0)) + (mdblMalParam(1) * mdblMalCarpan(1)) + (mdblMalParam(2) * mdblMalCarpan(2)) + _
                                            (mdblMalParam(3) * mdblMalCarpan(3)) + (mdblMalParam(4) * mdblMalCarpan(4))
                        mdblBirimMasrafUrt = (mdblMalParam(5) * mdblMalCarpan(5)) + (mdblMalParam(6) * mdblMalCarpan(6)) + (mdblMalParam(7) * mdblMalCarpan(7)) + _
                                             (mdblMalParam(8) * mdblMalCarpan(8)) + (mdblMalParam(9) * mdblMalCarpan(9))
                    End With

                    Return True

                Catch ex As Exception
                    frmStatusMessage.Hide()
                    MsgBox("Hata! Blok:IscilikUretimParametre" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
                    Return False
                End Try
            End If
        Else
            Return False
        End If
    End Function

#End Region


#Region "STOK HAR DataSet Yapısını Hazırlama"
    ''' <summary>
    ''' Replaces mdsStokHar with a new DataSet holding one empty STOKHAR table, so any rows built
    ''' before are discarded; it must run before stock movement rows are added. If a column add
    ''' fails, the message is shown and the field may hold a table with only some of its columns.
    ''' </summary>
    Private Sub DatasetTabloHazirlaStokHar()

        Try
            mdsStokHar = New DataSet
            mdsStokHar.Tables.Add("STOKHAR")
            With mdsStokHar.Tables("STOKHAR")
                ' Non-date columns get defaults, so a new row needs only the fields that differ
                ' from zero or an empty string.
                .Columns.Add("@FIRMANO", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@SERI", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@EVRAKNO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@TIP", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@CINS", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@NORMALIADE", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@EVRAKTIP", System.Type.GetType("System.Byte")).DefaultValue = 0
                ' Date columns have no default, so they stay DBNull in new rows unless set.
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
                ' PARSTDIS, PARGNURT, STDIS and GNURT each come in groups of five doubles, the
                ' same count as the ISCILIK and URETIM slots read above.
                .Columns.Add("@PARSTDIS1", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@PARSTDIS2", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@PARSTDIS3", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@PARSTDIS4", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@PARSTDIS5", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@PARGNURT1", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@PARGNURT2", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@PARGNURT3", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@PARGNURT4", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@PARGNURT5", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@STDIS1", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@STDIS2", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@STDIS3", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@STDIS4", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@STDIS5", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@GNURT1", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@GNURT2", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@GNURT3", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@GNURT4", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@GNURT5", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@CARICINS", System.Type.GetType("System.Byte")).DefaultValue = 0
            End With
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlaStokHar" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub
#End Region

#Region "ISEMRIHAR DataSet Yapısını Hazırlama"
    ''' <summary>
    ''' Replaces mdsIsEmriHar with one empty ISEMRIHAR table, discarding earlier rows. Quantity and
    ''' the two cost columns are doubles defaulting to 0.
    ''' </summary>
    Private Sub DatasetTabloHazirlaIsEmriHar()
        Try
            mdsIsEmriHar = New DataSet
            mdsIsEmriHar.Tables.Add("ISEMRIHAR")
            With mdsIsEmriHar.Tables("ISEMRIHAR")
                .Columns.Add("@FIRMANO", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@ISEMRIKOD", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@STOKKODU", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@MIKTAR", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@DEGER0", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@URUN", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@ISMALIYETANA", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@URTMALIYETANA", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@USERNO", System.Type.GetType("System.Int32")).DefaultValue = 0
            End With
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlaIsEmriHar" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub
#End Region

#Region "PLANLAMA DataSet Yapısını Hazırlama"
    ''' <summary>
    ''' Replaces mdsPlanlama with one empty PLANLAMA table. Unlike the other builders, some defaults
    ''' are not zero: URETIMTUKETIM and BIRIMPNTR start at 1, URETIMTIPI at 3, and KATSAYI is a
    ''' string column defaulting to "0".
    ''' </summary>
    Private Sub DatasetTabloHazirlaPlanlama()
        Try
            mdsPlanlama = New DataSet
            mdsPlanlama.Tables.Add("PLANLAMA")
            With mdsPlanlama.Tables("PLANLAMA")
                .Columns.Add("@ID", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@ISEMRIKOD", System.Type.GetType("System.String")).DefaultValue = ""
                ' TARIH has no default and is DBNull until set.
                .Columns.Add("@TARIH", System.Type.GetType("System.DateTime"))
                .Columns.Add("@SATIRNO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@URETIMTUKETIM", System.Type.GetType("System.Byte")).DefaultValue = 1
                .Columns.Add("@STOKKODU", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@PARTI", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@LOT", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@MIKTAR", System.Type.GetType("System.Double")).DefaultValue = 0R
                .Columns.Add("@DEPO", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@URUNKODU", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@URUNMIKTAR", System.Type.GetType("System.Double")).DefaultValue = 0R
                .Columns.Add("@URUNADI", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@BIRIMPNTR", System.Type.GetType("System.Byte")).DefaultValue = 1
                .Columns.Add("@KATSAYI", System.Type.GetType("System.String")).DefaultValue = "0"
                ' Integer defaults on these Boolean columns are converted by the column, so
                ' RECETEDENMI starts True and SABITMI starts False.
                .Columns.Add("@RECETEDENMI", System.Type.GetType("System.Boolean")).DefaultValue = 1
                .Columns.Add("@BAGLISTOK", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@SABITMI", System.Type.GetType("System.Boolean")).DefaultValue = 0
                .Columns.Add("@URETIMTIPI", System.Type.GetType("System.Byte")).DefaultValue = 3
                .Columns.Add("@RECETECINSI", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@USERNO", System.Type.GetType("System.Int32")).DefaultValue = 0
            End With
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlamdsPlanlama" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub
#End Region

#Region "ISEMRI DataSet Yapısını Hazırlama"
    ''' <summary>
    ''' Replaces mdsIsEmri with one empty ISEMRI table; all columns default to an empty string or 0,
    ''' so only the fields that differ need setting.
    ''' </summary>
    Private Sub DatasetTabloHazirlaIsEmri()
        Try
            mdsIsEmri = New DataSet
            mdsIsEmri.Tables.Add("ISEMRI")
            With mdsIsEmri.Tables("ISEMRI")
                .Columns.Add("@FIRMANO", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@GUNAY", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@ISEMRIKOD", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@ISEMRIADI", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@MUHGRPKOD", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@USERNO", System.Type.GetType("System.Int32")).DefaultValue = 0
            End With
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlaIsEmri" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub
#End Region

#Region "MUHFIS DataSet Yapısını Hazırlama"
    ''' <summary>
    ''' Replaces mdsMuhFis with one empty MUHFIS table, discarding earlier rows. The STOKHARRECNO,
    ''' STOKHARSERI and STOKHARSIRA columns default to 0 or an empty string.
    ''' </summary>
    Private Sub DatasetTabloHazirlaMuhFis()
        Try
            mdsMuhFis = New DataSet
            mdsMuhFis.Tables.Add("MUHFIS")
            With mdsMuhFis.Tables("MUHFIS")
                .Columns.Add("@FIRMANO", System.Type.GetType("System.Byte")).DefaultValue = 0
                .Columns.Add("@YIL", System.Type.GetType("System.Int32")).DefaultValue = 0
                ' HARTARIH has no default and is DBNull in new rows until set.
                .Columns.Add("@HARTARIH", System.Type.GetType("System.DateTime"))
                .Columns.Add("@FISSIRANO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@HESAP", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@YEVMIYENO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@MIKTAR", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@TUTAR", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@STOKHARRECNO", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@STOKHARSERI", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@STOKHARSIRA", System.Type.GetType("System.Int32")).DefaultValue = 0
                .Columns.Add("@STOKKODU", System.Type.GetType("System.String")).DefaultValue = ""
                .Columns.Add("@URUNMIKTAR", System.Type.GetType("System.Double")).DefaultValue = 0
                .Columns.Add("@USERNO", System.Type.GetType("System.Int32")).DefaultValue = 0
            End With
        Catch ex As Exception
            MsgBox("Hata! Blok:DatasetTabloHazirlaMuhFis" & vbCrLf & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
        End Try
    End Sub
#End Region
End Class
End Namespace
