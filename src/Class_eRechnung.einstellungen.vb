' Moves program settings between the first row of the einstellungen table and the form controls
' named "e_" plus each column caption, and prepares the detail grid and the invoice combo box.
' find_control links a column to its control by searching the form, and einstellungen_load and
' einstellungen_save both depend on it. Loading fills the controls and attaches TextChanged
' handlers. Saving validates bank and mail fields, copies the controls back into the cached
' dt_einstellungen and writes the table. small_font reads that cached table, so the grid style
' depends on a load or save having run before it.
Partial Public Class Class_eRechnung

    ''' <summary>
    ''' Returns True only after both passes over the columns have run; any exception outside the
    ''' per-field Try blocks logs the error and returns False.
    ''' </summary>
    Public Function einstellungen_load() As Boolean
        Einstellungen_load = False

        ' Clears the status and error display and resets the shared error_description, which is
        ' checked after db_to_dt to detect a failed query.
        status_show("", False)
        status_fehler_show("", True)
        error_description = ""

        Try
            ' Only row 0 is used, so the table is expected to hold one settings row; with no rows,
            ' each field access fails inside its own Try.
            dt_einstellungen = db_to_dt("select * from einstellungen",
                                         True,
                                         "")

            ' A failed read is only logged, not shown in the status bar, and returns False before
            ' any control is touched.
            If error_description <> "" Then
                write_log(True,
                           vlog_file,
                           vlog_table,
                           True,
                           "einstellungen_load()",
                           "db_to_dt",
                           error_description)

                Exit Function
            End If

            Dim xname As String
            ' The first pass blanks each text field whose column is not null, before any values
            ' are filled in; the checkbox columns and Version keep their state.
            For i = 0 To dt_einstellungen.Columns.Count - 1
                xname = dt_einstellungen.Columns(i).Caption

                Try
                    If Not IsDBNull(dt_einstellungen.Rows(0)(xname)) Then
                        Dim xctrl As Control
                        ' find_control returns Nothing when no control has that name, so the Text
                        ' assignment then throws and the empty Catch skips the column.
                        xctrl = find_control("e_" & xname)

                        'Alle Text-Boxen leeren und danach mit den vorhandenen Daten füllen
                        If xname <> "small_font" AndAlso
                        xname <> "send_test" AndAlso
                        xname <> "SOAP_success_show_response" AndAlso
                        xname <> "SOAP_mail_outlook" AndAlso
                        xname <> "Version" Then
                            xctrl.Text = ""
                        End If
                    End If

                Catch ex As Exception

                End Try

            Next

            ' Hidden before filling; in the designer, e_save may be absent or inaccessible, hence
            ' the Try.
            Try
                f.e_save.Visible = False
            Catch ex As Exception

            End Try

            ' e_specialversion is set here from vspecialversion, and the second pass skips the
            ' specialversion column so it does not overwrite this value.
            f.e_specialversion.Text = vspecialversion

            ' The second pass writes each column into its control: checkboxes via CBool, Version
            ' and specialversion not at all, and everything else as text.
            For i = 0 To dt_einstellungen.Columns.Count - 1
                xname = dt_einstellungen.Columns(i).Caption

                Try
                    Dim xctrl As Control
                    xctrl = find_control("e_" & xname)

                    If xname = "small_font" OrElse
                    xname = "send_test" OrElse
                    xname = "SOAP_success_show_response" OrElse
                    xname = "SOAP_mail_outlook" Then

                        ' A DBNull in a checkbox column makes CBool throw; the error is logged for
                        ' that field and the loop continues with the next column.
                        CType(xctrl, CheckBox).Checked = CBool(dt_einstellungen.Rows(0)(xname))
                        GoTo weiter
                    ElseIf xname = "Version" OrElse
                        xname = "specialversion" Then
                        GoTo weiter
                    End If

                    ' A null value becomes a single space, not an empty string, so the field text
                    ' is never empty after loading.
                    If IsDBNull(dt_einstellungen.Rows(0)(xname)) Then
                        xctrl.Text = " "
                    Else
                        xctrl.Text = CStr(dt_einstellungen.Rows(0)(xname))
                    End If

                    ' The handler is attached after Text is set, so filling the field does not
                    ' fire it on the first load. A control that is not a TextBox fails this
                    ' cast after its text was already set, and the failure is logged. The
                    ' handler of an earlier load is removed first.
                    RemoveHandler CType(xctrl, TextBox).TextChanged, AddressOf einstellungen_txt_changed
                    AddHandler CType(xctrl, TextBox).TextChanged, AddressOf einstellungen_txt_changed

