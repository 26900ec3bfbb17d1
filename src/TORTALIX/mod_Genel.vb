Namespace TORTALIX
Module mod_Genel
    ''' <summary>
    ''' Shared service proxy behind every server call in this module. It starts with the defaults of
    ''' EWS.Service. WebServiceTanimla replaces it with a new instance that carries credentials, a
    ''' timeout and the URL selected by pintEWS, and IniDosyaOku sets its URL directly at startup.
    ''' </summary>
    Public FenbedorWebService As New EWS.Service
    Public pstrZimmet As String = ""
    Public pstrDb As String = "SQL9000_002_2006_1"
    Public pstrFirma As String = ""
    Public pintFirmaNo As Integer = 0
    Public pstrYil As String = ""
    Public pintUserNo As Integer = 0
    Public pstrUserName As String = ""
    Public pblnPartiLotTakip As Boolean = False
    Public pstrMailHedefAdres As String = ""
    Public pblnMailGonder As Boolean = False
    Public pstrMailGondermeNedeni As String = ""

    ''' <summary>
    ''' Default printer, used until KullaniciParametreAl succeeds and overwrites it from the YAZICI
    ''' column.
    ''' </summary>
    Public pstrParamCurrentPrinter As String = "\\printserver.example\Printer1"
    Public pstrParamKaynakDepo As String = ""
    Public pstrParamHedefDepo As String = ""
    Public pstrParamSevkDepo As String = ""
    Public pstrParamCikisDepo As String = ""
    Public pstrParamCalistigiDepo As String = ""
    Public pstrParamGorduguDepo As String = ""
    Public pstrParamSipDepo As String = ""
    Public pstrParamKulMail As String = ""
    ''' <summary>
    ''' Default that applies only until KullaniciParametreAl succeeds and reloads it from the
    ''' SIPARIS OKUTMA column.
    ''' </summary>
    Public pbytParamSipOkutma As Byte = 3
    Public pstrParamSipCari As String = ""
    Public pstrParamSipSeri As String = ""
    Public pstrParamSipIrsSeri As String = "IRS"
    Public pstrParamVerSipDepo As String = ""
    Public pstrParamVerSipCari As String = ""
    Public pstrParamVerSipSeri As String = ""
    Public pblnParamSipCariPen As Boolean = False
    Public pblnParamVerSipCariPen As Boolean = False

    ''' <summary>
    ''' Overwritten by GenelParametreler from SIPKARYUZDE and URTFIRESARF; these literals apply only
    ''' before that load, or when it fails before reaching those columns.
    ''' </summary>
    Public pdblParamSipKabul As Double = 1.5
    Public pdblParamUrtFireSarf As Double = 1

    Public pblnParamUrtTarihEnabled As Boolean = False
    Public pblnParamSevkTarihEnabled As Boolean = False
    Public pblnParamHemenYazdir As Boolean = False
    Public pblnParamUretimSilebilir As Boolean = False
    Public pblnParamSiparisSilebilir As Boolean = True


    ''' <summary>
    ''' The explicit values continue the numbering after SiparisDurum's 0 to 10: this enum uses 11
    ''' to 13 and AracDurum uses 14 to 16. Across the three enums, no two non-zero members share a
    ''' number.
    ''' </summary>
    Public Enum IrsaliyeDurum As Byte
        Sifir = 0
        Hazirlaniyor = 11
        Hazirlandi = 12
        Silindi = 13
    End Enum

    Public Enum AracDurum As Byte
        Sifir = 0
        Geldi = 14
        Yuklendi = 15
        Ayrildi = 16
    End Enum

    ''' <summary>
    ''' Members are numbered 0 to 10 in declaration order. Any code that compares or stores the
    ''' numeric value depends on these exact numbers.
    ''' </summary>
    Public Enum SiparisDurum As Byte
        IlkDurum = 0
        Yeni = 1
        Silindi = 2
        Guncellendi = 3
        OnayaGonderildi = 4
        Onaylandi = 5
        Reddedildi = 6
        DuzeltmeTalebi = 7
        DuzeltmeOnayi = 8
        DuzeltmeReddi = 9
        Kapandi = 10
    End Enum

    ''' <summary>
    ''' SiparisCins and IrsaliyeCins give different numbers to matching member names. Ihracat is 2
    ''' here but 12 in IrsaliyeCins, and 2 means IhracKayitli there. Converting one to the other
    ''' therefore needs a mapping by name, not a cast of the number.
    ''' </summary>
    Public Enum SiparisCins As Byte
        Normal = 0
        IhracKayitli = 1
        Ihracat = 2
        Ozel = 3
    End Enum

    Public Enum IrsaliyeCins As Byte
        Normal = 0
        IhracKayitli = 2
        Ihracat = 12
    End Enum

    Public Enum SiparisOkumaParametresi As Byte
        Tamami = 0
    End Enum

    ''' <summary>
    ''' Firm-wide values filled by GenelParametreler. The numeric defaults 4, 13 and 0 and the two
    ''' Boolean defaults hold only until that load assigns them.
    ''' </summary>
    Public pstrGnParUrtSureTkpDepo As String = ""
    Public pstrGnParDepoSevkNeden As String = ""
    Public pstrGnParFaturaMail As String = ""
    Public pblnGnParUretimSilebilir As Boolean = False
    Public pblnRafTakibi As Boolean = False
    Public pblnDepoSevkSilebilir As Boolean = True
    Public pintGnParSiparisDepo As Integer = 4
    Public pintGnParSipKarsilamaDepo As Integer = 13
    Public pintGnParNakliyeDepo As Integer = 0
    Public pstrGnParTalepSeri As String = ""
    Public pstrGnParDepoSevkSeri As String = ""

    Public pclrAlternate As Color = Color.FromArgb(230, 230, 230)
    ''' <summary>
    ''' Selects pstrURL1 (1) or pstrURL2 (2) when WebServiceTanimla builds the proxy. Each failover
    ''' flips it between the two, and the new value stays for all later calls until another failure
    ''' flips it back.
    ''' </summary>
    Public pintEWS As Integer = 1
    ''' <summary>
    ''' Single status form instances shared by the whole program. Many failure paths below hide
    ''' frmStatusMessage before showing their message box; frmStatusMessage2 is not used in this
    ''' module.
    ''' </summary>
    Public frmStatusMessage As New frm_Status
    Public frmStatusMessage2 As New frm_Status2

    ''' <summary>
    ''' Computed once, when the module is first used, from GetCurrentDirectory. AssemblyOku loads
    ''' this file to read the version that VersiyonKontrol reports.
    ''' </summary>
    Public pstrAppPath As String = GetCurrentDirectory() & "\FENBEDOR.EXE"
    Public pstrAppName As String = "FENBEDOR"
    Public pblnGuncelle As Boolean = False
    ''' <summary>
    ''' Holds the version that VersiyonKontrol sends. AssemblyOku replaces it, falling back to
    ''' version 0.0.0 when the executable cannot be read.
    ''' </summary>
    Public pAsName As New System.Reflection.AssemblyName
    Public pstrIP As String = ""
    Public pstrMAC As String = ""
    Public pstrDeviceName As String = ""
    Public pstrProgramName As String = "EBI_TERMINAL"

    ''' <summary>
    ''' Main chooses the startup path by whether this file exists. IniDosyaOku reads the URL1, URL2
    ''' and Firm lines from it.
    ''' </summary>
    Public strIniPath As String = GetCurrentDirectory() & "\EBI.ini"
    Public pstrURL1 As String = ""
    Public pstrURL2 As String = ""
    Public pstrIniFirma As String = ""

    Public blnWM As Boolean = False
    ''' <summary>
    ''' Main sets this to 2 when the OS minor version is 0 and to 0 otherwise; nothing in this
    ''' module assigns 1.
    ''' </summary>
    Public intWindowsState As Integer = 0 '0= WM 5.0
    '1= H2770
    '2= H3870

    Public mstrSayimFile As String = String.Concat(GetBackUpDirectory(), "\", pstrIniFirma, "2024.sdf")
    ''' <summary>
    ''' mstrSayimFile and this connection string are first built while pstrIniFirma, declared
    ''' earlier, is still "". IniDosyaOku rebuilds both once it has read the Firm line, so the local
    ''' database path is firm-specific only after that.
    ''' </summary>
    Public mstrConnString As String = String.Format("Data Source= {0}", mstrSayimFile)
    ''' <summary>
    ''' Assigned and opened by Cmd_MobilVeritabaniOlustur only when that call creates the database
    ''' file. The other local-table helpers reopen it when it is closed, but never create it, so
    ''' they need it to be assigned first.
    ''' </summary>
    Public ssceconn As SqlServerCe.SqlCeConnection
    Public pblnStokIndir As Boolean = False
    Public pblnLotIndir As Boolean = False

    Private xmlConfig As System.Xml.XmlDocument

    ''' <summary>
    ''' Recipient arrays split from ';'-separated columns by GenelParametreler. Each stays Nothing
    ''' until a non-empty value is loaded.
    ''' </summary>
    Public pstrGnParDepoSevkNedenMail() As String
    Public pstrGnParMailFromAdmin As String
    Public pstrGnParMailFromInfo As String
    Public pstrGnParUretimMail() As String
    Public pstrGnParDepoMail() As String
    Public pstrGnParSiparisAracDurumMail As String
    Public pstrGnParSiparisYetkiliMail As String
    ''' <summary>
    ''' Filled from TARIH LIMIT by GenelParametreler without null handling; a null in that column
    ''' makes the whole load return False at that point.
    ''' </summary>
    Public pdGnParTarihLimit As Date

    ''' <summary>
    ''' Maps a database null to "" and passes every other value through unchanged, including
    ''' Nothing. The parameter loaders and SaticiEmail wrap nullable text columns with it, so a null
    ''' column does not throw when it is assigned to a String field. The Object result is converted
    ''' by the caller's assignment.
    ''' </summary>
    Public Function DegerGetir(ByVal objDeger As Object) As Object
        If objDeger Is DBNull.Value Then
            Return ""
        Else
            Return objDeger
        End If
    End Function
    ''' <summary>
    ''' Numeric counterpart of DegerGetir: DBNull becomes the integer 0, and any other value is
    ''' returned as it came.
    ''' </summary>
    Public Function DegerGetirInt(ByVal objDeger As Object) As Object
        If objDeger Is DBNull.Value Then
            Return 0
        Else
            Return objDeger
        End If
    End Function
    ''' <summary>
    ''' Reduces typed text to digits and at most one comma, the decimal separator. Dots, signs,
    ''' spaces and letters are dropped, which is why FormatDecimal records the minus sign before
    ''' calling. Only the first character has leading-zero rules. After it, every digit is kept and
    ''' every comma beyond the first kept one is dropped. Examples: "1.234,56" gives "1234,56",
    ''' "012,5" gives "12,5", and "-5" gives "5".
    ''' </summary>
    Public Function FormatClean(ByVal sNum As String) As String
        Dim i As Integer
        Dim j As Integer
        Dim m As Integer
        Dim c As String
        Dim formatednumber As String = ""

        ' m is the last index, so for an empty string it is -1, the loop never runs, and "" is
        ' returned.
        m = sNum.Length - 1

        For i = 0 To m
            c = sNum(i)
            j = Asc(c)

            ' The first character decides leading zeros, where code 48 is '0' and 44 is ','. n is
            ' the last comma's position. When more than one character precedes that comma, a
            ' leading zero is refused, so "012,5" loses it. When only one character precedes it,
            ' as in "0,5", the zero is kept.
            If i = 0 Then
                Dim n As Integer
                n = sNum.LastIndexOf(",")
                If n > -1 Then
                    If sNum.Substring(0, n).Length > 1 Then
                        If (j >= 49 And j <= 57) Or (j = 44) Then
                            formatednumber = formatednumber & sNum(i)
                        End If
                    Else
                        If (j >= 48 And j <= 57) Or (j = 44) Then
                            formatednumber = formatednumber & sNum(i)
                        End If
                    End If
                ElseIf m >= 1 Then
                    If (j >= 48 And j <= 57) Or (j = 44) Then
                        formatednumber = formatednumber & sNum(i)
                    End If
                Else
                    If (j >= 49 And j <= 57) Or (j = 44) Then
                        formatednumber = formatednumber & sNum(i)
                    End If
                End If
            ElseIf ((j >= 48 And j <= 57) Or j = 44) Then
                If j = 44 Then
                    If formatednumber.IndexOf(",") < 0 Then
                        formatednumber = formatednumber & sNum(i)
                    End If
                Else
                    formatednumber = formatednumber & sNum(i)
                End If
            End If
        Next

        FormatClean = formatednumber
    End Function
    ''' <summary>
    ''' Renders a number in dot-thousands, comma-decimal form with a fixed number of decimal places.
    ''' It notes the sign, cleans the text with FormatClean, pads or truncates the decimal part (no
    ''' rounding), then inserts a dot every three digits of the integer part. Trace for "1234567,5"
    ''' with 2 places: ",5" pads to ",50", and "1234567" becomes "1.234.567", giving "1.234.567,50".
    ''' Only 0, 2 and 3 places get a zero pattern for empty input and a decimal part added when
    ''' there is no comma.
    ''' </summary>
    Public Function FormatDecimal(ByVal sNum As String, ByVal bytDecimalNo As Byte) As String
        Dim sThousandSeparator As String
        Dim sZero As String
        Dim formatednumber As String = ""
        Dim sMinus As String = ""
        Dim lDotPos As Integer
        Dim i As Integer
        Dim sDecimalPart As String

        sThousandSeparator = "."
        lDotPos = 0
        sDecimalPart = ""

        ' The sign counts only when the last '-' is the first character. "-12" is negative, while
        ' "1-2" and "--3" are not, and FormatClean removes the dashes either way.
        If sNum.LastIndexOf("-") = 0 Then
            sMinus = "-"
        End If

        sNum = FormatClean(sNum)

        sZero = sNum

        ' An empty cleaned value, from empty input or a lone "0", becomes zero in the requested
        ' precision: "0", "0,00" or "0,000". Any other place count leaves it empty, so the result
        ' is just the sign.
        Select Case sZero
            Case ""
                Select Case bytDecimalNo
                    Case 0
                        sZero = "0"
                    Case 2
                        sZero = "0,00"
                    Case 3
                        sZero = "0,000"
                End Select
        End Select

        'Locate the dot
        While True
            ' The loop runs at most twice. With no comma and 2 or 3 places wanted, a zero decimal
            ' part is appended and the next pass splits it off again. Any other place count
            ' without a comma leaves the loop with the integer part alone.
            lDotPos = sZero.LastIndexOf(",")

            If lDotPos > -1 Then
                'Get the decimal part
                If bytDecimalNo = 0 Then
                    ' With zero places the commas are removed, but lDotPos still points at the old
                    ' comma. The Substring below therefore cuts the merged digits at that
                    ' position, so "12,5" becomes "125" and then "12": the decimals are truncated.
                    sDecimalPart = ""
                    sZero = sZero.Replace(",", "")
                Else
                    ' The decimal part keeps its leading comma, hence the +1 in both length
                    ' checks. With 2 places, ",5" pads to ",50" and ",567" is cut to ",56" with no
                    ' rounding.
                    sDecimalPart = sZero.Substring(lDotPos)
                    If sDecimalPart.Length < bytDecimalNo + 1 Then
                        sDecimalPart = sDecimalPart.PadRight(bytDecimalNo + 1, "0"c)
                    End If

                    If sDecimalPart.Length > bytDecimalNo + 1 Then
                        sDecimalPart = sDecimalPart.Substring(0, bytDecimalNo + 1)
                    End If
                End If

                'Remove the decimal part from the original string
                sZero = sZero.Substring(0, lDotPos)
                ' Input like ",5" has nothing before the comma. Setting the integer part to "0"
                ' makes the result read "0,50" instead of ",50".
                If sZero = "" Then
                    sZero = "0"
                End If
                Exit While
            Else
                Select Case bytDecimalNo
                    Case 2
                        sZero = sZero & ",00"
                    Case 3
                        sZero = sZero & ",000"
                    Case Else
                        Exit While
                End Select
            End If
        End While


        'Format the numbers until the decimal part
        For i = 0 To Math.Floor((sZero.Length - (1 + i)) / 3) - 1
            ' The upper bound is evaluated once, while i is still 0, as Floor((length-1)/3)-1,
            ' which is the number of dots needed minus one. Each pass inserts a dot 4*i+3
            ' characters from the right; the 4 covers three digits plus the dot added in the
            ' previous pass. For "1234567" the bound is 1: pass 0 gives "1234.567" and pass 1
            ' gives "1.234.567". Three digits or fewer give a negative bound and no dots.
            sZero = sZero.Substring(0, sZero.Length - (4 * i + 3)) & sThousandSeparator & _
            sZero.Substring(sZero.Length - (4 * i + 3))
        Next

        FormatDecimal = sMinus & sZero & sDecimalPart
    End Function
    ''' <summary>
    ''' Turns text of up to 20 characters into an uppercase hex string that SifreCoz reverses. The
    ''' text is right-trimmed and padded with spaces to 20, and each character code is lowered by a
    ''' step that depends on its position. Every byte is then XORed with the one-byte key, and the
    ''' key itself is written first as two hex digits. For 20 characters or fewer the output is 42
    ''' hex characters: 2 for the key plus 2 for each of the 20 positions.
    ''' </summary>
    Public Function Sifrele(ByVal xSifre As String) As String
        Dim SifreyeAnahtar As Byte = 81
        Dim bTemp As Byte
        Dim bSifre As Byte
        Dim sSifre As String
        Dim sNewSifre As String
        Dim i As Integer

        ' Trailing spaces are trimmed before padding, so "AB " and "AB" encode to the same string.
        xSifre = xSifre.TrimEnd

        If Len(xSifre) < 20 Then xSifre = xSifre & Space(20 - Len(xSifre))

        sSifre = xSifre
        ' Positions are handled in four groups of five. Positions 1 to 15 are lowered by 1 to 5
        ' within their group. Positions 16 to 20 are lowered by 0 to 4, because the offset there
        ' is i-16 rather than i-15. SifreCoz adds back exactly these amounts, so the two must
        ' change together.
        For i = 1 To 5
            Mid(sSifre, i, 1) = Chr(Asc(Mid(xSifre, i, 1)) - i)
        Next i
        For i = 6 To 10
            Mid(sSifre, i, 1) = Chr(Asc(Mid(xSifre, i, 1)) - (i - 5))
        Next i
        For i = 11 To 15
            Mid(sSifre, i, 1) = Chr(Asc(Mid(xSifre, i, 1)) - (i - 10))
        Next i
        For i = 16 To 20
            Mid(sSifre, i, 1) = Chr(Asc(Mid(xSifre, i, 1)) - (i - 16))
        Next i

        sNewSifre = ""
        ' Characters are taken in pairs and written second-then-first, each XORed with the key and
        ' printed as two hex digits. Right("0" & Hex(x), 2) left-pads one-digit values, so 7
        ' becomes "07" and every byte takes exactly two characters, which SifreCoz relies on when
        ' it slices the string.
        For i = 1 To Len(sSifre) Step 2
            bTemp = Asc(Mid$(sSifre, i + 1, 1))
            bSifre = Asc(Mid$(sSifre, i, 1))
            bTemp = bTemp Xor SifreyeAnahtar
            bSifre = bSifre Xor SifreyeAnahtar
            sNewSifre = sNewSifre & Right$("0" & Hex(bTemp), 2) & Right$("0" & Hex(bSifre), 2)
        Next i

        ' The key is written in clear at the front, so SifreCoz reads it from the first two hex
        ' digits instead of holding it separately.
        sNewSifre = Right$("0" & Hex(SifreyeAnahtar), 2) & sNewSifre
        Sifrele = UCase(sNewSifre)
    End Function
    ''' <summary>
    ''' Reverses Sifrele. The first two hex digits give the XOR key, the remaining hex is decoded
    ''' two bytes per pass with the pair order swapped back, the position steps are added back, and
    ''' the space padding is trimmed from the right.
    ''' </summary>
    Public Function SifreCoz(ByVal xSifre As String) As String
        Dim bTemp As Byte
        Dim bSifre As Byte
        Dim sSifre As String
        Dim sNewSifre As String
        Dim i As Integer
        Dim iSifreUzunlugu As Integer
        Dim SifreyeAnahtar As Byte

        SifreyeAnahtar = Val("&H" & Mid$(xSifre, 1, 2))
        xSifre = Mid$(xSifre, 3)
        ' Half the remaining hex length is the character count, 20 for Sifrele's output. The
        ' working string is preallocated with spaces so that Mid can write into it by position.
        iSifreUzunlugu = Len(xSifre) / 2

        sSifre = Space(iSifreUzunlugu)
        ' For pass i (1, 3, 5, ...), the hex pair starting at i*2-1 holds character i+1 and the
        ' pair at i*2+1 holds character i, mirroring Sifrele's second-then-first order. For i = 1
        ' these are the first and second hex pairs.
        For i = 1 To iSifreUzunlugu Step 2
            bTemp = Val("&H" & Mid$(xSifre, i * 2 + 1, 2))
            bSifre = Val("&H" & Mid$(xSifre, i * 2 - 1, 2))
            bTemp = bTemp Xor SifreyeAnahtar
            bSifre = bSifre Xor SifreyeAnahtar
            Mid$(sSifre, i, 1) = Chr(bTemp)
            Mid$(sSifre, i + 1, 1) = Chr(bSifre)
        Next i

        sNewSifre = sSifre
        ' Adds back what Sifrele subtracted: 1 to 5 in each of the first three groups of five, and
        ' 0 to 4 in the last group.
        For i = 1 To 5
            Mid(sNewSifre, i, 1) = Chr(Asc(Mid(sSifre, i, 1)) + i)
        Next i
        For i = 6 To 10
            Mid(sNewSifre, i, 1) = Chr(Asc(Mid(sSifre, i, 1)) + (i - 5))
        Next i
        For i = 11 To 15
            Mid(sNewSifre, i, 1) = Chr(Asc(Mid(sSifre, i, 1)) + (i - 10))
        Next i
        For i = 16 To 20
            Mid(sNewSifre, i, 1) = Chr(Asc(Mid(sSifre, i, 1)) + (i - 16))
        Next i

        ' Removes the space padding added by Sifrele; this is also why any trailing spaces of the
        ' source text do not come back.
        sNewSifre = RTrim(sNewSifre)
        SifreCoz = sNewSifre
    End Function
    ''' <summary>
    ''' Key filter for comma-decimal input. It returns False, meaning the key is allowed, for digits
    ''' (48 to 57), the comma (44) and backspace (8), and True for every other key code.
    ''' </summary>
    Public Function RestrictTxtDecimal(ByVal keyz As Integer) As Boolean
        If (keyz >= 48 And keyz <= 57) Or keyz = 44 Or keyz = 8 Then
            RestrictTxtDecimal = False
        Else
            RestrictTxtDecimal = True
        End If
    End Function
    ''' <summary>
    ''' Same filter as RestrictTxtDecimal, with the period (46) accepted as the separator instead of
    ''' the comma.
    ''' </summary>
    Public Function RestrictTxtDecimal1(ByVal keyz As Integer) As Boolean
        If (keyz >= 48 And keyz <= 57) Or keyz = 46 Or keyz = 8 Then
            RestrictTxtDecimal1 = False
        Else
            RestrictTxtDecimal1 = True
        End If
    End Function
    ''' <summary>
    ''' Allows only digits and backspace, so both separators are refused.
    ''' </summary>
    Public Function RestrictTxtNumeric(ByVal keyz As Integer) As Boolean
        If (keyz >= 48 And keyz <= 57) Or keyz = 8 Then
            RestrictTxtNumeric = False
        Else
            RestrictTxtNumeric = True
        End If
    End Function
    ''' <summary>
    ''' Allows digits, uppercase A to Z (65 to 90), backspace and the vertical bar (124). Lowercase
    ''' letters fall outside these ranges and are refused.
    ''' </summary>
    Public Function RestrictTxtAlfaNum(ByVal keyz As Integer) As Boolean
        If (keyz >= 48 And keyz <= 57) Or (keyz >= 65 And keyz <= 90) Or keyz = 8 Or keyz = 124 Then
            RestrictTxtAlfaNum = False
        Else
            RestrictTxtAlfaNum = True
        End If
    End Function
    ''' <summary>
    ''' Builds the encoded text for an EAN-13 code from any string. It keeps only the digits,
    ''' computes the check digit with alternating weights of 1 and 3, and maps the digits to offset
    ''' character codes, with getAB encoding digits 3 to 7. Fewer than 12 digits are replaced by
    ''' twelve zeros, and digits after the twelfth are ignored, so the result always describes
    ''' exactly 13 digits.
    ''' </summary>
    Public Function EAN13(ByVal BarTextIn As String) As String
        Dim BarText As String = ""
        Dim BarCM As String
        Dim CheckSum As Integer
        Dim BarTextOut As String
        Dim I As Integer
        Dim HexNum As String = ""
        Dim DataNumSum As Long = 0
        Dim DataFirst As String = ""
        Dim DataSecond As String = ""

        BarTextIn = BarTextIn.Trim
        ' IsNumeric is tested on each single character, so dashes, spaces and letters are dropped.
        ' "40-0638 133393" yields the twelve digits 400638133393.
        For I = 1 To Len(BarTextIn)
            If IsNumeric(Mid(BarTextIn, I, 1)) Then
                HexNum = HexNum & Mid(BarTextIn, I, 1)
            End If
        Next I

        ' Input with too few digits is discarded rather than padded, so it produces the all-zero
        ' code with check digit 0.
        If Len(HexNum) < 12 Then
            HexNum = "000000000000"
        End If

        If Len(HexNum) > 12 Then
            HexNum = Mid(HexNum, 1, 12)
        End If

        ' Odd positions weigh 1 and even positions weigh 3. For 400638133393 the odd digits sum to
        ' 20 and the even digits to 23, which times 3 is 69, for a total of 89. Positions 3 to 7
        ' go through getAB, keyed by the first digit; positions 8 to 12 are copied as they are.
        For I = 1 To 12
            If ((I Mod 2) = 0) Then
                DataNumSum = DataNumSum + (3 * CDbl(Mid(HexNum, I, 1)))
            Else
                DataNumSum = DataNumSum + (CDbl(Mid(HexNum, I, 1)))
            End If

            If (I > 2 And I < 8) Then
                DataFirst = DataFirst & getAB(CInt(Mid(HexNum, 1, 1)), Mid(HexNum, I, 1), I - 2)
            ElseIf I > 7 Then
                DataSecond = DataSecond & Mid(HexNum, I, 1)
            End If
        Next I

        ' For the total 89 the check digit is 10 - 9 = 1. A total that is already a multiple of 10
        ' would give 10, so the check digit wraps to 0.
        CheckSum = (10 - (DataNumSum Mod 10))
        If CheckSum = 10 Then
            CheckSum = 0
        End If

        BarCM = Chr(48 + CheckSum)
        ' The output is: the first digit's code lowered by 15, the second digit's code raised by
        ' 17, the five getAB characters, a '|' separator, the last five digits, the check digit
        ' and a closing ']'. A leading "4" (code 52) becomes the character with code 37.
        BarTextOut = Chr(Asc(Mid(HexNum, 1, 1)) - 15) & Chr(Asc(Mid(HexNum, 2, 1)) + 17) & DataFirst & "|" & DataSecond & BarCM & "]"

        EAN13 = BarTextOut
    End Function
    ''' <summary>
    ''' Appends the check digit to a 12-character string using the same weighting as EAN13, but
    ''' without cleaning the input. A non-digit or missing character among the first twelve makes
    ''' CDbl throw, and the catch passes the exception on unchanged. "400638133393" returns
    ''' "4006381333931".
    ''' </summary>
    Public Function EanWithCheckSum(ByVal str12 As String) As String
        Dim str13 As String
        Dim I As Integer
        Dim CSum As Integer
        Dim CheckSum As Integer
        Dim BarCM As String = ""

        Try
            CSum = 0
            CheckSum = 0
            For I = 1 To 12
                If ((I Mod 2) = 0) Then
                    CSum = CSum + (3 * CDbl(Mid(str12, I, 1)))
                Else
                    CSum = CSum + (CDbl(Mid(str12, I, 1)))
                End If
            Next

            CheckSum = (10 - (CSum Mod 10))
            If CheckSum = 10 Then
                CheckSum = 0
            End If

            BarCM = Chr(48 + CheckSum)

            str13 = str12 & BarCM

            EanWithCheckSum = str13
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Returns datachar shifted by an offset picked from the first digit and the position (1 to 5).
    ''' Each first digit from 0 to 9 has a five-letter A/B pattern: an 'A' at the position adds 17
    ''' to the character code, and a 'B' adds 33. Any other first digit adds 0. For first digit 1 at
    ''' position 2, "ABABB" has 'B', so "5" (code 53) becomes code 86.
    ''' </summary>
    Public Function getAB(ByVal FirstFlag As Integer, ByVal datachar As String, ByVal position As Integer) As String
        Dim retvalue As Integer = 33
        Select Case FirstFlag
            Case 0
                If Mid("AAAAA", position, 1) = "A" Then
                    retvalue = 17
                End If
            Case 1
                If Mid("ABABB", position, 1) = "A" Then
                    retvalue = 17
                End If
            Case 2
                If Mid("ABBAB", position, 1) = "A" Then
                    retvalue = 17
                End If
            Case 3
                If Mid("ABBBA", position, 1) = "A" Then
                    retvalue = 17
                End If
            Case 4
                If Mid("BAABB", position, 1) = "A" Then
                    retvalue = 17
                End If
            Case 5
                If Mid("BBAAB", position, 1) = "A" Then
                    retvalue = 17
                End If
            Case 6
                If Mid("BBBAA", position, 1) = "A" Then
                    retvalue = 17
                End If
            Case 7
                If Mid("BABAB", position, 1) = "A" Then
                    retvalue = 17
                End If
            Case 8
                If Mid("BABBA", position, 1) = "A" Then
                    retvalue = 17
                End If
            Case 9
                If Mid("BBABA", position, 1) = "A" Then
                    retvalue = 17
                End If
            Case Else
                retvalue = 0
        End Select
        getAB = Chr(Asc(Mid(datachar, 1, 1)) + retvalue)
    End Function
    ''' <summary>
    ''' Returns True only when the first row from sp_EB_KullaniciYetkiSec has ytk_FormGorebilir set
    ''' for pintUserNo and this menu name. The menu number is sent as 0, so the name alone selects
    ''' the entry. An empty result or a failed call falls through to the warning and False; after a
    ''' failed call the user also sees WebServisIslem's own message first.
    ''' </summary>
    Public Function YetkiKontrol(ByVal strMenuAdi As String) As Boolean
        Dim dsTemp As DataSet
        Dim objParam(2) As Object
        Dim strParam As String = ""

        ' The parameter names form one '|'-separated string, and the name at each position belongs
        ' to the objParam value at the same index. Adding a parameter means extending both the
        ' string and the array in the same order.
        strParam = "@USERNO"
        objParam(0) = pintUserNo
        strParam += "|@MENUNO"
        objParam(1) = 0
        strParam += "|@MENUADI"
        objParam(2) = strMenuAdi

        dsTemp = WebServisIslem(0, "sp_EB_KullaniciYetkiSec", strParam, objParam)

        If Not dsTemp Is Nothing Then
            If dsTemp.Tables(0).Rows.Count > 0 Then
                If dsTemp.Tables(0).Rows(0).Item("ytk_FormGorebilir") = True Then
                    Return True
                End If
            End If
        End If

        MsgBox(strMenuAdi & " görmeye yetkiniz yok!", MsgBoxStyle.Exclamation, "UYARI")
        Return False
    End Function
    ''' <summary>
    ''' Sends a write call (type 1) that records bytAktifPAsif for pintUserNo and one firm value.
    ''' Every error is caught and ignored, and the reply is not inspected, so the caller never
    ''' learns whether it worked.
    ''' </summary>
    Public Sub KullaniciFirmaGuncelle(ByVal bytAktifPAsif As Byte)

        Try
            Dim dsTemp As DataSet
            Dim objParam(2) As Object
            Dim strParam As String = ""

            strParam = "@NO"
            objParam(0) = pintUserNo
            strParam += "|@FIRMA"
            ' The firm value is the second '_'-separated part of pstrDb. A pstrDb without an
            ' underscore makes GetValue(1) throw, which the catch below absorbs.
            objParam(1) = pstrDb.Split("_").GetValue(1)
            strParam += "|@PASIF"
            objParam(2) = bytAktifPAsif

            dsTemp = WebServisIslem(1, "sp_EB_KullaniciFirmaGuncelle", strParam, objParam)

        Catch er As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Converts dblMiktar from unit intBirimPntr to unit 1 through sp_EB_MiktarHesapla and returns
    ''' the MIKTAR column of the first row. A failed call, no rows or a value that cannot become a
    ''' Double all give 0, so a real zero looks the same as a failure.
    ''' </summary>
    Public Function MiktarHesapla(ByVal strStokKodu As String, ByVal intBirimPntr As Integer, ByVal dblMiktar As Double) As Double
        Dim dsTemp As DataSet
        Dim objParam(3) As Object
        Dim strParam As String = ""

        strParam += "@STOKKODU"
        objParam(0) = strStokKodu
        strParam += "|@GIRISBIRIM"
        objParam(1) = intBirimPntr
        strParam += "|@MIKTAR"
        objParam(2) = dblMiktar
        strParam += "|@CIKISBIRIM"
        objParam(3) = 1

        MiktarHesapla = 0

        dsTemp = WebServisIslem(0, "sp_EB_MiktarHesapla", strParam, objParam)
        If Not dsTemp Is Nothing Then
            If dsTemp.Tables(0).Rows.Count > 0 Then
                Try
                    MiktarHesapla = dsTemp.Tables(0).Rows(0)("MIKTAR")
                Catch er As Exception
                    MiktarHesapla = 0
                    Exit Function
                End Try
            End If
        End If

        Return MiktarHesapla
    End Function
    ''' <summary>
    ''' Returns the FIYAT column of the first row for this account code, stock code, depot and date.
    ''' A failed call, no rows or an unconvertible value give 0.
    ''' </summary>
    Public Function SatinAlmaSartiFiyat(ByVal strCariKodu As String, ByVal strStokKodu As String, ByVal intDepo As Integer, ByVal dTarih As DateTime) As Double
        Dim dsTemp As DataSet
        Dim objParam(3) As Object
        Dim strParam As String = ""

        strParam += "@CARIKODU"
        objParam(0) = strCariKodu
        strParam += "|@STOKKODU"
        objParam(1) = strStokKodu
        strParam += "|@DEPO"
        objParam(2) = intDepo
        strParam += "|@TARIH"
        objParam(3) = dTarih

        SatinAlmaSartiFiyat = 0

        dsTemp = WebServisIslem(0, "sp_EB_SatinalmaSartiFiyat", strParam, objParam)
        If Not dsTemp Is Nothing Then
            If dsTemp.Tables(0).Rows.Count > 0 Then
                Try
                    SatinAlmaSartiFiyat = dsTemp.Tables(0).Rows(0)("FIYAT")
                Catch er As Exception
                    SatinAlmaSartiFiyat = 0
                    Exit Function
                End Try
            End If
        End If

        Return SatinAlmaSartiFiyat
    End Function
    ''' <summary>
    ''' Same conversion as MiktarHesapla with a target unit chosen by the caller; MiktarHesapla is
    ''' this call with intCikisBirimPntr fixed at 1.
    ''' </summary>
    Public Function MiktarHesapla2(ByVal strStokKodu As String, ByVal intGirisBirimPntr As Integer, ByVal dblMiktar As Double, ByVal intCikisBirimPntr As Integer) As Double
        Dim dsTemp As DataSet
        Dim objParam(3) As Object
        Dim strParam As String = ""

        strParam += "@STOKKODU"
        objParam(0) = strStokKodu
        strParam += "|@GIRISBIRIM"
        objParam(1) = intGirisBirimPntr
        strParam += "|@MIKTAR"
        objParam(2) = dblMiktar
        strParam += "|@CIKISBIRIM"
        objParam(3) = intCikisBirimPntr

        MiktarHesapla2 = 0

        dsTemp = WebServisIslem(0, "sp_EB_MiktarHesapla", strParam, objParam)
        If Not dsTemp Is Nothing Then
            If dsTemp.Tables(0).Rows.Count > 0 Then
                Try
                    MiktarHesapla2 = dsTemp.Tables(0).Rows(0)("MIKTAR")
                Catch er As Exception
                    MiktarHesapla2 = 0
                    Exit Function
                End Try
            End If
        End If

        Return MiktarHesapla2
    End Function
    ''' <summary>
    ''' The program folder is the FENBEDOR subfolder of GetBackUpDirectory. pstrAppPath, strIniPath
    ''' and Update all build their paths on it.
    ''' </summary>
    Public Function GetCurrentDirectory() As String
        Return GetBackUpDirectory() & "\FENBEDOR"
    End Function
    ''' <summary>
    ''' Prefers \Nand\BACKUP when a \Nand folder exists, else \BACKUP. The check runs on every call,
    ''' but the module fields built from it are computed only once, when the module is first used.
    ''' </summary>
    Public Function GetBackUpDirectory() As String
        If IO.Directory.Exists("\Nand") Then
            Return "\Nand\BACKUP"
        Else
            Return "\BACKUP"
        End If
    End Function
    ''' <summary>
    ''' Asks the update service whether a newer build exists and returns True only when the program
    ''' may carry on. pAsName must already hold a version, which AssemblyOku provides (0.0.0 at
    ''' worst). When an update is available the user is told, action 1 is logged through
    ''' KullaniciHareketGuncelle, the application is told to exit, the updater is started and False
    ''' is returned. An unreachable server, after the optional switch to pstrURL2, also returns
    ''' False.
    ''' </summary>
    Public Function VersiyonKontrol() As Boolean
        pblnGuncelle = False
        Cursor.Current = Cursors.WaitCursor

        Dim updateInfo As EWS.UpdateInfo
        Dim pstrPlatform As String = "WCE"
        Dim pstrProcessor As String = "ARM"

        Try

            ' Only the major, minor and build numbers are sent; the revision of the local version
            ' is not part of the comparison.
            updateInfo = FenbedorWebService.GetUpdateInfo(pstrAppName, pstrPlatform, pstrProcessor, pAsName.Version.Major, pAsName.Version.Minor, pAsName.Version.Build)

            FenbedorWebService.GetUpdateInfo("", "", "", 0, 0, 0)

        Catch ex As Exception

            ' Failover: with a second URL set, pintEWS flips between 1 and 2 and WebServiceTanimla
            ' rebuilds the proxy before one retry. Without pstrURL2 the first exception ends the
            ' check.
            If pstrURL2 <> "" Then
                Select Case pintEWS
                    Case 1
                        pintEWS = 2
                    Case 2
                        pintEWS = 1
                End Select

                WebServiceTanimla()

                Try
                    updateInfo = FenbedorWebService.GetUpdateInfo(pstrAppName, pstrPlatform, pstrProcessor, pAsName.Version.Major, pAsName.Version.Minor, pAsName.Version.Build)

                    FenbedorWebService.GetUpdateInfo("", "", "", 0, 0, 0)

                Catch ert As Exception
                    frmStatusMessage.Hide()
                    Cursor.Current = Cursors.Default
                    MsgBox("Sunucuya ulaşılamadı.", MsgBoxStyle.Exclamation, "VERSİYON KONTROL")
                    Return False
                End Try
            Else
                frmStatusMessage.Hide()
                Cursor.Current = Cursors.Default
                MsgBox("Sunucuya ulaşılamadı.", MsgBoxStyle.Exclamation, "VERSİYON KONTROL")
                Return False
            End If
        End Try

        Cursor.Current = Cursors.Default
        frmStatusMessage.Hide()
        ' updateInfo is assigned on every path that reaches this point, because each failure
        ' branch above has already returned.
        If updateInfo.IsAvailable = True Then
            MsgBox("Güncelleme yapılacaktır.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "VERSİYON KONTROL")
            pblnGuncelle = True
            ' Application.Exit only asks the message loops to close and then returns, so Update
            ' still runs afterwards. The False result tells the caller not to continue.
            KullaniciHareketGuncelle(1)
            Application.Exit()
            Update()
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Loads FENBEDOR.EXE from pstrAppPath and copies its assembly name, including the version,
    ''' into pAsName. Every error is swallowed.
    ''' </summary>
    Public Sub AssemblyOku()
        Try
            Dim asObject As System.Reflection.Assembly = Nothing
            Dim asVersion As System.Version

            ' pAsName is reset before loading, so a missing or unreadable file leaves version
            ' 0.0.0 rather than a previous value.
            pAsName = New System.Reflection.AssemblyName
            asVersion = New System.Version("0.0.0")
            pAsName.Version = asVersion

            Try
                If IO.File.Exists(pstrAppPath) Then
                    asObject = System.Reflection.Assembly.LoadFrom(pstrAppPath)
                    pAsName = asObject.GetName
                End If
            Catch ex As Exception
                asObject = Nothing
            End Try
            asObject = Nothing
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Starts the updater executable in the program folder through the shell with the "open" verb.
    ''' psi is the same object as pro.StartInfo, so the settings made on psi are the ones Start
    ''' uses.
    ''' </summary>
    Private Sub Update()
        Dim pro As System.Diagnostics.Process = New System.Diagnostics.Process
        Dim psi As System.Diagnostics.ProcessStartInfo
        psi = pro.StartInfo
        psi.FileName = GetCurrentDirectory() & "\FENBEDOR_GUNCELLEME.exe"
        psi.UseShellExecute = True
        psi.Verb = "open"
        pro.Start()
    End Sub
    ''' <summary>
    ''' Replaces FenbedorWebService with a new proxy that carries the ServisKullanici and
    ''' ServisSifre app settings as credentials, then points it at pstrURL1 or pstrURL2 according to
    ''' pintEWS. A pintEWS other than 1 or 2 leaves the proxy's default URL. Every failover in this
    ''' module calls this right after flipping pintEWS. Any error shows a message and exits the
    ''' application once the user presses OK.
    ''' </summary>
    Public Sub WebServiceTanimla()
        Try
            FenbedorWebService = New EWS.Service
            FenbedorWebService.Credentials = New System.Net.NetworkCredential(System.Configuration.ConfigurationManager.AppSettings("ServisKullanici"), System.Configuration.ConfigurationManager.AppSettings("ServisSifre"))
            ' The timeout is in milliseconds: 1,800,000 ms allows each call up to 30 minutes.
            FenbedorWebService.Timeout = 1800000

            Select Case pintEWS
                Case 1
                    FenbedorWebService.Url = pstrURL1
                Case 2
                    FenbedorWebService.Url = pstrURL2
            End Select

        Catch er As Exception
            If MsgBox("Hata! Blok:Sunucu Tanımla" & vbNewLine & "Mesaj:" & er.Message, MsgBoxStyle.Critical, "HATA") = MsgBoxResult.Ok Then
                Application.Exit()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Returns the EMAIL column for strSaticiKodu, with a database null mapped to "". A failed
    ''' call, no rows or an unreadable value also return "", so callers should treat "" as no
    ''' address.
    ''' </summary>
    Public Function SaticiEmail(ByVal strSaticiKodu As String) As String
        Dim dsTemp As DataSet
        Dim objParam(0) As Object
        Dim strParam As String = ""

        strParam = "@SATICIKODU"
        objParam(0) = strSaticiKodu

        dsTemp = WebServisIslem(0, "sp_EB_SaticiMailSec", strParam, objParam)
        If Not dsTemp Is Nothing Then
            If dsTemp.Tables(0).Rows.Count > 0 Then
                Try
                    SaticiEmail = DegerGetir(dsTemp.Tables(0).Rows(0)("EMAIL"))
                Catch er As Exception
                    SaticiEmail = ""
                    Exit Function
                End Try
            Else
                Return ""
            End If
        Else
            Return ""
        End If

        Return SaticiEmail
    End Function
    ''' <summary>
    ''' Loads the firm-wide settings for pstrIniFirma from the first row of sp_EB_GenelParamSec_1.
    ''' Returns False when the call fails or any column cannot be converted, and True otherwise,
    ''' including when no row comes back and every field keeps its previous value. Fields are
    ''' assigned one at a time, so an error partway through leaves the earlier fields updated and
    ''' the later ones as they were.
    ''' </summary>
    Public Function GenelParametreler() As Boolean
        Dim dsTemp As DataSet
        Dim objParam(0) As Object
        Dim strParam As String = ""

        strParam = "@DB"
        objParam(0) = pstrIniFirma
        dsTemp = WebServisIslem(0, "sp_EB_GenelParamSec_1", strParam, objParam)

        If Not dsTemp Is Nothing Then
            If dsTemp.Tables(0).Rows.Count > 0 Then
                Try
                    pstrGnParMailFromAdmin = DegerGetir(dsTemp.Tables(0).Rows(0)("MAIL FROM"))
                    pstrGnParMailFromInfo = DegerGetir(dsTemp.Tables(0).Rows(0)("MAIL FROM OUT"))

                    Dim strUretimMail As String = DegerGetir(dsTemp.Tables(0).Rows(0)("URETIM MAIL"))
                    ' The three mail columns are split on ';', so "A;B" becomes a two-element
                    ' array. An empty column leaves the array untouched, so it can stay Nothing,
                    ' and MailGonder returns False for a Nothing recipient list.
                    If strUretimMail <> "" Then
                        pstrGnParUretimMail = strUretimMail.Split(";")
                    End If

                    Dim strDepoMail As String = DegerGetir(dsTemp.Tables(0).Rows(0)("DEPO MAIL"))

                    If strDepoMail <> "" Then
                        pstrGnParDepoMail = strDepoMail.Split(";")
                    End If

                    pstrGnParDepoSevkNeden = DegerGetir(dsTemp.Tables(0).Rows(0)("DEPO SEVK NEDEN"))
                    Dim strDepoSevkNedenMail As String = DegerGetir(dsTemp.Tables(0).Rows(0)("DEPO SEVK NEDEN MAIL"))
                    If strDepoSevkNedenMail <> "" Then
                        pstrGnParDepoSevkNedenMail = strDepoSevkNedenMail.Split(";")
                    End If

                    pstrGnParSiparisAracDurumMail = DegerGetir(dsTemp.Tables(0).Rows(0)("SIPARIS ARAC DURUM"))
                    pstrGnParSiparisYetkiliMail = DegerGetir(dsTemp.Tables(0).Rows(0)("SIPARIS YETKILI MAIL"))

                    ' The columns from here on are read without DegerGetir, so a null in any of
                    ' them throws, and the catch turns that into a False return.
                    pdGnParTarihLimit = dsTemp.Tables(0).Rows(0)("TARIH LIMIT")

                    pblnGnParUretimSilebilir = dsTemp.Tables(0).Rows(0)("URETIM SILEBILIR")
                    pintGnParSiparisDepo = dsTemp.Tables(0).Rows(0)("SIPARIS DEFAULT DEPO")
                    pintGnParSipKarsilamaDepo = dsTemp.Tables(0).Rows(0)("SIPARIS KARSILANAN DEPO")
                    pdblParamSipKabul = dsTemp.Tables(0).Rows(0)("SIPKARYUZDE")
                    pdblParamUrtFireSarf = dsTemp.Tables(0).Rows(0)("URTFIRESARF")
                    pintGnParNakliyeDepo = dsTemp.Tables(0).Rows(0)("NAKLIYEDEPO")
                    pstrGnParTalepSeri = dsTemp.Tables(0).Rows(0)("TALEPSERI")
                    pstrGnParDepoSevkSeri = dsTemp.Tables(0).Rows(0)("DEPOSEVKSERI")
                    pblnRafTakibi = dsTemp.Tables(0).Rows(0)("RAFTAKIBI")
                    ' A comma is appended to the depot list, so "3,5" becomes "3,5,", and a null
                    ' column becomes just ",".
                    pstrGnParUrtSureTkpDepo = DegerGetir(dsTemp.Tables(0).Rows(0)("URTSURETAKPDEPO")) & ","
                    pstrGnParFaturaMail = DegerGetir(dsTemp.Tables(0).Rows(0)("SIPARIS FATURA MAIL"))

                Catch er As Exception
                    Return False
                    Exit Function
                End Try
            End If
            Return True
        Else
            Return False
        End If
    End Function
    Public Function DepoOnayParametreler(ByVal intDepoNo As Integer, ByVal blnKaynakmi As Boolean) As DataSet
        Dim dsTemp As DataSet
        Dim objParam(2) As Object
        Dim strParam As String = ""

        strParam = "@DEPONO|@KAYNAKMI|@DB"
        objParam(0) = intDepoNo
        objParam(1) = blnKaynakmi
        objParam(2) = pstrIniFirma
        dsTemp = WebServisIslem(0, "sp_EB_DepoOnayParamSecDB", strParam, objParam)

        Return dsTemp
    End Function
    ''' <summary>
    ''' Loads the logged-in user's settings from the first row of sp_EB_KullaniciParamSec into the
    ''' pstrParam*, pblnParam* and pbytParamSipOkutma fields. The return follows GenelParametreler:
    ''' False on a failed call or a conversion error, and True otherwise. No row leaves every field
    ''' unchanged, and an error leaves the fields assigned before it updated.
    ''' </summary>
    Public Function KullaniciParametreAl() As Boolean
        Dim dsTemp As DataSet
        Dim objParam(0) As Object
        Dim strParam As String = ""

        strParam += "@USERNO"
        objParam(0) = pintUserNo

        dsTemp = WebServisIslem(0, "sp_EB_KullaniciParamSec", strParam, objParam)

        If Not dsTemp Is Nothing Then
            If dsTemp.Tables(0).Rows.Count > 0 Then
                Try
                    With dsTemp.Tables(0).Rows(0)
                        pstrParamCurrentPrinter = DegerGetir(.Item("YAZICI"))
                        pstrParamKaynakDepo = DegerGetir(.Item("KAYNAK DEPO"))
                        pstrParamHedefDepo = DegerGetir(.Item("HEDEF DEPO"))
                        pstrParamSevkDepo = DegerGetir(.Item("SEVK DEPO"))
                        pstrParamCikisDepo = DegerGetir(.Item("CIKIS DEPO"))
                        pstrParamCalistigiDepo = DegerGetir(.Item("CALISTIGI DEPO"))
                        pstrParamGorduguDepo = DegerGetir(.Item("GORDUGU DEPO"))
                        pstrParamSipDepo = DegerGetir(.Item("SIPARIS DEPO"))

                        ' The flag and number columns, and EMAIL further down, are read without
                        ' DegerGetir, so a null in any of them ends the load in the catch with
                        ' False.
                        pblnParamSipCariPen = .Item("CARI SEC")
                        pstrParamSipCari = DegerGetir(.Item("SIPARIS CARI"))
                        pstrParamSipSeri = DegerGetir(.Item("SIPARIS SERI"))

                        pstrParamVerSipDepo = DegerGetir(.Item("VERILEN SIPARIS DEPO"))
                        pblnParamVerSipCariPen = .Item("VERILEN SIPARIS CARI SEC")
                        pstrParamVerSipCari = DegerGetir(.Item("VERILEN SIPARIS CARI"))
                        pstrParamVerSipSeri = DegerGetir(.Item("VERILEN SIPARIS SERI"))

                        pblnParamUrtTarihEnabled = .Item("URETIM TARIH ENABLED")
                        pblnParamSevkTarihEnabled = .Item("SEVK TARIH ENABLED")
                        pblnParamHemenYazdir = .Item("YAZDIR")
                        pblnParamUretimSilebilir = .Item("URETIM SILEBILIR")
                        pbytParamSipOkutma = .Item("SIPARIS OKUTMA")

                        pstrParamKulMail = .Item("EMAIL")
                    End With
                Catch er As Exception
                    Return False
                    Exit Function
                End Try
            End If
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Logs action intAction with pstrDb, the year, pstrIP, pstrDeviceName and pstrProgramName
    ''' through a write call, and returns True only when the first cell of the reply is 0. With
    ''' pintUserNo = 0 nothing is sent and the function ends without a Return, which yields False.
    ''' pstrYil must hold a number, because CInt is applied to it outside any Try.
    ''' </summary>
    Public Function KullaniciHareketGuncelle(ByVal intAction As Integer) As Boolean
        Dim dsTemp As DataSet

        If pintUserNo <> 0 Then
            Dim objParam(6) As Object
            Dim strParam As String = ""

            strParam = "@USERNO|@ACTION|@DB|@YEAR|@IP|@DEVICE|@PROGRAM"
            objParam(0) = pintUserNo
            objParam(1) = intAction
            objParam(2) = pstrDb
            objParam(3) = CInt(pstrYil)
            objParam(4) = pstrIP
            objParam(5) = pstrDeviceName
            objParam(6) = pstrProgramName

            dsTemp = WebServisIslem(1, "sp_EB_KullaniciHareketleri", strParam, objParam)

            If dsTemp Is Nothing Then
                Return False
            End If

            ' Reads row 0 without checking the row count, so a reply with no rows throws to the
            ' caller.
            If dsTemp.Tables(0).Rows(0)(0) = 0 Then
                Return True
            Else
                Return False
            End If
        End If
    End Function
    ''' <summary>
    ''' Sets pstrDeviceName, pstrIP and pstrMAC. The IP first comes from the first DNS address of
    ''' the host name, then is replaced by the address of the first network interface in the 192.168
    ''' range, which also supplies the MAC. With no such interface the MAC keeps its previous value.
    ''' Any exception, such as an empty DNS address list, returns False.
    ''' </summary>
    Public Function CihazBilgileriAl() As Boolean
        Try
            Dim objIPHostEntry As System.Net.IPHostEntry = Nothing
            Dim objIPAddress() As System.Net.IPAddress

            pstrDeviceName = System.Net.Dns.GetHostName()
            objIPHostEntry = System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName())
            objIPAddress = objIPHostEntry.AddressList
            pstrIP = objIPAddress(0).ToString()

            ' The first interface whose address text starts with "192.168" wins; later matches are
            ' not examined.
            For Each ni As OpenNETCF.Net.NetworkInformation.INetworkInterface In OpenNETCF.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces
                If ni.CurrentIpAddress.ToString.StartsWith("192.168") Then
                    pstrIP = ni.CurrentIpAddress.ToString
                    pstrMAC = ni.GetPhysicalAddress.ToString
                    Exit For
                End If
            Next

            Return True

        Catch er As Exception
            Return False
        End Try
    End Function
    Private Sub MacAddress()
        Try
            For Each ni As OpenNETCF.Net.NetworkInformation.INetworkInterface In OpenNETCF.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces
                If ni.CurrentIpAddress.ToString.StartsWith("192.168") Then
                    pstrIP = ni.CurrentIpAddress.ToString
                    pstrMAC = ni.GetPhysicalAddress.ToString
                    Exit For

                End If
            Next

        Catch er As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Central gateway for stored-procedure calls: bytTur 0 reads through Kayit_Oku and any other
    ''' value writes through Kayit_EkleGuncelleSil. Callers pass an Object array, which the
    ''' ParamArray takes as the array itself, in the order of the names in strParamName. A Nothing
    ''' reply shows a query error and returns Nothing. An exception gets one failover retry when
    ''' pstrURL2 is set. Otherwise, or when the retry also throws, an unreachable-server message is
    ''' shown and Nothing is returned.
    ''' </summary>
    Public Function WebServisIslem(ByVal bytTur As Byte, ByVal strSpName As String, ByVal strParamName As String, ByVal ParamArray objParam() As Object) As DataSet
        Dim dsTemp As DataSet

        Try
            If bytTur = 0 Then
                dsTemp = FenbedorWebService.Kayit_Oku(strSpName, strParamName, objParam)
            Else
                dsTemp = FenbedorWebService.Kayit_EkleGuncelleSil(strSpName, strParamName, objParam)
            End If

            ' A Nothing reply means the service answered but the query failed. That case gets the
            ' "Sorgu hatası!" message, while an exception below gets the unreachable-server
            ' message.
            If dsTemp Is Nothing Then
                frmStatusMessage.Hide()
                Cursor.Current = Cursors.Default
                MsgBox("Sorgu hatası!" & vbNewLine & strSpName, MsgBoxStyle.Exclamation, "UYARI")
                Return Nothing
            Else
                Cursor.Current = Cursors.Default
                Return dsTemp
            End If
        Catch ex As Exception

            ' pintEWS is flipped and stays flipped, so every later call in every wrapper goes to
            ' the other URL until another failure flips it back. Only one retry is made per call,
            ' and for writes (bytTur 1) the retry sends the same write again.
            If pstrURL2 <> "" Then
                Select Case pintEWS
                    Case 1
                        pintEWS = 2
                    Case 2
                        pintEWS = 1
                End Select

                WebServiceTanimla()

                Try
                    If bytTur = 0 Then
                        dsTemp = FenbedorWebService.Kayit_Oku(strSpName, strParamName, objParam)
                    Else
                        dsTemp = FenbedorWebService.Kayit_EkleGuncelleSil(strSpName, strParamName, objParam)
                    End If

                    If dsTemp Is Nothing Then
                        frmStatusMessage.Hide()
                        Cursor.Current = Cursors.Default
                        MsgBox("Sorgu hatası!" & vbNewLine & strSpName, MsgBoxStyle.Exclamation, "UYARI")
                        Return Nothing
                    Else
                        Cursor.Current = Cursors.Default
                        Return dsTemp
                    End If
                Catch ert As Exception
                    frmStatusMessage.Hide()
                    Cursor.Current = Cursors.Default
                    If ert.InnerException IsNot Nothing Then
                        MsgBox("Sunucuya ulaşılamadı!" & vbNewLine & strSpName & vbNewLine & ert.InnerException.Message, MsgBoxStyle.Exclamation, "UYARI")
                    Else
                        MsgBox("Sunucuya ulaşılamadı!" & vbNewLine & strSpName, MsgBoxStyle.Exclamation, "UYARI")
                    End If

                    Return Nothing
                End Try

            Else
                frmStatusMessage.Hide()
                Cursor.Current = Cursors.Default
                If ex.InnerException IsNot Nothing Then
                    MsgBox("Sunucuya ulaşılamadı!" & vbNewLine & strSpName & vbNewLine & ex.InnerException.Message, MsgBoxStyle.Exclamation, "UYARI")
                Else
                    MsgBox("Sunucuya ulaşılamadı!" & vbNewLine & strSpName, MsgBoxStyle.Exclamation, "UYARI")
                End If

                Return Nothing
            End If
        End Try
    End Function
    ''' <summary>
    ''' Returns the server's current date and time, with the same single failover retry as
    ''' WebServisIslem. On failure it shows a message and returns the midnight-only date literal, so
    ''' callers can compare the result with Date.MinValue to detect the failure.
    ''' </summary>
    Public Function ServerTarihi() As Date
        Dim dTarih As Date

        Try
            dTarih = FenbedorWebService.ServerSaati()

            Return dTarih
        Catch ex As Exception

            If pstrURL2 <> "" Then
                Select Case pintEWS
                    Case 1
                        pintEWS = 2
                    Case 2
                        pintEWS = 1
                End Select

                WebServiceTanimla()

                Try
                    dTarih = FenbedorWebService.ServerSaati()
                    Return dTarih
                Catch ert As Exception
                    MsgBox("Sunucuya ulaşılamadı.", MsgBoxStyle.Exclamation, "ServerTarihi")
                    ' A date literal with only a time part is midnight on 1 January of year 1, the
                    ' same value as Date.MinValue.
                    Return #12:00:00 AM#
                End Try
            Else
                MsgBox("Sunucuya ulaşılamadı.", MsgBoxStyle.Exclamation, "ServerTarihi")
                Return #12:00:00 AM#
            End If
        End Try
    End Function
    ''' <summary>
    ''' Returns the service's SayimTarihi with the time part removed by .Date. Failover and the
    ''' Date.MinValue failure result match ServerTarihi.
    ''' </summary>
    Public Function SayimTarihi() As Date
        Dim dTarih As Date

        Try
            dTarih = FenbedorWebService.SayimTarihi.Date

            Return dTarih
        Catch ex As Exception

            If pstrURL2 <> "" Then
                Select Case pintEWS
                    Case 1
                        pintEWS = 2
                    Case 2
                        pintEWS = 1
                End Select

                WebServiceTanimla()

                Try
                    dTarih = FenbedorWebService.SayimTarihi.Date
                    Return dTarih
                Catch ert As Exception
                    MsgBox("Sunucuya ulaşılamadı.", MsgBoxStyle.Exclamation, "SayimTarihi")
                    Return #12:00:00 AM#
                End Try
            Else
                MsgBox("Sunucuya ulaşılamadı.", MsgBoxStyle.Exclamation, "SayimTarihi")
                Return #12:00:00 AM#
            End If
        End Try
    End Function
    ''' <summary>
    ''' Sends dsDurum to the service's SiparisAracDurumGuncelle and returns its reply text
    ''' unchanged. The only value this wrapper produces itself is "Hata", after the failover retry
    ''' also throws or when no second URL exists.
    ''' </summary>
    Public Function SiparisAracDurumGuncelle(ByVal dsDurum As DataSet) As String
        Dim strResult As String = ""
        Try
            strResult = FenbedorWebService.SiparisAracDurumGuncelle(dsDurum)
            Return strResult
        Catch ex As Exception

            If pstrURL2 <> "" Then
                Select Case pintEWS
                    Case 1
                        pintEWS = 2
                    Case 2
                        pintEWS = 1
                End Select

                WebServiceTanimla()

                Try
                    strResult = FenbedorWebService.SiparisAracDurumGuncelle(dsDurum)
                    Return strResult
                Catch ert As Exception
                    frmStatusMessage.Hide()
                    Cursor.Current = Cursors.Default
                    MsgBox("Sunucuya ulaşılamadı.", MsgBoxStyle.Exclamation, "SiparisAracDurumGuncelle")
                    Return "Hata"
                End Try
            Else
                frmStatusMessage.Hide()
                Cursor.Current = Cursors.Default
                MsgBox("Sunucuya ulaşılamadı.", MsgBoxStyle.Exclamation, "SiparisAracDurumGuncelle")
                Return "Hata"
            End If
        End Try
    End Function
    ''' <summary>
    ''' Same single-retry wrapper for SiparisDurumGuncelle. The service's reply is passed through,
    ''' and "Hata" marks a call that could not be completed on either server.
    ''' </summary>
    Public Function SiparisDurumGuncelle(ByVal dsDurum As DataSet) As String
        Dim strResult As String = ""
        Try
            strResult = FenbedorWebService.SiparisDurumGuncelle(dsDurum)
            Return strResult
        Catch ex As Exception
            If pstrURL2 <> "" Then
                Select Case pintEWS
                    Case 1
                        pintEWS = 2
                    Case 2
                        pintEWS = 1
                End Select

                WebServiceTanimla()

                Try
                    strResult = FenbedorWebService.SiparisDurumGuncelle(dsDurum)
                    Return strResult
                Catch ert As Exception
                    frmStatusMessage.Hide()
                    Cursor.Current = Cursors.Default
                    MsgBox("Sunucuya ulaşılamadı.", MsgBoxStyle.Exclamation, "SiparisDurumGuncelle")
                    Return "Hata"
                End Try
            Else
                frmStatusMessage.Hide()
                Cursor.Current = Cursors.Default
                MsgBox("Sunucuya ulaşılamadı.", MsgBoxStyle.Exclamation, "SiparisDurumGuncelle")
                Return "Hata"
            End If
        End Try
    End Function
    ''' <summary>
    ''' Forwards the two DataSets with the order series, number and intUserNo. The user number comes
    ''' from the caller rather than pintUserNo, so the caller decides which user is recorded.
    ''' </summary>
    Public Function IrsaliyeSiparisGuncelle(ByVal dsIrsMiktar As DataSet, ByVal dsDepo As DataSet, ByVal strSipSeri As String, ByVal intSipNo As Integer, ByVal intUserNo As Integer) As String
        Dim strResult As String = ""
        Try
            strResult = FenbedorWebService.IrsaliyeSiparisGuncelle(dsIrsMiktar, dsDepo, strSipSeri, intSipNo, intUserNo)
            Return strResult
        Catch ex As Exception
            If pstrURL2 <> "" Then
                Select Case pintEWS
                    Case 1
                        pintEWS = 2
                    Case 2
                        pintEWS = 1
                End Select

                WebServiceTanimla()

                Try
                    strResult = FenbedorWebService.IrsaliyeSiparisGuncelle(dsIrsMiktar, dsDepo, strSipSeri, intSipNo, intUserNo)
                    Return strResult
                Catch ert As Exception
                    frmStatusMessage.Hide()
                    Cursor.Current = Cursors.Default
                    MsgBox("Sunucuya ulaşılamadı.", MsgBoxStyle.Exclamation, "IrsaliyeSiparisGuncelle")
                    Return "Hata"
                End Try
            Else
                frmStatusMessage.Hide()
                Cursor.Current = Cursors.Default
                MsgBox("Sunucuya ulaşılamadı.", MsgBoxStyle.Exclamation, "IrsaliyeSiparisGuncelle")
                Return "Hata"
            End If
        End Try
    End Function
    ''' <summary>
    ''' Sends a mail through the service to a list of recipients. It returns True when no exception
    ''' was thrown, and False when the guard fails or both attempts throw. Unlike the other wrappers
    ''' it shows no message box on failure.
    ''' </summary>
    Public Function MailGonder(ByVal strFrom As String, ByVal strTo As String(), ByVal strSubject As String, ByVal strMessage As String, ByVal fileList() As String) As Boolean
        ' An empty sender or a Nothing recipient array returns False without contacting the
        ' service; an empty array is not Nothing and passes this guard.
        If strFrom = "" Or strTo Is Nothing Then
            Return False
            Exit Function
        End If

        Try
            FenbedorWebService.MailGonder(strFrom, strTo, strSubject, strMessage, fileList)
        Catch ex As Exception
            If pstrURL2 <> "" Then
                Select Case pintEWS
                    Case 1
                        pintEWS = 2
                    Case 2
                        pintEWS = 1
                End Select

                WebServiceTanimla()

                Try
                    FenbedorWebService.MailGonder(strFrom, strTo, strSubject, strMessage, fileList)
                Catch ert As Exception
                    frmStatusMessage.Hide()
                    Cursor.Current = Cursors.Default
                    Return False
                    Exit Function
                End Try
            Else
                frmStatusMessage.Hide()
                Cursor.Current = Cursors.Default
                Return False
                Exit Function
            End If
        End Try
        ' True only means the call did not throw; any reply from the service is not inspected.
        Return True
    End Function
    ''' <summary>
    ''' Single-recipient variant of MailGonder, calling the service's MailGonder_2 with the same
    ''' failover and the same silent False on failure.
    ''' </summary>
    Public Function MailGonder_2(ByVal strFrom As String, ByVal strTo As String, ByVal strSubject As String, ByVal strMessage As String, ByVal fileList() As String) As Boolean
        ' strTo is a String here, so the Is Nothing test catches only Nothing; an empty string
        ' passes on to the service.
        If strFrom = "" Or strTo Is Nothing Then
            Return False
            Exit Function
        End If

        Try
            FenbedorWebService.MailGonder_2(strFrom, strTo, strSubject, strMessage, fileList)
            Return True
        Catch ex As Exception
            If pstrURL2 <> "" Then
                Select Case pintEWS
                    Case 1
                        pintEWS = 2
                    Case 2
                        pintEWS = 1
                End Select

                WebServiceTanimla()

                Try
                    FenbedorWebService.MailGonder_2(strFrom, strTo, strSubject, strMessage, fileList)
                    Return True
                Catch ert As Exception
                    frmStatusMessage.Hide()
                    Cursor.Current = Cursors.Default
                    Return False
                    Exit Function
                End Try
            Else
                frmStatusMessage.Hide()
                Cursor.Current = Cursors.Default
                Return False
                Exit Function
            End If
        End Try
    End Function
    ''' <summary>
    ''' Asks the service to print strReportName from dtRapor on CURRENT_PRINTER with intCopy copies.
    ''' objParam holds the values for the names in strParamList. It returns True only when the
    ''' service replies with an empty string. The failure paths reset the cursor but leave
    ''' frmStatusMessage as it is.
    ''' </summary>
    Public Function RaporCrystal_1(ByVal dtRapor As DataTable, ByVal strReportName As String, ByVal strParamList As String, ByVal CURRENT_PRINTER As String, ByVal intCopy As Integer, ByVal ParamArray objParam() As Object) As Boolean
        Dim strSonuc As String = ""

        Try
            strSonuc = FenbedorWebService.RaporCrystal1(dtRapor, strReportName, strParamList, CURRENT_PRINTER, intCopy, objParam)
            ' Any non-empty reply is treated as the service's error text and shown to the user as
            ' it is.
            If strSonuc <> "" Then
                Cursor.Current = Cursors.Default
                MsgBox("Hata! Blok:Yazdır " & vbNewLine & "Mesaj:" & strSonuc, MsgBoxStyle.Critical, "HATA")
                Return False
                Exit Function
            Else
                Return True
            End If
        Catch ex As Exception

            If pstrURL2 <> "" Then
                Select Case pintEWS
                    Case 1
                        pintEWS = 2
                    Case 2
                        pintEWS = 1
                End Select

                WebServiceTanimla()

                Try
                    strSonuc = FenbedorWebService.RaporCrystal1(dtRapor, strReportName, strParamList, CURRENT_PRINTER, intCopy, objParam)

                    If strSonuc <> "" Then
                        Cursor.Current = Cursors.Default
                        MsgBox("Hata! Blok:Yazdır " & vbNewLine & "Mesaj:" & strSonuc, MsgBoxStyle.Critical, "HATA")
                        Return False
                        Exit Function
                    Else
                        Return True
                        Exit Function
                    End If
                Catch ert As Exception
                    Cursor.Current = Cursors.Default
                    MsgBox("Hata! Blok:Yazdır " & vbNewLine & "Mesaj:" & ert.Message, MsgBoxStyle.Critical, "HATA")
                    Return False
                    Exit Function
                End Try
            Else
                Cursor.Current = Cursors.Default
                MsgBox("Hata! Blok:Yazdır " & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
                Return False
                Exit Function
            End If
        End Try
    End Function
    ''' <summary>
    ''' Same as RaporCrystal_1 without a DataTable; the report takes all its input from strParamList
    ''' and objParam. An empty reply means success, and any other text or an exception after
    ''' failover gives False with a message.
    ''' </summary>
    Public Function RaporCrystal_2(ByVal strReportName As String, ByVal strParamList As String, ByVal CURRENT_PRINTER As String, ByVal intCopy As Integer, ByVal ParamArray objParam() As Object) As Boolean
        Dim strSonuc As String = ""

        Try
            strSonuc = FenbedorWebService.RaporCrystal_2(strReportName, strParamList, CURRENT_PRINTER, intCopy, objParam)
            If strSonuc <> "" Then
                Cursor.Current = Cursors.Default
                MsgBox("Hata! Blok:Yazdır " & vbNewLine & "Mesaj:" & strSonuc, MsgBoxStyle.Critical, "HATA")
                Return False
                Exit Function
            Else
                Return True
            End If
        Catch ex As Exception

            If pstrURL2 <> "" Then
                Select Case pintEWS
                    Case 1
                        pintEWS = 2
                    Case 2
                        pintEWS = 1
                End Select

                WebServiceTanimla()

                Try
                    strSonuc = FenbedorWebService.RaporCrystal_2(strReportName, strParamList, CURRENT_PRINTER, intCopy, objParam)

                    If strSonuc <> "" Then
                        Cursor.Current = Cursors.Default
                        MsgBox("Hata! Blok:Yazdır " & vbNewLine & "Mesaj:" & strSonuc, MsgBoxStyle.Critical, "HATA")
                        Return False
                        Exit Function
                    Else
                        Return True
                        Exit Function
                    End If
                Catch ert As Exception
                    Cursor.Current = Cursors.Default
                    MsgBox("Hata! Blok:Yazdır " & vbNewLine & "Mesaj:" & ert.Message, MsgBoxStyle.Critical, "HATA")
                    Return False
                    Exit Function
                End Try
            Else
                Cursor.Current = Cursors.Default
                MsgBox("Hata! Blok:Yazdır " & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
                Return False
                Exit Function
            End If
        End Try
    End Function
    ''' <summary>
    ''' Sends both DataSets to the service's SayimEKLKaydet and returns its reply. "Hata" marks a
    ''' call that failed on every server tried.
    ''' </summary>
    Public Function SayimEKLKaydet(ByVal dsSayim As DataSet, ByVal dsSayimMikro As DataSet) As String
        Dim strResult As String = ""
        Try
            strResult = FenbedorWebService.SayimEKLKaydet(dsSayim, dsSayimMikro)
            Return strResult
        Catch ex As Exception

            If pstrURL2 <> "" Then
                Select Case pintEWS
                    Case 1
                        pintEWS = 2
                    Case 2
                        pintEWS = 1
                End Select

                WebServiceTanimla()

                Try
                    strResult = FenbedorWebService.SayimEKLKaydet(dsSayim, dsSayimMikro)
                    Return strResult
                Catch ert As Exception
                    frmStatusMessage.Hide()
                    Cursor.Current = Cursors.Default
                    MsgBox("Sunucuya ulaşılamadı.", MsgBoxStyle.Exclamation, "SayimEKLKaydet")
                    Return "Hata"
                End Try
            Else
                frmStatusMessage.Hide()
                Cursor.Current = Cursors.Default
                MsgBox("Sunucuya ulaşılamadı.", MsgBoxStyle.Exclamation, "SayimEKLKaydet")
                Return "Hata"
            End If
        End Try
    End Function
    ''' <summary>
    ''' Same single-retry pattern for SayimKaydet, with the same two DataSets and the same "Hata"
    ''' result when the server cannot be reached.
    ''' </summary>
    Public Function SayimKaydet(ByVal dsSayim As DataSet, ByVal dsSayimMikro As DataSet) As String
        Dim strResult As String = ""
        Try
            strResult = FenbedorWebService.SayimKaydet(dsSayim, dsSayimMikro)
            Return strResult
        Catch ex As Exception

            If pstrURL2 <> "" Then
                Select Case pintEWS
                    Case 1
                        pintEWS = 2
                    Case 2
                        pintEWS = 1
                End Select

                WebServiceTanimla()

                Try
                    strResult = FenbedorWebService.SayimKaydet(dsSayim, dsSayimMikro)
                    Return strResult
                Catch ert As Exception
                    frmStatusMessage.Hide()
                    Cursor.Current = Cursors.Default
                    MsgBox("Sunucuya ulaşılamadı.", MsgBoxStyle.Exclamation, "SayimKaydet")
                    Return "Hata"
                End Try
            Else
                frmStatusMessage.Hide()
                Cursor.Current = Cursors.Default
                MsgBox("Sunucuya ulaşılamadı.", MsgBoxStyle.Exclamation, "SayimKaydet")
                Return "Hata"
            End If
        End Try
    End Function
    ''' <summary>
    ''' Sends dsListe to SayimYazdirKaydet together with this device's address. The reply is passed
    ''' through, or "Hata" is returned when the call fails.
    ''' </summary>
    Public Function SayimYazdirKaydet(ByVal dsListe As DataSet) As String
        Dim strResult As String = ""
        Try
            ' pstrIP is filled by CihazBilgileriAl; before that has run, an empty string is sent.
            strResult = FenbedorWebService.SayimYazdirKaydet(pstrIP, dsListe)
            Return strResult
        Catch ex As Exception

            If pstrURL2 <> "" Then
                Select Case pintEWS
                    Case 1
                        pintEWS = 2
                    Case 2
                        pintEWS = 1
                End Select

                WebServiceTanimla()

                Try
                    strResult = FenbedorWebService.SayimYazdirKaydet(pstrIP, dsListe)
                    Return strResult
                Catch ert As Exception
                    frmStatusMessage.Hide()
                    Cursor.Current = Cursors.Default
                    MsgBox("Sunucuya ulaşılamadı.", MsgBoxStyle.Exclamation, "SayimKaydet")
                    Return "Hata"
                End Try
            Else
                frmStatusMessage.Hide()
                Cursor.Current = Cursors.Default
                MsgBox("Sunucuya ulaşılamadı.", MsgBoxStyle.Exclamation, "SayimKaydet")
                Return "Hata"
            End If
        End Try
    End Function
    ''' <summary>
    ''' Sends strSp, dsHar and blnEvrakSil to DepoSevkEKLStokHarKaydet. Unlike the other wrappers
    ''' the first attempt does not return from inside the Try; its reply reaches the caller through
    ''' the Return at the end.
    ''' </summary>
    Public Function DepoSevkEKLStokHarKaydet(ByVal strSp As String, ByVal dsHar As DataSet, ByVal blnEvrakSil As Boolean) As String
        Dim strResult As String = ""
        Try
            strResult = FenbedorWebService.DepoSevkEKLStokHarKaydet(strSp, dsHar, blnEvrakSil)
        Catch exc As Exception
            If Not pstrURL2 = "" Then
                Select Case pintEWS
                    Case 1
                        pintEWS = 2
                    Case 2
                        pintEWS = 1
                End Select
                WebServiceTanimla()
                Try
                    strResult = FenbedorWebService.DepoSevkEKLStokHarKaydet(strSp, dsHar, blnEvrakSil)
                    Return strResult
                Catch ex As Exception
                    frmStatusMessage.Hide()
                    Cursor.Current = Cursors.Default
                    MsgBox("Sunucuya ulaşılamadı.", MsgBoxStyle.Exclamation, "DepoSevkEKLStokHarKaydet")
                    Return "Hata"
                End Try
            Else
                frmStatusMessage.Hide()
                Cursor.Current = Cursors.Default
                MsgBox("Sunucuya ulaşılamadı.", MsgBoxStyle.Exclamation, "DepoSevkEKLStokHarKaydet")
                Return "Hata"
            End If
        End Try

        ' Reached only after a successful first attempt, since every failure branch returns its
        ' own value.
        Return strResult
    End Function

    ''' <summary>
    ''' Passes the three DataSets and blnTeslimAlinacak to the service's DepoSevkOnayi method and
    ''' returns its reply, or "Hata" when both servers fail.
    ''' </summary>
    Public Function DepoSevkOnay(ByVal dsStokHar As DataSet, ByVal dsMikroStokHar As DataSet, ByVal dsFlag As DataSet, ByVal blnTeslimAlinacak As Boolean) As String
        Dim strResult As String = ""
        Try
            strResult = FenbedorWebService.DepoSevkOnayi(dsStokHar, dsMikroStokHar, dsFlag, blnTeslimAlinacak)
            Return strResult
        Catch ex As Exception

            If pstrURL2 <> "" Then
                Select Case pintEWS
                    Case 1
                        pintEWS = 2
                    Case 2
                        pintEWS = 1
                End Select

                WebServiceTanimla()

                Try
                    strResult = FenbedorWebService.DepoSevkOnayi(dsStokHar, dsMikroStokHar, dsFlag, blnTeslimAlinacak)
                    Return strResult
                Catch ert As Exception
                    frmStatusMessage.Hide()
                    Cursor.Current = Cursors.Default
                    MsgBox("Sunucuya ulaşılamadı.", MsgBoxStyle.Exclamation, "DepoSevkOnay")
                    Return "Hata"
                End Try
            Else
                frmStatusMessage.Hide()
                Cursor.Current = Cursors.Default
                MsgBox("Sunucuya ulaşılamadı.", MsgBoxStyle.Exclamation, "DepoSevkOnay")
                Return "Hata"
            End If
        End Try
    End Function
    ''' <summary>
    ''' Sends strSp with dsHar and dsSipRec to SiparisIrsaliyeKaydet. The reply is returned as it
    ''' is, and "Hata" marks a failure on every server tried.
    ''' </summary>
    Public Function SiparisIrsaliyeKaydet(ByVal strSp As String, ByVal dsHar As DataSet, ByVal dsSipRec As DataSet) As String
        Dim strResult As String = ""
        Try
            strResult = FenbedorWebService.SiparisIrsaliyeKaydet(strSp, dsHar, dsSipRec)
            Return strResult
        Catch ex As Exception

            If pstrURL2 <> "" Then
                Select Case pintEWS
                    Case 1
                        pintEWS = 2
                    Case 2
                        pintEWS = 1
                End Select

                WebServiceTanimla()

                Try
                    strResult = FenbedorWebService.SiparisIrsaliyeKaydet(strSp, dsHar, dsSipRec)
                    Return strResult
                Catch ert As Exception
                    frmStatusMessage.Hide()
                    Cursor.Current = Cursors.Default
                    MsgBox("Sunucuya ulaşılamadı.", MsgBoxStyle.Exclamation, "SiparisIrsaliyeKaydet")
                    Return "Hata"
                End Try
            Else
                frmStatusMessage.Hide()
                Cursor.Current = Cursors.Default
                MsgBox("Sunucuya ulaşılamadı.", MsgBoxStyle.Exclamation, "SiparisIrsaliyeKaydet")
                Return "Hata"
            End If
        End Try
    End Function
    ''' <summary>
    ''' Four-DataSet variant that calls the service's SiparisIrsaliyeKaydet_2, with the usual single
    ''' failover and "Hata" on failure.
    ''' </summary>
    Public Function SiparisIrsaliyeKaydet_2(ByVal dsDepo As DataSet, ByVal dsHar As DataSet, ByVal dsSipRec As DataSet, ByVal dsSipDurum As DataSet) As String
        Dim strResult As String = ""
        Try
            strResult = FenbedorWebService.SiparisIrsaliyeKaydet_2(dsDepo, dsHar, dsSipRec, dsSipDurum)
            Return strResult
        Catch ex As Exception

            If pstrURL2 <> "" Then
                Select Case pintEWS
                    Case 1
                        pintEWS = 2
                    Case 2
                        pintEWS = 1
                End Select

                WebServiceTanimla()

                Try
                    strResult = FenbedorWebService.SiparisIrsaliyeKaydet_2(dsDepo, dsHar, dsSipRec, dsSipDurum)
                    Return strResult
                Catch ert As Exception
                    frmStatusMessage.Hide()
                    Cursor.Current = Cursors.Default
                    MsgBox("Sunucuya ulaşılamadı.", MsgBoxStyle.Exclamation, "SiparisIrsaliyeKaydet_2")
                    Return "Hata"
                End Try
            Else
                frmStatusMessage.Hide()
                Cursor.Current = Cursors.Default
                MsgBox("Sunucuya ulaşılamadı.", MsgBoxStyle.Exclamation, "SiparisIrsaliyeKaydet_2")
                Return "Hata"
            End If
        End Try
    End Function
    ''' <summary>
    ''' Calls SiparisIrsaliyeKaydet_4 with depot, line and status DataSets. Its failure messages
    ''' also append the exception's message text, unlike the plain wrappers above.
    ''' </summary>
    Public Function SiparisIrsaliyeKaydet_4(ByVal dsDepo As DataSet, ByVal dsHar As DataSet, ByVal dsSipDurum As DataSet) As String
        Dim strResult As String = ""
        Try
            strResult = FenbedorWebService.SiparisIrsaliyeKaydet_4(dsDepo, dsHar, dsSipDurum)
            Return strResult
        Catch ex As Exception
            If pstrURL2 <> "" Then
                Select Case pintEWS
                    Case 1
                        pintEWS = 2
                    Case 2
                        pintEWS = 1
                End Select

                WebServiceTanimla()

                Try
                    strResult = FenbedorWebService.SiparisIrsaliyeKaydet_4(dsDepo, dsHar, dsSipDurum)
                    Return strResult
                Catch ert As Exception
                    frmStatusMessage.Hide()
                    Cursor.Current = Cursors.Default
                    MsgBox("Sunucuya ulaşılamadı." & ert.Message, MsgBoxStyle.Exclamation, "SiparisIrsaliyeKaydet_4")
                    Return "Hata"
                End Try
            Else
                frmStatusMessage.Hide()
                Cursor.Current = Cursors.Default
                MsgBox("Sunucuya ulaşılamadı." & ex.Message, MsgBoxStyle.Exclamation, "SiparisIrsaliyeKaydet_4")
                Return "Hata"
            End If
        End Try
    End Function
    ''' <summary>
    ''' Same shape as SiparisIrsaliyeKaydet_4, calling the service's SiparisIrsaliyeKaydet_PL with
    ''' the same three DataSets and returning "Hata" after a failed retry.
    ''' </summary>
    Public Function SiparisIrsaliyeKaydet_PL(ByVal dsDepo As DataSet, ByVal dsHar As DataSet, ByVal dsSipDurum As DataSet) As String
        Dim strResult As String = ""
        Try
            strResult = FenbedorWebService.SiparisIrsaliyeKaydet_PL(dsDepo, dsHar, dsSipDurum)
            Return strResult
        Catch ex As Exception
            If pstrURL2 <> "" Then
                Select Case pintEWS
                    Case 1
                        pintEWS = 2
                    Case 2
                        pintEWS = 1
                End Select

                WebServiceTanimla()

                Try
                    strResult = FenbedorWebService.SiparisIrsaliyeKaydet_PL(dsDepo, dsHar, dsSipDurum)
                    Return strResult
                Catch ert As Exception
                    frmStatusMessage.Hide()
                    Cursor.Current = Cursors.Default
                    MsgBox("Sunucuya ulaşılamadı." & ert.Message, MsgBoxStyle.Exclamation, "SiparisIrsaliyeKaydet_4")
                    Return "Hata"
                End Try
            Else
                frmStatusMessage.Hide()
                Cursor.Current = Cursors.Default
                MsgBox("Sunucuya ulaşılamadı." & ex.Message, MsgBoxStyle.Exclamation, "SiparisIrsaliyeKaydet_4")
                Return "Hata"
            End If
        End Try
    End Function
    ''' <summary>
    ''' Adds strMusteri and strSatici to the three DataSets and calls SiparisIrsaliyeKaydet_5.
    ''' Failure messages include the exception text, and the result is "Hata".
    ''' </summary>
    Public Function SiparisIrsaliyeKaydet_5(ByVal dsDepo As DataSet, ByVal dsHar As DataSet, ByVal dsSipDurum As DataSet, ByVal strMusteri As String, ByVal strSatici As String) As String
        Dim strResult As String = ""
        Try
            strResult = FenbedorWebService.SiparisIrsaliyeKaydet_5(dsDepo, dsHar, dsSipDurum, strMusteri, strSatici)
            Return strResult
        Catch ex As Exception

            If pstrURL2 <> "" Then
                Select Case pintEWS
                    Case 1
                        pintEWS = 2
                    Case 2
                        pintEWS = 1
                End Select

                WebServiceTanimla()

                Try
                    strResult = FenbedorWebService.SiparisIrsaliyeKaydet_5(dsDepo, dsHar, dsSipDurum, strMusteri, strSatici)
                    Return strResult
                Catch ert As Exception
                    frmStatusMessage.Hide()
                    Cursor.Current = Cursors.Default
                    MsgBox("Sunucuya ulaşılamadı." & ert.Message, MsgBoxStyle.Exclamation, "SiparisIrsaliyeKaydet_4")
                    Return "Hata"
                End Try
            Else
                frmStatusMessage.Hide()
                Cursor.Current = Cursors.Default
                MsgBox("Sunucuya ulaşılamadı." & ex.Message, MsgBoxStyle.Exclamation, "SiparisIrsaliyeKaydet_4")
                Return "Hata"
            End If
        End Try
    End Function
    ''' <summary>
    ''' Sends a document series, number and two byte codes to PazarlamaSiparisKaydet and returns the
    ''' reply, or "Hata" with the exception text shown.
    ''' </summary>
    Public Function PazarlamaSiparisKaydet(ByVal strEvrakSeri As String, ByVal intEvrakNo As Integer, ByVal bytCins As Byte, ByVal bytTip As Byte) As String
        Dim strResult As String = ""
        Try
            strResult = FenbedorWebService.PazarlamaSiparisKaydet(strEvrakSeri, intEvrakNo, bytCins, bytTip)
            Return strResult
        Catch ex As Exception
            If pstrURL2 <> "" Then
                Select Case pintEWS
                    Case 1
                        pintEWS = 2
                    Case 2
                        pintEWS = 1
                End Select

                WebServiceTanimla()

                Try
                    strResult = FenbedorWebService.PazarlamaSiparisKaydet(strEvrakSeri, intEvrakNo, bytCins, bytTip)
                    Return strResult
                Catch ert As Exception
                    frmStatusMessage.Hide()
                    Cursor.Current = Cursors.Default
                    MsgBox("Sunucuya ulaşılamadı." & ert.Message, MsgBoxStyle.Exclamation, "PazarlamaSiparisKaydet")
                    Return "Hata"
                End Try
            Else
                frmStatusMessage.Hide()
                Cursor.Current = Cursors.Default
                MsgBox("Sunucuya ulaşılamadı." & ex.Message, MsgBoxStyle.Exclamation, "PazarlamaSiparisKaydet")
                Return "Hata"
            End If
        End Try
    End Function
    ''' <summary>
    ''' Calls SiparisIrsaliyeSil_1 with the two DataSets. It retries once on the other URL, and
    ''' otherwise shows the exception text and returns "Hata".
    ''' </summary>
    Public Function SiparisIrsaliyeSil_1(ByVal dsDepoFisSil As DataSet, ByVal dsSipDurum As DataSet) As String

        Dim strResult As String = ""
        Try
            strResult = FenbedorWebService.SiparisIrsaliyeSil_1(dsDepoFisSil, dsSipDurum)
            Return strResult
        Catch ex As Exception

            If pstrURL2 <> "" Then
                Select Case pintEWS
                    Case 1
                        pintEWS = 2
                    Case 2
                        pintEWS = 1
                End Select

                WebServiceTanimla()

                Try
                    strResult = FenbedorWebService.SiparisIrsaliyeSil_1(dsDepoFisSil, dsSipDurum)
                    Return strResult
                Catch ert As Exception
                    frmStatusMessage.Hide()
                    Cursor.Current = Cursors.Default
                    MsgBox("Sunucuya ulaşılamadı." & ert.Message, MsgBoxStyle.Exclamation, "SiparisIrsaliyeSil_1")
                    Return "Hata"
                End Try
            Else
                frmStatusMessage.Hide()
                Cursor.Current = Cursors.Default
                MsgBox("Sunucuya ulaşılamadı." & ex.Message, MsgBoxStyle.Exclamation, "SiparisIrsaliyeSil_1")
                Return "Hata"
            End If
        End Try
    End Function
    ''' <summary>
    ''' Sends a document series and number to SiparisModulaIrsaliyeBirlestir and returns the
    ''' service's reply, or "Hata" when no server answers.
    ''' </summary>
    Public Function SiparisModulaIrsaliyeBirlestir(ByVal strEvrakSeri As String, ByVal intEvrakNo As Integer) As String

        Dim strResult As String = ""
        Try
            strResult = FenbedorWebService.SiparisModulaIrsaliyeBirlestir(strEvrakSeri, intEvrakNo)
            Return strResult
        Catch ex As Exception

            If pstrURL2 <> "" Then
                Select Case pintEWS
                    Case 1
                        pintEWS = 2
                    Case 2
                        pintEWS = 1
                End Select

                WebServiceTanimla()

                Try
                    strResult = FenbedorWebService.SiparisModulaIrsaliyeBirlestir(strEvrakSeri, intEvrakNo)
                    Return strResult
                Catch ert As Exception
                    frmStatusMessage.Hide()
                    Cursor.Current = Cursors.Default
                    MsgBox("Sunucuya ulaşılamadı." & ert.Message, MsgBoxStyle.Exclamation, "SiparisIrsaliyeBirlestir")
                    Return "Hata"
                End Try
            Else
                frmStatusMessage.Hide()
                Cursor.Current = Cursors.Default
                MsgBox("Sunucuya ulaşılamadı." & ex.Message, MsgBoxStyle.Exclamation, "SiparisIrsaliyeBirlestir")
                Return "Hata"
            End If
        End Try
    End Function
    ''' <summary>
    ''' Calls SiparisIrsaliyeGrupSil with the same two DataSet arguments as SiparisIrsaliyeSil_1.
    ''' Failure messages include the exception text.
    ''' </summary>
    Public Function SiparisIrsaliyeGrupSil(ByVal dsDepoFisSil As DataSet, ByVal dsSipDurum As DataSet) As String
        Dim strResult As String = ""
        Try
            strResult = FenbedorWebService.SiparisIrsaliyeGrupSil(dsDepoFisSil, dsSipDurum)
            Return strResult
        Catch ex As Exception

            If pstrURL2 <> "" Then
                Select Case pintEWS
                    Case 1
                        pintEWS = 2
                    Case 2
                        pintEWS = 1
                End Select

                WebServiceTanimla()

                Try
                    strResult = FenbedorWebService.SiparisIrsaliyeGrupSil(dsDepoFisSil, dsSipDurum)
                    Return strResult
                Catch ert As Exception
                    frmStatusMessage.Hide()
                    Cursor.Current = Cursors.Default
                    MsgBox("Sunucuya ulaşılamadı." & ert.Message, MsgBoxStyle.Exclamation, "SiparisIrsaliyeGrupSil")
                    Return "Hata"
                End Try
            Else
                frmStatusMessage.Hide()
                Cursor.Current = Cursors.Default
                MsgBox("Sunucuya ulaşılamadı." & ex.Message, MsgBoxStyle.Exclamation, "SiparisIrsaliyeGrupSil")
                Return "Hata"
            End If
        End Try
    End Function
    ''' <summary>
    ''' Calls SiparisIrsaliyeSil with dsHar and dsSip. Here the failure message does not include the
    ''' exception text.
    ''' </summary>
    Public Function SiparisIrsaliyeSil(ByVal dsHar As DataSet, ByVal dsSip As DataSet) As String
        Dim strResult As String = ""
        Try
            strResult = FenbedorWebService.SiparisIrsaliyeSil(dsHar, dsSip)
            Return strResult
        Catch ex As Exception

            If pstrURL2 <> "" Then
                Select Case pintEWS
                    Case 1
                        pintEWS = 2
                    Case 2
                        pintEWS = 1
                End Select

                WebServiceTanimla()

                Try
                    strResult = FenbedorWebService.SiparisIrsaliyeSil(dsHar, dsSip)
                    Return strResult
                Catch ert As Exception
                    frmStatusMessage.Hide()
                    Cursor.Current = Cursors.Default
                    MsgBox("Sunucuya ulaşılamadı.", MsgBoxStyle.Exclamation, "SiparisIrsaliyeSil")
                    Return "Hata"
                End Try
            Else
                frmStatusMessage.Hide()
                Cursor.Current = Cursors.Default
                MsgBox("Sunucuya ulaşılamadı.", MsgBoxStyle.Exclamation, "SiparisIrsaliyeSil")
                Return "Hata"
            End If
        End Try
    End Function
    ''' <summary>
    ''' Sends dsTarih and dsSipDurum to SiparisIrsaliyeBitir and passes the reply back, or "Hata"
    ''' after both attempts fail.
    ''' </summary>
    Public Function SiparisIrsaliyeBitir(ByVal dsTarih As DataSet, ByVal dsSipDurum As DataSet) As String
        Dim strResult As String = ""
        Try
            strResult = FenbedorWebService.SiparisIrsaliyeBitir(dsTarih, dsSipDurum)
            Return strResult
        Catch ex As Exception

            If pstrURL2 <> "" Then
                Select Case pintEWS
                    Case 1
                        pintEWS = 2
                    Case 2
                        pintEWS = 1
                End Select

                WebServiceTanimla()

                Try
                    strResult = FenbedorWebService.SiparisIrsaliyeBitir(dsTarih, dsSipDurum)
                    Return strResult
                Catch ert As Exception
                    frmStatusMessage.Hide()
                    Cursor.Current = Cursors.Default
                    MsgBox("Sunucuya ulaşılamadı.", MsgBoxStyle.Exclamation, "SiparisIrsaliyeBitir")
                    Return "Hata"
                End Try
            Else
                frmStatusMessage.Hide()
                Cursor.Current = Cursors.Default
                MsgBox("Sunucuya ulaşılamadı.", MsgBoxStyle.Exclamation, "SiparisIrsaliyeBitir")
                Return "Hata"
            End If
        End Try
    End Function
    ''' <summary>
    ''' Single-DataSet wrapper for SiparisIrsaliyeTarihGuncelle with the standard failover and
    ''' "Hata" result.
    ''' </summary>
    Public Function SiparisIrsaliyeTarihGuncelle(ByVal dsTarih As DataSet) As String
        Dim strResult As String = ""
        Try
            strResult = FenbedorWebService.SiparisIrsaliyeTarihGuncelle(dsTarih)
            Return strResult
        Catch ex As Exception

            If pstrURL2 <> "" Then
                Select Case pintEWS
                    Case 1
                        pintEWS = 2
                    Case 2
                        pintEWS = 1
                End Select

                WebServiceTanimla()

                Try
                    strResult = FenbedorWebService.SiparisIrsaliyeTarihGuncelle(dsTarih)
                    Return strResult
                Catch ert As Exception
                    frmStatusMessage.Hide()
                    Cursor.Current = Cursors.Default
                    MsgBox("Sunucuya ulaşılamadı.", MsgBoxStyle.Exclamation, "SiparisIrsaliyeTarihGuncelle")
                    Return "Hata"
                End Try
            Else
                frmStatusMessage.Hide()
                Cursor.Current = Cursors.Default
                MsgBox("Sunucuya ulaşılamadı.", MsgBoxStyle.Exclamation, "SiparisIrsaliyeTarihGuncelle")
                Return "Hata"
            End If
        End Try
    End Function
    ''' <summary>
    ''' Sends four DataSets to SiparisIrsaliyeSilSatirBazinda and returns its reply, or "Hata" when
    ''' the call fails on every server tried.
    ''' </summary>
    Public Function SiparisIrsaliyeSilSatirBazinda(ByVal dsDepo As DataSet, ByVal dsHar As DataSet, ByVal dsSip As DataSet, ByVal dsSipDurum As DataSet) As String

        Dim strResult As String = ""
        Try
            strResult = FenbedorWebService.SiparisIrsaliyeSilSatirBazinda(dsDepo, dsHar, dsSip, dsSipDurum)
            Return strResult
        Catch ex As Exception

            If pstrURL2 <> "" Then
                Select Case pintEWS
                    Case 1
                        pintEWS = 2
                    Case 2
                        pintEWS = 1
                End Select

                WebServiceTanimla()

                Try
                    strResult = FenbedorWebService.SiparisIrsaliyeSilSatirBazinda(dsDepo, dsHar, dsSip, dsSipDurum)
                    Return strResult
                Catch ert As Exception
                    frmStatusMessage.Hide()
                    Cursor.Current = Cursors.Default
                    MsgBox("Sunucuya ulaşılamadı.", MsgBoxStyle.Exclamation, "SiparisIrsaliyeSilSatirBazinda")
                    Return "Hata"
                End Try
            Else
                frmStatusMessage.Hide()
                Cursor.Current = Cursors.Default
                MsgBox("Sunucuya ulaşılamadı.", MsgBoxStyle.Exclamation, "SiparisIrsaliyeSilSatirBazinda")
                Return "Hata"
            End If
        End Try
    End Function
    ''' <summary>
    ''' Sends dsHar, dsSip and blnSil to IrsaliyeKaydet. Failure messages include the exception
    ''' text, and the result is "Hata".
    ''' </summary>
    Public Function IrsaliyeKaydet(ByVal dsHar As DataSet, ByVal dsSip As DataSet, ByVal blnSil As Boolean) As String
        Dim strResult As String = ""
        Try
            strResult = FenbedorWebService.IrsaliyeKaydet(dsHar, dsSip, blnSil)
            Return strResult
        Catch ex As Exception

            If pstrURL2 <> "" Then
                Select Case pintEWS
                    Case 1
                        pintEWS = 2
                    Case 2
                        pintEWS = 1
                End Select

                WebServiceTanimla()

                Try
                    strResult = FenbedorWebService.IrsaliyeKaydet(dsHar, dsSip, blnSil)
                    Return strResult
                Catch ert As Exception
                    frmStatusMessage.Hide()
                    Cursor.Current = Cursors.Default
                    MsgBox("Sunucuya ulaşılamadı." & ert.Message, MsgBoxStyle.Exclamation, "IrsaliyeKaydet")
                    Return "Hata"
                End Try
            Else
                frmStatusMessage.Hide()
                Cursor.Current = Cursors.Default
                MsgBox("Sunucuya ulaşılamadı." & ex.Message, MsgBoxStyle.Exclamation, "IrsaliyeKaydet")
                Return "Hata"
            End If
        End Try
    End Function
    ''' <summary>
    ''' Calls the service's Uretim_1 with four DataSets and returns its reply, or "Hata" on failure.
    ''' </summary>
    Public Function Uretim(ByVal dsIsEmri As DataSet, ByVal dsStokHar As DataSet, ByVal dsIsEmriHar As DataSet, ByVal dsMuhFis As DataSet) As String
        Dim strResult As String = ""
        Try
            strResult = FenbedorWebService.Uretim_1(dsIsEmri, dsStokHar, dsIsEmriHar, dsMuhFis)
            Return strResult
        Catch ex As Exception

            If pstrURL2 <> "" Then
                Select Case pintEWS
                    Case 1
                        pintEWS = 2
                    Case 2
                        pintEWS = 1
                End Select

                WebServiceTanimla()

                Try
                    strResult = FenbedorWebService.Uretim_1(dsIsEmri, dsStokHar, dsIsEmriHar, dsMuhFis)
                    Return strResult
                Catch ert As Exception
                    frmStatusMessage.Hide()
                    Cursor.Current = Cursors.Default
                    MsgBox("Sunucuya ulaşılamadı.", MsgBoxStyle.Exclamation, "Uretim")
                    Return "Hata"
                End Try
            Else
                frmStatusMessage.Hide()
                Cursor.Current = Cursors.Default
                ' Only this branch, taken when no second URL exists, shows ex.Message and the
                ' inner exception's text; the retry branch above shows the bare message.
                If ex.InnerException IsNot Nothing Then
                    MsgBox("Sunucuya ulaşılamadı." & ex.Message & vbNewLine & ex.InnerException.Message, MsgBoxStyle.Exclamation, "Uretim")
                Else
                    MsgBox("Sunucuya ulaşılamadı." & ex.Message, MsgBoxStyle.Exclamation, "Uretim")
                End If
                Return "Hata"
            End If
        End Try
    End Function
    ''' <summary>
    ''' Passes every argument straight to the service's Uretim_2 in the same order. Unlike the other
    ''' wrappers it makes no failover attempt, and it signals failure with "*" instead of "Hata", so
    ''' callers must test for "*".
    ''' </summary>
    Public Function Uretim_2(ByVal dsListe As DataSet, ByVal dsIsEmri As DataSet, ByVal dsStokHar As DataSet, ByVal dsIsEmriHar As DataSet, ByVal dsMuhFis As DataSet, ByVal intFirmaNo As Integer, ByVal strYil As String, ByVal intUserNo As Integer, ByVal strIsEmriKodu As String, ByVal strUrunMuhGrpKod As String, ByVal strYeniUrunKodu As String, ByVal strYeniUrunAdi As String, ByVal dblYeniUrunMiktar As Double, ByVal intYeniSevkDepo As Integer, ByVal dYeniTarih As Date, ByVal strEskiUrunKodu As String, ByVal strEskiUrunAdi As String, ByVal dblEskiUrunMiktar As Double, ByVal intEskiSevkDepo As Integer, ByVal dEskiTarih As Date, ByVal strUrunMuhKod As String) As String
        Dim strResult As String = ""
        Try
            strResult = FenbedorWebService.Uretim_2(dsListe, dsIsEmri, dsStokHar, dsIsEmriHar, dsMuhFis, intFirmaNo, strYil, intUserNo, strIsEmriKodu, strUrunMuhGrpKod, strYeniUrunKodu, strYeniUrunAdi, dblYeniUrunMiktar, intYeniSevkDepo, dYeniTarih, strEskiUrunKodu, strEskiUrunAdi, dblEskiUrunMiktar, intEskiSevkDepo, dEskiTarih, strUrunMuhKod)
            Return strResult
        Catch er As Exception
            frmStatusMessage.Hide()
            Cursor.Current = Cursors.Default
            MsgBox("Sunucuya ulaşılamadı." & er.Message, MsgBoxStyle.Exclamation, "Uretim")
            ' This sentinel differs from the "Hata" that the other wrappers return.
            Return "*"
        End Try
    End Function
    ''' <summary>
    ''' Sends a series, document number and two DataSets to UrunBozma, retries once on the other
    ''' URL, and returns the reply or "Hata".
    ''' </summary>
    Public Function UrunBozma(ByVal strSeri As String, ByVal intEvrakNo As Integer, ByVal dsStokHar As DataSet, ByVal dsMuhFis As DataSet) As String
        Dim strResult As String = ""
        Try
            strResult = FenbedorWebService.UrunBozma(strSeri, intEvrakNo, dsStokHar, dsMuhFis)
            Return strResult
        Catch ex As Exception

            If pstrURL2 <> "" Then
                Select Case pintEWS
                    Case 1
                        pintEWS = 2
                    Case 2
                        pintEWS = 1
                End Select

                WebServiceTanimla()

                Try
                    strResult = FenbedorWebService.UrunBozma(strSeri, intEvrakNo, dsStokHar, dsMuhFis)
                    Return strResult
                Catch ert As Exception
                    frmStatusMessage.Hide()
                    Cursor.Current = Cursors.Default
                    MsgBox("Sunucuya ulaşılamadı.", MsgBoxStyle.Exclamation, "Uretim")
                    Return "Hata"
                End Try
            Else
                frmStatusMessage.Hide()
                Cursor.Current = Cursors.Default
                MsgBox("Sunucuya ulaşılamadı.", MsgBoxStyle.Exclamation, "Uretim")
                Return "Hata"
            End If
        End Try
    End Function
    ''' <summary>
    ''' Logs a document action for pintUserNo through a write call. The reply is ignored and any
    ''' exception is swallowed, but a failed call still shows WebServisIslem's message box.
    ''' </summary>
    Public Sub EvrakHareketleri(ByVal intEvrakTipi As Integer, ByVal intIslemTipi As Integer, ByVal strEvrakNo As String, ByVal strMikroEvrakNo As String, ByVal strMikroEvrakSeri As String, ByVal strAciklama As String)
        Try
            Dim dsIslem As DataSet
            Dim objParam(6) As Object
            Dim strParam As String = ""

            strParam = "@EVRAKTIPI|@ISLEMTIPI|@USERNO|@EVRAKNO|@MIKROEVRAKNO|@MIKROEVRAKSERI|@ACIKLAMA"
            objParam(0) = intEvrakTipi
            objParam(1) = intIslemTipi
            objParam(2) = pintUserNo
            objParam(3) = strEvrakNo
            objParam(4) = strMikroEvrakNo
            objParam(5) = strMikroEvrakSeri
            objParam(6) = strAciklama

            dsIslem = WebServisIslem(1, "sp_EB_EvrakHareketleri", strParam, objParam)

        Catch er As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Asks sp_EB_StokDepoEksiKontrol whether this movement leaves the depot short, sending both
    ''' the new and the previously saved date and quantity. It returns True only when the returned
    ''' MIKTAR is zero or more. A negative value optionally shows a warning and returns False. A
    ''' failed call always shows its own message, whatever blnUyar says, and returns False.
    ''' </summary>
    Public Function DepodakiMiktarKontrol(ByVal blnUyar As Boolean, ByVal blnGiris As Boolean, ByVal strStokKodu As String, ByVal strStokAdi As String, ByVal intDepo As Integer, ByVal dYeniTarih As DateTime, ByVal dEskiTarih As DateTime, ByVal dblKontrolMiktar As Double, ByVal dblKayitliMiktar As Double) As Boolean
        Dim dsTemp As DataSet
        Dim objParam(6) As Object
        Dim strParam As String = ""

        objParam(0) = strStokKodu
        objParam(1) = intDepo
        objParam(2) = dYeniTarih
        objParam(3) = dblKontrolMiktar
        objParam(4) = dEskiTarih
        objParam(5) = dblKayitliMiktar
        objParam(6) = blnGiris

        DepodakiMiktarKontrol = False
        dsTemp = WebServisIslem(0, "sp_EB_StokDepoEksiKontrol", "@STOKKODU|@DEPO|@TARIH|@MIKTAR|@ESKITARIH|@ESKIMIKTAR|@GIRISMI", objParam)

        If Not dsTemp Is Nothing Then
            ' Row 0 is read without a row-count check, so the stored procedure has to return a
            ' row. dblKayitliMiktar = 0 selects the first wording, a non-zero saved quantity
            ' selects the second, and the reply's TARIH fills the date in either one.
            If dsTemp.Tables(0).Rows(0)("MIKTAR") < 0 Then
                If dblKayitliMiktar = 0 Then
                    If blnUyar Then
                        MsgBox(String.Format("{0} için {1} tarihinde depoda yeterli miktar bulunmuyor!", strStokKodu, dsTemp.Tables(0).Rows(0)("TARIH")), MsgBoxStyle.Information, "BİLGİ")
                    End If
                Else
                    If blnUyar Then
                        MsgBox(String.Format("{0} için {1} tarihinde depo eksiye düşmektedir!", strStokKodu, dsTemp.Tables(0).Rows(0)("TARIH")), MsgBoxStyle.Information, "BİLGİ")
                    End If
                End If
            Else
                Return True
            End If
        Else
            Cursor.Current = Cursors.Default
            MsgBox("Sunucuya ulaşılamadı!" & vbNewLine & strStokKodu, MsgBoxStyle.Critical, "UYARI")
        End If

        Return False
    End Function
    ''' <summary>
    ''' Same check as DepodakiMiktarKontrol, narrowed by parti, lot and shelf code through
    ''' sp_EB_StokDepoEksiKontrolPLR. The return rules and messages are identical.
    ''' </summary>
    Public Function DepoRaftakiPartiliMiktarKontrol(ByVal blnUyar As Boolean, ByVal blnGiris As Boolean, ByVal strStokKodu As String, ByVal strStokAdi As String, ByVal intDepo As Integer, ByVal strParti As String,
                              ByVal intLot As Integer, ByVal strRaf As String, ByVal dYeniTarih As DateTime, ByVal dEskiTarih As DateTime, ByVal dblKontrolMiktar As Double, ByVal dblKayitliMiktar As Double) As Boolean

        Dim dsTemp As DataSet
        Dim objParam(9) As Object
        Dim strParam As String = ""

        objParam(0) = strStokKodu
        objParam(1) = intDepo
        objParam(2) = dYeniTarih
        objParam(3) = dblKontrolMiktar
        objParam(4) = strParti
        objParam(5) = intLot
        objParam(6) = strRaf
        objParam(7) = dEskiTarih
        objParam(8) = dblKayitliMiktar
        objParam(9) = blnGiris

        DepoRaftakiPartiliMiktarKontrol = False
        dsTemp = WebServisIslem(0, "sp_EB_StokDepoEksiKontrolPLR", "@STOKKODU|@DEPO|@TARIH|@MIKTAR|@PARTI|@LOT|@RAF|@ESKITARIH|@ESKIMIKTAR|@GIRISMI", objParam)

        If Not dsTemp Is Nothing Then
            If dsTemp.Tables(0).Rows(0)("MIKTAR") < 0 Then
                If dblKayitliMiktar = 0 Then
                    If blnUyar Then
                        MsgBox(String.Format("{0} için {1} tarihinde depoda yeterli miktar bulunmuyor!", strStokKodu, dsTemp.Tables(0).Rows(0)("TARIH")), MsgBoxStyle.Information, "BİLGİ")
                    End If
                Else
                    If blnUyar Then
                        MsgBox(String.Format("{0} için {1} tarihinde depo eksiye düşmektedir!", strStokKodu, dsTemp.Tables(0).Rows(0)("TARIH")), MsgBoxStyle.Information, "BİLGİ")
                    End If
                End If
            Else
                Return True
            End If
        Else
            Cursor.Current = Cursors.Default
            MsgBox("Sunucuya ulaşılamadı!" & vbNewLine & strStokKodu, MsgBoxStyle.Critical, "UYARI")
        End If

        Return False
    End Function
    ''' <summary>
    ''' Same check narrowed by parti and lot, without the shelf, through
    ''' sp_EB_StokDepoEksiKontrolPL2. It returns True only when MIKTAR is not negative.
    ''' </summary>
    Public Function DepodakiPartiliMiktarKontrol(ByVal blnUyar As Boolean, ByVal blnGiris As Boolean, ByVal strStokKodu As String, ByVal strStokAdi As String, ByVal intDepo As Integer, ByVal strParti As String, ByVal intLot As Integer, ByVal dYeniTarih As DateTime, ByVal dEskiTarih As DateTime, ByVal dblKontrolMiktar As Double, ByVal dblKayitliMiktar As Double) As Boolean
        Dim dsTemp As DataSet
        Dim objParam(8) As Object
        Dim strParam As String = ""

        objParam(0) = strStokKodu
        objParam(1) = intDepo
        objParam(2) = dYeniTarih
        objParam(3) = dblKontrolMiktar
        objParam(4) = strParti
        objParam(5) = intLot
        objParam(6) = dEskiTarih
        objParam(7) = dblKayitliMiktar
        objParam(8) = blnGiris

        DepodakiPartiliMiktarKontrol = False
        dsTemp = WebServisIslem(0, "sp_EB_StokDepoEksiKontrolPL2", "@STOKKODU|@DEPO|@TARIH|@MIKTAR|@PARTI|@LOT|@ESKITARIH|@ESKIMIKTAR|@GIRISMI", objParam)

        If Not dsTemp Is Nothing Then
            If dsTemp.Tables(0).Rows(0)("MIKTAR") < 0 Then
                If dblKayitliMiktar = 0 Then
                    If blnUyar Then
                        MsgBox(String.Format("{0} için {1} tarihinde depoda yeterli miktar bulunmuyor!", strStokKodu, dsTemp.Tables(0).Rows(0)("TARIH")), MsgBoxStyle.Information, "BİLGİ")
                    End If
                Else
                    If blnUyar Then
                        MsgBox(String.Format("{0} için {1} tarihinde depo eksiye düşmektedir!", strStokKodu, dsTemp.Tables(0).Rows(0)("TARIH")), MsgBoxStyle.Information, "BİLGİ")
                    End If
                End If
            Else
                Return True
            End If
        Else
            Cursor.Current = Cursors.Default
            MsgBox("Sunucuya ulaşılamadı!" & vbNewLine & strStokKodu, MsgBoxStyle.Critical, "UYARI")
        End If

        Return False
    End Function
    ''' <summary>
    ''' Returns the DEPO NO values of all depots that sp_EB_DepoSecIsimden returns for an empty
    ''' name, as one comma-delimited string. Both a failed call and an empty result give "".
    ''' </summary>
    Public Function TumDepolar() As String
        Dim dsTemp As DataSet
        Dim objParam(0) As Object
        Dim strDepolar As String = ""

        objParam(0) = ""
        dsTemp = WebServisIslem(0, "sp_EB_DepoSecIsimden", "@DEPO", objParam)

        If dsTemp Is Nothing Then Return strDepolar

        Dim i As Integer
        For i = 0 To dsTemp.Tables(0).Rows.Count - 1
            If i = 0 Then
                strDepolar = ","
            End If
            ' A leading comma is added before the first number and a comma after each one, so
            ' depots 1, 4 and 13 give ",1,4,13,". A search for ",4," therefore cannot match depot
            ' 14.
            strDepolar += dsTemp.Tables(0).Rows(i)("DEPO NO") & ","
        Next i

        Return strDepolar
    End Function
    ' The position of a table row in a (sorted) view, or -1 when the view does not show it.
    Public Function GorunumSatirBul(ByVal dv As DataView, ByVal row As DataRow) As Integer
        ' Linear scan that compares rows by reference with Is, so the time grows with the view
        ' size, and a different DataRow object holding the same values is not found.
        Dim k As Integer
        For k = 0 To dv.Count - 1
            If dv(k).Row Is row Then Return k
        Next
        Return -1
    End Function
    ''' <summary>
    ''' Returns the unit price of a stock code at a date from the first column of
    ''' sp_EB_StokBirimFiyati's first row. strDepo is not sent to the server.
    ''' </summary>
    Public Function BirimFiyatHesapla(ByVal strStokKodu As String, ByVal dTarih As Date, Optional ByVal strDepo As String = "") As Double
        Dim dsTemp As DataSet
        Dim objParam(1) As Object
        Dim strParam As String = ""

        strParam += "@STOKKODU"
        objParam(0) = strStokKodu
        strParam += "|@TARIH"
        objParam(1) = dTarih

        BirimFiyatHesapla = -1

        dsTemp = WebServisIslem(0, "sp_EB_StokBirimFiyati", strParam, objParam)

        If Not dsTemp Is Nothing Then
            If dsTemp.Tables(0).Rows.Count > 0 Then
                ' The first column is returned whatever its name. A failed call or no rows fall
                ' through to 0, so 0 also covers an unknown stock code.
                Return dsTemp.Tables(0).Rows(0)(0)
            End If
        End If

        Return 0
    End Function
    ''' <summary>
    ''' Looks up an account by code and type and writes its ISMI, DOVIZ and ODEME PLANI values into
    ''' the ByRef arguments, returning True. No row shows the "Cari bulunamadı!" warning and returns
    ''' False. A failed call returns False after WebServisIslem's own message.
    ''' </summary>
    Public Function CariAdiGetir(ByVal strCariKodu As String, ByVal intTip As Integer, ByRef strCariAdi As String, ByRef intDvzCinsi As Integer, ByRef intOpNo As Integer) As Boolean
        Dim dsTemp As DataSet
        Dim objParam(1) As Object
        Dim strParam As String = ""

        strParam = "@KOD|@TIP"
        objParam(0) = strCariKodu
        objParam(1) = intTip

        dsTemp = WebServisIslem(0, "sp_EB_CariSec_1", strParam, objParam)

        If Not dsTemp Is Nothing Then
            If dsTemp.Tables(0).Rows.Count > 0 Then
                ' The ByRef outputs are written only on this path, so after a False result they
                ' keep the caller's values. The columns are read without null handling, so a null
                ' throws to the caller.
                strCariAdi = dsTemp.Tables(0).Rows(0)("ISMI")
                intDvzCinsi = dsTemp.Tables(0).Rows(0)("DOVIZ")
                intOpNo = dsTemp.Tables(0).Rows(0)("ODEME PLANI")
                Return True
            Else
                MsgBox("Cari bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
                Return False
            End If
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Startup entry. intWindowsState is set from the OS version, then startup continues with
    ''' IniDosyaOku when EBI.ini exists, and otherwise opens frm_Parametre so the settings can be
    ''' entered.
    ''' </summary>
    Public Sub Main()
        intWindowsState = IIf(Environment.OSVersion.Version.Minor = 0, 2, 0)

        If System.IO.File.Exists(strIniPath) Then
            IniDosyaOku()
        Else
            Application.Run(New frm_Parametre)
        End If
    End Sub
    ''' <summary>
    ''' Reads URL1, URL2 and Firm from EBI.ini, then decides the first form. frm_Main1 opens only
    ''' when the server behind pstrURL1 answers ServerSaati and a firm was read; otherwise
    ''' frm_Parametre opens.
    ''' </summary>
    Private Sub IniDosyaOku()
        Dim appsettings As System.IO.StreamReader
        appsettings = System.IO.File.OpenText(strIniPath)
        Dim sKey As String

        Do While appsettings.Peek >= 0
            sKey = appsettings.ReadLine

            ' Keys are matched on their first four characters, and the value starts at the eighth
            ' character, so the key and its separator fill the first seven: a line "URL1 = X"
            ' yields "X". A later line with the same key overwrites an earlier one.
            If Mid(sKey, 1, 4) = "URL1" Then
                pstrURL1 = Mid(sKey, 8)
            End If

            If Mid(sKey, 1, 4) = "URL2" Then
                pstrURL2 = Mid(sKey, 8)
            End If

            If Mid(sKey, 1, 4) = "Firm" Then
                pstrIniFirma = Mid(sKey, 8)
                ' The local database file name depends on the firm, so the path and connection
                ' string are rebuilt here; before this line they were built with an empty firm
                ' name.
                mstrSayimFile = String.Concat(GetBackUpDirectory(), "\", pstrIniFirma, "2024.sdf")
                mstrConnString = String.Format("Data Source= {0}", mstrSayimFile)
            End If

        Loop

        appsettings.Close()

        ' Only pstrURL1 is probed, and the proxy is not rebuilt through WebServiceTanimla here.
        ' This startup check therefore runs on the proxy as first created and has no failover to
        ' pstrURL2.
        FenbedorWebService.Url = pstrURL1

        Dim blnTest As Boolean = False
        Try
            FenbedorWebService.ServerSaati()
            blnTest = True
        Catch ex As Exception
            blnTest = False
        End Try

        ' A missing or empty Firm line also sends the user to frm_Parametre, even when the server
        ' answered.
        If pstrIniFirma = "" Then
            blnTest = False
        End If

        If blnTest Then
            Application.Run(New frm_Main1)
        Else
            Application.Run(New frm_Parametre)
        End If

    End Sub
    ''' <summary>
    ''' Formats a date as year, two-digit month and two-digit day with no separators, so 5 March
    ''' 2024 gives "20240305".
    ''' </summary>
    Public Function Tarih(ByVal dtarih As Date) As String
        Dim strTarih As String
        strTarih = dtarih.Year.ToString & Format(dtarih.Month, "0#") & Format(dtarih.Day, "0#")
        Return strTarih
    End Function
    ''' <summary>
    ''' Creates the local SQL Server CE database at mstrSayimFile with the SAYIM, STOK and PARTI
    ''' tables, but only when the file does not yet exist. In that case it also assigns ssceconn and
    ''' leaves it open. When the file already exists ssceconn is not assigned here, and the
    ''' local-table helpers below use it directly.
    ''' </summary>
    Public Sub Cmd_MobilVeritabaniOlustur()
        If Not System.IO.File.Exists(mstrSayimFile) Then
            Try
                Dim en As New SqlServerCe.SqlCeEngine(mstrConnString)
                en.CreateDatabase()
                ssceconn = New SqlServerCe.SqlCeConnection(mstrConnString)
                Try
                    Using cmd As SqlServerCe.SqlCeCommand = ssceconn.CreateCommand
                        cmd.CommandText = "CREATE TABLE SAYIM " & _
                                          "(sym_RECno int IDENTITY (1, 1) NOT NULL PRIMARY KEY, " & _
                                          "sym_create_user smallint NOT NULL," & _
                                          "sym_create_date datetime NOT NULL," & _
                                          "sym_database nvarchar (25) NOT NULL," & _
                                          "sym_depo tinyint NOT NULL," & _
                                          "sym_sayimno smallint NOT NULL," & _
                                          "sym_satir_no int NOT NULL," & _
                                          "sym_barkod nvarchar (25) NOT NULL," & _
                                          "sym_parti_kodu nvarchar (25) NOT NULL," & _
                                          "sym_lot_no int NOT NULL," & _
                                          "sym_miktar float NOT NULL," & _
                                          "sym_flag tinyint NOT NULL," & _
                                          "sym_raf_kodu nvarchar (25) NOT NULL)"
                        ' The connection is opened after the first command is built and stays open
                        ' for the next two commands; the PARTI step still checks the state before
                        ' executing.
                        ssceconn.Open()
                        cmd.ExecuteNonQuery()
                    End Using

                    ' STOK holds sto_barkod and sto_stok pairs written by Cmd_StokInsertCumlesi
                    ' and counted by StokTablosuDolu; both columns are nvarchar(25) NOT NULL.
                    Using cmdstok As SqlServerCe.SqlCeCommand = ssceconn.CreateCommand
                        cmdstok.CommandText = "CREATE TABLE STOK " & _
                                          "(sto_barkod nvarchar (25) NOT NULL," & _
                                          "sto_stok nvarchar (25) NOT NULL)"
                        cmdstok.ExecuteNonQuery()
                    End Using

                    ' PARTI rows come from Cmd_LotInsertCumlesi and are counted by LotTablosuDolu.
                    Using cmdparti As SqlServerCe.SqlCeCommand = ssceconn.CreateCommand
                        cmdparti.CommandText = "CREATE TABLE PARTI " & _
                                          "(pl_stokkodu nvarchar (25) NOT NULL," & _
                                          "pl_partikodu nvarchar (25) NOT NULL," & _
                                          "pl_sira int NOT NULL)"
                        If ssceconn.State = ConnectionState.Closed Then
                            ssceconn.Open()
                        End If
                        cmdparti.ExecuteNonQuery()
                    End Using


                Catch er As Exception
                    ' A failure after CreateDatabase leaves the file in place, so a later call
                    ' sees it exists and skips table creation entirely.
                    frmStatusMessage.Hide()
                    MsgBox("Hata! Blok:MobilVeritabaniOlustur" & vbNewLine & "Mesaj:" & er.Message, 16, "HATA")
                End Try

            Catch ex As Exception
                frmStatusMessage.Hide()
                MsgBox("Hata! Blok:MobilVeritabaniOlustur" & vbNewLine & "Mesaj:" & ex.Message, 16, "HATA")
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Empties STOK with one DELETE, opening ssceconn first when it is closed. Errors are not
    ''' caught and reach the caller.
    ''' </summary>
    Public Sub StokTablosuSil()
        Dim strsql As String = Cmd_StokDeleteCumlesi()
        If ssceconn.State = ConnectionState.Closed Then
            ssceconn.Open()
        End If
        Using cmdbar As New SqlServerCe.SqlCeCommand(strsql, ssceconn)
            cmdbar.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Empties PARTI the same way as StokTablosuSil, also passing errors on to the caller.
    ''' </summary>
    Public Sub LotTablosuSil()
        Dim strsql As String = Cmd_LotDeleteCumlesi()
        If ssceconn.State = ConnectionState.Closed Then
            ssceconn.Open()
        End If
        Using cmdbar As New SqlServerCe.SqlCeCommand(strsql, ssceconn)
            cmdbar.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Decides whether STOK has been fully loaded by comparing its row count with a threshold
    ''' chosen by pstrIniFirma. Two specific firm names each have their own count, and any other
    ''' firm uses a third. A count of zero, or one below the threshold, gives False.
    ''' </summary>
    Public Function StokTablosuDolu() As Boolean
        Try
            If ssceconn.State = ConnectionState.Closed Then
                ssceconn.Open()
            End If
            Dim cmd_no_stokSayisi As String
            cmd_no_stokSayisi = Cmd_StokSayisiCumlesi()
            Using cmdNoSayisi As SqlServerCe.SqlCeCommand = ssceconn.CreateCommand
                cmdNoSayisi.CommandText = cmd_no_stokSayisi
                Using dsSayimSayi As New DataSet
                    Using sdaSayimSayi As New SqlServerCe.SqlCeDataAdapter(cmdNoSayisi)
                        sdaSayimSayi.Fill(dsSayimSayi)
                        If dsSayimSayi.Tables(0).Rows(0).Item(0) > 0 Then
                            Dim stok_sayisi As Integer = 0
                            Select Case pstrIniFirma
                                Case "FENBEDOR"
                                    stok_sayisi = 76772
                                Case "ERTE"
                                    stok_sayisi = 62590
                                Case Else
                                    stok_sayisi = 712
                            End Select
                            ' With the fallback threshold of 712, a table of 700 rows reports
                            ' False and one of 712 rows reports True.
                            If dsSayimSayi.Tables(0).Rows(0).Item(0) < stok_sayisi Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            Return False
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            ' Any error, including an unassigned ssceconn or a missing table, is reported as True,
            ' the same as a full table.
            Return True
        End Try
    End Function
    ''' <summary>
    ''' Same threshold test for PARTI with its own three counts. There is no Try here, so errors
    ''' reach the caller instead of being reported as True.
    ''' </summary>
    Public Function LotTablosuDolu() As Boolean
        If ssceconn.State = ConnectionState.Closed Then
            ssceconn.Open()
        End If
        Dim cmd_partilot_sayisi As String
        cmd_partilot_sayisi = Cmd_LotSayisiCumlesi()
        Using cmdPartiSayisi As SqlServerCe.SqlCeCommand = ssceconn.CreateCommand
            cmdPartiSayisi.CommandText = cmd_partilot_sayisi
            Using dsSayimSayi As New DataSet
                Using sdaSayimSayi As New SqlServerCe.SqlCeDataAdapter(cmdPartiSayisi)
                    sdaSayimSayi.Fill(dsSayimSayi)
                    If dsSayimSayi.Tables(0).Rows(0).Item(0) > 0 Then
                        Dim parti_sayisi As Integer = 0
                        Select Case pstrIniFirma
                            Case "FENBEDOR"
                                parti_sayisi = 48220
                            Case "ERTE"
                                parti_sayisi = 18714
                            Case Else
                                parti_sayisi = 2015
                        End Select
                        If dsSayimSayi.Tables(0).Rows(0).Item(0) < parti_sayisi Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return False
                    End If
                End Using
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Builds the INSERT by string concatenation, doubling each single quote, so a value such as
    ''' AB'C is written as 'AB''C'.
    ''' </summary>
    Public Function Cmd_StokInsertCumlesi(ByVal strBarkod As String, ByVal strStok As String) As String
        Dim qry As String
        qry = "INSERT INTO STOK(sto_barkod,sto_stok) VALUES('" & Replace(strBarkod, "'", "''") & "','" & Replace(strStok, "'", "''") & "')"
        Return qry
    End Function
    ''' <summary>
    ''' intSira is concatenated as a bare number; the stock and parti strings get the same quote
    ''' doubling as Cmd_StokInsertCumlesi.
    ''' </summary>
    Public Function Cmd_LotInsertCumlesi(ByVal strStok As String, ByVal strParti As String, ByVal intSira As Integer) As String
        Dim qry As String
        qry = "INSERT INTO PARTI(pl_stokkodu,pl_partikodu,pl_sira)" & _
                 "VALUES('" & Replace(strStok, "'", "''") & "','" & Replace(strParti, "'", "''") & "'," & intSira & ")"
        Return qry
    End Function
    ''' <summary>
    ''' Fixed statements used by StokTablosuSil and LotTablosuSil; each DELETE removes every row of
    ''' its table.
    ''' </summary>
    Public Function Cmd_StokDeleteCumlesi() As String
        Dim qry As String = "DELETE FROM STOK"
        Return qry
    End Function
    Public Function Cmd_LotDeleteCumlesi() As String
        Dim qry As String = "DELETE FROM PARTI"
        Return qry
    End Function
    ''' <summary>
    ''' count(sto_barkod) counts non-null values, which equals the row count because the column is
    ''' NOT NULL.
    ''' </summary>
    Public Function Cmd_StokSayisiCumlesi() As String
        Dim qry As String = "SELECT count(sto_barkod) AS SAYI FROM STOK"
        Return qry
    End Function
    Public Function Cmd_LotSayisiCumlesi() As String
        Dim qry As String = "SELECT count(pl_partikodu) AS SAYI FROM PARTI"
        Return qry
    End Function
End Module
End Namespace
