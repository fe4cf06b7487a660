' Drives the status labels and button states of the invoice editing screen, and saves edits back
' to the eRechnung table. view is the central refresh. It clears the error label and enables the
' file buttons only when their path fields are filled. It then calls view_pdf and view_bearbeiten,
' and shows or hides the XML and detail controls depending on whether an ID is loaded and which
' XML mode radio button is checked. eRechnung_speichern reloads the row by ID, copies values from
' the control that find_control returns for each column, writes the row back and redisplays the
' record. eRechnung_new_open saves pending edits first and then prepares the new-invoice form,
' optionally prefilled by eRechnung_new_copy. The vreadonly and vedit flags and the visibility of
' Speichern_btn act as shared state for which buttons appear and whether saving is needed.
Partial Public Class Class_eRechnung
    Public Sub status_ausblenden(xsekunden As Integer)
        ' Seconds are converted to milliseconds for Timer.Interval, so status_ausblenden(2) gives
        ' 2000; enabling the timer starts the countdown from the moment of this call.
        f.Timer_status_ausblenden.Interval = (xsekunden * 1000)
        f.Timer_status_ausblenden.Enabled = True
    End Sub
    Public Sub status_show(xtext As String, xerror As Boolean)
        ' xerror only picks the colour, red for errors and navy otherwise, so the same label
        ' serves both progress and error messages.
        If xerror = True Then
            f.Status.ForeColor = Color.Red
        Else
            f.Status.ForeColor = Color.Navy
        End If
        f.Status.Text = xtext
        ' DoEvents lets the label repaint before a following long step blocks the UI thread, such
        ' as the database work in eRechnung_speichern.
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Same pattern as status_show but on the separate error label; view and eRechnung_speichern
    ''' call it with an empty string to clear earlier errors.
    ''' </summary>
    Public Sub status_fehler_show(xtext As String, xerror As Boolean)
        If xerror = True Then
            f.status_fehler.ForeColor = Color.Red
        Else
            f.status_fehler.ForeColor = Color.Navy
        End If
        f.status_fehler.Text = xtext
        Application.DoEvents()
    End Sub
    Public Sub view_pdf()
        ' Only the presence of a path is tested here, not whether the file exists.
        If Len(f.PDF_Datei.Text) = 0 Then
            f.pdf_datei_show.Enabled = False
        Else
            f.pdf_datei_show.Enabled = True
        End If
    End Sub

    Public Sub view_bearbeiten()
' Tab index 5 gets the settings wording and no edit or save buttons; every other tab follows the
' readonly and edit flags.
Select Case f.tabcontrol0.selectedindex

    Case 5
        f.bearbeiten_btn.Visible = False
        f.bearbeiten_text.Visible=False
        f.Speichern_btn.Visible = False
        f.Speichern_text.Visible = False
        f.Speichern_text.Text = "Einstellungen speichern"

    Case Else
        f.Speichern_text.Text = "Änderungen speichern"
        ' In readonly mode only the edit pair is shown; the save pair keeps whatever visibility it
        ' had before.
        If vreadonly = True Then
            f.bearbeiten_btn.Visible = True
            f.bearbeiten_text.Visible = True
            f.Detail_add_btn.Enabled = False

        Else

            ' vedit decides between the save pair and the edit pair, and the two pairs are set to
            ' opposite visibility.
            If vedit = True Then
                f.Speichern_btn.Visible = True
                f.Speichern_text.Visible = True
                f.bearbeiten_btn.Visible = False
                f.bearbeiten_text.Visible = False
            Else
                f.bearbeiten_btn.Visible = True
                f.bearbeiten_text.Visible = True
                f.Speichern_btn.Visible = False
                f.Speichern_text.Visible = False
            End If
        End If

