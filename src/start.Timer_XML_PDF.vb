' This partial form drives the e-invoice screen: it fades the window in and out, fades the status
' line, and runs the create, send and import actions. Each handler builds a new Class_eRechnung,
' which does the work against this form's controls and shared values such as vedit, vreadonly and
' XML_Datei. Several handlers check whether their control has focus, so they react only to user
' input and not to values set in code. Creating an invoice first saves pending edits, then works
' out the XML file name, writes the file, and sends it, in that order.
Partial Public Class start
    Inherits System.Windows.Forms.Form

#Region "Speichern_vor_Tastatur"

    Private Sub Timer_start_Tick(sender As Object, e As EventArgs) Handles Timer_start.Tick
        ' Opacity rises by 0.05 each tick, so a fade that starts at 0 reaches 1 after 20 ticks.
        ' The timer then stops itself.
        Me.Opacity += 0.05
        If Me.Opacity = 1 Then Timer_start.Enabled = False
    End Sub

    Private Sub Timer_ende_Tick(sender As Object, e As EventArgs) Handles Timer_ende.Tick
        ' Opacity falls by 0.05 per tick. Only when the window is fully transparent is it closed
        ' and the application ended.
        Me.Opacity -= 0.05
        If Me.Opacity = 0 Then
            Me.Close()
            Application.Exit()
            Application.DoEvents()
        End If
    End Sub

    Private Sub Timer_autostart_Tick(sender As Object, e As EventArgs) Handles Timer_autostart.Tick
        ' The timer switches itself off first, so the autostart runs only once.
        Timer_autostart.Enabled = False
        Dim class_erechnung As New Class_eRechnung
        Application.DoEvents()
        ' Automatic opening is skipped when an error text is already shown.
        If Len(status_fehler.Text) = 0 Then
            ' LCase makes the check ignore case, so "WIFI" also matches.
            Select Case LCase(vspecialversion)
                Case "wifi"
                    'automatische Erstellung bei der WIFI-Version
                    f.xml_open_btn.Focus()
                    class_erechnung.xml_open()
            End Select
        End If
    End Sub

    Private Sub Timer_status_ausblenden_Tick(sender As Object, e As EventArgs) Handles Timer_status_ausblenden.Tick
        Try
            ' Each step runs every 15 ms, whatever interval started the fade.
            Timer_status_ausblenden.Interval = 15
            Dim R As Integer = Status.ForeColor.R
            Dim G As Integer = Status.ForeColor.G
            Dim B As Integer = Status.ForeColor.B
            B = B + 5
            R = R + 5
            G = G + 5
            ' Adding 5 per channel lightens the text step by step. Black (0,0,0) reaches
            ' (255,255,255) on the 51st tick, and then the text is cleared and the timer stops.
            If B >= 255 And G >= 255 And R >= 255 Then
                Timer_status_ausblenden.Enabled = False
                Status.Text = ""
                Application.DoEvents()
                Exit Sub
            End If

            ' A channel that does not start on a multiple of 5 overshoots, for example 253 becomes
            ' 258. It is held at 255 while the other channels keep rising.
            If B > 255 Then B = 255
            If R > 255 Then R = 255
            If G > 255 Then G = 255
            Status.ForeColor = System.Drawing.Color.FromArgb(0, R, G, B)
            Application.DoEvents()
        Catch ex As Exception

        End Try

    End Sub


    Private Sub ID_eRechnung_cbo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ID_eRechnung_cbo.SelectedIndexChanged
        Try
            ' Only a user choice reloads the invoice. When code sets SelectedIndex, for example in
            ' the clear handler, the combo box has no focus and nothing is reloaded.
            If ID_eRechnung_cbo.Focused Then
                ' Loading a different invoice starts with no unsaved edits.
                vedit = False
                Dim class_eRechnung As New Class_eRechnung
                class_eRechnung.eRechnung_show(ID_eRechnung_cbo.SelectedValue)
                class_eRechnung.view_bearbeiten()
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region
#Region "XML erzeugen"
    Private Sub xml_create_btn_Click(sender As Object, e As EventArgs) Handles xml_create_btn.Click
        'XML eRechnung erzeugen
        Dim class_eRechnung As New Class_eRechnung
        ' Any earlier error message is cleared before the checks run.
        class_eRechnung.status_fehler_show("", True)
        Dim ID_eRechnung As Int64
        Dim xml_filename As String
        ' An empty selection, or one that cannot be converted to Int64, lands in the catch and is
        ' reported as no invoice chosen.
        Try
            ID_eRechnung = CLng(ID_eRechnung_cbo.SelectedValue.ToString)
        Catch ex As Exception
            class_eRechnung.status_fehler_show("Es wurde keine eRechnung gewählt.", True)
            Exit Sub
        End Try
        ' At least one action must be chosen; otherwise the handler stops here.
        If xml_create_rb.Checked = False And xml_send_rb.Checked = False And xml_create_send_rb.Checked = False Then
            class_eRechnung.status_fehler_show("Es wurde keine Aktion (Erstellen, Senden)  gewählt.", True)
            Exit Sub
        End If
        ' Nothing is saved when the form is read-only or unedited. If there are edits and saving
        ' fails, the whole action is cancelled.
        If vreadonly = True Or vedit = False Then
        ElseIf class_eRechnung.eRechnung_speichern = False Then
            Exit Sub
        End If
        ' With no import name, the XML file name is derived from the invoice ID. An imported
        ' invoice reuses the path in XML_Datei instead.
        If Len(XML_import.Text) = 0 Then
            xml_filename = class_eRechnung.xml_filename(ID_eRechnung, False)
            If xml_filename = "" Then
                class_eRechnung.status_fehler_show("XML-Dateiname konnte nicht ermittelt werden.", True)
                Exit Sub
            End If
        Else
            xml_filename = XML_Datei.Text
        End If
        ' "Create" and "create and send" both write the file first. A failed write stops the run
        ' before any sending.
        If (xml_create_rb.Checked Or xml_create_send_rb.Checked) Then
            If class_eRechnung.xml_write(ID_eRechnung_cbo.SelectedValue, xml_filename) = False Then Exit Sub
        End If
        ' Sending uses the file name chosen above. That file is either the one just written or one
        ' that already existed.
        If xml_create_send_rb.Checked Or xml_send_rb.Checked Then
            If class_eRechnung.xml_send(xml_filename, ID_eRechnung) Then
                ' After a successful send, the success message is shown and the error line is
                ' cleared. status_ausblenden(4) then starts fading the status.
                class_eRechnung.status_show("eRechnung wurde versendet.", False)
                class_eRechnung.status_fehler_show("", False)
                class_eRechnung.status_ausblenden(4)
            Else
                ' When sending fails, the status is left as it is, so the message from xml_send
                ' stays visible.
                Exit Sub
            End If
        Else
            ' A create-only run also ends by fading the status.
            class_eRechnung.status_ausblenden(4)
        End If
    End Sub
