' Appends one semicolon-separated line per call to the file named by Allgemein.vlog_file_name, but
' only when xLogFile is True; the line holds timestamp, computer, user, Error or Info, source,
' action and description.
Imports System.IO
Public Class Class_h_log
    Public Shared Sub write_log(ByVal xEventlog As Boolean,
                                ByVal xLogFile As Boolean,
                                ByVal xTable As Boolean,
                                ByVal xerror As Boolean,
                                ByVal xsource As String,
                                ByVal xaktion As String,
                                ByVal xdescription As String)
        If xLogFile = True Then
            Try


                ' The timestamp is day, month and four-digit year without separators, then 24-hour
                ' time; every field, the last included, ends with ";".
                Dim zeile_1 As String = Format(Now, "ddMMyyyy HH:mm:ss") + ";"
                zeile_1 = zeile_1 & Class_h_environment.computer() & ";"
                zeile_1 = zeile_1 & Class_h_environment.User() & ";"

                If xerror = True Then
                    zeile_1 += "Error" + ";"
                Else
                    zeile_1 += "Info" + ";"
                End If

                zeile_1 += xsource + ";"
                zeile_1 += xaktion + ";"
                zeile_1 += xdescription + ";"

                ' Append mode creates the file if it is missing; any exception in this block is
                ' discarded, so a logging failure does not reach the caller.
                Dim oFileStream As New FileStream(Allgemein.vlog_file_name, FileMode.Append, FileAccess.Write, FileShare.Write)
                Dim oStreamWriter As New StreamWriter(oFileStream, System.Text.Encoding.Default)
                oStreamWriter.WriteLine(zeile_1)
                oStreamWriter.Close()
                oFileStream.Close()
            Catch ex As Exception

            End Try
        End If
    End Sub

End Class
