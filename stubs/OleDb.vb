' Stand-in for the Jet OLE DB provider (System.Data.OleDb), which Mono does not implement. It
' sits in the namespace OleDb, which the program's OleDb.OleDbConnection lines reach before their
' System.Data import, and hands the work to SQLite through Mono.Data.Sqlite on the file that the
' connection string's Data Source names. Parameters bind by position, as OLE DB's "?" do. The
' program's Jet SQL is read as written: TOP n, #date# literals, instr(1, x, 'y', 0) and + between
' strings become their SQLite forms. Dates are stored as "yyyy-MM-dd HH:mm:ss", so they order as text.
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace OleDb
    Public Class OleDbConnection
        Public Property ConnectionString As String = ""
        Friend Sqlite As SqliteConnection

        Public ReadOnly Property State As ConnectionState
            Get
                Return If(Sqlite Is Nothing, ConnectionState.Closed, Sqlite.State)
            End Get
        End Property

        Public Sub Open()
            Dim source As String = Regex.Match(ConnectionString, "Data Source=([^;]*)", RegexOptions.IgnoreCase).Groups(1).Value
            Sqlite = New SqliteConnection("Data Source=" & source.Replace("\"c, "/"c))
            Sqlite.Open()
        End Sub

        Public Sub Close()
            If Sqlite IsNot Nothing Then Sqlite.Close()
        End Sub
    End Class

    Public Class OleDbParameter
        Public Property Value As Object
    End Class

    Public Class OleDbParameterCollection
        Inherits List(Of OleDbParameter)

        Public Function AddWithValue(ByVal name As String, ByVal value As Object) As OleDbParameter
            Dim parameter As New OleDbParameter With {.Value = value}
            MyBase.Add(parameter)
            Return parameter
        End Function

        Public Overloads Function Add(ByVal name As String, ByVal type As System.Data.OleDb.OleDbType) As OleDbParameter
            Return AddWithValue(name, Nothing)
        End Function
    End Class

    Public Class OleDbCommand
        Public Property CommandText As String = ""
        Public Property Connection As OleDbConnection
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Private Function ToSqlite() As SqliteCommand
            Dim sql As String = CommandText
            Dim top As Match = Regex.Match(sql, "^\s*Select\s+TOP\s+(\d+)\s", RegexOptions.IgnoreCase)
            If top.Success Then sql = "Select " & sql.Substring(top.Length) & " LIMIT " & top.Groups(1).Value
            sql = Regex.Replace(sql, "#([^#]+)#", Function(m) "'" & JetDate(m.Groups(1).Value) & "'")
            sql = Regex.Replace(sql, "instr\(\s*1\s*,([^,]+),\s*('(?:[^']|'')*')\s*,\s*0\s*\)", "instr($1,$2)", RegexOptions.IgnoreCase)
            sql = Regex.Replace(sql, "\+(?=\s*')|(?<='\s*)\+", "||")
            Dim command As New SqliteCommand(sql, Connection.Sqlite)
            For Each parameter As OleDbParameter In Parameters
                Dim value As Object = parameter.Value
                If TypeOf value Is Date Then value = CDate(value).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
                command.Parameters.Add(New SqliteParameter With {.Value = value})
            Next
            Return command
        End Function

        ''' <summary>Jet reads a date literal month first, or year first when it starts with four digits.</summary>
        Private Shared Function JetDate(ByVal literal As String) As String
            Dim formats() As String = {"yyyy/M/d", "M/d/yyyy", "yyyy-M-d", "yyyy/M/d H:m:s", "M/d/yyyy H:m:s"}
            Return Date.ParseExact(literal.Trim, formats, CultureInfo.InvariantCulture, DateTimeStyles.None).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(ToSqlite().ExecuteReader())
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return ToSqlite().ExecuteNonQuery()
        End Function
    End Class

    Public Class OleDbDataReader
        Private ReadOnly reader As SqliteDataReader

        Friend Sub New(ByVal reader As SqliteDataReader)
            Me.reader = reader
        End Sub

        Public Function Read() As Boolean
            Return reader.Read()
        End Function

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return reader(name)
            End Get
        End Property

        Public ReadOnly Property FieldCount As Integer
            Get
                Return reader.FieldCount
            End Get
        End Property

        Public Sub Close()
            reader.Close()
        End Sub
    End Class
End Namespace
