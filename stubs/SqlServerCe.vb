' Stand-in for System.Data.SqlServerCe, the device's SQL Server CE database. A working replacement
' that hands on to SQLite (Mono.Data.Sqlite): the .sdf file named in "Data Source=" becomes an SQLite
' file at the same place, and the few T-SQL forms the program uses are put into SQLite's words.
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace System.Data.SqlServerCe
    Public Class SqlCeEngine
        Private ReadOnly mstrConnString As String

        Public Sub New(ByVal strConnString As String)
            mstrConnString = strConnString
        End Sub

        Public Sub CreateDatabase()
            Dim strFile As String = SqlCeConnection.DosyaYolu(mstrConnString)
            If IO.File.Exists(strFile) Then Throw New SqlCeException("The database file already exists: " & strFile)
            SqliteConnection.CreateFile(strFile)
        End Sub
    End Class

    Public Class SqlCeConnection
        Implements IDisposable

        Friend ReadOnly Baglanti As SqliteConnection

        Public Sub New(ByVal strConnString As String)
            ' Only the Data Source key reaches SQLite, so any other key in the string, such as a
            ' Password, is dropped here, while SQL CE applies it when it opens the file.
            Baglanti = New SqliteConnection("Data Source=" & DosyaYolu(strConnString))
        End Sub

        Friend Shared Function DosyaYolu(ByVal strConnString As String) As String
            Dim m As Match = Regex.Match(strConnString, "Data Source\s*=\s*([^;]+)", RegexOptions.IgnoreCase)
            Return m.Groups(1).Value.Trim().Replace("\", "/")
        End Function

        Public ReadOnly Property State As ConnectionState
            Get
                Return Baglanti.State
            End Get
        End Property

        Public Sub Open()
            Try
                Baglanti.Open()
            Catch ex As SqliteException
                Throw New SqlCeException(ex.Message)
            End Try
        End Sub

        Public Sub Close()
            Baglanti.Close()
        End Sub

        Public Function CreateCommand() As SqlCeCommand
            Return New SqlCeCommand("", Me)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Baglanti.Dispose()
        End Sub
    End Class

    Public Class SqlCeCommand
        Implements IDisposable

        Public Property CommandText As String
        Public Property Connection As SqlCeConnection
        Public ReadOnly Property Parameters As New SqlCeParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(ByVal strCommandText As String, ByVal objConnection As SqlCeConnection)
            CommandText = strCommandText
            Connection = objConnection
        End Sub

        ' SQL CE's CREATE TABLE ... int IDENTITY (1, 1) ... PRIMARY KEY is SQLite's INTEGER PRIMARY KEY AUTOINCREMENT.
        ' A date literal 'M.D.YYYY H:M:S' (month first, as SQL CE reads the count screens' dates) becomes 'YYYY-MM-DD HH:MM:SS'.
        Friend Function SqliteKomutu() As SqliteCommand
            Dim strSql As String = Regex.Replace(CommandText, "\bint\s+IDENTITY\s*\(\s*\d+\s*,\s*\d+\s*\)\s*(NOT\s+NULL\s+)?PRIMARY\s+KEY", "INTEGER PRIMARY KEY AUTOINCREMENT", RegexOptions.IgnoreCase)
            strSql = Regex.Replace(strSql, "'(\d{1,2})\.(\d{1,2})\.(\d{4}) (\d{1,2}):(\d{1,2}):(\d{1,2})'",
                Function(m) String.Format("'{0}-{1:00}-{2:00} {3:00}:{4:00}:{5:00}'", m.Groups(3).Value, CInt(m.Groups(1).Value), CInt(m.Groups(2).Value),
                                          CInt(m.Groups(4).Value), CInt(m.Groups(5).Value), CInt(m.Groups(6).Value)))
            Dim cmd As New SqliteCommand(strSql, Connection.Baglanti)
            For Each kv In Parameters.Degerler
                cmd.Parameters.AddWithValue(kv.Key, kv.Value)
            Next
            Return cmd
        End Function

        Public Function ExecuteNonQuery() As Integer
            Try
                Using cmd As SqliteCommand = SqliteKomutu()
                    Return cmd.ExecuteNonQuery()
                End Using
            Catch ex As SqliteException
                Throw New SqlCeException(ex.Message)
            End Try
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class SqlCeParameterCollection
        Friend ReadOnly Degerler As New List(Of KeyValuePair(Of String, Object))

        ''' <summary>
        ''' This returns nothing, while SQL CE's AddWithValue returns the SqlCeParameter it has just
        ''' added.
        ''' </summary>
        Public Sub AddWithValue(ByVal strName As String, ByVal objValue As Object)
            Degerler.Add(New KeyValuePair(Of String, Object)(strName, objValue))
        End Sub
    End Class

    Public Class SqlCeDataAdapter
        Implements IDisposable

        Private ReadOnly mobjCommand As SqlCeCommand

        Public Sub New(ByVal objCommand As SqlCeCommand)
            mobjCommand = objCommand
        End Sub

        Public Function Fill(ByVal ds As DataSet) As Integer
            Try
                Using da As New SqliteDataAdapter(mobjCommand.SqliteKomutu())
                    Return da.Fill(ds)
                End Using
            Catch ex As SqliteException
                Throw New SqlCeException(ex.Message)
            End Try
        End Function

        Public Function Fill(ByVal dt As DataTable) As Integer
            Try
                Using da As New SqliteDataAdapter(mobjCommand.SqliteKomutu())
                    Return da.Fill(dt)
                End Using
            Catch ex As SqliteException
                Throw New SqlCeException(ex.Message)
            End Try
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class SqlCeException
        Inherits Exception

        ''' <summary>
        ''' Only the SQLite error's message is carried over, while SQL CE's exception also offers an
        ''' Errors collection and a NativeError number.
        ''' </summary>
        Public Sub New(ByVal strMessage As String)
            MyBase.New(strMessage)
        End Sub
    End Class
End Namespace
