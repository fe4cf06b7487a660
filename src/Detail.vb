''' <summary>
''' Form for editing one invoice line item. While vedit is set, leaving or typing in the quantity,
''' unit price or VAT rate fields triggers a recalculation. Saving and recalculation are handed to a
''' new Class_eRechnung instance created in each handler. Deleting removes the row from
''' erechnung_detail and refreshes the header total. The handlers share only outside flags such as
''' vedit, vreadonly and error_description, so each call stands on its own.
''' </summary>
Public Class Detail

    Private Sub Quantity_Leave(sender As Object, e As EventArgs) Handles Quantity.Leave
        If Quantity.Focused = True And vedit = True Then
            Dim x_eRechnung As New Class_eRechnung
            x_eRechnung.detail_berechnen()
        End If
    End Sub

    Private Sub UnitPrice_Leave(sender As Object, e As EventArgs) Handles UnitPrice.Leave
        If UnitPrice.Focused = True And vedit = True Then
            Dim x_eRechnung As New Class_eRechnung
            x_eRechnung.detail_berechnen()
        End If
    End Sub

    Private Sub VATRate_Leave(sender As Object, e As EventArgs) Handles VATRate.Leave
        If VATRate.Focused = True And vedit = True Then
            Dim x_eRechnung As New Class_eRechnung
            x_eRechnung.detail_berechnen()
        End If
    End Sub

    Private Sub Speichern_btn_Click(sender As Object, e As EventArgs) Handles Speichern_btn.Click
        Dim x_eRechnung As New Class_eRechnung
        x_eRechnung.detail_save()
    End Sub

    Private Sub Quantity_TextChanged(sender As Object, e As EventArgs) Handles Quantity.TextChanged
        ' Both conditions are always evaluated because And does not short-circuit. The Focused
        ' test keeps text set by code, while the field lacks focus, from starting a recalculation.
        If Quantity.Focused = True And vedit = True Then
            Dim x_eRechnung As New Class_eRechnung
            x_eRechnung.detail_berechnen()
        End If
    End Sub

    Private Sub UnitPrice_TextChanged(sender As Object, e As EventArgs) Handles UnitPrice.TextChanged
        If UnitPrice.Focused = True And vedit = True Then
            Dim x_eRechnung As New Class_eRechnung
            x_eRechnung.detail_berechnen()
        End If
    End Sub

    Private Sub Delete_btn_Click(sender As Object, e As EventArgs) Handles Delete_btn.Click
        ' In read-only mode the button does nothing at all.
        If vreadonly = False Then
            ' Detailposition löschen
            Dim x_eRechnung As New Class_eRechnung

            Dim header_id As Long
            Dim detail_id As Long

            ' Cleared so the later check only reacts to an error that db_execute reports during
            ' this delete.
            error_description = ""
            ' Any answer other than No goes ahead. DefaultButton2 makes No the default, so
            ' pressing Enter cancels.
            If MsgBox("Soll die Position endgültig gelöscht werden?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Position löschen") <> MsgBoxResult.No Then
                Try
                    ' With an empty ID or header ID the handler returns quietly: nothing is
                    ' deleted and the form stays open.
                    If Len(f_detail.ID.Text) > 0 Then
                        ' Non-numeric text makes CLng throw, and the Catch below reports it.
                        detail_id = CLng(f_detail.ID.Text)
                    Else
                        Exit Sub
                    End If

                    If Len(f_detail.ID_eRechnung.Text) > 0 Then
                        header_id = CLng(f_detail.ID_eRechnung.Text)
                    Else
                        Exit Sub
                    End If

                    ' The ID was converted to a Long first, so only digits are concatenated into
                    ' the SQL.
                    db_execute("delete * from erechnung_detail where ID = " & CStr(detail_id), False)

                    If error_description = "" Then
                        'LOG-Eintrag
                        write_log(True, vlog_file, vlog_table, False, "eRechnung_detail_delete(" & CStr(detail_id) & ")", "delete", "OK")
                    Else
                        ' Fehler
                        Dim verror_description As String = "Beim Löschen der Position ist ein Fehler aufgetreten (" & error_description & ")."
                        write_log(True, vlog_file, vlog_table, False, "eRechnung_detail_delete(" & CStr(detail_id) & ")", "delete", verror_description)
                        x_eRechnung.status_fehler_show(verror_description, True) ' True = LOG schreiben
                        Exit Sub
                    End If

                    ' The header ID was copied into a local earlier, so the total can still be
                    ' recalculated after the form closes.
                    Close()
                    x_eRechnung.eRechnung_betrag_aktualisieren(header_id, True)
                    x_eRechnung.status_show("Position wurde gelöscht.", False)
                    x_eRechnung.status_fehler_show("", False)
                    x_eRechnung.status_ausblenden(3)
                Catch ex As Exception
                    ' Fehler
                    Dim verror_description As String = "Beim Löschen der Position ist ein Fehler aufgetreten (" & Err.Description & ")."
                    x_eRechnung.status_fehler_show(verror_description, True) ' True = LOG schreiben
                End Try
            End If

        End If
    End Sub

    Private Sub Detail_Paint(sender As Object, e As Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' zeichnet eine Linie 
        Dim vstift As New System.Drawing.Pen(System.Drawing.Color.DarkGray, 1) 'Strichfarbe/stärke
        ' Redrawn on every paint as a gray horizontal rule at y = 380, from x = 0 to 800. The pen
        ' is disposed right after to release its GDI handle.
        e.Graphics.DrawLine(vstift, 0, 380, 800, 380) 'Von Punkt A zu Punkt B
        vstift.Dispose()
    End Sub
End Class
