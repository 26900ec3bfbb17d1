' Stand-in of the updater program (FENBEDOR_GUNCELLEME.exe) that the server hands out and the terminal starts when
' a newer version exists. The real updater is a separate device program; this one only records, in the program's folder,
' that the program handed over to it, so a run can see the update was started.
Module Updater
    Sub Main()
        IO.File.AppendAllText("\BACKUP\FENBEDOR\FENBEDOR_GUNCELLEME.log", Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & " update started" & Environment.NewLine)
    End Sub
End Module
