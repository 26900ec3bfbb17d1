' Counting and stock look-ups (jobs J9-J15, N6): counts kept in the terminal's SQL CE databases (\BACKUP\ERTE2017.sdf and
' \BACKUP\<Firm>2024.sdf, here SQLite files through the SqlServerCe stand-in), sent to the stand-in (count_lines,
' count_results, count_print_lists, output/upload), and the barcode and stock look-ups against the seed.
Imports Mono.Data.Sqlite

Public Class CountingTests

    ' Signs in; the count databases start missing, as on a new device (and the firm's file name as IniDosyaOku sets it).
    Private Function Giris() As frm_Main1
        Dim frm As frm_Main1 = GirisYap()
        mstrSayimFile = GetBackUpDirectory() & "\" & pstrIniFirma & "2024.sdf"
        mstrConnString = String.Format("Data Source= {0}", mstrSayimFile)
        IO.File.Delete(mstrSayimFile)
        IO.File.Delete(GetBackUpDirectory() & "\ERTE2017.sdf")
        Return frm
    End Function

    ' Rows of a query on a count database of the terminal.
    Private Function Yerel(ByVal strDosya As String, ByVal strSql As String) As DataTable
        Using cn As New SqliteConnection("Data Source=" & GetBackUpDirectory().Replace("\", "/") & "/" & strDosya)
            cn.Open()
            Dim dt As New DataTable
            Using da As New SqliteDataAdapter(strSql, cn)
                da.Fill(dt)
            End Using
            Return dt
        End Using
    End Function

    Private Sub Satir(ByVal frm As Form, ByVal strBarkod As String, ByVal strMiktar As String)
        Okut(Kontrol(frm, "txtBarkod"), strBarkod)
        Okut(Kontrol(frm, "txtMiktar"), strMiktar)
    End Sub

    <Fact>
    Public Sub SayimKeepsACountOnTheTerminalThenSendsAndPrintsIt()
        Dim frm As Form = MenudenAc(Giris(), "Sayim")
        CType(Kontrol(frm, "cmbDepo"), ComboBox).SelectedValue = 1
        CType(Kontrol(frm, "TabControl1"), TabControl).SelectedIndex = 1
        Satir(frm, "8690001000011", "5")
        Satir(frm, "8690002000010", "2")        ' PAKET of the same item
        Satir(frm, "8690001000035", "3")
        Satir(frm, "8690001000011", "1")        ' scanned again: added to its line
        Dim dtYerel As DataTable = Yerel("ERTE2017.sdf", "SELECT sym_barkod, sym_miktar, sym_flag FROM SAYIM ORDER BY sym_RECno")
        Assert.Equal({"8690001000011", "8690002000010", "8690001000035"}, dtYerel.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
        Assert.Equal(6.0, CDbl(dtYerel.Rows(0)(1)))

        Tikla(Kontrol(frm, "btnSakla"))
        Console.WriteLine("DEBUG " & String.Join(" / ", Mesajlar) & " lines=" & Sorgu("SELECT COUNT(*) FROM count_lines").Rows(0)(0))
        Assert.Equal("1 no'lu sayım kaydedildi.", Mesajlar.Last())
        Dim dt As DataTable = Sorgu("SELECT item_code, qty, depot_no FROM count_results WHERE doc_no = 1 ORDER BY line_no")
        Assert.Equal({"150.01.001", "150.01.001", "150.02.001"}, dt.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
        Assert.Equal({6.0, 12.0, 3.0}, dt.Rows.Cast(Of DataRow).Select(Function(r) CDbl(r(1))))
        Assert.Equal(3, Sorgu("SELECT * FROM count_lines WHERE doc_no = 1 AND source = 'EKL'").Rows.Count)
        Assert.Equal(1L, Yerel("ERTE2017.sdf", "SELECT MIN(sym_flag) FROM SAYIM").Rows(0)(0))

        Tikla(Kontrol(frm, "btnYazdir"))
        Assert.Contains("RAPOR: rpt_Sayim.rpt", Ciktilar("print").Last())
        Assert.Contains("150.02.001", Ciktilar("print").Last())
        frm.Dispose()
    End Sub

End Class
