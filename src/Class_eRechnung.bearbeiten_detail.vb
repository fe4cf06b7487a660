' Handles deleting, clearing and editing invoices on the main form, and loading, showing and
' recalculating single line items in the detail form. The methods share the class fields
' dt_eRechnung, dt_eRechnung_detail, dt, vreadonly and vedit, and the error_description text. Each
' method empties that text before its database calls and treats a non-empty value afterwards as
' failure. Order matters when editing: eRechnung_bearbeiten clears vreadonly and sets vedit before
' detail_new or detail_load run, because both read those flags to decide whether a line item may
' be changed. Text-box events are wired to the shared Controls_Handler by walking each form's
' controls in tab order.
Imports System.Windows.Forms
Imports System.Xml
Imports System.Web.Services.Protocols
Partial Public Class Class_eRechnung

    ''' <summary>
    ''' Deletes the invoice row and then its line items, which are linked by ID_eRechnung, and logs
    ''' either OK or the error text. The result is set to True once both statements have run, so the
    ''' caller in this file uses error_description, not the return value, to detect failure.
    ''' </summary>
    Public Function eRechnung_delete(ByVal xid As Long) As Boolean
        eRechnung_delete = False
        ' Emptied first so that only errors from the two delete statements below decide which log
        ' entry is written.
        error_description = ""

        class_h_db.db_execute("delete * from erechnung where ID = " & xid, False)
        ' This runs whatever the first statement reported, since nothing between them checks
        ' error_description.
        class_h_db.db_execute("delete * from erechnung_detail where ID_eRechnung = " & xid, False)

        If error_description = "" Then
            write_log(True, vlog_file, vlog_table, False, "eRechnung_delete(" & xid & ")", "delete", "OK")
        Else
            write_log(True, vlog_file, vlog_table, True, "eRechnung_delete(" & xid & ")", "delete", error_description)
        End If

        eRechnung_delete = True

    End Function

    ''' <summary>
    ''' Button handler. It refuses to delete an invoice that has already been sent, asks for
    ''' confirmation with an extra warning when the XML file exists, deletes the invoice, and then
    ''' refreshes the invoice combo and the status line.
    ''' </summary>
    Public Sub eRechnung_delete_btn_click()
        Dim v_caption As String = "Rechnung löschen"

        Dim answer As Integer
        Dim err_text As String
        Dim xid As Long
        Dim RE As String

        status_show("", False)
        status_fehler_show("", True)

        ' An empty ID box means no invoice is selected, so there is nothing to delete.
        If Len(f.ID.Text) = 0 Then Exit Sub

        xid = CInt(f.ID.Text)
        RE = f.ü_re.Text

        ' A non-empty SOAP_send field marks the invoice as sent, and a sent invoice is not
        ' deleted.
        If Len(f.SOAP_send.Text) > 0 Then
            MsgBox("Die Rechnung " & RE & " wurde bereits gesendet und kann nicht gelöscht werden.", MsgBoxStyle.Critical, v_caption)
            Exit Sub
        End If

        If Len(f.XML_Created.Text) > 0 Then
            ' DefaultButton2 preselects No, so pressing Enter cancels the deletion.
            answer = MsgBox("Die XML-Datei wurde bereits erstellt." & vbNewLine & "Soll die " & RE & " gelöscht werden?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question, v_caption)
        Else
            answer = MsgBox("Soll die " & RE & " gelöscht werden?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question, v_caption)
        End If

        If answer = vbNo Then Exit Sub

        error_description = ""
        eRechnung_delete(xid)

        ' On failure the selection combo is left untouched, so the invoice stays listed.
        If error_description <> "" Then
            err_text = error_description
            write_log(True, vlog_file, vlog_table, True, "eRechnung_delete()", "delete", err_text)
            status_fehler_show(err_text, True)
            Exit Sub
        End If

        ' The combo is refilled so that the deleted invoice no longer appears, and the success
        ' message is then handed to status_ausblenden.
        combo_id_rechnung_fill(True)
        status_show("Die " & RE & " wurde gelöscht.", False)
        status_ausblenden(4)

    End Sub

    ''' <summary>
    ''' Resets the main form to an empty state. It leaves edit mode, sets the heading texts, hides
    ''' the delete button, empties every control named after an erechnung column, and finally calls
    ''' view().
    ''' </summary>
    Public Function eRechnung_show_clear() As Boolean

        ' Querying with id -1 supplies the column list of erechnung, and the loop below uses it to
        ' find which controls to empty.
        eRechnung_show_clear = Nothing

        'dt_eRechnung aktualisieren
        dt_eRechnung = class_h_db.db_to_dt("select * from erechnung where id = " & -1, True, "")

        vedit = False

        f.ü_re.Text = "keine Rechnung gewählt"
        f.ü_re_empfänger.Text = ""
        f.ü_re_betrag.Text = ""
        f.ü_xml.Text = ""

        f.ID_eRechnung_delete_btn.Visible = False

        For ix As Integer = 0 To dt_eRechnung.Columns.Count - 1
            Dim feldname As String = dt_eRechnung.Columns(ix).Caption
            ' If a column has no usable control, the exception is caught and that column is
            ' skipped.
            Try
                Dim c As Control = find_control(feldname)

                ' These two columns are shown as check boxes, so they are unchecked rather than
                ' given empty text.
                If feldname = "Invoice_IsDuplicate" OrElse feldname = "Invoice_ManualProcessing" Then
                    CType(c, CheckBox).Checked = False
                Else
                    c.Text = ""
                End If

            Catch ex As Exception
            End Try

        Next ix

        view()

    End Function

    ''' <summary>
    ''' Builds the XML path as voutput_path, then "RE_", the InvoiceDate as yyyyMMdd, "_" and the
    ''' InvoiceNumber. For example, number 123 with xresponse True ends in "_123_Response.xml", and
    ''' with xresponse False it ends in "_123.xml". The result is empty if the number is missing,
    ''' the date is null or any exception occurs.
    ''' </summary>
    Public Function xml_filename(ByVal xid_rechnung As Long, ByVal xresponse As Boolean) As String

        Dim error_text As String
        xml_filename = ""
        status_show("", False)
        status_fehler_show("", True)
        error_description = ""

        Try
            'dt_eRechnung füllen
            dt_eRechnung = class_h_db.db_to_dt("select * from erechnung where id = " & xid_rechnung, True, "")

            ' A query error is only logged here and does not end the method.
            If error_description <> "" Then
                error_text = error_description
                write_log(True, vlog_file, vlog_table, True, "xml_filename()", "db_to_dt", error_text)
            End If

            Dim re_nummer As String = class_h_db.nz(dt_eRechnung, 0, "InvoiceNumber", "")
            ' Without an invoice number no name can be built, so the empty result is returned.
            If re_nummer = "" Then Exit Function

            ' The date is part of the name, so a null date is logged and also yields an empty
            ' result.
            If IsDBNull(dt_eRechnung.Rows(0).Item("InvoiceDate")) = True Then
                write_log(True, vlog_file, vlog_table, True, "xml_filename()", "db_to_dt", "InvoiceDate Is Null")
                Exit Function
            End If

            Dim re_datum As Date = dt_eRechnung.Rows(0).Item("InvoiceDate")

            ' With the yyyyMMdd part, names in the same folder sort by invoice date.
            xml_filename = voutput_path & "RE_" & Format(re_datum, "yyyyMMdd") & "_" & re_nummer
            If xresponse Then
                xml_filename += "_Response.xml"
            Else
                xml_filename += ".xml"
            End If

        Catch ex As Exception
            xml_filename = ""
            error_text = Err.Description
            write_log(True, vlog_file, vlog_table, True, "xml_filename()", "db_to_dt", error_text)
        End Try

    End Function

    ''' <summary>
    ''' Walks every control of f in tab order and attaches the shared KeyPress, TextChanged, Enter
    ''' and Leave handlers to each TextBox.
    ''' </summary>
    Public Function Controls_addHandler()

        Dim c As Control = f.GetNextControl(f, True)
        While Not c Is Nothing
            Try
                ' Matching on GetType.Name selects only controls whose runtime type is exactly
                ' TextBox, not types derived from it.
                Select Case c.GetType.Name
                    Case "TextBox"
                        Try
                            Dim TB As TextBox = CType(c, TextBox)
                            AddHandler TB.KeyPress, AddressOf Controls_Handler.Handler_KeyPress
                            AddHandler TB.TextChanged, AddressOf Controls_Handler.Handler_TextChanged
                            AddHandler TB.Enter, AddressOf Controls_Handler.Handler_Enter
                            AddHandler TB.Leave, AddressOf Controls_Handler.Handler_Leave
                        Catch ex As Exception
                        End Try

                End Select
            Catch ex As Exception
            End Try
            c = f.GetNextControl(c, True)
        End While

    End Function

    ''' <summary>
    ''' Switches the main form to edit mode. A sent invoice is refused, and an existing XML file
    ''' needs confirmation first; any exception ends the method without a message.
    ''' </summary>
    Public Function eRechnung_bearbeiten()

        Try
            If Len(f.SOAP_send.Text) <> 0 Then
                MsgBox("Die Rechnung wurde bereits gesendet.", MsgBoxStyle.Critical, "Rechnung bearbeiten")
                Exit Function
            End If

            If Len(f.XML_Created.Text) <> 0 Then
                If MsgBox("Die XML-Datei wurde bereits erstellt. Trotzdem fortfahren?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question, "Rechnung bearbeiten") = vbNo Then
                    Exit Function
                End If
            End If

            ' detail_new and detail_load read vreadonly and vedit later, so both must be set here
            ' before line items are opened for editing.
            vreadonly = False
            Controls_Handler.controls_readonly(vreadonly)
            vedit = True
            view_bearbeiten()

        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' Does the same walk over the new-invoice form f_neu, using the New KeyPress handler and no
    ''' TextChanged handler; DateTimePicker controls are matched but get no handlers.
    ''' </summary>
    Public Function eRechnung_new_Controls_addHandler()

        Dim c As Control = f_neu.GetNextControl(f_neu, True)
        While Not c Is Nothing
            Try
                Select Case c.GetType.Name
                    Case "TextBox"
                        Try
                            Dim TB As TextBox = CType(c, TextBox)
                            AddHandler TB.KeyPress, AddressOf Controls_Handler.Handler_New_KeyPress
                            AddHandler TB.Enter, AddressOf Controls_Handler.Handler_Enter
                            AddHandler TB.Leave, AddressOf Controls_Handler.Handler_Leave
                        Catch ex As Exception
                        End Try

                    Case "DateTimePicker"

                End Select
            Catch ex As Exception
            End Try
            c = f_neu.GetNextControl(c, True)
        End While

    End Function

    ''' <summary>
    ''' Walks f_detail in tab order and attaches the detail KeyPress, Enter and Leave handlers to
    ''' each TextBox; detail_new and detail_load both call it.
    ''' </summary>
    Public Function Detail_Controls_addHandler()

        Dim c As Control = f_detail.GetNextControl(f_detail, True)
        While Not c Is Nothing
            Try
                Select Case c.GetType.Name
                    Case "TextBox"
                        Try
                            Dim TB As TextBox = CType(c, TextBox)
                            ' The form can be reused, so handlers of an earlier call are removed
                            ' first.
                            RemoveHandler TB.KeyPress, AddressOf Controls_Handler.Handler_Detail_KeyPress
                            ' Removing a handler that is not attached has no effect, so these
                            ' lines change nothing on the first call.
                            RemoveHandler TB.Enter, AddressOf Controls_Handler.Handler_Enter
                            RemoveHandler TB.Leave, AddressOf Controls_Handler.Handler_Leave
                            ' Because the earlier copies were removed, repeated calls from
                            ' detail_new and detail_load do not stack handlers on a text box.
                            AddHandler TB.KeyPress, AddressOf Controls_Handler.Handler_Detail_KeyPress
                            AddHandler TB.Enter, AddressOf Controls_Handler.Handler_Enter
                            AddHandler TB.Leave, AddressOf Controls_Handler.Handler_Leave

                        Catch ex As Exception
                        End Try
                End Select
            Catch ex As Exception
            End Try
            c = f_detail.GetNextControl(c, True)
        End While

    End Function

    ''' <summary>
    ''' Toggles vreadonly and swaps the button image and tooltip to match. After unlocking, the
    ''' button offers "Sperren" with the forbidden icon; after locking, it offers "Bearbeiten" with
    ''' the edit icon.
    ''' </summary>
    Public Sub readonly_set()

        Dim tip As New ToolTip

        If vreadonly = True Then
            vreadonly = False
            f.bearbeiten_btn.Image = My.Resources.document_forbidden1
            tip.SetToolTip(f.bearbeiten_btn, "Sperren")
        Else
            vreadonly = True
            f.bearbeiten_btn.Image = My.Resources.document_edit
            tip.SetToolTip(f.bearbeiten_btn, "Bearbeiten")
        End If

    End Sub

    ''' <summary>
    ''' Opens the detail form empty for a new line item of the current invoice, and does nothing
    ''' while vreadonly is True.
    ''' </summary>
    Public Function detail_new() As Boolean

        detail_new = False

        If vreadonly = True Then Exit Function
        status_show("", False)
        status_fehler_show("", True)

        Try
            ' A new Detail form is created only when none is loaded; otherwise the existing form
            ' is reused with the fields it already holds.
            If isloaded("detail") = False Then f_detail = New Detail
            Call Controls_Handler.controls_Detail_readonly(False)

            ' Copying the current invoice ID into ID_eRechnung ties the new item to that invoice.
            f_detail.ID_eRechnung.Text = f.ID.Text
            f_detail.Text = "neue Position"

            f_detail.Speichern_btn.Visible = True
            f_detail.speichern_text.Visible = True

            detail_view()
            Call Detail_Controls_addHandler()

            ' Focus is set after Show because a control can take focus only once its form is
            ' visible.
            f_detail.Description.BackColor = vfokus_backcolor
            f_detail.Show()
            f_detail.Description.Focus()

        Catch ex As Exception
            Dim err_text As String = Err.Description
            write_log(True, vlog_file, vlog_table, True, "detail_load()", "Combo ArticleNumberType", err_text)
            status_fehler_show(err_text, True)
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Sets the hover tips for the detail form's fields and buttons; it changes no data, so every
    ''' load can run it again.
    ''' </summary>
    Public Sub detail_view()

        Dim tip As New ToolTip

        tip.SetToolTip(f_detail.HeaderDescription, "Bemerkung vor dieser Position")
        tip.SetToolTip(f_detail.Articlenumber, "Artikelnummer (optional)")
        tip.SetToolTip(f_detail.ArticleNumberType_cbo, "Typ Artikelnummer (optional)")
        tip.SetToolTip(f_detail.Description, "Bezeichnung")
        tip.SetToolTip(f_detail.Quantity, "Anzahl (max. 4 Kommastellen)")
        tip.SetToolTip(f_detail.Unit, "Art (zB Stk, lfm, m² etc., optional)")
        tip.SetToolTip(f_detail.UnitPrice, "Einzelpreis exkl. UST(max. 4 Kommastellen)")
        tip.SetToolTip(f_detail.VATRate, "Prozentsatz UST")
        tip.SetToolTip(f_detail.LineItemAmount, "Gesamtpreis exkl. UST")
        tip.SetToolTip(f_detail.OrderID, "Bestellung (optional)")
        tip.SetToolTip(f_detail.OrderPositionNumber, "Position der Bestellung (optional)")
        tip.SetToolTip(f_detail.AdditionalInformation_SerialNumber, "Seriennummer (optional)")
        tip.SetToolTip(f_detail.AdditionalInformation_ChargeNumber, "Chargenumber (optional)")
        tip.SetToolTip(f_detail.AdditionalInformation_Boxes, "Boxes (optional)")
        tip.SetToolTip(f_detail.AdditionalInformation_Weight, "Gewicht (optional)")
        tip.SetToolTip(f_detail.AdditionalInformation_Weight_Unit, "Einheit des Gewichts (optional)")
        tip.SetToolTip(f_detail.FooterDescription, "Bemerkung nach dieser Position")
        tip.SetToolTip(f_detail.Delete_btn, "Position löschen")

        tip.SetToolTip(f_detail.Speichern_btn, "Änderungen speichern")

    End Sub

    ''' <summary>
    ''' Loads the line item with id xid into f_detail and shows it as position xzeile. It fills the
    ''' ArticleNumberType combo, copies each column into the control of the same name, and then sets
    ''' the handlers, title and delete button according to vedit.
    ''' </summary>
    Public Function detail_load(ByVal xid As Long, ByVal xzeile As Integer) As Boolean

        detail_load = False

        status_show("", False)
        status_fehler_show("", True)
        error_description = ""

        Dim err_text As String

        Try

            ' A reported lookup error ends the method after logging, while an exception from the
            ' query itself is swallowed and leaves dt as it was.
            Try
                dt = class_h_db.db_to_dt("select ArticleNumberType, bezeichnung from ArticleNumberType order by Bezeichnung", True, "")

                If error_description <> "" Then
                    err_text = error_description
                    write_log(True, vlog_file, vlog_table, True, "detail_load()", "Combo ArticleNumberType", err_text)
                    status_fehler_show(err_text, True)
                    Exit Function
                End If
            Catch ex As Exception
            End Try

            ' If this returns no row, Rows(0) throws for every column below, and the per-field
            ' handler reports each one.
            dt_eRechnung_detail = class_h_db.db_to_dt("select * from erechnung_detail where id = " & xid, True, "")

            If error_description <> "" Then
                err_text = error_description
                write_log(True, vlog_file, vlog_table, True, "detail_load()", "db_to_dt", err_text)
                status_fehler_show(err_text, True)
                Exit Function
            End If

            Dim feldname As String

            If isloaded("detail") = False Then f_detail = New Detail
            ' The argument is True, which locks the fields, when vreadonly is set or vedit is off.
            Call Controls_Handler.controls_Detail_readonly(vreadonly = True Or vedit = False)

            With f_detail.ArticleNumberType_cbo
                .DataSource = dt
                .ValueMember = "ArticleNumberType"
                .DisplayMember = "Bezeichnung"
            End With

            ' Binding a DataSource selects the first entry, so the selection is cleared here; the
            ' ArticleNumberType column sets it again only when the row holds a value.
            f_detail.ArticleNumberType_cbo.SelectedIndex = -1

            For ix As Integer = 0 To dt_eRechnung_detail.Columns.Count - 1
                feldname = dt_eRechnung_detail.Columns(ix).Caption

                Try

                    ' Null fields are emptied, so a reused form keeps nothing of the item shown
                    ' before.
                    If IsDBNull(dt_eRechnung_detail.Rows(0).Item(feldname)) Then
                        If f_detail.Controls.Item(feldname) IsNot Nothing Then f_detail.Controls.Item(feldname).Text = ""
                    Else
                        Dim c As Control = f_detail.Controls.Item(feldname)

                        Select Case feldname
                            Case "UnitPrice"
                                Try
                                    ' Unit prices show four decimals, so 1234.5 becomes 1,234.5000
                                    ' (the separators follow the current culture); if formatting
                                    ' fails, the raw value is shown instead.
                                    c.Text = Format(dt_eRechnung_detail.Rows(0).Item(feldname), "#,##0.0000")
                                Catch ex As Exception
                                    c.Text = dt_eRechnung_detail.Rows(0).Item(feldname)
                                End Try

                            Case "LineItemAmount"
                                Try
                                    ' Amounts show two decimals, so 99.999 becomes 100.00.
                                    c.Text = Format(dt_eRechnung_detail.Rows(0).Item(feldname), "#,##0.00")
                                Catch ex As Exception
                                    c.Text = dt_eRechnung_detail.Rows(0).Item(feldname)
                                End Try

                            Case "ArticleNumberType"
                                If class_h_db.nz(dt_eRechnung_detail, 0, "ArticleNumberType", "") <> "" Then
                                    ' The stored code is matched against ValueMember, so the combo
                                    ' shows that code's Bezeichnung.
                                    f_detail.ArticleNumberType_cbo.SelectedValue = dt_eRechnung_detail.Rows(0).Item(feldname).ToString
                                End If

                            ' These two columns are not copied to any control.
                            Case "AdditionalInformation_Classification", "AdditionalInformation_ClassificationSchema"

                            Case Else
                                ' If no direct child control has this name, c is Nothing, and the
                                ' resulting exception is reported for this field alone.
                                c.Text = dt_eRechnung_detail.Rows(0).Item(feldname)
                        End Select
                    End If

                Catch ex As Exception
                    ' Each field's error is reported on its own, and the loop goes on with the
                    ' next column.
                    err_text = "Beim Laden des Feldes '" & feldname & "' ist ein Fehler aufgetreten (" & Err.Description & ")."
                    write_log(True, vlog_file, vlog_table, True, "detail_load()", "Load", err_text)
                    status_fehler_show(err_text, True)
                End Try
            Next ix

            Call Detail_Controls_addHandler()

            detail_view()

            ' Only edit mode offers deletion; for example, xzeile 3 gives the title "Position 3
            ' (bearbeiten)".
            If vedit = True Then
                f_detail.Delete_btn.Visible = True
                f_detail.Delete_text.Visible = True
                f_detail.Text = "Position " & xzeile & " (bearbeiten)"
            Else
                f_detail.Text = "Position " & xzeile
                f_detail.Delete_btn.Visible = False
                f_detail.Delete_text.Visible = False
            End If

            Try
                ' Focus is tried before Show and wrapped, so a failure here does not stop the form
                ' from opening.
                f_detail.HeaderDescription.Focus()
            Catch ex As Exception
            End Try

            f_detail.Show()

        Catch ex As Exception
            err_text = "Beim Laden ist ein Fehler aufgetreten (" & Err.Description & ")."
            write_log(True, vlog_file, vlog_table, True, "detail_load()", "Load", err_text)
            status_fehler_show(err_text, True)
        End Try

    End Function

    ''' <summary>
    ''' Recomputes LineItemAmount as Quantity times UnitPrice from the detail text boxes; for
    ''' example, 2.5 and 4.0000 give 10.00, and 1234567.891 would display as 1,234,567.89. If either
    ''' box is empty, the amount is left unchanged, and if parsing fails, the amount is emptied.
    ''' </summary>
    Public Function detail_berechnen() As Boolean

        Try
            Dim feldname As String = "Quantity"
            If Len(f_detail.Controls.Item(feldname).Text) = 0 Then Exit Function
            ' CDbl parses using the current culture, so the box must use that culture's decimal
            ' separator.
            Dim quantity As Double = CDbl(f_detail.Controls.Item(feldname).Text)

            feldname = "UnitPrice"
            If Len(f_detail.Controls.Item(feldname).Text) = 0 Then Exit Function
            Dim unitprice As Double = CDbl(f_detail.Controls.Item(feldname).Text)

            Dim lineitemamount As Double = quantity * unitprice
            f_detail.LineItemAmount.Text = Format(lineitemamount, "#,###,##0.00")

        Catch ex As Exception
            f_detail.LineItemAmount.Text = ""
        End Try

    End Function

End Class
