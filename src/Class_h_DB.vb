Option Strict Off
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.IO

Public Class class_h_db
    ''' <summary>
    ''' Selects the provider in db_open: 0 means no settings yet, so db_open loads the defaults; 1
    ''' means Jet with xdb_name as the database file path; 2 means SQLOLEDB with xdb_server as
    ''' server and xdb_name as catalog. Any other value leaves the connection string empty.
    ''' </summary>
    Private Shared xdb_typ As Integer = 0
    Private Shared xdb_name As String = ""
    Private Shared xdb_user As String = ""
    Private Shared xdb_pwd As String = ""
    Private Shared xdb_server As String = ""
    ''' <summary>
    ''' One connection shared by every method of the class. db_set replaces it. Every read helper
    ''' opens it and closes it again, so only one statement at a time can use it.
    ''' </summary>
    Private Shared xdb As OleDbConnection = New System.Data.OleDb.OleDbConnection
    '//////////////////////////////// db_set_default  //////////////////////////////
    '--------------------------------------------------------------------------------
    Public Shared Sub db_set_default()
        ' db_close and several read helpers call this. Settings made through db_set therefore last
        ' only until the next close, and after that the values from Allgemein apply again.
        xdb_name = Allgemein.v_db_name
        xdb_typ = Allgemein.v_db_typ
        xdb_user = Allgemein.v_db_user
        xdb_pwd = Allgemein.v_db_pwd
        xdb_server = Allgemein.v_db_server
    End Sub
    '//////////////////////////////// db_set          //////////////////////////////
    '--------------------------------------------------------------------------------
    Public Shared Sub db_set(ByVal db_typ As Integer, _
                              ByVal db_name As String, _
                              ByVal db_user As String, _
                              ByVal db_pwd As String, _
                              ByVal db_server As String)


        xdb_name = db_name
        xdb_typ = db_typ
        xdb_user = db_user
        xdb_pwd = db_pwd
        xdb_server = db_server
        ' The new object starts closed. db_open can then assign the new connection string, which
        ' an already open connection would reject.
        xdb = New System.Data.OleDb.OleDbConnection
        '
    End Sub
    '//////////////////////////////// db_create_AccessDB     //////////////////////////////
    '--------------------------------------------------------------------------------
    Public Shared Function db_create_AccessDB(ByVal xfilename As String) As Boolean
        ' Creates an empty Jet database file at xfilename through the late-bound ADOX catalog. The
        ' late binding depends on Option Strict Off.
        CreateObject("ADOX.Catalog").create("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & xfilename)

    End Function
    '//////////////////////////////// db_open         //////////////////////////////
    '--------------------------------------------------------------------------------
    Public Shared Function db_open() As Boolean

        ' When no settings are loaded yet (type 0), the defaults are loaded first. That lets
        ' callers skip db_set entirely.
        If xdb_typ = 0 Then
            db_set_default()
        End If

        Dim xdb_connection_string As String = ""
        '
        Select Case xdb_typ
            '
            Case 1
                xdb_connection_string = "Provider=Microsoft.Jet.OLEDB.4.0;Data source=" & xdb_name
                '
            Case 2

                ' For SQL Server, an empty user selects Windows authentication. A user without a
                ' password sends only User Id. Otherwise both are sent. Example: server S1,
                ' catalog D and user "" give "Provider=SQLOLEDB;Data Source=S1;Initial
                ' Catalog=D;Integrated Security=SSPI".
                If xdb_user = "" Then
                    xdb_connection_string = "Provider=SQLOLEDB;Data Source=" & xdb_server & ";Initial Catalog=" & xdb_name & ";Integrated Security=SSPI"

                Else
                    If xdb_pwd = "" Then
                        xdb_connection_string = "Provider=SQLOLEDB;Data Source=" & xdb_server & ";Initial Catalog=" & xdb_name & ";User Id=" & xdb_user
                    Else
                        xdb_connection_string = "Provider=SQLOLEDB;Data Source=" & xdb_server & ";Initial Catalog=" & xdb_name & ";User Id=" & xdb_user & ";Password=" & xdb_pwd
                    End If
                End If
                '
            Case Else


        End Select

        ' Errors are not rethrown. The caller gets False, and the message is left in
        ' Class_h.error_description. Most callers ignore the result and fail later when the
        ' command runs, and their own catch then handles it.
        Try
            xdb.ConnectionString = xdb_connection_string
            If xdb.State <> ConnectionState.Open Then
                xdb.Open()
            End If

            db_open = True

        Catch ex As Exception
            db_open = False
            Class_h.error_description = Err.Description
        End Try

    End Function
    '//////////////////////////////// db_close          //////////////////////////////
    '--------------------------------------------------------------------------------
    Public Shared Function db_close() As Boolean
        ' Besides closing, this restores the default settings, so the next db_open connects to the
        ' Allgemein database unless db_set is called again.
        Try
            If xdb.State <> ConnectionState.Closed Then
                xdb.Close()
            End If
            db_set_default()
            db_close = True
        Catch ex As Exception
            db_close = False
        End Try
    End Function
    '//////////////////////////////// get_next_ID          //////////////////////////////
    '--------------------------------------------------------------------------------
    Public Shared Function get_next_id(ByVal xtabelle As String) As Long
        ' -1 stays the result if get_double fails. On an empty table max(id) is NULL, so
        ' get_double returns 0 and the next id is 1. The table name is bracketed so names with
        ' spaces work.
        Dim ll_max As Long = -1
        '
        ll_max = class_h_db.get_double("select max(id) as max1 from [" & xtabelle & "]")
        '
        If ll_max >= 0 Then
            ll_max = ll_max + 1
        End If
        '
        get_next_id = ll_max
    End Function
    '//////////////////////////////// add_new_db_dt          //////////////////////////////
    '--------------------------------------------------------------------------------
    Public Shared Function add_new_db_dt(ByVal xtabelle As String, _
                                         ByVal dt As DataTable) As Long
        ' Reserves a new id by inserting a row that holds only ID, then mirrors that row into dt.
        ' The remaining columns are expected to be filled in dt and written back later, so every
        ' other database column must accept NULL or have a default. Returns the new id, or -1 on
        ' any failure.
        Try
            add_new_db_dt = -1
            Dim ll_max As Long = 0
            ll_max = get_next_id(xtabelle)
            '
            If ll_max >= 0 AndAlso db_execute("INSERT INTO [" & xtabelle & "] (ID) VALUES (" & CStr(ll_max) & ")", False) > 0 Then
                ' The local row is added only after the insert succeeded, so dt never holds an id
                ' that is missing in the table. dt must have a column named ID.
                Dim rw As DataRow = dt.NewRow()
                rw.Item("ID") = ll_max
                dt.Rows.Add(rw)
                add_new_db_dt = ll_max
            Else
                add_new_db_dt = -1
            End If
            '
        Catch ex As Exception
            add_new_db_dt = -1
        End Try
    End Function
    '//////////////////////////////// get_double          //////////////////////////////
    '--------------------------------------------------------------------------------
    Public Shared Function get_double(ByVal xsql As String) As Double
        ' A failure returns -1, while a NULL result returns 0. get_next_id relies on this to tell
        ' an empty table from an error.
        get_double = -1
        Dim dbl_erg As Double = -1

        Try

            ' The result of db_open is not checked. A failed open surfaces as an exception from
            ' ExecuteScalar and ends in the catch below.
            Call db_open()

            Dim cmd As New System.Data.OleDb.OleDbCommand
            '
            cmd.CommandText = xsql
            cmd.Connection = xdb
            '
            If IsDBNull(cmd.ExecuteScalar) Then
                dbl_erg = 0
            Else
                ' CDbl accepts any numeric scalar and also numeric text, so counts, sums and
                ' decimal columns all come back as Double.
                dbl_erg = CDbl(cmd.ExecuteScalar)
            End If
            '
            Call db_close()
            get_double = dbl_erg

        Catch ex As Exception
            Class_h.error_description = Err.Description
            '
            class_h_log.write_log(Allgemein.vlog_eventlog, _
                                    Allgemein.vlog_file, _
                                    Allgemein.vlog_table, _
                                    True, _
                                    "get_double()", _
                                     xsql, _
                                     Err.Description)
            ' Closing here as well keeps the shared connection from staying open into the next
            ' call after an error.
            Call db_close()
        End Try
    End Function
    '//////////////////////////////// get_boolean          //////////////////////////////
    '--------------------------------------------------------------------------------
    Public Shared Function get_boolean(ByVal xsql As String) As Boolean
        ' A NULL result, a zero value and any failure all yield False. Any nonzero numeric scalar
        ' becomes True through CBool.
        get_boolean = False
        Dim xb_erg As Boolean = False

        Try
            Call db_open()

            Dim cmd As New System.Data.OleDb.OleDbCommand
            '
            cmd.CommandText = xsql
            cmd.Connection = xdb
            '
            If IsDBNull(cmd.ExecuteScalar) Then
                xb_erg = False
            Else
                xb_erg = CBool(cmd.ExecuteScalar)
            End If
            '
            Call db_close()
            get_boolean = xb_erg

        Catch ex As Exception
            Class_h.error_description = Err.Description
            '
            class_h_log.write_log(Allgemein.vlog_eventlog, _
                                    Allgemein.vlog_file, _
                                    Allgemein.vlog_table, _
                                    True, _
                                    "get_boolean()", _
                                     xsql, _
                                     Err.Description)
            Call db_close()
        End Try
    End Function

    '//////////////////////////////// get_date          //////////////////////////////
    '--------------------------------------------------------------------------------
    Public Shared Function get_date(ByVal xsql As String) As Date
        ' The sentinel 1/1/1900 is returned both for a NULL result and for any error.
        get_date = #1/1/1900#
        Dim xdt_erg As Date = #1/1/1900#

        Try
            Call db_open()
            Dim cmd As New System.Data.OleDb.OleDbCommand
            '
            cmd.CommandText = xsql
            cmd.Connection = xdb
            '
            If IsDBNull(cmd.ExecuteScalar) Then
                ' 1/1/1900
            Else
                xdt_erg = CDate(cmd.ExecuteScalar)
            End If
            '
            Call db_close()
            Call db_set_default()
            '
            get_date = xdt_erg

        Catch ex As Exception
            Class_h.error_description = Err.Description
            '
            class_h_log.write_log(Allgemein.vlog_eventlog, _
                                    Allgemein.vlog_file, _
                                    Allgemein.vlog_table, _
                                    True, _
                                    "get_date()", _
                                     xsql, _
                                     Err.Description)
            Call db_close()

        End Try
    End Function

    '//////////////////////////////// get_string          //////////////////////////////
    '--------------------------------------------------------------------------------
    Public Shared Function get_string(ByVal xsql As String) As String
        ' NULL, an empty value and failures all come back as an empty string.
        get_string = ""
        Dim xstring_erg As String = ""
        '
        Try
            '
            Call db_open()


            Dim cmd As New System.Data.OleDb.OleDbCommand
            '
            cmd.CommandText = xsql
            cmd.Connection = xdb
            '
            If IsDBNull(cmd.ExecuteScalar) Then
                xstring_erg = ""
            Else
                ' Trim drops leading and trailing blanks. For example, a fixed-width char column
                ' holding "abc  " returns "abc".
                xstring_erg = Trim(CStr(cmd.ExecuteScalar))
            End If
            '
            Call db_close()
            get_string = xstring_erg
        Catch ex As Exception
            Class_h.error_description = Err.Description
            '
            class_h_log.write_log(Allgemein.vlog_eventlog, _
                                    Allgemein.vlog_file, _
                                    Allgemein.vlog_table, _
                                    True, _
                                    "get_sring()", _
                                     xsql, _
                                     Err.Description)
            Call db_close()
        End Try
    End Function


    '//////////////////////////////// db_to_dt          //////////////////////////////
    '--------------------------------------------------------------------------------
    Public Shared Function db_to_dt(ByVal xsql As String, ByVal xsilent As Boolean, ByVal xcaption As String) As DataTable
        ' Returns Nothing on failure. xsilent suppresses the message box, and xcaption is its
        ' title. The error is logged either way.
        db_to_dt = Nothing
        Try

            db_open()

            Dim adp As New System.Data.OleDb.OleDbDataAdapter
            Dim cmd As New System.Data.OleDb.OleDbCommand
            '
            cmd.Connection = xdb
            cmd.CommandText = xsql
            adp.SelectCommand = cmd
            '
            Dim dt As New DataTable
            ' FillSchema runs before Fill. dt therefore carries the source column types, lengths,
            ' nullability and primary key, and dt_to_db and dv_to_db later choose how to write
            ' each value by those column types.
            adp.FillSchema(dt, SchemaType.Source)
            adp.Fill(dt)
            '
            db_to_dt = dt

            Call db_close()
            db_set_default()

        Catch ex As Exception

            Class_h.error_description = Err.Description
            If xsilent = False Then MsgBox("Function db_to_dt():" & vbCrLf & _
                                           "SQL: " & xsql _
                                           & vbCrLf & " Err: " & Err.Description, MsgBoxStyle.Critical, xcaption)
            class_h_log.write_log(Allgemein.vlog_eventlog, _
                                    Allgemein.vlog_file, _
                                    Allgemein.vlog_table, _
                                    True, _
                                    "db_to_dt()", _
                                     xsql, _
                                     Err.Description)
            Call db_close()

        End Try

    End Function
    '//////////////////////////////// nz         //////////////////////////////
    '--------------------------------------------------------------------------------
    Shared Function nz(ByVal dt As DataTable, ByVal xrow As Integer, _
                        ByVal xcolumn As String, _
                        ByVal xnullvalue As Object) As Object
        ' Returns xnullvalue for DBNull. Because it is assigned first, xnullvalue also comes back
        ' when the row index or column name is invalid. Example: nz(dt, 0, "Name", "") gives ""
        ' for a NULL name.
        nz = xnullvalue

        Try
            If IsDBNull(dt.Rows(xrow).Item(xcolumn)) Then
                nz = xnullvalue
            Else
                nz = dt.Rows(xrow).Item(xcolumn)
            End If
        Catch ex As Exception
            Class_h.error_description = Err.Description
        End Try
    End Function

    '//////////////////////////////// nz_dv         //////////////////////////////
    '--------------------------------------------------------------------------------
    Shared Function nz_dv(ByVal dv As DataView, ByVal xrow As Integer, _
                       ByVal xcolumn As String, _
                       ByVal xnullvalue As Object) As Object
        ' Same as nz, but xrow counts rows in the view's current sort and filter order, not in the
        ' table's order.
        nz_dv = xnullvalue

        Try
            If IsDBNull(dv(xrow).Item(xcolumn)) Then
                nz_dv = xnullvalue
            Else
                nz_dv = dv(xrow).Item(xcolumn)
            End If
        Catch ex As Exception
            Class_h.error_description = Err.Description
        End Try
    End Function
    '//////////////////////////////// db_execute          //////////////////////////////
    '--------------------------------------------------------------------------------
    ' Return := anz. Datensätze || -1 = Fehler
    Public Shared Function db_execute(ByVal xsql As String, ByVal xopen As Boolean) As Integer
        ' Pass xopen = True when the caller already holds the shared connection open and wants it
        ' to stay open. Pass False to have this call open and close it.
        db_execute = -1
        '
        Try
            If xopen = False Then
                Call db_open()
            End If

            Dim cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand
            cmd.Connection = xdb
            cmd.CommandText = xsql
            ' Statements running longer than six seconds time out and are reported as -1.
            cmd.CommandTimeout = 6
            ' ExecuteNonQuery returns the affected row count. For statements that are not INSERT,
            ' UPDATE or DELETE it returns -1, which then reads the same as an error.
            db_execute = cmd.ExecuteNonQuery()
            '
        Catch ex As Exception
            class_h_log.write_log(Allgemein.vlog_eventlog, _
                                         Allgemein.vlog_file, _
                                         Allgemein.vlog_table, _
                                         True, _
                                         "dv_execute()", _
                                          "SQL: " & xsql, _
                                          Err.Description)
            Class_h.error_description = Err.Description
            db_execute = -1
            ' An error closes the shared connection even when xopen is True. A caller batching
            ' statements must reopen it before continuing.
            Call db_close()
            If xopen = False Then
                Call db_set_default()
            End If
        Finally
            ' Runs after both success and failure. The second close after an error does nothing
            ' because db_close checks the state first.
            If xopen = False Then
                Call db_close()
            End If
        End Try
    End Function

    '//////////////////////////////// dt_to_db          //////////////////////////////
    '--------------------------------------------------------------------------------
    '
    Public Shared Function dt_to_db(ByVal dt As DataTable, ByVal xtabelle As String, ByVal xid_feld As String) As Boolean
        ' Writes every row back as one UPDATE keyed by xid_feld, whether or not the row changed.
        ' Every column except the key is set, and the key name is matched case-insensitively. The
        ' first failing statement stops the loop and returns False, while rows already written
        ' stay changed.
        dt_to_db = False
        '
        Try
            Dim i As Integer
            Dim i2 As Integer
            Dim xfeldname As String
            Dim xsql_up As String
            Dim xfeldinhalt As String = ""
            '
            For i = 0 To dt.Rows.Count - 1
                xfeldname = ""
                xfeldinhalt = ""
                xsql_up = ""
                For i2 = 0 To dt.Columns.Count - 1


                    xfeldname = dt.Columns(i2).ColumnName()
                    '
                    If LCase(xfeldname) <> LCase(xid_feld) Then
                        '
                        Select Case dt.Columns(i2).DataType.Name
                            '
                            Case "DateTime"
                                ' The column's .NET type selects the literal form. Dates go
                                ' through sql_datum with time, strings through sql_string, and
                                ' booleans per database type. Everything else is treated as a
                                ' number.
                                If IsDBNull(dt.Rows(i).Item(i2)) Then
                                    xfeldinhalt = " Null,"
                                Else
                                    xfeldinhalt = sql_datum(CDate(dt.Rows(i).Item(i2)), False) & ","
                                End If
                                '
                            Case "String"
                                If IsDBNull(dt.Rows(i).Item(i2)) Then
                                    xfeldinhalt = " Null,"
                                Else
                                    xfeldinhalt = sql_string(dt.Rows(i).Item(i2).ToString) & ","
                                End If
                                '
                            Case "Boolean"
                                If IsDBNull(dt.Rows(i).Item(i2)) Then
                                    xfeldinhalt = " Null,"
                                Else
                                    ' SQL Server gets 1 or 0. For Access, ToString yields True or
                                    ' False, which Jet SQL reads as boolean keywords.
                                    xfeldinhalt = If(xdb_typ = 2, sql_boolean(dt.Rows(i).Item(i2)), dt.Rows(i).Item(i2).ToString) & ","
                                End If
                                '
                            Case Else

                                If IsDBNull(dt.Rows(i).Item(i2)) Then
                                    xfeldinhalt = " Null,"
                                Else
                                    ' Numbers are rounded to two decimals with a point separator,
                                    ' so 5 becomes 5.00 and 3.456 becomes 3.46. A non-numeric type
                                    ' that CDbl cannot convert raises, and the catch returns
                                    ' False.
                                    xfeldinhalt = sql_zahl(CDbl(dt.Rows(i).Item(i2)), 2) & ","
                                End If

                        End Select
                        '
                        xsql_up = xsql_up & "[" & xfeldname & "] = " & xfeldinhalt
                    End If
                Next
                ' Removes the trailing comma. A table whose only column is the key leaves the text
                ' empty, Left then gets length -1 and raises, and the result is False.
                xsql_up = Left(xsql_up, Len(xsql_up) - 1)
                '
                If db_execute("UPDATE " & xtabelle & " SET " & xsql_up & _
                                " WHERE " & xid_feld & " = " & dt.Rows(i).Item(xid_feld), False) = -1 Then
                    '
                    Exit Try
                    '
                End If
            Next
            '
            dt_to_db = True
        Catch ex As Exception
            Class_h.error_description = Err.Description
            class_h_log.write_log(Allgemein.vlog_eventlog, _
                                    Allgemein.vlog_file, _
                                    Allgemein.vlog_table, _
                                    True, _
                                    "dt_to_db()", _
                                     xtabelle, _
                                     Err.Description)
        End Try
    End Function
    '//////////////////////////////// dv_to_db          //////////////////////////////
    '--------------------------------------------------------------------------------
    '
    Public Shared Function dv_to_db(ByVal dv As DataView, ByVal xtabelle As String, ByVal xid_feld As String) As Boolean
        ' Same write-back as dt_to_db, but only for the rows visible in the view, in view order.
        ' Column names are not bracketed. Booleans fall to the numeric case, so True is written as
        ' -1.00 and False as 0.00.
        dv_to_db = False
        '
        Try
            Dim i As Integer
            Dim i2 As Integer
            Dim xfeldname As String
            Dim xsql_up As String
            Dim xfeldinhalt As String = ""
            Dim dt As DataTable = dv.Table
            '
            For i = 0 To dv.Count - 1
                xfeldname = ""
                xfeldinhalt = ""
                xsql_up = ""
                For i2 = 0 To dt.Columns.Count - 1
                    '
                    xfeldname = dt.Columns(i2).ColumnName()
                    '
                    If LCase(xfeldname) <> LCase(xid_feld) Then
                        '
                        Select Case dt.Columns(i2).DataType.Name
                            '
                            Case "DateTime"
                                If IsDBNull(dv(i).Item(i2)) Then
                                    xfeldinhalt = " Null,"
                                Else
                                    xfeldinhalt = sql_datum(CDate(dv(i).Item(i2)), False) & ","
                                End If
                                '
                            Case "String"
                                If IsDBNull(dv(i).Item(i2)) Then
                                    xfeldinhalt = " Null,"
                                Else
                                    xfeldinhalt = sql_string(dv(i).Item(i2).ToString) & ","
                                End If
                                '
                            Case Else

                                If IsDBNull(dv(i).Item(i2)) Then
                                    xfeldinhalt = " Null,"
                                Else
                                    xfeldinhalt = sql_zahl(CDbl(dv(i).Item(i2)), 2) & ","
                                End If

                        End Select
                        '
                        xsql_up = xsql_up & xfeldname & " = " & xfeldinhalt
                    End If
                Next
                xsql_up = Left(xsql_up, Len(xsql_up) - 1)
                '
                If db_execute("UPDATE " & xtabelle & " SET " & xsql_up & _
                                   " WHERE " & xid_feld & " = " & dv(i).Item(xid_feld), False) = -1 Then
                    '
                    Exit Try
                    '
                End If
            Next
            '
            dv_to_db = True

        Catch ex As Exception
            Class_h.error_description = Err.Description
            class_h_log.write_log(Allgemein.vlog_eventlog, _
                                    Allgemein.vlog_file, _
                                    Allgemein.vlog_table, _
                                    True, _
                                    "dv_to_db()", _
                                     xtabelle, _
                                     Err.Description)
        End Try
    End Function

    '//////////////////////////////// sql_string          //////////////////////////////
    '--------------------------------------------------------------------------------
    Public Shared Function sql_string(ByVal xstring As String) As String
        '
        If Len(xstring) = 0 Then
            ' An empty or Nothing string becomes the NULL literal, so empty text is stored as
            ' NULL. Apostrophes turn into an acute accent and percent signs into blanks, so the
            ' stored text differs from the input. Example: it's 5% becomes 'it´s 5 '.
            sql_string = "Null"
        Else
            xstring = Replace(xstring, "'", "´")
            xstring = Replace(xstring, "%", " ")
            sql_string = "'" & xstring & "'"
        End If
        '
    End Function
    '//////////////////////////////// sql_boolean           //////////////////////////////
    '--------------------------------------------------------------------------------
    Public Shared Function sql_boolean(ByVal xboolean As Boolean) As String
        If xboolean = True Then
            ' The blanks around the digits let the result be concatenated straight into SQL. 1 and
            ' 0 suit a SQL Server bit column.
            sql_boolean = " 1 "
        Else
            sql_boolean = " 0 "
        End If
        '
    End Function
    '//////////////////////////////// sql_boolean int         //////////////////////////////
    '--------------------------------------------------------------------------------
    Public Shared Function sql_boolean_int(ByVal xboolean As Boolean) As String
        If xboolean = True Then
            ' -1 for True matches the value Access and Visual Basic use for True.
            sql_boolean_int = " -1 "
        Else
            sql_boolean_int = " 0 "
        End If
        '
    End Function
    '//////////////////////////////// sql_zahl         //////////////////////////////
    '--------------------------------------------------------------------------------
    Public Shared Function sql_zahl(ByVal xzahl As Double, ByVal xkommastellen As Byte) As String
        Dim xformat As String = ""
        '
        Select Case xkommastellen
            Case 0
                xformat = "0"
            Case 1
                xformat = "0.0"
            Case 2
                xformat = "0.00"
            Case 3
                xformat = "0.000"
            Case 4
                xformat = "0.0000"
            Case 5
                xformat = "0.00000"

        End Select

        ' InvariantCulture forces a decimal point, so a locale that uses a comma cannot split the
        ' value into two SQL list items.
        sql_zahl = xzahl.ToString(xformat, System.Globalization.CultureInfo.InvariantCulture)
    End Function
    '//////////////////////////////// sql_datum         //////////////////////////////
    '--------------------------------------------------------------------------------
    Public Shared Function sql_datum(ByVal xdate As Date, ByVal xnull_uhr As Boolean) As String
        sql_datum = ""
        ' The literal is day first, as 'dd-MM-yyyy HH:mm:ss' in quotes. MM is the month and mm the
        ' minutes. xnull_uhr = True forces the time to midnight.
        If xnull_uhr = False Then
            sql_datum = "'" & Format(xdate, "dd") & "-" & Format(xdate, "MM") & "-" & Format(xdate, "yyyy") & " " & _
                        Format(xdate, "HH") & ":" & Format(xdate, "mm") & ":" & Format(xdate, "ss") & "'"
        Else
            sql_datum = "'" & Format(xdate, "dd") & "-" & Format(xdate, "MM") & "-" & Format(xdate, "yyyy") & " 00:00:00" & "'"
        End If

    End Function
    '//////////////////////////////// sql_datum_von_bis-         //////////////////////////////
    '--------------------------------------------------------------------------------
    Public Shared Function sql_datum_von_bis(ByVal xvon As Date, ByVal xbis As Date) As String
        ' Builds an inclusive BETWEEN from the start of xvon's day to 23:59:59 on xbis's day, to
        ' be appended after a column name. A time with fractions after 23:59:59 on the last day
        ' falls outside.
        sql_datum_von_bis = " BETWEEN '" & Format(xvon, "dd") & "-" & Format(xvon, "MM") & "-" & Format(xvon, "yyyy") & " 00:00:00" & "'"
        sql_datum_von_bis = sql_datum_von_bis & " AND '" & Format(xbis, "dd") & "-" & Format(xbis, "MM") & "-" & Format(xbis, "yyyy") & " 23:59:59" & "' "
    End Function
    '//////////////////////////////// sql_datum_am-         //////////////////////////////
    '--------------------------------------------------------------------------------
    Public Shared Function sql_datum_am(ByVal xam As Date) As String
        ' Same range as sql_datum_von_bis, covering only the single day xam.
        sql_datum_am = " BETWEEN '" & Format(xam, "dd") & "-" & Format(xam, "MM") & "-" & Format(xam, "yyyy") & " 00:00:00" & "'"
        sql_datum_am = sql_datum_am & " AND '" & Format(xam, "dd") & "-" & Format(xam, "MM") & "-" & Format(xam, "yyyy") & " 23:59:59" & "' "
    End Function

End Class
