' Saves one invoice line item from the detail form, recalculates the invoice totals, and reloads
' the invoice and its line-item grid on the main form. detail_save validates the detail form,
' builds a DataRow from the erechnung_detail column layout and writes it, then calls
' eRechnung_betrag_aktualisieren and eRechnung_show_detail. The totals routine uses
' ust_prozentsatz to gross up the reduction and can itself call eRechnung_show, which loads the
' grid again through eRechnung_show_detail. All routines share the error_description field and
' treat non-empty text in it after a class_h_db call as failure, so each check depends on the
' field being cleared beforehand, as detail_save and eRechnung_show do on entry. dt_eRechnung and
' dt_eRechnung_detail are shared fields that are overwritten on each load.
Partial Public Class Class_eRechnung


    ''' <summary>
    ''' Returns True only when validation and both writes succeeded. Every failure shows its message
    ''' through status_fehler_show and exits with the form still open, while success closes f_detail
    ''' after the Try block.
    ''' </summary>
    Function detail_save() As Boolean
        detail_save = False
        status_show("Position speichern", False)
        status_fehler_show("", True)
        error_description = ""
        Dim xfehler As String
        Dim xcontrol_name As String
        Dim xID As Int64 = 0
        Dim xID_eRechnung As Int64 = 0
        Try
            ' detail_berechnen runs before validation and copying, so values it computes on the
            ' form are the ones that get checked and saved.
            detail_berechnen()
            ' An empty ID box means a new position; xID stays 0 and selects the insert branch
            ' further down.
            If Len(f_detail.ID.Text) > 0 Then xID = CLng(f_detail.ID.Text)
            ' Without the parent invoice ID the line item cannot be attached and the totals cannot
            ' be recalculated, so the save stops here.
            If Len(f_detail.ID_eRechnung.Text) > 0 Then
                xID_eRechnung = CLng(f_detail.ID_eRechnung.Text)
            Else
                xfehler = "Die ID (Rechnung) konnte nicht ermittelt werden."
                status_fehler_show(xfehler, True)
                Exit Function
            End If
            ' Required fields are checked in form order. The first failing one gets focus and the
            ' highlight colour vfokus_backcolor, and the save stops, so only one error is reported
            ' per attempt.
            xcontrol_name = "Description"
            If Len(f_detail.Controls(xcontrol_name).Text) = 0 Then
                xfehler = "Es wurde keine Bezeichnung eingegeben."
                status_fehler_show(xfehler, True)
                f_detail.Controls(xcontrol_name).Focus()
                f_detail.Controls(xcontrol_name).BackColor = vfokus_backcolor
                Exit Function
            End If
            xcontrol_name = "Quantity"
            If Len(f_detail.Controls(xcontrol_name).Text) = 0 Then
                xfehler = "Es wurde keine Anzahl eingegeben."
                status_fehler_show(xfehler, True)
                f_detail.Controls(xcontrol_name).Focus()
                f_detail.Controls(xcontrol_name).BackColor = vfokus_backcolor
                Exit Function
            ElseIf Not (IsNumeric(f_detail.Controls(xcontrol_name).Text)) Then
                xfehler = "Die Anzahl ist ungültig (nicht numerisch)."
                status_fehler_show(xfehler, True)
                f_detail.Controls(xcontrol_name).Focus()
                f_detail.Controls(xcontrol_name).BackColor = vfokus_backcolor
                Exit Function
            End If
            xcontrol_name = "UnitPrice"
            If Len(f_detail.Controls(xcontrol_name).Text) = 0 Then
                xfehler = "Es wurde kein Einzelpreis eingegeben."
                status_fehler_show(xfehler, True)
                f_detail.Controls(xcontrol_name).Focus()
                f_detail.Controls(xcontrol_name).BackColor = vfokus_backcolor
                Exit Function
            ElseIf Not (IsNumeric(f_detail.Controls(xcontrol_name).Text)) Then
                xfehler = "Der Einzelpreis ist ungültig (nicht numerisch)."
                status_fehler_show(xfehler, True)
                f_detail.Controls(xcontrol_name).Focus()
                f_detail.Controls(xcontrol_name).BackColor = vfokus_backcolor
                Exit Function
            End If
            xcontrol_name = "VATRate"
            If Len(f_detail.Controls(xcontrol_name).Text) = 0 Then
                xfehler = "Es wurde kein Prozentsatz (UST) eingegeben."
                status_fehler_show(xfehler, True)
                f_detail.Controls(xcontrol_name).Focus()
                f_detail.Controls(xcontrol_name).BackColor = vfokus_backcolor
                Exit Function
            ElseIf Not (IsNumeric(f_detail.Controls(xcontrol_name).Text)) Then
                xfehler = "Der Prozentsatz (UST) ist ungültig (nicht numerisch)."
                status_fehler_show(xfehler, True)
                f_detail.Controls(xcontrol_name).Focus()
                f_detail.Controls(xcontrol_name).BackColor = vfokus_backcolor
                Exit Function
            ElseIf f_detail.Controls(xcontrol_name).Text < 0 Or f_detail.Controls(xcontrol_name).Text > 40 Then
                xfehler = "Der Prozentsatz (UST) ist ungültig (nicht zwischen 0 und 40)."
                status_fehler_show(xfehler, True)
                f_detail.Controls(xcontrol_name).Focus()
                f_detail.Controls(xcontrol_name).BackColor = vfokus_backcolor
                Exit Function
            End If
            ' The query is used to load the erechnung_detail column layout into
            ' dt_eRechnung_detail, replacing what the shared table held; NewRow below builds the
            ' row from those columns.
            Dim xsql As String = "select * from erechnung_detail where ID=-1"
            dt_eRechnung_detail = class_h_db.db_to_dt(xsql, True, "")
            ' error_description was cleared at entry, so any text now comes from db_to_dt.
            If error_description <> "" Then
                xfehler = error_description
                write_log(True, vlog_file, vlog_table, True, "detail_save()", "db_to_dt", xfehler)
                status_fehler_show(xfehler, True)
                Exit Function
            End If

            Dim dr As DataRow = dt_eRechnung_detail.NewRow
            Dim c As Control
            ' Each column caption names the form control to read from, so a new column handled by
            ' Case Else needs a control of the same name, or the save fails at that field.
            For ix As Integer = 0 To dt_eRechnung_detail.Columns.Count - 1
                xcontrol_name = dt_eRechnung_detail.Columns(ix).Caption
                Try
                    c = f_detail.Controls(xcontrol_name)
                    Select Case xcontrol_name
                        ' ID is filled after the loop, once a new or existing ID is known;
                        ' PositionNumber is not set from the form here.
                        Case "ID"

                        Case "PositionNumber"

                        ' The combo's SelectedValue is stored rather than its text. With nothing
                        ' selected the column is left unset, and a failed assignment is ignored.
                        Case "ArticleNumberType"
                            If f_detail.ArticleNumberType_cbo.SelectedIndex = -1 Then
                            Else
                                Try
                                    dr(xcontrol_name) = f_detail.ArticleNumberType_cbo.SelectedValue
                                Catch ex As Exception

                                End Try
                            End If
                        ' These go in as Double; for example "12,50" under a German culture gives
                        ' 12.5.
                        Case "Quantity", "UnitPrice", "LineItemAmount", "VATRate"
                            dr(xcontrol_name) = CDbl(c.Text)
                        ' Both classification columns are left unset by this routine.
                        Case "AdditionalInformation_Classification"

                        Case "AdditionalInformation_ClassificationSchema"

                        Case Else
                            ' Blank text is stored as DBNull for the two day-count columns and as
                            ' an empty string for every other column; non-blank text is trimmed.
                            If Len(Trim(c.Text)) = 0 Then
                                If xcontrol_name = "Discount_Days" _
                                    OrElse xcontrol_name = "PaymentConditions_Days" Then
                                    dr(xcontrol_name) = DBNull.Value
                                Else
                                    dr(xcontrol_name) = ""
                                End If
                            Else
                                dr(xcontrol_name) = Trim(c.Text)
                            End If
                    End Select
                Catch ex As Exception
                    ' Any failure on one field aborts the whole save, and the column name goes
                    ' into the message so the user can find the field.
                    xfehler = "Beim Speichern des Feldes '" & xcontrol_name & "' ist ein Fehler aufgetreten (" & Err.Description & ")."
                    write_log(True, vlog_file, vlog_table, True, "detail_save()", "save", xfehler)
                    status_fehler_show(xfehler, True)
                    Exit Function
                End Try
            Next

            ' For a new position the next ID comes from get_next_id, and a row holding only that
            ' ID is inserted before the filled row is written below.
            If xID = 0 Then
                xID = class_h_db.get_next_id("erechnung_detail")
                class_h_db.db_execute("INSERT INTO eRechnung_detail (ID) VALUES (" & xID & ")", False)
                class_h_db.dt_to_db(dt_eRechnung_detail, "eRechnung_detail", "ID")
                If error_description <> "" Then
                    xfehler = error_description
                    write_log(True, vlog_file, vlog_table, True, "detail_save()", "eRechnung_detail get_next_ID", xfehler)
                    status_fehler_show(xfehler, True)
                    Exit Function
                End If
            End If
            ' New and existing positions both reach here with a known ID, and the row is written
            ' through dt_to_db keyed on ID.
            dr("ID") = xID
            dt_eRechnung_detail.Rows.Add(dr)
            class_h_db.dt_to_db(dt_eRechnung_detail, "eRechnung_detail", "ID")
            If error_description <> "" Then
                xfehler = error_description
                write_log(True, vlog_file, vlog_table, True, "detail_save()", "dt_to_db", xfehler)
                status_fehler_show(xfehler, True)
                Exit Function
            End If

            ' Passing False skips the full invoice reload inside the totals routine; the next line
            ' reloads the grid with the saved position selected.
            eRechnung_betrag_aktualisieren(xID_eRechnung, False)
            eRechnung_show_detail(xID_eRechnung, xID)
            detail_save = True

        Catch ex As Exception
            ' Like the exits above, an exception keeps the form open and shows the error.
            xfehler = Err.Description
            write_log(True, vlog_file, vlog_table, True, "detail_save()", "save", xfehler)
            status_fehler_show(xfehler, True)
            Exit Function
        End Try
        ' Reached only when the Try block completed, since every error path exits the function
        ' first.
        f_detail.Close()
        status_show("Position wurde gespeichert", False)
        status_ausblenden(3)
    End Function

    ''' <summary>
    ''' Recomputes the invoice gross total from its line items minus the reduction, stores it in
    ''' eRechnung and shows it on the main form f. Returns True once all updates succeeded, and
    ''' False on any reported or caught error.
    ''' </summary>
    Function eRechnung_betrag_aktualisieren(xid_eRechnung As Long,
                                            Optional xshow As Boolean = True) As Boolean
        eRechnung_betrag_aktualisieren = False
        Try
            Dim xfehler As String
            ' Gross per line is Quantity*UnitPrice*(100+VATRate)/100; for 2 × 50.00 at 20 that is
            ' 120.00, and the sum covers all lines of the invoice.
            Dim xbetrag As Double = class_h_db.get_double("SELECT Sum(([Quantity]*[UnitPrice])*((100+[VATRate])/100)) AS Betrag FROM eRechnung_Detail WHERE ID_eRechnung=" & xid_eRechnung)
            If error_description <> "" Then
                xfehler = "Fehler beim Ermitteln des Rechnungsbetrages: " & error_description
                write_log(True, vlog_file, vlog_table, True, "eRechnung_betrag_aktualisieren(" & xid_eRechnung & ")", "get_double", xfehler)
                status_fehler_show(xfehler, True)
                Exit Try
            End If
            ' Reduction_Amount is read as stored and grossed up below before it is subtracted.
            Dim xnachlass As Double = class_h_db.get_double("select reduction_Amount from eRechnung where ID=" & xid_eRechnung)
            Dim xnachlass_base As Double
            ' The net sum of all lines becomes Reduction_BaseAmount, and it is written even when
            ' there is no reduction.
            xnachlass_base = class_h_db.get_double("SELECT Sum([Quantity]*[UnitPrice]) AS Betrag FROM eRechnung_Detail WHERE ID_eRechnung=" & xid_eRechnung)
            class_h_db.db_execute("UPDATE eRechnung set Reduction_BaseAmount = " & class_h_db.sql_zahl(xnachlass_base, 2) & " WHERE ID=" & xid_eRechnung, False)
            If error_description <> "" Then
                xfehler = "Beim Aktualisieren des Betrages (Reduction_BaseAmount) ist ein Fehler aufgetreten: " & error_description
                write_log(True, vlog_file, vlog_table, True, "eRechnung_betrag_aktualisieren(" & xid_eRechnung & ")", "db_execute", xfehler)
                status_fehler_show(xfehler, True)
                Exit Try
            End If
            ' With a reduction, the tax rate is the one shared by all lines. Mixed rates (-1) fall
            ' back to 20, and no lines (0) leave the reduction unchanged. Example: a reduction of
            ' 10.00 at 20 becomes 12.00.
            If xnachlass <> 0 Then
                Dim xust As Double = ust_prozentsatz(xid_eRechnung)
                If xust = -1 Then
                    xust = 20
                    xnachlass = xnachlass * 1.2
                Else
                    xnachlass = xnachlass * (100 + xust) / 100
                End If
                ' The chosen rate is stored without decimals as Reduction_TaxRate.
                class_h_db.db_execute("UPDATE eRechnung set Reduction_TaxRate = " & class_h_db.sql_zahl(xust, 0) & " WHERE ID=" & xid_eRechnung, False)
                If error_description <> "" Then
                    xfehler = "Beim Aktualisieren des UST-Prozentsatzes (Rabatt) ist ein Fehler aufgetreten: " & error_description
                    write_log(True, vlog_file, vlog_table, True, "eRechnung_betrag_aktualisieren(" & xid_eRechnung & ")", "db_execute", xfehler)
                    status_fehler_show(xfehler, True)
                    Exit Try
                End If
            End If
            ' Example: lines grossing 120.00 with a reduction of 12.00 store 108.00 as
            ' TotalGrossAmount.
            class_h_db.db_execute("UPDATE eRechnung set TotalGrossAmount = " & class_h_db.sql_zahl(xbetrag - xnachlass, 2) & " WHERE ID=" & xid_eRechnung, False)
            If error_description <> "" Then
                xfehler = "Beim Aktualisieren des Rechnungsbetrages ist ein Fehler aufgetreten: " & error_description
                write_log(True, vlog_file, vlog_table, True, "eRechnung_betrag_aktualisieren(" & xid_eRechnung & ")", "db_execute", xfehler)
                status_fehler_show(xfehler, True)
                Exit Try
            End If

            eRechnung_betrag_aktualisieren = True
            ' The form shows the grossed-up reduction, not the value read from the table, and
            ' blanks either reduction box when its value is 0.
            f.TotalGrossAmount.Text = Format(xbetrag - xnachlass, "#,###,##0.00")
            If xnachlass <> 0 Then
                f.Reduction_Amount.Text = Format(xnachlass, "#,###,##0.00")
            Else
                f.Reduction_Amount.Text = ""
            End If
            If xnachlass_base <> 0 Then
                f.Reduction_BaseAmount.Text = Format(xnachlass_base, "#,###,##0.00")
            Else
                f.Reduction_BaseAmount.Text = ""
            End If
            ' detail_save passes False here because it refreshes only the line-item grid itself.
            If xshow Then eRechnung_show(xid_eRechnung)

        Catch ex As Exception
            eRechnung_betrag_aktualisieren = False
        End Try
    End Function

    ''' <summary>
    ''' The VAT rate shared by all line items of the invoice; -1 when they have different rates,
    ''' 0 when there are none.
    ''' </summary>
    Function ust_prozentsatz(ByVal xid_eRechnung As Long) As Double
        ust_prozentsatz = 0
        Try
            Dim cmd As New OleDb.OleDbCommand
            ' Opens its own Jet connection to v_db_name, which the adapter's Fill opens and
            ' closes. The invoice ID is bound by position to the ? placeholder.
            cmd.Connection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data source=" & v_db_name)
            cmd.CommandText = "select distinct VATRate from eRechnung_detail where ID_eRechnung = ?"
            cmd.Parameters.AddWithValue("ID_eRechnung", xid_eRechnung)
            Dim adp As New OleDb.OleDbDataAdapter
            adp.SelectCommand = cmd
            Dim xdt As New DataTable
            adp.Fill(xdt)
            ' Counting distinct rates tells one shared rate apart from mixed rates; no rows keep
            ' the default 0.
            If xdt.Rows.Count > 1 Then
                ust_prozentsatz = -1
            ElseIf xdt.Rows.Count = 1 Then
                ust_prozentsatz = class_h_db.nz(xdt, 0, "VATRate", 0)
            End If
        Catch ex As Exception
            ' On failure the result stays 0 and the message is left in error_description for the
            ' caller.
            error_description = Err.Description
        End Try
    End Function

    ''' <summary>
    ''' Clears the main form and fills it from the eRechnung row with ID xid, then reloads the
    ''' line-item grid and the header labels.
    ''' </summary>
    Function eRechnung_show(xid As Long) As Boolean
        eRechnung_show = False
        status_show("", False)
        status_fehler_show("", True)
        error_description = ""
        Dim xfehler As String
        Try
            eRechnung_show_clear()
            dt_eRechnung = class_h_db.db_to_dt("select * from erechnung where id = " & xid, True, "")
            If error_description <> "" Then
                xfehler = error_description
                write_log(True, vlog_file, vlog_table, True, "eRechnung_Show()", "db_to_dt", xfehler)
                status_fehler_show(xfehler, True)
                Exit Function
            End If
            Dim xcontrol_name As String
            Dim xcontrol As Control
            For ix As Integer = 0 To dt_eRechnung.Columns.Count - 1
                ' Column captions name controls found through find_control. DBNull values are
                ' skipped, so those controls keep the state eRechnung_show_clear left them in.
                xcontrol_name = dt_eRechnung.Columns(ix).Caption
                Try
                    If Not (IsDBNull(dt_eRechnung.Rows(0)(xcontrol_name))) Then
                        xcontrol = find_control(xcontrol_name)
                        Select Case xcontrol_name
                            ' These two columns are booleans shown as check boxes.
                            Case "Invoice_IsDuplicate", "Invoice_ManualProcessing"
                                CType(xcontrol, CheckBox).Checked = dt_eRechnung.Rows(0)(xcontrol_name)
                            Case "TotalGrossAmount"
                                Try
                                    ' Amounts are formatted with two decimals, for example 1234.5
                                    ' as "1.234,50" under a German culture; if formatting throws,
                                    ' the raw value is shown.
                                    xcontrol.Text = Format(dt_eRechnung.Rows(0)(xcontrol_name), "#,##0.00")
                                Catch ex As Exception
                                    xcontrol.Text = dt_eRechnung.Rows(0)(xcontrol_name)
                                End Try
                            Case "Reduction_Amount", "Reduction_BaseAmount"
                                If IsDBNull(dt_eRechnung.Rows(0)(xcontrol_name)) Then
                                    xcontrol.Text = ""
                                Else
                                    Try
                                        xcontrol.Text = Format(dt_eRechnung.Rows(0)(xcontrol_name), "#,##0.00")
                                    Catch ex As Exception
                                        xcontrol.Text = dt_eRechnung.Rows(0)(xcontrol_name)
                                    End Try
                                End If
                            ' These columns get no control value from this loop.
                            Case "Reduction_Percentage", "Reduction_TaxRate"
                                'nichts tun
                            Case Else
                                xcontrol.Text = dt_eRechnung.Rows(0)(xcontrol_name)
                        End Select
                    End If
                Catch ex As Exception
                    ' Unlike detail_save, a field that fails to load is logged and shown, and the
                    ' loop continues with the next column.
                    xfehler = "Beim Laden des Feldes '" & xcontrol_name & "' ist ein Fehler aufgetreten (" & Err.Description & ")."
                    write_log(True, vlog_file, vlog_table, True, "eRechnung_Show()", "Load", xfehler)
                    status_fehler_show(xfehler, True)
                End Try
            Next
            ' Passing 0 selects no row in the grid.
            eRechnung_show_detail(xid, 0)
            Dim xs As String = ""
            ' The header is "Rechnung" plus the InvoiceNumber, followed by " vom " and the date as
            ' dd.MM.yyyy when InvoiceDate is set.
            xs = "Rechnung " & dt_eRechnung.Rows(0)("InvoiceNumber")
            If Not (IsDBNull(dt_eRechnung.Rows(0)("InvoiceDate"))) Then
                xs = xs & " vom " & Format(dt_eRechnung.Rows(0)("InvoiceDate"), "dd.MM.yyyy")
            End If
            f.ü_re.Text = xs
            f.ü_re_empfänger.Text = "Empfänger: " & class_h_db.nz(dt_eRechnung, 0, "Recipient_Name", "")
            xs = ""
            ' The amount label is replaced only when a total exists, so a null total keeps the
            ' label's previous text.
            If Not (IsDBNull(dt_eRechnung.Rows(0)("TotalGrossAmount"))) Then
                xs = "Betrag: € " & Format(dt_eRechnung.Rows(0)("TotalGrossAmount"), "#,##0.00")
                f.ü_re_betrag.Text = xs
            End If
            ' Status priority is sent, then imported, then created; when none of the three is set,
            ' the "not yet created" text stays.
            f.ü_xml.Text = "XML-Datei noch nicht erstellt."
            If Not (IsDBNull(dt_eRechnung.Rows(0)("SOAP_send"))) Then
                xs = "XML-Datei gesendet: " & dt_eRechnung.Rows(0)("SOAP_send")
                f.ü_xml.Text = xs
            ElseIf Not (IsDBNull(dt_eRechnung.Rows(0)("XML_import"))) Then
                xs = "XML-Datei importiert: " & dt_eRechnung.Rows(0)("XML_import") & ", noch nicht gesendet!"
                f.ü_xml.Text = xs
            ElseIf Not (IsDBNull(dt_eRechnung.Rows(0)("XML_Created"))) Then
                xs = "XML-Datei erstellt: " & dt_eRechnung.Rows(0)("XML_Created") & ", noch nicht gesendet!"
                f.ü_xml.Text = xs
            End If
            view_set()
        Catch ex As Exception
            xfehler = Err.Description
            write_log(True, vlog_file, vlog_table, True, "eRechnung_Show()", "Load", xfehler)
            status_fehler_show(xfehler, True)
        End Try

        ' Also reached after a caught exception, so only the early load-error exit returns False.
        eRechnung_show = True
    End Function


    ''' <summary>
    ''' Loads all positions of the invoice, ordered by PositionNumber then id, into the shared
    ''' dt_eRechnung_detail and binds the grid to it. A load error is only logged and shown.
    ''' </summary>
    Function eRechnung_show_detail(xid_eRechnung As Long,
                                   Optional xselect_Detail_ID As Long = 0) As Object
        dt_eRechnung_detail = class_h_db.db_to_dt("select * from erechnung_detail where id_eRechnung = " & xid_eRechnung & " ORDER BY PositionNumber, id", True, "")
        If error_description <> "" Then
            Dim xfehler As String
            xfehler = error_description
            write_log(True, vlog_file, vlog_table, True, "eRechnung_detail_Show()", "db_to_dt", xfehler)
            status_fehler_show(xfehler, True)
        Else
            ' AutoGenerateColumns False keeps the grid to its designed columns, which
            ' detail_datagridview_style then formats.
            f.Detail_DataGridView.AutoGenerateColumns = False
            f.Detail_DataGridView.DataSource = dt_eRechnung_detail
            detail_datagridview_style()
            ' Selects the first row whose Detail_ID cell equals the given ID; rows whose cell CInt
            ' cannot convert are skipped by the empty Catch.
            If xselect_Detail_ID > 0 Then
                For i As Integer = 0 To f.Detail_DataGridView.Rows.Count - 1
                    Try
                        If CInt(f.Detail_DataGridView("Detail_ID", i).Value) = xselect_Detail_ID Then
                            f.Detail_DataGridView.Rows(i).Selected = True
                            Exit For
                        End If
                    Catch ex As Exception
                    End Try
                Next
            End If
        End If
    End Function

End Class
