Imports System.IO

Public Class Class_h_environment
    '//////////////////////////////// computer          //////////////////////////////
    '--------------------------------------------------------------------------------
    Public Shared Function computer()

        Try
            ' Without an As clause the result type is Object. An exception yields an empty string.
            computer = My.Computer.Name

        Catch ex As Exception
            computer = ""

        End Try
    End Function
    '//////////////////////////////// User          //////////////////////////////
    '--------------------------------------------------------------------------------
    Public Shared Function User()

        Try
            User = System.Environment.UserName

        Catch ex As Exception
            User = ""

        End Try
    End Function
    '//////////////////////////////// OSVersion       //////////////////////////////
    '--------------------------------------------------------------------------------
    Public Shared Function OSVersion()

        Try
            ' The success path returns the OperatingSystem object, while the catch returns an
            ' empty string, so callers get two different runtime types.
            OSVersion = System.Environment.OSVersion
        Catch ex As Exception
            OSVersion = ""
        End Try
    End Function
    '//////////////////////////////// OS Version 64bit          //////////////////////////////
    '--------------------------------------------------------------------------------
    Public Shared Function OSVersion_64bit() As Boolean
        OSVersion_64bit = False
        Try

            ' The ProgramFiles(x86) variable exists only on 64-bit Windows. GetEnvironmentVariable
            ' returns Nothing when it is absent, so this reports False on 32-bit systems.
            If IsNothing(System.Environment.GetEnvironmentVariable("ProgramFiles(x86)")) = False Then
                OSVersion_64bit = True
            End If
        Catch ex As Exception
            OSVersion_64bit = False
        End Try
    End Function
    '//////////////////////////////// special_folder          //////////////////////////////
    '--------------------------------------------------------------------------------
    Public Shared Function specialfolder_temp() As String

        ' GetTempPath returns the path with a trailing backslash.
        specialfolder_temp = System.IO.Path.GetTempPath
    End Function
    Public Shared Function specialfolder_system32() As String

        specialfolder_system32 = System.Environment.GetFolderPath(Environment.SpecialFolder.System)
    End Function
    Public Shared Function specialfolder_userprofile() As String

        ' Comes from the environment, so it is Nothing when the variable is not set.
        specialfolder_userprofile = System.Environment.GetEnvironmentVariable("userprofile")
    End Function
    Public Shared Function specialfolder_eigene_dateien() As String

        specialfolder_eigene_dateien = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
    End Function
    Public Shared Function specialfolder_windir() As String

        specialfolder_windir = System.Environment.GetEnvironmentVariable("windir")
    End Function
    Public Shared Function specialfolder_ProgramFiles_x86() As String

        specialfolder_ProgramFiles_x86 = System.Environment.GetEnvironmentVariable("ProgramFiles(x86)")
    End Function
    Public Shared Function specialfolder_ProgramFiles() As String

        specialfolder_ProgramFiles = System.Environment.GetEnvironmentVariable("ProgramFiles")
    End Function
    '//////////////////////////////// Domainname          //////////////////////////////
    '--------------------------------------------------------------------------------
    Public Shared Function Domainname()
 
        Try
            Dim xdomainname As String
            xdomainname = System.Environment.UserDomainName
            ' For a local account, UserDomainName equals the machine name. The empty result then
            ' signals that no domain is involved. The comparison is exact.
            If xdomainname = computer() Then
                Domainname = ""
            Else
                Domainname = xdomainname
            End If




        Catch ex As Exception
            Domainname = ""
        End Try
    End Function
    '//////////////////////////////// Process_is_running         //////////////////////////////
    '--------------------------------------------------------------------------------
    Public Shared Function Process_is_running(ByVal xprocess_name As String) As Integer

        ' Counts running processes whose name matches, ignoring case. ProcessName has no .exe
        ' extension, so pass "notepad" rather than "notepad.exe". Example: two open instances give
        ' 2, and 0 means none.
        Process_is_running = 0
        Dim i As Integer
        Dim pproc() As System.Diagnostics.Process
        '
        pproc = Diagnostics.Process.GetProcesses()
        For i = 0 To UBound(pproc)
            If LCase(xprocess_name) = LCase(pproc(i).ProcessName) Then
                Process_is_running = Process_is_running + 1
            End If
        Next
    End Function
End Class
