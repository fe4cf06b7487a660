''' <summary>
''' Provides shared helpers for outgoing mail: turning line breaks into HTML breaks, sending one
''' message through an SMTP server built from the given settings, and two independent address checks
''' of different strictness. eMail_send reports success as a Boolean and, on failure, leaves the
''' error text in Class_h.error_description instead of throwing. The validators share no state:
''' email_gültig applies structural rules to the local part and domain, while eMail_valid only
''' checks the "@" and spaces.
''' </summary>
Public Class Class_h_internet

    ''' <summary>
    ''' Only the platform's newline sequence is replaced, so on Windows "a\r\nb" becomes "a&lt;br
    ''' /&gt;b" while a lone line feed stays as it is; no other characters are HTML-encoded.
    ''' </summary>
    Public Shared Function convert_to_html(ByVal xtext As String) As String
        Dim S_Text As String

        S_Text = Convert.ToString(xtext).Replace(System.Environment.NewLine, "<br />")

        Return S_Text
    End Function
    Public Shared Function eMail_send(ByVal xsmtp_from As String,
                                      ByVal xname_from As String,
                                      ByVal xto As String,
                                      ByVal xcc As String,
                                      ByVal xbcc As String,
                                      ByVal xsubject As String,
                                      ByVal xhtml As Boolean,
                                      ByVal xbody_text As String,
                                      ByVal xbody_html As String,
                                      ByVal ximportance As Boolean,
                                      ByVal xsmtp_server As String,
                                      ByVal xsmtp_server_port As String,
                                      ByVal xsmtp_user As String,
                                      ByVal xsmtp_pwd As String,
                                      ByVal xembedded_image As String,
                                      ByVal xembedded_image_id As String) As Boolean
        Dim SmtpMail As System.Net.Mail.SmtpClient = Nothing
        Dim MailMsg As System.Net.Mail.MailMessage = Nothing
        Try
            eMail_send = False

            SmtpMail = New System.Net.Mail.SmtpClient()
            MailMsg = New System.Net.Mail.MailMessage()

            SmtpMail.Host = xsmtp_server
            ' CInt throws for a non-numeric port, which lands in the Catch and makes the call
            ' return False.
            SmtpMail.Port = CInt(xsmtp_server_port)

            ' Credentials are set only when both user and password are non-empty; otherwise the
            ' client keeps its default credential settings.
            If xsmtp_user <> "" And
               xsmtp_pwd <> "" Then
                Dim SMTPUserInfo As New System.Net.NetworkCredential(xsmtp_user, xsmtp_pwd)
                SmtpMail.UseDefaultCredentials = False
                SmtpMail.Credentials = SMTPUserInfo
            End If

            MailMsg.BodyEncoding = System.Text.Encoding.UTF8

            ' An empty display name uses the bare address; an invalid xsmtp_from throws here and
            ' fails the send.
            If xname_from <> "" Then
                MailMsg.From = New System.Net.Mail.MailAddress(xsmtp_from, xname_from)
            Else
                MailMsg.From = New System.Net.Mail.MailAddress(xsmtp_from)
            End If

            If xto <> "" Then
                For Each xadresse As String In Split(xto, ";")
                    If Trim(xadresse) <> "" Then
                        MailMsg.To.Add(Trim(xadresse))
                    End If
                Next
            End If

            MailMsg.Subject = xsubject
            MailMsg.IsBodyHtml = xhtml

            ' In HTML mode the plain view, when plain text is given, is added before the HTML
            ' view: mail clients show the last view they can display.
            If xhtml = True Then
                Dim aview As System.Net.Mail.AlternateView
                Dim altView As System.Net.Mail.AlternateView
                aview = System.Net.Mail.AlternateView.CreateAlternateViewFromString(xbody_html, Nothing, System.Net.Mime.MediaTypeNames.Text.Html)

                If Not xbody_text = "" Then
                    altView = System.Net.Mail.AlternateView.CreateAlternateViewFromString(xbody_text, Nothing, System.Net.Mime.MediaTypeNames.Text.Plain)
                    MailMsg.AlternateViews.Add(altView)
                End If
                MailMsg.AlternateViews.Add(aview)

                ' The image is attached to the HTML view, so the HTML body must refer to it
                ' through a cid: reference matching xembedded_image_id; in plain-text mode it and
                ' xbody_html are not used.
                If xembedded_image <> "" Then
                    Dim lrImage As New System.Net.Mail.LinkedResource(xembedded_image)
                    lrImage.ContentId = xembedded_image_id
                    aview.LinkedResources.Add(lrImage)
                End If
            Else
                MailMsg.Body = xbody_text
            End If

            If ximportance = True Then
                MailMsg.Priority = System.Net.Mail.MailPriority.High
            End If

            If xcc <> "" Then
                For Each xadresse As String In Split(xcc, ";")
                    If Trim(xadresse) <> "" Then
                        MailMsg.CC.Add(Trim(xadresse))
                    End If
                Next
            End If
            If xbcc <> "" Then
                For Each xadresse As String In Split(xbcc, ";")
                    If Trim(xadresse) <> "" Then
                        MailMsg.Bcc.Add(Trim(xadresse))
                    End If
                Next
            End If
            SmtpMail.Send(MailMsg)

            eMail_send = True

        Catch ex As Exception
            ' Err.Description holds the caught exception's message here, and the Boolean result
            ' stays False.
            Class_h.error_description = Err.Description
        Finally
            ' Disposing the message also releases its views and the linked image file.
            If MailMsg IsNot Nothing Then MailMsg.Dispose()
            If SmtpMail IsNot Nothing Then SmtpMail.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' With xleer_ist_gültig True an empty address is accepted; otherwise it needs exactly one "@",
    ''' no angle brackets, at least two characters before the "@", and a dot in the domain with at
    ''' least two characters on each side of its first dot.
    ''' </summary>
    Public Shared Function email_gültig(ByVal xemail As String, ByVal xleer_ist_gültig As Boolean) As Boolean
        Dim xpos As Integer = 0
        Dim xdomain_all As String
        Dim xdomain_name As String

        email_gültig = False
        If xemail = "" And
           xleer_ist_gültig = True Then
            email_gültig = True
            Exit Function
        End If

        Dim cls_all As New Class_Allgemein

        ' ein "@"
        If cls_all.instr_count(xemail, "@") <> 1 Then
            Exit Function
        End If
        ' nicht mit < > arbeiten
        If InStr(1, xemail, ">") > 0 Then
            Exit Function
        End If
        If InStr(1, xemail, "<") > 0 Then
            Exit Function
        End If

        ' vor dem @ liegen weiterhin mind. 2 Zeichen
        xpos = InStr(1, xemail, "@")
        If Len(Left(xemail, xpos - 1)) < 2 Then
            Exit Function
        End If

        ' mind, 1  punkt nach dem @
        Dim domain As String = Mid(xemail, xpos + 1)
        If cls_all.instr_count(domain, ".") = 0 Then
            Exit Function
        End If
        xpos = InStr(1, domain, ".")

        xdomain_all = Mid(domain, xpos + 1)
        xdomain_name = Left(domain, xpos - 1) ' das ist der Domain_name von z.Bsp.gmail.com nlso Gmail

        ' domain-all und domain_name = mind. 2 zeichen
        If Len(xdomain_all) < 2 Then
            Exit Function
        End If
        If Len(xdomain_name) < 2 Then
            Exit Function
        End If

        email_gültig = True

    End Function
    Public Shared Function eMail_valid(ByVal xemail As String) As Boolean
        Try
            eMail_valid = False
            Dim xpos As Integer = 0

            xpos = xemail.IndexOf("@")
            If xpos = -1 Then
                Exit Function
            End If
            If xemail.LastIndexOf("@") <> xpos Then
                Exit Function
            End If

            xpos = xemail.IndexOf(" ")
            If xpos > -1 Then
                Exit Function
            End If

            If xemail.EndsWith("@") Then
                Exit Function
            End If

            eMail_valid = True

        Catch ex As Exception
            eMail_valid = False
        End Try
    End Function

End Class
