' Writes one invoice as an ebInterface 6.0 XML file. After check_eRechnung accepts the invoice,
' xml_write loads the eRechnung header row and its eRechnung_detail rows into the class fields
' dt_eRechnung and dt_eRechnung_detail. It then emits the document as text in a fixed element
' order: delivery, biller, recipient, item lists, reduction, tax summary, totals and payment data.
' Most element names are derived from column names by stripping a prefix such as "Biller_". Once
' the file is closed it is reparsed with XmlDocument, and only then is the header row updated with
' the file path, creation time and version and saved back. Failures end the function with False;
' the reparse and database steps log and show their error first.
Partial Public Class Class_eRechnung

    ''' <summary>
    ''' Returns True only after the file has been written, has parsed as XML, and the header row's
    ''' XML_Datei, XML_Created and ebInterface_Version have been saved. xid_eRechnung selects the
    ''' eRechnung row and its detail rows. xdatei is the target path, which is created or
    ''' overwritten.
    ''' </summary>
    Public Function xml_write(ByVal xid_eRechnung As Long, ByVal xdatei As String) As Boolean

        Dim vprefix As String
        ' Declared outside the Try and set to Nothing so the outer Catch can test it and close the
        ' writer if the failure happened after the writer was opened.
        Dim sw As System.IO.StreamWriter = Nothing

        ' Assigning to the function name sets the return value up front, so every Exit Function
        ' before the end returns False.
        xml_write = False

        vprefix = ""

        Try

            ' Start entry in the log; matching entries follow for a reparse failure, a database
            ' failure and the successful end.
            Class_h_log.write_log(True, vlog_file, vlog_table, True, "xml_write()", "Start", "")

            status_show("Prüfen ...", False)

            ' check_eRechnung runs before any file is opened, so a rejected invoice returns False
            ' and leaves any existing file at xdatei untouched.
            If check_eRechnung(xid_eRechnung, "xml_write") = False Then
                Exit Function
            End If

            status_show("XML-Datei erstellen ...", False)

            status_ausblenden(4)

            Dim vi As Integer
            Dim vz, vs_amount, vfield, vfieldl As String
            Dim vx As Double
            Dim vd, vf As Double
            Dim vdatum As Date
            Dim vi_maxi As Integer
            Dim vline_item As Double
            Dim fehler_text As String


            ' XML-File
            dt_eRechnung = class_h_db.db_to_dt("select * from eRechnung where id = " & xid_eRechnung, True, "")
            ' Both tables replace the class fields dt_eRechnung and dt_eRechnung_detail, which
            ' other members of the class can also see. The detail query has no ORDER BY, so item
            ' lines appear in the order the database returns them.
            dt_eRechnung_detail = class_h_db.db_to_dt("select * from eRechnung_detail where id_eRechnung = " & xid_eRechnung, True, "")

            Dim vuid_fehler As String
            Dim vuid As String

            vuid_fehler = ""
            vuid = ""

            ' XML-File ...
            Dim file As New System.IO.FileStream(xdatei, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.Write)
            ' The FileStream above uses FileMode.Create, so an existing file at xdatei is
            ' truncated. Encoding.UTF8 writes a byte order mark first and matches the declaration
            ' written next. The literal Österreich in the Country elements depends on this
            ' encoding.
            sw = New System.IO.StreamWriter(file, encoding:=System.Text.Encoding.UTF8)

            Dim vline As String

            vline = "<?xml version=""1.0"" encoding=""UTF-8""?>"
            sw.WriteLine(vline)
            ' vprefix is empty throughout, so element names carry no prefix and fall into the
            ' default ebInterface 6.0 namespace declared here.
            vline = "<" & vprefix & "Invoice xmlns=""http://www.ebinterface.at/schema/6p0/"""
            sw.WriteLine(vline)
            ' The Invoice start tag spans several WriteLine calls and is closed only by the ">"
            ' after the Language attribute, so any further root attribute must be written before
            ' that one. Line breaks and spaces around "=" inside a start tag are legal XML.
            vline = vprefix & "GeneratingSystem=""eRechnung " & vversion & """"
            sw.WriteLine(vline)
            vline = vprefix & "DocumentType = ""Invoice"""
            sw.WriteLine(vline)
            vline = vprefix & "InvoiceCurrency = ""EUR"""
            sw.WriteLine(vline)

            ' ManualProcessing and IsDuplicate are written only when their flag columns are True;
            ' otherwise the attribute is left out entirely rather than written as false.
            If dt_eRechnung.Rows(0).Item("Invoice_ManualProcessing") = True Then
                vline = vprefix & "ManualProcessing = ""true"""
                sw.WriteLine(vline)
            End If

            If dt_eRechnung.Rows(0).Item("Invoice_IsDuplicate") = True Then
                vline = vprefix & "IsDuplicate = ""true"""
                sw.WriteLine(vline)
            End If

            vline = vprefix & "Language=""de"">"
            sw.WriteLine(vline)


            ' Invoice_Number
            vfield = "InvoiceNumber"
            ' Here the column name and the element name are identical, so vfield serves both for
            ' the lookup and for the tag.
            vline = "<" & vprefix & vfield & ">" & dt_eRechnung.Rows(0).Item(vfield) & "</" & vprefix & "" & vfield & ">"
            sw.WriteLine(vline)

            ' Invoice_Date
            vfield = "InvoiceDate"
            vdatum = dt_eRechnung.Rows(0).Item(vfield)
            ' The year plus a two-digit month and day joined by hyphens gives the yyyy-MM-dd
            ' layout of xsd:date, whatever the system's date format; the same pattern is reused
            ' for every date below.
            vline = "<" & vprefix & vfield & ">" & Year(vdatum) & "-" & Format(vdatum, "MM") & "-" & Format(vdatum, "dd") & "</" & vprefix & vfield & ">"
            sw.WriteLine(vline)

            ' Delivery
            vline = "<" & vprefix & "Delivery>"
            ' Delivery is opened unconditionally, so when Delivery_Date is null and Delivery_Name
            ' is empty it is written with no children.
            sw.WriteLine(vline)

            vfield = "Delivery_Date"
            vfieldl = "Delivery_"

            ' With both dates present, a Period with FromDate and ToDate is written. With only
            ' Delivery_Date, a single date element is written. With Delivery_Date null, nothing is
            ' written, even if Delivery_ToDate has a value.
            If Not IsDBNull(dt_eRechnung.Rows(0).Item(vfield)) Then
                vdatum = dt_eRechnung.Rows(0).Item(vfield)
                If Not IsDBNull(dt_eRechnung.Rows(0).Item("Delivery_ToDate")) Then

                    vline = "<" & vprefix & "Period>"
                    sw.WriteLine(vline)

                    vline = "<" & vprefix & "FromDate>" & Year(vdatum) & "-" & Format(vdatum, "MM") & "-" & Format(vdatum, "dd") & "</" & vprefix & "FromDate>"
                    sw.WriteLine(vline)

                    vdatum = dt_eRechnung.Rows(0).Item("Delivery_ToDate")
                    vline = "<" & vprefix & "ToDate>" & Year(vdatum) & "-" & Format(vdatum, "MM") & "-" & Format(vdatum, "dd") & "</" & vprefix & "ToDate>"
                    sw.WriteLine(vline)

                    vline = "</" & vprefix & "Period> "
                    sw.WriteLine(vline)

                Else
                    vdatum = dt_eRechnung.Rows(0).Item(vfield)
                    ' Replace strips vfieldl from the column name to get the element name:
                    ' "Delivery_Date" minus "Delivery_" gives "Date". The count -1 replaces every
                    ' occurrence, and CompareMethod.Binary makes the match case-sensitive, so the
                    ' prefix must match the column's spelling exactly.
                    vline = "<" & vprefix & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">" & Year(vdatum) & "-" & Format(vdatum, "MM") & "-" & Format(vdatum, "dd") & "</" & vprefix & "" & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">"
                    sw.WriteLine(vline)
                End If
            End If


            vfield = "Delivery_Name"

            ' Delivery_Name decides whether an Address block is written at all. Street, Town and
            ' ZIP below are then read directly from the row and are expected to be filled.
            vz = class_h_db.nz(dt_eRechnung, 0, vfield, "")
            vz = xml_replace_sonderzeichen(vz)

            vfieldl = "Delivery_"
            If vz <> "" Then
                ' Delivery_Address
                vline = "<" & vprefix & "Address>"
                sw.WriteLine(vline)

                vline = "<" & vprefix & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">" & vz & "</" & vprefix & "" & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">"
                sw.WriteLine(vline)

                vfield = "Delivery_Street"
                vz = dt_eRechnung.Rows(0).Item(vfield)
                vz = xml_replace_sonderzeichen(vz)

                vfieldl = "Delivery_"
                vline = "<" & vprefix & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">" & vz & "</" & vprefix & "" & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">"
                sw.WriteLine(vline)

                vfield = "Delivery_Town"
                vz = dt_eRechnung.Rows(0).Item(vfield)
                vz = xml_replace_sonderzeichen(vz)

                vfieldl = "Delivery_"
                vline = "<" & vprefix & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">" & vz & "</" & vprefix & "" & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">"
                sw.WriteLine(vline)

                vfield = "Delivery_ZIP"
                vz = dt_eRechnung.Rows(0).Item(vfield)
                vz = xml_replace_sonderzeichen(vz)
                vfieldl = "Delivery_"
                vline = "<" & vprefix & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">" & vz & "</" & vprefix & "" & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">"
                sw.WriteLine(vline)

                ' Country is a fixed literal here and in the other two addresses; no country
                ' column is read.
                vline = "<" & vprefix & "Country " & vprefix & "CountryCode=""AT"">Österreich</" & vprefix & "Country>"
                sw.WriteLine(vline)

                vline = "</" & vprefix & "Address>"
                sw.WriteLine(vline)

                vfield = "Delivery_Contact"
                ' The delivery Contact is written only when non-empty and sits after Address,
                ' still inside Delivery.
                vz = class_h_db.nz(dt_eRechnung, 0, vfield, "")
                vz = xml_replace_sonderzeichen(vz)
                vfieldl = "Delivery_"

                If vz <> "" Then
                    ' Contact is written with literal tag names, and vprefix is not applied.
                    vline = "<Contact><Name>" & vz & "</Name></Contact>"
                    sw.WriteLine(vline)
                End If

            End If

            vline = "</" & vprefix & "Delivery>"
            sw.WriteLine(vline)


            ' Emittent - Biller
            '================================================
            vline = "<" & vprefix & "Biller>"
            sw.WriteLine(vline)

            ' Biller_VATIdentificationNumber
            vfield = "Biller_VATIdentificationNumber"
            ' The biller VAT number always gets an element, even when eRechnung_UID returns an
            ' empty string; the recipient branch below omits the element in that case.
            vz = dt_eRechnung.Rows(0).Item(vfield)
            vfieldl = "Biller_"

            vuid = eRechnung_UID(vz, vuid_fehler)

            ' Example: "Biller_VATIdentificationNumber" with "Biller_" removed gives the element
            ' name "VATIdentificationNumber".
            vline = "<" & vprefix & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">" & vuid & "</" & vprefix & "" & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">"
            sw.WriteLine(vline)

            vline = "<" & vprefix & "Address>"
            sw.WriteLine(vline)

            ' Biller_Name
            vfield = "Biller_Name"
            vz = dt_eRechnung.Rows(0).Item(vfield)
            vz = xml_replace_sonderzeichen(vz)
            vfieldl = "Biller_"
            vline = "<" & vprefix & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">" & vz & "</" & vprefix & "" & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">"
            sw.WriteLine(vline)

            vfield = "Biller_Street"
            vz = dt_eRechnung.Rows(0).Item(vfield)
            vz = xml_replace_sonderzeichen(vz)
            vfieldl = "Biller_"
            vline = "<" & vprefix & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">" & vz & "</" & vprefix & "" & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">"
            sw.WriteLine(vline)

            vfield = "Biller_Town"
            vz = dt_eRechnung.Rows(0).Item(vfield)
            vz = xml_replace_sonderzeichen(vz)
            vfieldl = "Biller_"
            vline = "<" & vprefix & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">" & vz & "</" & vprefix & "" & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">"
            sw.WriteLine(vline)


            vfield = "Biller_ZIP"
            vz = dt_eRechnung.Rows(0).Item(vfield)
            vfieldl = "Biller_"
            vline = "<" & vprefix & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">" & vz & "</" & vprefix & "" & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">"
            sw.WriteLine(vline)

            vline = "<" & vprefix & "Country " & vprefix & "CountryCode=""AT"">Österreich</" & vprefix & "Country>"
            sw.WriteLine(vline)


            vfield = "Biller_Phone"
            vz = class_h_db.nz(dt_eRechnung, 0, vfield, "")
            vfieldl = "Biller_"
            ' Phone is optional and follows Country inside Address. Email below is written even
            ' when empty, as an empty element.
            If vz <> "" Then
                vline = "<" & vprefix & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">" & vz & "</" & vprefix & "" & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">"
                sw.WriteLine(vline)
            End If

            vfield = "Biller_Email"
            vz = class_h_db.nz(dt_eRechnung, 0, vfield, "")
            vz = xml_replace_sonderzeichen(vz)
            vfieldl = "Biller_"
            vline = "<" & vprefix & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">" & vz & "</" & vprefix & "" & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">"
            sw.WriteLine(vline)

            vline = "</" & vprefix & "Address>"
            sw.WriteLine(vline)

            vfield = "Biller_Contact"
            vz = class_h_db.nz(dt_eRechnung, 0, vfield, "")
            vz = xml_replace_sonderzeichen(vz)
            vfieldl = "Biller_"
            If vz <> "" Then
                vline = "<Contact><Name>" & vz & "</Name></Contact>"
                sw.WriteLine(vline)
            End If

            vfield = "InvoiceRecipientsBillerID"
            vz = dt_eRechnung.Rows(0).Item(vfield)
            vfieldl = ""
            ' With vfieldl empty, Replace returns the name unchanged, so the element is named
            ' exactly like the column.
            vline = "<" & vprefix & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">" & vz & "</" & vprefix & "" & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">"
            sw.WriteLine(vline)

            vline = "</" & vprefix & "Biller>"
            sw.WriteLine(vline)


            ' Empfänger( )
            '===================================================
            vline = "<" & vprefix & "InvoiceRecipient>"
            sw.WriteLine(vline)

            vfield = "Recipient_VATIdentificationNumber"
            vz = class_h_db.nz(dt_eRechnung, 0, vfield, "")
            vfieldl = "Recipient_"

            ' Three outcomes are possible. A non-empty column whose eRechnung_UID result is
            ' non-empty gives the element. A non-empty column with an empty result gives no
            ' element. An empty column gives the fixed literal of the Else branch.
            If vz <> "" Then
                vuid = eRechnung_UID(vz, vuid_fehler)
                If vuid <> "" Then
                    vline = "<" & vprefix & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">" & vuid & "</" & vprefix & "" & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">"
                    sw.WriteLine(vline)
                End If
            Else
                vline = "<" & vprefix & "VATIdentificationNumber>00000000</" & vprefix & "VATIdentificationNumber>"
                sw.WriteLine(vline)
            End If

            ' Empfänger Auftragsreferenz
            If Not IsDBNull(dt_eRechnung.Rows(0).Item("OrderID")) Or Not IsDBNull(dt_eRechnung.Rows(0).Item("Order_ReferenceDate")) Or Not IsDBNull(dt_eRechnung.Rows(0).Item("Order_Description")) Then

                ' The OrderReference block opens when any of the three columns is not null, and
                ' each child is written only when non-empty. Columns holding empty strings can
                ' therefore yield an empty OrderReference.
                vline = "<" & vprefix & "OrderReference>"
                sw.WriteLine(vline)

                vfield = "OrderID"
                vz = class_h_db.nz(dt_eRechnung, 0, vfield, "")
                vfieldl = ""
                If vz <> "" Then
                    vline = "<" & vprefix & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">" & vz & "</" & vprefix & "" & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">"
                    sw.WriteLine(vline)
                End If

                vfield = "Order_ReferenceDate"
                ' The column goes through class_h_db.nz only for the emptiness test; the date
                ' itself is read directly from the row for formatting.
                vz = class_h_db.nz(dt_eRechnung, 0, vfield, "")
                vfieldl = "Order_"
                If vz <> "" Then
                    vdatum = dt_eRechnung.Rows(0).Item(vfield)
                    vline = "<" & vprefix & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">" & Year(vdatum) & "-" & Format(vdatum, "MM") & "-" & Format(vdatum, "dd") & "</" & vprefix & "" & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">"
                    sw.WriteLine(vline)
                End If

                vfield = "Order_Description"
                vz = class_h_db.nz(dt_eRechnung, 0, vfield, "")
                vz = xml_replace_sonderzeichen(vz)
                vfieldl = "Order_"
                If vz <> "" Then
                    vline = "<" & vprefix & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">" & vz & "</" & vprefix & "" & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">"
                    sw.WriteLine(vline)
                End If

                vline = "</" & vprefix & "OrderReference>"
                sw.WriteLine(vline)

            End If

            vline = "<" & vprefix & "Address>"
            ' Unlike the delivery address, the recipient Address is written unconditionally, and
            ' its Name, Street, Town and ZIP are read directly.
            sw.WriteLine(vline)

            ' Recipient_Name
            vfield = "Recipient_Name"
            vz = dt_eRechnung.Rows(0).Item(vfield)
            vz = xml_replace_sonderzeichen(vz)
            vfieldl = "Recipient_"
            vline = "<" & vprefix & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">" & vz & "</" & vprefix & "" & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">"
            sw.WriteLine(vline)

            vfield = "Recipient_Street"
            vz = dt_eRechnung.Rows(0).Item(vfield)
            vz = xml_replace_sonderzeichen(vz)
            vfieldl = "Recipient_"
            vline = "<" & vprefix & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">" & vz & "</" & vprefix & "" & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">"
            sw.WriteLine(vline)

            ' Recipient_city
            vfield = "Recipient_Town"
            vz = dt_eRechnung.Rows(0).Item(vfield)
            vz = xml_replace_sonderzeichen(vz)
            vfieldl = "Recipient_"
            vline = "<" & vprefix & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">" & vz & "</" & vprefix & "" & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">"
            sw.WriteLine(vline)

            vfield = "Recipient_ZIP"
            vz = dt_eRechnung.Rows(0).Item(vfield)
            vfieldl = "Recipient_"
            vline = "<" & vprefix & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">" & vz & "</" & vprefix & "" & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">"
            sw.WriteLine(vline)

            vline = "<" & vprefix & "Country " & vprefix & "CountryCode=""AT"">Österreich</" & vprefix & "Country>"
            sw.WriteLine(vline)

            vfield = "Recipient_Email"
            vz = class_h_db.nz(dt_eRechnung, 0, vfield, "")
            vz = xml_replace_sonderzeichen(vz)
            vfieldl = "Recipient_"
            If vz <> "" Then
                vline = "<" & vprefix & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">" & vz & "</" & vprefix & "" & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">"
                sw.WriteLine(vline)
            End If

            vline = "</" & vprefix & "Address>"
            sw.WriteLine(vline)

            vfield = "Recipient_Contact"
            vz = class_h_db.nz(dt_eRechnung, 0, vfield, "")
            vz = xml_replace_sonderzeichen(vz)
            vfieldl = "Recipient_"
            If vz <> "" Then
                vline = "<Contact><Name>" & vz & "</Name></Contact>"
                sw.WriteLine(vline)
            End If

            vfield = "BillersInvoiceRecipientID"
            ' BillersInvoiceRecipientID is optional and is the last child of InvoiceRecipient.
            vz = class_h_db.nz(dt_eRechnung, 0, vfield, "")
            If vz <> "" Then
                vfieldl = ""
                vline = "<" & vprefix & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">" & vz & "</" & vprefix & "" & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">"
                sw.WriteLine(vline)
            End If

            vline = "</" & vprefix & "InvoiceRecipient>"
            sw.WriteLine(vline)


            ' Invoice Details
            '================================================
            vline = "<" & vprefix & "Details>"
            sw.WriteLine(vline)

            ' Set when a detail row carries a FooterDescription; after the loop it decides whether
            ' the closing ItemList tag still has to be written.
            Dim vb_letzte_description As Boolean

            vb_letzte_description = False

            vfield = "HeaderDescription"
            ' The invoice-level HeaderDescription precedes all item lists inside Details.
            vz = class_h_db.nz(dt_eRechnung, 0, vfield, "")
            vz = xml_replace_sonderzeichen(vz)
            vfieldl = ""
            If vz <> "" Then
                vline = "<" & vprefix & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">" & vz & "</" & vprefix & "" & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">"
                sw.WriteLine(vline)
            End If

            ' The first ItemList is opened before the loop. With no detail rows the loop is
            ' skipped, and an empty ItemList is opened here and closed after the loop.
            vline = "<" & vprefix & "ItemList>"
            sw.WriteLine(vline)

            ' Holds the number of detail rows, one more than the last loop index.
            vi_maxi = dt_eRechnung_detail.Rows.Count

            ' One ListLineItem is written per detail row, in query order; a row's
            ' HeaderDescription and FooterDescription split the items into separate ItemList
            ' elements.
            For vi = 0 To (dt_eRechnung_detail.Rows.Count - 1) Step 1

                vfield = "HeaderDescription"
                vz = class_h_db.nz(dt_eRechnung_detail, vi, vfield, "")
                vz = xml_replace_sonderzeichen(vz)
                vfieldl = ""

                If vz <> "" Then

                    ' A header on any row after the first closes the current ItemList and opens a
                    ' new one, so the header starts its own list. On the first row the list opened
                    ' before the loop is reused. Example: headers on rows 0 and 2 give one list
                    ' holding rows 0 and 1, and a second list starting at row 2.
                    If vi > 0 Then
                        vline = "</" & vprefix & "ItemList>"
                        sw.WriteLine(vline)

                        vline = "<" & vprefix & "ItemList>"
                        sw.WriteLine(vline)
                    End If

                    vline = "<" & vprefix & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">" & vz & "</" & vprefix & "" & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">"
                    sw.WriteLine(vline)
                End If

                ' Invoice_ Detail
                '=================================================
                vline = "<" & vprefix & "ListLineItem>"
                sw.WriteLine(vline)

                vfield = "Description"
                vz = class_h_db.nz(dt_eRechnung_detail, vi, vfield, "")
                vz = xml_replace_sonderzeichen(vz)
                vfieldl = ""
                If vz <> "" Then
                    vline = "<" & vprefix & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">" & vz & "</" & vprefix & "" & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">"
                    sw.WriteLine(vline)
                End If

                vfield = "ArticleNumber"
                vz = class_h_db.nz(dt_eRechnung_detail, vi, vfield, "")
                vz = xml_replace_sonderzeichen(vz)
                vfieldl = ""
                If vz <> "" Then
                    vline = "<" & vprefix & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary)
                    ' ArticleNumberType becomes an attribute of ArticleNumber only when non-empty,
                    ' with its value inserted as read; the trailing space before ">" is legal in a
                    ' start tag.
                    If class_h_db.nz(dt_eRechnung_detail, vi, "ArticleNumberType", "") <> "" Then
                        vline = vline & " " & vprefix & "ArticleNumberType=""" & class_h_db.nz(dt_eRechnung_detail, vi, "ArticleNumberType", "") & """" & " "
                    End If
                    vline = vline & ">" & vz & "</" & vprefix & "" & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">"
                    sw.WriteLine(vline)
                End If

                ' Quantity
                vfield = "Quantity"
                ' Quantity is rounded to four decimals before xml_zahl_to_string turns it into
                ' text. Math.Round without a MidpointRounding argument rounds halves to even, so
                ' 0.125 rounded to two places gives 0.12, not 0.13. The same rule applies to every
                ' rounding in this method.
                vs_amount = xml_zahl_to_string(Math.Round(dt_eRechnung_detail.Rows(vi).Item(vfield), 4))
                vfieldl = ""
                vline = "<" & vprefix & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary)
                vz = class_h_db.nz(dt_eRechnung_detail, vi, "Unit", "")
                If vz = "" Then
                    ' An empty Unit falls back to "E", so the Unit attribute is always present on
                    ' Quantity.
                    vz = "E"
                End If
                vline = vline & " " & vprefix & "Unit=""" & vz & """"
                vline = vline & ">" & vs_amount & "</" & vprefix & "" & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">"
                sw.WriteLine(vline)

                ' eRechnung_detail."UnitPrice (EK)
                vfield = "UnitPrice"

                ' Unitprice 4 Stellen
                vs_amount = xml_zahl_to_string(Math.Round(dt_eRechnung_detail.Rows(vi).Item(vfield), 4))
                vfieldl = ""
                vline = "<" & vprefix & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">" & vs_amount & "</" & vprefix & "" & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">"
                sw.WriteLine(vline)

                ' VATRate
                vfield = "VATRate"
                ' VATRate is compared as text below, and a line with an empty rate gets no TaxItem
                ' at all.
                vz = class_h_db.nz(dt_eRechnung_detail, vi, vfield, "")

                vfieldl = ""

                ' hole Positionsbetrag und Positionssteuer
                If vz <> "" Then

                    vline = "<TaxItem>"
                    sw.WriteLine(vline)

                    vfield = "LineItemAmount"
                    ' The line's TaxableAmount is LineItemAmount rounded to two decimals, the same
                    ' value written again as LineItemAmount at the end of the item.
                    vs_amount = xml_zahl_to_string(Math.Round(dt_eRechnung_detail.Rows(vi).Item(vfield), 2))
                    vfieldl = ""

                    vline = "<TaxableAmount>" & vs_amount & "</TaxableAmount>"
                    sw.WriteLine(vline)

                    ' Umsatzsteuersatz 
                    '===========================================
                    Select Case vz
                            ' 20%
                        Case "20"
                            ' Matching is on the exact string: "20" maps to category S, "0" to E,
                            ' and anything else, for example "10" or "20.0", to AA. The rate text
                            ' is copied unchanged into TaxPercent.
                            vline = "<TaxPercent TaxCategoryCode=""S"">" & vz & "</TaxPercent>"
                        Case "0"
                            vline = "<TaxPercent TaxCategoryCode=""E"">" & vz & "</TaxPercent>"
                        Case Else
                            vline = "<TaxPercent TaxCategoryCode=""AA"">" & vz & "</TaxPercent>"
                    End Select


                    sw.WriteLine(vline)

                    vline = "</TaxItem>"
                    sw.WriteLine(vline)

                End If

                vfield = "OrderID"
                vz = class_h_db.nz(dt_eRechnung_detail, vi, vfield, "")
                vz = xml_replace_sonderzeichen(vz)
                vfieldl = ""
                If vz <> "" Then

                    ' A per-line OrderID produces an InvoiceRecipientsOrderReference.
                    ' OrderPositionNumber is written only inside it, so a position number without
                    ' an OrderID never appears.
                    vline = "<" & vprefix & "InvoiceRecipientsOrderReference>"
                    sw.WriteLine(vline)

                    vline = "<" & vprefix & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">" & vz & "</" & vprefix & "" & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">"
                    sw.WriteLine(vline)

                    vfield = "OrderPositionNumber"
                    vz = class_h_db.nz(dt_eRechnung_detail, vi, vfield, "")
                    vfieldl = ""
                    If vz <> "" Then
                        vline = "<" & vprefix & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">" & vz & "</" & vprefix & "" & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">"
                        sw.WriteLine(vline)
                    End If


                    vline = "</" & vprefix & "InvoiceRecipientsOrderReference>"
                    sw.WriteLine(vline)

                End If

                ' Zusatzinformation
                '=================================================
                If Not IsDBNull(dt_eRechnung_detail.Rows(vi).Item("AdditionalInformation_SerialNumber")) Or Not IsDBNull(dt_eRechnung_detail.Rows(vi).Item("AdditionalInformation_ChargeNumber")) Or Not IsDBNull(dt_eRechnung_detail.Rows(vi).Item("AdditionalInformation_Boxes")) Or Not IsDBNull(dt_eRechnung_detail.Rows(vi).Item("AdditionalInformation_Boxes")) Or Not IsDBNull(dt_eRechnung_detail.Rows(vi).Item("AdditionalInformation_Weight")) Then

                    ' The block opens when any of the tested columns is not null, and each child
                    ' is written only when non-empty. A row holding only empty strings in these
                    ' columns therefore yields an empty AdditionalInformation.
                    vline = "<" & vprefix & "AdditionalInformation>"
                    sw.WriteLine(vline)

                    vfield = "AdditionalInformation_SerialNumber"
                    vz = class_h_db.nz(dt_eRechnung_detail, vi, vfield, "")
                    vz = xml_replace_sonderzeichen(vz)
                    vfieldl = ""
                    If vz <> "" Then
                        vline = "<" & vprefix & "SerialNumber" & ">" & vz & "</" & vprefix & "SerialNumber" & ">"
                        sw.WriteLine(vline)
                    End If

                    vfield = "AdditionalInformation_ChargeNumber"
                    vz = class_h_db.nz(dt_eRechnung_detail, vi, vfield, "")
                    vz = xml_replace_sonderzeichen(vz)
                    vfieldl = ""
                    If vz <> "" Then
                        vline = "<" & vprefix & "ChargeNumber" & ">" & vz & "</" & vprefix & "ChargeNumber" & ">"
                        sw.WriteLine(vline)
                    End If

                    vfield = "AdditionalInformation_Boxes"
                    vz = class_h_db.nz(dt_eRechnung_detail, vi, vfield, "")
                    vz = xml_replace_sonderzeichen(vz)
                    vfieldl = ""
                    If vz <> "" Then
                        vline = "<" & vprefix & "Boxes" & ">" & vz & "</" & vprefix & "Boxes" & ">"
                        sw.WriteLine(vline)
                    End If

                    vfield = "AdditionalInformation_Weight"
                    vz = class_h_db.nz(dt_eRechnung_detail, vi, vfield, "")
                    vz = xml_replace_sonderzeichen(vz)
                    vfieldl = ""
                    If vz <> "" Then
                        vline = "<" & vprefix & "Weight"
                        ' The Weight Unit attribute depends on a null test, not on emptiness, so
                        ' an empty-string unit produces Unit="" on the element.
                        If Not IsDBNull(dt_eRechnung_detail.Rows(vi).Item("AdditionalInformation_Weight_Unit")) Then
                            vline = vline & " " & vprefix & "Unit=""" & dt_eRechnung_detail.Rows(vi).Item("AdditionalInformation_Weight_Unit") & """" & " "
                        End If
                        vline = vline & ">" & vz & "</" & vprefix & "Weight>"
                        sw.WriteLine(vline)
                    End If

                    vline = "</" & vprefix & "AdditionalInformation>"
                    sw.WriteLine(vline)

                End If


                ' REPEAT LineItemAmount
                vfield = "LineItemAmount"

                ' Positionsbetrag = (Variable+ Fixe Kosten)
                vs_amount = xml_zahl_to_string(Math.Round(dt_eRechnung_detail.Rows(vi).Item(vfield), 2))
                vfieldl = ""
                ' LineItemAmount closes the ListLineItem. It is the same rounded value used for
                ' TaxableAmount above, and the unrounded column is what the tax summary sums per
                ' rate.
                vline = "<" & vprefix & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">" & vs_amount & "</" & vprefix & "" & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">"
                sw.WriteLine(vline)


                vline = "</" & vprefix & "ListLineItem>"
                sw.WriteLine(vline)

                ' FooterDescription
                vfield = "FooterDescription"
                ' A row's FooterDescription is written after its ListLineItem, still inside the
                ' current ItemList.
                vz = class_h_db.nz(dt_eRechnung_detail, vi, vfield, "")
                vz = xml_replace_sonderzeichen(vz)
                vfieldl = ""
                If vz <> "" Then

                    vb_letzte_description = True

                    If vi_maxi > vi Then
                        vb_letzte_description = False
                    End If

                    vline = "<" & vprefix & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">" & vz & "</" & vprefix & "" & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">"
                    sw.WriteLine(vline)

                    ' RECHNUNG-item-Detail REPEAT-ende
                    If vb_letzte_description Then
                        vline = "</" & vprefix & "ItemList>"
                        sw.WriteLine(vline)
                    End If
                End If

            Next vi

            ' The ItemList still open after the loop, either the one opened before it or one
            ' reopened for a header row, is closed here when vb_letzte_description is False. With
            ' no detail rows the flag keeps its initial False.
            If vb_letzte_description = False Then
                vline = "</" & vprefix & "ItemList>"
                sw.WriteLine(vline)
            End If

            ' RECHNUNG-footer
            vfield = "FooterDescription"
            ' The invoice-level FooterDescription follows every item list and is the last child of
            ' Details.
            vz = class_h_db.nz(dt_eRechnung, 0, vfield, "")
            vz = xml_replace_sonderzeichen(vz)
            vfieldl = ""
            If vz <> "" Then
                vline = "<" & vprefix & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">" & vz & "</" & vprefix & "" & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">"
                sw.WriteLine(vline)
            End If

            vline = "</" & vprefix & "Details>"
            sw.WriteLine(vline)


            ' Assigned only inside the reduction branch, where it carries the rounded
            ' Reduction_Amount into that branch's TaxItem.
            Dim vs_taxable_amount As String


            ' Reduction
            vx = 0.0
            ' vx holds the rounded reduction amount and is subtracted from every tax group below.
            ' Setting it to zero just above means that, without a reduction, the group sums pass
            ' through unchanged.
            vfield = "Reduction_Amount"
            vz = class_h_db.nz(dt_eRechnung, 0, vfield, "")
            vfieldl = ""
            ' The whole ReductionAndSurchargeDetails block depends on Reduction_Amount being
            ' non-empty; Reduction_BaseAmount and Reduction_Amount are then read directly.
            If vz <> "" Then

                vline = "<" & vprefix & "ReductionAndSurchargeDetails>"
                sw.WriteLine(vline)

                vline = "<" & vprefix & "Reduction>"
                sw.WriteLine(vline)

                ' Base_Amount
                vfield = "BaseAmount"
                ' "Reduction_" & "BaseAmount" forms the column name Reduction_BaseAmount, while
                ' vfield alone names the element.
                vline_item = Math.Round(dt_eRechnung.Rows(0).Item("Reduction_" & vfield), 2)
                vs_amount = xml_zahl_to_string(vline_item)
                vfieldl = ""
                vline = "<" & vprefix & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">" & vs_amount & "</" & vprefix & "" & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">"
                sw.WriteLine(vline)

                ' Percentage
                vfield = "Percentage"

                ' Amount
                vfield = "Amount"
                vx = Math.Round(dt_eRechnung.Rows(0).Item("Reduction_" & vfield), 2)
                vline_item = vx

                vs_amount = xml_zahl_to_string(vline_item)
                ' The rounded reduction amount is reused as the TaxableAmount of the reduction's
                ' TaxItem.
                vs_taxable_amount = vs_amount
                vfieldl = ""
                vline = "<" & vprefix & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">" & vs_amount & "</" & vprefix & "" & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">"
                sw.WriteLine(vline)

                ' TaxRate
                vfield = "TaxRate"
                ' The reduction's tax rate comes from ust_prozentsatz for the whole invoice, not
                ' from the detail rows. It is compared below as a Double: 20.0 gives S, 0.0 gives
                ' E and any other rate AA.
                vf = ust_prozentsatz(xid_eRechnung)
                vs_amount = xml_zahl_to_string(vf)
                vline = "<TaxItem>"
                sw.WriteLine(vline)

                vline = "<TaxableAmount>" & vs_taxable_amount & "</TaxableAmount>"
                sw.WriteLine(vline)


                Select Case vf
                    ' 20%
                    Case 20.0
                        vline = "<TaxPercent TaxCategoryCode=""S"">" & vf & "</TaxPercent>"
                    Case 0.0
                        vline = "<TaxPercent TaxCategoryCode=""E"">" & vf & "</TaxPercent>"
                    Case Else
                        vline = "<TaxPercent TaxCategoryCode=""AA"">" & vf & "</TaxPercent>"
                End Select

                sw.WriteLine(vline)

                vline = "</TaxItem>"
                sw.WriteLine(vline)

                vline = "</" & vprefix & "Reduction>"
                sw.WriteLine(vline)

                vline = "</" & vprefix & "ReductionAndSurchargeDetails>"
                sw.WriteLine(vline)

            End If


            ' Tax
            vline = "<" & vprefix & "Tax>"
            sw.WriteLine(vline)

            Dim vdt_tax As DataTable

            ' Returns one row per distinct VATRate in ascending order, each with the unrounded sum
            ' of LineItemAmount. xid_eRechnung is a Long, so only a number enters the statement
            ' text. Detail rows with a null VATRate form a group of their own.
            vdt_tax = class_h_db.db_to_dt("select VATrate, sum(LineItemAmount) as TaxedAmount from eRechnung_detail where id_erechnung = " & xid_eRechnung & " GROUP BY VATRate ORDER By VATRate", True, "")

            For vi = 0 To (vdt_tax.Rows.Count - 1) Step 1

                vline = "<TaxItem>"
                sw.WriteLine(vline)

                vfield = "TaxedAmount"

                ' Taxed_Amount = (Variable+ Fixe Kosten)
                vline_item = Math.Round(vdt_tax.Rows(vi).Item(vfield), 2) - vx
                vs_amount = xml_zahl_to_string(vline_item)
                vfieldl = ""
                vline = "<TaxableAmount>" & vs_amount & "</TaxableAmount>"
                sw.WriteLine(vline)

                ' Tax_Percentage
                vfield = "VATRate"

                ' Assigning the rate to the Double vd converts it. A null rate, from the group of
                ' lines without VATRate, cannot be converted and ends in the outer Catch.
                vd = vdt_tax.Rows(vi).Item(vfield)
                vfieldl = ""

                ' vd is a Double compared with string cases, so each case string is converted to a
                ' number: a rate of 20 matches "20" and 0 matches "0". TaxPercent then receives vd
                ' concatenated as text.
                Select Case vd
                    Case "20"
                        vline = "<TaxPercent TaxCategoryCode=""S"">" & vd & "</TaxPercent>"
                    Case "0"
                        vline = "<TaxPercent TaxCategoryCode=""E"">" & vd & "</TaxPercent>"
                    Case Else
                        vline = "<TaxPercent TaxCategoryCode=""AA"">" & vd & "</TaxPercent>"
                End Select

                sw.WriteLine(vline)

                vfield = "TaxAmount"

                ' Tax_Amount = (Variable+ Fixe Kosten)
                vs_amount = xml_zahl_to_string(Math.Round(vline_item * (vd / 100), 2))
                vfieldl = ""

                vline = "<" & vprefix & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">" & vs_amount & "</" & vprefix & "" & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">"
                sw.WriteLine(vline)


                vline = "</TaxItem>"
                sw.WriteLine(vline)

            Next vi

            vline = "</" & vprefix & "Tax>"
            sw.WriteLine(vline)

            ' Invoice_total Info
            '================================================
            ' Invoice_grandTotal
            vfield = "TotalGrossAmount"

            'Brutto = (Variable+ Fixe Kosten + Steuer)
            vs_amount = xml_zahl_to_string(Math.Round(dt_eRechnung.Rows(0).Item(vfield), 2))
            vfieldl = ""
            vline = "<" & vprefix & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">" & vs_amount & "</" & vprefix & "" & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">"
            sw.WriteLine(vline)

            ' PayableAmount
            vfield = "PayableAmount"
            ' PayableAmount reuses the text built for TotalGrossAmount, so both elements always
            ' carry the same value; vfieldl is still empty, so the name stays unchanged.
            vline = "<" & vprefix & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">" & vs_amount & "</" & vprefix & "" & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">"
            sw.WriteLine(vline)


            ' InvoiceRecipient Payment Method ( Zahlungsinformationen
            '================================================
            vline = "<" & vprefix & "PaymentMethod>"
            sw.WriteLine(vline)

            vfield = "Payment_Comment"
            vz = class_h_db.nz(dt_eRechnung, 0, vfield, "")
            vz = xml_replace_sonderzeichen(vz)
            vfieldl = "Payment_"
            If vz <> "" Then
                vline = "<" & vprefix & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">" & vz & "</" & vprefix & "" & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">"
                sw.WriteLine(vline)
            End If

            vline = "<" & vprefix & "UniversalBankTransaction>"
            ' UniversalBankTransaction and BeneficiaryAccount are always written, while BIC, IBAN
            ' and BankAccountOwner inside them are each omitted when empty.
            sw.WriteLine(vline)

            vline = "  <" & vprefix & "BeneficiaryAccount>"
            sw.WriteLine(vline)

            vfield = "BIC"
            vz = class_h_db.nz(dt_eRechnung, 0, vfield, "")
            vfieldl = ""
            If vz <> "" Then
                vline = "<" & vprefix & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">" & vz & "</" & vprefix & "" & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">"
                sw.WriteLine(vline)
            End If

            vfield = "IBAN"
            vz = class_h_db.nz(dt_eRechnung, 0, vfield, "")
            vfieldl = ""
            If vz <> "" Then
                vline = "<" & vprefix & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">" & vz & "</" & vprefix & "" & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">"
                sw.WriteLine(vline)
            End If

            vfield = "BankAccountOwner"
            vz = class_h_db.nz(dt_eRechnung, 0, vfield, "")
            vz = xml_replace_sonderzeichen(vz)
            vfieldl = ""
            If vz <> "" Then
                vline = "<" & vprefix & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">" & vz & "</" & vprefix & "" & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">"
                sw.WriteLine(vline)
            End If

            vline = "</" & vprefix & "BeneficiaryAccount>"
            sw.WriteLine(vline)

            vfield = "PaymentReference"
            vz = class_h_db.nz(dt_eRechnung, 0, vfield, "")
            vz = xml_replace_sonderzeichen(vz)
            vfieldl = ""
            If vz <> "" Then
                vline = "<" & vprefix & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">" & vz & "</" & vprefix & "" & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">"
                sw.WriteLine(vline)
            End If

            vline = "</" & vprefix & "UniversalBankTransaction>"
            sw.WriteLine(vline)

            vline = "</" & vprefix & "PaymentMethod>"
            sw.WriteLine(vline)


            vline = "<" & vprefix & "PaymentConditions>"
            sw.WriteLine(vline)

            ' PaymentConditions_DueDate
            vfield = "PaymentConditions_DueDate"
            vfieldl = "PaymentConditions_"
            ' DueDate is written only when the column is not null, whereas PaymentConditions
            ' itself is always present.
            If Not IsDBNull(dt_eRechnung.Rows(0).Item(vfield)) Then
                vdatum = dt_eRechnung.Rows(0).Item(vfield)
                vline = "<" & vprefix & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">" & Year(vdatum) & "-" & Format(vdatum, "MM") & "-" & Format(vdatum, "dd") & "</" & vprefix & "" & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">"
                sw.WriteLine(vline)
            End If

            '  Discount
            vfield = "Discount_Percentage"
            vz = class_h_db.nz(dt_eRechnung, 0, vfield, "")
            vfieldl = "Discount_"
            ' Discount_Percentage gates the Discount block and is written as the text read,
            ' without rounding or number conversion; the payment date inside is optional.
            If vz <> "" Then

                vline = "<" & vprefix & "Discount>"
                sw.WriteLine(vline)

                vfield = "Discount_PaymentDate"
                vfieldl = "Discount_"
                If Not IsDBNull(dt_eRechnung.Rows(0).Item(vfield)) Then
                    vdatum = dt_eRechnung.Rows(0).Item(vfield)
                    vline = "<" & vprefix & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">" & Year(vdatum) & "-" & Format(vdatum, "MM") & "-" & Format(vdatum, "dd") & "</" & vprefix & "" & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">"
                    sw.WriteLine(vline)
                End If

                ' Discount_Percentage
                vfield = "Discount_Percentage"
                vz = class_h_db.nz(dt_eRechnung, 0, vfield, "")
                vfieldl = "Discount_"
                vline = "<" & vprefix & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">" & vz & "</" & vprefix & "" & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">"
                sw.WriteLine(vline)

                vline = "</" & vprefix & "Discount>"
                sw.WriteLine(vline)

            End If

            vfield = "PaymentConditions_Comment"
            vz = class_h_db.nz(dt_eRechnung, 0, vfield, "")
            vz = xml_replace_sonderzeichen(vz)
            vfieldl = "PaymentConditions_"
            If vz <> "" Then
                vline = "<" & vprefix & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">" & vz & "</" & vprefix & "" & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">"
                sw.WriteLine(vline)
            End If

            vline = "</" & vprefix & "PaymentConditions>"
            sw.WriteLine(vline)


            vfield = "Invoice_Comment"
            ' Invoice_Comment is the last child before the root element is closed.
            vz = class_h_db.nz(dt_eRechnung, 0, vfield, "")
            vz = xml_replace_sonderzeichen(vz)
            vfieldl = "Invoice_"
            If vz <> "" Then
                vline = "<" & vprefix & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">" & vz & "</" & vprefix & "" & Replace(vfield, vfieldl, "", 1, -1, CompareMethod.Binary) & ">"
                sw.WriteLine(vline)
            End If


            ' Invoice_END
            vline = "</" & vprefix & "Invoice>"
            sw.WriteLine(vline)

            ' Closing the writer flushes its buffer to disk and releases the file. The reparse
            ' below reads the file back by path, so this must happen first.
            sw.Close()
            file.Close()


            ' Syntax prüfen
            Try
                Dim doc As Xml.XmlDocument = New Xml.XmlDocument()
                ' XmlDocument.Load without a schema only checks that the file is well-formed XML;
                ' it does not validate against the ebInterface schema. On failure the file stays
                ' on disk and the function returns False.
                doc.Load(xdatei)
            Catch ex As Exception
                fehler_text = Err.Description
                Class_h_log.write_log(True, vlog_file, vlog_table, True, "xml_write()", "Load", fehler_text)
                status_fehler_show("Beim Prüfen der XML-Datei ist ein Fehler aufgetreten (" & fehler_text & ").", True)
                Exit Function
            End Try

            ' Update DB
            dt_eRechnung = class_h_db.db_to_dt("select * from erechnung where ID = " & xid_eRechnung, True, "")

            ' The freshly read header row receives the file path, the current time and the version
            ' text, and is written back keyed by ID.
            dt_eRechnung.Rows(0).Item("XML_Datei") = xdatei
            dt_eRechnung.Rows(0).Item("XML_Created") = Now
            dt_eRechnung.Rows(0).Item("ebInterface_Version") = "6.0"
            class_h_db.dt_to_db(dt_eRechnung, "eRechnung", "ID")

            ' The save is judged by Class_h.error_description: non-empty text is logged and shown,
            ' and the function returns False even though the XML file already exists.
            If Class_h.error_description <> "" Then
                fehler_text = Class_h.error_description
                Class_h_log.write_log(True, vlog_file, vlog_table, True, "xml_write()", "DB update", fehler_text)
                status_fehler_show(fehler_text, True)
                Exit Function
            End If

            ' The result is set before the display refresh, so an exception in eRechnung_show or
            ' in the logging after it lands in the Catch but still leaves the return value True.
            xml_write = True

            eRechnung_show(xid_eRechnung)

            fehler_text = "XML Datei wurde erstellt (ID=" & xid_eRechnung & ",XML=" & xdatei & ")"
            Class_h_log.write_log(True, vlog_file, vlog_table, False, "xml_write()", "Ende", fehler_text)

            status_show("XML-Datei wurde erstellt.", False)

            status_ausblenden(4)

        Catch ex As Exception
            ' Any exception above ends here and the function returns False. This includes a
            ' missing invoice row and a null in a column read without nz. A file still open is
            ' closed.
            status_fehler_show("Function xml_write(): " & Err.Description, True)
            ' StreamWriter.Close also closes the FileStream it wraps, releasing the file handle;
            ' if the writer was already closed above, a second Close does nothing.
            If sw IsNot Nothing Then sw.Close()
        End Try

    End Function


End Class
