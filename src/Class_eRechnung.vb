' Validates an e-invoice before it is saved, written or sent. It checks the invoice form's
' controls and the invoice's stored line items, and it stops at the first rule that fails. Header,
' recipient, order, delivery, payment and discount fields are checked on every call. Totals,
' discount, biller, bank and line-item checks run only when xaufruf is "xml_write" or "xml_send",
' and a few date-versus-today rules apply only to "xml_send". Every failure is logged and shown in
' the status area. The matching tab is then selected and, where there is one, the offending
' control is focused and recoloured.
Option Strict Off
Option Explicit On

Partial Public Class Class_eRechnung

    ''' <summary>
    ''' Returns True only when every check for the given call kind passes. xaufruf selects the rule
    ''' set: "xml_send" adds the checks against today's date, and "xml_write" and "xml_send" add the
    ''' totals, biller, bank and line-item checks. Any other value runs only the common field
    ''' checks.
    ''' </summary>
    Function check_eRechnung(ByVal xid_eRechnung As Long, ByVal xaufruf As String) As Boolean

        ' Set to True only after the last check. Every Exit Function below bypasses the final
        ' Return and yields the function's implicit value instead, which is False because the
        ' function name is never assigned.
        Dim pErrOut As Boolean = False
        Dim pError As String = ""

        ' Outer guard: an exception not caught by one of the inner date Try blocks lands in the
        ' Catch at the end and makes the method return False. Examples are a missing control or a
        ' non-numeric total.
        Try

            'DAten für XML auslesen
            dt_eRechnung = class_h_db.db_to_dt("select * from eRechnung where id = " & xid_eRechnung, True, "")
            ' Both results are stored in class-level fields rather than locals.
            ' dt_eRechnung_detail is read again by the line-item loop further down. Because
            ' xid_eRechnung is a Long, the text appended to each query is always a plain integer.
            dt_eRechnung_detail = class_h_db.db_to_dt("select * from eRechnung_detail where id_eRechnung = " & xid_eRechnung, True, "")

            'Fehlerabfragen        
            Dim pc As System.Windows.Forms.Control
            Dim pfeldname As String
            Dim pv_expl As String

            pfeldname = "InvoiceNumber"
            ' Controls are looked up by field name. If find_control yields Nothing, reading .Text
            ' throws and the outer Catch reports a general check error instead of a field message.
            pc = find_control(pfeldname)
            If Len(pc.Text) = 0 Then
                pv_expl = "Die Rechnungsnummer wurde nicht eingegeben."
                Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", pfeldname, pv_expl)

                status_fehler_show(pv_expl, True)
                ' Error handling follows the same order throughout: log, show the message, switch
                ' to the tab holding the field, then focus and recolour the control. The tab is
                ' selected before Focus because a WinForms control on a hidden tab page cannot
                ' take focus. Tab 1 holds the invoice and recipient fields, tab 3 the biller and
                ' bank fields, and tab 2 the line items.
                f.TabControl0.SelectedIndex = 1
                pc.Focus()
                pc.BackColor = vfokus_backcolor
                Exit Function
            End If

            ' The invoice date is required and parsed before anything else. The order, delivery,
            ' due and discount date rules below all compare against pTag_Rechnung.
            pfeldname = "InvoiceDate"
            pc = find_control(pfeldname)
            If Len(pc.Text) = 0 Then
                pv_expl = "Das Rechnungsdatum wurde nicht eingegeben."
                Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", pfeldname, pv_expl)
                status_fehler_show(pv_expl, True)
                f.TabControl0.SelectedIndex = 1
                pc.Focus()
                pc.BackColor = vfokus_backcolor
                Exit Function
            End If

            ' Unassigned Date variables hold Date.MinValue. Each optional date is compared only
            ' inside the branch that assigned it, so the default never takes part in a rule.
            Dim pTag_Rechnung, pTag_Bestellung, pTag_Lieferung, pTag_Zahlung, pTag_Skonto As Date

            Try
                ' With Option Strict Off, assigning the text converts it to a Date using the
                ' current culture's date format. Text that cannot be converted throws, and the
                ' Catch reports it as an invalid invoice date.
                pTag_Rechnung = pc.Text
            Catch ex As Exception
                ' Inside a Catch, Err.Description holds the message of the exception just caught,
                ' so the parser's reason is included in the shown text.
                pv_expl = "Das Rechnungsdatum ist ungültig (" & Err.Description & ")."
                Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", pfeldname, pv_expl)
                status_fehler_show(pv_expl, True)
                f.TabControl0.SelectedIndex = 1
                pc.Focus()
                pc.BackColor = vfokus_backcolor
                Exit Function
            End Try

            ' Only sending rejects an invoice date later than today; saving or writing may carry a
            ' future date. For example, sending on 10.03 with an invoice date of 11.03 fails,
            ' while an invoice date of 10.03 passes.
            Select Case xaufruf
                Case "xml_send"
                    If Date.Today < pTag_Rechnung Then
                        pv_expl = "Das Rechnungsdatum " & Format(pTag_Rechnung, "dd.MM.yyyy") & " liegt in der Zukunft (Senden)."
                        Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", pfeldname, pv_expl)
                        status_fehler_show(pv_expl, True)
                        f.TabControl0.SelectedIndex = 1
                        pc.Focus()
                        pc.BackColor = vfokus_backcolor
                        Exit Function
                    End If
            End Select

            '"InvoiceRecipient"
            '-----------------

            pfeldname = "Recipient_Name"
            pc = find_control(pfeldname)
            ' The recipient name, street, ZIP and town are required for every call kind.
            If Len(pc.Text) = 0 Then
                pv_expl = "Der Name (Rechnungsempfänger) nicht eingegeben."
                Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", pfeldname, pv_expl)
                status_fehler_show(pv_expl, True)
                f.TabControl0.SelectedIndex = 1
                pc.Focus()
                pc.BackColor = vfokus_backcolor
                Exit Function
            End If

            pfeldname = "Recipient_Street"
            pc = find_control(pfeldname)
            If Len(pc.Text) = 0 Then
                pv_expl = "Die Straße (Rechnungsempfänger) wurde nicht eingegeben."
                Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", pfeldname, pv_expl)
                status_fehler_show(pv_expl, True)
                f.TabControl0.SelectedIndex = 1
                pc.Focus()
                pc.BackColor = vfokus_backcolor
                Exit Function
            End If


            ' The recipient ZIP is checked in three steps: present, exactly four characters, then
            ' numeric. For example, "1010" passes, "10100" fails the length rule, and "10a0" fails
            ' the numeric rule.
            pfeldname = "Recipient_ZIP"
            pc = find_control(pfeldname)
            If Len(pc.Text) = 0 Then
                pv_expl = "Die PLZ (Rechnungsempfänger) wurde nicht eingegeben."
                Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", pfeldname, pv_expl)
                status_fehler_show(pv_expl, True)
                f.TabControl0.SelectedIndex = 1
                pc.Focus()
                pc.BackColor = vfokus_backcolor
                Exit Function
            End If

            If Len(pc.Text) <> 4 Then
                pv_expl = "Die PLZ (Rechnungsempfänger) ist ungültig (nicht 4-stellig)."
                Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", pfeldname, pv_expl)
                status_fehler_show(pv_expl, True)
                f.TabControl0.SelectedIndex = 1
                pc.Focus()
                pc.BackColor = vfokus_backcolor
                Exit Function
            End If
            If Not IsNumeric(pc.Text) Then
                pv_expl = "Die PLZ (Rechnungsempfänger) ist ungültig (nicht numerisch)."
                Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", pfeldname, pv_expl)
                status_fehler_show(pv_expl, True)
                f.TabControl0.SelectedIndex = 1
                pc.Focus()
                pc.BackColor = vfokus_backcolor
                Exit Function
            End If

            pfeldname = "Recipient_Town"
            pc = find_control(pfeldname)
            If Len(pc.Text) = 0 Then
                pv_expl = "Der Ort (Rechnungsempfänger) wurde nicht eingegeben."
                Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", pfeldname, pv_expl)
                status_fehler_show(pv_expl, True)
                f.TabControl0.SelectedIndex = 1
                pc.Focus()
                pc.BackColor = vfokus_backcolor
                Exit Function
            End If

            ' email Empfänge (Mehrfachadressen ";" möglich)
            pfeldname = "Recipient_Email"
            pc = find_control(pfeldname)
            ' The email field is optional, but when filled every address in it must be valid.
            ' Several addresses may be separated by ";".
            If Len(pc.Text) > 0 Then
                Dim pText As String = pc.Text
                ' A closing ";" is guaranteed so that Split always produces an empty final
                ' element. The loop bound then skips that element, whether or not the user typed
                ' the trailing separator.
                If Right(pText, 1) <> ";" Then pText = pText & ";"

                Dim ar() As String = Split(pText, ";")

                For i = 0 To UBound(ar) - 1
                    ' Validation stops at the first address that email_gültig rejects. The message
                    ' does not say which address failed.
                    If Not Class_h_internet.email_gültig(ar(i), False) Then
                        pv_expl = "Der eMail-Adresse (Rechnungsempfänger) ist ungültig."
                        Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", pfeldname, pv_expl)
                        status_fehler_show(pv_expl, True)
                        f.TabControl0.SelectedIndex = 1
                        pc.Focus()
                        pc.BackColor = vfokus_backcolor
                        Exit Function
                    End If
                Next
            End If

            pfeldname = "Recipient_VATIdentificationNumber"
            pc = find_control(pfeldname)
            ' The recipient VAT number is optional. When filled, eRechnung_UID must return a
            ' non-empty result; an empty result counts as failure, and the text shown is whatever
            ' pError holds after the call.
            If Len(pc.Text) > 0 Then
                If eRechnung_UID(pc.Text, pError) = "" Then
                    pv_expl = pError
                    Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", pfeldname, pv_expl)
                    status_fehler_show(pv_expl, True)
                    f.TabControl0.SelectedIndex = 1
                    pc.Focus()
                    pc.BackColor = vfokus_backcolor
                    Exit Function
                End If
            End If

            'Bestelldaten
            '------------

            pfeldname = "Order_ReferenceDate"
            pc = find_control(pfeldname)
            ' The order date is optional. When given, it must parse and must not be later than the
            ' invoice date; the same day is allowed.
            If Len(pc.Text) <> 0 Then
                Try
                    pTag_Bestellung = pc.Text
                Catch ex As Exception
                    pv_expl = "Das Bestelldatum ist ungültig (" & Err.Description & ")."
                    Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", pfeldname, pv_expl)
                    status_fehler_show(pv_expl, True)
                    f.TabControl0.SelectedIndex = 1
                    pc.Focus()
                    pc.BackColor = vfokus_backcolor
                    Exit Function
                End Try

                ' For example, an order on 05.03 with an invoice on 04.03 fails, while an order on
                ' 04.03 with an invoice on 04.03 passes.
                If pTag_Rechnung < pTag_Bestellung Then
                    pv_expl = "Das Bestelldatum liegt nach dem Rechnungsdatum."
                    Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", pfeldname, pv_expl)
                    status_fehler_show(pv_expl, True)
                    f.TabControl0.SelectedIndex = 1
                    pc.Focus()
                    pc.BackColor = vfokus_backcolor
                    Exit Function
                End If
            End If

            'Lieferdaten
            '-----------

            pfeldname = "Delivery_Date"
            pc = find_control(pfeldname)
            ' The delivery date is optional. When given, it must parse and must not be later than
            ' the invoice date; the same day passes.
            If Len(pc.Text) <> 0 Then
                Try
                    pTag_Lieferung = pc.Text
                Catch ex As Exception
                    pv_expl = "Das Lieferdatum ist ungültig (" & Err.Description & ")."
                    Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", pfeldname, pv_expl)
                    status_fehler_show(pv_expl, True)
                    f.TabControl0.SelectedIndex = 1
                    pc.Focus()
                    pc.BackColor = vfokus_backcolor
                    Exit Function
                End Try

                ' The condition rejects a delivery start that falls after the invoice date.
                If pTag_Rechnung < pTag_Lieferung Then
                    pv_expl = "Das Lieferdatum ist vor dem Rechnungsdatum."
                    Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", pfeldname, pv_expl)
                    status_fehler_show(pv_expl, True)
                    f.TabControl0.SelectedIndex = 1
                    pc.Focus()
                    pc.BackColor = vfokus_backcolor
                    Exit Function
                Else
                    'Datum bis 
                    pfeldname = "Delivery_ToDate"
                    pc = find_control(pfeldname)
                    ' The delivery end date is checked only when a start date exists, because it
                    ' sits in the Else of the start-date rule. An end date without a start date is
                    ' never examined.
                    If Len(pc.Text) <> 0 Then

                        Dim pTag_Lieferung_bis As Date

                        Try
                            pTag_Lieferung_bis = pc.Text
                        Catch ex As Exception
                            pv_expl = "Das Lieferdatum (bis) ist ungültig (" & Err.Description & ")."
                            Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", pfeldname, pv_expl)
                            status_fehler_show(pv_expl, True)
                            f.TabControl0.SelectedIndex = 1
                            pc.Focus()
                            pc.BackColor = vfokus_backcolor
                            Exit Function
                        End Try

                        ' The end date must not fall after the invoice date either.
                        If pTag_Rechnung < pTag_Lieferung_bis Then
                            pv_expl = "Das Lieferdatum (bis) ist vor dem Rechnungsdatum."
                            Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", pfeldname, pv_expl)
                            status_fehler_show(pv_expl, True)
                            f.TabControl0.SelectedIndex = 1
                            pc.Focus()
                            pc.BackColor = vfokus_backcolor
                            Exit Function
                        End If

                        ' The end date must not precede the start. Equal start and end dates pass,
                        ' so a single-day range is allowed.
                        If pTag_Lieferung_bis < pTag_Lieferung Then
                            pv_expl = "Das Lieferdatum (bis) ist vor dem Beginn der Lieferung."
                            Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", pfeldname, pv_expl)
                            status_fehler_show(pv_expl, True)
                            f.TabControl0.SelectedIndex = 1
                            pc.Focus()
                            pc.BackColor = vfokus_backcolor
                            Exit Function
                        End If

                    End If
                End If
            End If

            'Lieferdaten
            '-----------
            pfeldname = "Delivery_Name"
            pc = find_control(pfeldname)
            ' A separate delivery address is optional. Filling the delivery name makes street, ZIP
            ' and town mandatory; only presence is checked for these, and the delivery ZIP has no
            ' length or numeric rule.
            If Len(pc.Text) > 0 Then

                pfeldname = "Delivery_Street"
                pc = find_control(pfeldname)
                If Len(pc.Text) = 0 Then
                    pv_expl = "Die Straße (Lieferung) wurde nicht eingegeben."
                    Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", pfeldname, pv_expl)
                    status_fehler_show(pv_expl, True)
                    f.TabControl0.SelectedIndex = 1
                    pc.Focus()
                    pc.BackColor = vfokus_backcolor
                    Exit Function
                End If

                pfeldname = "Delivery_ZIP"
                pc = find_control(pfeldname)
                If Len(pc.Text) = 0 Then
                    pv_expl = "Die PLZ (Lieferung) wurde nicht eingegeben."
                    Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", pfeldname, pv_expl)
                    status_fehler_show(pv_expl, True)
                    f.TabControl0.SelectedIndex = 1
                    pc.Focus()
                    pc.BackColor = vfokus_backcolor
                    Exit Function
                End If

                pfeldname = "Delivery_Town"
                pc = find_control(pfeldname)
                If Len(pc.Text) = 0 Then
                    pv_expl = "Der Ort (Lieferung) wurde nicht eingegeben."
                    Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", pfeldname, pv_expl)
                    status_fehler_show(pv_expl, True)
                    f.TabControl0.SelectedIndex = 1
                    pc.Focus()
                    pc.BackColor = vfokus_backcolor
                    Exit Function
                End If

            End If

            '            <pc:PaymentConditions>
            '               <pc:DueDate>2016-05-23</pc:DueDate>
            '            </pc:PaymentConditions>
            pfeldname = "PaymentConditions_DueDate"
            pc = find_control(pfeldname)
            ' The due date is required for every call kind and must parse.
            If Len(pc.Text) = 0 Then
                pv_expl = "Die Zahlungsfrist wurde nicht eingegeben."
                Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", pfeldname, pv_expl)
                status_fehler_show(pv_expl, True)
                f.TabControl0.SelectedIndex = 1
                pc.Focus()
                pc.BackColor = vfokus_backcolor
                Exit Function
            End If

            Try
                pTag_Zahlung = pc.Text
            Catch ex As Exception
                pv_expl = "Die Zahlungsfrist ist ungültig (" & Err.Description & ")."
                Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", pfeldname, pv_expl)
                status_fehler_show(pv_expl, True)
                f.TabControl0.SelectedIndex = 1
                pc.Focus()
                pc.BackColor = vfokus_backcolor
                Exit Function
            End Try

            ' The due date must be strictly after the invoice date. For example, an invoice on
            ' 04.03 due on 04.03 fails, while one due on 05.03 passes.
            If pTag_Rechnung >= pTag_Zahlung Then
                pv_expl = "Die Zahlungsfrist liegt vor dem Rechnungsdatum."
                Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", pfeldname, pv_expl)
                status_fehler_show(pv_expl, True)
                f.TabControl0.SelectedIndex = 1
                pc.Focus()
                pc.BackColor = vfokus_backcolor
                Exit Function
            End If

            Select Case xaufruf
                Case "xml_send"
                    ' When sending, the due date must also be strictly after today, so a due date
                    ' equal to today blocks sending.
                    If Date.Today >= pTag_Zahlung Then
                        pv_expl = "Die Zahlungsfrist " & Format(pTag_Zahlung, "dd.MM.yyyy") & " liegt in der Vergangenheit (Senden)."
                        Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", pfeldname, pv_expl)
                        status_fehler_show(pv_expl, True)
                        f.TabControl0.SelectedIndex = 1
                        pc.Focus()
                        pc.BackColor = vfokus_backcolor
                        Exit Function
                    End If
            End Select

            '<pc:Discount>
            '   <pc:PaymentDate>2016-05-20</pc:PaymentDate>
            '  <pc:Percentage>3.00</pc:Percentage>
            '</pc:Discount>
            pfeldname = "Discount_PaymentDate"
            pc = find_control(pfeldname)
            ' There are four discount combinations. If neither discount field is filled, the
            ' invoice passes. If only the percentage is filled, it fails. If the discount date is
            ' filled, it is validated, whether or not a percentage is given.
            If Len(pc.Text) = 0 Then

                pfeldname = "Discount_Percentage"
                pc = find_control(pfeldname)
                If Len(pc.Text) = 0 Then
                    'dann einfach in Ordnung
                Else
                    pv_expl = "Der Skonto-Prozentsatz wurde eingegeben, jedoch keine Skonto-Zahlungsfrist."
                    Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", pfeldname, pv_expl)
                    status_fehler_show(pv_expl, True)
                    f.TabControl0.SelectedIndex = 1
                    pc.Focus()
                    pc.BackColor = vfokus_backcolor
                    Exit Function
                End If

            Else
                Try
                    ' The same culture-based conversion as for the other dates applies; a failure
                    ' is reported as an invalid discount date.
                    pTag_Skonto = pc.Text
                Catch ex As Exception
                    pv_expl = "Die Skonto-Zahlungsfrist ist ungültig (" & Err.Description & ")."
                    Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", pfeldname, pv_expl)
                    status_fehler_show(pv_expl, True)
                    f.TabControl0.SelectedIndex = 1
                    pc.Focus()
                    pc.BackColor = vfokus_backcolor
                    Exit Function
                End Try

                ' The discount date must be strictly before the due date. For example, a discount
                ' date of 20.05 with a due date of 20.05 fails.
                If pTag_Skonto >= pTag_Zahlung Then
                    pv_expl = "Die Skonto-Zahlungsfrist liegt vor der normalen Zahlungsfrist."
                    Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", pfeldname, pv_expl)
                    status_fehler_show(pv_expl, True)
                    f.TabControl0.SelectedIndex = 1
                    pc.Focus()
                    pc.BackColor = vfokus_backcolor
                    Exit Function
                End If

                Select Case xaufruf
                    Case "xml_send"
                        ' When sending, the discount date must be strictly after today, in the
                        ' same way as the due date.
                        If Date.Today >= pTag_Skonto Then
                            pv_expl = "Die Skonto-Zahlungsfrist " & Format(pTag_Skonto, "dd.MM.yyyy") & " liegt in der Vergangenheit (Senden)."
                            Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", pfeldname, pv_expl)
                            status_fehler_show(pv_expl, True)
                            f.TabControl0.SelectedIndex = 1
                            pc.Focus()
                            pc.BackColor = vfokus_backcolor
                            Exit Function
                        End If
                End Select

            End If

            ' The blocks below run only for writing or sending. Any other call kind goes straight
            ' to the success assignment after End Select.
            Select Case xaufruf
                'für Übernehmen reicht nur das Not_Null_Feld SetReducedNetAmount
                Case "xml_write", "xml_send"

                    Dim psummeRechnung, pRabatt, pRabatt_max As Double

                    pfeldname = "TotalGrossAmount"
                    pc = find_control(pfeldname)
                    ' The gross total is converted implicitly to Double. Empty or non-numeric text
                    ' throws here, and only the outer Catch handles it, so no field is focused.
                    psummeRechnung = pc.Text

                    pfeldname = "Reduction_Amount"
                    ' ust_prozentsatz returning -1 is treated as "several VAT rates on the
                    ' invoice", which only a discount rules out. Any other value is used as the
                    ' single rate below.
                    pRabatt_max = ust_prozentsatz(xid_eRechnung)

                    ' nur wenn nicht verschiedene Steuersätze
                    If pRabatt_max = -1 And Len(find_control(pfeldname).Text) > 0 Then
                        pv_expl = "Rabatt ist bei unterschiedlichen UST-Prozentsätzen nicht möglich."
                        Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", pfeldname, pv_expl)
                        status_fehler_show(pv_expl, True)
                        f.TabControl0.SelectedIndex = 1
                        ' At this point pc still refers to the TotalGrossAmount control, because
                        ' pc is moved to Reduction_Amount only on the next lookup. That control is
                        ' the one focused and coloured.
                        pc.Focus()
                        pc.BackColor = vfokus_backcolor
                        Exit Function
                    End If

                    pc = find_control(pfeldname)
                    If Len(pc.Text) > 0 Then
                        pRabatt = pc.Text
                        ' The net discount is grossed up with the single VAT rate and must stay
                        ' below the gross total. With a rate of 20 and a discount of 100, the
                        ' grossed-up value is 120: a total of 120 fails and a total of 150 passes.
                        If pRabatt * ((100 + pRabatt_max) / 100) >= psummeRechnung Then
                            pv_expl = "Der Rabattbetrag ist zu hoch."
                            Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", pfeldname, pv_expl)
                            status_fehler_show(pv_expl, True)
                            f.TabControl0.SelectedIndex = 1
                            pc.Focus()
                            pc.BackColor = vfokus_backcolor
                            Exit Function
                        End If
                    End If

                    '            <pc:Biller>
                    '                <pc:VATIdentificationNumber>atu12345678</pc:VATIdentificationNumber>
                    '          <pc:Telephone></pc:Telephone>
                    '         <pc:Telefax></pc:Telefax>
                    '        <pc:Department></pc:Department>
                    '       <pc:InvoiceRecipientsBillerID>4711</pc:InvoiceRecipientsBillerID>
                    '      </pc:Biller>

                    pfeldname = "Biller_Name"
                    pc = find_control(pfeldname)
                    ' Biller fields live on tab 3, so every biller and bank failure selects that
                    ' tab instead of tab 1.
                    If Len(pc.Text) = 0 Then
                        pv_expl = "Der Name (Rechnungsleger) nicht eingegeben."
                        Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", pfeldname, pv_expl)
                        status_fehler_show(pv_expl, True)
                        f.TabControl0.SelectedIndex = 3
                        pc.Focus()
                        pc.BackColor = vfokus_backcolor
                        Exit Function
                    End If

                    pfeldname = "Biller_Street"
                    pc = find_control(pfeldname)
                    If Len(pc.Text) = 0 Then
                        pv_expl = "Die Straße (Rechnungsleger) wurde nicht eingegeben."
                        Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", pfeldname, pv_expl)
                        status_fehler_show(pv_expl, True)
                        f.TabControl0.SelectedIndex = 3
                        pc.Focus()
                        pc.BackColor = vfokus_backcolor
                        Exit Function
                    End If


                    ' The biller ZIP follows the same three-step rule as the recipient ZIP:
                    ' present, four characters, numeric.
                    pfeldname = "Biller_ZIP"
                    pc = find_control(pfeldname)
                    If Len(pc.Text) = 0 Then
                        pv_expl = "Die PLZ (Rechnungsleger) wurde nicht eingegeben."
                        Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", pfeldname, pv_expl)
                        status_fehler_show(pv_expl, True)
                        f.TabControl0.SelectedIndex = 3
                        pc.Focus()
                        pc.BackColor = vfokus_backcolor
                        Exit Function
                    End If

                    If Len(pc.Text) <> 4 Then
                        pv_expl = "Die PLZ (Rechnungsleger) ist ungültig (nicht 4-stellig)."
                        Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", pfeldname, pv_expl)
                        status_fehler_show(pv_expl, True)
                        f.TabControl0.SelectedIndex = 3
                        pc.Focus()
                        pc.BackColor = vfokus_backcolor
                        Exit Function
                    End If
                    If Not IsNumeric(pc.Text) Then
                        pv_expl = "Die PLZ (Rechnungsleger) ist ungültig (nicht numerisch)."
                        Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", pfeldname, pv_expl)
                        status_fehler_show(pv_expl, True)
                        f.TabControl0.SelectedIndex = 3
                        pc.Focus()
                        pc.BackColor = vfokus_backcolor
                        Exit Function
                    End If

                    pfeldname = "Biller_Town"
                    pc = find_control(pfeldname)
                    If Len(pc.Text) = 0 Then
                        pv_expl = "Der Ort (Rechnungsleger) wurde nicht eingegeben."
                        Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", pfeldname, pv_expl)
                        status_fehler_show(pv_expl, True)
                        f.TabControl0.SelectedIndex = 3
                        pc.Focus()
                        pc.BackColor = vfokus_backcolor
                        Exit Function
                    End If

                    pfeldname = "Biller_Email"
                    pc = find_control(pfeldname)
                    ' Unlike the recipient's, the biller email is mandatory. Its contents are
                    ' split and validated the same way, with the trailing ";" added so the final
                    ' empty element is skipped.
                    If Len(pc.Text) = 0 Then
                        pv_expl = "Die eMail-Adresse (Rechnungsleger) wurde nicht eingegeben."
                        Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", pfeldname, pv_expl)
                        status_fehler_show(pv_expl, True)
                        f.TabControl0.SelectedIndex = 3
                        pc.Focus()
                        pc.BackColor = vfokus_backcolor
                        Exit Function
                    Else
                        Dim pText As String = pc.Text
                        If Right(pText, 1) <> ";" Then pText = pText & ";"

                        Dim ar() As String = Split(pText, ";")

                        For i = 0 To UBound(ar) - 1
                            If Not Class_h_internet.email_gültig(ar(i), False) Then
                                pv_expl = "Der eMail-Adresse (Rechnungsleger) ist ungültig."
                                Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", pfeldname, pv_expl)
                                status_fehler_show(pv_expl, True)
                                f.TabControl0.SelectedIndex = 3
                                pc.Focus()
                                pc.BackColor = vfokus_backcolor
                                Exit Function
                            End If
                        Next
                    End If

                    pfeldname = "InvoiceRecipientsBillerID"
                    pc = find_control(pfeldname)
                    ' The supplier or creditor number (InvoiceRecipientsBillerID) must be present;
                    ' no format is checked.
                    If Len(pc.Text) = 0 Then
                        pv_expl = "Die Lieferantennummer / Kreditorennummer wurde nicht eingegeben."
                        Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", pfeldname, pv_expl)
                        status_fehler_show(pv_expl, True)
                        f.TabControl0.SelectedIndex = 3
                        pc.Focus()
                        pc.BackColor = vfokus_backcolor
                        Exit Function
                    End If

                    pfeldname = "Biller_VATIdentificationNumber"
                    pc = find_control(pfeldname)
                    ' The biller VAT number is mandatory and must also pass eRechnung_UID. An
                    ' empty return value is the failure signal, and pError supplies the message
                    ' shown.
                    If Len(pc.Text) = 0 Then
                        pv_expl = "Die UID-Nummer wurde nicht eingegeben."
                        Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", pfeldname, pv_expl)
                        status_fehler_show(pv_expl, True)
                        f.TabControl0.SelectedIndex = 3
                        pc.Focus()
                        pc.BackColor = vfokus_backcolor
                        Exit Function
                    Else
                        If eRechnung_UID(pc.Text, pError) = "" Then
                            pv_expl = pError
                            Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", pfeldname, pv_expl)
                            status_fehler_show(pv_expl, True)
                            f.TabControl0.SelectedIndex = 3
                            pc.Focus()
                            pc.BackColor = vfokus_backcolor
                            Exit Function
                        End If
                    End If

                    'neu für Bank

                    pfeldname = "IBAN"
                    pc = find_control(pfeldname)
                    ' IBAN and BIC are both mandatory. Each is then validated by cl_al, whose
                    ' Boolean result decides the outcome and whose pError text becomes the shown
                    ' message.
                    If Len(pc.Text) = 0 Then
                        pv_expl = "Die IBAN (Bankverbindung) wurde nicht eingegeben."
                        Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", pfeldname, pv_expl)
                        status_fehler_show(pv_expl, True)
                        f.TabControl0.SelectedIndex = 3
                        pc.Focus()
                        pc.BackColor = vfokus_backcolor
                        Exit Function
                    Else
                        If Not cl_al.bank_iban(pc.Text, pError) Then
                            pv_expl = pError
                            Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", pfeldname, pv_expl)
                            status_fehler_show(pv_expl, True)
                            f.TabControl0.SelectedIndex = 3
                            pc.Focus()
                            pc.BackColor = vfokus_backcolor
                            Exit Function
                        End If
                    End If

                    pfeldname = "BIC"
                    pc = find_control(pfeldname)
                    If Len(pc.Text) = 0 Then
                        pv_expl = "Die BIC (Bankverbindung) wurde nicht eingegeben."
                        Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", pfeldname, pv_expl)
                        status_fehler_show(pv_expl, True)
                        f.TabControl0.SelectedIndex = 3
                        pc.Focus()
                        pc.BackColor = vfokus_backcolor
                        Exit Function
                    Else
                        ' The BIC is checked the same way as the IBAN, after its presence check.
                        If Not cl_al.bank_bic(pc.Text, pError) Then
                            pv_expl = pError
                            Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", pfeldname, pv_expl)
                            status_fehler_show(pv_expl, True)
                            f.TabControl0.SelectedIndex = 3
                            pc.Focus()
                            pc.BackColor = vfokus_backcolor
                            Exit Function
                        End If
                    End If


                    '---------------------------------
                    'Test von Positionen

                    Dim spFeld As String

                    '        <pc:ListLineItem>
                    '           <pc:LineItemID>1</pc:LineItemID>
                    '          <pc:Quantity>2.0</pc:Quantity>
                    '         <pc:UnitOfMeasurment>kg</pc:UnitOfMeasurment>
                    '        <pc:ProductName>Druckerpapier</pc:ProductName>
                    '       <pc:LineItemDescription></pc:LineItemDescription>
                    '      <pc:UnitPrice>3.49</pc:UnitPrice>
                    '     <pc:VATRate>19</pc:VATRate>
                    '    <pc:LineItemAmount>6.98</pc:LineItemAmount>
                    '   <pc:TotalLineItemAmount>0.00</pc:TotalLineItemAmount>
                    '  </pc:ListLineItem>

                    If dt_eRechnung_detail.Rows.Count = 0 Then
                        ' An invoice with no stored line items cannot be written or sent. Line
                        ' items are rows, not controls, so only tab 2 is selected and nothing is
                        ' focused.
                        pv_expl = "Die eRechnung enthält keine Positionen."
                        Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", "eRechnung_detail", pv_expl)
                        status_fehler_show(pv_expl, True)
                        f.TabControl0.SelectedIndex = 2
                        Exit Function
                    Else
                        ' Rows are checked in table order, and messages number them from 1, so row
                        ' index 0 is reported as position 1.
                        For i = 0 To dt_eRechnung_detail.Rows.Count - 1

                            spFeld = "Quantity"
                            ' nz substitutes 0 for a null value, so a missing quantity and a
                            ' quantity of zero are rejected alike. The same applies to the unit
                            ' price and the line amount.
                            If class_h_db.nz(dt_eRechnung_detail, i, spFeld, 0) = 0 Then
                                pv_expl = "Bei der Positionen " & i + 1 & "' wurde keine Anzahl eingegeben."
                                Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", "eRechnung_detail", pv_expl)
                                status_fehler_show(pv_expl, True)
                                f.TabControl0.SelectedIndex = 2
                                Exit Function
                            End If

                            spFeld = "UnitPrice"
                            If class_h_db.nz(dt_eRechnung_detail, i, spFeld, 0) = 0 Then
                                pv_expl = "Bei der Positionen " & i + 1 & "' wurde kein Einzelpreis eingegeben."
                                Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", "eRechnung_detail", pv_expl)
                                status_fehler_show(pv_expl, True)
                                f.TabControl0.SelectedIndex = 2
                                Exit Function
                            End If

                            spFeld = "LineItemAmount"
                            If class_h_db.nz(dt_eRechnung_detail, i, spFeld, 0) = 0 Then
                                pv_expl = "Bei der Positionen " & i + 1 & "' wurde kein Gesamtpreis eingegeben."
                                Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", "eRechnung_detail", pv_expl)
                                status_fehler_show(pv_expl, True)
                                f.TabControl0.SelectedIndex = 2
                                Exit Function
                            End If

                            spFeld = "VATRate"
                            ' For the VAT rate, a null value becomes "" and is rejected. A rate of
                            ' 0 is allowed here because the check is against "" and not against 0.
                            If CStr(class_h_db.nz(dt_eRechnung_detail, i, spFeld, "")) = "" Then
                                pv_expl = "Bei der Positionen " & i + 1 & "' wurde UST-Prozentsatz eingegeben."
                                Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", "eRechnung_detail", pv_expl)
                                status_fehler_show(pv_expl, True)
                                f.TabControl0.SelectedIndex = 2
                                Exit Function
                            End If

                            ' The rate must lie between 0 and 40 inclusive. With Option Strict Off
                            ' the cell is compared late-bound, so 20 passes, 40 passes, and 41 or
                            ' -1 fail.
                            If dt_eRechnung_detail.Rows(i).Item(spFeld) < 0 Or dt_eRechnung_detail.Rows(i).Item(spFeld) > 40 Then
                                pv_expl = "Bei der Positionen " & i + 1 & "' wurde ein ungültiger UST-Prozentsatz eingegeben."
                                Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", "eRechnung_detail", pv_expl)
                                status_fehler_show(pv_expl, True)
                                f.TabControl0.SelectedIndex = 2
                                Exit Function
                            End If


                        Next
                    End If

            End Select

            ' Reached only when no check above exited, so this is the sole path to a True result.
            pErrOut = True

        Catch ex As Exception
            ' Unexpected exceptions, such as a failed conversion or a missing control, are logged
            ' with the call kind in the field position and shown. The method then returns False.
            Dim pv_expl = "Beim Prüfen ist ein Fehler aufgetreten (" & Err.Description & ")."
            Class_h_log.write_log(True, vlog_file, vlog_table, True, "check_eRechnung", xaufruf, pv_expl)
            status_fehler_show(pv_expl, True)

        End Try

        ' Returns pErrOut, which is True only when every check passed. The Exit Function paths
        ' never reach this line.
        Return pErrOut

    End Function

End Class