#End Region

#Region "XML importieren"
    Private Sub xml_open_btn_Click(sender As Object, e As EventArgs) Handles xml_open_btn.Click
        Dim class_eRechnung As New Class_eRechnung
        class_eRechnung.xml_open()
    End Sub

    Private Sub xml_send_chb_CheckedChanged(sender As Object, e As EventArgs)
        ' The view is redrawn only when the user changed the option, which is when the control has
        ' focus.
        If xml_send_rb.Focused Then
            Dim class_eRechnung As New Class_eRechnung
            class_eRechnung.view()
        End If

    End Sub
#End Region

#Region "Neue ID"
    Private Sub ID_eRechnung_clear_btn_Click(sender As Object, e As EventArgs) Handles ID_eRechnung_clear_btn.Click
        'eRechnung löschen
        Dim class_eRechnung As New Class_eRechnung
        ' Pending edits are saved first. The form is emptied only if that save succeeds, so
        ' unsaved data is never thrown away.
        If class_eRechnung.eRechnung_speichern Then
            ' The combo box does not have focus here, so its change handler does not reload an
            ' invoice.
            ID_eRechnung_cbo.SelectedIndex = -1
            ID.Text = ""
            class_eRechnung.eRechnung_show_clear()
        End If
    End Sub
#End Region

