Imports System.IO
Imports System.Reflection
Imports System.Xml

' The invoice jobs run from the main window, one test each (job numbers as in PROJECT.md).
Public Class JobTests
    ''' <summary>
    ''' Today's date as dd.MM.yyyy, the form the program uses for invoice dates in its header and
    ''' status texts.
    ''' </summary>
    Private ReadOnly today As String = Format(Date.Today, "dd.MM.yyyy")

    ''' <summary>
    ''' Each test starts on a new database built from eRechnung.sql and with no opener record, so
    ''' opened() sees only what this test hands on.
    ''' </summary>
    <SetUp>
    Public Sub fresh()
        fresh_database()
        File.Delete(opened_file)
    End Sub

    ' The user picks the invoice in the list.
    Private Sub pick(ByVal xid As Long)
        ' Activates the main window and focuses the list before setting SelectedValue, as a user's
        ' pick does; pump(50) then lets the selection's events and timers run before the test
        ' reads the form.
        f.Activate()
        f.ID_eRechnung_cbo.Focus()
        f.ID_eRechnung_cbo.SelectedValue = xid
        pump(50)
    End Sub

    ''' <summary>
    ''' Calls a control's protected On... method by reflection, found by name and by the runtime
    ''' type of xargs, so the control raises its event as the UI would; a wrong name or type makes
    ''' GetMethod return Nothing and the call throw.
    ''' </summary>
    Private Sub raise(ByVal xcontrol As Object, ByVal xmethod As String, ByVal xargs As EventArgs)
        xcontrol.GetType.GetMethod(xmethod, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {xargs.GetType}, Nothing).Invoke(xcontrol, {xargs})
    End Sub

    ''' <summary>
    ''' Reads the invoice row straight from the file, past the program; with no invoice of that
    ''' number Rows(0) throws.
    ''' </summary>
    Private Function invoice(ByVal xnumber As String) As DataRow
        Return db_sql("SELECT * FROM eRechnung WHERE InvoiceNumber = ?", xnumber).Rows(0)
    End Function

    ''' <summary>
    ''' Opens the item dialog through the add button, types the values as a user would, in German
    ''' number format such as "10,00", and saves.
    ''' </summary>
    Private Sub add_item(ByVal xdescription As String, ByVal xquantity As String, ByVal xprice As String, ByVal xvat As String)
        click(f.Detail_add_btn)
        f_detail.Description.Text = xdescription
        f_detail.Quantity.Text = xquantity
        f_detail.UnitPrice.Text = xprice
        f_detail.VATRate.Text = xvat
        click(f_detail.Speichern_btn)
    End Sub

    ''' <summary>
    ''' Raises a content click on the Detail_Bearbeiten cell of row xrow, which opens that line item
    ''' in f_detail.
    ''' </summary>
    Private Sub edit_item(ByVal xrow As Integer)
        raise(f.Detail_DataGridView, "OnCellContentClick", New DataGridViewCellEventArgs(f.Detail_Bearbeiten.Index, xrow))
    End Sub

    <Test>
    Public Sub job2_new_invoice_takes_biller_bank_and_dates_from_the_settings()
        settings_complete()
        run_program(Sub()
                        click(f.ID_eRechnung_new_btn)
                        f_neu.InvoiceNumber.Text = "N-1"
                        f_neu.Recipient_Name.Text = "Kunde AG"
                        f_neu.Recipient_Street.Text = "Ring 2"
                        f_neu.Recipient_ZIP.Text = "8010"
                        ' The first save lacks the town and must be refused with this status text;
                        ' the invoice is saved only once the town is filled in.
                        click(f_neu.Speichern_btn)
                        Assert.AreEqual("Es wurde kein Ort (Rechnungsempfänger) eingeben.", f_neu.Status.Text)
                        f_neu.Recipient_Town.Text = "Graz"
                        click(f_neu.Speichern_btn)
                        Assert.AreEqual("N-1", f.InvoiceNumber.Text)
                        Assert.AreEqual("Muster GmbH", f.Biller_Name.Text)
                        Assert.AreEqual("AT611904300234573201", f.IBAN.Text)
                        ' settings_complete stores 30 payment days and 10 discount days, so a new
                        ' invoice of today is due in 30 days, with its discount date in 10.
                        Assert.AreEqual(Date.Today.AddDays(30), CDate(f.PaymentConditions_DueDate.Text))
                        Assert.AreEqual(Date.Today.AddDays(10), CDate(f.Discount_PaymentDate.Text))
                        ' The list must select the new invoice, and the form must stay open for
                        ' editing with the save button visible.
                        Assert.AreEqual(CLng(f.ID.Text), f.ID_eRechnung_cbo.SelectedValue)
                        Assert.IsFalse(vreadonly)
                        Assert.IsTrue(f.Speichern_btn.Visible)
                    End Sub)
    End Sub

    <Test>
    Public Sub job2_copy_with_items_keeps_the_items_and_the_payment_term()
        Dim xid As Long = invoice_add("K-1", {2, 10, 20}, {1, 5.5, 20})
        ' Dated five days ago and due in nine, the invoice has a 14-day term; the copy, dated
        ' today, must keep that term, so it is due today plus 14.
        db_sql("UPDATE eRechnung SET InvoiceDate = ?, PaymentConditions_DueDate = ? WHERE ID = ?",
               Date.Today.AddDays(-5).ToString("yyyy-MM-dd 00:00:00"), Date.Today.AddDays(9).ToString("yyyy-MM-dd 00:00:00"), xid)
        run_program(Sub()
                        pick(xid)
                        ' Yes answers the message box that the new button raises while an invoice
                        ' is picked; the new-invoice form then comes up as a copy with the old
                        ' number filled in.
                        answer(DialogResult.Yes)
                        click(f.ID_eRechnung_new_btn)
                        Assert.IsTrue(f_neu.copy_chb.Checked)
                        Assert.AreEqual("K-1", f_neu.InvoiceNumber.Text)
                        f_neu.InvoiceNumber.Text = "K-2"
                        f_neu.copy_detail_chb.Checked = True
                        click(f_neu.Speichern_btn)
                    End Sub)
        Dim xcopy As DataRow = invoice("K-2")
        Assert.AreEqual(Date.Today.AddDays(14), xcopy("PaymentConditions_DueDate"))
        Assert.AreEqual(2, db_sql("SELECT count(*) FROM eRechnung_detail WHERE ID_eRechnung = ?", xcopy("ID")).Rows(0)(0))
        ' Gross total of the copied items: 2 × 10 × 1.2 = 24 plus 1 × 5.5 × 1.2 = 6.6, giving
        ' 30.6.
        Assert.AreEqual(30.6, CDbl(xcopy("TotalGrossAmount")), 0.001)
    End Sub

    <Test>
    Public Sub job3_picking_an_invoice_shows_its_fields_header_and_items()
        Dim xid As Long = invoice_add("P-1", {2, 10, 20}, {1, 5.5, 20})
        run_program(Sub()
                        pick(xid)
                        Assert.AreEqual("Kunde AG", f.Recipient_Name.Text)
                        ' Header texts use German formats: the date as dd.MM.yyyy and the amount
                        ' 30.60 as "€ 30,60".
                        Assert.AreEqual("Rechnung P-1 vom " & today, f.ü_re.Text)
                        Assert.AreEqual("Empfänger: Kunde AG", f.ü_re_empfänger.Text)
                        Assert.AreEqual("Betrag: € 30,60", f.ü_re_betrag.Text)
                        Assert.AreEqual("XML-Datei noch nicht erstellt.", f.ü_xml.Text)
                        Assert.AreEqual(2, f.Detail_DataGridView.Rows.Count)
                        ' Rows keep the order in which invoice_add inserted the items, so row 1 is
                        ' the 5.5 item.
                        Assert.AreEqual(5.5, f.Detail_DataGridView("Detail_UnitPrice", 1).Value)
                    End Sub)
    End Sub

    <Test>
    Public Sub job4_edit_saves_a_changed_street_and_refuses_a_bad_zip()
        Dim xid As Long = invoice_add("E-1", {1, 10, 20})
        Dim xsent As Long = invoice_add("E-2", {1, 10, 20})
        ' A stored SOAP_send time marks E-2 as sent, so its edit must be refused with a message
        ' and leave the form read-only.
        db_sql("UPDATE eRechnung SET SOAP_send = ? WHERE ID = ?", Now.ToString("yyyy-MM-dd HH:mm:ss"), xsent)
        run_program(Sub()
                        pick(xsent)
                        click(f.bearbeiten_btn)
                        StringAssert.Contains("Die Rechnung wurde bereits gesendet.", String.Join("|", dialogs))
                        Assert.IsTrue(vreadonly)
                        pick(xid)
                        click(f.bearbeiten_btn)
                        f.Recipient_Street.Text = "Neue Gasse 3"
                        Assert.IsTrue(f.Speichern_btn.Visible)
                        ' Yes answers the confirmation that the save button asks for.
                        answer(DialogResult.Yes)
                        click(f.Speichern_btn)
                        Assert.AreEqual("Änderungen wurden gespeichert", f.Status.Text, f.status_fehler.Text)
                        ' The shared key handler swallows a letter typed into the ZIP field
                        ' (Handled is set); setting Text directly goes past it, so the five-digit
                        ' ZIP reaches the save check.
                        Dim xkey As New KeyPressEventArgs("x"c)
                        Controls_Handler.Handler_KeyPress(f.Recipient_ZIP, xkey)
                        Assert.IsTrue(xkey.Handled)
                        f.Recipient_ZIP.Text = "12345"
                        answer(DialogResult.Yes)
                        click(f.Speichern_btn)
                        ' The refused save shows the ZIP error and switches the tab control to
                        ' index 1.
                        Assert.AreEqual("Die PLZ (Rechnungsempfänger) ist ungültig (nicht 4-stellig).", f.status_fehler.Text)
                        Assert.AreEqual(1, f.TabControl0.SelectedIndex)
                    End Sub)
        ' In the file, the first save kept the new street, while the refused save left the ZIP at
        ' 8010.
        Assert.AreEqual("Neue Gasse 3", invoice("E-1")("Recipient_Street"))
        Assert.AreEqual("8010", invoice("E-1")("Recipient_ZIP"))
    End Sub

    <Test>
    Public Sub job5_line_items_add_edit_delete_and_the_total_follows()
        Dim xid As Long = invoice_add("L-1")
        Dim ximported As Long = invoice_add("L-2", {1, 1, 20}, {2, 2, 20})
        ' L-2 stands for an imported invoice: its Quantity 1 item gets an OrderID, and that item
        ' is row 0 in the grid.
        db_sql("UPDATE eRechnung_detail SET OrderID = 'B-7' WHERE ID_eRechnung = ? AND Quantity = 1", ximported)
        run_program(Sub()
                        pick(xid)
                        click(f.bearbeiten_btn)
                        ' Two items at 20 % VAT: 2 × 10 = 20 and 1 × 5.5 = 5.5 net, and 25.5 × 1.2
                        ' gives 30.60 gross.
                        add_item("Papier", "2", "10,00", "20")
                        add_item("Toner", "1", "5,50", "20")
                        Assert.AreEqual(2, f.Detail_DataGridView.Rows.Count)
                        Assert.AreEqual("30,60", f.TotalGrossAmount.Text)
                        edit_item(0)
                        Assert.AreEqual("Papier", f_detail.Description.Text)
                        ' Three instead of two: 30 + 5.5 = 35.5 net, × 1.2 = 42.60.
                        f_detail.Quantity.Text = "3"
                        click(f_detail.Speichern_btn)
                        Assert.AreEqual("42,60", f.TotalGrossAmount.Text)
                        ' Deleting row 1, the Toner item, after Yes to the question leaves 30 net,
                        ' 36.00 gross.
                        edit_item(1)
                        answer(DialogResult.Yes)
                        click(f_detail.Delete_btn)
                        Assert.AreEqual(1, f.Detail_DataGridView.Rows.Count)
                        Assert.AreEqual("36,00", f.TotalGrossAmount.Text)
                        ' An item without a description is refused with this status error.
                        add_item("", "1", "1", "20")
                        Assert.AreEqual("Es wurde keine Bezeichnung eingegeben.", f.status_fehler.Text)
                        ' The open item dialog is reused: an empty field is emptied, editing unlocks it.
                        f_detail.Close()
                        ' With L-2 shown but not in edit mode, its items open read-only; row 1 has
                        ' no OrderID, so the reused dialog must empty the value left from row 0.
                        pick(ximported)
                        edit_item(0)
                        Assert.AreEqual("B-7", f_detail.OrderID.Text)
                        Assert.IsTrue(f_detail.Description.ReadOnly)
                        edit_item(1)
                        Assert.AreEqual("", f_detail.OrderID.Text)
                        ' After the edit button, the same item opens editable.
                        click(f.bearbeiten_btn)
                        edit_item(0)
                        Assert.IsFalse(f_detail.Description.ReadOnly)
                    End Sub)
        ' Saved values: L-1's gross total is 36, and its remaining item's net LineItemAmount is 3
        ' × 10 = 30.
        Assert.AreEqual(36.0, CDbl(invoice("L-1")("TotalGrossAmount")), 0.001)
        Assert.AreEqual(30.0, CDbl(db_sql("SELECT LineItemAmount FROM eRechnung_detail WHERE ID_eRechnung = ?", xid).Rows(0)(0)), 0.001)
    End Sub

    <Test>
    Public Sub job6_discount_lowers_the_total_and_is_refused_for_mixed_rates()
        Dim xid As Long = invoice_add("D-1", {2, 10, 20}, {1, 5.5, 20})
        Dim xmixed As Long = invoice_add("D-2", {2, 10, 10}, {1, 5.5, 20})
        run_program(Sub()
                        pick(xid)
                        click(f.bearbeiten_btn)
                        f.Reduction_Amount.Text = "10"
                        ' Setting Text raises no Leave, so OnLeave is raised to run the discount
                        ' the way tabbing out of the field would.
                        raise(f.Reduction_Amount, "OnLeave", EventArgs.Empty)
                        ' The 10 comes off the net: 25.5 − 10 = 15.5, × 1.2 = 18.60 gross.
                        Assert.AreEqual("18,60", f.TotalGrossAmount.Text)
                        pick(xmixed)
                        click(f.bearbeiten_btn)
                        f.Reduction_Amount.Text = "10"
                        raise(f.Reduction_Amount, "OnLeave", EventArgs.Empty)
                        ' D-2 mixes 10 % and 20 % items, so the discount must be refused.
                        Assert.AreEqual("Rabatt ist bei unterschiedlichen UST-Prozentsätzen nicht möglich.", f.status_fehler.Text)
                    End Sub)
        Assert.AreEqual(18.6, CDbl(invoice("D-1")("TotalGrossAmount")), 0.001)
        ' The refused discount never reaches the file: D-2's Reduction_Amount stays Null.
        Assert.IsTrue(IsDBNull(invoice("D-2")("Reduction_Amount")))
    End Sub

    <Test>
    Public Sub job7_delete_removes_the_invoice_and_its_items_unless_sent()
        Dim xid As Long = invoice_add("X-1", {1, 10, 20})
        Dim xsent As Long = invoice_add("X-2", {1, 10, 20})
        ' X-2 is marked as sent, so its delete must be refused.
        db_sql("UPDATE eRechnung SET SOAP_send = ? WHERE ID = ?", Now.ToString("yyyy-MM-dd HH:mm:ss"), xsent)
        run_program(Sub()
                        pick(xid)
                        answer(DialogResult.Yes)
                        click(f.ID_eRechnung_delete_btn)
                        Assert.AreEqual("Die Rechnung X-1 vom " & today & " wurde gelöscht.", f.Status.Text)
                        ' After the delete, the list's data holds only X-2.
                        Assert.AreEqual(1, CType(f.ID_eRechnung_cbo.DataSource, DataTable).Rows.Count)
                        pick(xsent)
                        click(f.ID_eRechnung_delete_btn)
                        StringAssert.Contains("kann nicht gelöscht werden", String.Join("|", dialogs))
                    End Sub)
        ' X-1 and its items are gone from the file, while the sent X-2 keeps its item.
        Assert.AreEqual(0, db_sql("SELECT count(*) FROM eRechnung WHERE ID = ?", xid).Rows(0)(0))
        Assert.AreEqual(0, db_sql("SELECT count(*) FROM eRechnung_detail WHERE ID_eRechnung = ?", xid).Rows(0)(0))
        Assert.AreEqual(1, db_sql("SELECT count(*) FROM eRechnung_detail WHERE ID_eRechnung = ?", xsent).Rows(0)(0))
    End Sub

    <Test>
    Public Sub job8_clear_empties_the_form()
        Dim xid As Long = invoice_add("C-8", {1, 10, 20})
        run_program(Sub()
                        pick(xid)
                        click(f.ID_eRechnung_clear_btn)
                        ' Clearing leaves nothing picked (SelectedIndex −1), empty fields, the
                        ' no-invoice header and the item grid hidden.
                        Assert.AreEqual(-1, f.ID_eRechnung_cbo.SelectedIndex)
                        Assert.AreEqual("", f.InvoiceNumber.Text)
                        Assert.AreEqual("", f.Recipient_Name.Text)
                        Assert.AreEqual("keine Rechnung gewählt", f.ü_re.Text)
                        Assert.IsFalse(f.Detail_DataGridView.Visible)
                    End Sub)
    End Sub

    <Test>
    Public Sub job9_create_xml_writes_the_invoice_file_and_refuses_one_without_items()
        Dim xid As Long = invoice_add("X-9", {2, 10, 20}, {1, 5.5, 20})
        Dim xempty As Long = invoice_add("X-10")
        Dim xmixed As Long = invoice_add("X-11", {1, 10, 10}, {1, 10, 20})
        db_sql("UPDATE eRechnung SET HeaderDescription = ? WHERE ID = ?", "Miete & Nebenkosten", xmixed)
        run_program(Sub()
                        ' For ID 0 (with False), xml_filename returns an empty string.
                        Assert.AreEqual("", New Class_eRechnung().xml_filename(0, False))
                        pick(xid)
                        f.xml_create_rb.Checked = True
                        click(f.xml_create_btn)
                        Dim doc As New XmlDocument
                        ' The file is written beside the program as RE_ plus today's yyyyMMdd, an
                        ' underscore and the invoice number.
                        doc.Load(program_dir & "RE_" & Format(Date.Today, "yyyyMMdd") & "_X-9.xml")
                        Dim ns As New XmlNamespaceManager(doc.NameTable)
                        ' Written files use the ebInterface 6.0 namespace, while the import test
                        ' reads a 5.0 file.
                        ns.AddNamespace("eb", "http://www.ebinterface.at/schema/6p0/")
                        Assert.AreEqual("X-9", doc.SelectSingleNode("/eb:Invoice/eb:InvoiceNumber", ns).InnerText)
                        Assert.AreEqual(2, doc.SelectNodes("//eb:ListLineItem", ns).Count)
                        ' One tax item at 20 %: taxable 20 + 5.5 = 25.5, tax 25.5 × 0.2 = 5.1,
                        ' gross 30.6, written with a decimal point and no trailing zero.
                        Assert.AreEqual("25.5", doc.SelectSingleNode("/eb:Invoice/eb:Tax/eb:TaxItem/eb:TaxableAmount", ns).InnerText)
                        Assert.AreEqual("5.1", doc.SelectSingleNode("/eb:Invoice/eb:Tax/eb:TaxItem/eb:TaxAmount", ns).InnerText)
                        Assert.AreEqual("30.6", doc.SelectSingleNode("/eb:Invoice/eb:TotalGrossAmount", ns).InnerText)
                        Assert.AreNotEqual("", f.XML_Created.Text)
                        StringAssert.StartsWith("XML-Datei erstellt:", f.ü_xml.Text)
                        pick(xempty)
                        f.xml_create_rb.Checked = True
                        click(f.xml_create_btn)
                        ' An invoice without items gets no file, only this status error.
                        Assert.AreEqual("Die eRechnung enthält keine Positionen.", f.status_fehler.Text)
                        ' Two VAT rates and no discount: one tax item per rate.
                        pick(xmixed)
                        f.xml_create_rb.Checked = True
                        click(f.xml_create_btn)
                        StringAssert.StartsWith("XML-Datei erstellt:", f.ü_xml.Text, f.status_fehler.Text)
                        doc.Load(program_dir & "RE_" & Format(Date.Today, "yyyyMMdd") & "_X-11.xml")
                        Assert.AreEqual(2, doc.SelectNodes("/eb:Invoice/eb:Tax/eb:TaxItem", ns).Count)
                        ' The "&" stored through a parameter must come through the XML as plain
                        ' text, which InnerText gives unescaped.
                        Assert.AreEqual("Miete & Nebenkosten", doc.SelectSingleNode("//eb:Details/eb:HeaderDescription", ns).InnerText)
                    End Sub)
        ' Creating the file also stored XML_Created for X-9.
        Assert.IsFalse(IsDBNull(invoice("X-9")("XML_Created")))
    End Sub

    <Test>
    Public Sub job13_import_reads_invoice_files_into_new_send_only_invoices()
        Dim xid As Long = invoice_add("I-1", {2, 10, 20}, {1, 5.5, 20})
        ' There is no WHERE, but at this point I-1 is the only invoice, so only it gets a
        ' Delivery_Date equal to its InvoiceDate.
        db_sql("UPDATE eRechnung SET Delivery_Date = InvoiceDate")
        Dim xcopy As String = program_dir & "import_I-1.xml"
        Dim xother As Long = invoice_add("I-0")
        ' This other invoice's stored path ends with import_I-1.xml inside the longer name
        ' alt_import_I-1.xml; the first import of import_I-1.xml must not take it for a duplicate.
        db_sql("UPDATE eRechnung SET XML_Datei = ? WHERE ID = ?", program_dir & "alt_import_I-1.xml", xother)
        Dim xfile_5 As String = program_dir & "import_I-5.xml"
        ' An ebInterface 5.0 invoice with one item: 2 × 5.5 = 11 at 20 %, unit STK.
        File.WriteAllText(xfile_5, ebinterface_5("I-5", "<ListLineItem><Description>Artikel</Description><Quantity Unit=""STK"">2</Quantity>" &
                          "<UnitPrice>5.5</UnitPrice><TaxRate TaxCategoryCode=""S"">20</TaxRate><LineItemAmount>11</LineItemAmount></ListLineItem>"))
        run_program(Sub()
                        pick(xid)
                        f.xml_create_rb.Checked = True
                        click(f.xml_create_btn)
                        ' The file just created, copied under a new name, is the import source;
                        ' answer() feeds its path to the file dialog.
                        File.Copy(program_dir & "RE_" & Format(Date.Today, "yyyyMMdd") & "_I-1.xml", xcopy, True)
                        answer(xcopy)
                        click(f.xml_open_btn)
                        ' The import makes a new invoice rather than overwriting the picked one,
                        ' and no duplicate warning comes up.
                        Assert.AreNotEqual(CStr(xid), f.ID.Text)
                        StringAssert.DoesNotContain("bereits importiert", String.Join("|", dialogs))
                        Assert.AreEqual("I-1", f.InvoiceNumber.Text, f.status_fehler.Text)
                        Assert.AreEqual("Kunde AG", f.Recipient_Name.Text)
                        Assert.AreEqual("30,60", f.TotalGrossAmount.Text)
                        Assert.AreEqual(2, f.Detail_DataGridView.Rows.Count)
                        ' Imported invoices can only be sent: creating XML is disabled and sending
                        ' is preselected.
                        Assert.IsFalse(f.xml_create_rb.Enabled)
                        Assert.IsTrue(f.xml_send_rb.Checked)
                        ' A second import of the same file: the path answers the file dialog and
                        ' Yes the duplicate message box, and the shown invoice stays I-1.
                        answer(xcopy, DialogResult.Yes)
                        click(f.xml_open_btn)
                        StringAssert.Contains("wurde bereits importiert", String.Join("|", dialogs))
                        Assert.AreEqual("I-1", f.InvoiceNumber.Text)
                        answer(xfile_5)
                        click(f.xml_open_btn)
                        Assert.AreEqual("I-5", f.InvoiceNumber.Text)
                        Assert.AreEqual("Frau Berger", f.Recipient_Contact.Text)
                        Assert.AreEqual("Danke", f.PaymentConditions_Comment.Text)
                    End Sub)
        ' Only one invoice has the import path (the LIKE needs the slash, so alt_import_I-1.xml
        ' does not match), and the other invoice survives.
        Assert.AreEqual(1, db_sql("SELECT count(*) FROM eRechnung WHERE XML_Datei LIKE ?", "%/import_I-1.xml").Rows(0)(0))
        Assert.AreEqual(1, db_sql("SELECT count(*) FROM eRechnung WHERE ID = ?", xother).Rows(0)(0))
        Dim xitems As DataTable = db_sql("SELECT d.* FROM eRechnung_detail d JOIN eRechnung e ON e.ID = d.ID_eRechnung WHERE e.InvoiceNumber = 'I-5'")
        ' The 5.0 item is stored with its amount, its rate and the Unit attribute of its Quantity.
        Assert.AreEqual(11.0, CDbl(xitems.Rows(0)("LineItemAmount")), 0.001)
        Assert.AreEqual(20.0, CDbl(xitems.Rows(0)("VATRate")), 0.001)
        Assert.AreEqual("STK", xitems.Rows(0)("Unit"))
    End Sub

    <Test>
    Public Sub job14_pdf_is_attached_and_the_show_buttons_hand_on_their_files()
        Dim xid As Long = invoice_add("F-1", {1, 10, 20})
        Dim xpdf As String = program_dir & "rechnung.pdf"
        ' A minimal file with a PDF header is enough to attach.
        File.WriteAllText(xpdf, "%PDF-1.4")
        run_program(Sub()
                        pick(xid)
                        ' The path answers the file dialog; the show button then hands the file to
                        ' the xdg-open script, which opened() reads back.
                        answer(xpdf)
                        click(f.pdf_datei_btn)
                        Assert.AreEqual(xpdf, f.PDF_Datei.Text)
                        Assert.IsTrue(f.pdf_datei_show.Enabled)
                        click(f.pdf_datei_show)
                        Assert.AreEqual(xpdf, opened())
                        ' The XML file and the response that the program wrote and sent.
                        f.xml_create_send_rb.Checked = True
                        click(f.xml_create_btn)
                        For Each xshow In {New With {.btn = f.xml_datei_show, .file = "_F-1.xml"}, New With {.btn = f.SOAP_send_response_btn, .file = "_F-1_Response.xml"}}
                            ' The record is deleted before each click so that opened() waits for
                            ' this button's path, which must be a slash path to an existing file.
                            File.Delete(opened_file)
                            click(xshow.btn)
                            Dim xpath As String = opened()
                            StringAssert.EndsWith("/RE_" & Format(Date.Today, "yyyyMMdd") & xshow.file, xpath)
                            StringAssert.DoesNotContain("\", xpath)
                            Assert.IsTrue(File.Exists(xpath), xpath)
                        Next
                    End Sub)
    End Sub

    <Test>
    Public Sub job15_settings_load_on_entering_and_save_checks_the_iban()
        settings_complete()
        run_program(Sub()
                        ' Entering tab 5 loads the settings; the save button stays hidden until a
                        ' field changes.
                        f.TabControl0.SelectedIndex = 5
                        Assert.AreEqual("Muster GmbH", f.e_Biller_Name.Text)
                        Assert.IsFalse(f.e_save.Visible)
                        ' The last digit differs from the stored IBAN, so the checksum test fails
                        ' and nothing is saved.
                        f.e_IBAN.Text = "AT611904300234573202"
                        Assert.IsTrue(f.e_save.Visible)
                        answer(DialogResult.Yes)
                        click(f.e_save)
                        Assert.AreEqual("Die IBAN ist ungültig (Prüfsumme).", f.status_fehler.Text)
                        f.e_IBAN.Text = "AT483200000012345864"
                        answer(DialogResult.Yes)
                        click(f.e_save)
                        Assert.AreEqual("Einstellungen wurden gespeichert", f.Status.Text)
                        ' An unsaved change followed by leaving the tab brings up the save
                        ' question; No discards it, so the town stays Wien in the file.
                        f.e_Biller_Town.Text = "Linz"
                        Assert.IsTrue(f.e_save.Visible, "e_save")
                        answer(DialogResult.No)
                        f.TabControl0.SelectedIndex = 1
                        StringAssert.Contains("Speichern: Änderungen an den Einstellungen speichern?", String.Join("|", dialogs))
                    End Sub)
        Dim xsettings As DataRow = db_sql("SELECT * FROM einstellungen").Rows(0)
        Assert.AreEqual("AT483200000012345864", xsettings("IBAN"))
        Assert.AreEqual("Wien", xsettings("Biller_Town"))
    End Sub

    <Test>
    Public Sub job16_command_line_id_send_and_silent()
        Dim xid As Long = invoice_add("C-1", {1, 10, 20})
        invoice_add("C-2", {1, 10, 20})
        run_program(Sub()
                        ' The arguments pick C-1, ask for a send and run silently; the form must
                        ' show C-1 with create-and-send chosen.
                        Assert.AreEqual(CStr(xid), f.ID.Text)
                        Assert.IsTrue(f.xml_create_send_rb.Checked)
                    End Sub, "-id=" & xid, "-send", "-s")
        ' The send is refused: the exit code is 100, the log names the empty specialversion, and
        ' C-1 stays unsent.
        Assert.AreEqual(100, Environment.ExitCode)
        ' Reset so that the exit code does not stay set for the test process.
        Environment.ExitCode = 0
        StringAssert.Contains("Commandline-Argument -send;Ungültige specialversion = ''", File.ReadAllText(program_dir & "eRechnung.log"))
        Assert.IsTrue(IsDBNull(invoice("C-1")("SOAP_send")))
    End Sub

    <Test>
    Public Sub job17_help_links_hand_their_pages_to_the_desktop_opener()
        run_program(Sub()
                        ' Each help link must hand exactly its address to the desktop opener.
                        For Each xlink In {New With {.link = f.LinkLabel1, .url = "https://www.usp.gv.at"},
                                           New With {.link = f.LinkLabel2, .url = "https://test.erb.gv.at/erb?p=soap_tester"},
                                           New With {.link = f.LinkLabel3, .url = "https://www.erb.gv.at/erb?p=info_erb"},
                                           New With {.link = f.LinkLabel4, .url = "https://test.erb.gv.at/erb?p=info_channel_testupload"},
                                           New With {.link = f.LinkLabel5, .url = "https://www.wko.at/service/netzwerke/ebinterface-aktuelle-version-xml-rechnungsstandard.html"},
                                           New With {.link = f.LinkLabel6, .url = "http://www.software-vendor.example/tools/erechnung/doku/ebInvoice_6p0.pdf"},
                                           New With {.link = f.LinkLabel7, .url = "https://www.erb.gv.at/erb"},
                                           New With {.link = f.LinkLabel8, .url = "https://service.ebinterface.at/"},
                                           New With {.link = f.LinkLabel9, .url = "http://www.software-vendor.example/tools/erechnung/erechnung.htm"},
                                           New With {.link = f.LinkLabel10, .url = "https://www.erb.gv.at/erb?p=info_erb"}}
                            ' The record is emptied before each link so that opened() returns only
                            ' this link's address.
                            File.Delete(opened_file)
                            ' OnLinkClicked is raised with the label's first link, as a click on
                            ' it would be.
                            raise(xlink.link, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(xlink.link.Links(0)))
                            Assert.AreEqual(xlink.url, opened(), xlink.link.Name)
                        Next
                    End Sub)
    End Sub
End Class
