''' <summary>
''' Wraps System.IO.Directory calls so that any exception becomes False or an empty string instead
''' of reaching the caller. create also succeeds when the folder already exists. delete with
''' xrecursive False fails on a folder that is not empty. get_upper_dir works only on the path text
''' and never touches the disk. It drops a trailing backslash and, for UNC paths starting with "\\",
''' raises the start position to 3. When the value from Class_Allgemein.instr_count exceeds that
''' position, it returns everything up to and including the last backslash. Otherwise, or on error,
''' it returns an empty string.
''' </summary>
Public Class class_h_directory
    '//////////////////////////////// directory_exists       //////////////////////////////
    '--------------------------------------------------------------------------------
    Public Shared Function exists(ByVal xverz As String) As Boolean


        exists = False

        Try
            If System.IO.Directory.Exists(xverz) = True Then exists = True
            '
        Catch ex As Exception
            exists = False
        End Try
    End Function
    '//////////////////////////////// create          //////////////////////////////
    '--------------------------------------------------------------------------------
    Public Shared Function create(ByVal xverz As String) As Boolean

        create = False

        Try
            System.IO.Directory.CreateDirectory(xverz)
            create = True
        Catch ex As Exception
            create = False

        End Try
    End Function
    '//////////////////////////////// delete-        //////////////////////////////
    '--------------------------------------------------------------------------------
    Public Shared Function delete(ByVal xverz As String, ByVal xrecursive As Boolean) As Boolean

        delete = False
        Try
            System.IO.Directory.Delete(xverz, xrecursive)
            delete = True

        Catch ex As Exception
            delete = False


        End Try
    End Function
    '//////////////////////////////// get_upper_dir          //////////////////////////////
    '--------------------------------------------------------------------------------
    Public Shared Function get_upper_dir(ByVal xverz As String) As String

        Try
            Dim cls_all As New Class_Allgemein
            get_upper_dir = ""
            '
            If Right(xverz, 1) = "\" Then
                xverz = Left(xverz, Len(xverz) - 1)
            End If
            '
            Dim xstartpos As Integer = 1
            If Left(xverz, 2) = "\\" Then
                xstartpos = 3
            End If
            '
            If cls_all.instr_count(xverz, "\") > xstartpos Then
                get_upper_dir = Left(xverz, InStrRev(xverz, "\"))
            End If
            '
        Catch ex As Exception
            get_upper_dir = ""
        End Try
    End Function


End Class
