' Imports an invoice XML file in the ebInterface format into the eRechnung and eRechnung_detail
' tables. xml_read first looks for earlier imports with the same file name and, if the user
' agrees, deletes them. It then loads the document, takes the prefix from the root element's name
' and copies header fields, element by element, into one DataRow that is stored under a fresh ID.
' Each ListLineItem of every ItemList then becomes its own detail row, linked through
' ID_eRechnung. Class_h.error_description is the shared error channel checked after each database
' call, and error branches log, show the text and leave with False.
Imports System.Xml

Partial Public Class Class_eRechnung
    ''' <summary>
    ''' Returns True only after the header row and every line item have been stored and the new
    ''' invoice is selected for display. Every earlier exit, including the user declining a
    ''' re-import, returns False. xdatei is the full path of the XML file and is stored as given in
    ''' XML_Datei.
    ''' </summary>
    Function xml_read(ByVal xdatei As String) As Boolean
        Dim xreturn As Boolean = False
        ' Stays 0 until the header ID is drawn. The outer Catch uses that to decide whether a
        ' partly written invoice has to be passed to eRechnung_delete.
        Dim xid_eRechnung As Long = 0
        Dim xcaption As String = "XML Datei einlesen"
        Dim xnode As XmlNodeList
        Dim xnode_recipient As XmlNodeList
        Dim xnode_instance As XmlNodeList
        Dim xname_node As String
        Dim xname_instance As String
        Dim xname_value As String
        Dim xvalue As String
        Dim xfehlertext As String

        ' Resets the status line, the error line and the displayed invoice before anything is
        ' read, so a failed import never leaves the previous invoice's fields on screen.
        Call status_show("XML-Datei einlesen ...", False)
        Call status_fehler_show("", True)
        Call eRechnung_show_clear()

        Dim XmlDoc As New System.Xml.XmlDocument()
        ' The helper classes report errors through this shared text instead of throwing, so it is
        ' cleared here and tested after each db_to_dt, db_execute and dt_to_db call.
        Class_h.error_description = ""

        Try
            Dim xdatei_f As String
            ' Only the file-name part is kept for the duplicate check and the messages, while the
            ' full path xdatei is used for loading and is stored in the record.
            xdatei_f = Class_h_file.filename_get(xdatei)

            Class_h.error_description = ""
            ' Matching is done on the file name alone, so the same file imported from another
            ' folder counts as already imported. Single quotes are doubled so the name stays inside
            ' the SQL string literal. A stored path that holds the name only as part of a longer
            ' file name is dropped below.
            dt_eRechnung = Class_h_db.db_to_dt("select * from eRechnung where XML_Datei like '%" & Replace(xdatei_f, "'", "''") & "%'", True, "")
            If Class_h.error_description <> "" Then
                xfehlertext = "Beim Prüfen bisher importierter Rechnungen ist ein Fehler aufgetreten " &
                    " (" & Class_h.error_description & ")."
                Call Class_h_log.write_log(True, vlog_file, vlog_table, True, "xml_read()", "Prüfen", xfehlertext)
                Call status_fehler_show(xfehlertext, True)
                Exit Try
            Else
                ' Select() returns an array snapshot of the rows, so rows can be removed from
                ' dt_eRechnung.Rows inside this loop without disturbing the iteration. The
                ' comparison ignores case: a stored Invoice.XML matches invoice.xml.
                For Each xrow As DataRow In dt_eRechnung.Select()
                    If LCase(Class_h_file.filename_get(xrow("XML_Datei"))) <> LCase(xdatei_f) Then dt_eRechnung.Rows.Remove(xrow)
                Next
                ' A Yes answer deletes every remaining match, not just one. The No button is the
                ' default, so pressing Enter keeps the existing import and ends the function with
                ' False.
                If dt_eRechnung.Rows.Count > 0 Then
                    If MsgBox("Die Datei '" & xdatei_f & "' wurde bereits importiert. Soll die bereits importierte Rechnung gelöscht und erneut importiert werden?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, xcaption) = MsgBoxResult.No Then
                        Exit Try
                    Else
                        'bereits importierte Rechnung löschen
                        For i As Integer = 0 To dt_eRechnung.Rows.Count - 1
                            Call eRechnung_delete(CLng(dt_eRechnung.Rows(i)("ID")))
                        Next
                        ' Refreshes the invoice selection after the deletions so the combo box no
                        ' longer offers the removed IDs.
                        Call combo_id_rechnung_fill(True)
                    End If
                End If
            End If

            Try
                ' Load parses the whole file into memory. A missing file or malformed XML is
                ' caught just below and returns at once, because nothing has been written yet.
                XmlDoc.Load(xdatei)
            Catch ex As Exception
                xfehlertext = "Die Datei '" & xdatei & "' konnte nicht geladen werden (" & Err.Description & ")."
                Call Class_h_log.write_log(True, vlog_file, vlog_table, True, "xml_read()", "XML", xfehlertext)
                Call status_fehler_show(xfehlertext, True)
                Return xreturn
            End Try

            ' The table is reloaded with the filter id = -1 only to get the eRechnung column
            ' layout for NewRow. It replaces the table of duplicates used above.
            dt_eRechnung = Class_h_db.db_to_dt("select * from eRechnung where id = -1", True, "")
            If Class_h.error_description <> "" Then
                xfehlertext = Class_h.error_description
                Call Class_h_log.write_log(True, vlog_file, vlog_table, True, "xml_read()", "XML", xfehlertext)
                Call status_fehler_show(xfehlertext, True)
                Exit Try
            Else
                Dim dr_erechnung As DataRow = dt_eRechnung.NewRow
                dr_erechnung.Item("XML_Datei") = xdatei
                ' The import time comes from the local clock via Now(), not from the file.
                dr_erechnung.Item("XML_import") = Now()

                ' LastChild is taken as the root element because an XML declaration or comments
                ' can come before it but only the root may hold elements after it. Its qualified
                ' name carries the prefix, for example eb:Invoice, or plain Invoice when the
                ' default namespace is used.
                Dim xname_invoice As String = XmlDoc.LastChild.Name
                If Not Right(xname_invoice, Len("Invoice")) = "Invoice" Then
                    xfehlertext = "Last Element endet nicht mit 'Invoice'."
                    Call Class_h_log.write_log(True, vlog_file, vlog_table, True, "xml_read()", "XML", xfehlertext)
                    Call status_fehler_show(xfehlertext, True)
                    Exit Try
                End If

                ' Removing Invoice leaves the prefix with its colon, so eb:Invoice gives eb: and
                ' Invoice gives an empty string. Every later GetElementsByTagName call prepends
                ' this text, so only elements written with the same prefix as the root are found.
                Dim xnamespace As String = Replace(xname_invoice, "Invoice", "")
                ' Stays 4 when no recognised namespace declaration is found. Contacts are then
                ' read in the pre-5 layout, where Contact sits inside Address.
                Dim xversion As Double = 4
                xname_value = "Invoice"
                ' GetElementsByTagName matches the qualified name anywhere in the document, in
                ' document order. Throughout this method only the first hit, index 0, is read
                ' unless a loop says otherwise.
                xnode = XmlDoc.GetElementsByTagName(xnamespace & xname_value)
                If xnode.Count > 0 Then
                    For xj As Integer = 0 To xnode(0).Attributes.Count - 1
                        xname_value = "xmlns"
                        ' An unprefixed declaration (xmlns="...") has the LocalName "xmlns", a
                        ' prefixed one such as xmlns:eb has the Prefix "xmlns". Declarations of
                        ' other namespaces match none of the cases below.
                        If xnode(0).Attributes(xj).LocalName = xname_value OrElse xnode(0).Attributes(xj).Prefix = xname_value Then
                            ' Only these five namespace URIs set ebInterface_Version and xversion.
                            ' Any other value leaves the column unset and keeps the default
                            ' version 4.
                            Select Case xnode(0).Attributes(xj).Value
                                Case "http://www.ebinterface.at/schema/4p0/"
                                    dr_erechnung.Item("ebInterface_Version") = "4.0"
                                    xversion = 4.0
                                Case "http://www.ebinterface.at/schema/4p1/"
                                    dr_erechnung.Item("ebInterface_Version") = "4.1"
                                    xversion = 4.1
                                Case "http://www.ebinterface.at/schema/4p2/"
                                    dr_erechnung.Item("ebInterface_Version") = "4.2"
                                    xversion = 4.2
                                Case "http://www.ebinterface.at/schema/5p0/"
                                    dr_erechnung.Item("ebInterface_Version") = "5.0"
                                    xversion = 5.0
                                Case "http://www.ebinterface.at/schema/6p0/"
                                    dr_erechnung.Item("ebInterface_Version") = "6.0"
                                    xversion = 6.0
                            End Select
                        End If

                        xname_value = "DocumentType"
                        ' Attributes are matched by the end of their name, so DocumentType and a
                        ' prefixed form such as eb:DocumentType are both accepted. The same suffix
                        ' test is used for the five attributes below.
                        If Right(xnode(0).Attributes(xj).Name, Len(xname_value)) = xname_value Then
                            dr_erechnung.Item("Invoice_DocumentType") = xnode(0).Attributes(xj).Value
                        End If
                        xname_value = "InvoiceCurrency"
                        If Right(xnode(0).Attributes(xj).Name, Len(xname_value)) = xname_value Then
                            dr_erechnung.Item("Invoice_Currency") = xnode(0).Attributes(xj).Value
                        End If
                        xname_value = "Language"
                        If Right(xnode(0).Attributes(xj).Name, Len(xname_value)) = xname_value Then
                            dr_erechnung.Item("Invoice_Language") = xnode(0).Attributes(xj).Value
                        End If
                        xname_value = "GeneratingSystem"
                        If Right(xnode(0).Attributes(xj).Name, Len(xname_value)) = xname_value Then
                            dr_erechnung.Item("Invoice_GeneratingSystem") = xnode(0).Attributes(xj).Value
                        End If
                        xname_value = "ManualProcessing"
                        If Right(xnode(0).Attributes(xj).Name, Len(xname_value)) = xname_value Then
                            ' Only the exact texts 1 and true give True. Any other value,
                            ' including TRUE or 0, stores False, and an absent attribute leaves
                            ' the column untouched.
                            If xnode(0).Attributes(xj).Value = "1" Or xnode(0).Attributes(xj).Value = "true" Then
                                dr_erechnung.Item("Invoice_ManualProcessing") = True
                            Else
                                dr_erechnung.Item("Invoice_ManualProcessing") = False
                            End If
                        End If
                        xname_value = "IsDuplicate"
                        If Right(xnode(0).Attributes(xj).Name, Len(xname_value)) = xname_value Then
                            If xnode(0).Attributes(xj).Value = "1" Or xnode(0).Attributes(xj).Value = "true" Then
                                dr_erechnung.Item("Invoice_IsDuplicate") = True
                            Else
                                dr_erechnung.Item("Invoice_IsDuplicate") = False
                            End If
                        End If
                    Next
                Else
                    xfehlertext = "Element '" & xnamespace & xname_value & "' in Datei '" & Class_h_file.filename_get(xdatei) & "' nicht gefunden."
                    Call Class_h_log.write_log(True, vlog_file, vlog_table, True, "xml_read()", "XML", xfehlertext)
                    Call status_fehler_show(xfehlertext, True)
                    Exit Try
                End If

                ' InvoiceNumber is mandatory: without it the import stops before anything is
                ' written to the database.
                xname_value = "InvoiceNumber"
                xnode = XmlDoc.GetElementsByTagName(xnamespace & xname_value)
                If xnode.Count > 0 Then
                    ' ChildNodes(0) is the element's text node. An empty element has no child, and
                    ' the resulting exception ends in the outer Catch.
                    xvalue = xnode(0).ChildNodes(0).InnerText
                    dr_erechnung.Item(xname_value) = xvalue
                Else
                    xfehlertext = "Element '" & xnamespace & xname_value & "' in Datei '" & Class_h_file.filename_get(xdatei) & "' nicht gefunden."
                    Call Class_h_log.write_log(True, vlog_file, vlog_table, True, "xml_read()", "XML", xfehlertext)
                    Call status_fehler_show(xfehlertext, True)
                    Exit Try
                End If

                xname_value = "InvoiceDate"
                xnode = XmlDoc.GetElementsByTagName(xnamespace & xname_value)
                If xnode.Count > 0 Then
                    xvalue = xnode(0).ChildNodes(0).InnerText
                    ' The ISO form yyyy-mm-dd is split on the hyphens and reassembled as
                    ' dd.mm.yyyy before CDate. CDate parses by the current culture, so the
                    ' day.month.year order relies on a culture that reads it that way.
                    Dim xvalue_split() As String = Split(xvalue, "-")
                    dr_erechnung.Item(xname_value) = CDate(xvalue_split(2) & "." & xvalue_split(1) & "." & xvalue_split(0))
                Else
                    xfehlertext = "Element '" & xnamespace & xname_value & "' in Datei '" & Class_h_file.filename_get(xdatei) & "' nicht gefunden."
                    Call Class_h_log.write_log(True, vlog_file, vlog_table, True, "xml_read()", "XML", xfehlertext)
                    Call status_fehler_show(xfehlertext, True)
                    Exit Try
                End If

                xname_value = "Delivery"
                xnode = XmlDoc.GetElementsByTagName(xnamespace & xname_value)
                If xnode.Count > 0 Then
                    ' Delivery holds either a single Date or a Period, after an optional DeliveryID.
                    If xnode(0)(xnamespace & "Date") IsNot Nothing Then
                        xvalue = xnode(0)(xnamespace & "Date").InnerText
                        Dim xvalue_split() As String = Split(xvalue, "-")
                        dr_erechnung.Item("Delivery_Date") = CDate(xvalue_split(2) & "." & xvalue_split(1) & "." & xvalue_split(0))
                    End If
                    If xnode(0)(xnamespace & "Period") IsNot Nothing Then
                        ' Period is read by position: its first child gives the start, stored in
                        ' Delivery_Date, and its second gives the end, stored in Delivery_ToDate.
                        ' When both Date and Period are present, Period's start overwrites the
                        ' Date value.
                        xvalue = xnode(0)(xnamespace & "Period").ChildNodes(0).InnerText
                        Dim xvalue_split() As String = Split(xvalue, "-")
                        dr_erechnung.Item("Delivery_Date") = CDate(xvalue_split(2) & "." & xvalue_split(1) & "." & xvalue_split(0))
                        xvalue = xnode(0)(xnamespace & "Period").ChildNodes(1).InnerText
                        xvalue_split = Split(xvalue, "-")
                        dr_erechnung.Item("Delivery_ToDate") = CDate(xvalue_split(2) & "." & xvalue_split(1) & "." & xvalue_split(0))
                    End If
                    ' The children of Delivery are scanned by name. Address fills the Delivery_
                    ' address columns, and a separate Contact element is read only for version 5
                    ' and above.
                    For i As Integer = 0 To xnode(0).ChildNodes.Count - 1
                        xname_node = xnode(0).ChildNodes(i).Name
                        Select Case xname_node
                            Case xnamespace & "Address"
                                xnode_recipient = xnode(0).ChildNodes(i).ChildNodes
                                For xj As Integer = 0 To xnode_recipient.Count - 1
                                    Select Case xnode_recipient(xj).Name
                                        Case xnamespace & "Salutation"
                                            dr_erechnung.Item("Delivery_Salutation") = xnode_recipient(xj).InnerText
                                        Case xnamespace & "Name"
                                            dr_erechnung.Item("Delivery_Name") = xnode_recipient(xj).InnerText
                                        Case xnamespace & "Street"
                                            dr_erechnung.Item("Delivery_Street") = xnode_recipient(xj).InnerText
                                        Case xnamespace & "Town"
                                            dr_erechnung.Item("Delivery_Town") = xnode_recipient(xj).InnerText
                                        Case xnamespace & "ZIP"
                                            dr_erechnung.Item("Delivery_ZIP") = xnode_recipient(xj).InnerText
                                        Case xnamespace & "Country"
                                            ' The country code comes from the first attribute of
                                            ' the Country element, not from its text, which holds
                                            ' the country name.
                                            dr_erechnung.Item("Delivery_CountryCode") = xnode_recipient(xj).Attributes(0).Value
                                        Case xnamespace & "EMail"
                                            dr_erechnung.Item("Delivery_EMail") = xnode_recipient(xj).InnerText
                                        Case xnamespace & "Contact"
                                            ' Before version 5, Contact is a plain text child of
                                            ' Address. From version 5 on it is its own element
                                            ' with a Name child, handled in the branch below.
                                            If xversion < 5 Then
                                                dr_erechnung.Item("Delivery_Contact") = xnode_recipient(xj).InnerText
                                            End If
                                    End Select
                                Next
                            Case xnamespace & "Contact"
                                ' Only the Name child is stored. The empty Salutation, Phone and
                                ' Email cases deliberately read nothing, and an empty Name keeps
                                ' any value set earlier.
                                If xversion >= 5 Then
                                    xnode_recipient = xnode(0).ChildNodes(i).ChildNodes
                                    For xj As Integer = 0 To xnode_recipient.Count - 1
                                        Select Case xnode_recipient(xj).Name
                                            Case xnamespace & "Salutation"

                                            Case xnamespace & "Name"
                                                xvalue = xnode_recipient(xj).InnerText
                                                If Not xvalue = "" Then
                                                    dr_erechnung.Item("Delivery_Contact") = xvalue
                                                End If
                                            Case xnamespace & "Phone"

                                            Case xnamespace & "Email"

                                        End Select
                                    Next
                                End If
                        End Select
                    Next
                Else
                    xfehlertext = "Element '" & xnamespace & xname_value & "' in Datei '" & Class_h_file.filename_get(xdatei) & "' nicht gefunden."
                    Call Class_h_log.write_log(True, vlog_file, vlog_table, True, "xml_read()", "XML", xfehlertext)
                    Call status_fehler_show(xfehlertext, True)
                    Exit Try
                End If

                ' Biller is mandatory. Its direct children give the VAT ID and the recipient's
                ' biller ID, and its Address and Contact are read in the same version-dependent
                ' way as for Delivery.
                xname_instance = "Biller"
                xnode_instance = XmlDoc.GetElementsByTagName(xnamespace & xname_instance)
                If xnode_instance.Count > 0 Then
                    For xi As Integer = 0 To xnode_instance(0).ChildNodes.Count - 1
                        xname_node = xnode_instance(0).ChildNodes(xi).Name
                        Select Case xname_node
                            Case xnamespace & "VATIdentificationNumber"
                                dr_erechnung.Item("Biller_" & "VATIdentificationNumber") = xnode_instance(0).ChildNodes(xi).InnerText
                            Case xnamespace & "InvoiceRecipientsBillerID"
                                dr_erechnung.Item("InvoiceRecipientsBillerID") = xnode_instance(0).ChildNodes(xi).InnerText
                            Case xnamespace & "Address"
                                xnode_recipient = xnode_instance(0).ChildNodes(xi).ChildNodes
                                For xj As Integer = 0 To xnode_recipient.Count - 1
                                    Select Case xnode_recipient(xj).Name
                                        Case xnamespace & "Salutation"
                                            dr_erechnung.Item("Biller_" & "Salutation") = xnode_recipient(xj).InnerText
                                        Case xnamespace & "Name"
                                            dr_erechnung.Item("Biller_" & "Name") = xnode_recipient(xj).InnerText
                                        Case xnamespace & "Street"
                                            dr_erechnung.Item("Biller_" & "Street") = xnode_recipient(xj).InnerText
                                        Case xnamespace & "Town"
                                            dr_erechnung.Item("Biller_" & "Town") = xnode_recipient(xj).InnerText
                                        Case xnamespace & "ZIP"
                                            dr_erechnung.Item("Biller_" & "ZIP") = xnode_recipient(xj).InnerText
                                        Case xnamespace & "Country"
                                            dr_erechnung.Item("Biller_" & "CountryCode") = xnode_recipient(xj).Attributes(0).Value
                                        Case xnamespace & "Email"
                                            dr_erechnung.Item("Biller_" & "EMail") = xnode_recipient(xj).InnerText
                                        Case xnamespace & "Phone"
                                            dr_erechnung.Item("Biller_" & "Phone") = xnode_recipient(xj).InnerText
                                        Case xnamespace & "Contact"
                                            If xversion < 5 Then
                                                dr_erechnung.Item("Biller_" & "Contact") = xnode_recipient(xj).InnerText
                                            End If
                                    End Select
                                Next
                            Case xnamespace & "Contact"
                                If xversion >= 5 Then
                                    xnode_recipient = xnode_instance(0).ChildNodes(xi).ChildNodes
                                    For xj As Integer = 0 To xnode_recipient.Count - 1
                                        Select Case xnode_recipient(xj).Name
                                            Case xnamespace & "Salutation"

                                            Case xnamespace & "Name"
                                                xvalue = xnode_recipient(xj).InnerText
                                                If Not xvalue = "" Then
                                                    dr_erechnung.Item("Biller_" & "Contact") = xvalue
                                                End If
                                            Case xnamespace & "Phone"

                                            Case xnamespace & "Email"

                                        End Select
                                    Next
                                End If
                        End Select
                    Next
                Else
                    xfehlertext = "Element '" & xnamespace & xname_instance & "' in Datei '" & Class_h_file.filename_get(xdatei) & "' nicht gefunden."
                    Call Class_h_log.write_log(True, vlog_file, vlog_table, True, "xml_read()", "XML", xfehlertext)
                    Call status_fehler_show(xfehlertext, True)
                    Exit Try
                End If

                ' InvoiceRecipient is mandatory and is read like Biller into the Recipient_
                ' columns. In addition, its OrderReference supplies the order ID, date and
                ' description for the header row.
                xname_instance = "InvoiceRecipient"
                xnode_instance = XmlDoc.GetElementsByTagName(xnamespace & xname_instance)
                If xnode_instance.Count > 0 Then
                    For xi As Integer = 0 To xnode_instance(0).ChildNodes.Count - 1
                        xname_node = xnode_instance(0).ChildNodes(xi).Name
                        Select Case xname_node
                            Case xnamespace & "VATIdentificationNumber"
                                dr_erechnung.Item("Recipient_" & "VATIdentificationNumber") = xnode_instance(0).ChildNodes(xi).InnerText
                            Case xnamespace & "BillersInvoiceRecipientID"
                                dr_erechnung.Item("BillersInvoiceRecipientID") = xnode_instance(0).ChildNodes(xi).InnerText
                            Case xnamespace & "Address"
                                xnode_recipient = xnode_instance(0).ChildNodes(xi).ChildNodes
                                For xj As Integer = 0 To xnode_recipient.Count - 1
                                    Select Case xnode_recipient(xj).Name
                                        Case xnamespace & "Salutation"
                                            dr_erechnung.Item("Recipient_" & "Salutation") = xnode_recipient(xj).InnerText
                                        Case xnamespace & "Name"
                                            dr_erechnung.Item("Recipient_" & "Name") = xnode_recipient(xj).InnerText
                                        Case xnamespace & "Street"
                                            dr_erechnung.Item("Recipient_" & "Street") = xnode_recipient(xj).InnerText
                                        Case xnamespace & "Town"
                                            dr_erechnung.Item("Recipient_" & "Town") = xnode_recipient(xj).InnerText
                                        Case xnamespace & "ZIP"
                                            dr_erechnung.Item("Recipient_" & "ZIP") = xnode_recipient(xj).InnerText
                                        Case xnamespace & "Country"
                                            dr_erechnung.Item("Recipient_" & "CountryCode") = xnode_recipient(xj).Attributes(0).Value
                                        Case xnamespace & "Email"
                                            dr_erechnung.Item("Recipient_" & "EMail") = xnode_recipient(xj).InnerText
                                        Case xnamespace & "Contact"
                                            If xversion < 5 Then
                                                dr_erechnung.Item("Recipient_" & "Contact") = xnode_recipient(xj).InnerText
                                            End If
                                    End Select
                                Next
                            Case xnamespace & "Contact"
                                If xversion >= 5 Then
                                    xnode_recipient = xnode_instance(0).ChildNodes(xi).ChildNodes
                                    For xj As Integer = 0 To xnode_recipient.Count - 1
                                        Select Case xnode_recipient(xj).Name
                                            Case xnamespace & "Salutation"

                                            Case xnamespace & "Name"
                                                xvalue = xnode_recipient(xj).InnerText
                                                If Not xvalue = "" Then
                                                    dr_erechnung.Item("Recipient_" & "Contact") = xvalue
                                                End If
                                            Case xnamespace & "Phone"

                                            Case xnamespace & "Email"

                                        End Select
                                    Next
                                End If
                            Case xnamespace & "OrderReference"
                                xnode_recipient = xnode_instance(0).ChildNodes(xi).ChildNodes
                                For xj As Integer = 0 To xnode_recipient.Count - 1
                                    Select Case xnode_recipient(xj).Name
                                        Case xnamespace & "OrderID"
                                            dr_erechnung.Item("OrderID") = xnode_recipient(xj).InnerText
                                        Case xnamespace & "ReferenceDate"
                                            xvalue = xnode_recipient(xj).InnerText
                                            ' An empty ReferenceDate is skipped rather than sent
                                            ' through the date conversion, which would fail on an
                                            ' empty string.
                                            If xvalue <> "" Then
                                                Dim xvalue_split() As String = Split(xvalue, "-")
                                                dr_erechnung.Item("Order_ReferenceDate") = CDate(xvalue_split(2) & "." & xvalue_split(1) & "." & xvalue_split(0))
                                            End If
                                        Case xnamespace & "Description"
                                            dr_erechnung.Item("Order_Description") = xnode_recipient(xj).InnerText
                                    End Select
                                Next
                        End Select
                    Next
                Else
                    xfehlertext = "Element '" & xnamespace & xname_instance & "' in Datei '" & Class_h_file.filename_get(xdatei) & "' nicht gefunden."
                    Call Class_h_log.write_log(True, vlog_file, vlog_table, True, "xml_read()", "XML", xfehlertext)
                    Call status_fehler_show(xfehlertext, True)
                    Exit Try
                End If

                ' Amounts are written with a decimal point in the XML. The point is replaced with
                ' a comma before CDbl, which parses by the current culture, so 1234.50 becomes
                ' 1234,50 and reads as 1234.5 under a culture with a comma decimal separator.
                xname_value = "TotalGrossAmount"
                xnode = XmlDoc.GetElementsByTagName(xnamespace & xname_value)
                If xnode.Count > 0 Then
                    xvalue = xnode(0).ChildNodes(0).InnerText
                    dr_erechnung.Item(xname_value) = CDbl(Replace(xvalue, ".", ","))
                Else
                    xfehlertext = "Element '" & xnamespace & xname_value & "' in Datei '" & Class_h_file.filename_get(xdatei) & "' nicht gefunden."
                    Call Class_h_log.write_log(True, vlog_file, vlog_table, True, "xml_read()", "XML", xfehlertext)
                    Call status_fehler_show(xfehlertext, True)
                    Exit Try
                End If

                ' Reduction is optional. When it is absent, the four reduction_ columns stay unset
                ' and the import goes on.
                xname_value = "Reduction"
                xnode = XmlDoc.GetElementsByTagName(xnamespace & xname_value)
                If xnode.Count > 0 Then
                    For i As Integer = 0 To xnode(0).ChildNodes.Count - 1
                        xname_node = xnode(0).ChildNodes(i).Name
                        Select Case xname_node
                            Case xnamespace & "BaseAmount"
                                xvalue = xnode(0).ChildNodes(i).InnerText
                                dr_erechnung.Item("reduction_BaseAmount") = CDbl(Replace(xvalue, ".", ","))
                            Case xnamespace & "Percentage"
                                xvalue = xnode(0).ChildNodes(i).InnerText
                                dr_erechnung.Item("reduction_Percentage") = CDbl(Replace(xvalue, ".", ","))
                            Case xnamespace & "Amount"
                                xvalue = xnode(0).ChildNodes(i).InnerText
                                dr_erechnung.Item("reduction_Amount") = CDbl(Replace(xvalue, ".", ","))
                            Case xnamespace & "TaxRate"
                                xvalue = xnode(0).ChildNodes(i).InnerText
                                dr_erechnung.Item("reduction_TaxRate") = CDbl(Replace(xvalue, ".", ","))
                        End Select
                    Next
                Else
                    'Kein Fehler
                End If

                ' From the first VAT element only the TaxExemption text is kept. Its other
                ' children are not read, and a missing VAT element is not an error.
                xname_value = "VAT"
                xnode = XmlDoc.GetElementsByTagName(xnamespace & xname_value)
                If xnode.Count > 0 Then
                    For i As Integer = 0 To xnode(0).ChildNodes.Count - 1
                        xname_node = xnode(0).ChildNodes(i).Name
                        Select Case xname_node
                            Case xnamespace & "TaxExemption"
                                dr_erechnung.Item("TaxExemption") = xnode(0).ChildNodes(i).InnerText
                        End Select
                    Next
                End If

                ' BeneficiaryAccount is mandatory. Only the first account found is read; BIC, IBAN
                ' and owner are taken as text, and a missing child leaves its column unset.
                xname_instance = "BeneficiaryAccount"
                xnode_instance = XmlDoc.GetElementsByTagName(xnamespace & xname_instance)
                If xnode_instance.Count > 0 Then
                    For xi As Integer = 0 To xnode_instance(0).ChildNodes.Count - 1
                        xname_node = xnode_instance(0).ChildNodes(xi).Name
                        Select Case xname_node
                            Case xnamespace & "BIC"
                                dr_erechnung.Item("BIC") = xnode_instance(0).ChildNodes(xi).InnerText
                            Case xnamespace & "IBAN"
                                dr_erechnung.Item("IBAN") = xnode_instance(0).ChildNodes(xi).InnerText
                            Case xnamespace & "BankAccountOwner"
                                dr_erechnung.Item("BankAccountOwner") = xnode_instance(0).ChildNodes(xi).InnerText
                        End Select
                    Next
                Else
                    xfehlertext = "Element '" & xnamespace & xname_instance & "' in Datei '" & Class_h_file.filename_get(xdatei) & "' nicht gefunden."
                    Call Class_h_log.write_log(True, vlog_file, vlog_table, True, "xml_read()", "XML", xfehlertext)
                    Call status_fehler_show(xfehlertext, True)
                    Exit Try
                End If

                xname_instance = "PaymentReference"
                xnode_instance = XmlDoc.GetElementsByTagName(xnamespace & xname_instance)
                If xnode_instance.Count > 0 Then
                    ' The InnerText of the whole element is stored, which joins the text of all
                    ' its descendants when PaymentReference has child elements.
                    dr_erechnung.Item("PaymentReference") = xnode_instance(0).InnerText
                End If

                ' PaymentConditions is mandatory. Its Comment child goes into
                ' PaymentConditions_Comment, which is why the invoice-level Comment below must be
                ' filtered by its parent.
                xname_instance = "PaymentConditions"
                xnode_instance = XmlDoc.GetElementsByTagName(xnamespace & xname_instance)
                If xnode_instance.Count > 0 Then
                    For xi As Integer = 0 To xnode_instance(0).ChildNodes.Count - 1
                        xname_node = xnode_instance(0).ChildNodes(xi).Name
                        Select Case xname_node
                            Case xnamespace & "DueDate"
                                xvalue = xnode_instance(0).ChildNodes(xi).InnerText
                                If Not xvalue = "" Then
                                    Dim xvalue_split() As String = Split(xvalue, "-")
                                    dr_erechnung.Item("PaymentConditions_DueDate") = CDate(xvalue_split(2) & "." & xvalue_split(1) & "." & xvalue_split(0))
                                End If
                            Case xnamespace & "Discount"
                                xnode_recipient = xnode_instance(0).ChildNodes(xi).ChildNodes
                                For xj As Integer = 0 To xnode_recipient.Count - 1
                                    Select Case xnode_recipient(xj).Name
                                        Case xnamespace & "PaymentDate"
                                            xvalue = xnode_recipient(xj).InnerText
                                            If Not xvalue = "" Then
                                                Dim xvalue_split() As String = Split(xvalue, "-")
                                                dr_erechnung.Item("Discount_PaymentDate") = CDate(xvalue_split(2) & "." & xvalue_split(1) & "." & xvalue_split(0))
                                            End If
                                        Case xnamespace & "Percentage"
                                            ' Unlike the Reduction values, the discount percentage
                                            ' is stored as the raw text without conversion to a
                                            ' number.
                                            dr_erechnung.Item("Discount_Percentage") = xnode_recipient(xj).InnerText
                                    End Select
                                Next
                            Case xnamespace & "Comment"
                                dr_erechnung.Item("PaymentConditions_Comment") = xnode_instance(0).ChildNodes(xi).InnerText
                        End Select
                    Next
                Else
                    xfehlertext = "Element '" & xnamespace & xname_instance & "' in Datei '" & Class_h_file.filename_get(xdatei) & "' nicht gefunden."
                    Call Class_h_log.write_log(True, vlog_file, vlog_table, True, "xml_read()", "XML", xfehlertext)
                    Call status_fehler_show(xfehlertext, True)
                    Exit Try
                End If

                ' Details is optional here. Its own HeaderDescription and FooterDescription go
                ' into the header row, while those inside each ItemList are attached to line items
                ' further below.
                xname_instance = "Details"
                xnode_instance = XmlDoc.GetElementsByTagName(xnamespace & xname_instance)
                If xnode_instance.Count > 0 Then
                    For xi As Integer = 0 To xnode_instance(0).ChildNodes.Count - 1
                        xname_node = xnode_instance(0).ChildNodes(xi).Name
                        Select Case xname_node
                            Case xnamespace & "HeaderDescription"
                                dr_erechnung.Item("HeaderDescription") = xnode_instance(0).ChildNodes(xi).InnerText
                            Case xnamespace & "FooterDescription"
                                dr_erechnung.Item("FooterDescription") = xnode_instance(0).ChildNodes(xi).InnerText
                        End Select
                    Next
                End If

                ' Only the Comment directly below the root is the invoice comment, not the one
                ' inside PaymentConditions read above.
                xname_value = "Comment"
                xnode = XmlDoc.GetElementsByTagName(xnamespace & xname_value)
                For Each xcomment As XmlNode In xnode
                    If xcomment.ParentNode Is XmlDoc.LastChild Then dr_erechnung.Item("Invoice_Comment") = xcomment.InnerText
                Next

                ' The ID is drawn before the filled row is stored. A bare row holding only this ID
                ' is inserted first, and the check after dt_to_db sees any error left in
                ' Class_h.error_description by these calls.
                xid_eRechnung = Class_h_db.get_next_id("erechnung")
                Call Class_h_db.db_execute("INSERT INTO eRechnung (ID) VALUES (" & xid_eRechnung & ")", False)
                Call Class_h_db.dt_to_db(dt_eRechnung, "eRechnung", "ID")
                If Class_h.error_description <> "" Then
                    xfehlertext = Class_h.error_description
                    Call Class_h_log.write_log(True, vlog_file, vlog_table, True, "xml_read()", "eRechnung", xfehlertext)
                    Call status_fehler_show(xfehlertext, True)
                    Exit Try
                End If

                ' The filled row gets the same ID as the bare record just inserted, and dt_to_db
                ' is given ID as its key column.
                dr_erechnung.Item("ID") = xid_eRechnung

                dt_eRechnung.Rows.Add(dr_erechnung)
                Call Class_h_db.dt_to_db(dt_eRechnung, "eRechnung", "ID")
                If Class_h.error_description <> "" Then
                    xfehlertext = Class_h.error_description
                    Call Class_h_log.write_log(True, vlog_file, vlog_table, True, "xml_read()", "eRechnung", xfehlertext)
                    Call status_fehler_show(xfehlertext, True)
                    ' From this point on, a failure passes the new ID to eRechnung_delete, so a
                    ' half-imported invoice is removed again before the function returns False.
                    Call eRechnung_delete(xid_eRechnung)
                    Exit Try
                End If


                '*************************************************************************
                xname_instance = "ItemList"
                ' Unlike the header sections, every ItemList is processed here, not only the
                ' first. Item-level descriptions are matched by LocalName, so a prefix does not
                ' matter for them.
                Dim x_node_itemlist As XmlNodeList = XmlDoc.GetElementsByTagName(xnamespace & xname_instance)
                Dim x_header_description As String = ""
                Dim x_footer_description As String = ""
                If x_node_itemlist.Count > 0 Then
                    ' Within one ItemList, a HeaderDescription belongs to the next ListLineItem
                    ' and a FooterDescription to the ListLineItem directly before it. For the
                    ' children Header, Line, Line, Footer, the first line gets the header and the
                    ' second gets the footer.
                    For ii As Integer = 0 To x_node_itemlist.Count - 1
                        For i As Integer = 0 To x_node_itemlist(ii).ChildNodes.Count - 1
                            Select Case x_node_itemlist(ii).ChildNodes(i).LocalName
                                Case "HeaderDescription"
                                    x_header_description = x_node_itemlist(ii).ChildNodes(i).InnerText
                                    ' Continue For skips to the next child of the ItemList, so a
                                    ' HeaderDescription only sets x_header_description and creates
                                    ' no detail row.
                                    Continue For
                                ' ListLineItem leaves the Select and falls through to the code
                                ' that builds and stores one detail row.
                                Case "ListLineItem"

                                Case Else
                                    Continue For
                            End Select

                            ' The detail table is reloaded for every line item to get an empty
                            ' table with the eRechnung_detail columns, so only the current row is
                            ' added before dt_to_db.
                            dt_eRechnung_detail = Class_h_db.db_to_dt("select * from eRechnung_detail where id = -1", True, "")
                            If Class_h.error_description <> "" Then
                                xfehlertext = Class_h.error_description
                                Call Class_h_log.write_log(True, vlog_file, vlog_table, True, "xml_read()", "XML", xfehlertext)
                                Call status_fehler_show(xfehlertext, True)
                                Call eRechnung_delete(xid_eRechnung)
                                Exit Try
                            Else
                                Dim dr_erechnung_detail As DataRow = dt_eRechnung_detail.NewRow
                                dr_erechnung_detail.Item("ID_eRechnung") = xid_eRechnung

                                'Footer Description suchen
                                Try
                                    ' Looks only at the sibling directly after the current
                                    ' ListLineItem. After the last child, ChildNodes(i + 1) yields
                                    ' Nothing, and the exception that follows is caught and leaves
                                    ' the footer empty.
                                    Select Case x_node_itemlist(ii).ChildNodes(i + 1).LocalName
                                        Case "FooterDescription"
                                            x_footer_description = x_node_itemlist(ii).ChildNodes(i + 1).InnerText
                                        Case Else

                                    End Select
                                Catch ex As Exception
                                    x_footer_description = ""
                                End Try

                                If Not x_footer_description = "" Then dr_erechnung_detail.Item("FooterDescription") = x_footer_description

                                If Not x_header_description = "" Then dr_erechnung_detail.Item("HeaderDescription") = x_header_description
                                ' Both texts are cleared after use, so each header or footer is
                                ' attached to exactly one line item.
                                x_header_description = ""
                                x_footer_description = ""

                                '----------------
                                For iii As Integer = 0 To x_node_itemlist(ii).ChildNodes(i).ChildNodes.Count - 1
                                    xname_node = x_node_itemlist(ii).ChildNodes(i).ChildNodes(iii).Name
                                    Select Case xname_node
                                        ' VATRate, TaxRate and TaxItem/TaxPercent all write the
                                        ' same column. When more than one is present, the one that
                                        ' comes last among the children wins. CInt turns the value
                                        ' into a whole number, so 20.00 becomes 20 and fractional
                                        ' rates are rounded.
                                        Case xnamespace & "VATRate"
                                            xvalue = x_node_itemlist(ii).ChildNodes(i).ChildNodes(iii).InnerText
                                            dr_erechnung_detail.Item("VATRate") = CInt(Replace(xvalue, ".", ","))
                                        Case xnamespace & "TaxRate"
                                            xvalue = x_node_itemlist(ii).ChildNodes(i).ChildNodes(iii).InnerText
                                            dr_erechnung_detail.Item("VATRate") = CInt(Replace(xvalue, ".", ","))
                                        Case xnamespace & "TaxItem"
                                            xnode_recipient = x_node_itemlist(ii).ChildNodes(i).ChildNodes(iii).ChildNodes
                                            For xj As Integer = 0 To xnode_recipient.Count - 1
                                                Select Case xnode_recipient(xj).Name
                                                    Case xnamespace & "TaxPercent"
                                                        xvalue = xnode_recipient(xj).InnerText
                                                        dr_erechnung_detail.Item("VATRate") = CInt(Replace(xvalue, ".", ","))
                                                    Case Else

                                                End Select
                                            Next
                                        Case xnamespace & "UnitPrice"
                                            xvalue = x_node_itemlist(ii).ChildNodes(i).ChildNodes(iii).InnerText
                                            dr_erechnung_detail.Item("UnitPrice") = CDbl(Replace(xvalue, ".", ","))
                                        Case xnamespace & "LineItemAmount"
                                            xvalue = x_node_itemlist(ii).ChildNodes(i).ChildNodes(iii).InnerText
                                            dr_erechnung_detail.Item("LineItemAmount") = CDbl(Replace(xvalue, ".", ","))
                                        Case xnamespace & "Quantity"
                                            xvalue = x_node_itemlist(ii).ChildNodes(i).ChildNodes(iii).InnerText
                                            dr_erechnung_detail.Item("Quantity") = CDbl(Replace(xvalue, ".", ","))
                                            ' The unit is the first attribute of Quantity. There
                                            ' is no local Try here, so a Quantity without
                                            ' attributes ends in the outer Catch, which deletes
                                            ' the invoice.
                                            xvalue = x_node_itemlist(ii).ChildNodes(i).ChildNodes(iii).Attributes(0).Value
                                            dr_erechnung_detail.Item("Unit") = xvalue
                                        Case xnamespace & "ArticleNumber"
                                            dr_erechnung_detail.Item("ArticleNumber") = x_node_itemlist(ii).ChildNodes(i).ChildNodes(iii).InnerText
                                            ' The article number type is optional, so a missing
                                            ' first attribute is ignored and only ArticleNumber is
                                            ' stored.
                                            Try
                                                xvalue = x_node_itemlist(ii).ChildNodes(i).ChildNodes(iii).Attributes(0).Value
                                                dr_erechnung_detail.Item("ArticleNumberType") = xvalue
                                            Catch ex As Exception

                                            End Try
                                        Case xnamespace & "Description"
                                            dr_erechnung_detail.Item("Description") = x_node_itemlist(ii).ChildNodes(i).ChildNodes(iii).InnerText
                                        Case xnamespace & "InvoiceRecipientsOrderReference"
                                            ' From the order reference of a line, only the order
                                            ' ID and the position number are copied. Other
                                            ' children are ignored.
                                            For iiii As Integer = 0 To x_node_itemlist(ii).ChildNodes(i).ChildNodes(iii).ChildNodes.Count - 1
                                                Select Case x_node_itemlist(ii).ChildNodes(i).ChildNodes(iii).ChildNodes(iiii).Name
                                                    Case xnamespace & "OrderID"
                                                        dr_erechnung_detail.Item("OrderID") = x_node_itemlist(ii).ChildNodes(i).ChildNodes(iii).ChildNodes(iiii).InnerText
                                                    Case xnamespace & "OrderPositionNumber"
                                                        dr_erechnung_detail.Item("OrderPositionNumber") = x_node_itemlist(ii).ChildNodes(i).ChildNodes(iii).ChildNodes(iiii).InnerText
                                                End Select
                                            Next
                                        Case xnamespace & "AdditionalInformation"
                                            For iiii As Integer = 0 To x_node_itemlist(ii).ChildNodes(i).ChildNodes(iii).ChildNodes.Count - 1
                                                Select Case x_node_itemlist(ii).ChildNodes(i).ChildNodes(iii).ChildNodes(iiii).Name
                                                    Case xnamespace & "SerialNumber"
                                                        dr_erechnung_detail.Item("AdditionalInformation_SerialNumber") = x_node_itemlist(ii).ChildNodes(i).ChildNodes(iii).ChildNodes(iiii).InnerText
                                                    Case xnamespace & "ChargeNumber"
                                                        dr_erechnung_detail.Item("AdditionalInformation_ChargeNumber") = x_node_itemlist(ii).ChildNodes(i).ChildNodes(iii).ChildNodes(iiii).InnerText
                                                    Case xnamespace & "Boxes"
                                                        dr_erechnung_detail.Item("AdditionalInformation_Boxes") = x_node_itemlist(ii).ChildNodes(i).ChildNodes(iii).ChildNodes(iiii).InnerText
                                                    Case xnamespace & "Weight"
                                                        dr_erechnung_detail.Item("AdditionalInformation_Weight") = x_node_itemlist(ii).ChildNodes(i).ChildNodes(iii).ChildNodes(iiii).InnerText
                                                        ' The weight unit is optional, and a Weight element
                                                        ' without attributes keeps only its text.
                                                        Try
                                                            xvalue = x_node_itemlist(ii).ChildNodes(i).ChildNodes(iii).ChildNodes(iiii).Attributes(0).Value
                                                            dr_erechnung_detail.Item("AdditionalInformation_Weight_Unit") = xvalue
                                                        Catch ex As Exception

                                                        End Try
                                                    Case Else

                                                End Select
                                            Next
                                    End Select
                                Next
                                '----------------

                                Dim xid_eRechnung_detail As Long = Class_h_db.get_next_id("erechnung_detail")
                                ' Uses the same two-step pattern as the header: a bare row with
                                ' the new detail ID first, then the filled row pushed by dt_to_db
                                ' with ID as key.
                                Call Class_h_db.db_execute("INSERT INTO eRechnung_detail (ID) VALUES (" & xid_eRechnung_detail & ")", False)
                                Call Class_h_db.dt_to_db(dt_eRechnung_detail, "eRechnung_detail", "ID")
                                If Class_h.error_description <> "" Then
                                    xfehlertext = Class_h.error_description
                                    Call Class_h_log.write_log(True, vlog_file, vlog_table, True, "xml_read()", "eRechnung_detail", xfehlertext)
                                    Call status_fehler_show(xfehlertext, True)
                                    ' The invoice written so far is removed again. Exit Try from
                                    ' inside the loops skips the rest of the import, and the
                                    ' function returns False.
                                    Call eRechnung_delete(xid_eRechnung)
                                    Exit Try
                                End If
                                dr_erechnung_detail.Item("ID") = xid_eRechnung_detail
                                dt_eRechnung_detail.Rows.Add(dr_erechnung_detail)
                                Call Class_h_db.dt_to_db(dt_eRechnung_detail, "eRechnung_detail", "ID")
                                If Class_h.error_description <> "" Then
                                    xfehlertext = Class_h.error_description
                                    Call Class_h_log.write_log(True, vlog_file, vlog_table, True, "xml_read()", "eRechnung_detail", xfehlertext)
                                    Call status_fehler_show(xfehlertext, True)
                                    Call eRechnung_delete(xid_eRechnung)
                                    Exit Try
                                End If
                            End If

                        Next
                    Next
                End If
                '*************************************************************************

                xreturn = True

                ' Refills the invoice selection so the new ID can be selected just below.
                Call combo_id_rechnung_fill(True)

                ' Selecting and showing the new invoice is best effort: any exception here is
                ' swallowed, so the import still returns True even when the display fails.
                Try
                    f.ID_eRechnung_cbo.SelectedValue = xid_eRechnung
                    Call eRechnung_show(CLng(f.ID_eRechnung_cbo.SelectedValue))
                Catch ex As Exception
                End Try

                Call status_show("XML Datei wurde eingelesen.", False)
                ' Called with the argument 2 once the success message has been set.
                Call status_ausblenden(2)
            End If
        Catch ex As Exception
            ' Catches any exception not handled inside the loops or the field reads, such as a
            ' failed date or number conversion.
            xfehlertext = "Function xml_read(): " & Err.Description & "."
            Call Class_h_log.write_log(True, vlog_file, vlog_table, True, "xml_read()", "XML", xfehlertext)
            Call status_fehler_show(xfehlertext, True)
            ' xid_eRechnung is non-zero only once get_next_id has run, so this branch only removes
            ' an invoice that this call began to write.
            If Not xid_eRechnung = 0 Then
                Call eRechnung_delete(xid_eRechnung)
            End If
        End Try

        Return xreturn
    End Function

End Class
