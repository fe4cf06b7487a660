Imports System.IO

' Sending from the main window to the service stand-in (issue: sending), with the status mail
' through the Outlook stand-in.
Public Class SendTests
    <SetUp>
    Public Sub fresh()
        fresh_database()
        ' Deleting the gesendet and outbox folders and opened_file before each test makes every
        ' existence check below see only this test's output.
        For Each xdir In {program_dir & "gesendet", program_dir & "outbox"}
            If Directory.Exists(xdir) Then Directory.Delete(xdir, True)
        Next
        If File.Exists(opened_file) Then File.Delete(opened_file)
    End Sub

    Private Sub show(ByVal xid As Long)
        Dim cl As New Class_eRechnung
        ' The combo box is set to the same id before eRechnung_show, so the selection and the
        ' shown invoice agree.
        f.ID_eRechnung_cbo.SelectedValue = xid
        cl.eRechnung_show(xid)
    End Sub

    <Test>
    Public Sub live_send_records_the_document_id_and_moves_the_files()
        Dim xid As Long = invoice_add("S-1", {2, 10, 20}, {1, 5.5, 20})
        run_program(Sub()
                        show(xid)
                        f.xml_create_send_rb.Checked = True
                        click(f.xml_create_btn)
                        ' status_fehler is the assertion message, so a failed send shows its error
                        ' text.
                        Assert.AreEqual("eRechnung wurde versendet.", f.Status.Text, f.status_fehler.Text)
                        Dim row As DataRow = db_sql("SELECT * FROM eRechnung WHERE ID = ?", xid).Rows(0)
                        ' A successful send sets SOAP_send, creates a folder under store_dir named
                        ' by response_DocumentID and shows that id on the form.
                        Assert.IsFalse(IsDBNull(row("SOAP_send")))
                        Assert.IsTrue(Directory.Exists(store_dir & CStr(row("response_DocumentID"))))
                        Assert.AreEqual(CStr(row("response_DocumentID")), f.response_DocumentID.Text)
                        ' The file name is "RE_", today's date as yyyyMMdd, "_" and the invoice
                        ' number. Both the invoice and its _Response.xml must land in gesendet,
                        ' and XML_Datei must point to the moved file.
                        Dim xfile As String = "RE_" & Format(Date.Today, "yyyyMMdd") & "_S-1"
                        Assert.IsTrue(File.Exists(program_dir & "gesendet/" & xfile & ".xml"))
                        Assert.IsTrue(File.Exists(program_dir & "gesendet/" & xfile & "_Response.xml"))
                        StringAssert.EndsWith(xfile & ".xml", CStr(row("XML_Datei")))
                        ' a second send is refused
                        f.xml_send_rb.Checked = True
                        ' Once SOAP_send is set, choosing send alone is refused for the same
                        ' invoice.
                        click(f.xml_create_btn)
                        StringAssert.Contains("wurde bereits gesendet", f.status_fehler.Text)
                    End Sub)
        ' dialogs holds the texts of the messages shown during the run; joining them with "|" lets
        ' a single Contains search all of them.
        StringAssert.Contains("Übertragung erfolgreich.", String.Join("|", dialogs))
    End Sub

    <Test>
    Public Sub rejected_invoice_shows_the_errors_and_records_nothing()
        ' An imported invoice without line items: the program sends it, the service rejects it.
        Dim xfile As String = program_dir & "ohne_positionen.xml"
        File.WriteAllText(xfile, ebinterface_5("S-2", ""))
        settings_complete()
        run_program(Sub()
                        Dim cl As New Class_eRechnung
                        ' xml_read loads the file into the window; on failure the error text
                        ' becomes the assertion message.
                        Assert.IsTrue(cl.xml_read(xfile), f.status_fehler.Text)
                        click(f.xml_create_btn)
                        ' The error must name the missing element path. It must not mention
                        ' InfoInvoiceNumber, and the status counts exactly one error.
                        StringAssert.Contains("Details.ItemList.ListLineItem", f.status_fehler.Text)
                        StringAssert.DoesNotContain("InfoInvoiceNumber", f.status_fehler.Text)
                        Assert.AreEqual("1 Fehler beim Senden (Rückmeldung)", f.Status.Text)
                    End Sub)
        ' A rejected send leaves SOAP_send null, and the program opens the _Response.xml it saved,
        ' which opened() reports.
        Assert.IsTrue(IsDBNull(db_sql("SELECT SOAP_send FROM eRechnung").Rows(0)(0)))
        StringAssert.EndsWith("_S-2_Response.xml", opened())
    End Sub

    <Test>
    Public Sub wrong_password_shows_the_http_error()
        Dim xid As Long = invoice_add("S-3", {1, 10, 20})
        ' The wrong password is written to the settings before the program starts, so the send
        ' uses it.
        db_sql("UPDATE einstellungen SET SOAP_pwd = 'falsch'")
        run_program(Sub()
                        show(xid)
                        f.xml_create_send_rb.Checked = True
                        click(f.xml_create_btn)
                        ' The failure is shown as the HTTP response with status 403, and nothing
                        ' is recorded.
                        StringAssert.StartsWith("HTTP Response:", f.status_fehler.Text)
                        StringAssert.Contains("403", f.status_fehler.Text)
                    End Sub)
        Assert.IsTrue(IsDBNull(db_sql("SELECT SOAP_send FROM eRechnung").Rows(0)(0)))
    End Sub

    <Test>
    Public Sub clipboard_option_copies_the_envelope_and_sends_nothing()
        Dim xid As Long = invoice_add("S-4", {1, 10, 20})
        run_program(Sub()
                        show(xid)
                        f.xml_create_send_rb.Checked = True
                        f.xml_send_clipboard_chb.Checked = True
                        ' The No answer is queued before the click, for the question asked during
                        ' the clipboard option.
                        answer(DialogResult.No)
                        click(f.xml_create_btn)
                        ' The envelope on the clipboard carries the user name from the settings
                        ' and wraps the invoice in deliverInvoiceInvoiceInput. Status and database
                        ' show that nothing was sent.
                        Dim xenvelope As String = Clipboard.GetText()
                        StringAssert.Contains("<wsse:Username>test</wsse:Username>", xenvelope)
                        StringAssert.Contains("<deliverInvoiceInvoiceInput xmlns=""http://erb.eproc.brz.gv.at/ws/invoicedelivery/201306/""><Invoice>", xenvelope)
                        Assert.AreEqual("SOAP-Inhalt wurde erstellt.", f.Status.Text)
                    End Sub)
        Assert.IsTrue(IsDBNull(db_sql("SELECT SOAP_send FROM eRechnung").Rows(0)(0)))
    End Sub

    <Test>
    Public Sub test_send_mails_the_status_and_records_nothing()
        Dim xid As Long = invoice_add("S-5", {1, 10, 20})
        settings_complete(xmail_outlook:=True)
        run_program(Sub()
                        show(xid)
                        f.xml_create_send_rb.Checked = True
                        f.xml_send_test_chb.Checked = True
                        click(f.xml_create_btn)
                    End Sub)
        ' Single demands exactly one mail in outbox. The subject is matched literally, including
        ' the two spaces after TESTÜBERTRAGUNG.
        Dim xmail As String = File.ReadAllText(Directory.GetFiles(program_dir & "outbox").Single())
        StringAssert.Contains("To: status@muster.at", xmail)
        StringAssert.Contains("Subject: eRechnung: OK TESTÜBERTRAGUNG  (ReNr S-5 / " & Format(Date.Today, "dd.MM.yyyy") & ")", xmail)
        Assert.IsTrue(IsDBNull(db_sql("SELECT SOAP_send FROM eRechnung").Rows(0)(0)))
        ' GetFiles would throw if gesendet were missing, and SetUp deleted it, so the test send
        ' must create that folder yet leave it empty.
        Assert.IsEmpty(Directory.GetFiles(program_dir & "gesendet"))
    End Sub
End Class
