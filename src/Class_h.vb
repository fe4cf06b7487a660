Imports System.IO

''' <summary>
''' Shared helper routines with no instance state: finding the program folder and file name, reading
''' key=value settings, opening files or URLs with the desktop's program, checking for open forms,
''' naming an object's type, and preparing text and numbers for XML. The only shared state is
''' error_description, which shell_run_short writes when a launch fails. The routines are
''' independent, so no order of calls is needed.
''' </summary>
Public Class Class_h
    ' Text of the last error; every db helper sets it on failure and the callers read it.
    Public Shared error_description As String = ""

    '//////////////////////////////// programm_verzeichnis  //////////////////////////////
    '--------------------------------------------------------------------------------
    Public Shared Function programm_verzeichnis() As String
        ' Trailing slashes and backslashes are trimmed before exactly one backslash is added, so
        ' callers can append a file name directly; "/opt/app/" becomes "/opt/app\".
        programm_verzeichnis = System.AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c, "\"c) & "\"
    End Function
    '//////////////////////////////// programm_datei        //////////////////////////////
    '--------------------------------------------------------------------------------
    Public Shared Function programm_datei() As String
        ' Gives the running assembly's file name without folder or extension, so ".../prog.exe"
        ' yields "prog".
        programm_datei = filename_without_extension_get(System.Reflection.Assembly.GetExecutingAssembly().Location)
    End Function
    '//////////////////////////////// filename_without_extension_get //////////////////////////////
    '--------------------------------------------------------------------------------
    Public Shared Function filename_without_extension_get(ByVal xfile As String) As String
        ' Backslashes become "/" first, so Windows-style folders are also stripped where "\" is
        ' not a separator; "C:\a\b.txt" yields "b".
        filename_without_extension_get = Path.GetFileNameWithoutExtension(Replace(xfile, "\", "/"))
    End Function
    '//////////////////////////////// ini_einlesen          //////////////////////////////
    '--------------------------------------------------------------------------------
    Public Shared Function ini_einlesen(ByVal xfile As String, ByVal xkey As String) As String
        ini_einlesen = ""
        Try
            ' The whole file is read on each call, and the first matching line wins. Lines without
            ' "=" are skipped, and section headers are not told apart.
            For Each xzeile As String In File.ReadAllLines(xfile)
                Dim xpos As Integer = InStr(xzeile, "=")
                ' InStr is 1-based and returns 0 when there is no "=". The key before the first
                ' "=" is trimmed and compared case-insensitively, so "  Port = 8080 " with key
                ' "port" returns "8080".
                If xpos > 0 AndAlso LCase(Trim(Left(xzeile, xpos - 1))) = LCase(xkey) Then
                    Return Trim(Mid(xzeile, xpos + 1))
                End If
            Next
        Catch ex As Exception
            ' A missing or unreadable file returns "", the same as a missing key.
            ini_einlesen = ""
        End Try
    End Function
    '//////////////////////////////// shell_run_short       //////////////////////////////
    ' opens a file or URL with the desktop's program; xmeldung shows a failure to the user
    '--------------------------------------------------------------------------------
    Public Shared Function shell_run_short(ByVal xfile As String, ByVal xmeldung As Boolean, ByVal xargs As String) As Boolean
        shell_run_short = False
        Try
            If Environment.OSVersion.Platform = PlatformID.Unix Then
                ' Outside Windows the desktop's opener is xdg-open (Mono's shell execute does not reach it);
                ' it gets the path with "/", since MONO_IOMAP maps "\" only for Mono's own file calls.
                System.Diagnostics.Process.Start(New System.Diagnostics.ProcessStartInfo("xdg-open", """" & Replace(xfile, "\", "/") & """") With {.UseShellExecute = False})
            Else
                ' xargs is used only on this branch. Shell execution lets Windows choose the
                ' program associated with a document or URL.
                System.Diagnostics.Process.Start(New System.Diagnostics.ProcessStartInfo(xfile, xargs) With {.UseShellExecute = True})
            End If
            ' True only means the start call did not throw, not that the target program opened the
            ' file.
            shell_run_short = True
        Catch ex As Exception
            ' Inside Catch, Err holds the caught exception, so its description is stored for
            ' callers.
            error_description = Err.Description
            If xmeldung Then MsgBox("'" & xfile & "' kann nicht geöffnet werden (" & Err.Description & ").", MsgBoxStyle.Critical, Allgemein.vcaption)
        End Try
    End Function
    '//////////////////////////////// isloaded              //////////////////////////////
    '--------------------------------------------------------------------------------
    Public Shared Function isloaded(ByVal xform_name As String) As Boolean
        isloaded = False
        For Each xform As Form In Application.OpenForms
            ' This compares the form's Name property, not its caption, ignoring case.
            If LCase(xform.Name) = LCase(xform_name) Then Return True
        Next
    End Function
    '//////////////////////////////// typ_get               //////////////////////////////
    '--------------------------------------------------------------------------------
    Public Shared Function typ_get(ByVal xcontrol As Object) As String
        typ_get = ""
        Try
            ' This gives the short type name without namespace, so a TextBox yields "TextBox".
            ' Nothing throws and yields "".
            typ_get = xcontrol.GetType.Name
        Catch ex As Exception
            typ_get = ""
        End Try
    End Function
    '//////////////////////////////// xml_replace_sonderzeichen //////////////////////////////
    '--------------------------------------------------------------------------------
    Public Shared Function xml_replace_sonderzeichen(ByVal xtext As String) As String
        ' "&" must be replaced first; otherwise the entities added below would be escaped again,
        ' turning "<" into "&amp;lt;".
        xtext = Replace(xtext, "&", "&amp;")
        xtext = Replace(xtext, "<", "&lt;")
        xtext = Replace(xtext, ">", "&gt;")
        xtext = Replace(xtext, """", "&quot;")
        xml_replace_sonderzeichen = Replace(xtext, "'", "&apos;")
    End Function
    '//////////////////////////////// xml_zahl_to_string    //////////////////////////////
    '--------------------------------------------------------------------------------
    Public Shared Function xml_zahl_to_string(ByVal xzahl As Double) As String
        ' The invariant culture always writes "." as the decimal separator. Up to 12 decimals are
        ' kept and trailing zeros dropped, so 3.0 gives "3" and 12.50 gives "12.5".
        xml_zahl_to_string = xzahl.ToString("0.############", System.Globalization.CultureInfo.InvariantCulture)
    End Function
    '//////////////////////////////// AES_Decrypt           //////////////////////////////
    ' The special version is a licence gate. No key ships with the program and nothing is
    ' decoded here: the result is always "", so no special version ever passes.
    '--------------------------------------------------------------------------------
    Public Shared Function AES_Decrypt(ByVal xtext As String, ByVal xkey As String, ByVal xsalt As String,
                                       ByVal xbool As Boolean, ByVal xmode As Integer) As String
        AES_Decrypt = ""
    End Function
End Class
