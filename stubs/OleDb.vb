' Stand-in for the Access database engine (Jet OLE DB), which can't be had on this machine.
' It declares just the System.Data.OleDb members that the program calls and hands the work on to
' SQLite (Mono.Data.Sqlite) on the file that the connection string's "Data source" names. The
' Access SQL that the program sends is turned into SQLite's on the way.
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Private xsqlite As SqliteConnection
        Public Property ConnectionString As String = ""

        Public Sub New()
        End Sub

        Public Sub New(ByVal xconnection_string As String)
            ConnectionString = xconnection_string
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                If xsqlite Is Nothing Then Return ConnectionState.Closed
                Return xsqlite.State
            End Get
        End Property

        Public Sub Open()
            Dim xfile As String = Regex.Match(ConnectionString, "Data source=([^;]*)", RegexOptions.IgnoreCase).Groups(1).Value.Trim().Replace("\", "/")
            ' Like Jet, a missing database file is an error and is not created.
            If Not IO.File.Exists(xfile) Then Throw New IO.FileNotFoundException("Die Datei '" & xfile & "' wurde nicht gefunden.")
            xsqlite = New SqliteConnection("Data Source=" & xfile)
            xsqlite.Open()
        End Sub

        Public Sub Close()
            If xsqlite IsNot Nothing Then xsqlite.Close()
            xsqlite = Nothing
        End Sub

        Friend Function sqlite_command(ByVal xsql As String) As SqliteCommand
            sqlite_command = xsqlite.CreateCommand()
            sqlite_command.CommandText = access_to_sqlite(xsql)
        End Function

        ' Access SQL to SQLite: "delete * from", format(date,'dd.mm.yyyy'), "&" joining strings and
        ' date literals as sql_datum writes them ('dd-MM-yyyy HH:mm:ss', stored as ISO text so that
        ' they read back as DateTime). [name] brackets, True/False and ALTER TABLE ... ADD COLUMN
        ' are SQLite's too.
        Private Shared Function access_to_sqlite(ByVal xsql As String) As String
            xsql = Regex.Replace(xsql, "format\(([^,()]+),\s*'dd\.mm\.yyyy'\)", "strftime('%d.%m.%Y', $1)", RegexOptions.IgnoreCase)
            Dim xparts() As String = Regex.Split(xsql, "('(?:[^']|'')*')")
            For i As Integer = 0 To xparts.Length - 1
                If xparts(i).StartsWith("'") Then
                    xparts(i) = Regex.Replace(xparts(i), "^'(\d{2})-(\d{2})-(\d{4})( \d{2}:\d{2}:\d{2})?'$", "'$3-$2-$1$4'")
                Else
                    xparts(i) = Regex.Replace(xparts(i), "\bdelete\s+\*\s+from\b", "delete from", RegexOptions.IgnoreCase)
                    xparts(i) = xparts(i).Replace("&", "||")
                End If
            Next
            Return String.Join("", xparts)
        End Function
    End Class

    Public Class OleDbParameterCollection
        Friend ReadOnly xvalues As New List(Of Object)

        Public Sub AddWithValue(ByVal xname As String, ByVal xvalue As Object)
            xvalues.Add(xvalue)
        End Sub
    End Class

    Public Class OleDbCommand
        Public Property Connection As OleDbConnection
        Public Property CommandText As String = ""
        Public Property CommandTimeout As Integer = 30
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Friend Function sqlite_command() As SqliteCommand
            sqlite_command = Connection.sqlite_command(CommandText)
            sqlite_command.CommandTimeout = CommandTimeout
            ' OLE DB parameters are positional ("?"), in the order they were added.
            For Each xvalue As Object In Parameters.xvalues
                sqlite_command.Parameters.Add(New SqliteParameter() With {.Value = xvalue})
            Next
        End Function

        Public Function ExecuteScalar() As Object
            ExecuteScalar = sqlite_command().ExecuteScalar()
            If ExecuteScalar Is Nothing Then ExecuteScalar = DBNull.Value
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return sqlite_command().ExecuteNonQuery()
        End Function
    End Class

    Public Class OleDbDataAdapter
        Public Property SelectCommand As OleDbCommand

        Public Function FillSchema(ByVal xdt As DataTable, ByVal xtype As SchemaType) As DataTable
            Dim xopened As Boolean = open_connection()
            Try
                Return New SqliteDataAdapter(SelectCommand.sqlite_command()).FillSchema(xdt, xtype)
            Finally
                If xopened Then SelectCommand.Connection.Close()
            End Try
        End Function

        Public Function Fill(ByVal xdt As DataTable) As Integer
            Dim xopened As Boolean = open_connection()
            Try
                Fill = New SqliteDataAdapter(SelectCommand.sqlite_command()).Fill(xdt)
            Finally
                If xopened Then SelectCommand.Connection.Close()
            End Try
            ' As in Access, a Yes/No column never holds Null: it reads as False.
            For Each xcolumn As DataColumn In xdt.Columns
                If xcolumn.DataType Is GetType(Boolean) Then
                    For Each xrow As DataRow In xdt.Rows
                        If IsDBNull(xrow(xcolumn)) Then xrow(xcolumn) = False
                    Next
                End If
            Next
            xdt.AcceptChanges()
        End Function

        ' Like OLE DB, the adapter opens a closed connection for the call and closes it again.
        Private Function open_connection() As Boolean
            If SelectCommand.Connection.State = ConnectionState.Open Then Return False
            SelectCommand.Connection.Open()
            Return True
        End Function
    End Class
End Namespace
