' Stand-in for the Jet 4.0 OLE DB provider, which exists only on Windows (Mono's System.Data.OleDb
' classes throw "not supported"). Declared in System.Data.OleDb, these classes are taken over
' Mono's, so the program's own code is unchanged. Each archive (.mdb, .dat) is an SQLite database
' (layout in the *.sql files beside this one) opened through Mono.Data.Sqlite, and only the Jet
' syntax the program's own SQL uses is rewritten: #MM/dd/yyyy [HH:mm]# dates, SELECT TOP n and
' string + concatenation. Only the members the program calls are here.
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Implements IDisposable

        Private ReadOnly _connectionString As String
        Friend ReadOnly Sqlite As SqliteConnection

        Public Sub New(ByVal connectionString As String)
            _connectionString = connectionString
            ' Only the Data Source value is read from the connection string, with backslashes
            ' turned to slashes, and every other keyword, Provider included, is ignored, whereas
            ' OleDb hands the whole string to the provider it names.
            Dim source As Match = Regex.Match(connectionString, "Data Source=([^;]*)", RegexOptions.IgnoreCase)
            Sqlite = New SqliteConnection("Data Source=" & source.Groups(1).Value.Replace("\", "/") & ";Version=3;FailIfMissing=True")
        End Sub

        Public ReadOnly Property ConnectionString() As String
            Get
                Return _connectionString
            End Get
        End Property

        Public Sub Open()
            Sqlite.Open()
        End Sub

        Public Sub Close()
            Sqlite.Close()
        End Sub

        Public Function BeginTransaction() As OleDbTransaction
            Return New OleDbTransaction(Sqlite.BeginTransaction())
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Sqlite.Dispose()
        End Sub

        ''' <summary>
        ''' Rewrites the Jet syntax the program uses into SQLite's, leaving string literals alone.
        ''' </summary>
        Friend Shared Function JetToSqlite(ByVal sql As String) As String
            ' OleDb passes command text to Jet unchanged; here it is rewritten, so SELECT TOP 2
            ' F_A + 'x' FROM T WHERE F_D > #03/05/2021 14:30# becomes SELECT F_A || 'x' FROM T
            ' WHERE F_D > '2021-03-05 14:30:00' LIMIT 2, and a + becomes || only when it is next
            ' to a quoted literal.
            Dim out As New StringBuilder
            Dim i As Integer = 0
            Dim afterString As Boolean = False
            While i < sql.Length
                Dim c As Char = sql(i)
                If c = "'"c Then
                    Dim close As Integer = i + 1
                    While close < sql.Length
                        If sql(close) = "'"c Then
                            If close + 1 < sql.Length AndAlso sql(close + 1) = "'"c Then
                                close += 2
                                Continue While
                            End If
                            Exit While
                        End If
                        close += 1
                    End While
                    out.Append(sql, i, Math.Min(close + 1, sql.Length) - i)
                    i = close + 1
                    afterString = True
                    Continue While
                ElseIf c = "#"c AndAlso sql.IndexOf("#"c, i + 1) > 0 Then
                    Dim close As Integer = sql.IndexOf("#"c, i + 1)
                    Dim d As Date = Date.ParseExact(sql.Substring(i + 1, close - i - 1).Trim, {"MM/dd/yyyy HH:mm", "MM/dd/yyyy"}, CultureInfo.InvariantCulture, DateTimeStyles.None)
                    out.Append("'" & d.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & "'")
                    i = close + 1
                    afterString = False
                    Continue While
                ElseIf c = "+"c AndAlso (afterString OrElse sql.Substring(i + 1).TrimStart().StartsWith("'")) Then
                    out.Append("||")
                ElseIf Not Char.IsWhiteSpace(c) Then
                    out.Append(c)
                    afterString = False
                    i += 1
                    Continue While
                Else
                    out.Append(c)
                End If
                i += 1
            End While
            Dim top As Match = Regex.Match(out.ToString, "^\s*SELECT\s+TOP\s+(\d+)\s+(.*)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If top.Success Then Return "SELECT " & top.Groups(2).Value & " LIMIT " & top.Groups(1).Value
            Return out.ToString
        End Function

    End Class

    Public Class OleDbTransaction
        Implements IDisposable

        Friend ReadOnly Sqlite As SqliteTransaction

        Friend Sub New(ByVal transaction As SqliteTransaction)
            Sqlite = transaction
        End Sub

        Public Sub Commit()
            Sqlite.Commit()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Sqlite.Dispose()
        End Sub
    End Class

    Public Class OleDbCommand
        Implements IDisposable

        Public Property Connection As OleDbConnection
        Public Property Transaction As OleDbTransaction
        Public Property CommandText As String

        Public Sub New()
        End Sub

        Public Sub New(ByVal sql As String, ByVal conn As OleDbConnection)
            CommandText = sql
            Connection = conn
        End Sub

        Friend Function ToSqlite() As SqliteCommand
            Dim cmd As New SqliteCommand(OleDbConnection.JetToSqlite(CommandText), Connection.Sqlite)
            If Transaction IsNot Nothing Then cmd.Transaction = Transaction.Sqlite
            Return cmd
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using cmd As SqliteCommand = ToSqlite()
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(ToSqlite().ExecuteReader())
        End Function

        ''' <summary>
        ''' Empty, unlike OleDbCommand.Dispose.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class OleDbDataReader
        Implements IDisposable

        Private ReadOnly _reader As SqliteDataReader

        Friend Sub New(ByVal reader As SqliteDataReader)
            _reader = reader
        End Sub

        Public ReadOnly Property HasRows() As Boolean
            Get
                Return _reader.HasRows
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal i As Integer) As Object
            Get
                Return _reader(i)
            End Get
        End Property

        Public Function Read() As Boolean
            Return _reader.Read()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            _reader.Dispose()
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Implements IDisposable

        Public Property SelectCommand As OleDbCommand

        Public Sub New(ByVal sql As String, ByVal connectionString As String)
            SelectCommand = New OleDbCommand(sql, New OleDbConnection(connectionString))
        End Sub

        Public Function Fill(ByVal table As DataTable) As Integer
            Using adapter As New SqliteDataAdapter(SelectCommand.ToSqlite())
                Return adapter.Fill(table)
            End Using
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Disposes the connection the constructor made, which OleDb's adapter does not do.
            SelectCommand.Connection.Dispose()
        End Sub
    End Class

End Namespace
