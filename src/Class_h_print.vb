' Reads and changes the local machine's printers through WMI's Win32_Printer class, bound late via
' a winmgmts moniker where "." names the local computer, and estimates a text box height from
' measured text. Each printer routine opens its own WMI connection, and they share no state.
Imports System.Drawing.Printing
Imports System.Data.SqlClient

Public Class Class_h_print
    Public Shared Function printer_get_default() As String
        Dim objWMI As Object
        Dim colItems As Object
        Dim objItem As Object

        printer_get_default = ""
        Dim xcomputer As String
        xcomputer = "."

        objWMI = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & xcomputer & "\root\cimv2")

        colItems = objWMI.ExecQuery("Select * from Win32_Printer where default = true")

        ' If several printers matched, the last name read wins; with none, the result stays empty.
        For Each objItem In colItems
            printer_get_default = objItem.name
        Next

    End Function
    ''' <summary>
    ''' A name with no match does nothing, and any WMI error is swallowed.
    ''' </summary>
    Public Shared Sub printer_set_default(xdruckername As String)
        'Win32_Printer

        Try
            Dim objWMI As Object
            Dim colItems As Object
            Dim objItem As Object

            Dim xcomputer As String
            xcomputer = "."

            objWMI = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & xcomputer & "\root\cimv2")

            ' Backslashes and single quotes are escaped for the WQL string literal, so "\\srv\P1"
            ' is queried as "\\\\srv\\P1".
            colItems = objWMI.ExecQuery("Select * from Win32_Printer where name = '" + Replace(Replace(xdruckername, "\", "\\"), "'", "\'") + "'")

            For Each objItem In colItems
                objItem.SetDefaultPrinter()
            Next
        Catch ex As Exception
        End Try

    End Sub
    Public Shared Function printer_list() As DataTable

        printer_list = Nothing

        Dim xtable As New DataTable
        xtable.TableName = "Drucker"

        Dim xcolumn As New DataColumn
        With xcolumn
            .ColumnName = "Drucker"
            .DataType = System.Type.GetType("System.String")
            .AllowDBNull = True
            .MaxLength = 250
        End With
        xtable.Columns.Add(xcolumn)

        Dim objWMI As Object
        Dim colItems As Object
        Dim objItem As Object
        Dim xrow As DataRow

        Dim xcomputer As String

        Try
            xcomputer = "."

            objWMI = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & xcomputer & "\root\cimv2")
            colItems = objWMI.ExecQuery("Select * from Win32_Printer")
            ' With no printers found, or on any error, Nothing is returned rather than an empty
            ' table; the lowercase "drucker" below still finds the "Drucker" column because column
            ' lookup by name ignores case.
            If colItems.count > 0 Then
                For Each objItem In colItems
                    xrow = xtable.NewRow
                    xrow("drucker") = objItem.name
                    xtable.Rows.Add(xrow)
                Next
                printer_list = xtable
            End If
        Catch ex As Exception
            printer_list = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Estimates the height needed when text of measured size S wraps at width B: for width 300,
    ''' height 20 and B 100 the result is (300/100)*20 = 60, and it is not rounded to whole lines.
    ''' </summary>
    Public Shared Function textbox_height(ByVal S As SizeF, ByVal B As Double) As Double
        If S.Width > B Then
            textbox_height = (S.Width / B) * S.Height
        Else
            textbox_height = S.Height
        End If
    End Function


End Class
