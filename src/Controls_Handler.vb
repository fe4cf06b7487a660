''' <summary>
''' Shared event handlers and read-only switches for the text boxes on the main form f and the
''' detail form f_detail. The KeyPress handlers route by the sender's Name: fixed fields swallow
''' every key, and date, ZIP and amount fields accept only digits, comma, period, delete and
''' backspace. Accepted edits reveal the save button and its caption. The global vreadonly decides
''' whether editing is allowed, and controls_readonly and controls_Detail_readonly set
''' TextBox.ReadOnly to match while keeping some fields locked at all times. Controls named with the
''' "e_" prefix bypass this logic and only reveal e_save.
''' </summary>
Module Controls_Handler


  ''' <summary>
  ''' Any text change reveals e_save and its caption, whatever the sender is.
  ''' </summary>
  Public Sub einstellungen_txt_changed(sender As System.Object, e As System.EventArgs)

    f.e_save.Visible = True
    f.Speichern_text.Visible = True

  End Sub

  ''' <summary>
  ''' No keystroke is filtered here; every key press reveals e_save and its caption.
  ''' </summary>
  Public Sub einstellungen_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

    f.e_save.Visible = True
    f.Speichern_text.Visible = True

  End Sub

  Public Sub Handler_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

    ' This check runs before vreadonly is read, so "e_" controls stay editable and are never
    ' filtered, even in read-only mode.
    If Left(sender.name, 2) = "e_" Then
      f.e_save.Visible = True
      f.Speichern_text.Visible = True
      Exit Sub
    End If

    If vreadonly = True Then
      Try
        If Left(sender.name, 2) = "e_" Then
        Else
          ' In read-only mode every key except Chr(0) is swallowed, and no save button is shown.
          Select Case e.KeyChar
            Case Chr(0)
            Case Else
              e.Handled = True
          End Select
        End If
      Catch ex As Exception

      End Try


    End If

    If vreadonly = False Then
      Try
        Select Case sender.name
          ' Fixed fields swallow every key and leave the save controls hidden.
          Case "XML_import", "XML_Created", "TotalGrossAmount", "Recipient_CountryCode", "Delivery_CountryCode", "Biller_CountryCode", _
                 "Invoice_GeneratingSystem", "ebInterface_Version", "Invoice_Language", "Invoice_Currency", "Invoice_DocumentType"
            e.Handled = True
          Case "Recipient_ZIP", "InvoiceDate", "Delivery_Date", "Order_ReferenceDate", "Delivery_ZIP", "Biller_ZIP", "PaymentConditions_DueDate", _
            "Discount_Percentage", "Discount_PaymentDate"
            Select Case e.KeyChar
              ' Typing "5" into InvoiceDate shows Speichern_text and Speichern_btn, while typing
              ' "a" is swallowed. Only single keystrokes are checked, so pasted text and repeated
              ' separators are not rejected here.
              Case "1", "2", "3", "4", "5", "6", "7", "8", "9", "0", ",", "."
                f.Speichern_text.Visible = True
                f.Speichern_btn.Visible = True
              Case Chr(Keys.Delete), vbBack
                f.Speichern_text.Visible = True
                f.Speichern_btn.Visible = True
              Case Else
                e.Handled = True
            End Select
          Case Else
            f.Speichern_text.Visible = True
            f.Speichern_btn.Visible = True
        End Select
      Catch ex As Exception

      End Try

    End If

  End Sub

  ''' <summary>
  ''' TextChanged fires on any change to Text, including assignments from code. Nothing is filtered
  ''' here; fixed fields simply don't reveal the save controls, and in read-only mode nothing
  ''' happens.
  ''' </summary>
  Public Sub Handler_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)


    If Left(sender.name, 2) = "e_" Then
      f.e_save.Visible = True
      Exit Sub
    End If

    If vreadonly = False Then
      Try
        Select Case sender.name
          Case "XML_import", "XML_Created", "TotalGrossAmount", "Recipient_CountryCode", "Delivery_CountryCode", "Biller_CountryCode", _
                 "Invoice_GeneratingSystem", "ebInterface_Version", "Invoice_Language", "Invoice_Currency", "Invoice_DocumentType"
          Case Else
            f.Speichern_text.Visible = True
            f.Speichern_btn.Visible = True
        End Select
      Catch ex As Exception

      End Try
    End If

  End Sub
  ''' <summary>
  ''' An edit on the detail form shows save and hides delete, so both are never offered together for
  ''' unsaved changes. Changes to ID are ignored.
  ''' </summary>
  Public Sub Handler_Detail_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)


    If Left(sender.name, 2) = "e_" Then
      f.e_save.Visible = True
      Exit Sub
    End If

    If vreadonly = False Then
      Try
        If sender.name = "ID" Then
        Else
          f_detail.speichern_text.Visible = True
          f_detail.Speichern_btn.Visible = True
          f_detail.Delete_btn.Visible = False
          f_detail.Delete_text.Visible = False
        End If

      Catch ex As Exception

      End Try
    End If

  End Sub


  Public Sub Handler_Detail_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

    ' Unlike Handler_KeyPress, read-only mode here swallows every key, including Chr(0), and has
    ' no "e_" exemption.
    If vreadonly = True Then
      e.Handled = True
      Exit Sub
    End If


    If vreadonly = False Then
      Try
        Select Case sender.name
          Case "XML_import"
            e.Handled = True
          ' These fields use the same digit and separator filter as the main form, and an accepted
          ' key also hides the delete controls.
          Case "Quantity", "UnitPrice", "LineItemAmount", "VATRate", "Reduction_Amount"
            Select Case e.KeyChar
              Case "1", "2", "3", "4", "5", "6", "7", "8", "9", "0", ",", "."
                f_detail.speichern_text.Visible = True
                f_detail.Speichern_btn.Visible = True
                f_detail.Delete_btn.Visible = False
                f_detail.Delete_text.Visible = False
              Case Chr(Keys.Delete), vbBack
                f_detail.speichern_text.Visible = True
                f_detail.Speichern_btn.Visible = True
                f_detail.Delete_btn.Visible = False
                f_detail.Delete_text.Visible = False
              Case Else
                e.Handled = True
            End Select
          Case Else
            f_detail.speichern_text.Visible = True
            f_detail.Speichern_btn.Visible = True
            f_detail.Delete_btn.Visible = False
            f_detail.Delete_text.Visible = False
        End Select
      Catch ex As Exception

      End Try

    End If

  End Sub

  ''' <summary>
  ''' This path has no vreadonly check and never reveals save controls; it only filters keys. Keys
  ''' are blocked on Recipient_CountryCode and limited to numeric characters on InvoiceDate and
  ''' Recipient_ZIP.
  ''' </summary>
  Public Sub Handler_New_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

    Try
      Select Case sender.name
        Case "Recipient_CountryCode"
          e.Handled = True
        Case "InvoiceDate", "Recipient_ZIP"
          Select Case e.KeyChar
            Case "1", "2", "3", "4", "5", "6", "7", "8", "9", "0", ",", "."
            Case Chr(Keys.Delete), vbBack
            Case Else
              e.Handled = True
          End Select
        Case Else

      End Select
    Catch ex As Exception

    End Try

  End Sub

  Public Sub Handler_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Try
      ' For a sender that is not a TextBox, the cast throws and is swallowed, so that control
      ' keeps its colour.
      CType(sender, TextBox).BackColor = vfokus_backcolor
    Catch ex As Exception

    End Try

  End Sub
  Public Sub Handler_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Dim myTextBox As TextBox

    Try
      ' If the sender is not a TextBox, this assignment fails and myTextBox stays Nothing. The
      ' Name lookup below then throws inside the second Try and is silently ignored.
      myTextBox = sender
      myTextBox.BackColor = Color.White
    Catch ex As Exception

    End Try

    'Sonderfunktion

    Dim pErechnung As New Class_eRechnung

    Try
      ' An empty or non-numeric ID makes CInt throw, which skips the discount update without any
      ' message.
      Dim pid As Long = CInt(f.ID.Text)
      Select Case myTextBox.Name
        Case "Reduction_Amount"
          ' An empty box leaves the stored Reduction_Amount unchanged.
          If Len(myTextBox.Text) > 0 Then
            ' A result of -1 from ust_prozentsatz aborts before any database write, and the typed
            ' value stays in the box.
            If pErechnung.ust_prozentsatz(pid) = -1 Then
              pErechnung.status_fehler_show("Rabatt ist bei unterschiedlichen UST-Prozentsätzen nicht möglich.", True)
              Exit Sub
            End If

            ' The value is read from f.Reduction_Amount, not from myTextBox, and sql_zahl formats
            ' it with 2 decimals. db_execute reports failure through the global error_description,
            ' not through an exception.
            db_execute("UPDATE eRechnung set Reduction_Amount = " & sql_zahl(f.Reduction_Amount.Text, 2) & " WHERE ID=" & CInt(f.ID.Text), False)
            If error_description <> "" Then
              Dim p_error_text As String = "Beim Aktualisieren des Rabattbetrages ist ein Fehler aufgetreten: " & error_description
              write_log(True, vlog_file, vlog_table, True, "eRechnung_betrag_aktualisieren(" & pid & ")", "db_execute", p_error_text)
              pErechnung.status_fehler_show(p_error_text, True)
              Exit Sub
            Else
              ' Totals are recalculated only after the update succeeded.
              pErechnung.eRechnung_betrag_aktualisieren(CInt(f.ID.Text), True)
            End If
          End If
        Case Else
      End Select
    Catch ex As Exception

    End Try

  End Sub

  ''' <summary>
  ''' GetNextControl with forward True, starting at the form, walks every control in tab order,
  ''' including children of containers. The type-name comparison matches TextBox exactly, so
  ''' subclasses are skipped.
  ''' </summary>
  Public Sub controls_readonly(ByVal xreadonly As Boolean)

    ' Für alle Objekte
    Dim t As Control = f.GetNextControl(f, True)
    Do While Not t Is Nothing
      Try
        Select Case t.GetType.Name

          Case "TextBox"
            Dim ptext As TextBox
            Try
              ptext = DirectCast(t, TextBox)

              ' "e_" text boxes keep their current ReadOnly state.
              If Left(ptext.Name, 2) = "e_" Then
              Else
                Select Case ptext.Name
                  ' These fields stay read-only whatever xreadonly is.
                  Case "SOAP_send", "SOAP_send_response", "XML_Datei", "XML_import", "XML_Created", "TotalGrossAmount", "Recipient_CountryCode", "Delivery_CountryCode", _
                  "Biller_CountryCode", "Invoice_GeneratingSystem", "ebInterface_Version", "Invoice_Language", "Invoice_Currency", "Invoice_DocumentType", "ID_RE", "response_DocumentID"
                    ptext.ReadOnly = True
                  Case Else
                    ptext.ReadOnly = xreadonly
                End Select

              End If

            Catch ex As Exception

            End Try

        End Select

      Catch ex As Exception

      End Try
      t = f.GetNextControl(t, True)
    Loop

  End Sub

  ''' <summary>
  ''' This mirrors controls_readonly for the detail form, but has no "e_" exemption. LineItemAmount
  ''' is always read-only, even though Handler_Detail_KeyPress lists it as a numeric field.
  ''' </summary>
  Public Sub controls_Detail_readonly(ByVal xreadonly As Boolean)

    ' Für alle Objekte
    Dim t As Control = f_detail.GetNextControl(f_detail, True)
    Do While Not t Is Nothing
      Try
        Select Case t.GetType.Name

          Case "TextBox"
            Dim ptext As TextBox
            Try
              ptext = DirectCast(t, TextBox)

              Select Case ptext.Name
                Case "LineItemAmount"
                  ptext.ReadOnly = True
                Case Else
                  ptext.ReadOnly = xreadonly
              End Select

            Catch ex As Exception

            End Try

        End Select

      Catch ex As Exception

      End Try
      t = f_detail.GetNextControl(t, True)
    Loop

  End Sub


End Module
