''' <summary>
''' Wraps file-system queries so callers get plain values instead of exceptions: existence and size
''' fall back to False and 0 when the check throws, and name extraction treats forward and back
''' slashes alike. The functions are shared, keep no state and do not call each other.
''' </summary>
Public Class class_h_file
    '//////////////////////////////// exists                //////////////////////////////
    '--------------------------------------------------------------------------------
    Public Shared Function exists(ByVal xfile As String) As Boolean
        exists = False
        Try
            If System.IO.File.Exists(xfile) = True Then exists = True
        Catch ex As Exception
            exists = False
        End Try
    End Function
    '//////////////////////////////// filename_get          //////////////////////////////
    '--------------------------------------------------------------------------------
    Public Shared Function filename_get(ByVal xpath As String) As String
        ' Slashes are unified only for the search, and Mid then cuts the original string. For
        ' example, "C:/data\a.xml" has its last separator at 8, giving "a.xml". With no separator,
        ' InStrRev returns 0 and the whole string comes back.
        filename_get = Mid(xpath, InStrRev(Replace(xpath, "/", "\"), "\") + 1)
    End Function
    '//////////////////////////////// size_get              //////////////////////////////
    '--------------------------------------------------------------------------------
    Public Shared Function size_get(ByVal xfile As String) As Long
        size_get = 0
        Try
            ' A missing file and an empty file both yield 0.
            size_get = New System.IO.FileInfo(xfile).Length
        Catch ex As Exception
            size_get = 0
        End Try
    End Function
End Class