End select
        ' After the Select, the enabled state depends on the loaded record regardless of tab: with
        ' no ID, neither editing nor adding details is possible.
        If Len(f.ID.Text) = 0 Then
            f.bearbeiten_btn.Enabled = False
            f.Detail_add_btn.Enabled = False
        Else
            Dim vi As Long = CInt(f.ID.Text)
            ' A record with an imported XML cannot be edited or given new details, even when not
            ' in readonly mode.
            If Len(f.XML_import.Text) > 0 Then
                f.bearbeiten_btn.Enabled = False
                f.Detail_add_btn.Enabled = False
            Else
                f.bearbeiten_btn.Enabled = True
                ' Editing stays enabled, but adding details additionally requires that readonly
                ' mode is off.
                If vreadonly = True Then
                    f.Detail_add_btn.Enabled = False
                Else
                    f.Detail_add_btn.Enabled = True
                End If
            End If
        End If
    End Sub

    Public Sub view()
        ' The error label is cleared first so that a message from an earlier action does not
        ' remain after a refresh.
        status_fehler_show("", True)

        If Len(f.XML_Datei.Text) = 0 Then
            f.xml_datei_show.Enabled = False
        Else
            f.xml_datei_show.Enabled = True
        End If
        If Len(f.SOAP_send_response.Text) = 0 Then
            f.SOAP_send_response_btn.Enabled = False
        Else
            f.SOAP_send_response_btn.Enabled = True
        End If
        view_pdf()
        view_bearbeiten()

        ' With no record loaded, every control tied to an existing invoice is hidden, only the new
        ' button is offered, and the method returns before the XML mode logic.
        If Len(f.ID.Text) = 0 Then
            f.xml_create_btn.Visible = False
            f.xml_create_groupbox.Visible = False
            f.xml_send_groupbox.Visible = False
            f.ID_eRechnung_delete_btn.Visible = False
            f.ID_eRechnung_new_btn.Visible = True
            f.Detail_DataGridView.Visible = False
            Exit Sub
        End If

        f.Detail_DataGridView.Visible = True
        ' For the special version "wifi" the delete button's visibility is left unchanged; for any
        ' other value it is shown.
        Select Case vspecialversion
            Case "wifi"
                'Wieso nicht anzeigen ????
            Case Else
                f.ID_eRechnung_delete_btn.Visible = True
        End Select
        f.xml_create_btn.Visible = True
        f.xml_create_groupbox.Visible = True
        ' The send group box appears only when one of the two modes that send is selected.
        If f.xml_send_rb.Checked = True Or f.xml_create_send_rb.Checked = True Then
            f.xml_send_groupbox.Visible = True
        Else
            f.xml_send_groupbox.Visible = False
        End If


        ' The three checks below are independent; if none of the radio buttons is checked, the
        ' button keeps its previous text and padding.
        Dim toolTip1 As New ToolTip()
        If f.xml_create_rb.Checked = True Then
            f.xml_create_btn.Text = "XML erstellen"
            f.xml_create_btn.Padding = New Padding(40, 0, 40, 0)
            toolTip1.SetToolTip(f.xml_create_btn, "XML Datei erstellen")
        End If
        If f.xml_create_send_rb.Checked = True Then

            ' The doubled ampersand displays one literal "&" on the button, and the smaller
            ' padding of 20 leaves room for the longer caption.
            f.xml_create_btn.Text = "XML erstellen && senden"
            f.xml_create_btn.Padding = New Padding(20, 0, 20, 0)
            toolTip1.SetToolTip(f.xml_create_btn, "XML Datei erstellen & senden")
        End If
        If f.xml_send_rb.Checked = True Then
            f.xml_create_btn.Text = "XML senden"
            f.xml_create_btn.Padding = New Padding(40, 0, 40, 0)
            toolTip1.SetToolTip(f.xml_create_btn, "XML Datei senden")
        End If

    End Sub


    ''' <summary>
    ''' Returns True when nothing needs saving, in readonly mode, when the user declines, or after a
    ''' successful save; every error path returns False, which eRechnung_new_open uses to stop.
    ''' </summary>
    Public Function eRechnung_speichern() As Boolean
        eRechnung_speichern = False
        Dim xfehler As String
        Dim vi As Long
        Dim xcaption As String
        Dim xmsg As MsgBoxResult
        Dim xdt_feld As String

        xcaption = "eRechnung speichern"

        ' A hidden save button is taken to mean there are no pending edits.
        If f.Speichern_btn.Visible = False Then
            'Bereits gespeichert
            Return True
        End If
        If vreadonly = True Then
            MsgBox("Readonly-Modus", MsgBoxStyle.Critical, xcaption)
            Return True
        End If

        vi = 0

        If f.Speichern_btn.Visible = True Then
            status_fehler_show("", True)
            Try
                vi = CInt(f.ID.Text)
            Catch ex As Exception
                xfehler = "Beim Ermitteln der ID ist ein Fehler aufgetreten (" & Err.Description & ")."
                write_log(True, vlog_file, vlog_table, True, "eRechnung_speichern()", "Save", "db_to_dt: " & xfehler)
                status_fehler_show(xfehler, True)
                Exit Function
            End Try
            ' An ID of 0 is treated as no valid record, and the save is refused.
            If vi = 0 Then
                xfehler = "Beim Ermitteln der ID ist ein Fehler aufgetreten (" & Err.Description & ")."
                write_log(True, vlog_file, vlog_table, True, "eRechnung_speichern()", "Save", "db_to_dt: " & xfehler)
                status_fehler_show(xfehler, True)
                Exit Function
            End If

            ' Declining reloads the record through eRechnung_show, which replaces the edited
            ' control values, and restores the edit-button state.
            xmsg = MsgBox("Sollen die Änderungen gespeichert werden?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, xcaption)
            If xmsg = vbNo Then
                eRechnung_show(vi)
                f.bearbeiten_btn.Visible = True
                f.bearbeiten_btn.Focus()
                f.bearbeiten_text.Visible = True
                f.Speichern_text.Visible = False
                f.Speichern_btn.Visible = False
                Return True
            End If

            status_show("Speichern ...", False)
            status_fehler_show("", False)

            If check_eRechnung(vi, "eRechnung_speichern") = False Then
                Exit Function
            End If

            Dim xsql As String
            Dim xdt As DataTable
            Dim xcontrol As Control
            Dim xcheckbox As CheckBox
            ' Re-reading the single row by ID gives the table that dt_to_db writes back; the loop
            ' below writes only into Rows(0).
            xsql = "select * from eRechnung where id = " & vi
            dt_eRechnung = class_h_db.db_to_dt(xsql, True, "")
            ' Failure of the read is detected through error_description after the call.
            If error_description <> "" Then
                xfehler = error_description
                write_log(True, vlog_file, vlog_table, True, "eRechnung_speichern()", "db_to_dt", xfehler)
                status_fehler_show(xfehler, True)
                Exit Function
            End If

            For i = 0 To dt_eRechnung.Columns.Count - 1
                xdt_feld = dt_eRechnung.Columns.Item(i).ToString

                ' Columns listed without a body are left unchanged in the row, so keys, XML and
                ' SOAP status and import fields are never overwritten from the form.
                Select Case xdt_feld
                    Case "ID"
                    Case "XML_Created"
                    Case "SOAP_send"
                    Case "SOAP_send_response"
                    Case "XML_Datei"
                    Case "ID_RE"
                    Case "XML_import"
                    Case "Reduction_Percentage"
                    Case "Reduction_TaxRate"

                    ' For date columns, empty control text becomes DBNull so the column is cleared
                    ' instead of receiving an empty string; otherwise the text is assigned and
                    ' conversion is left to the column type.
                    Case "Order_ReferenceDate", "Discount_PaymentDate", "PaymentConditions_DueDate", "Delivery_Date", "Delivery_ToDate"

                        'Rechnung
                        xcontrol = find_control(xdt_feld)
                        If Len(xcontrol.Text) = 0 Then
                            dt_eRechnung.Rows(0).Item(xdt_feld) = DBNull.Value
                        Else
                            dt_eRechnung.Rows(0).Item(xdt_feld) = xcontrol.Text
                        End If
                    ' The same empty-to-DBNull rule applies to these amount columns.
                    Case "Reduction_BaseAmount", "Reduction_Amount"

                        'Rechnung
                        xcontrol = find_control(xdt_feld)
                        If Len(xcontrol.Text) = 0 Then
                            dt_eRechnung.Rows(0).Item(xdt_feld) = DBNull.Value
                        Else
                            dt_eRechnung.Rows(0).Item(xdt_feld) = xcontrol.Text
                        End If

                    ' Other columns take the text of a TextBox or the Checked value of a CheckBox;
                    ' for any other control type the column is left unchanged, and any exception
                    ' aborts the whole save with the field name in the message.
                    Case Else
                        Try

                            xcontrol = find_control(xdt_feld)
                            Select Case typ_get(xcontrol)
                                Case "TextBox"
                                    dt_eRechnung.Rows(0).Item(xdt_feld) = xcontrol.Text

                                Case "CheckBox"
                                    xcheckbox = xcontrol
                                    dt_eRechnung.Rows(0).Item(xdt_feld) = xcheckbox.Checked

                            End Select

                        Catch ex As Exception
                            xfehler = "Beim Speichern des Feldes '" & xdt_feld & "' ist ein Fehler aufgetreten (" & Err.Description & ")."
                            write_log(True, vlog_file, vlog_table, True, "eRechnung_speichern()", "Felder", xfehler)
                            status_fehler_show(xfehler, True)
                            Exit Function
                        End Try

                End Select

            Next

            ' The row is written back keyed on the ID column, again checked through
            ' error_description.
            class_h_db.dt_to_db(dt_eRechnung, "eRechnung", "ID")
            If error_description <> "" Then
                xfehler = error_description
                write_log(True, vlog_file, vlog_table, True, "eRechnung_speichern()", "dt_to_db", xfehler)
                status_fehler_show(xfehler, True)
                Exit Function
            End If


            ' The combo is refilled and the saved ID reselected; a failure to select it is
            ' ignored.
            combo_id_rechnung_fill(False)
            Try
                f.ID_eRechnung_cbo.SelectedValue = vi
            Catch ex As Exception
            End Try

            ' Redisplaying from the database makes the form show the stored values rather than the
            ' typed ones.
            eRechnung_show(vi)

            f.bearbeiten_btn.Visible = True
            f.bearbeiten_btn.Focus()
            f.bearbeiten_text.Visible = True
            f.Speichern_text.Visible = False

            f.Speichern_btn.Visible = False

            status_show("Änderungen wurden gespeichert", False)
            status_ausblenden(2)
        End If
        Return True

    End Function


    ''' <summary>
    ''' Pending edits are saved first; if that save fails, no new form is opened.
    ''' </summary>
    Public Sub eRechnung_new_open()
        Dim xkopie As Boolean
        Dim xmsg As MsgBoxResult
        If eRechnung_speichern() = False Then
            Exit Sub
        End If

        xkopie = False
        ' Len returns a number, and any non-zero length counts as True; any answer other than No
        ' requests a copy.
        If Len(f.ID.Text) Then
            xmsg = MsgBox("Soll eine Kopie der aktuellen eRechnung erstellt werden?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Neue eRechnung")
            If xmsg <> vbNo Then
                xkopie = True
            End If
        End If


        ' An already loaded eRechnung_neu form is reused instead of creating a second one.
        If isloaded("eRechnung_neu") = False Then
            f_neu = New eRechnung_neu
        End If

        Dim toolTip1 As New ToolTip()

        toolTip1.SetToolTip(f_neu.InvoiceNumber, "Rechnungsnummer")
        toolTip1.SetToolTip(f_neu.InvoiceDate, "Rechnungsdatum")
        toolTip1.SetToolTip(f_neu.OrderID, "Auftragsreferenz")

        toolTip1.SetToolTip(f_neu.Recipient_Salutation, "Anrede (Rechnungsempfänger)")
        toolTip1.SetToolTip(f_neu.Recipient_Name, "Name (Rechnungsempfänger)")
        toolTip1.SetToolTip(f_neu.Recipient_Street, "Straße (Rechnungsempfänger)")
        toolTip1.SetToolTip(f_neu.Recipient_ZIP, "PLZ (Rechnungsempfänger)")
        toolTip1.SetToolTip(f_neu.Recipient_Town, "Ort (Rechnungsempfänger)")
        toolTip1.SetToolTip(f_neu.Recipient_CountryCode, "Land (Rechnungsempfänger)")

        toolTip1.SetToolTip(f_neu.Speichern_btn, "eRechnung erstellen")
        toolTip1.SetToolTip(f_neu.Abrechen_btn, "Abbrechen")

        eRechnung_new_Controls_addHandler()

        If xkopie = False Then
            f_neu.copy_chb.Checked = False
        Else
            f_neu.copy_chb.Checked = True
            f_neu.copy_detail_chb.Enabled = True
            f_neu.copy_detail_chb.Checked = True
        End If

  f_neu.InvoiceDate.Value = Date.Today
        ' Without a current record, ID_copy becomes "0" and both copy checkboxes are disabled.
        If Len(f.ID.Text) = 0 Then
            f_neu.ID_copy.Text = "0"
            f_neu.copy_chb.Checked = False
            f_neu.copy_chb.Enabled = False
            f_neu.copy_detail_chb.Enabled = False
        Else
            f_neu.ID_copy.Text = f.ID.Text
            f_neu.copy_detail_chb.Enabled = True
            f_neu.copy_chb.Text = "Kopie der aktuellen " & f.ü_re.Text
        End If
        f_neu.Text = "Neue Rechnung"
        ' The copy runs after ID_copy is set because eRechnung_new_copy reads it; the field values
        ' themselves come from the main form's controls.
        If xkopie = True Then
            eRechnung_new_copy()
        End If
        f_neu.Show()
    End Sub

    Public Sub eRechnung_new_copy()
        ' Any exception here is swallowed, so the new form may be only partly filled.
        Try
            Dim vi As Long = CInt(f_neu.ID_copy.Text)

            f_neu.InvoiceNumber.Text = f.InvoiceNumber.Text
            f_neu.OrderID.Text = f.OrderID.Text


            f_neu.Recipient_Salutation.Text = f.Recipient_Salutation.Text
            f_neu.Recipient_Name.Text = f.Recipient_Name.Text
            f_neu.Recipient_Street.Text = f.Recipient_Street.Text
            f_neu.Recipient_ZIP.Text = f.Recipient_ZIP.Text
            f_neu.Recipient_Town.Text = f.Recipient_Town.Text


        Catch ex As Exception
        End Try

    End Sub


    Public Sub view_set()
        ' A record with imported XML can only be sent, so both create modes are disabled and the
        ' send mode is selected.
        If Len(f.XML_import.Text) Then
            f.xml_create_rb.Enabled = False
            f.xml_create_send_rb.Enabled = False
            f.xml_send_rb.Checked = True
        Else
            f.xml_create_groupbox.Visible = True
            f.xml_create_rb.Enabled = True
            f.xml_create_send_rb.Enabled = True
            ' With no XML file yet, create-and-send becomes the default; an existing file leaves
            ' the current choice alone.
            If Len(f.XML_Datei.Text) = 0 Then
                'noch keine XML-Datei vorhanden
                f.xml_create_send_rb.Checked = True
            End If
        End If
        ' view runs last so that group box visibility and button text reflect the radio state set
        ' above.
        view()
    End Sub

    ''' <summary>
    ''' Returns True whenever the user confirms a file, even if reading it fails; the screen is
    ''' refreshed only after a successful xml_read.
    ''' </summary>
    Public Function xml_open() As Boolean
        xml_open = False
        Dim xdialog As OpenFileDialog

        status_show("", False)
        status_fehler_show("", False)


        xdialog = New OpenFileDialog
        xdialog.InitialDirectory = voutput_path
        'Dateifilter festlegen um anzugeben dass nur XML Dokumente angezeigt werden sollen
        xdialog.Filter = "XML-Dokumente (*.xml) | *.xml; |Alle Dateien (*.*) | *.*"
        xdialog.FilterIndex = 1
        'Titel der geöffneten Form festlegen
        xdialog.Title = "XML-Datei wählen (eRechnung)"

        'wenn Dateidialog mit OK bestätigt, dann:

        If xdialog.ShowDialog() = DialogResult.OK Then
            xml_open = True
            If xml_read(xdialog.FileName) = True Then
                view()
            End If
        End If

    End Function

End Class
