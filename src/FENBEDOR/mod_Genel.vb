Imports System.Xml
Imports System.IO
Imports System.Data.SqlServerCe


Namespace FENBEDOR
''' <summary>
''' Holds process-wide state in public module fields: the service addresses, the logged-in user,
''' per-user and general parameters loaded from the service, and one shared web-service proxy. Every
''' service call here goes through that proxy. On failure a call may flip pintEWS and rebuild the
''' proxy, and the new endpoint stays in effect for every later call from any form.
''' </summary>
Module mod_Genel
    ''' <summary>
    ''' Chooses the endpoint when WebServiceTanimla builds the proxy: 1 selects pstrURL1 and 2
    ''' selects pstrURL2. Every failover branch in this module toggles it between 1 and 2. After one
    ''' failed call, all later calls therefore go to the other address until another failure
    ''' switches them back.
    ''' </summary>
    Public pintEWS As Integer = 1
    ''' <summary>
    ''' Shared proxy used by every wrapper below. WebServiceTanimla replaces this instance, so other
    ''' code should read the field each time instead of keeping its own reference to an older proxy.
    ''' </summary>
    Public FenbedorWebService As New EWS.Service()

    Public pclrAlternate As Color = Color.FromArgb(230, 230, 230)

    ''' <summary>
    ''' Recipient lists that GenelParametreler fills by splitting semicolon-separated columns. A
    ''' list whose column is empty keeps its earlier value, which is Nothing until first set.
    ''' MailGonder returns False without sending when it is handed Nothing.
    ''' </summary>
    Public pstrGnParDepoSevkNedenMail(), pstrGnParDepoSevkOnayMail() As String
    Public pstrGnParMailFromAdmin, pstrGnParMailFromInfo As String
    Public pstrGnParUretimMail(), pstrGnParDepoMail() As String
    Public pstrGnParSiparisAracDurumMail As String
    Public pstrGnParSiparisYetkiliMail As String

    ''' <summary>
    ''' Taken from the "TARIH LIMIT" column by GenelParametreler. It keeps Date's default value
    ''' until a load succeeds.
    ''' </summary>
    Public pdGnParTarihLimit As Date

    Private xmlConfig As XmlDocument

    ''' <summary>
    ''' KullaniciHareketGuncelle sends this whole string. KullaniciFirmaGuncelle sends only its
    ''' second underscore-separated segment, so "X_12_Y" would send "12".
    ''' </summary>
    Public pstrDb As String = "SQL9000_002_2006_1"
    Public pstrFirma As String = ""
    Public pintFirmaNo As Integer = 0
    ''' <summary>
    ''' KullaniciHareketGuncelle passes this through CInt, so it must hold a whole number as text
    ''' before that call.
    ''' </summary>
    Public pstrYil As String = ""
    ''' <summary>
    ''' Zero means no user. KullaniciHareketGuncelle sends nothing while this is 0, and
    ''' YetkiKontrol, KullaniciParametreAl and EvrakHareketleri send it as the user parameter.
    ''' </summary>
    Public pintUserNo As Integer = 0
    Public pstrUserName As String = ""

    Public pblnPartiLotTakip As Boolean = False


    ''' <summary>
    ''' Default printer name, replaced by the "YAZICI" column when KullaniciParametreAl reads a row.
    ''' </summary>
    Public pstrParamCurrentPrinter As String = "\\Mn0031\EPC1100"

    ''' <summary>
    ''' The per-user settings from here on keep these defaults until KullaniciParametreAl copies
    ''' them from the "sp_EB_KullaniciParamSec" row. pstrParamSipIrsSeri and pdblParamSipKabul are
    ''' not among the columns it reads, so only other code can change them.
    ''' </summary>
    Public pstrParamKaynakDepo As String = ""
    Public pstrParamHedefDepo As String = ""
    Public pstrParamSevkDepo As String = ""
    Public pstrParamCikisDepo As String = ""
    Public pstrParamCalistigiDepo As String = ""
    Public pstrParamSipDepo As String = ""
    Public pbytParamSipOkutma As Byte = 3
    Public pstrParamSipCari As String = ""
    Public pstrParamSipSeri As String = ""
    Public pstrParamVerSipDepo As String = ""
    Public pstrParamVerSipCari As String = ""
    Public pstrParamVerSipSeri As String = ""
    Public pstrParamSipIrsSeri As String = "IRS"
    Public pblnParamSipCariPen As Boolean = False
    Public pblnParamVerSipCariPen As Boolean = False
    Public pdblParamSipKabul As Double = 1.15
    Public pblnParamUrtTarihEnabled As Boolean = False
    Public pblnParamSevkTarihEnabled As Boolean = False

    Public pblnParamHemenYazdir As Boolean = False
    Public pblnParamUretimSilebilir As Boolean = False

    Public pblnParamSiparisSilebilir As Boolean = True

    ''' <summary>
    ''' Filled by GenelParametreler as plain strings. DegerGetir turns a DBNull in these columns
    ''' into "".
    ''' </summary>
    Public pstrGnParDepoSevkNeden As String = ""
    Public pstrGnParDepoOnayKaynak As String = ""
    Public pstrGnParDepoOnayHedef As String = ""
    Public pstrGnParDepoOnayTeslim As String = ""

    ''' <summary>
    ''' Overwritten by GenelParametreler from "URETIM SILEBILIR". The column is assigned without
    ''' DegerGetir, so a DBNull there makes the whole load return False.
    ''' </summary>
    Public pblnGnParUretimSilebilir As Boolean = False
    Public pblnDepoSevkSilebilir As Boolean = True

    Public Enum SiparisCins As Byte
        Normal = 0
        IhracKayitli = 1
        Ihracat = 2
        Ozel = 3
    End Enum

    ''' <summary>
    ''' Order states use codes 0–10, IrsaliyeDurum uses 11–13 and AracDurum uses 14–16. Apart from
    ''' the shared 0, no numeric code appears in more than one of these enums.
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
    ''' Defaults that GenelParametreler replaces with "SIPARIS DEFAULT DEPO" and "SIPARIS KARSILANAN
    ''' DEPO" once it reads a row.
    ''' </summary>
    Public pintGnParSiparisDepo As Integer = 4
    Public pintGnParSipKarsilamaDepo As Integer = 13

    ''' <summary>
    ''' Shared status forms. Most failure paths below hide frmStatusMessage before showing a message
    ''' box, so a caller may leave it visible during a service call.
    ''' </summary>
    Public frmStatusMessage As New frm_Status
    Public frmStatusMessage2 As New frm_Status2

    ''' <summary>
    ''' Computed when the module initialises, from the folder of the running assembly or from the
    ''' fixed fallback that GetCurrentDirectory returns if that lookup throws. AssemblyOku loads
    ''' this file to learn the installed version.
    ''' </summary>
    Public pstrAppPath As String = GetCurrentDirectory() & "\FENBEDOR.EXE"
    Public pstrAppName As String = "FENBEDOR"
    ''' <summary>
    ''' Set True by VersiyonKontrol just before it requests the application exit and starts the
    ''' updater.
    ''' </summary>
    Public pblnGuncelle As Boolean = False
    ''' <summary>
    ''' Has no version until AssemblyOku runs. VersiyonKontrol reads Version.Major, Minor and Build
    ''' from it, so AssemblyOku has to be called first.
    ''' </summary>
    Public pAsName As New System.Reflection.AssemblyName()

    ''' <summary>
    ''' Filled by CihazBilgileriAl and sent with every record that KullaniciHareketGuncelle writes.
    ''' </summary>
    Public pstrIP As String = ""
    Public pstrDeviceName As String = ""
    Public pstrProgramName As String = "EBI_TERMINAL"

    ''' <summary>
    ''' IniDosyaOku reads this file and IniDosyaKaydet writes it. Its lines have the form "URL1 =
    ''' value".
    ''' </summary>
    Public strIniPath As String = GetCurrentDirectory() & "\EBI.ini"

    ''' <summary>
    ''' Loaded from the INI file. An empty pstrURL2 disables every failover branch in this module,
    ''' so a failed call is reported at once instead of being retried on another address.
    ''' </summary>
    Public pstrURL1 As String = ""
    Public pstrURL2 As String = ""

#Region " Functions "

    ''' <summary>
    ''' Turns a database null into "" and returns any other value unchanged as Object. This lets
    ''' callers assign column values to String fields without a cast failure on DBNull.
    ''' </summary>
    Public Function DegerGetir(ByVal objDeger As Object) As Object
        If objDeger Is DBNull.Value Then
            Return ""
        Else
            Return objDeger
        End If
    End Function

    ''' <summary>
    ''' Keeps only digits and the first comma of a typed number, so "1.234,5" becomes "1234,5" and a
    ''' leading "-" is dropped. Only the first character is checked for a leading zero, so "005,1"
    ''' becomes "05,1".
    ''' </summary>
    Public Function FormatClean(ByVal sNum As String) As String

        Dim sCh As String
        Dim Ch As Integer
        Dim sOut As String = ""
        Dim Pos As Integer
        Dim iVal As Integer

        iVal = sNum.Length - 1

        For Pos = 0 To iVal
            sCh = sNum.Chars(Pos)
            Ch = Asc(sCh)

            ' The first character follows its own rules. If a comma is present and more than one
            ' character precedes the last comma, a '0' is refused, so "05,3" becomes "5,3". With
            ' one or no character before the comma, '0' stays, so "0,5" is kept. Without a comma,
            ' a lone "0" becomes "", while a longer string keeps its leading '0'.
            If Pos = 0 Then
                Dim iIndex As Integer = sNum.LastIndexOf(",")
                If iIndex > -1 Then
                    If sNum.Substring(0, iIndex).Length > 1 Then
                        If (Ch >= 49 And Ch <= 57) Or Ch = 44 Then
                            sOut &= sNum.Chars(Pos)
                        End If
                    Else
                        If (Ch >= 48 And Ch <= 57) Or Ch = 44 Then
                            sOut &= sNum.Chars(Pos)
                        End If
                    End If
                Else
                    If iVal >= 1 Then
                        If (Ch >= 48 And Ch <= 57) Or Ch = 44 Then
                            sOut &= sNum.Chars(Pos)
                        End If
                    Else
                        If (Ch >= 49 And Ch <= 57) Or Ch = 44 Then
                            sOut &= sNum.Chars(Pos)
                        End If
                    End If
                End If

            Else

                ' After the first character, every digit is copied but a comma (code 44) only
                ' while sOut has none yet. "1,2,3" therefore yields "1,23".
                If (Ch >= 48 And Ch <= 57) Or Ch = 44 Then
                    If Ch = 44 Then
                        If sOut.IndexOf(",") < 0 Then
                            sOut &= sNum.Chars(Pos)
                        End If
                    Else
                        sOut &= sNum.Chars(Pos)
                    End If
                End If

            End If
        Next

        Return sOut

    End Function

    ''' <summary>
    ''' Formats a number in comma-decimal style with dot thousands separators, cutting the fraction
    ''' rather than rounding it. Example: ("-1234567,891", 2) keeps the "-", cleans the text to
    ''' "1234567,891", cuts the fraction to ",89", groups the integer part and returns
    ''' "-1.234.567,89".
    ''' </summary>
    Public Function FormatDecimal(ByVal sNum As String, ByVal bytDecimalNo As Byte) As String
        Dim sNewNum As String = ""
        Dim sAdd As String = ""
        Dim sPoint As String = "."
        Dim iCom As Integer = 0
        Dim sComString As String = ""

        ' The sign is kept only when the last '-' is the first character, because FormatClean
        ' drops it from the digits.
        If sNum.LastIndexOf("-") = 0 Then
            sAdd = "-"
        End If

        sNum = FormatClean(sNum)

        sNewNum = sNum
        ' Empty input becomes zero with the requested width for 0, 2 or 3 places. Any other count
        ' leaves "" and continues with no digits.
        If sNewNum = "" Then
            Select Case bytDecimalNo
                Case 0
                    sNewNum = "0"
                Case 2
                    sNewNum = "0,00"
                Case 3
                    sNewNum = "0,000"
            End Select
        End If

        ' Runs at most twice. Without a comma, and with 2 or 3 places wanted, a zero fraction is
        ' appended and the next pass splits it off. Any other count without a comma leaves the
        ' loop with no fraction at all.
        While True

            iCom = sNewNum.LastIndexOf(",")

            If iCom > -1 Then
                ' With zero places the commas are removed and the string is then cut at the old
                ' comma position, which drops the fraction: "12,5" becomes "125" and then "12".
                If bytDecimalNo = 0 Then
                    sComString = ""
                    sNewNum = sNewNum.Replace(",", "")
                Else
                    ' sComString keeps the comma and is padded with zeros or cut to bytDecimalNo
                    ' digits, so ",5" with 3 places gives ",500" and ",891" with 2 gives ",89".
                    sComString = sNewNum.Substring(iCom)
                    If sComString.Length < bytDecimalNo + 1 Then
                        sComString = sComString.PadRight(bytDecimalNo + 1, "0"c)
                    End If
                    If sComString.Length > bytDecimalNo + 1 Then
                        sComString = sComString.Substring(0, bytDecimalNo + 1)
                    End If
                End If

                sNewNum = sNewNum.Substring(0, iCom)
                ' Input such as ",75" leaves no integer digits, so "0" is put in front.
                If sNewNum = "" Then sNewNum = "0"
                Exit While
            Else
                Select Case bytDecimalNo
                    Case 2
                        sNewNum = sNewNum & ",00"
                    Case 3
                        sNewNum = sNewNum & ",000"
                    Case Else
                        Exit While
                End Select
            End If

        End While

        ' The loop bound is evaluated once, while inx is still 0, which gives Int((length - 1) /
        ' 3) dots. Each pass inserts at length - (4 * inx + 3), where the length already counts
        ' earlier dots. "1234567" gets a dot at 4 ("1234.567"), then at 1 ("1.234.567"). "123"
        ' gets none.
        Dim inx As Integer
        For inx = 0 To Int((sNewNum.Length - (1 + inx)) / 3) - 1
            sNewNum = sNewNum.Substring(0, sNewNum.Length - (4 * inx + 3)) & sPoint & sNewNum.Substring(sNewNum.Length - (4 * inx + 3))
        Next

        Return sAdd & sNewNum & sComString
    End Function

    ''' <summary>
    ''' Turns a text into a hex string. The text is right-trimmed and padded to 20 characters, each
    ''' character is shifted down by an amount tied to its position, and neighbouring pairs are
    ''' swapped and XORed with the key. The key byte goes in front. SifreCoz reverses every step, so
    ''' any change here must be mirrored there.
    ''' </summary>
    Public Function Sifrele(ByVal xSifre As String) As String
        Dim k1 As Byte, k2 As Byte, i As Integer, CryptKey As Byte
        Dim xStr1 As String, xStr2 As String
        CryptKey = 81
        xSifre = xSifre.TrimEnd

        ' Only shorter texts are padded. A longer text keeps its length, and its characters past
        ' position 20 are XORed but not shifted.
        If Len(xSifre) < 20 Then
            xSifre = xSifre & Space(20 - Len(xSifre))
        End If

        xStr1 = xSifre
        ' Positions 1–15 are lowered by 1 to 5 in three repeating blocks, so positions 1, 6 and 11
        ' each drop by 1. Positions 16–20 are lowered by 0 to 4. SifreCoz adds back exactly these
        ' amounts.
        For i = 1 To 5
            Mid(xStr1, i, 1) = Chr(Asc(Mid(xSifre, i, 1)) - i)
        Next

        For i = 6 To 10
            Mid(xStr1, i, 1) = Chr(Asc(Mid(xSifre, i, 1)) - (i - 5))
        Next

        For i = 11 To 15
            Mid(xStr1, i, 1) = Chr(Asc(Mid(xSifre, i, 1)) - (i - 10))
        Next

        For i = 16 To 20
            Mid(xStr1, i, 1) = Chr(Asc(Mid(xSifre, i, 1)) - (i - 16))
        Next
        '***********************************
        Dim xRes As String = ""
        ' Works on pairs. For positions 1 and 2, the second character is written first. Each
        ' character is XORed with the key and written as two hex digits, padded with a leading
        ' zero.
        For i = 1 To Len(xStr1) Step 2
            k1 = Asc(Mid(xStr1, i + 1, 1))
            k2 = Asc(Mid(xStr1, i, 1))
            k1 = k1 Xor CryptKey
            k2 = k2 Xor CryptKey
            xRes += Right("0" & Hex(k1), 2)
            xRes += Right("0" & Hex(k2), 2)
        Next
        ' The key comes first as two hex digits so that SifreCoz can read it back. A text of up to
        ' 20 characters always yields 2 + 40 = 42 characters.
        xRes = Right("0" & Hex(CryptKey), 2) & xRes
        xStr2 = UCase(xRes)
        Return xStr2
        '***********************************
    End Function
    ''' <summary>
    ''' Reverses Sifrele. It reads the key from the first two hex digits, rebuilds the characters
    ''' two at a time, adds back the position shifts and strips the padding.
    ''' </summary>
    Public Function SifreCoz(ByVal xSifre As String) As String
        Dim k1 As Byte, k2 As Byte, i As Integer, CryptKey As Byte, j As Integer
        Dim xStr1 As String, xStr2 As String
        CryptKey = Val("&H" & Mid(xSifre, 1, 2))
        xSifre = Mid(xSifre, 3)
        ' j is the character count, half the remaining hex length. For each odd i, the digits
        ' starting at 2i - 1 go to position i + 1 and those starting at 2i + 1 go to position i,
        ' which undoes the swap. For i = 1, hex digits 1–2 land at position 2 and digits 3–4 at
        ' position 1.
        j = Len(xSifre) / 2
        xStr1 = Space(j)
        For i = 1 To j Step 2
            k1 = Val("&H" & Mid(xSifre, i * 2 + 1, 2))
            k2 = Val("&H" & Mid(xSifre, i * 2 - 1, 2))
            k1 = k1 Xor CryptKey
            k2 = k2 Xor CryptKey

            Mid(xStr1, i, 1) = Chr(k1)
            Mid(xStr1, i + 1, 1) = Chr(k2)
        Next

        xStr2 = xStr1
        ' Adds back the shifts that Sifrele subtracted. The four blocks must keep the same amounts
        ' as there, including 0 to 4 for positions 16–20.
        For i = 1 To 5
            Mid(xStr2, i, 1) = Chr(Asc(Mid(xStr1, i, 1)) + i)
        Next

        For i = 6 To 10
            Mid(xStr2, i, 1) = Chr(Asc(Mid(xStr1, i, 1)) + (i - 5))
        Next

        For i = 11 To 15
            Mid(xStr2, i, 1) = Chr(Asc(Mid(xStr1, i, 1)) + (i - 10))
        Next

        For i = 16 To 20
            Mid(xStr2, i, 1) = Chr(Asc(Mid(xStr1, i, 1)) + (i - 16))
        Next

        ' RTrim removes the padding spaces. Trailing spaces of the original were already trimmed
        ' by Sifrele, so nothing real is lost.
        Return RTrim(xStr2)
    End Function
    ''' <summary>
    ''' Returns False for allowed keys and True for every other key: digits, code 44 (comma) and
    ''' backspace (code 8) are allowed. VB's And binds tighter than Or, so the digit range is
    ''' grouped before the Or terms without brackets.
    ''' </summary>
    Public Function RestrictTxtDecimal(ByVal keyz As Integer) As Boolean
        ' 48-57=Rakamları temsil ederler.
        If keyz >= 48 And keyz <= 57 Or keyz = 44 Or keyz = 8 Then
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Same as RestrictTxtDecimal, except that code 46, the period, replaces the comma as the
    ''' allowed separator.
    ''' </summary>
    Public Function RestrictTxtDecimal1(ByVal keyz As Integer) As Boolean
        ' 48-57=Rakamları temsil ederler.
        If keyz >= 48 And keyz <= 57 Or keyz = 46 Or keyz = 8 Then
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Allows only digits and backspace. Every other code, including separators and the minus sign,
    ''' returns True.
    ''' </summary>
    Public Function RestrictTxtNumeric(ByVal keyz As Integer) As Boolean
        ' 48-57=Rakamları temsil ederler. 
        If keyz >= 48 And keyz <= 57 Or keyz = 8 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Allows digits, upper-case letters A–Z (codes 65–90) and backspace. Lower-case letter codes
    ''' fall outside these ranges and return True.
    ''' </summary>
    Public Function RestrictTxtAlfaNum(ByVal keyz As Integer) As Boolean
        ' 48-57=Rakamları temsil ederler. 
        If (keyz >= 48 And keyz <= 57) Or (keyz >= 65 And keyz <= 90) Or keyz = 8 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Builds an encoded string for an EAN-13 barcode from the first 12 digits found in the input.
    ''' Digits 3–7 are shifted by getAB according to the first digit, and digits 8–12 stay plain.
    ''' The check digit and the markers "|" and "]" complete the string.
    ''' </summary>
    Public Function EAN13(ByVal BarTextIn As String) As String

        Dim sReturn As String

        Dim BarTextOut As String = ""
        Dim CHK As Integer
        Dim ChecksumDigit As String
        Dim i As Integer
        Dim F6 As Long
        '   Calc Checksum
        Dim FirstNumber As String = ""

        F6 = 0
        ChecksumDigit = ""

        Dim LeftHandData As String = ""
        Dim RightHandData As String = ""

        BarTextIn = BarTextIn.Trim

        For i = 1 To Len(BarTextIn)
            If IsNumeric(Mid(BarTextIn, i, 1)) Then
                FirstNumber = FirstNumber & Mid(BarTextIn, i, 1)
            End If
        Next
        ' Input with fewer than 12 digits is replaced by twelve zeros rather than padded, so
        ' "12345" is treated as "000000000000".
        If Len(FirstNumber) < 12 Then
            FirstNumber = "000000000000"
        End If
        If Len(FirstNumber) > 12 Then
            FirstNumber = Mid(FirstNumber, 1, 12)
        End If

        ' Digits at even 1-based positions count three times and odd ones once. For
        ' "123456789012", the odd digits sum to 26 and the even digits to 22, giving 26 + 66 = 92.
        For i = 1 To 12
            If (i Mod 2) = 0 Then
                F6 = F6 + (3 * (Mid(FirstNumber, i, 1)))
            Else
                F6 = F6 + Mid(FirstNumber, i, 1)
            End If

            ' Digits 3–7 go to getAB, with the first digit choosing the pattern and i - 2 giving
            ' positions 1 to 5. Digits 8–12 are copied unchanged after the "|".
            If i > 2 And i < 8 Then
                LeftHandData = LeftHandData & getAB(Mid(FirstNumber, 1, 1), Mid(FirstNumber, i, 1), i - 2)

            ElseIf i > 7 Then
                RightHandData = RightHandData & Mid(FirstNumber, i, 1)
            End If
        Next

        '*** CALCULATE CHECKSUM
        CHK = 10 - (F6 Mod 10)

        ' The check digit is 10 minus the sum modulo 10. A sum ending in 0 would give 10, which
        ' becomes 0. The sum 92 gives 10 - 2 = 8, so "123456789012" gets check digit 8.
        If CHK = 10 Then CHK = 0

        ' Chr(48 + CHK) turns the value 0–9 into its digit character.
        ChecksumDigit = Chr(48 + CHK)

        ' The first digit's character code is lowered by 15 and the second's raised by 17. These
        ' two characters come before the left half, the "|", the right half, the check digit and
        ' the closing "]".
        sReturn = Chr(Asc((Mid(FirstNumber, 1, 1))) - 15) & Chr(Asc((Mid(FirstNumber, 2, 1))) + 17) & LeftHandData & "|" & RightHandData & ChecksumDigit & "]"

        Return (sReturn)
    End Function

    ''' <summary>
    ''' Appends the EAN-13 check digit to a 12-digit string, using the same weighting and modulo
    ''' rule as EAN13, e.g. "123456789012" becomes "1234567890128".
    ''' </summary>
    Public Function EanWithCheckSum(ByVal str12 As String) As String
        Try
            Dim F6 As Integer = 0
            Dim CHK As Integer = 0
            Dim ChecksumDigit As String = ""

            For i As Integer = 1 To 12
                If (i Mod 2) = 0 Then
                    F6 = F6 + (3 * (Mid(str12, i, 1)))
                Else
                    F6 = F6 + Mid(str12, i, 1)
                End If

            Next
            '*** CALCULATE CHECKSUM
            CHK = 10 - (F6 Mod 10)

            If CHK = 10 Then CHK = 0

            ChecksumDigit = Chr(48 + CHK)

            Return str12 + ChecksumDigit
        Catch ex As Exception
            ' Any exception, such as a non-digit or a string too short so that Mid returns "" and
            ' the conversion fails, returns the input with "9" appended instead of raising.
            Return str12 + "9"
        End Try
    End Function

    ''' <summary>
    ''' Shifts the first character of datachar by 17 when the pattern chosen by FirstFlag has "A" at
    ''' the given position, and by 33 when it has "B". Any FirstFlag outside 0–9 leaves the
    ''' character unchanged. Example: FirstFlag 1 uses "ABABB", so position 2 reads "B" and '5'
    ''' (code 53) becomes code 86.
    ''' </summary>
    Public Function getAB(ByVal FirstFlag As Integer, ByVal datachar As String, ByVal position As Integer) As String
        Dim Res As Integer = 33

        Select Case FirstFlag
            Case 0 '0, ya da sfiring girilmise...
                If Mid("AAAAA", position, 1) = "A" Then
                    Res = 17
                End If

            Case 1
                If Mid("ABABB", position, 1) = "A" Then
                    Res = 17
                End If

            Case 2
                If Mid("ABBAB", position, 1) = "A" Then
                    Res = 17
                End If

            Case 3
                If Mid("ABBBA", position, 1) = "A" Then
                    Res = 17
                End If

            Case 4
                If Mid("BAABB", position, 1) = "A" Then
                    Res = 17
                End If

            Case 5
                If Mid("BBAAB", position, 1) = "A" Then
                    Res = 17
                End If

            Case 6
                If Mid("BBBAA", position, 1) = "A" Then
                    Res = 17
                End If

            Case 7
                If Mid("BABAB", position, 1) = "A" Then
                    Res = 17
                End If

            Case 8
                If Mid("BABBA", position, 1) = "A" Then
                    Res = 17
                End If

            Case 9
                If Mid("BBABA", position, 1) = "A" Then
                    Res = 17
                End If
            Case Else
                Res = 0
        End Select

        ' Only the first character of datachar is used, and Res is added to its code.
        Dim rverstr As String = Chr(Asc(Mid(datachar, 1, 1)) + Res)
        Return rverstr
    End Function

    ''' <summary>
    ''' Asks the service whether the current user may see the named menu and returns the
    ''' "ytk_FormGorebilir" flag of the first row. No row, a false flag or a failed call all end in
    ''' the warning below and False. After a failed call, WebServisIslem has already shown its own
    ''' message, so two messages appear.
    ''' </summary>
    Public Function YetkiKontrol(ByVal strMenuAdi As String) As Boolean

        Dim ds As DataSet
        ' Parameter names and values are built in parallel. The n-th name in the "|"-separated
        ' list pairs with objParam(n), so both must grow together when a parameter is added.
        ' @MENUNO is always 0 here, so only @MENUADI varies between calls.
        Dim objParam(2) As Object
        Dim strParam As String = ""

        strParam = "@USERNO"
        objParam(0) = pintUserNo
        strParam = strParam & "|@MENUNO"
        objParam(1) = 0
        strParam = strParam & "|@MENUADI"
        objParam(2) = strMenuAdi

        ds = WebServisIslem(0, "sp_EB_KullaniciYetkiSec", strParam, objParam)

        ' AndAlso keeps Tables(0) from being read when the call returned Nothing.
        If Not ds Is Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then

            If ds.Tables(0).Rows(0)("ytk_FormGorebilir") = True Then

                Return True

            End If

        End If

        MsgBox(strMenuAdi & " görmeye yetkiniz yok!", MsgBoxStyle.Exclamation, "UYARI")

        Return False
    End Function

    ''' <summary>
    ''' Sends the current user, a segment of pstrDb and the given flag through WebServisIslem in
    ''' write mode. Exceptions raised in this method are swallowed, but failures inside
    ''' WebServisIslem still show their messages.
    ''' </summary>
    Public Sub KullaniciFirmaGuncelle(ByVal bytAktifPAsif As Byte)
        Dim ds As DataSet
        Dim objParam() As Object
        Dim strParam As String
        Try
            objParam = New Object(2) {}
            strParam = ""
            strParam = "@NO"
            objParam(0) = pintUserNo
            strParam &= "|@FIRMA"
            ' GetValue(1) takes the second segment. A pstrDb without an underscore throws here,
            ' and the update is skipped with no message.
            objParam(1) = pstrDb.Split("_").GetValue(1)
            strParam &= "|@PASIF"
            objParam(2) = bytAktifPAsif
            ds = WebServisIslem(1, "sp_EB_KullaniciFirmaGuncelle", strParam, objParam)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Converts dblMiktar of a stock item from unit intBirimPntr to unit 1 through
    ''' "sp_EB_MiktarHesapla". A failed call, an empty result and a MIKTAR value that CDbl cannot
    ''' convert all return 0, so 0 also stands for failure.
    ''' </summary>
    Public Function MiktarHesapla(ByVal strStokKodu As String, ByVal intBirimPntr As Integer, ByVal dblMiktar As Double) As Double
        Dim ds As DataSet
        Dim objParam(3) As Object
        Dim strParam As String

        strParam = "@STOKKODU"
        objParam(0) = strStokKodu
        strParam = strParam & "|@GIRISBIRIM"
        objParam(1) = intBirimPntr
        strParam = strParam & "|@MIKTAR"
        objParam(2) = dblMiktar
        strParam = strParam & "|@CIKISBIRIM"
        objParam(3) = 1

        Dim dblResult As Double = 0

        ds = WebServisIslem(0, "sp_EB_MiktarHesapla", strParam, objParam)

        ' CDbl inside the Try turns a DBNull or non-numeric MIKTAR into 0. Both the no-row branch
        ' and the normal path end by returning dblResult.
        If Not ds Is Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
            Try
                dblResult = CDbl(ds.Tables(0).Rows(0)("MIKTAR"))
            Catch ex As Exception
                dblResult = 0
                Exit Try
            End Try

        Else
            Return dblResult
        End If
        Return dblResult
    End Function

    ''' <summary>
    ''' Reads a "FIYAT" for the account, stock item, depot and date from
    ''' "sp_EB_SatinalmaSartiFiyat". Like MiktarHesapla, it returns 0 when the call fails, no row
    ''' comes back or the value cannot be converted.
    ''' </summary>
    Public Function SatinAlmaSartiFiyat(ByVal strCariKodu As String, ByVal strStokKodu As String, ByVal intDepo As Integer, ByVal dTarih As DateTime) As Double
        Dim ds As DataSet
        Dim objParam(3) As Object
        Dim strParam As String

        strParam = "@CARIKODU"
        objParam(0) = strCariKodu
        strParam = strParam & "|@STOKKODU"
        objParam(1) = strStokKodu
        strParam = strParam & "|@DEPO"
        objParam(2) = intDepo
        strParam = strParam & "|@TARIH"
        objParam(3) = dTarih

        Dim dblResult As Double = 0

        ds = WebServisIslem(0, "sp_EB_SatinalmaSartiFiyat", strParam, objParam)

        If Not ds Is Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
            Try
                dblResult = CDbl(ds.Tables(0).Rows(0)("FIYAT"))
            Catch ex As Exception
                dblResult = 0
                Exit Try
            End Try

        Else
            Return dblResult
        End If
        Return dblResult
    End Function

    ''' <summary>
    ''' Same as MiktarHesapla, except that the caller gives the output unit instead of the fixed
    ''' unit 1.
    ''' </summary>
    Public Function MiktarHesapla2(ByVal strStokKodu As String, ByVal intGirisBirimPntr As Integer, ByVal dblMiktar As Double, ByVal intCikisBirimPntr As Integer) As Double
        Dim ds As DataSet
        Dim objParam(3) As Object
        Dim strParam As String

        strParam = "@STOKKODU"
        objParam(0) = strStokKodu
        strParam = strParam & "|@GIRISBIRIM"
        objParam(1) = intGirisBirimPntr
        strParam = strParam & "|@MIKTAR"
        objParam(2) = dblMiktar
        strParam = strParam & "|@CIKISBIRIM"
        objParam(3) = intCikisBirimPntr

        Dim dblResult As Double = 0

        ds = WebServisIslem(0, "sp_EB_MiktarHesapla", strParam, objParam)

        If Not ds Is Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
            Try
                dblResult = CDbl(ds.Tables(0).Rows(0)("MIKTAR"))
            Catch ex As Exception
                dblResult = 0
                Exit Try
            End Try

        Else
            Return dblResult
        End If
        Return dblResult
    End Function

    ''' <summary>
    ''' Returns the folder of the running assembly's first module. If that lookup throws, a fixed
    ''' device path is returned, so the field initialisers that call it still get a folder.
    ''' </summary>
    Private Function GetCurrentDirectory() As String
        Try
            Return System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().GetModules()(0).FullyQualifiedName)
        Catch ex As Exception
            Return "\BACKUP\FENBEDOR"
        End Try
    End Function

    ''' <summary>
    ''' Asks the update service whether a newer build exists for this program name, platform "WCE",
    ''' processor "ARM" and the version held in pAsName. True means no update is needed and the
    ''' program may continue. False means either that no server answered, or that an update was
    ''' started and the application is closing.
    ''' </summary>
    Public Function VersiyonKontrol() As Boolean
        pblnGuncelle = False

        ' The wait cursor stays on until one of the exits below restores it.
        Cursor.Current = Cursors.WaitCursor
        Dim ubdateInfo As EWS.UpdateInfo

        Dim AppPltform As String = "WCE"
        Dim AppProcessor As String = "ARM"

        Try
            ' The version parts come from pAsName, which AssemblyOku must have filled. Any
            ' exception here, from the network or from a missing version, sends control to the
            ' failover branch.
            ubdateInfo = FenbedorWebService.GetUpdateInfo(pstrAppName, AppPltform, AppProcessor, pAsName.Version.Major, pAsName.Version.Minor, pAsName.Version.Build)
            FenbedorWebService.GetUpdateInfo("", "", "", 0, 0, 0)

        Catch exc As Exception
            ' With a second URL, the endpoint is toggled and the proxy rebuilt for one retry, and
            ' the toggle persists for later calls. Without one, the failure is reported at once.
            If Not pstrURL2 = "" Then
                Select Case pintEWS
                    Case 1
                        pintEWS = 2
                    Case 2
                        pintEWS = 1
                End Select
                WebServiceTanimla()
                Try
                    ubdateInfo = FenbedorWebService.GetUpdateInfo(pstrAppName, AppPltform, AppProcessor, pAsName.Version.Major, pAsName.Version.Minor, pAsName.Version.Build)
                    FenbedorWebService.GetUpdateInfo("", "", "", 0, 0, 0)
                Catch ex As Exception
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

        ' With an update available, action 1 is logged first, then the exit is requested and the
        ' updater is started. False tells the caller not to continue.
        If ubdateInfo.IsAvailable Then
            MsgBox("Güncelleme yapılacaktır.", MsgBoxStyle.Information, "VERSİYON KONTROL")
            pblnGuncelle = True

            KullaniciHareketGuncelle(1)

            Application.Exit()
            Update()
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Reads the name and version of the executable at pstrAppPath into pAsName by loading it
    ''' through reflection. All exceptions are swallowed.
    ''' </summary>
    Public Sub AssemblyOku()
        Try
            Dim asm As System.Reflection.Assembly = Nothing

            ' The placeholder is set before the load, so a missing file or a failed load still
            ' leaves pAsName with version 0.0.0 for VersiyonKontrol to send.
            pAsName = New System.Reflection.AssemblyName()
            pAsName.Version = New Version("0.0.0")
            'Assembly okumaya versiyonu boş ise Exception veriyor...
            Try
                If File.Exists(pstrAppPath) Then
                    asm = System.Reflection.Assembly.LoadFrom(pstrAppPath)
                    pAsName = asm.GetName()
                End If
            Catch exc As Exception
                asm = Nothing
                Exit Try
            End Try

            asm = Nothing

        Catch exc As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Starts the separate updater executable at a fixed path through the shell. VersiyonKontrol
    ''' calls it right after requesting the application exit.
    ''' </summary>
    Private Sub Update()
        Dim p As New Process()
        With p.StartInfo
            .FileName = ("\BACKUP\FENBEDOR_GUNCELLEME/FENBEDOR_GUNCELLEME.exe")
            .UseShellExecute = True
            .Verb = "open"
        End With
        p.Start()
    End Sub

    ''' <summary>
    ''' Replaces the shared proxy with a new one whose URL follows pintEWS. A pintEWS other than 1
    ''' or 2 leaves the proxy's default URL. If setup throws, the error is shown and the application
    ''' exits once the user presses OK.
    ''' </summary>
    Public Sub WebServiceTanimla()
        Try
            FenbedorWebService = New EWS.Service()
            ' Timeout is in milliseconds, so 1,800,000 is 30 minutes for every call on the new
            ' proxy.
            FenbedorWebService.Timeout = 1800000
            Select Case pintEWS
                Case 1
                    FenbedorWebService.Url = pstrURL1
                Case 2
                    FenbedorWebService.Url = pstrURL2
            End Select

        Catch exc As Exception
            Dim DialogResult As MsgBoxResult

            DialogResult = MsgBox("Hata! Blok:Sunucu Tanımla" & vbNewLine & "Mesaj:" & exc.Message, MsgBoxStyle.Critical, "HATA")

            If DialogResult = MsgBoxResult.Ok Then
                Application.Exit()
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Returns the "EMAIL" value for the given seller code. It returns "" when the call fails, no
    ''' row comes back or reading the column throws, and DegerGetir maps DBNull to "".
    ''' </summary>
    Public Function SaticiEmail(ByVal strSaticiKodu As String) As String

        Dim ds As DataSet
        Dim objParam(0) As Object
        Dim strParam As String
        Dim strMail As String

        strParam = "@SATICIKODU"
        objParam(0) = strSaticiKodu

        ds = WebServisIslem(0, "sp_EB_SaticiMailSec", strParam, objParam)

        If Not ds Is Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
            Try
                strMail = DegerGetir(ds.Tables(0).Rows(0)("EMAIL"))
            Catch ex As Exception
                strMail = ""
            End Try

        Else
            Return ""
        End If

        Return strMail
    End Function

    ''' <summary>
    ''' Loads the general parameters from the first row of "sp_EB_GenelParamSec". Returns False when
    ''' the call fails or any column read throws. Returns True otherwise, including when no row
    ''' comes back and nothing changes.
    ''' </summary>
    Public Function GenelParametreler() As Boolean
        Dim ds As DataSet
        Dim objParam() As Object
        Dim strParam As String

        strParam = ""
        ReDim objParam(0)
        strParam = ""
        objParam = Nothing

        ' objParam is set to Nothing after the ReDim, so the procedure is called with an empty
        ' name list and no value array.
        ds = WebServisIslem(0, "sp_EB_GenelParamSec", strParam, objParam)

        If Not ds Is Nothing Then
            If ds.Tables(0).Rows.Count > 0 Then
                Try
                    pstrGnParMailFromAdmin = DegerGetir(ds.Tables(0).Rows(0)("MAIL FROM"))
                    pstrGnParMailFromInfo = DegerGetir(ds.Tables(0).Rows(0)("MAIL FROM OUT"))
                    Dim strUretimMail As String = DegerGetir(ds.Tables(0).Rows(0)("URETIM MAIL"))
                    ' Each mail list is split on ";" only when its column is non-empty. An empty
                    ' column leaves the previous array in place.
                    If strUretimMail <> "" Then
                        pstrGnParUretimMail = strUretimMail.Split(";")
                    End If
                    Dim strDepoMail As String = DegerGetir(ds.Tables(0).Rows(0)("DEPO MAIL"))
                    If strDepoMail <> "" Then
                        pstrGnParDepoMail = strDepoMail.Split(";")
                    End If
                    pstrGnParDepoSevkNeden = DegerGetir(ds.Tables(0).Rows(0)("DEPO SEVK NEDEN"))
                    Dim strDepoSevkMail As String = DegerGetir(ds.Tables(0).Rows(0)("DEPO SEVK NEDEN MAIL"))
                    If strDepoSevkMail <> "" Then
                        pstrGnParDepoSevkNedenMail = strDepoSevkMail.Split(";")
                    End If
                    Dim strDepoOnayMail As String = DegerGetir(ds.Tables(0).Rows(0)("DEPO ONAY MAIL"))
                    If strDepoOnayMail <> "" Then
                        pstrGnParDepoSevkOnayMail = strDepoOnayMail.Split(";")
                    End If
                    pstrGnParDepoOnayKaynak = DegerGetir(ds.Tables(0).Rows(0)("DEPO ONAY KAYNAK"))
                    pstrGnParDepoOnayHedef = DegerGetir(ds.Tables(0).Rows(0)("DEPO ONAY HEDEF"))
                    pstrGnParDepoOnayTeslim = DegerGetir(ds.Tables(0).Rows(0)("DEPO ONAY TESLIM"))
                    pstrGnParSiparisAracDurumMail = DegerGetir(ds.Tables(0).Rows(0)("SIPARIS ARAC DURUM"))
                    pstrGnParSiparisYetkiliMail = DegerGetir(ds.Tables(0).Rows(0)("SIPARIS YETKILI MAIL"))
                    ' These four columns are assigned without DegerGetir, so a DBNull or
                    ' unconvertible value throws and the method returns False. Fields set above
                    ' keep their new values, so a failed load can leave the parameters partly
                    ' updated.
                    pdGnParTarihLimit = ds.Tables(0).Rows(0)("TARIH LIMIT")
                    pblnGnParUretimSilebilir = ds.Tables(0).Rows(0)("URETIM SILEBILIR")
                    pintGnParSiparisDepo = ds.Tables(0).Rows(0)("SIPARIS DEFAULT DEPO")
                    pintGnParSipKarsilamaDepo = ds.Tables(0).Rows(0)("SIPARIS KARSILANAN DEPO")
                Catch ex As Exception
                    Return False
                End Try

            End If
            Return True
        Else
            Return False

        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns the raw DataSet for the depot and source flag, or Nothing when WebServisIslem fails,
    ''' so the caller must test for Nothing.
    ''' </summary>
    Public Function DepoOnayParametreler(ByVal intDepoNo As Integer, ByVal blnKaynakmi As Boolean) As DataSet
        Dim ds As DataSet
        Dim objParam(1) As Object
        Dim strParam As String

        strParam = ""
        strParam = "@DEPONO|@KAYNAKMI"
        objParam(0) = intDepoNo
        objParam(1) = blnKaynakmi

        ds = WebServisIslem(0, "sp_EB_DepoOnayParamSec", strParam, objParam)

        Return ds
    End Function

    ''' <summary>
    ''' Copies the current user's settings from the first row of "sp_EB_KullaniciParamSec" into the
    ''' pstrParam, pblnParam and pbytParam fields. A failed call returns False. An empty result
    ''' returns True and leaves every default as it was.
    ''' </summary>
    Public Function KullaniciParametreAl() As Boolean
        Dim ds As DataSet
        Dim objParam(0) As Object
        Dim strParam As String

        strParam = ""
        strParam = strParam & "@USERNO"
        objParam(0) = pintUserNo

        ds = WebServisIslem(0, "sp_EB_KullaniciParamSec", strParam, objParam)

        If Not ds Is Nothing Then
            If ds.Tables(0).Rows.Count > 0 Then
                Try
                    With ds.Tables(0).Rows(0)
                        pstrParamCurrentPrinter = DegerGetir(.Item("YAZICI"))
                        pstrParamKaynakDepo = DegerGetir(.Item("KAYNAK DEPO"))
                        pstrParamHedefDepo = DegerGetir(.Item("HEDEF DEPO"))
                        pstrParamSevkDepo = DegerGetir(.Item("SEVK DEPO"))
                        pstrParamCikisDepo = DegerGetir(.Item("CIKIS DEPO"))
                        pstrParamCalistigiDepo = DegerGetir(.Item("CALISTIGI DEPO"))
                        pstrParamSipDepo = DegerGetir(.Item("SIPARIS DEPO"))
                        ' Boolean and Byte columns are assigned directly. A DBNull in any of them
                        ' throws and the method returns False, with the fields above already
                        ' overwritten.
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
                    End With
                Catch ex As Exception
                    Return False
                End Try
            End If
            Return True
        Else
            Return False

        End If
        Return False

    End Function

    ''' <summary>
    ''' Logs a user action, with database, year, IP, device and program name, through WebServisIslem
    ''' in write mode. Returns True only when the first cell of the first returned row is 0, and
    ''' False when the call fails. When pintUserNo is 0, nothing is sent and the Boolean default,
    ''' False, comes back.
    ''' </summary>
    Public Function KullaniciHareketGuncelle(ByVal intAction As Integer) As Boolean
        Dim ds As DataSet
        Dim objParam() As Object
        Dim strParam As String

        ' Comparing with Nothing compares with Integer's default value, 0.
        If Not pintUserNo = Nothing Then

            strParam = "@USERNO|@ACTION|@DB|@YEAR|@IP|@DEVICE|@PROGRAM"

            ReDim objParam(6)
            objParam(0) = pintUserNo
            objParam(1) = intAction
            objParam(2) = pstrDb
            ' CInt throws when pstrYil is empty or not a whole number. There is no Try here, so
            ' the exception reaches the caller.
            objParam(3) = CInt(pstrYil)
            objParam(4) = pstrIP
            objParam(5) = pstrDeviceName
            objParam(6) = pstrProgramName

            ds = WebServisIslem(1, "sp_EB_KullaniciHareketleri", strParam, objParam)

            If ds Is Nothing Then Return False

            If ds.Tables(0).Rows(0)(0) = 0 Then
                Return True
            Else
                Return False
            End If

        End If

    End Function

    ''' <summary>
    ''' Stores the device's host name and the first address that DNS returns for it. Any failure,
    ''' including an empty address list, returns False and leaves pstrIP as it was.
    ''' </summary>
    Public Function CihazBilgileriAl() As Boolean
        Try
            pstrDeviceName = System.Net.Dns.GetHostName()
            Dim iphe As System.Net.IPHostEntry = System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName())

            Dim ipa() As System.Net.IPAddress = iphe.AddressList
            ' Only the first entry of the address list is kept. A device with several addresses
            ' reports whichever one DNS lists first.
            pstrIP = ipa(0).ToString()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function


