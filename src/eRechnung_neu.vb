''' <summary>
''' Form that creates a new eRechnung record from the recipient fields the user enters, optionally
''' copying an existing invoice and its detail lines. Speichern_btn_Click first checks the mandatory
''' fields and asks before reusing an invoice number. It then builds one new row: biller, bank and
''' payment data come from the einstellungen table, or from the source invoice (ID_copy) when
''' copy_chb is checked. It writes the row under a freshly fetched ID and, if requested, copies each
''' detail line. Every database step reports failure through Class_h.error_description, which is
''' logged, shown in Status, and ends the save; success refreshes the main view and closes the form.
''' </summary>
Public Class eRechnung_neu

    ''' <summary>
    ''' A new Class_eRechnung is created and eRechnung_new_copy is called each time the box becomes
    ''' checked. Detail copying can only be switched on while the copy option is on.
    ''' </summary>
    Private Sub copy_chb_CheckedChanged(sender As Object, e As EventArgs) Handles copy_chb.CheckedChanged
        If copy_chb.Checked Then
            copy_detail_chb.Enabled = True
            Dim xRechnung As New Class_eRechnung
            xRechnung.eRechnung_new_copy()
        Else
            copy_detail_chb.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Closes the form without writing anything.
    ''' </summary>
    Private Sub Abrechen_btn_Click(sender As Object, e As EventArgs) Handles Abrechen_btn.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Save runs strictly in order: validate, duplicate check, build the row, write the head row,
    ''' copy details, refresh the UI. Any step that fails leaves the form open with a message in
    ''' Status.
    ''' </summary>
    Private Sub Speichern_btn_Click(sender As Object, e As EventArgs) Handles Speichern_btn.Click
        Status.Text = ""
        Dim vmsg As String
        Dim v_caption As String = "Neue eRechnung"
        Dim ctrl As Control
        Dim vID As Long = 0
        Dim xRechnung As New Class_eRechnung
        ' Cleared up front so the error checks below react only to failures raised during this
        ' save.
        Class_h.error_description = ""

        Dim copy_eRechnung_id As Long = 0
        Try
            ' Len is used as a Boolean here, so any non-empty text counts as true. "42" gives 42
            ' and an empty box keeps 0. Non-numeric text makes CInt throw, which lands in the
            ' outer Catch with the general creation error.
            If Len(ID_copy.Text) Then
                copy_eRechnung_id = CInt(ID_copy.Text)
            End If
            Dim vcontrol_id As String = "InvoiceNumber"
            ' Fields are validated in a fixed order: invoice number, then recipient name, street,
            ' ZIP and town. The first empty one stops the save, gets focus and is highlighted;
            ' salutation and OrderID are optional.
            ctrl = Class_h_form_controls.control_get_by_name(Me, vcontrol_id)
            If Len(ctrl.Text) = 0 Then
                Status.Text = "Es wurde keine Rechnungsnummer eingeben."
                ctrl.Focus()
                ctrl.BackColor = vfokus_backcolor
                Exit Sub
            End If
            vcontrol_id = "InvoiceDate"
            ' Read once so the same date is stored as InvoiceDate and used as the base for every
            ' derived due date below.
            Dim v_InvoiceDate As Date = Me.InvoiceDate.Value
            vcontrol_id = "Recipient_Name"
            ctrl = Class_h_form_controls.control_get_by_name(Me, vcontrol_id)
            If Len(ctrl.Text) = 0 Then
                Status.Text = "Es wurde kein Name (Rechnungsempfänger) eingeben."
                ctrl.Focus()
                ctrl.BackColor = vfokus_backcolor
                Exit Sub
            End If
            vcontrol_id = "Recipient_Street"
            ctrl = Class_h_form_controls.control_get_by_name(Me, vcontrol_id)
            If Len(ctrl.Text) = 0 Then
                Status.Text = "Es wurde keine Straße (Rechnungsempfänger) eingeben."
                ctrl.Focus()
                ctrl.BackColor = vfokus_backcolor
                Exit Sub
            End If
            vcontrol_id = "Recipient_ZIP"
            ctrl = Class_h_form_controls.control_get_by_name(Me, vcontrol_id)
            If Len(ctrl.Text) = 0 Then
                Status.Text = "Es wurde keine PLZ (Rechnungsempfänger) eingeben."
                ctrl.Focus()
                ctrl.BackColor = vfokus_backcolor
                Exit Sub
            End If
            vcontrol_id = "Recipient_Town"
            ctrl = Class_h_form_controls.control_get_by_name(Me, vcontrol_id)
            If Len(ctrl.Text) = 0 Then
                Status.Text = "Es wurde kein Ort (Rechnungsempfänger) eingeben."
                ctrl.Focus()
                ctrl.BackColor = vfokus_backcolor
                Exit Sub
            End If

            Class_h.error_description = ""
            ' Single quotes are doubled so the number stays one SQL string literal; for example
            ' O'Neil is sent as 'O''Neil'.
            dt_eRechnung = class_h_db.db_to_dt("select * from eRechnung where InvoiceNumber = '" & Replace(InvoiceNumber.Text, "'", "''") & "'", True, "")
            If Class_h.error_description <> "" Then
                vmsg = "Beim Prüfen bereits vorhandene Rechnungsnummer ist ein Fehler aufgetreten  (" & Class_h.error_description & ")."
                Class_h_log.write_log(True, vlog_file, vlog_table, True, "eRechnung_new()", "Save",
                            vmsg)
                Status.Text = vmsg
                Exit Sub
            End If
            If dt_eRechnung.Rows.Count > 0 Then
                ' A duplicate number is allowed after confirmation. DefaultButton2 makes "No" the
                ' default answer, so pressing Enter cancels.
                Dim rc As MsgBoxResult = MsgBox("Es gibt bereits eine eRechnung mit der Nummer '" & InvoiceNumber.Text & "'. Trotzdem fortfahren?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, v_caption)
                ' Cancelling leaves the form open with no status text.
                If rc = vbNo Then Exit Sub
            End If
            If copy_chb.Checked Then
                ' Loads the source invoice into dt, which the copy loop reads as Rows(0). If the
                ' ID matches no row, the later Rows(0) access throws and is reported by one of the
                ' Catch blocks.
                dt = class_h_db.db_to_dt("select * from eRechnung where id = " & copy_eRechnung_id, True, "")
                If Class_h.error_description <> "" Then
                    vmsg = "Beim Kopieren der Rechnung ist ein Fehler aufgetreten (" & Class_h.error_description & ")."
                    Class_h_log.write_log(True, vlog_file, vlog_table, True, "eRechnung_new()", "Save",
                               "db_to_dt: " & vmsg)
                    Status.Text = vmsg
                    Exit Sub
                End If
            End If

            ' Replaces the duplicate-check result with a query meant to return no rows, so
            ' dt_eRechnung carries the eRechnung column layout for NewRow.
            dt_eRechnung = class_h_db.db_to_dt("select * from eRechnung where id = -1", True, "")
            If Class_h.error_description <> "" Then
                vmsg = Class_h.error_description
                Class_h_log.write_log(True, vlog_file, vlog_table, True, "eRechnung_new()", "Save",
                           "db_to_dt: " & vmsg)
                Status.Text = vmsg
                Exit Sub
            End If

            ' The row stays detached from the table until Rows.Add further down, so nothing below
            ' is written yet.
            Dim nr As DataRow = dt_eRechnung.NewRow()

            vcontrol_id = "InvoiceNumber"
            ctrl = Class_h_form_controls.control_get_by_name(Me, vcontrol_id)
            ' An empty field leaves the column at its default, normally DBNull, instead of storing
            ' an empty string.
            If Len(ctrl.Text) Then
                nr(vcontrol_id) = ctrl.Text
            End If
            vcontrol_id = "InvoiceDate"
            nr(vcontrol_id) = v_InvoiceDate
            vcontrol_id = "Recipient_Name"
            ctrl = Class_h_form_controls.control_get_by_name(Me, vcontrol_id)
            If Len(ctrl.Text) Then
                nr(vcontrol_id) = ctrl.Text
            End If
            vcontrol_id = "Recipient_Street"
            ctrl = Class_h_form_controls.control_get_by_name(Me, vcontrol_id)
            If Len(ctrl.Text) Then
                nr(vcontrol_id) = ctrl.Text
            End If
            vcontrol_id = "Recipient_ZIP"
            ctrl = Class_h_form_controls.control_get_by_name(Me, vcontrol_id)
            If Len(ctrl.Text) Then
                nr(vcontrol_id) = ctrl.Text
            End If
            vcontrol_id = "Recipient_Town"
            ctrl = Class_h_form_controls.control_get_by_name(Me, vcontrol_id)
            If Len(ctrl.Text) Then
                nr(vcontrol_id) = ctrl.Text
            End If
            vcontrol_id = "Recipient_Salutation"
            ctrl = Class_h_form_controls.control_get_by_name(Me, vcontrol_id)
            If Len(ctrl.Text) Then
                nr(vcontrol_id) = ctrl.Text
            End If
            vcontrol_id = "Recipient_CountryCode"
            ' The recipient country is fixed here and is not taken from the form or from a copied
            ' invoice.
            nr(vcontrol_id) = "AT"
            vcontrol_id = "OrderID"
            ctrl = Class_h_form_controls.control_get_by_name(Me, vcontrol_id)
            If Len(ctrl.Text) <> 0 Then
                nr(vcontrol_id) = ctrl.Text
            End If

            ' Without copying, biller and payment data come from the first einstellungen row. If
            ' that table is empty or lacks a column, the exception is caught below. vcontrol_id is
            ' set before each access, so the message names the field that failed.
            If copy_chb.Checked = False Then
                dt_einstellungen = class_h_db.db_to_dt("select * from einstellungen", True, "")
                If Class_h.error_description <> "" Then
                    vmsg = Class_h.error_description
                    Class_h_log.write_log(True, vlog_file, vlog_table, True, "eRechnung_new()", "db_to_dt",
                               "Einstellungen" & vmsg)
                    Status.Text = vmsg
                    Exit Sub
                End If
                Try
                    vcontrol_id = "InvoiceRecipientsBillerID"
                    nr(vcontrol_id) = dt_einstellungen.Rows(0).Item(vcontrol_id)
                    vcontrol_id = "Biller_Name"
                    nr(vcontrol_id) = dt_einstellungen.Rows(0).Item(vcontrol_id)
                    vcontrol_id = "Biller_Street"
                    nr(vcontrol_id) = dt_einstellungen.Rows(0).Item(vcontrol_id)
                    vcontrol_id = "Biller_ZIP"
                    nr(vcontrol_id) = dt_einstellungen.Rows(0).Item(vcontrol_id)
                    vcontrol_id = "Biller_Town"
                    nr(vcontrol_id) = dt_einstellungen.Rows(0).Item(vcontrol_id)
                    vcontrol_id = "Biller_CountryCode"
                    nr(vcontrol_id) = dt_einstellungen.Rows(0).Item(vcontrol_id)
                    vcontrol_id = "Biller_Email"
                    nr(vcontrol_id) = dt_einstellungen.Rows(0).Item(vcontrol_id)
                    vcontrol_id = "Biller_Phone"
                    nr(vcontrol_id) = dt_einstellungen.Rows(0).Item(vcontrol_id)
                    vcontrol_id = "Biller_Contact"
                    nr(vcontrol_id) = dt_einstellungen.Rows(0).Item(vcontrol_id)
                    vcontrol_id = "Biller_VATIdentificationNumber"
                    nr(vcontrol_id) = dt_einstellungen.Rows(0).Item(vcontrol_id)
                    vcontrol_id = "BIC"
                    nr(vcontrol_id) = dt_einstellungen.Rows(0).Item(vcontrol_id)
                    vcontrol_id = "IBAN"
                    nr(vcontrol_id) = dt_einstellungen.Rows(0).Item(vcontrol_id)
                    ' Stored as day counts and turned into dates from the invoice date. With an
                    ' invoice date of 10 Jan and 30 days, the due date is 9 Feb. A DBNull count
                    ' leaves the date column empty.
                    vcontrol_id = "PaymentConditions_Days"
                    If IsDBNull(dt_einstellungen.Rows(0).Item(vcontrol_id)) = False Then
                        nr("PaymentConditions_DueDate") = DateAdd(DateInterval.Day,
                                                                                        dt_einstellungen.Rows(0).Item(vcontrol_id),
                                                                                        v_InvoiceDate)
                    End If
                    ' Same rule for the discount date: with 14 days and an invoice date of 10 Jan,
                    ' the discount date becomes 24 Jan.
                    vcontrol_id = "Discount_Days"
                    If IsDBNull(dt_einstellungen.Rows(0).Item(vcontrol_id)) = False Then
                        nr("Discount_PaymentDate") = DateAdd(DateInterval.Day,
                                                                                        dt_einstellungen.Rows(0).Item(vcontrol_id),
                                                                                        v_InvoiceDate)
                    End If
                    vcontrol_id = "Discount_Percentage"
                    nr(vcontrol_id) = dt_einstellungen.Rows(0).Item(vcontrol_id)
                    vcontrol_id = "HeaderDescription"
                    nr(vcontrol_id) = dt_einstellungen.Rows(0).Item(vcontrol_id)
                    vcontrol_id = "FooterDescription"
                    nr(vcontrol_id) = dt_einstellungen.Rows(0).Item(vcontrol_id)


                Catch ex As Exception
                    vmsg = "Beim Speichern des Feldes '" & vcontrol_id & "' ist ein Fehler aufgetreten (" & Err.Description & ")."
                    Class_h_log.write_log(True, vlog_file, vlog_table, True, "eRechnung_new()", "Save",
                               "xcopy=true: " & vmsg)
                    Status.Text = vmsg
                    Exit Sub
                End Try

            End If

            ' Every column of the new table is visited, and Select Case True takes the first
            ' matching case. The cases with empty bodies skip their columns, so IDs, file,
            ' transfer and import markers and the values already taken from the form are not
            ' copied. Biller data in copy mode comes from the source invoice, not from
            ' einstellungen.
            If copy_chb.Checked Then
                For i = 0 To dt_eRechnung.Columns.Count - 1   ' wenn kopiert werden soll, alle Felder übertragen
                    vcontrol_id = dt_eRechnung.Columns(i).ToString
                    Select Case True
                        Case vcontrol_id = "ID"
                        Case vcontrol_id = "XML_Created"
                        Case vcontrol_id = "SOAP_send"
                        Case vcontrol_id = "SOAP_send_response"
                        Case vcontrol_id = "XML_Datei"
                        Case vcontrol_id = "ID_RE"
                        Case vcontrol_id = "PDF_Datei"
                        Case vcontrol_id = "XML_import"
                        Case vcontrol_id = "InvoiceNumber"
                        Case vcontrol_id = "InvoiceDate"
                        Case vcontrol_id = "Recipient_Name"
                        Case vcontrol_id = "Recipient_Street"
                        Case vcontrol_id = "Recipient_ZIP"
                        Case vcontrol_id = "Recipient_Town"
                        Case vcontrol_id = "Recipient_Salutation"
                        Case vcontrol_id = "Recipient_CountryCode"
                        Case vcontrol_id = "OrderID"
                        Case vcontrol_id = "ebInterface_Version"
                        Case vcontrol_id = "PaymentConditions_DueDate"
                            ' The due date keeps the source invoice's distance from its invoice
                            ' date. Source 1 Mar to 31 Mar gives 30 days, so a new invoice dated
                            ' 15 Apr is due 15 May. An empty source date stays empty.
                            If IsDBNull(dt.Rows(0).Item(vcontrol_id)) Then Continue For
                            Dim v_diff As Integer = DateDiff(DateInterval.Day, CDate(dt.Rows(0).Item("InvoiceDate")),
                                            CDate(dt.Rows(0).Item(vcontrol_id)))
                            nr(vcontrol_id) = DateAdd(DateInterval.Day, v_diff, v_InvoiceDate)
                        Case vcontrol_id = "Discount_PaymentDate"
                            ' Same shift for the discount date. Here, as in the due-date case, an
                            ' error (for example no source row) is not caught locally and goes to
                            ' the outer Catch.
                            If IsDBNull(dt.Rows(0).Item(vcontrol_id)) Then Continue For
                            Dim v_diff As Integer = DateDiff(DateInterval.Day, CDate(dt.Rows(0).Item("InvoiceDate")),
                                            CDate(dt.Rows(0).Item(vcontrol_id)))
                            nr(vcontrol_id) = DateAdd(DateInterval.Day, v_diff, v_InvoiceDate)
                        Case Else
                            Try
                                ' Copied by column name. A column missing from the source table
                                ' throws, and the message names that column.
                                nr(vcontrol_id) = dt.Rows(0).Item(vcontrol_id)
                            Catch ex As Exception
                                vmsg = "Beim Speichern des Feldes '" & vcontrol_id & "' ist ein Fehler aufgetreten (" & Err.Description & ")."
                                Class_h_log.write_log(True, vlog_file, vlog_table, True, "eRechnung_new()", "Save",
                                           "xcopy=true: " & vmsg)
                                Status.Text = vmsg
                                Exit Sub
                            End Try
                    End Select
                Next
            End If

            ' The next ID is fetched and a row holding only that ID is inserted before dt_to_db
            ' writes the table keyed on ID. The check below reads whatever error_description these
            ' calls left.
            vID = class_h_db.get_next_id("erechnung")
            class_h_db.db_execute("INSERT INTO eRechnung (ID) VALUES (" & vID & ")", False)
            class_h_db.dt_to_db(dt_eRechnung, "eRechnung", "ID")

            If Class_h.error_description <> "" Then
                vmsg = "Beim Speichern (get_next_id) ist ein Fehler aufgetreten (" & Class_h.error_description & ")."
                Class_h_log.write_log(True, vlog_file, vlog_table, True, "eRechnung_new()", "get_next_ID", vmsg)
                Status.Text = vmsg
                Exit Sub
            End If
            ' The ID is set only after the reservation has succeeded, and before the row is added
            ' and written. From here on a failure removes the new invoice again, so a retry creates
            ' no second one.
            nr("ID") = vID

            dt_eRechnung.Rows.Add(nr)
            class_h_db.dt_to_db(dt_eRechnung, "eRechnung", "ID")
            If Class_h.error_description <> "" Then
                vmsg = "Beim Speichern (dt_to_db) ist ein Fehler aufgetreten (" & Class_h.error_description & ")."
                Class_h_log.write_log(True, vlog_file, vlog_table, True,
                            "eRechnung_new()", "dt_to_db", vmsg)
                Status.Text = vmsg
                ' From here on, failures call eRechnung_delete with the new ID before leaving.
                xRechnung.eRechnung_delete(vID)
                Exit Sub
            End If
            ' Detail lines are copied only when both boxes are checked, and every copied line is
            ' attached to the new invoice.
            If copy_chb.Checked Then
                If copy_detail_chb.Checked Then
                    ' Reads all detail rows of the source invoice. Zero rows simply skips the loop
                    ' and leaves an invoice without lines.
                    dt = class_h_db.db_to_dt("select * from eRechnung_detail where id_eRechnung = " & copy_eRechnung_id, True, "")
                    If Class_h.error_description <> "" Then
                        vmsg = "Beim Speichern der Positionen ist ein Fehler aufgetreten (" & Class_h.error_description & ")."
                        Class_h_log.write_log(True, vlog_file, vlog_table, True,
                                "eRechnung_new()", "db_to_dt", vmsg)
                        Status.Text = vmsg
                        xRechnung.eRechnung_delete(vID)
                        Exit Sub
                    End If
                    For i = 0 To dt.Rows.Count - 1
                        ' A fresh empty detail table is loaded for every source line, so each
                        ' dt_to_db call below has just the one new row to write.
                        dt_eRechnung_detail = class_h_db.db_to_dt("select * from eRechnung_detail where id = -1", True, "")
                        If Class_h.error_description <> "" Then
                            vmsg = "Beim Speichern der Positionen ist ein Fehler aufgetreten (" & Class_h.error_description & ")."
                            Class_h_log.write_log(True, vlog_file, vlog_table, True,
                                    "eRechnung_new()", "db_to_dt", vmsg)
                            Status.Text = vmsg
                            xRechnung.eRechnung_delete(vID)
                            Exit Sub
                        End If
                        nr = dt_eRechnung_detail.NewRow()
                        ' Links the line to the new invoice. The loop below skips ID_eRechnung so
                        ' the source's parent ID does not overwrite it.
                        nr("ID_eRechnung") = vID

                        For j = 0 To dt_eRechnung_detail.Columns.Count - 1
                            vcontrol_id = dt_eRechnung_detail.Columns(j).ToString
                            If vcontrol_id = "ID" Then Continue For
                            If vcontrol_id = "ID_eRechnung" Then Continue For
                            Try
                                ' Columns are matched by name between the source and the new
                                ' detail table. A missing one aborts the copy and deletes the new
                                ' invoice.
                                nr(vcontrol_id) = dt.Rows(i).Item(vcontrol_id)
                            Catch ex As Exception
                                vmsg = "Beim Speichern des Feldes '" & vcontrol_id & "' (Position) ist ein Fehler aufgetreten (" & Err.Description & ")."
                                Class_h_log.write_log(True, vlog_file, vlog_table, True, "eRechnung_new()", "Save",
                                           "xcopy=true: " & vmsg)
                                Status.Text = vmsg
                                xRechnung.eRechnung_delete(vID)
                                Exit Sub
                            End Try
                        Next

                        ' Same order as for the head row: fetch the next detail ID, insert a row
                        ' holding only that ID, then write the filled row with ID as key.
                        Dim vID_detail As Long = class_h_db.get_next_id("erechnung_detail")
                        class_h_db.db_execute("INSERT INTO eRechnung_detail (ID) VALUES (" & vID_detail & ")", False)
                        class_h_db.dt_to_db(dt_eRechnung_detail, "eRechnung_detail", "ID")
                        If Class_h.error_description <> "" Then
                            vmsg = "Beim Speichern der Positionen ist ein Fehler aufgetreten (" & Class_h.error_description & ")."
                            Class_h_log.write_log(True, vlog_file, vlog_table, True,
                                        "eRechnung_new()", "db_to_dt", vmsg)
                            Status.Text = vmsg
                            xRechnung.eRechnung_delete(vID)
                            Exit Sub
                        End If
                        nr("ID") = vID_detail

                        dt_eRechnung_detail.Rows.Add(nr)
                        class_h_db.dt_to_db(dt_eRechnung_detail, "eRechnung_detail", "ID")
                        If Class_h.error_description <> "" Then
                            vmsg = "Beim Speichern der Positionen ist ein Fehler aufgetreten (" & Class_h.error_description & ")."
                            Class_h_log.write_log(True, vlog_file, vlog_table, True,
                                        "eRechnung_new()", "db_to_dt", vmsg)
                            Status.Text = vmsg
                            xRechnung.eRechnung_delete(vID)
                            Exit Sub
                        End If
                    Next
                End If
            End If

            ' Runs only after the head row and all requested lines are stored, so the refreshed
            ' list and the recalculated amounts include the new invoice.
            xRechnung.combo_id_rechnung_fill(True)  ' auch in der Rechnung Combobox speichern
            xRechnung.eRechnung_betrag_aktualisieren(vID, False)

            'nach erstellen, die neue Rechnung gleich aktivieren
            vedit = True
            ' neue Rechnung anzeigen
            Try
                ' Display errors are swallowed on purpose, so a failure to select or show the
                ' invoice still lets edit mode, focus and closing proceed.
                f.ID_eRechnung_cbo.SelectedValue = vID
                xRechnung.eRechnung_show(CLng(f.ID_eRechnung_cbo.SelectedValue))
            Catch ex As Exception

            End Try
            ' Switches the shown invoice into editing, which matches vedit having been set to True
            ' just before.
            xRechnung.eRechnung_bearbeiten()  ' bearbeitungs-Modus einschalten

            ' Opens the second tab and puts the cursor on Recipient_Contact, a field this form
            ' does not fill.
            f.TabControl0.SelectedIndex = 1
            f.Recipient_Contact.Focus()
            f.Recipient_Contact.BackColor = vfokus_backcolor


        Catch ex As Exception
            ' Catches anything not handled above, such as a non-numeric ID_copy. Unlike the later
            ' checks, this path does not call eRechnung_delete, and the form stays open.
            vmsg = "Beim Erstellen ist ein Fehler aufgetreten (" & Err.Description & ")."
            Class_h_log.write_log(True, vlog_file, vlog_table, True, "eRechnung_new()", "Save",
                        vmsg)
            Status.Text = vmsg
            Exit Sub
        End Try

        ' Reached only after a full successful save; every failure or a "No" at the duplicate
        ' prompt has already left with the form open.
        Me.Close()
    End Sub

    Private Sub eRechnung_neu_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        ' Redraws a dark gray horizontal divider on every paint, and the pen is disposed each time
        ' after drawing.
        Dim blackPen As New Pen(Color.DarkGray, 1)
        e.Graphics.DrawLine(blackPen, 0, 354, 800, 354)
        blackPen.Dispose()
    End Sub
End Class
