' Wires the start form's controls to Class_eRechnung and adds a module that brings the database
' schema up to version 3. The link labels pass fixed help addresses to Class_h.shell_run_short.
' The editing handlers each create a new Class_eRechnung and call one of its routines. A change to
' a settings checkbox shows e_save; switching tabs, leaving TabPage6 or clicking e_save then runs
' the same save-or-discard prompt before view_bearbeiten refreshes the view. Checkbox handlers
' react only when their own control has focus, so values set by loading code do not count as
' edits, and update_tables adds missing columns before rewriting einstellungen.Version.
Imports System.Data.OleDb
Imports System.Environment

Partial Public Class start
    Inherits System.Windows.Forms.Form

#Region " Hilfe-Links "

    Private Sub LinkLabel4_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked
        ' Any exception while opening the address is swallowed, so a click that cannot open a
        ' browser simply does nothing visible.
        Try
            Class_h.shell_run_short("https://test.erb.gv.at/erb?p=info_channel_testupload", False, "")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub LinkLabel5_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel5.LinkClicked
        Class_h.shell_run_short("https://www.wko.at/service/netzwerke/ebinterface-aktuelle-version-xml-rechnungsstandard.html", False, "")
    End Sub

    Private Sub LinkLabel6_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel6.LinkClicked
        Try
            Class_h.shell_run_short("http://www.software-vendor.example/tools/erechnung/doku/ebInvoice_6p0.pdf", False, "")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub LinkLabel7_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel7.LinkClicked
        Try
            Class_h.shell_run_short("https://www.erb.gv.at/erb", False, "")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub LinkLabel8_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)
        System.Diagnostics.Process.Start("http://ebinterface.codeplex.com/releases")
    End Sub

#End Region

