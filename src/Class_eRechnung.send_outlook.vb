' Sends an e-mail through a locally installed Outlook via late-bound COM automation and reports
' success as a Boolean. A non-empty body is wrapped in an HTML page with a fixed stylesheet. The
' sender account is chosen by display name. Semicolon-separated recipient and attachment lists are
' split and added one by one before the message is sent. Failures are written through
' Class_h_log.write_log using the shared vlog_eventlog, vlog_file and vlog_table settings, and the
' function returns False.
Imports System
Imports system.Windows.Forms
Imports System.Data.SqlClient
Imports System.IO
Imports Microsoft.win32

Partial Public Class Class_eRechnung


    '-------------------------------------------------------------------------------------------
    '----- mit Outlook als Absender verschicken - TEST TEST TEST / noch NICHT im Betrieb
    Function send_outlook(ByVal xrecipient As String, ByVal xfrom As String, ByVal xsubject As String, ByVal xbody As String, ByVal xattachment As String, ByVal ximportance As Boolean) As Boolean

        ' The result stays False unless execution reaches the end of the Try block after Send, so
        ' every early Exit Function below reports failure.
        send_outlook = False

        ' Both start empty, so the CC and BCC blocks further down only run if these hold
        ' addresses.
        Dim xcc_outlook As String = ""
        Dim xbcc_outlook As String = ""

        Try

            '----- Body formatieren
            If Not xbody = "" Then
                ' Keep the caller's text so it can be placed inside the HTML wrapper built next.
                Dim xtmp As String = xbody
                xbody = "<html><head><title>eRechnung</title>"
                xbody = xbody & "<style type='text/css'>"
                ' The caller's body can use h1 to h5 and the span classes OK, error, OK_f and
                ' error_f. Navy versus red and bold versus normal tell them apart.
                xbody = xbody & "h1 { font-family:Verdana; font-size:10pt; font-weight:bold; color:navy; } "
                xbody = xbody & "h2 { font-family:Verdana; font-size:10pt; font-weight:bold; color:red; } "
                xbody = xbody & "h3 { font-family:Verdana; font-size:8pt; font-weight:bold; color:navy; } "
                xbody = xbody & "h4 { font-family:Verdana; font-size:8pt; font-weight:bold; color:red; } "
                xbody = xbody & "h5 { font-family:Verdana; font-size:8pt; font-weight:normal; color:navy; } "
                xbody = xbody & "span.OK { font-family:Verdana; font-size:8pt; font-weight:normal; color:navy; } "
                xbody = xbody & "span.error { font-family:Verdana; font-size:8pt; font-weight:normal; color:red; } "
                xbody = xbody & "span.OK_f { font-family:Verdana; font-size:8pt; font-weight:bold; color:navy; } "
                xbody = xbody & "span.error_f { font-family:Verdana; font-size:8pt; font-weight:bold; color:red; } "
                xbody = xbody & "</style></head><body style=" & ControlChars.Quote & "font-family:Verdana; font-size:8pt; font-weight:normal; color:black; &" & ControlChars.Quote & ">"
                xbody = xbody & xtmp
                xbody = xbody & "</body></html>"
            End If

            '----- Outlook öffnen
            Dim myOApp As Object
            ' CreateObject binds late, so this needs Outlook installed on the machine. Without it
            ' the failure is logged and the function returns False.
            Try
                myOApp = CreateObject("OutLook.Application")
            Catch ex As Exception
                Class_h_log.write_log(vlog_eventlog, vlog_file, vlog_table, True, "send_outlook()", "Outlook", "CreateObject():" & Err.Description)
                Exit Function
            End Try

            Dim myOMail As Object
            Try
                ' Item type 0 is a mail item in the Outlook object model.
                myOMail = myOApp.CreateItem(0)
            Catch ex As Exception
                Class_h_log.write_log(vlog_eventlog, vlog_file, vlog_table, True, "send_outlook()", "Outlook", "CreateItem():" & Err.Description)
                Exit Function
            End Try

            '----- ggf. Mailadresse des Senders setzen
            Try
                ' An empty sender leaves Outlook's default account in place.
                If Len(xfrom) > 0 Then
                    Dim xmyAccount As Object
                    Dim xfound As Boolean = False
                    ' The loop does not stop at the first match, so if several accounts share the
                    ' display name, the last one found is used.
                    For Each xmyAccount In myOApp.Session.Accounts

                        ' The comparison is an exact, late-bound string equality on DisplayName.
                        If xmyAccount.DisplayName = xfrom Then
                            myOMail.SendUsingAccount = xmyAccount
                            xfound = True
                        End If
                    Next
                    If Not xfound Then
                        Class_h_log.write_log(vlog_eventlog, vlog_file, vlog_table, True, "send_outlook()", "Outlook", "Absender Konto '" & xfrom & "' konnte nicht ermittelt werden")
                        Exit Function
                    End If
                End If
            Catch ex As Exception
                Class_h_log.write_log(vlog_eventlog, vlog_file, vlog_table, True, "send_outlook()", "Outlook", "Absender Konto ermitteln:" & Err.Description)
                Exit Function
            End Try

            '----- EMPFÄNGER (to)
            '----- Adressen in Array verwandeln, da Outlook nur Empfänger-Array verarbeiten kann
            Dim i As Integer = 0
            ' Appending a trailing ";" makes Split return one extra empty element, so UBound
            ' equals the number of addresses. For example, "a@x;b@y" becomes "a@x;b@y;", which
            ' splits into 3 elements, so UBound is 2 and the loop adds indexes 0 and 1.
            If Not Right(xrecipient, 1) = ";" Then xrecipient = xrecipient & ";"
            Dim myOutlookMailTo() As String = Split(xrecipient, ";")
            i = UBound(myOutlookMailTo)
            ' With a single address, "a@x;" splits into 2 elements and UBound is 1, so only
            ' element 0 is added. The loop would produce the same result.
            If i = 1 Then
                '----- Nur EINE Mailadresse
                myOMail.Recipients.add(Trim(myOutlookMailTo(0)))
            Else
                '----- Mehrfach-Adressen
                For j = 0 To i - 1
                    myOMail.Recipients.add(Trim(myOutlookMailTo(j)))
                Next
            End If

            '----- Adressen in Array verwandeln, da Outlook nur Empfänger-Array verarbeiten kann
            If Not xcc_outlook = "" Then
                If Not Right(xcc_outlook, 1) = ";" Then xcc_outlook = xcc_outlook & ";"
                Dim myOutlookMailCC() As String = Split(xcc_outlook, ";")
                i = UBound(myOutlookMailCC)
                If i = 1 Then
                    ' Add returns the new recipient, and setting its Type to 2 marks it as a CC
                    ' recipient.
                    myOMail.Recipients.add(Trim(myOutlookMailCC(0))).type = 2
                Else
                    For j = 0 To i - 1
                        myOMail.Recipients.add(Trim(myOutlookMailCC(j))).type = 2
                    Next
                End If
            End If

            '----- Adressen in Array verwandeln, da Outlook nur Empfänger-Array verarbeiten kann
            If Not xbcc_outlook = "" Then
                If Not Right(xbcc_outlook, 1) = ";" Then xbcc_outlook = xbcc_outlook & ";"
                Dim myOutlookMailBco() As String = Split(xbcc_outlook, ";")
                i = UBound(myOutlookMailBco)
                If i = 1 Then
                    myOMail.Recipients.add(Trim(myOutlookMailBco(0))).type = 2
                Else
                    For j = 0 To i - 1
                        myOMail.Recipients.add(Trim(myOutlookMailBco(j))).type = 2
                    Next
                End If
            End If

            '----- Nachricht zusammensetzen
            myOMail.Subject = xsubject
            If Not xbody = "" Then
                myOMail.bodyformat = 2
                myOMail.htmlbody = xbody
            End If

            '----- Importance HIGH? (0=low, 1=normal (ohne Eintrag), 2=high)
            If ximportance Then myOMail.Importance = 2

            '----- Anhänge
            If Not xattachment = "" Then
                ' The trailing-separator trick used for recipients makes UBound the count of
                ' attachment paths here too.
                If Not Right(xattachment, 1) = ";" Then xattachment = xattachment & ";"
                Dim myOutlookMAilATT() As String = Split(xattachment, ";")
                i = UBound(myOutlookMAilATT)
                For j = 0 To i - 1
                    Dim xatt As String = ""
                    xatt = Trim(myOutlookMAilATT(j))
                    Try
                        ' A missing file is logged and skipped with GoTo, so the remaining
                        ' attachments are still processed and the mail is still sent.
                        If File.Exists(xatt) = False Then
                            Class_h_log.write_log(vlog_eventlog, vlog_file, vlog_table, True, "send_outlook()", "Attachment", "Datei '" & xatt & " nicht vorhanden")
                            GoTo weiter
                        End If
                        myOMail.attachments.add(xatt)
weiter:
                    Catch ex As Exception
                        Class_h_log.write_log(vlog_eventlog, vlog_file, vlog_table, True, "send_outlook()", "Attachment", " Datei '" & xatt & "': " & Err.Description)
                    End Try
                Next
            End If

            '----- SENDEN
            myOMail.send()

            '----- Resourcen freigeben
            myOMail = Nothing

            ' True is reached only after Send returned without an exception.
            send_outlook = True

        Catch ex As Exception

            send_outlook = False
            Class_h_log.write_log(vlog_eventlog, vlog_file, vlog_table, True, "send_outlook()", "Fehler", Err.Description)

        End Try

    End Function


End Class
