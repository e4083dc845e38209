' Stand-in for the Jet OLE DB provider (Microsoft.Jet.OLEDB.4.0), a Windows component that Mono
' lacks. It is compiled into the program only off Windows, where it takes the place of System.Data's
' OleDb types with the members that Form1 calls. The work is handed on to Mono.Data.Sqlite: the file
' named by Data Source is read as an SQLite database, and every database error comes out as
' OleDbException, as Jet's do.
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbException
        Inherits Exception

        Public Sub New(ByVal inner As Exception)
            MyBase.New(inner.Message, inner)
        End Sub
    End Class

    Public Class OleDbConnection
        Implements IDisposable

        Friend ReadOnly Inner As SqliteConnection
        ' Jet's Close frees the file at once. SQLite keeps it open until every command and reader on
        ' the connection is disposed, so Close disposes them.
        Friend ReadOnly CommandsAndReaders As New List(Of IDisposable)

        Public Sub New(ByVal connectionString As String)
            ' Form1 builds paths with backslashes, which the native SQLite library does not map.
            Dim path As String = Regex.Match(connectionString, "Data Source=([^;]*)", RegexOptions.IgnoreCase).Groups(1).Value
            Dim builder As New SqliteConnectionStringBuilder
            builder.DataSource = path.Replace("\"c, "/"c)
            builder.FailIfMissing = True
            Inner = New SqliteConnection(builder.ToString)
        End Sub

        Public Sub Open()
            Try
                Inner.Open()
            Catch ex As Exception
                Throw New OleDbException(ex)
            End Try
        End Sub

        Public Sub Close()
            For Each item As IDisposable In CommandsAndReaders
                item.Dispose()
            Next
            CommandsAndReaders.Clear()
            Inner.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
            Inner.Dispose()
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Private ReadOnly inner As SqliteParameterCollection

        Friend Sub New(ByVal parameters As SqliteParameterCollection)
            inner = parameters
        End Sub

        ' OLE DB binds "?" placeholders by position and ignores the name.
        Public Sub AddWithValue(ByVal parameterName As String, ByVal value As Object)
            inner.Add(New SqliteParameter With {.Value = value})
        End Sub
    End Class

    Public Class OleDbCommand
        Implements IDisposable

        Private ReadOnly inner As SqliteCommand
        Private ReadOnly connection As OleDbConnection
        Public ReadOnly Parameters As OleDbParameterCollection

        Public Sub New(ByVal sql As String, ByVal connection As OleDbConnection)
            ' Jet's "SELECT TOP n ..." is SQLite's "SELECT ... LIMIT n".
            Dim top As Match = Regex.Match(sql, "^\s*SELECT\s+TOP\s+(\d+)\s", RegexOptions.IgnoreCase)
            If top.Success Then
                sql = "SELECT " & sql.Substring(top.Length) & " LIMIT " & top.Groups(1).Value
            End If
            inner = New SqliteCommand(sql, connection.Inner)
            Me.connection = connection
            connection.CommandsAndReaders.Add(inner)
            Parameters = New OleDbParameterCollection(inner.Parameters)
        End Sub

        Public WriteOnly Property CommandType() As CommandType
            Set(ByVal value As CommandType)
                inner.CommandType = value
            End Set
        End Property

        Public WriteOnly Property CommandTimeout() As Integer
            Set(ByVal value As Integer)
                inner.CommandTimeout = value
            End Set
        End Property

        Public Function ExecuteReader() As OleDbDataReader
            Try
                Dim reader As SqliteDataReader = inner.ExecuteReader()
                connection.CommandsAndReaders.Add(reader)
                Return New OleDbDataReader(reader)
            Catch ex As SqliteException
                Throw New OleDbException(ex)
            End Try
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            inner.Dispose()
        End Sub
    End Class

    Public Class OleDbDataReader
        Private ReadOnly inner As SqliteDataReader

        Friend Sub New(ByVal reader As SqliteDataReader)
            inner = reader
        End Sub

        Public ReadOnly Property HasRows() As Boolean
            Get
                Return inner.HasRows
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return inner(name)
            End Get
        End Property

        Public Function Read() As Boolean
            Return inner.Read()
        End Function

        Public Sub Close()
            inner.Close()
        End Sub
    End Class

End Namespace