#Region " Common Dialog "

    ''' <summary>
    ''' This runs after the tab has already changed. When e_save is visible the settings hold
    ''' unsaved edits: answering No drops them, any other answer saves them, and either way the save
    ''' hint is hidden. Without pending edits, the new index is stored in vTab_SelectedIndex and the
    ''' settings are loaded fresh when TabPage6 becomes active.
    ''' </summary>
    Private Sub TabControl0_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles TabControl0.SelectedIndexChanged

        Dim uc_eRechnung As New Class_eRechnung

        If e_save.Visible Then
            If MsgBox("Änderungen an den Einstellungen speichern?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Speichern") = MsgBoxResult.No Then
                If ID_eRechnung_clear_btn.Visible Then
                    ' Focus moves off the edited control before the reload, because the
                    ' CheckedChanged handlers flag a change only for a focused control and would
                    ' otherwise show e_save again. The clear button gets focus when it is visible,
                    ' otherwise the selector combo does.
                    ID_eRechnung_clear_btn.Focus()
                    e_save.Visible = False
                    ' Settings are reloaded from storage only while index 5 is selected; on any
                    ' other tab e_save is just hidden and the controls keep their values.
                    If Me.TabControl0.SelectedIndex = 5 Then
                        Call uc_eRechnung.einstellungen_load()
                    End If
                Else
                    ID_eRechnung_cbo.Focus()
                    e_save.Visible = False
                    If Me.TabControl0.SelectedIndex = 5 Then
                        Call uc_eRechnung.einstellungen_load()
                    End If
                End If
            Else
                ' Only a Yes answer reaches this line, since the dialog offers just Yes and No.
                Call uc_eRechnung.einstellungen_save()
            End If
            Me.Speichern_text.Visible = False
        Else
            vTab_SelectedIndex = TabControl0.SelectedIndex

            If TabControl0.SelectedTab.Name = "TabPage6" Then
                Call uc_eRechnung.einstellungen_load()
            End If
        End If

        ' This runs on every tab change, whichever branch ran above.
        uc_eRechnung.view_bearbeiten()

    End Sub

    ''' <summary>
    ''' The prompt appears only when the page is left while e_save is both visible and focused, that
    ''' is, when the user went from the save button straight to another tab. The branches mirror
    ''' TabControl0_SelectedIndexChanged.
    ''' </summary>
    Private Sub TabPage6_Leave(sender As Object, e As EventArgs) Handles TabPage6.Leave
        If e_save.Visible And e_save.Focused Then
            Dim uc_eRechnung As New Class_eRechnung

            If MsgBox("Änderungen an den Einstellungen speichern?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Speichern") = MsgBoxResult.No Then
                If ID_eRechnung_clear_btn.Visible Then
                    ID_eRechnung_clear_btn.Focus()
                    e_save.Visible = False
                    If Me.TabControl0.SelectedIndex = 5 Then
                        Call uc_eRechnung.einstellungen_load()
                    End If
                Else
                    ID_eRechnung_cbo.Focus()
                    e_save.Visible = False
                    If Me.TabControl0.SelectedIndex = 5 Then
                        Call uc_eRechnung.einstellungen_load()
                    End If
                End If
            Else
                Call uc_eRechnung.einstellungen_save()
            End If
            Me.Speichern_text.Visible = False
            Call uc_eRechnung.view_bearbeiten()
        End If
    End Sub
#End Region

#Region " Reiter Einstellungen "

    ''' <summary>
    ''' Only a change the user makes while the box has focus marks the settings as changed; values
    ''' set by einstellungen_load on an unfocused box leave e_save hidden.
    ''' </summary>
    Private Sub e_small_font_CheckedChanged(sender As Object, e As EventArgs) Handles e_small_font.CheckedChanged
        If e_small_font.Focused Then
            e_save.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Clicking e_save still asks before saving. Answering No discards the edits the same way the
    ''' tab-change prompt does, and the view is refreshed in both cases.
    ''' </summary>
    Private Sub e_save_Click(sender As System.Object, e As System.EventArgs) Handles e_save.Click
        Dim uc_eRechnung As New Class_eRechnung

        If MsgBox("Änderungen an den Einstellungen speichern?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Speichern") = MsgBoxResult.No Then
            If ID_eRechnung_clear_btn.Visible Then
                ID_eRechnung_clear_btn.Focus()
                e_save.Visible = False
                If Me.TabControl0.SelectedIndex = 5 Then
                    Call uc_eRechnung.einstellungen_load()
                End If
            Else
                ID_eRechnung_cbo.Focus()
                e_save.Visible = False
                If Me.TabControl0.SelectedIndex = 5 Then
                    Call uc_eRechnung.einstellungen_load()
                End If
            End If
        Else
            Call uc_eRechnung.einstellungen_save()
        End If
        Me.Speichern_text.Visible = False
        Call uc_eRechnung.view_bearbeiten()
    End Sub

    ''' <summary>
    ''' Opens a folder picker rooted at My Computer and writes the chosen folder into e_output_path
    ''' only on OK; cancelling leaves the field as it was.
    ''' </summary>
    Private Sub e_output_path_btn_Click(sender As System.Object, e As System.EventArgs) Handles e_output_path_btn.Click
        Dim fb As New FolderBrowserDialog

        fb.RootFolder = SpecialFolder.MyComputer
        ' With an empty field SelectedPath stays unset and the dialog opens at its root; a
        ' non-empty value preselects that folder.
        If Len(f.e_output_path.Text) > 0 Then
            fb.SelectedPath = f.e_output_path.Text
        End If
        ' The user can only pick an existing folder and cannot create one from the dialog.
        fb.ShowNewFolderButton = False

        If fb.ShowDialog = DialogResult.OK Then
            e_output_path.Text = fb.SelectedPath
        End If
    End Sub

#End Region

#Region " Reiter eRechnung "

    Private Sub bearbeiten_btn_Click(sender As System.Object, e As System.EventArgs) Handles bearbeiten_btn.Click
        Dim uc_eRechnung As New Class_eRechnung

        Call uc_eRechnung.eRechnung_bearbeiten()

    End Sub

    Private Sub ID_eRechnung_delete_btn_Click(sender As System.Object, e As System.EventArgs) Handles ID_eRechnung_delete_btn.Click
        Dim uc_eRechnung As New Class_eRechnung

        Call uc_eRechnung.eRechnung_delete_btn_click()

    End Sub

    Private Sub Speichern_btn_Click(sender As System.Object, e As System.EventArgs) Handles Speichern_btn.Click
        ' In read-only mode the click is ignored and nothing is saved.
        If Not vreadonly Then
            Dim uc_eRechnung As New Class_eRechnung

            Call uc_eRechnung.eRechnung_speichern()
        End If
    End Sub

#Region " Detailansicht "

    ''' <summary>
    ''' Shows a hand cursor while the pointer is over the Detail_Bearbeiten column so that it reads
    ''' as clickable; every other cell restores the default cursor. DoEvents lets the cursor change
    ''' show at once.
    ''' </summary>
    Private Sub Detail_DataGridView_CellMouseEnter(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Detail_DataGridView.CellMouseEnter
        Dim xrow_index As Integer = e.RowIndex
        Dim xcol_index As Integer = e.ColumnIndex

        Dim xcol_name As String = cl_al.gridview_get_columname(Me.Detail_DataGridView, xcol_index)

        If xcol_name = "Detail_Bearbeiten" Then
            Me.Detail_DataGridView.Cursor = Cursors.Hand
            Application.DoEvents()
        Else
            Me.Detail_DataGridView.Cursor = Cursors.Default
            Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Reads the record ID from the Detail_ID column of the clicked row, and opens that detail only
    ''' when the click hit the Detail_Bearbeiten column.
    ''' </summary>
    Private Sub Detail_DataGridView_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Detail_DataGridView.CellContentClick
        Try
            Dim uc_eRechnung As New Class_eRechnung

            Dim xrow_index As Integer = e.RowIndex
            ' A click on the header row gives row index -1, which makes this lookup throw; the
            ' empty Catch turns that into a no-op.
            Dim xrecID As Long = Me.Detail_DataGridView("Detail_ID", xrow_index).Value

            If Me.Detail_DataGridView.Columns(e.ColumnIndex).Name = "Detail_Bearbeiten" Then
                ' The row position is passed 1-based: clicking the third row (index 2) hands
                ' detail_load the position 3 together with that row's record ID.
                Call uc_eRechnung.detail_load(xrecID, xrow_index + 1)
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub Detail_add_btn_Click(sender As System.Object, e As System.EventArgs) Handles Detail_add_btn.Click
        Dim uc_eRechnung As New Class_eRechnung

        Call uc_eRechnung.detail_new()
    End Sub

#End Region

    Private Sub ID_eRechnung_new_btn_Click(sender As System.Object, e As System.EventArgs) Handles ID_eRechnung_new_btn.Click
        Dim uc_eRechnung As New Class_eRechnung


        Call uc_eRechnung.eRechnung_new_open()

    End Sub

    ''' <summary>
    ''' Only a user toggle on an editable invoice shows the save hint and button; loading code sets
    ''' the box while it is unfocused, so that does not count.
    ''' </summary>
    Private Sub Invoice_IsDuplicate_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles Invoice_IsDuplicate.CheckedChanged
        If Me.Invoice_IsDuplicate.Focused Then
            If Not vreadonly Then
                f.Speichern_text.Visible = True
                f.Speichern_btn.Visible = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Follows the same rule as Invoice_IsDuplicate: a focused user change on an editable invoice
    ''' shows the save controls.
    ''' </summary>
    Private Sub Invoice_ManualProcessing_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles Invoice_ManualProcessing.CheckedChanged
        If Me.Invoice_ManualProcessing.Focused Then
            If Not vreadonly Then
                f.Speichern_text.Visible = True
                f.Speichern_btn.Visible = True
            End If
        End If
    End Sub

#End Region

#Region " Reiter SOAP-Webservice "
    ''' <summary>
    ''' Marks the settings as changed through the same focus test as the other settings checkboxes.
    ''' </summary>
    Private Sub e_send_test_CheckedChanged(sender As Object, e As EventArgs) Handles e_send_test.CheckedChanged
        If e_send_test.Focused Then
            e_save.Visible = True
        End If
    End Sub

    Private Sub LinkLabel9_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel9.LinkClicked
        Try
            Class_h.shell_run_short("http://www.software-vendor.example/tools/erechnung/erechnung.htm", False, "")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub e_SOAP_mail_outlook_CheckedChanged(sender As Object, e As EventArgs) Handles e_SOAP_mail_outlook.CheckedChanged
        If e_SOAP_mail_outlook.Focused Then e_save.Visible = True
    End Sub

    Private Sub e_SOAP_success_show_response_CheckedChanged(sender As Object, e As EventArgs) Handles e_SOAP_success_show_response.CheckedChanged
        If e_SOAP_success_show_response.Focused Then e_save.Visible = True
    End Sub

#End Region

#Region " Reiter Kontakt "
    ''' <summary>
    ''' Clicking the selector runs the same eRechnung_speichern routine as Speichern_btn, here
    ''' without the vreadonly test.
    ''' </summary>
    Private Sub ID_eRechnung_cbo_Click(sender As Object, e As EventArgs) Handles ID_eRechnung_cbo.Click

        Dim uc_eRechnung As New Class_eRechnung

        Call uc_eRechnung.eRechnung_speichern()

    End Sub

    Private Sub LinkLabel10_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel10.LinkClicked
        Try
            Class_h.shell_run_short("https://www.erb.gv.at/erb?p=info_erb", False, "")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub LinkLabel8_LinkClicked_1(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel8.LinkClicked
        Try
            Class_h.shell_run_short("https://service.ebinterface.at/", False, "")
        Catch ex As Exception

        End Try
    End Sub
#End Region

End Class

''' <summary>
''' Holds the step-by-step schema migration for the application's database.
''' </summary>
Module Update
    ''' <summary>
    ''' Takes the version currently stored for the database. Returns True once the database has
    ''' reached version 3 or already was there, and False on an unknown version or any failed
    ''' statement. The steps form a fall-through chain, so an older database passes through every
    ''' later step in order.
    ''' </summary>
    Public Function update_tables(ByVal xversion As Integer) As Boolean
        Dim error_point As String = ""
        ' error_description is cleared first because success is judged by whether it is empty
        ' after each db_execute. It is not cleared between steps, so the first non-empty value
        ' ends the run.
        error_description = ""

        update_tables = False

        ' The case picks the entry point. Version 1 falls into the version-2 block and carries on
        ' through the version-3 block, version 2 jumps to v2 and runs only the version-3 block,
        ' and version 3 jumps to v3 and changes nothing. Example: starting at 1 adds
        ' response_DocumentID, writes Version 2, adds the four Reduction columns, then writes
        ' Version 3.
        Select Case xversion
            Case 1
            Case 2
                GoTo v2
            Case 3
                GoTo v3
            Case Else
                ' Any other number, such as 0 or 4, is reported and logged, and the function
                ' returns False without touching the schema.
                MsgBox("Beim Update (Version " & xversion & ") ist ein Fehler aufgetreten." & vbNewLine & _
                       vbNewLine & _
                       "Ungültige DB-Version '" & xversion & "'.", MsgBoxStyle.Critical, "Update")
                Call write_log(True, vlog_file, vlog_table, True, "update_tables()", "Update", "Ungültige DB-Version '" & xversion & "'.")
                Exit Function
        End Select


        ' --------------------------------------------------------------------------------------------------------------------------------
        ' Update auf Version 2
        ' --------------------------------------------------------------------------------------------------------------------------------
        xversion = 2

        ' Neue Felder hinzufügen

        Call db_execute("ALTER TABLE eRechnung ADD COLUMN response_DocumentID VARCHAR(250)", False)
        ' A non-empty error text sends the run to UpdateError, which reports it against the
        ' version being built, here 2.
        error_point = error_description : If error_point <> "" Then GoTo UpdateError

        ' Versionsnummer in den Einstellungen aktualisieren
        Call db_execute("UPDATE einstellungen SET Version = " & xversion, False)
        ' Version is written only after every column of its block exists, so a failure leaves the
        ' stored version at the last block that finished.
        error_point = error_description : If error_point <> "" Then GoTo UpdateError



        ' --------------------------------------------------------------------------------------------------------------------------------
        ' Update auf Version 3
        ' --------------------------------------------------------------------------------------------------------------------------------
v2:
        ' Set before the statements run so that any error message names 3 as the target version.
        xversion = 3
        Call db_execute("ALTER TABLE eRechnung ADD COLUMN Reduction_BaseAmount DOUBLE", False)
        error_point = error_description : If error_point <> "" Then GoTo UpdateError

        Call db_execute("ALTER TABLE eRechnung ADD COLUMN Reduction_Percentage DOUBLE", False)
        error_point = error_description : If error_point <> "" Then GoTo UpdateError

        Call db_execute("ALTER TABLE eRechnung ADD COLUMN Reduction_Amount DOUBLE", False)
        error_point = error_description : If error_point <> "" Then GoTo UpdateError

        Call db_execute("ALTER TABLE eRechnung ADD COLUMN Reduction_TaxRate DOUBLE", False)
        error_point = error_description : If error_point <> "" Then GoTo UpdateError

        ' Versionsnummer in den Einstellungen aktualisieren
        Call db_execute("UPDATE einstellungen SET Version = " & xversion, False)
        error_point = error_description : If error_point <> "" Then GoTo UpdateError

        ' --------------------------------------------------------------------------------------------------------------------------------

v3:

        ' Reached by falling through a finished version-3 block, or directly from Case 3.
        update_tables = True
        Exit Function

' Shows and logs the failing step's error text together with the target version; update_tables
' stays False.
UpdateError:
        MsgBox("Beim Update (auf DB-Version " & xversion & ") ist ein Fehler aufgetreten." & vbNewLine & _
                   vbNewLine & _
                   error_point, MsgBoxStyle.Critical, "Update")
        Call write_log(True, vlog_file, vlog_table, True, "update_tables()", "Update", "auf DB-Version " & xversion & ": " & error_point)
        Exit Function

    End Function
End Module