#Region "PDF"
    Private Sub pdf_datei_show_Click(sender As Object, e As EventArgs) Handles pdf_datei_show.Click
        ' An empty path does nothing.
        If Len(PDF_Datei.Text) = 0 Then Exit Sub
        Class_h.shell_run_short(PDF_Datei.Text, True, "")
    End Sub

    Private Sub xml_datei_show_Click(sender As Object, e As EventArgs) Handles xml_datei_show.Click
        Try
            ' Problems while opening the file are swallowed, so the form stays usable.
            If Len(XML_Datei.Text) = 0 Then Exit Sub
            Class_h.shell_run_short(XML_Datei.Text, True, "")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub SOAP_send_response_btn_Click(sender As Object, e As EventArgs) Handles SOAP_send_response_btn.Click
        Try
            If Len(SOAP_send_response.Text) = 0 Then Exit Sub
            Class_h.shell_run_short(SOAP_send_response.Text, True, "")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub pdf_datei_btn_Click(sender As Object, e As EventArgs) Handles pdf_datei_btn.Click
        Dim class_eRechnung As New Class_eRechnung
        Dim dlgFile As New OpenFileDialog  'In eine Datei wählen ein Objekt vom Typ: OpenFileDialog (.dll Datei verweisung)
        ' Browsing starts in the configured output folder.
        dlgFile.InitialDirectory = voutput_path  'ein vorgegebneen Verzeichniss setzen
        dlgFile.Filter = "PDF-Dateien (*.pdf) | *.pdf; |Alle Dateien (*.*) | *.*"  'Suchfilter setzen, welche Extension angezeigt werden soll.
        ' Index 1 selects the PDF filter in the Filter string.
        dlgFile.FilterIndex = 1  'per Default Dateityp zum Suchen einstellen
        dlgFile.Title = "PDF Rechnung anhängen"  'Dialogfeld Titel festlegen
        ' Wenn ein Datei gefunden wurde, starten
        If dlgFile.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            PDF_Datei.Text = dlgFile.FileName 'Hier wird die kommplette Pfad + Dateiname angezeigt
            ' The view is refreshed only after a file was picked. Cancelling leaves PDF_Datei
            ' unchanged.
            class_eRechnung.view_pdf()
        End If

    End Sub

    Private Sub xml_send_rb_CheckedChanged(sender As Object, e As EventArgs) Handles xml_send_rb.CheckedChanged
        ' Like the other action options, this refreshes the view only on a user click.
        If xml_send_rb.Focused Then
            Dim class_eRechnung As New Class_eRechnung
            class_eRechnung.view()
        End If
    End Sub

    Private Sub xml_create_send_rb_CheckedChanged(sender As Object, e As EventArgs) Handles xml_create_send_rb.CheckedChanged
        If xml_create_send_rb.Focused Then
            Dim class_eRechnung As New Class_eRechnung
            class_eRechnung.view()
        End If
    End Sub

    Private Sub xml_create_rb_CheckedChanged(sender As Object, e As EventArgs) Handles xml_create_rb.CheckedChanged
        If xml_create_rb.Focused Then
            Dim class_eRechnung As New Class_eRechnung
            class_eRechnung.view()
        End If
    End Sub

    Private Sub pdf_datei_Leave(sender As Object, e As EventArgs) Handles PDF_Datei.Leave
        Dim class_eRechnung As New Class_eRechnung
        ' A path typed by hand is applied when the field loses focus. The same refresh also runs
        ' after choosing a file in the dialog.
        class_eRechnung.view_pdf()
    End Sub


    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            ' The link opens through shell_run_short; errors are ignored.
            Class_h.shell_run_short("https://www.usp.gv.at", False, "")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub LinkLabel2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Try
            Class_h.shell_run_short("https://test.erb.gv.at/erb?p=soap_tester", False, "")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub LinkLabel3_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        Try
            Class_h.shell_run_short("https://www.erb.gv.at/erb?p=info_erb", False, "")
        Catch ex As Exception
        End Try
    End Sub


#End Region

End Class
