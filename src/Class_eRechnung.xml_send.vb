' Sends one stored e-invoice XML, optionally with a PDF, to the e-invoice SOAP web service and
' records the outcome. The invoice row, the settings row and the form's checkboxes are checked
' first; any failed check logs the problem, shows it and jumps to ExitFunc, so the function
' returns False. The envelope is then built as a string holding the WS-Security username and
' password, the Base64 invoice, the Base64 PDF and optional Settings, and is either copied to the
' clipboard or POSTed. The reply is saved to a file and scanned for ErrorDetail or Success
' elements. On a non-test success the files may be moved and the database row is stamped so that
' the invoice cannot be sent twice.
Imports System.IO
Imports System.Xml
Imports System.Text
Imports System.Net

Partial Public Class Class_eRechnung

   ''' <summary>
   ''' Returns True only when the request was posted and the reply was handled without an error
   ''' exit; every GoTo ExitFunc leaves the result at its default of False. xdatei is the invoice
   ''' XML path and xid_rechnung is the erechnung row ID that is read, checked and later updated.
   ''' </summary>
   Function xml_send(xdatei As String, xid_rechnung As Long) As Boolean

      status_show("XML-Datei senden ...", False)
      status_fehler_show("Prüfen", False)

      Dim xtext As String
      Dim xSOAP_user As String
      Dim xSOAP_pwd As String
      Dim xSOAP_AdditionalResponseEmail As String

      Try

         Call write_log(True, vlog_file, vlog_table, True, "xml_send()", "Start", "")

         ' error_description is cleared before each query so that a message left by an earlier
         ' call is not mistaken for a failure of this one; a failure shows up as a non-empty value
         ' after the call.
         error_description = ""
         ' The ID is concatenated as a Long, so the query text holds only digits. If no row
         ' matches, Rows(0) below raises an exception that the outer Catch logs and reports.
         dt_eRechnung = db_to_dt("select * from erechnung where ID = " & xid_rechnung, True, "")
         If (error_description <> "") Then
            xtext = "Fehler bei Datenbankzugriff (" & error_description & ")."
            Call write_log(True, vlog_file, vlog_table, True, "xml_send()", "Prüfen", xtext)
            status_fehler_show(xtext, True)
            GoTo ExitFunc
         End If

         ' A non-null SOAP_send timestamp marks an invoice as already delivered. It is written
         ' only by the database update of a non-test send, so test transfers can be repeated.
         If Not IsDBNull(dt_eRechnung.Rows(0).Item("SOAP_send")) Then
            xtext = "Die XML-Datei '" & xdatei & "' wurde bereits gesendet (" & dt_eRechnung.Rows(0).Item("SOAP_send") & ")."
            Call write_log(True, vlog_file, vlog_table, True, "xml_send()", "Prüfen", xtext)
            status_fehler_show(xtext, True)
            GoTo ExitFunc
         End If

         ' Either test checkbox makes the run a test: one adds the test="true" flag in Settings,
         ' the other picks the test endpoint. A test run still sends, but it skips the file move
         ' and the database update.
         Dim xis_test As Boolean = True
         If (Not f.xml_send_test_chb.Checked And Not f.xml_send_test_site_chb.Checked) Then
            xis_test = False
         End If

         ' Prüfen: Datei-Existenz
         If Not class_h_file.exists(xdatei) Then
            xtext = "Die XML-Datei '" & xdatei & "' wurde nicht gefunden."
            Call write_log(True, vlog_file, vlog_table, True, "xml_send()", "Prüfen", xtext)
            status_fehler_show(xtext, True)
            GoTo ExitFunc
         End If

         Dim xpdf_datei As String = ""
         ' The PDF is optional; an empty path box means no EmbeddedAttachment is added.
         If (Len(f.PDF_Datei.Text) > 0) Then
            xpdf_datei = f.PDF_Datei.Text
            If (Not class_h_file.exists(xpdf_datei)) Then
               xtext = "Die PDF-Datei '" & f.PDF_Datei.Text & "' wurde nicht gefunden."
               Call write_log(True, vlog_file, vlog_table, True, "xml_send()", "Prüfen", xtext)
               status_fehler_show(xtext, True)
               GoTo ExitFunc
            End If
            ' The limit is in bytes as returned by size_get. A file of exactly 15,000,000 bytes
            ' passes, while 15,000,001 bytes is refused.
            If (size_get(xpdf_datei) > 15000000) Then
               xtext = "Die PDF-Datei '" & f.PDF_Datei.Text & "' ist zu groß (max. 15MB)"
               Call write_log(True, vlog_file, vlog_table, True, "xml_send()", "Prüfen", xtext)
               status_fehler_show(xtext, True)
               GoTo ExitFunc
            End If
         End If

         ' Einstellungen: Webservice
         error_description = ""
         ' Settings come from row 0 of einstellungen; nz supplies the given default when a column
         ' is null.
         dt_einstellungen = db_to_dt("select * from einstellungen", False, vcaption)
         If (error_description = "") Then
            xSOAP_user = nz(dt_einstellungen, 0, "SOAP_user", "")
            xSOAP_pwd = nz(dt_einstellungen, 0, "SOAP_pwd", "")
            xSOAP_AdditionalResponseEmail = nz(dt_einstellungen, 0, "SOAP_AdditionalResponseEmail", "")
         Else
            xtext = "Die Einstellungen konnten nicht ermittelt werden (" & error_description & ")."
            Call write_log(True, vlog_file, vlog_table, True, "xml_send()", "Einstellungen", xtext)
            status_fehler_show(xtext, True)
            GoTo ExitFunc
         End If

         ' The username and password are mandatory because they go into the UsernameToken of the
         ' SOAP header.
         If (xSOAP_user = "") Then
            xtext = "In den Einstellungen ist kein Benutzername (WebService) definiert."
            Call write_log(True, vlog_file, vlog_table, True, "xml_send()", "Einstellungen", xtext)
            status_fehler_show(xtext, True)
            GoTo ExitFunc
         End If

         If (xSOAP_pwd = "") Then
            xtext = "In den Einstellungen ist kein Kennwort (WebService) definiert."
            Call write_log(True, vlog_file, vlog_table, True, "xml_send()", "Einstellungen", xtext)
            status_fehler_show(xtext, True)
            GoTo ExitFunc
         End If

         ' Directory für Verschieben nach erfolgreichem Senden
         Dim xSOAP_success_move_directory As String = nz(dt_einstellungen, 0, "SOAP_success_move_directory", "")
         ' An empty setting turns off moving files after a successful send.
         If (xSOAP_success_move_directory <> "") Then
            ' A value that contains a backslash is taken as a full path that must already exist.
            ' Any other value is a folder name placed below voutput_path and created when missing;
            ' for example "gesendet" with voutput_path "C:\out\" becomes "C:\out\gesendet\".
            If (InStr(xSOAP_success_move_directory, "\") > 0) Then
               If (Not class_h_directory.exists(xSOAP_success_move_directory)) Then
                  xtext = "Das in den Einstellungen definierte Verzeichnis (verschieben nach erfolgreichem Senden) ist ungültig."
                  Call write_log(True, vlog_file, vlog_table, True, "xml_send()", "Einstellungen", xtext)
                  status_fehler_show(xtext, True)
                  GoTo ExitFunc
               End If
            Else
               If (Not class_h_directory.exists(voutput_path & xSOAP_success_move_directory) AndAlso Not class_h_directory.create(voutput_path & xSOAP_success_move_directory)) Then
                  xtext = "Das in den Einstellungen definierte Verzeichnis (verschieben nach erfolgreichem Senden) konnte nicht erstellt werden (" & Err.Description & ")."
                  Call write_log(True, vlog_file, vlog_table, True, "xml_send()", "Einstellungen", xtext)
                  status_fehler_show(xtext, True)
                  GoTo ExitFunc
               End If
               xSOAP_success_move_directory = voutput_path & xSOAP_success_move_directory
            End If
            ' A trailing backslash is ensured so that file names can be appended directly when
            ' moving.
            If (Right(xSOAP_success_move_directory, 1) <> "\") Then
               xSOAP_success_move_directory = xSOAP_success_move_directory & "\"
            End If
         End If

         ' XML vorbereiten
         '<?xml version="1.0" encoding="utf-8"?>
         '<env:Envelope xmlns:enc="http://schemas.xmlsoap.org/soap/encoding/" 
         '              xmlns:env="http://schemas.xmlsoap.org/soap/envelope/" 
         '              xmlns:wsse="http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd" 
         '              xmlns:xsd="http://www.w3.org/2001/XMLSchema/">
         '  <env:Header>
         '    <wsse:Security>
         '      <wsse:UsernameToken>
         '        <wsse:Username>WebService-ID</wsse:Username>
         '        <wsse:Password>WebService-Passwort</wsse:Password>
         '      </wsse:UsernameToken>
         '    </wsse:Security>
         '  </env:Header>
         '  <env:Body>
         '    <deliverInvoiceInvoiceInput xmlns="http://erb.eproc.brz.gv.at/ws/invoicedelivery/201306/">
         '      <Invoice>
         '        <! - -Eine Base64-codierte Rechnung (siehe Kapitel 4.2) - - >      
         '      </Invoice>
         '      <EmbeddedAttachment c:name="Filename">
         '        <! - -An Invoice niemals Attachments base64-codiert anfügen - - >
         '      </EmbeddedAttachment>
         '    </deliverInvoiceInvoiceInput>
         '  </env:Body>
         '</env:Envelope>

         ' XML-Daten einlesen
         Dim xSoapInvoice As String = "<?xml version=""1.0"" encoding=""utf-8""?>"
         ' The envelope follows the template in the comment above. The env and wsse prefixes
         ' declared here must match the prefixes used in the element names appended below.
         xSoapInvoice = xSoapInvoice & "<env:Envelope xmlns:enc=""http://schemas.xmlsoap.org/soap/encoding/"" "
         xSoapInvoice = xSoapInvoice & "xmlns:env = ""http://schemas.xmlsoap.org/soap/envelope/"" "
         xSoapInvoice = xSoapInvoice & "xmlns:wsse = ""http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd"" "
         xSoapInvoice = xSoapInvoice & "xmlns:xsd=""http://www.w3.org/2001/XMLSchema/"">"
         xSoapInvoice = xSoapInvoice & "<env:Header>"
         xSoapInvoice = xSoapInvoice & "<wsse:Security>"
         xSoapInvoice = xSoapInvoice & "<wsse:UsernameToken>"
         ' The credentials go into the WS-Security UsernameToken exactly as stored in the
         ' settings.
         xSoapInvoice = xSoapInvoice & "<wsse:Username>" & xSOAP_user & "</wsse:Username>"
         xSoapInvoice = xSoapInvoice & "<wsse:Password>" & xSOAP_pwd & "</wsse:Password>"
         xSoapInvoice = xSoapInvoice & "</wsse:UsernameToken>"
         xSoapInvoice = xSoapInvoice & "</wsse:Security>"
         xSoapInvoice = xSoapInvoice & "</env:Header>"
         xSoapInvoice = xSoapInvoice & "<env:Body>"
         xSoapInvoice = xSoapInvoice & "<deliverInvoiceInvoiceInput xmlns=""http://erb.eproc.brz.gv.at/ws/invoicedelivery/201306/"">"
         xSoapInvoice = xSoapInvoice & "<Invoice>"

         status_fehler_show("XML-Datei einfügen", False)
         Dim xinvoiceXML As String
         Dim xAddByte() As Byte
         Dim inByte() As Byte
         ' The file is read as text and re-encoded as UTF-8 bytes, so the Base64 content is UTF-8
         ' whatever encoding ReadAllText detected.
         inByte = System.Text.UTF8Encoding.UTF8.GetBytes(System.IO.File.ReadAllText(xdatei))
         ReDim xAddByte((UBound(inByte) - 3))
         ' Bytes 239, 187 and 191 form the UTF-8 byte-order mark; when it is present, those first
         ' three bytes are skipped before Base64 encoding.
         If (inByte(0) = 239 And inByte(1) = 187 And inByte(2) = 191) Then
            For i As Integer = 3 To (UBound(inByte) - 1)
               xAddByte(i - 3) = inByte(i)
            Next
            xinvoiceXML = Convert.ToBase64String(xAddByte)
         Else
            xinvoiceXML = Convert.ToBase64String(inByte)
         End If

         xSoapInvoice = xSoapInvoice & xinvoiceXML
         xSoapInvoice = xSoapInvoice & "</Invoice>"

         ' PDF einfügen (ohne Kontrolle!)
         If (xpdf_datei <> "") Then
            status_fehler_show("PDF-Datei einfügen", False)
            Try
               inByte = System.IO.File.ReadAllBytes(xpdf_datei)
            Catch ex As Exception
               xtext = "Die PDF-Datei '" & xpdf_datei & "' konnte nicht eingelesen werden (" & Err.Description & ")."
               Call write_log(True, vlog_file, vlog_table, True, "xml_send()", "PDF", xtext)
               status_fehler_show(xtext, True)
               GoTo ExitFunc
            End Try
            xinvoiceXML = Convert.ToBase64String(inByte)
            xSoapInvoice = xSoapInvoice & "<EmbeddedAttachment name=""rechnung.pdf"">" & xinvoiceXML & "</EmbeddedAttachment>"
         End If

         ' Test & Zusatzmail
         If (f.xml_send_test_chb.Checked Or xSOAP_AdditionalResponseEmail <> "") Then
            xSoapInvoice = xSoapInvoice & "<Settings "
            If (f.xml_send_test_chb.Checked) Then
               xSoapInvoice = xSoapInvoice & " test=""true"""
            End If
            If (xSOAP_AdditionalResponseEmail <> "") Then
               xSoapInvoice = xSoapInvoice & " AdditionalResponseEmail=""" & xSOAP_AdditionalResponseEmail & """"
            End If
            xSoapInvoice = xSoapInvoice & " />"
         End If

         xSoapInvoice = xSoapInvoice & "</deliverInvoiceInvoiceInput>"
         xSoapInvoice = xSoapInvoice & "</env:Body>"
         xSoapInvoice = xSoapInvoice & "</env:Envelope>"


         ' Clipboard mode stops after building the envelope: nothing is posted, the database is
         ' not touched and the function returns False. Any answer other than No opens the checker
         ' page.
         If (f.xml_send_clipboard_chb.Checked) Then
            Clipboard.SetText(xSoapInvoice)
            If (MsgBox("Der SOAP-Inhalt wurde in die Zwischenablage kopiert. Soll die Seite zum Prüfen des SOAP-Inhalts aufgerufen werden?", vbYesNo + vbQuestion) <> vbNo) Then
               Call shell_run_short("https://test.erb.gv.at/erb?p=soap_tester", True, "")
            End If
            status_show("SOAP-Inhalt wurde erstellt.", False)
            status_fehler_show("", False)
            status_ausblenden(4)
            GoTo ExitFunc
         End If

         ' Verbinden & Send
         Dim xhttp_url As String
         ' The test-site checkbox alone decides the endpoint; both URLs come from the application
         ' settings.
         If (f.xml_send_test_site_chb.Checked) Then
            xhttp_url = My.Settings.eRechnung_at_gv_erb_test_WSInvoiceDeliveryService
         Else
            xhttp_url = My.Settings.eRechnung_at_gv_erb_WSInvoiceDeliveryService
         End If

         status_fehler_show("Verbinden zu " & xhttp_url, False)

         Dim xhttp_request As System.Net.HttpWebRequest
         ' This ServicePointManager setting is process-wide and applies to more than this request.
         System.Net.ServicePointManager.Expect100Continue = True
         xhttp_request = CType(WebRequest.Create(xhttp_url), HttpWebRequest)

         Dim xhttp_proxy As System.Net.IWebProxy = xhttp_request.Proxy

         Dim xhttp_byte As Byte()
         Dim ASCIIEncoding As ASCIIEncoding = New ASCIIEncoding()
         ' Its byte length sets ContentLength, which must be known before the request stream is
         ' opened because write buffering is switched off below.
         xhttp_byte = ASCIIEncoding.GetBytes(xSoapInvoice)

         xhttp_request.Timeout = vhttp_timeout
         ' With buffering off, the body is streamed directly, so ContentLength must equal the
         ' number of bytes written by the Write call.
         xhttp_request.AllowWriteStreamBuffering = False
         xhttp_request.Method = "POST"
         xhttp_request.ContentType = "text/xml; charset=UTF-8"
         xhttp_request.ContentLength = xhttp_byte.Length
         Dim xhttp_new As String = xhttp_proxy.GetProxy(xhttp_request.RequestUri).ToString

         Dim xhttp_stream As Stream
         Try
            ' Connection problems such as name resolution, TLS or proxy failures surface when the
            ' request stream is opened.
            xhttp_stream = xhttp_request.GetRequestStream()
         Catch ex As Exception
            xtext = "HTTP Post: " & Err.Description
            Call write_log(True, vlog_file, vlog_table, True, "xml_send()", "Post", xhttp_url & " - " & xtext)
            status_fehler_show(xtext, True)
            GoTo ExitFunc
         End Try

         Try
            xhttp_stream.Write(xhttp_byte, 0, xhttp_byte.Length)
            xhttp_stream.Close()
         Catch ex As Exception
            xtext = "HTTP Post: " & Err.Description
            Call write_log(True, vlog_file, vlog_table, True, "xml_send()", "Post", xhttp_url & " - " & xtext)
            status_fehler_show(xtext, True)
            GoTo ExitFunc
         End Try

         ' The fourth write_log argument is True for error entries and False for progress entries
         ' such as this one.
         Call write_log(True, vlog_file, vlog_table, False, "xml_send()", "Post", "OK")
         status_fehler_show("Rückmeldung empfangen von " & xhttp_url, False)

         ' Response
         Dim xhttp_response As HttpWebResponse
         Try
            xhttp_request.Timeout = vhttp_timeout
            ' GetResponse throws a WebException for 4xx and 5xx replies, so those are reported by
            ' this Catch; the string check below sees only the remaining codes.
            xhttp_response = xhttp_request.GetResponse
         Catch ex As Exception
            xtext = "HTTP Response: " & Err.Description
            Call write_log(True, vlog_file, vlog_table, True, "xml_send()", "Response", xtext)
            status_fehler_show(xtext, True)
            GoTo ExitFunc
         End Try

         ' Converting the enum to String gives its number, so HttpStatusCode.OK becomes "200".
         Dim xstatus As String = xhttp_response.StatusCode
         If (xstatus <> "200") Then
            xtext = "HTTP StatusCode: " & xstatus & " (Response)"
            Call write_log(True, vlog_file, vlog_table, True, "xml_send()", "Response", xtext)
            status_fehler_show(xtext, True)
            GoTo ExitFunc
         Else
            Call write_log(True, vlog_file, vlog_table, False, "xml_send()", "Response", "HTTP Statuscode :" & xstatus)
         End If

         Dim xhttp_response_stream As Stream
         Try
            xhttp_response_stream = xhttp_response.GetResponseStream
         Catch ex As Exception
            xtext = "HTTP Response: " & Err.Description
            Call write_log(True, vlog_file, vlog_table, True, "xml_send()", "Response", xtext)
            status_fehler_show(xtext, True)
            GoTo ExitFunc
         End Try

         Dim xhttp_response_read As StreamReader = New StreamReader(xhttp_response_stream)
         Dim xhttp_response_content As String
         Try
            xhttp_response_content = xhttp_response_read.ReadToEnd()
            ' The response is closed once read, which releases the connection.
            xhttp_response.Close()
         Catch ex As Exception
            xtext = "HTTP Response (ReadToEnd): " & Err.Description
            Call write_log(True, vlog_file, vlog_table, True, "xml_send()", "Response", xtext)
            status_fehler_show(xtext, True)
            GoTo ExitFunc
         End Try

         Dim xhttp_result As New XmlDocument
         Try
            ' The reply must be well-formed XML. It is parsed once here and then serves both the
            ' saved file and the scan for ErrorDetail and Success.
            xhttp_result.LoadXml(xhttp_response_content)
         Catch ex As Exception
            xtext = "HTTP Response (ToXML): " & Err.Description
            Call write_log(True, vlog_file, vlog_table, True, "xml_send()", "Response", xtext)
            status_fehler_show(xtext, True)
            GoTo ExitFunc
         End Try

         ' Response als Datei speichern
         Dim xfile_response As String = xml_filename(xid_rechnung, True)
         Try
            xhttp_result.Save(xfile_response)
         Catch ex As Exception
            xtext = "Response konnte nicht in Datei '" & xfile_response & "' gespeichert werden: " & Err.Description
            Call write_log(True, vlog_file, vlog_table, True, "xml_send()", "Response", xtext)
            status_fehler_show(xtext, True)
            xfile_response = ""
         End Try


         ' A null flag means no mail, so the answer of the service is still recorded below.
         Dim xmail_outlook As Boolean = nz(dt_einstellungen, 0, "SOAP_mail_outlook", False)
         ' A mail needs a recipient, so without one the mail flag is forced off.
         Dim xmail_recipient As String = nz(dt_einstellungen, 0, "SOAP_mail_recipient", "")
         If (xmail_recipient = "") Then
            xmail_outlook = False
         End If
         Dim xmail_subject_begin As String = "eRechnung: "
         ' The suffix comes from the invoice row, with InvoiceDate formatted as dd.MM.yyyy;
         ' invoice number 42 gives " (ReNr 42 / " followed by the date and ")".
         Dim xmail_subject_add As String = " (ReNr " & dt_eRechnung.Rows(0).Item("InvoiceNumber") & " / " & Format(dt_eRechnung.Rows(0).Item("InvoiceDate"), "dd.MM.yyyy") & ")"

         Dim xmail_attach As Boolean = False
         Dim xmail_body As String = ""

         status_fehler_show("Rückmeldung analysieren", False)

         xtext = ""
         Dim xtext_error As String = ""
         Dim xerrors As Integer = 0
         ' Elements are found by tag name at any depth. Any ErrorDetail sends the run down the
         ' error path, which ends the function without a file move or database update.
         Dim xlist As XmlNodeList = xhttp_result.GetElementsByTagName("ErrorDetail")
         If (xlist.Count > 0) Then
            For i As Integer = 0 To xlist.Count - 1
               '    <ErrorDetail>
               '      <Field>InvoiceHeader.DocumentCurrencyCode</Field>
               '      <Field>InvoiceLine.Item.ClassifiedTaxCategory.Percent</Field>
               '      <Severity>ERROR</Severity>
               '      <Category>INPUT_OUTPUT_DOMAIN</Category>
               '      <Code>0053</Code>
               '      <Message>CurrencyType not in code list.</Message>
               '    </ErrorDetail>
               '    <ErrorDetail>
               '      <Field>InfoInvoiceNumber</Field>
               '      <Severity>ERROR</Severity>
               '      <Category>INFO_BOX</Category>
               '      <Code>0033</Code>
               '      <Message>0101/000637</Message>
               '    </ErrorDetail>
               xtext_error = ""
               ' The children of each ErrorDetail are folded into one line: every Field adds
               ' "name: " and the Message ends the line, while Severity, Category and Code are
               ' ignored. The first sample gives "InvoiceHeader.DocumentCurrencyCode:
               ' InvoiceLine.Item.ClassifiedTaxCategory.Percent: CurrencyType not in code list."
               For ii As Integer = 0 To xlist(i).ChildNodes.Count - 1
                  Select Case xlist(i).ChildNodes(ii).LocalName
                     Case "Field"
                        xtext_error = xtext_error & xlist(i).ChildNodes(ii).InnerText & ": "
                     Case "Message"
                        Try
                           ' An InfoInvoiceNumber entry that only echoes this invoice's own number
                           ' is dropped, so it is not counted as an error. If the comparison
                           ' throws, for example because InvoiceNumber is null, the Catch keeps
                           ' the message.
                           If (xtext_error = "InfoInvoiceNumber: " And xlist(i).ChildNodes(ii).InnerText = dt_eRechnung.Rows(0).Item("InvoiceNumber")) Then
                              xtext_error = ""
                           Else
                              xtext_error = xtext_error & xlist(i).ChildNodes(ii).InnerText
                           End If
                        Catch ex As Exception
                           xtext_error = xtext_error & xlist(i).ChildNodes(ii).InnerText
                        End Try
                  End Select
               Next
               ' Entries that end up empty are neither counted nor listed.
               If (xtext_error <> "") Then
                  xerrors = xerrors + 1
                  xtext = xtext & xtext_error & " / "
                  xmail_body = xmail_body & "<span class =""error"">" & xtext_error & "</span><br><br>"
               End If
            Next
            ' The count heading is put in front once all entries are collected, so the mail body
            ' reads as the heading followed by one span per error.
            xmail_body = "<h2>" & xerrors & " Fehler: </h2></br>" & xmail_body
            xtext = "Rückmeldung: " & xtext
            Call write_log(True, vlog_file, vlog_table, True, "xml_send()", "Response", xtext)
            status_fehler_show(xtext, True)
            status_show(xerrors & " Fehler beim Senden (Rückmeldung)", True)
            ' The error mail's subject is "eRechnung: Fehler " plus the suffix, with
            ' TESTÜBERTRAGUNG added on a test run; the saved reply is passed along as the
            ' attachment.
            If (xmail_outlook = True) Then
               If (Not xis_test) Then
                  xmail_subject_begin = xmail_subject_begin & "Fehler " & xmail_subject_add
               Else
                  xmail_subject_begin = xmail_subject_begin & "Fehler TESTÜBERTRAGUNG " & xmail_subject_add
               End If
               xmail_attach = True
               Call send_outlook(xmail_recipient, "", xmail_subject_begin, xmail_body, xfile_response, xmail_attach)
            End If
            ' The reply file is opened only when it could be saved.
            If (xfile_response <> "") Then
               MsgBox("Beim Senden sind Fehler aufgetreten." & Chr(13) + Chr(10) & Chr(13) + Chr(10) & "Es wird nun die Antwort des Webservices angezeigt.", MsgBoxStyle.Critical, "Senden")
               Call shell_run_short(xfile_response, False, "")
            End If
            GoTo ExitFunc
         End If

         ' DocumentID auslesen
         Dim xresponse_DocumentID As String = ""
         ' Without ErrorDetail, the DocumentID inside Success serves as the delivery receipt. If
         ' several are present the last one wins; if none is present the value stays empty.
         xlist = xhttp_result.GetElementsByTagName("Success")
         If (xlist.Count > 0) Then
            For i As Integer = 0 To xlist.Count - 1
               '    <Success>
               '      <DocumentID>f4c31db8-c2ad-4ea1-94b1-19c626d473ac</DocumentID>
               '    <Success />
               For ii As Integer = 0 To xlist(i).ChildNodes.Count - 1
                  Select Case xlist(i).ChildNodes(ii).LocalName
                     Case "DocumentID"
                        xresponse_DocumentID = xlist(i).ChildNodes(ii).InnerText
                  End Select
               Next
            Next
            Call write_log(True, vlog_file, vlog_table, False, "xml_send()", "Response", "OK: DocumentID '" & xresponse_DocumentID & "'")
         End If

         ' Dateien verschieben
         If (xSOAP_success_move_directory <> "") Then
            ' Files are moved only on a real send that produced both a saved reply and a
            ' DocumentID. Each move is tried on its own and a failure is silently skipped; a path
            ' variable changes only after its move succeeded, so the database stores where the
            ' file actually is.
            If (f.xml_send_test_chb.Checked = False And f.xml_send_test_site_chb.Checked = False) Then
               If (xfile_response <> "" And xresponse_DocumentID <> "") Then
                  status_fehler_show("Dateien verschieben", False)
                  Try
                     File.Move(xfile_response, xSOAP_success_move_directory & filename_get(xfile_response))
                     xfile_response = xSOAP_success_move_directory & filename_get(xfile_response)
                  Catch ex As Exception
                  End Try
                  Try
                     File.Move(xdatei, xSOAP_success_move_directory & filename_get(xdatei))
                     xdatei = xSOAP_success_move_directory & filename_get(xdatei)
                  Catch ex As Exception
                  End Try
               End If
            End If
         End If

         ' Update
         If (Not xis_test) Then

            status_fehler_show("In Datenbank eintragen", False)
            ' The row is read again right before writing. Setting SOAP_send to Now is what makes
            ' the check at the start refuse a second send.
            dt_eRechnung = db_to_dt("select * from erechnung where ID = " & xid_rechnung, True, "")

            dt_eRechnung.Rows(0).Item("SOAP_send") = Now
            dt_eRechnung.Rows(0).Item("PDF_Datei") = xpdf_datei
            If (xresponse_DocumentID <> "") Then
               dt_eRechnung.Rows(0).Item("response_DocumentID") = xresponse_DocumentID
            End If
            ' SOAP_send_response holds the reply path, which is empty when the reply could not be
            ' saved. XML_Datei is overwritten only when the move feature is on.
            dt_eRechnung.Rows(0).Item("SOAP_send_response") = xfile_response
            If (xSOAP_success_move_directory <> "") Then
               dt_eRechnung.Rows(0).Item("XML_Datei") = xdatei
            End If
            Call dt_to_db(dt_eRechnung, "eRechnung", "ID")
            If (error_description <> "") Then
               xtext = error_description
               Call write_log(True, vlog_file, vlog_table, True, "xml_send()", "DB_update", xtext)
               status_fehler_show(xtext, True)
               GoTo ExitFunc
            End If

         End If

         ' Anzeige
         Call eRechnung_show(xid_rechnung)
         ' The result is set to True here, before the final messages and mail, so an exception
         ' raised after this point still leaves True.
         xml_send = True
         xtext = "eRechnung wurde gesendet ("
         If (xis_test) Then
            xtext = xtext & "Test-Übertragung!, "
         End If
         xtext = xtext & "ID=" & xid_rechnung & ",PDF=" & xpdf_datei & ", DocumentID=" & xresponse_DocumentID & ")"
         Call write_log(True, vlog_file, vlog_table, False, "xml_send()", "Ende", xtext)
         status_show("eRechnung wurde gesendet.", False)
         status_fehler_show("", False)
         status_ausblenden(3)

         Dim xshow_response As Boolean = False

         ' The messages and mail below need the saved reply. Without a DocumentID the outcome is
         ' unclear, so the subject says "Fehler?" and the reply is always shown; with a DocumentID
         ' the reply is shown only when SOAP_success_show_response is set.
         If (xfile_response <> "") Then
            If (xresponse_DocumentID <> "") Then
               Dim xtext_msg As String = ""
               If (dt_einstellungen.Rows(0).Item("SOAP_success_show_response") = True) Then
                  xtext_msg = "Es wird nun die Antwort des Webservices angezeigt."
                  xshow_response = True
               End If
               If (xis_test) Then
                  MsgBox("Test-Übertragung erfolgreich." & xtext_msg, MsgBoxStyle.Information, "Senden")
                  xmail_subject_begin = xmail_subject_begin & "OK TESTÜBERTRAGUNG " & xmail_subject_add
               Else
                  MsgBox("Übertragung erfolgreich." & xtext_msg, MsgBoxStyle.Information, "Senden")
                  xmail_subject_begin = xmail_subject_begin & "OK " & xmail_subject_add
               End If
            Else
               xmail_subject_begin = xmail_subject_begin & "Fehler? " & xmail_subject_add
               MsgBox("Es wird nun die Antwort des Webservices angezeigt.", MsgBoxStyle.Information, "Senden")
               xshow_response = True
            End If

            ' The success mail uses the body and attach flag as first set, an empty body and
            ' xmail_attach False, because only the error path changes them and that path has
            ' already ended.
            If (xmail_outlook = True) Then
               status_fehler_show("Mail (Outlook) versenden", False)
               Call send_outlook(xmail_recipient, "", xmail_subject_begin, xmail_body, xfile_response, xmail_attach)
            End If

            If (xshow_response) Then Call shell_run_short(xfile_response, False, "")
            status_fehler_show("", False)
         End If

      Catch ex As Exception
         ' This catches anything the inner blocks do not handle, such as a missing invoice row or
         ' an error while reading the XML file, and logs it under "XML".
         xtext = Err.Description
         Call write_log(True, vlog_file, vlog_table, True, "xml_send()", "XML", xtext)
         status_fehler_show(xtext, True)
      End Try

' This is the common exit for every early return. Nothing is reset here, so the last status text
' shown stays visible.
ExitFunc:

   End Function

End Class