' Both GoTo targets land here, so checkbox and skipped columns never reach the handler wiring
' below.
weiter:
                Catch ex As Exception
                    ' Err.Description still holds the exception caught here, so the logged message
                    ' names both the field and the error.
                    Dim xerror As String
                    xerror = "Beim Laden des Feldes '" & xname & "' ist ein Fehler aufgetreten (" & Err.Description & ")."
                    write_log(True,
                               vlog_file,
                               vlog_table,
                               True,
                               "einstellungen_load()",
                               "Load",
                               xerror)
                End Try
            Next

            ' Hidden again after filling, because on a repeated load the handlers from the earlier
            ' load are still attached while the first pass clears and the second pass refills the
            ' texts, so einstellungen_txt_changed runs during loading.
            Try
                f.e_save.Visible = False
            Catch ex As Exception

            End Try
            einstellungen_load = True

        Catch ex As Exception
            Dim xerror As String
            xerror = Err.Description
            write_log(True,
                       vlog_file,
                       vlog_table,
                       True,
                       "einstellungen_load()",
                       "Load",
                       xerror)
            Exit Function
        End Try

        Return Einstellungen_load
    End Function

    ''' <summary>
    ''' Re-reads the table so that only the current database row is updated, validates four fields,
    ''' copies every control into that row and writes it back; it returns True only if all of these
    ''' succeed.
    ''' </summary>
    Public Function einstellungen_save() As Boolean
        einstellungen_save = False

        status_show("Einstellungen speichern", False)
        status_fehler_show("", True)
        error_description = ""

        Try
            ' This replaces the cached dt_einstellungen, so small_font afterwards reflects the
            ' saved state.
            dt_einstellungen = db_to_dt("select * from einstellungen",
                                         True,
                                         "")

            If error_description <> "" Then
                Dim xerror As String
                xerror = error_description

                write_log(True,
                           vlog_file,
                           vlog_table,
                           True,
                           "einstellungen_save()",
                           "db_to_dt",
                           xerror)
                status_fehler_show(xerror, True)

                Exit Function
            End If

            ' xerror_b is passed to the cl_al checks, which fill it with the message that is
            ' logged and shown when a check fails.
            Dim xerror_b As String = ""
            Dim xname As String
            Dim xctrl As Control

            ' The checks run in the order IBAN, BIC, Biller_Email, SOAP_mail_recipient; the first
            ' failure focuses and colours that control and ends the save before anything is
            ' written.
            xname = "IBAN"
            xctrl = find_control("e_" & xname)
            ' An empty or whitespace-only field skips validation, so it can be saved blank.
            If Len(Trim(xctrl.Text)) <> 0 Then
                If Not cl_al.bank_iban(xctrl.Text, xerror_b) Then
                    write_log(True,
                               vlog_file,
                               vlog_table,
                               True,
                               "einstellungen_save()",
                               xname,
                               xerror_b)
                    status_fehler_show(xerror_b, True)
                    xctrl.Focus()
                    xctrl.BackColor = vfokus_backcolor

                    Exit Function
                End If
            End If

            xname = "BIC"
            xctrl = find_control("e_" & xname)
            If Len(Trim(xctrl.Text)) <> 0 Then
                If Not cl_al.bank_bic(xctrl.Text, xerror_b) Then
                    write_log(True,
                               vlog_file,
                               vlog_table,
                               True,
                               "einstellungen_save()",
                               xname,
                               xerror_b)
                    status_fehler_show(xerror_b, True)
                    xctrl.Focus()
                    xctrl.BackColor = vfokus_backcolor

                    Exit Function
                End If
            End If

            ' The two mail checks build their own message because email_gültig returns only a
            ' Boolean.
            xname = "Biller_Email"
            xctrl = find_control("e_" & xname)
            If Len(Trim(xctrl.Text)) <> 0 Then
                If Not email_gültig(xctrl.Text, False) Then
                    Dim xerror As String
                    xerror = "Der eMail-Adresse (Rechnungsleger) ist ungültig."

                    write_log(True,
                               vlog_file,
                               vlog_table,
                               True,
                               "check_eRechnung",
                               xname,
                               xerror)
                    status_fehler_show(xerror, True)
                    xctrl.Focus()
                    xctrl.BackColor = vfokus_backcolor

                    Exit Function
                End If
            End If

            xname = "SOAP_mail_recipient"
            xctrl = find_control("e_" & xname)
            If Len(Trim(xctrl.Text)) <> 0 Then
                If Not email_gültig(xctrl.Text, False) Then
                    Dim xerror As String
                    xerror = "Der eMail-Adresse (Status Mail) ist ungültig."

                    write_log(True,
                               vlog_file,
                               vlog_table,
                               True,
                               "check_eRechnung",
                               xname,
                               xerror)
                    status_fehler_show(xerror, True)
                    xctrl.Focus()
                    xctrl.BackColor = vfokus_backcolor

                    Exit Function
                End If
            End If

            ' Unlike load, specialversion is not skipped here, so the text of e_specialversion,
            ' which load set from vspecialversion, is written back into the row.
            For i = 0 To dt_einstellungen.Columns.Count - 1
                xname = dt_einstellungen.Columns(i).Caption

                Try
                    xctrl = find_control("e_" & xname)

                    If xname = "small_font" OrElse
                        xname = "send_test" OrElse
                        xname = "SOAP_success_show_response" OrElse
                        xname = "SOAP_mail_outlook" Then

                        Dim xcheck As CheckBox
                        xcheck = CType(xctrl, CheckBox)

                        ' Checkboxes store their Checked state directly as a Boolean value.
                        dt_einstellungen.Rows(0)(xname) = xcheck.Checked

                        GoTo weiter
                    ElseIf xname = "Version" Then
                        ' Version is never written from the form, so its database value stays
                        ' unchanged.
                        GoTo weiter
                    End If

                    ' Blank input is stored as DBNull only for Discount_Days and
                    ' PaymentConditions_Days; other columns get an empty string. For example, "
                    ' " in Discount_Days becomes DBNull, while "  14 " becomes "14".
                    If Len(Trim(xctrl.Text)) = 0 Then
                        If xname = "Discount_Days" OrElse xname = "PaymentConditions_Days" Then
                            dt_einstellungen.Rows(0)(xname) = DBNull.Value
                        Else
                            dt_einstellungen.Rows(0)(xname) = ""
                        End If
                    Else
                        dt_einstellungen.Rows(0)(xname) = Trim(xctrl.Text)
                    End If
weiter:
                Catch ex As Exception
                    ' A single failing field aborts the whole save before dt_to_db, so the
                    ' database keeps its previous row.
                    Dim xerror As String
                    xerror = "Beim Speichern des Feldes '" & xname & "' ist ein Fehler aufgetreten (" & Err.Description & ")."
                    write_log(True,
                               vlog_file,
                               vlog_table,
                               True,
                               "einstellungen_save()",
                               "save",
                               xerror)
                    MsgBox(xerror, MsgBoxStyle.Critical, "Einstellungen speichern")
                    Exit Function
                End Try
            Next

            ' The table is written back with ID passed as the key column; success is again judged
            ' only by error_description.
            dt_to_db(dt_einstellungen,
                     "einstellungen",
                     "ID")

            If error_description <> "" Then
                Dim xerror As String
                xerror = "Beim Speichern ist ein Fehler aufgetreten (" & error_description & ")."

                write_log(True,
                           vlog_file,
                           vlog_table,
                           True,
                           "einstellungen_save()",
                           "dt_to_db",
                           xerror)
                MsgBox(xerror, MsgBoxStyle.Critical, "Einstellungen speichern")

                Exit Function
            End If

            ' Moving focus to e_output_path before hiding e_save keeps focus off the button that
            ' is being hidden.
            Try
                f.e_output_path.Focus()
                f.e_save.Visible = False
            Catch ex As Exception

            End Try

            status_show("Einstellungen wurden gespeichert", False)
            status_ausblenden(3)
            ' Reached only after validation, copying and writing all succeeded.
            einstellungen_save = True

        Catch ex As Exception
            Dim xerror As String
            xerror = Err.Description
            write_log(True,
                       vlog_file,
                       vlog_table,
                       True,
                       "einstellungen_save()",
                       "save",
                       xerror)

            Exit Function
        End Try

        Return einstellungen_save
    End Function

    ''' <summary>
    ''' Reads the cached table, not the checkbox, so an unsaved change of e_small_font has no
    ''' effect; a missing table, an empty table or a null value all give False.
    ''' </summary>
    Public Function small_font() As Boolean
        small_font = False

        Try
            If Not IsDBNull(dt_einstellungen.Rows(0)("small_font")) Then
                small_font = CBool(dt_einstellungen.Rows(0)("small_font"))
            End If

        Catch ex As Exception
            small_font = False
        End Try

    End Function

    ''' <summary>
    ''' Formats Detail_DataGridView as a read-only list with single, whole-row selection, then
    ''' sizes, labels and aligns the known columns.
    ''' </summary>
    Public Sub detail_datagridview_style()

        With f.Detail_DataGridView
            .MultiSelect = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .ReadOnly = True
            .AllowDrop = False

            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .RowHeadersVisible = False
            .ColumnHeadersVisible = True

            .AllowUserToResizeRows = False

            .BorderStyle = BorderStyle.None
            .GridColor = Color.LightSteelBlue
            .BackgroundColor = Color.White
            .ForeColor = Color.Black

            .DefaultCellStyle.SelectionForeColor = Color.Black
            .DefaultCellStyle.SelectionBackColor = Color.LightSteelBlue
            ' The small-font setting only changes the cell font; the header font below is set to
            ' 10 pixels regardless.
            If small_font() Then
                .DefaultCellStyle.Font = New Font("Verdana", 8, FontStyle.Bold)
            End If
        End With

        f.Detail_DataGridView.ColumnHeadersDefaultCellStyle.Font = New Font("Verdana", 10, FontStyle.Regular, GraphicsUnit.Pixel)

        ' Most columns are styled in their own Try, so a grid without that column is left as it
        ' is; Detail_VATRate and Detail_ID are accessed without one.
        Try
            With f.Detail_DataGridView.Columns("HeaderDescription")
                ' HeaderDescription and FooterDescription stay in the data source but are hidden
                ' at zero width.
                .Width = 0
                .Visible = False
            End With
        Catch ex As Exception

        End Try

        Try
            With f.Detail_DataGridView.Columns("Detail_Description")
                .Width = 480
                .HeaderText = "Bezeichnung"
            End With
        Catch ex As Exception

        End Try

        Try
            With f.Detail_DataGridView.Columns("Detail_Unit")
                .Width = 40
                .HeaderText = "Art"
            End With
        Catch ex As Exception

        End Try

        With f.Detail_DataGridView.Columns("Detail_VATRate")
            .Width = 50
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .HeaderText = "UST"
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        End With

        Try
            With f.Detail_DataGridView.Columns("Detail_OrderPositionNumber")
                .Width = 40
                .HeaderText = "Pos."
            End With
        Catch ex As Exception

        End Try

        Try
            With f.Detail_DataGridView.Columns("Detail_LineItemAmount")
                ' N2 shows two decimal places with group separators, using the current culture.
                .DefaultCellStyle.Format = "N2"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .HeaderText = "Gesamtbetrag"
                .Width = 90
            End With
        Catch ex As Exception

        End Try

        Try
            With f.Detail_DataGridView.Columns("Detail_UnitPrice")
                .DefaultCellStyle.Format = "N2"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .HeaderText = "Einzelbetrag"
                .Width = 85
            End With
        Catch ex As Exception

        End Try

        Try
            With f.Detail_DataGridView.Columns("Detail_Quantity")
                .Width = 80
                .DefaultCellStyle.Format = "N2"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .HeaderText = "Anzahl"
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            End With
        Catch ex As Exception

        End Try

        Try
            With f.Detail_DataGridView.Columns("FooterDescription")
                .Width = 0
                .Visible = False
            End With
        Catch ex As Exception

        End Try

        f.Detail_DataGridView.Columns("Detail_ID").Visible = False

    End Sub

    ''' <summary>
    ''' Walks the form's controls in tab order, including nested ones, and returns the first one
    ''' whose Name matches exactly; it returns Nothing if there is no match.
    ''' </summary>
    Public Function find_control(ByVal xname As String) As Control
        ' Any error during the walk is ignored, and the loop continues with the next control.
        On Error Resume Next

        Dim xfind As Control

        ' Starting from the form itself gives the first control in tab order; the walk ends when
        ' GetNextControl returns Nothing.
        xfind = f.GetNextControl(f, True)
        Do While Not xfind Is Nothing
            If xfind.Name = xname Then
                find_control = xfind
                Exit Function
            End If
            xfind = f.GetNextControl(xfind, True)
        Loop

    End Function

    ''' <summary>
    ''' Fills the invoice combo box from the erechnung table, newest invoice date first and, for the
    ''' same date, highest ID first; with xclear it leaves nothing selected and clears the display.
    ''' </summary>
    Public Sub combo_id_rechnung_fill(ByVal xclear As Boolean)
        Try
            ' The display text combines date, invoice number and recipient name, for example a
            ' date in dd.mm.yyyy form followed by "  ReNr " and the number, then "  -  " and the
            ' name. The result goes into the shared field dt.
            dt = db_to_dt("select id, format(InvoiceDate,'dd.mm.yyyy') & '  ReNr ' & InvoiceNumber & '  -  ' & Recipient_Name as bezeichnung from erechnung order by invoiceDate DESC, ID DESC",
                            True,
                            "")

            ' Binding a DataSource normally selects the first item, which is why xclear resets
            ' SelectedIndex afterwards.
            With f.ID_eRechnung_cbo
                .DataSource = dt
                .ValueMember = "ID"
                .DisplayMember = "Bezeichnung"
            End With

            ' After deselecting, eRechnung_show_clear is called so the shown invoice data matches
            ' the empty selection.
            If xclear Then
                f.ID_eRechnung_cbo.SelectedIndex = -1
                eRechnung_show_clear()
            End If

        Catch ex As Exception
            write_log(True, vlog_file, vlog_table, True, "combo_id_rechnung_fill()", "Load", Err.Description)
            status_fehler_show(Err.Description, True)
        End Try

    End Sub

End Class