#End Region '----------------------------

#Region " WebServis "

    ''' <summary>
    ''' Single entry point for stored-procedure calls. bytTur 0 reads through Kayit_Oku and any
    ''' other value writes through Kayit_EkleGuncelleSil; both get the procedure name, the
    ''' "|"-joined names and the value array. Returns the DataSet, or Nothing after a message has
    ''' been shown, so callers test for Nothing instead of catching exceptions.
    ''' </summary>
    Public Function WebServisIslem(ByVal bytTur As Byte, ByVal strSpName As String, ByVal strParamName As String, ByVal objParam() As Object) As DataSet

        Dim ds As DataSet

        Try
            If bytTur = 0 Then

                ds = FenbedorWebService.Kayit_Oku(strSpName, strParamName, objParam)

            Else

                ds = FenbedorWebService.Kayit_EkleGuncelleSil(strSpName, strParamName, objParam)
            End If


            ' A Nothing result is reported as a query error and is not retried. Only an exception
            ' leads to the failover below.
            If ds Is Nothing Then
                frmStatusMessage.Hide()
                Cursor.Current = Cursors.Default
                MsgBox("Sorgu hatası!" & vbCrLf & strSpName, MsgBoxStyle.Exclamation, "UYARI")
                Return Nothing
            Else
                Return ds
            End If

        Catch exc As Exception
            ' The failover used throughout the module. When a second URL exists, pintEWS is
            ' toggled, WebServiceTanimla rebuilds the proxy on the other address and the same call
            ' is repeated once. A second exception is final, and the switched address stays in
            ' effect for all later calls.
            If Not pstrURL2 = "" Then
                Select Case pintEWS
                    Case 1
                        pintEWS = 2
                    Case 2
                        pintEWS = 1
                End Select
                WebServiceTanimla()
                Try
                    If bytTur = 0 Then

                        ds = FenbedorWebService.Kayit_Oku(strSpName, strParamName, objParam)

                    Else

                        ds = FenbedorWebService.Kayit_EkleGuncelleSil(strSpName, strParamName, objParam)
                    End If

                    If ds Is Nothing Then
                        frmStatusMessage.Hide()
                        Cursor.Current = Cursors.Default
                        MsgBox("Sorgu hatası!" & vbCrLf & strSpName, MsgBoxStyle.Exclamation, "UYARI")
                        Return Nothing
                    Else
                        Return ds
                    End If
                Catch ex As Exception
                    frmStatusMessage.Hide()
                    Cursor.Current = Cursors.Default
                    ' The inner exception's text, when present, is added to the message together
                    ' with the procedure name.
                    If Not ex.InnerException Is Nothing Then
                        MsgBox("Sunucuya ulaşılamadı!" & vbCrLf & strSpName & vbCrLf & ex.InnerException.Message, MsgBoxStyle.Exclamation, "UYARI")
                    Else
                        MsgBox("Sunucuya ulaşılamadı!" & vbCrLf & strSpName, MsgBoxStyle.Exclamation, "UYARI")
                    End If
                    Return Nothing
                End Try
            Else
                frmStatusMessage.Hide()
                Cursor.Current = Cursors.Default
                If Not exc.InnerException Is Nothing Then
                    MsgBox("Sunucuya ulaşılamadı!" & vbCrLf & strSpName & vbCrLf & exc.InnerException.Message, MsgBoxStyle.Exclamation, "UYARI")
                Else
                    MsgBox("Sunucuya ulaşılamadı!" & vbCrLf & strSpName, MsgBoxStyle.Exclamation, "UYARI")
                End If
                Return Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns the server's clock and tries the other address once on failure. If both fail, a
    ''' message is shown and Nothing is returned, which for Date is its default value.
    ''' </summary>
    Public Function ServerTarihi() As Date
        Try
            Return FenbedorWebService.ServerSaati()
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
                    Return FenbedorWebService.ServerSaati()
                Catch ex As Exception
                    MsgBox("Sunucuya ulaşılamadı.", MsgBoxStyle.Exclamation, "ServerTarihi")
                    Return Nothing
                End Try
            Else
                MsgBox("Sunucuya ulaşılamadı.", MsgBoxStyle.Exclamation, "ServerTarihi")
                Return Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Passes both DataSets and the fixed procedure name "sp_EB_StokHarMikroEkle_3" to the service
    ''' and returns its reply unchanged. When neither attempt succeeds, it shows a message and
    ''' returns "Hata".
    ''' </summary>
    Public Function DepoSevkTeslimAl(ByVal dsStokHar As DataSet, ByVal dsFlag As DataSet) As String
        Dim strResult As String = ""
        Try
            strResult = FenbedorWebService.DepoSevkTeslimAl_1("sp_EB_StokHarMikroEkle_3", dsStokHar, dsFlag)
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
                    strResult = FenbedorWebService.DepoSevkTeslimAl_1("sp_EB_StokHarMikroEkle_3", dsStokHar, dsFlag)
                    Return strResult
                Catch ex As Exception
                    frmStatusMessage.Hide()
                    Cursor.Current = Cursors.Default
                    MsgBox("Sunucuya ulaşılamadı.", MsgBoxStyle.Exclamation, "DepoSevkTeslimAl")
                    Return "Hata"
                End Try
            Else
                frmStatusMessage.Hide()
                Cursor.Current = Cursors.Default
                MsgBox("Sunucuya ulaşılamadı.", MsgBoxStyle.Exclamation, "DepoSevkTeslimAl")
                Return "Hata"
            End If
        End Try

        Return strResult

    End Function

    ''' <summary>
    ''' Forwards dsDurum to the service method of the same name and returns its reply as it is.
    ''' After the one-retry failover fails, or with no second address, it shows a message and
    ''' returns "Hata".
    ''' </summary>
    Public Function SiparisAracDurumGuncelle(ByVal dsDurum As DataSet) As String

        Dim strResult As String = ""
        Try
            strResult = FenbedorWebService.SiparisAracDurumGuncelle(dsDurum)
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
                    strResult = FenbedorWebService.SiparisAracDurumGuncelle(dsDurum)
                    Return strResult
                Catch ex As Exception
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

        Return strResult

    End Function

    ''' <summary>
    ''' Same pattern as SiparisAracDurumGuncelle for its own DataSet: the reply is passed back
    ''' unchanged, and "Hata" marks that no server answered.
    ''' </summary>
    Public Function SiparisDurumGuncelle(ByVal dsDurum As DataSet) As String

        Dim strResult As String = ""
        Try
            strResult = FenbedorWebService.SiparisDurumGuncelle(dsDurum)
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
                    strResult = FenbedorWebService.SiparisDurumGuncelle(dsDurum)
                    Return strResult
                Catch ex As Exception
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

        Return strResult

    End Function

    ''' <summary>
    ''' Forwards two DataSets with series, number and user number. The user number is taken from the
    ''' argument, not from pintUserNo, and the return follows the reply-or-"Hata" rule.
    ''' </summary>
    Public Function IrsaliyeSiparisGuncelle(ByVal dsIrsMiktar As DataSet, ByVal dsDepo As DataSet, ByVal strSipSeri As String, ByVal intSipNo As Integer, ByVal intUserNo As Integer) As String

        Dim strResult As String = ""
        Try
            strResult = FenbedorWebService.IrsaliyeSiparisGuncelle(dsIrsMiktar, dsDepo, strSipSeri, intSipNo, intUserNo)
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
                    strResult = FenbedorWebService.IrsaliyeSiparisGuncelle(dsIrsMiktar, dsDepo, strSipSeri, intSipNo, intUserNo)
                    Return strResult
                Catch ex As Exception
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

        Return strResult

    End Function

    ''' <summary>
    ''' Sends mail through the service. It returns False without calling when strFrom is "" or strTo
    ''' is Nothing, which is the case for a GenelParametreler list whose column was empty. Success
    ''' means only that no exception was thrown. Failures show no message; they only hide the status
    ''' form and restore the cursor.
    ''' </summary>
    Public Function MailGonder(ByVal strFrom As String, ByVal strTo() As String, ByVal strSubject As String, ByVal strMessage As String, ByVal fileList As String()) As Boolean

        If strFrom = "" Or strTo Is Nothing Then
            Return False
        End If

        Try
            FenbedorWebService.MailGonder(strFrom, strTo, strSubject, strMessage, fileList)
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
                    FenbedorWebService.MailGonder(strFrom, strTo, strSubject, strMessage, fileList)
                    Return True
                Catch ex As Exception
                    frmStatusMessage.Hide()
                    Cursor.Current = Cursors.Default
                    Return False
                End Try
            Else
                frmStatusMessage.Hide()
                Cursor.Current = Cursors.Default
                Return False
            End If
        End Try
        Return True

    End Function

    ''' <summary>
    ''' Same as MailGonder, but strTo is one String passed through to the service's MailGonder_2.
    ''' </summary>
    Public Function MailGonder_2(ByVal strFrom As String, ByVal strTo As String, ByVal strSubject As String, ByVal strMessage As String, ByVal fileList As String()) As Boolean

        If strFrom = "" Or strTo Is Nothing Then
            Return False
        End If

        Try
            FenbedorWebService.MailGonder_2(strFrom, strTo, strSubject, strMessage, fileList)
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
                    FenbedorWebService.MailGonder_2(strFrom, strTo, strSubject, strMessage, fileList)
                    Return True
                Catch ex As Exception
                    frmStatusMessage.Hide()
                    Cursor.Current = Cursors.Default
                    Return False
                End Try
            Else
                frmStatusMessage.Hide()
                Cursor.Current = Cursors.Default
                Return False
            End If
        End Try
        Return True

    End Function

    ''' <summary>
    ''' Sends a DataTable and report name for printing on CURRENT_PRINTER with intCopy copies. The
    ''' ParamArray values arrive as one array and are forwarded as such. Unlike most wrappers, its
    ''' failure paths reset only the cursor and leave frmStatusMessage as it is.
    ''' </summary>
    Public Function RaporCrystal_1(ByVal dtRapor As DataTable, ByVal strReportName As String, ByVal strParamList As String, ByVal CURRENT_PRINTER As String, ByVal intCopy As Integer, ByVal ParamArray objParam() As Object) As Boolean
        Dim strResult As String = ""
        Try
            strResult = FenbedorWebService.RaporCrystal1(dtRapor, strReportName, strParamList, CURRENT_PRINTER, intCopy, objParam)
            ' An empty reply is treated as success. Any other text is shown as the error and turns
            ' into False.
            If Not strResult = "" Then
                Cursor.Current = Cursors.Default
                MsgBox("Hata! Blok:Yazdır " & vbNewLine & "Mesaj:" & strResult, MsgBoxStyle.Critical, "HATA")
                Return False
            End If

            Return True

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
                    strResult = FenbedorWebService.RaporCrystal1(dtRapor, strReportName, strParamList, CURRENT_PRINTER, intCopy, objParam)
                    If Not strResult = "" Then
                        Cursor.Current = Cursors.Default
                        MsgBox("Hata! Blok:Yazdır " & vbNewLine & "Mesaj:" & strResult, MsgBoxStyle.Critical, "HATA")
                        Return False
                    End If

                    Return True
                Catch ex As Exception
                    Cursor.Current = Cursors.Default
                    MsgBox("Hata! Blok:Yazdır " & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
                    Return False
                End Try
            Else
                Cursor.Current = Cursors.Default
                MsgBox("Hata! Blok:Yazdır " & vbNewLine & "Mesaj:" & exc.Message, MsgBoxStyle.Critical, "HATA")
                Return False
            End If
        End Try

    End Function

    ''' <summary>
    ''' Same as RaporCrystal_1, but without a DataTable; it calls the service's RaporCrystal_2 and
    ''' uses the same empty-reply-means-success rule.
    ''' </summary>
    Public Function RaporCrystal_2(ByVal strReportName As String, ByVal strParamList As String, ByVal CURRENT_PRINTER As String, ByVal intCopy As Integer, ByVal ParamArray objParam() As Object) As Boolean
        Dim strResult As String = ""
        Try
            strResult = FenbedorWebService.RaporCrystal_2(strReportName, strParamList, CURRENT_PRINTER, intCopy, objParam)
            If Not strResult = "" Then
                Cursor.Current = Cursors.Default
                MsgBox("Hata! Blok:Yazdır " & vbNewLine & "Mesaj:" & strResult, MsgBoxStyle.Critical, "HATA")
                Return False
            End If

            Return True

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
                    strResult = FenbedorWebService.RaporCrystal_2(strReportName, strParamList, CURRENT_PRINTER, intCopy, objParam)
                    If Not strResult = "" Then
                        Cursor.Current = Cursors.Default
                        MsgBox("Hata! Blok:Yazdır " & vbNewLine & "Mesaj:" & strResult, MsgBoxStyle.Critical, "HATA")
                        Return False
                    End If

                    Return True
                Catch ex As Exception
                    Cursor.Current = Cursors.Default
                    MsgBox("Hata! Blok:Yazdır " & vbNewLine & "Mesaj:" & ex.Message, MsgBoxStyle.Critical, "HATA")
                    Return False
                End Try
            Else
                Cursor.Current = Cursors.Default
                MsgBox("Hata! Blok:Yazdır " & vbNewLine & "Mesaj:" & exc.Message, MsgBoxStyle.Critical, "HATA")
                Return False
            End If
        End Try
    End Function

    ''' <summary>
    ''' Forwards dsSayim and dsSayimMikro and returns the service's reply unchanged. After the
    ''' one-retry failover fails, it returns "Hata" following a message.
    ''' </summary>
    Public Function SayimEKLKaydet(ByVal dsSayim As DataSet, ByVal dsSayimMikro As DataSet) As String

        Dim strResult As String = ""
        Try
            strResult = FenbedorWebService.SayimEKLKaydet(dsSayim, dsSayimMikro)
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
                    strResult = FenbedorWebService.SayimEKLKaydet(dsSayim, dsSayimMikro)
                    Return strResult
                Catch ex As Exception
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

        Return strResult

    End Function

    ''' <summary>
    ''' The procedure name strSp and the blnEvrakSil flag are passed through untouched. The reply
    ''' comes back as it is, and "Hata" follows a message when no address answers.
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

        Return strResult
    End Function

    ''' <summary>
    ''' Forwards three DataSets and blnTeslimAlinacak to the service's DepoSevkOnayi. It returns the
    ''' reply, or "Hata" when both attempts throw or no second address exists.
    ''' </summary>
    Public Function DepoSevkOnay(ByVal dsStokHar As DataSet, ByVal dsMikroStokHar As DataSet, ByVal dsFlag As DataSet, ByVal blnTeslimAlinacak As Boolean) As String

        Dim strResult As String = ""
        Try
            strResult = FenbedorWebService.DepoSevkOnayi(dsStokHar, dsMikroStokHar, dsFlag, blnTeslimAlinacak)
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
                    strResult = FenbedorWebService.DepoSevkOnayi(dsStokHar, dsMikroStokHar, dsFlag, blnTeslimAlinacak)
                    Return strResult
                Catch ex As Exception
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

        Return strResult

    End Function

    ''' <summary>
    ''' Forwards strSp, dsHar and dsSipRec. The service's string comes back unchanged, and a
    ''' transport failure becomes "Hata" after a message.
    ''' </summary>
    Public Function SiparisIrsaliyeKaydet(ByVal strSp As String, ByVal dsHar As DataSet, ByVal dsSipRec As DataSet) As String

        Dim strResult As String = ""
        Try
            strResult = FenbedorWebService.SiparisIrsaliyeKaydet(strSp, dsHar, dsSipRec)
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
                    strResult = FenbedorWebService.SiparisIrsaliyeKaydet(strSp, dsHar, dsSipRec)
                    Return strResult
                Catch ex As Exception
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

        Return strResult

    End Function

    ''' <summary>
    ''' Four-DataSet call to the service's SiparisIrsaliyeKaydet_2, with the same reply-or-"Hata"
    ''' return rule.
    ''' </summary>
    Public Function SiparisIrsaliyeKaydet_2(ByVal dsDepo As DataSet, ByVal dsHar As DataSet, ByVal dsSipRec As DataSet, ByVal dsSipDurum As DataSet) As String
        Dim strResult As String = ""
        Try
            strResult = FenbedorWebService.SiparisIrsaliyeKaydet_2(dsDepo, dsHar, dsSipRec, dsSipDurum)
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
                    strResult = FenbedorWebService.SiparisIrsaliyeKaydet_2(dsDepo, dsHar, dsSipRec, dsSipDurum)
                    Return strResult
                Catch ex As Exception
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

        Return strResult

    End Function

    ''' <summary>
    ''' Three-DataSet call to SiparisIrsaliyeKaydet_4. Its failure messages append the exception
    ''' text directly after the fixed sentence.
    ''' </summary>
    Public Function SiparisIrsaliyeKaydet_4(ByVal dsDepo As DataSet, ByVal dsHar As DataSet, ByVal dsSipDurum As DataSet) As String
        Dim strResult As String = ""
        Try
            strResult = FenbedorWebService.SiparisIrsaliyeKaydet_4(dsDepo, dsHar, dsSipDurum)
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
                    strResult = FenbedorWebService.SiparisIrsaliyeKaydet_4(dsDepo, dsHar, dsSipDurum)
                    Return strResult
                Catch ex As Exception
                    frmStatusMessage.Hide()
                    Cursor.Current = Cursors.Default
                    MsgBox("Sunucuya ulaşılamadı." & ex.Message, MsgBoxStyle.Exclamation, "SiparisIrsaliyeKaydet_4")
                    Return "Hata"
                End Try
            Else
                frmStatusMessage.Hide()
                Cursor.Current = Cursors.Default
                MsgBox("Sunucuya ulaşılamadı." & exc.Message, MsgBoxStyle.Exclamation, "SiparisIrsaliyeKaydet_4")
                Return "Hata"
            End If
        End Try

        Return strResult

    End Function

    ''' <summary>
    ''' Forwards dsDepoFisSil and dsSipDurum to SiparisIrsaliyeSil_1. Failure messages include the
    ''' exception text, and "Hata" is returned.
    ''' </summary>
    Public Function SiparisIrsaliyeSil_1(ByVal dsDepoFisSil As DataSet, ByVal dsSipDurum As DataSet) As String
        Dim strResult As String = ""
        Try
            strResult = FenbedorWebService.SiparisIrsaliyeSil_1(dsDepoFisSil, dsSipDurum)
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
                    strResult = FenbedorWebService.SiparisIrsaliyeSil_1(dsDepoFisSil, dsSipDurum)
                    Return strResult
                Catch ex As Exception
                    frmStatusMessage.Hide()
                    Cursor.Current = Cursors.Default
                    MsgBox("Sunucuya ulaşılamadı." & ex.Message, MsgBoxStyle.Exclamation, "SiparisIrsaliyeKaydet_4")
                    Return "Hata"
                End Try
            Else
                frmStatusMessage.Hide()
                Cursor.Current = Cursors.Default
                MsgBox("Sunucuya ulaşılamadı." & exc.Message, MsgBoxStyle.Exclamation, "SiparisIrsaliyeKaydet_4")
                Return "Hata"
            End If
        End Try

        Return strResult
    End Function

    ''' <summary>
    ''' Two-DataSet call to the service's SiparisIrsaliyeSil. It returns the reply, or "Hata" after
    ''' a plain message.
    ''' </summary>
    Public Function SiparisIrsaliyeSil(ByVal dsHar As DataSet, ByVal dsSip As DataSet) As String
        Dim strResult As String = ""
        Try
            strResult = FenbedorWebService.SiparisIrsaliyeSil(dsHar, dsSip)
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
                    strResult = FenbedorWebService.SiparisIrsaliyeSil(dsHar, dsSip)
                    Return strResult
                Catch ex As Exception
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

        Return strResult
    End Function

    ''' <summary>
    ''' Forwards dsTarih and dsSipDurum to SiparisIrsaliyeBitir and follows the reply-or-"Hata"
    ''' rule.
    ''' </summary>
    Public Function SiparisIrsaliyeBitir(ByVal dsTarih As DataSet, ByVal dsSipDurum As DataSet) As String
        Dim strResult As String = ""
        Try
            strResult = FenbedorWebService.SiparisIrsaliyeBitir(dsTarih, dsSipDurum)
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
                    strResult = FenbedorWebService.SiparisIrsaliyeBitir(dsTarih, dsSipDurum)
                    Return strResult
                Catch ex As Exception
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

        Return strResult
    End Function

    ''' <summary>
    ''' Single-DataSet call to SiparisIrsaliyeTarihGuncelle that returns the reply, or "Hata" after
    ''' a message.
    ''' </summary>
    Public Function SiparisIrsaliyeTarihGuncelle(ByVal dsTarih As DataSet) As String
        Dim strResult As String = ""
        Try
            strResult = FenbedorWebService.SiparisIrsaliyeTarihGuncelle(dsTarih)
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
                    strResult = FenbedorWebService.SiparisIrsaliyeTarihGuncelle(dsTarih)
                    Return strResult
                Catch ex As Exception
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

        Return strResult
    End Function

    ''' <summary>
    ''' Forwards four DataSets to the service method of the same name and follows the
    ''' reply-or-"Hata" rule.
    ''' </summary>
    Public Function SiparisIrsaliyeSilSatirBazinda(ByVal dsDepo As DataSet, ByVal dsHar As DataSet, ByVal dsSip As DataSet, ByVal dsSipDurum As DataSet) As String
        Dim strResult As String = ""
        Try
            strResult = FenbedorWebService.SiparisIrsaliyeSilSatirBazinda(dsDepo, dsHar, dsSip, dsSipDurum)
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
                    strResult = FenbedorWebService.SiparisIrsaliyeSilSatirBazinda(dsDepo, dsHar, dsSip, dsSipDurum)
                    Return strResult
                Catch ex As Exception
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

        Return strResult
    End Function

    ''' <summary>
    ''' blnSil is forwarded unchanged. Failure messages append the exception text, and the return is
    ''' the reply or "Hata".
    ''' </summary>
    Public Function IrsaliyeKaydet(ByVal dsHar As DataSet, ByVal dsSip As DataSet, ByVal blnSil As Boolean) As String
        Dim strResult As String = ""
        Try
            strResult = FenbedorWebService.IrsaliyeKaydet(dsHar, dsSip, blnSil)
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
                    strResult = FenbedorWebService.IrsaliyeKaydet(dsHar, dsSip, blnSil)
                    Return strResult
                Catch ex As Exception
                    frmStatusMessage.Hide()
                    Cursor.Current = Cursors.Default
                    MsgBox("Sunucuya ulaşılamadı." & ex.Message, MsgBoxStyle.Exclamation, "IrsaliyeKaydet")
                    Return "Hata"
                End Try
            Else
                frmStatusMessage.Hide()
                Cursor.Current = Cursors.Default
                MsgBox("Sunucuya ulaşılamadı." & exc.Message, MsgBoxStyle.Exclamation, "IrsaliyeKaydet")
                Return "Hata"
            End If
        End Try

        Return strResult
    End Function

    ''' <summary>
    ''' Calls the service's Uretim_1 with four DataSets and returns its reply, or "Hata" when no
    ''' address answers.
    ''' </summary>
    Public Function Uretim(ByVal dsIsEmri As DataSet, ByVal dsStokHar As DataSet, ByVal dsIsEmriHar As DataSet, ByVal dsMuhFis As DataSet) As String

        Dim strResult As String = ""
        Try
            strResult = FenbedorWebService.Uretim_1(dsIsEmri, dsStokHar, dsIsEmriHar, dsMuhFis)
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
                    strResult = FenbedorWebService.Uretim_1(dsIsEmri, dsStokHar, dsIsEmriHar, dsMuhFis)
                    Return strResult
                Catch ex As Exception
                    frmStatusMessage.Hide()
                    Cursor.Current = Cursors.Default
                    MsgBox("Sunucuya ulaşılamadı.", MsgBoxStyle.Exclamation, "Uretim")
                    Return "Hata"
                End Try
            Else
                frmStatusMessage.Hide()
                Cursor.Current = Cursors.Default
                ' Only this branch adds the exception and inner-exception text. The retry failure
                ' above shows the plain sentence.
                If Not exc.InnerException Is Nothing Then
                    MsgBox("Sunucuya ulaşılamadı." & exc.Message & vbCrLf & exc.InnerException.Message, MsgBoxStyle.Exclamation, "Uretim")
                Else
                    MsgBox("Sunucuya ulaşılamadı." & exc.Message, MsgBoxStyle.Exclamation, "Uretim")
                End If
                Return "Hata"
            End If
        End Try

        Return strResult

    End Function

    ''' <summary>
    ''' Has no failover: there is one attempt on the current address. A failure shows the exception
    ''' text and returns "*" instead of "Hata", so callers must check for that marker.
    ''' </summary>
    Public Function Uretim_2(ByVal dsListe As DataSet, ByVal dsIsEmri As DataSet, ByVal dsStokHar As DataSet, ByVal dsIsEmriHar As DataSet, ByVal dsMuhFis As DataSet, ByVal intFirmaNo As Integer, ByVal strYil As String, ByVal intUserNo As Integer, ByVal strIsEmriKodu As String, ByVal strUrunMuhGrpKod As String, ByVal strYeniUrunKodu As String, ByVal strYeniUrunAdi As String, ByVal dblYeniUrunMiktar As Double, ByVal intYeniSevkDepo As Integer, ByVal dYeniTarih As Date, ByVal strEskiUrunKodu As String, ByVal strEskiUrunAdi As String, ByVal dblEskiUrunMiktar As Double, ByVal intEskiSevkDepo As Integer, ByVal dEskiTarih As Date, ByVal strUrunMuhKod As String) As String

        Dim strResult As String = ""
        Try
            strResult = FenbedorWebService.Uretim_2(dsListe, dsIsEmri, dsStokHar, dsIsEmriHar, dsMuhFis, intFirmaNo, strYil, intUserNo, strIsEmriKodu, strUrunMuhGrpKod, strYeniUrunKodu, strYeniUrunAdi, dblYeniUrunMiktar, intYeniSevkDepo, dYeniTarih, strEskiUrunKodu, strEskiUrunAdi, dblEskiUrunMiktar, intEskiSevkDepo, dEskiTarih, strUrunMuhKod)
        Catch exc As Exception
            frmStatusMessage.Hide()
            Cursor.Current = Cursors.Default
            MsgBox("Sunucuya ulaşılamadı." & exc.Message, MsgBoxStyle.Exclamation, "Uretim")
            Return "*"
        End Try

        Return strResult

    End Function

    ''' <summary>
    ''' Forwards strSeri, intEvrakNo and two DataSets to the service's UrunBozma and returns its
    ''' reply, or "Hata" after a message.
    ''' </summary>
    Public Function UrunBozma(ByVal strSeri As String, ByVal intEvrakNo As Integer, ByVal dsStokHar As DataSet, ByVal dsMuhFis As DataSet) As String

        Dim strResult As String = ""
        Try
            strResult = FenbedorWebService.UrunBozma(strSeri, intEvrakNo, dsStokHar, dsMuhFis)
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
                    strResult = FenbedorWebService.UrunBozma(strSeri, intEvrakNo, dsStokHar, dsMuhFis)
                    Return strResult
                Catch ex As Exception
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

        Return strResult

    End Function

    ''' <summary>
    ''' Logs a document action through WebServisIslem in write mode. Exceptions raised in this
    ''' method are swallowed, but WebServisIslem still shows its own messages when no server can be
    ''' reached.
    ''' </summary>
    Public Sub EvrakHareketleri(ByVal intEvrakTipi As Integer, ByVal intIslemTipi As Integer, ByVal strEvrakNo As String, ByVal strMikroEvrakNo As String, ByVal strMikroEvrakSeri As String, ByVal strAciklama As String)
        Try
            Dim ds As DataSet
            Dim objParam(6) As Object
            Dim strParam As String

            strParam = "@EVRAKTIPI|@ISLEMTIPI|@USERNO|@EVRAKNO|@MIKROEVRAKNO|@MIKROEVRAKSERI|@ACIKLAMA"

            objParam(0) = intEvrakTipi
            objParam(1) = intIslemTipi
            objParam(2) = pintUserNo
            objParam(3) = strEvrakNo
            objParam(4) = strMikroEvrakNo
            objParam(5) = strMikroEvrakSeri
            objParam(6) = strAciklama


            ds = WebServisIslem(1, "sp_EB_EvrakHareketleri", strParam, objParam)
        Catch exc As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Uses the rows of "sp_EB_StokDepodakiMiktar_4" for a stock item, depot and dYeniTarih to
    ''' decide whether dblKontrolMiktar fits. dblKayitliMiktar is added back from the row whose
    ''' TARIH equals dEskiTarih onward, and every row's adjusted MIKTAR must stay at or above
    ''' dblKontrolMiktar. blnUyar controls whether refusals are shown, and blnGirisIptal selects the
    ''' wording.
    ''' </summary>
    Public Function DepodakiMiktarKontrol(ByVal blnUyar As Boolean, ByVal blnGirisIptal As Boolean, ByVal strStokKodu As String, ByVal strStokAdi As String, ByVal intDepo As Integer, ByVal dYeniTarih As Date, ByVal dEskiTarih As Date, ByVal dblKontrolMiktar As Double, ByVal dblKayitliMiktar As Double) As Boolean

        Dim ds As DataSet
        Dim objParam(2) As Object

        objParam(0) = strStokKodu
        objParam(1) = intDepo
        objParam(2) = dYeniTarih

        Dim dblFark As Double = 0
        Dim blnTarihBulundu As Boolean = False
        Dim blnMiktarBulundu As Boolean = False

        ds = WebServisIslem(0, "sp_EB_StokDepodakiMiktar_4", "@STOKKODU|@DEPO|@TARIH", objParam)

        If Not ds Is Nothing Then

            ' With a positive control quantity, a negative first row is refused outright. When
            ' dblKontrolMiktar is 0 or less, the negative-row tests are skipped, but the
            ' comparisons against it still run.
            If Not dblKontrolMiktar <= 0 AndAlso ds.Tables(0).Rows(0)("MIKTAR") < 0 Then
                Cursor.Current = Cursors.Default
                If blnUyar Then
                    MsgBox(String.Format("{0} için depo eksi seviyede! İşlem kabul edilmedi!", strStokAdi), MsgBoxStyle.Information, "BİLGİ")
                End If
                Return False
            End If

            ' If the first row carries dEskiTarih, the registered quantity is added back to it
            ' before the comparison, and the flag makes every later row receive the same addition.
            ' Example: MIKTAR 8, dblKayitliMiktar 5 and control 12 give 13, which passes.
            If ds.Tables(0).Rows(0)("TARIH") = dEskiTarih Then
                blnTarihBulundu = True
                ds.Tables(0).Rows(0)("MIKTAR") += dblKayitliMiktar
                If ds.Tables(0).Rows(0)("MIKTAR") >= dblKontrolMiktar Then
                    blnMiktarBulundu = True
                Else
                    If blnUyar Then
                        Cursor.Current = Cursors.Default
                        If blnGirisIptal Then
                            MsgBox(String.Format("{0} için depo eksi seviyeye düşmektedir! İşlem kabul edilmedi!", strStokAdi), MsgBoxStyle.Information, "BİLGİ")
                        Else
                            MsgBox(String.Format("Depoda yeterli {0} bulunmuyor!", strStokAdi), MsgBoxStyle.Information, "BİLGİ")
                        End If
                    End If
                    Return False
                End If
            ElseIf ds.Tables(0).Rows(0)("MIKTAR") >= dblKontrolMiktar Then
                blnMiktarBulundu = True
            Else
                If blnUyar Then
                    Cursor.Current = Cursors.Default
                    If blnGirisIptal Then
                        MsgBox(String.Format("{0} için depo eksi seviyeye düşmektedir! İşlem kabul edilmedi!", strStokAdi), MsgBoxStyle.Information, "BİLGİ")
                    Else
                        MsgBox(String.Format("Depoda yeterli {0} bulunmuyor!", strStokAdi), MsgBoxStyle.Information, "BİLGİ")
                    End If
                End If
                Return False
            End If

            ' dblFark starts as the first row minus the control quantity. The loop changes only
            ' the rows of this local DataSet, never the server data.
            If blnMiktarBulundu Then
                dblFark = ds.Tables(0).Rows(0)("MIKTAR") - dblKontrolMiktar
                Dim inx As Integer
                ' Rows before the one with dEskiTarih are used as returned. From that row on, each
                ' row gets dblKayitliMiktar added, and the addition stays in the row, so the next
                ' difference uses adjusted values.
                For inx = 1 To ds.Tables(0).Rows.Count - 1
                    If Not blnTarihBulundu Then
                        If ds.Tables(0).Rows(inx)("TARIH") = dEskiTarih Then
                            blnTarihBulundu = True
                            ds.Tables(0).Rows(inx)("MIKTAR") += dblKayitliMiktar
                        End If
                    Else
                        ds.Tables(0).Rows(inx)("MIKTAR") += dblKayitliMiktar
                    End If
                    If Not dblKontrolMiktar <= 0 AndAlso ds.Tables(0).Rows(inx)("MIKTAR") < 0 Then
                        Cursor.Current = Cursors.Default
                        If blnUyar Then MsgBox(String.Format("{0} için depo eksi seviyeye düşmektedir! İşlem kabul edilmedi!", strStokAdi), MsgBoxStyle.Information, "BİLGİ")
                        Return False
                    End If

                    ' Subtracting each drop between consecutive rows telescopes, so dblFark always
                    ' equals the current row's adjusted MIKTAR minus dblKontrolMiktar. With
                    ' control 10 and rows 50, 45, 30, dblFark goes 40, 35, 20 and all rows pass. A
                    ' last row of 5 would give -5 and be refused.
                    dblFark = dblFark - (ds.Tables(0).Rows(inx - 1)("MIKTAR") - ds.Tables(0).Rows(inx)("MIKTAR"))
                    If dblFark < 0 Then
                        Cursor.Current = Cursors.Default
                        If blnUyar Then MsgBox(String.Format("{0} için depo eksi seviyeye düşmektedir! İşlem kabul edilmedi!", strStokAdi), MsgBoxStyle.Information, "BİLGİ")
                        Return False
                    End If
                Next

                Return True

            End If

        Else
            ' Reached only after WebServisIslem has already shown its own message, so a failed
            ' call shows two messages before returning False.
            Cursor.Current = Cursors.Default
            MsgBox("Sunucuya ulaşılamadı!" & vbCrLf & strStokKodu, MsgBoxStyle.Critical, "UYARI")
        End If

        Return False

    End Function

    ''' <summary>
    ''' Returns every "DEPO NO" from "sp_DepoSecIsimden", called with an empty name, joined with
    ''' commas and wrapped in them. Depots 1 and 4 give ",1,4,". No rows or a failed call give "".
    ''' </summary>
    Public Function TumDepolar() As String
        Dim ds As DataSet
        Dim objParam(0) As Object
        Dim strParam As String

        strParam = "@DEPO"
        objParam(0) = ""

        Dim strResult As String = ""

        ds = WebServisIslem(0, "sp_DepoSecIsimden", strParam, objParam)

        If ds Is Nothing Then Return strResult

        Dim inx As Integer
        For inx = 0 To ds.Tables(0).Rows.Count - 1
            If inx = 0 Then
                strResult = ","
            End If
            strResult += ds.Tables(0).Rows(inx)("DEPO NO") & ","
        Next

        Return strResult
    End Function

    ''' <summary>
    ''' Computes an average unit cost for a stock item from the rows of "sp_EB_StokAnaliz_2", up to
    ''' the last day of dTarih's month, over the given depots. Rows with TIP 0 add quantity and
    ''' "MALIYET ANA" cost. Quantities from other rows accumulate and are removed at the current
    ''' average before the next TIP 0 row. Returns the absolute value of the final average, or 0
    ''' when no rows come back.
    ''' </summary>
    Public Function BirimFiyatHesapla(ByVal strStokKodu As String, ByVal dTarih As Date, ByVal strDepo As String) As Double
        Dim dblResult As Double = -1
        Dim strTarih As String

        ' An empty depot string is replaced by TumDepolar's comma list. If that is also empty, -1
        ' is returned at once, without Math.Abs.
        If strDepo = "" Then
            strDepo = TumDepolar()
        End If
        If strDepo = "" Then
            Return dblResult
        End If

        Dim ds As DataSet
        Dim objParam(2) As Object
        Dim strParam As String

        strParam = ""
        strParam += "@STOKKOD"
        objParam(0) = strStokKodu
        strParam += "|@DEPOSTR"
        objParam(1) = strDepo
        strParam += "|@TARIH"
        ' Sends the last day of dTarih's month as yyyyMMdd, so any day in month 4 gives the year
        ' followed by "0430". February follows DaysInMonth for leap years.
        strTarih = dTarih.Year.ToString + Format(dTarih.Month, "0#") + Format(Date.DaysInMonth(dTarih.Year, dTarih.Month), "0#")
        objParam(2) = strTarih


        dblResult = -1

        ds = WebServisIslem(0, "sp_EB_StokAnaliz_2", strParam, objParam)

        If Not ds Is Nothing Then

            Dim dblBirimFiyat, dblSatis, dblStok, dblMaliyet, dblFark As Double
            Dim inx As Integer
            Dim blnStokNeg As Boolean

            dblBirimFiyat = 0
            dblStok = 0
            dblMaliyet = 0
            dblFark = 0
            dblSatis = 0
            blnStokNeg = False

            For inx = 0 To ds.Tables(0).Rows.Count - 1

                ' Rows whose "sth_cins" is 9 or 15 have their quantity set to 0 in the local
                ' DataSet. With TIP 0 they still add cost but no quantity. With other TIP values
                ' they mark a pending removal of nothing.
                Select Case ds.Tables(0).Rows(inx)("sth_cins")
                    Case (9), (15)
                        ds.Tables(0).Rows(inx)("MIKTAR") = 0.0
                End Select

                dblSatis = ds.Tables(0).Rows(inx)("MIKTAR")

                If ds.Tables(0).Rows(inx)("TIP") = 0 Then

                    ' Before a TIP 0 row is added, the pending quantity is removed at the current
                    ' average, capped at the stock on hand so that dblStok cannot go below zero.
                    ' Example: 10 units costing 100, then 4 out, then 10 units costing 120. The 4
                    ' leave at 10 each, giving 6 units and 60, then 16 units and 180, an average
                    ' of 11.25.
                    If blnStokNeg Then

                        If dblFark >= dblStok Then
                            dblFark = dblStok
                        End If

                        ' With no stock on hand, dblBirimFiyat keeps the previous average, and the
                        ' removal uses that value.
                        If dblStok > 0 Then
                            dblBirimFiyat = dblMaliyet / dblStok
                        End If

                        dblStok -= dblFark
                        dblMaliyet -= dblFark * dblBirimFiyat

                    End If

                    blnStokNeg = False

                    dblMaliyet += ds.Tables(0).Rows(inx)("MALIYET ANA")

                    dblStok += dblSatis
                    dblFark = 0

                Else

                    blnStokNeg = True
                    dblFark += dblSatis

                End If

            Next

            ' Removals after the last TIP 0 row are applied the same way once the loop ends.
            If blnStokNeg Then

                If dblFark >= dblStok Then
                    dblFark = dblStok
                End If

                If dblStok > 0 Then
                    dblBirimFiyat = dblMaliyet / dblStok
                End If

                dblStok -= dblFark
                dblMaliyet -= dblFark * dblBirimFiyat

            End If

            ' With stock remaining, the result is cost over quantity. With none, it falls back to
            ' the last average computed, which is 0 if no removal ever ran.
            If ds.Tables(0).Rows.Count > 0 Then

                If dblStok > 0 Then
                    dblResult = dblMaliyet / dblStok
                Else
                    dblResult = dblBirimFiyat
                End If

                Return Math.Abs(dblResult)
            Else
                Return 0
            End If

        End If

        Return Math.Abs(dblResult)
    End Function

    ''' <summary>
    ''' Looks up an account by code and type and fills strCariAdi, intDvzCinsi and intOpNo from the
    ''' first row through ByRef. An empty result shows a warning and returns False. A failed call
    ''' returns False after WebServisIslem's message and leaves the ByRef values untouched.
    ''' </summary>
    Public Function CariAdiGetir(ByVal strCariKodu As String, ByVal intTip As Integer, ByRef strCariAdi As String, ByRef intDvzCinsi As String, ByRef intOpNo As Integer) As Boolean
        Dim ds As DataSet
        Dim objParam(1) As Object
        Dim strParam As String

        strParam = "@KOD|@TIP"

        objParam(0) = strCariKodu
        objParam(1) = intTip

        ds = WebServisIslem(0, "sp_EB_CariSec_1", strParam, objParam)

        If Not ds Is Nothing Then
            If ds.Tables(0).Rows.Count > 0 Then

                ' These columns are assigned without DegerGetir or a Try, so a DBNull in any of
                ' them raises to the caller.
                strCariAdi = ds.Tables(0).Rows(0)("ISMI")
                intDvzCinsi = ds.Tables(0).Rows(0)("DOVIZ")
                intOpNo = ds.Tables(0).Rows(0)("ODEME PLANI")

            Else

                MsgBox("Cari bulunamadı!", MsgBoxStyle.Exclamation, "UYARI")
                Return False
            End If

            Return True

        Else

            Return False
        End If
    End Function

#End Region

#Region " INI "
    ''' <summary>
    ''' Entry point. With an INI file present, IniDosyaOku decides which form runs; without one,
    ''' frm_Parametre runs.
    ''' </summary>
    Public Sub Main()
        If File.Exists(strIniPath) Then
            IniDosyaOku()
        Else
            Application.Run(New frm_Parametre)
        End If
    End Sub

    ''' <summary>
    ''' Reads URL1 and URL2 from the INI file, points the proxy at URL1 and probes it with
    ''' ServerSaati. A reply starts frm_Main1. Only URL1 is probed here; URL2 matters later, in the
    ''' failover branches.
    ''' </summary>
    Private Sub IniDosyaOku()
        Dim intust As StreamReader = File.OpenText(strIniPath)
        While intust.Peek >= 0
            Dim strgelen As String
            strgelen = intust.ReadLine
            ' Lines are matched on their first four characters, and the value is taken from
            ' character 8 on. This fits the seven-character "URL1 = " prefix that IniDosyaKaydet
            ' writes, so the spacing must stay the same in both places. A later matching line
            ' overrides an earlier one.
            If Mid(strgelen, 1, 4) = "URL1" Then
                pstrURL1 = Mid(strgelen, 8)
            End If
            If Mid(strgelen, 1, 4) = "URL2" Then
                pstrURL2 = Mid(strgelen, 8)
            End If
        End While

        intust.Close()

        ' The URL is set on the existing proxy directly, so the 30-minute timeout from
        ' WebServiceTanimla applies only once that method runs.
        FenbedorWebService.Url = pstrURL1

        Dim blnParametre As Boolean = False
        ' Any exception from the probe, whatever its cause, sends the user to frm_Parametre.
        Try
            FenbedorWebService.ServerSaati()
            blnParametre = True
        Catch ex As Exception
        End Try

        If blnParametre Then
            Application.Run(New frm_Main1)
        Else
            Application.Run(New frm_Parametre)
        End If
    End Sub

    ''' <summary>
    ''' Formats a date as yyyyMMdd with zero-padded month and day. Month 3, day 7 gives the year
    ''' followed by "0307".
    ''' </summary>
    Public Function Tarih(ByVal dtarih As Date) As String
        Dim strtarih As String
        strtarih = dtarih.Year.ToString + Format(dtarih.Month, "0#") + Format(dtarih.Day, "0#")
        Return strtarih
    End Function

    ''' <summary>
    ''' Overwrites the INI file with the two addresses, in the exact "URLn = value" form that
    ''' IniDosyaOku expects.
    ''' </summary>
    Public Sub IniDosyaKaydet(ByVal strURL1 As String, ByVal strURL2 As String)
        Dim ini As StreamWriter
        ini = File.CreateText(strIniPath)
        ini.WriteLine("URL1 = " & strURL1)
        ini.WriteLine("URL2 = " & strURL2)
        ini.Close()
    End Sub
#End Region '--------------------------------
End Module
End Namespace
