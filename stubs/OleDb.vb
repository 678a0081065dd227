' A stand-in for the Access database engine behind System.Data.OleDb, used where the framework's
' own OleDb is not implemented (Mono). It hands on to SQLite through Mono.Data.Sqlite: the
' "Data Source" of the connection string is the path of a SQLite file holding the ADI log's tables
' (tblIncidents, tblXmissionText; see tests/data/adi_schema.sql). The provider and the password in
' the connection string are ignored.
' Declared in the project's own source, these classes win over System.Data's. Only what
' frmIncidentImporter_ADI calls is here. Its SQL runs unchanged, as the Access engine reads it:
' "x <> NULL" is "x IS NOT NULL"; LEN is SQLite's length; true/false are SQLite's TRUE/FALSE
' (1/0); "?" binds by position.
' A reader holds all its rows once executed, so, as under Access, a table being read can be
' updated through another connection before the reader is closed.
Option Strict On

Imports System.IO
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Implements IDisposable

        Public Property ConnectionString As String = String.Empty
        Friend Sqlite As SqliteConnection

        Public Sub New()
        End Sub

        ''' <summary>Throws, as Access does, when the file is missing or is not a database.</summary>
        Public Sub Open()
            Dim settings As New Common.DbConnectionStringBuilder() With {.ConnectionString = ConnectionString}
            Dim value As Object = Nothing
            settings.TryGetValue("Data Source", value)
            Dim dataSource As String = If(CStr(value), String.Empty)
            If Not File.Exists(dataSource) Then Throw New FileNotFoundException("Could not find file '" & dataSource & "'.", dataSource)
            Dim sqliteSettings As New SqliteConnectionStringBuilder() With {.DataSource = dataSource, .FailIfMissing = True}
            Sqlite = New SqliteConnection(sqliteSettings.ConnectionString)
            Sqlite.Open()
            Try
                Using probe As New SqliteCommand("SELECT count(*) FROM sqlite_master", Sqlite)
                    probe.ExecuteScalar()
                End Using
            Catch
                Close()
                Throw
            End Try
        End Sub

        Public Sub Close()
            If Sqlite IsNot Nothing Then Sqlite.Dispose()
            Sqlite = Nothing
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

    Public Class OleDbCommand
        Implements IDisposable

        Private ReadOnly text As String
        Private ReadOnly connection As OleDbConnection
        Public ReadOnly Property Parameters As New OleDbParameterCollection()

        Public Sub New(cmdText As String, connection As OleDbConnection)
            text = cmdText
            Me.connection = connection
        End Sub

        Public Function ExecuteReader(behavior As CommandBehavior) As OleDbDataReader
            Using command As SqliteCommand = ToSqlite(), reader As SqliteDataReader = command.ExecuteReader()
                Return New OleDbDataReader(reader,
                    If((behavior And CommandBehavior.CloseConnection) <> 0, connection, Nothing))
            End Using
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using command As SqliteCommand = ToSqlite()
                Return command.ExecuteNonQuery()
            End Using
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

        ' String literals and [names] are matched first so that they are left alone.
        Private Shared ReadOnly AccessSql As New Regex(
            "'(?:[^']|'')*'|""[^""]*""|\[[^\]]*\]|(?<isnot><>\s*NULL\b)|(?<len>\bLEN\s*\()",
            RegexOptions.IgnoreCase)

        Private Function ToSqlite() As SqliteCommand
            If connection Is Nothing OrElse connection.Sqlite Is Nothing Then
                Throw New InvalidOperationException("The connection is not open.")
            End If
            Dim sql As String = AccessSql.Replace(text,
                Function(m As Match) As String
                    If m.Groups("isnot").Success Then Return "IS NOT NULL"
                    If m.Groups("len").Success Then Return "length("
                    Return m.Value
                End Function)
            Dim command As New SqliteCommand(sql, connection.Sqlite)
            ' Unnamed parameters bind in order to the ? marks; the names given to AddWithValue
            ' are ignored, as OLE DB ignores them.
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
        Private ReadOnly names As New List(Of String)
        Private ReadOnly rows As New List(Of Object())
        Private row As Integer = -1
        Private ReadOnly closeWith As OleDbConnection

        Friend Sub New(source As SqliteDataReader, closeWith As OleDbConnection)
            For i As Integer = 0 To source.FieldCount - 1
                names.Add(source.GetName(i))
            Next
            While source.Read()
                Dim values(source.FieldCount - 1) As Object
                source.GetValues(values)
                rows.Add(values)
            End While
            Me.closeWith = closeWith
        End Sub

        Public ReadOnly Property HasRows As Boolean
            Get
                Return rows.Count > 0
            End Get
        End Property

        Public Function Read() As Boolean
            If row < rows.Count Then row += 1
            Return row < rows.Count
        End Function

        ''' <summary>The value of the named column (any case) in the current row; DBNull for NULL.</summary>
        Default Public ReadOnly Property Item(name As String) As Object
            Get
                Dim column As Integer = names.FindIndex(Function(n) String.Equals(n, name, StringComparison.OrdinalIgnoreCase))
                If column < 0 Then Throw New IndexOutOfRangeException(name)
                If row < 0 OrElse row >= rows.Count Then Throw New InvalidOperationException("No data exists for the row/column.")
                Return rows(row)(column)
            End Get
        End Property

        ''' <summary>Closes the connection too when the command ran with CommandBehavior.CloseConnection.</summary>
        Public Sub Close()
            If closeWith IsNot Nothing Then closeWith.Close()
        End Sub
    End Class

End Namespace
