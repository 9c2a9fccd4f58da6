' Stand-in for the Jet OLE DB provider, which can't be had off Windows (Mono's System.Data.OleDb
' throws NotImplementedException). It holds only the members that the library calls and hands
' each command on to SQLite through Mono.Data.Sqlite; values come back as SQLite gives them.
Namespace System.Data.OleDb

    Public Class OleDbConnection
        Friend ReadOnly Sqlite As SqliteConnection

        ''' <summary>
        ''' Opens the file named by Data Source; the library joins its folder with a backslash.
        ''' </summary>
        Public Sub New(connectionString As String)
            Dim file As String = Regex.Match(connectionString, "Data Source=([^;]*)", RegexOptions.IgnoreCase).Groups(1).Value
            Sqlite = New SqliteConnection("Data Source=" & file.Replace("\"c, Global.System.IO.Path.DirectorySeparatorChar))
        End Sub

        Public Sub Open()
            Sqlite.Open()
        End Sub
    End Class

    Public Class OleDbCommand
        Private ReadOnly sql As String
        Private ReadOnly connection As OleDbConnection
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        ''' <summary>
        ''' Turns the Jet dialect that the library writes into SQLite's: "delete * from", and yes and
        ''' No as Boolean values.
        ''' </summary>
        Public Sub New(sql As String, connection As OleDbConnection)
            sql = Regex.Replace(sql, "delete\s+\*\s+from", "delete from", RegexOptions.IgnoreCase)
            sql = Regex.Replace(sql, "=\s*yes\b", "=1", RegexOptions.IgnoreCase)
            Me.sql = Regex.Replace(sql, "=\s*no\b", "=0", RegexOptions.IgnoreCase)
            Me.connection = connection
        End Sub

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(ToSqlite().ExecuteReader())
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return ToSqlite().ExecuteNonQuery()
        End Function

        ''' <summary>
        ''' The ? markers are bound by position, as OLE DB does, so the parameters go on unnamed.
        ''' </summary>
        Private Function ToSqlite() As SqliteCommand
            Dim command As New SqliteCommand(sql, connection.Sqlite)
            For Each value As Object In Parameters.Values
                command.Parameters.Add(New SqliteParameter() With {.Value = value})
            Next
            Return command
        End Function
    End Class

    Public Class OleDbParameterCollection
        Friend ReadOnly Values As New List(Of Object)

        Public Sub AddWithValue(parameterName As String, value As Object)
            Values.Add(value)
        End Sub
    End Class

    Public Class OleDbDataReader
        Private ReadOnly reader As SqliteDataReader

        Friend Sub New(reader As SqliteDataReader)
            Me.reader = reader
        End Sub

        Public ReadOnly Property HasRows As Boolean
            Get
                Return reader.HasRows
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As Object
            Get
                Return reader.GetValue(index)
            End Get
        End Property

        Public Function Read() As Boolean
            Return reader.Read()
        End Function

        Public Sub Close()
            reader.Close()
        End Sub
    End Class
End Namespace
