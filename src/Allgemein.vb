' Startup module for a Windows Forms invoice program. It keeps program-wide settings, database
' connection values, log switches and the form instances in public module variables. main runs
' four stages in a fixed order. start_01 enforces a single instance, finds the ini file and
' database, and checks that the database can be reached. start_05 updates the tables, then reads
' the special mode and output folder from the settings table. start_08 sets tooltips and,
' optionally, Excel. start_10 parses command-line switches and may send an XML file without
' showing the window, otherwise it runs the main form. Each later stage reads globals filled by
' earlier ones, so the order matters.
Imports eRechnung.Class_h
Imports eRechnung.class_h_file
Imports eRechnung.class_h_db
Imports eRechnung.Class_h_environment
Imports eRechnung.Class_h_log
Imports eRechnung.Controls_Handler
Imports eRechnung.Class_eRechnung
Imports eRechnung.Update

''' <summary>
''' Public members of a module are reachable project-wide without qualification, so other classes
''' read and write these variables directly. All of this state lives for the whole process.
''' </summary>
Module Allgemein
    '---------------------------------------------------------------------------------------------------------------------------------------------
    'Globale Variable 
    '---------------------------------------------------------------------------------------------------------------------------------------------
    Public dt As New DataTable
    Public cl_al As New Class_Allgemein
    Public cl_h As New Class_h
    Public vcaption As String                       'ist Titel der Message Box
    Public vversion As String = ""
    Public xtext_fehler As String = ""
    Public vcopy As Boolean = False
    Public vreadonly As Boolean = True
    Public vedit As Boolean = False
    ''' <summary>
    ''' Set by the -s switch in start_10. While it is set, the process exit code starts at 100, and
    ''' start_10 sets it back to 0 on the paths that end the run early after a send attempt.
    ''' </summary>
    Public vsilent As Boolean = False
    Public voffset_schatten As Integer

    'Commandline-Argument < 0 ------------------------------------
    Public vargument_ID As Long = 0
    ''' <summary>
    ''' File path taken from -xml=. It keeps its original letter case, unlike the -id value, which
    ''' is lowercased before conversion.
    ''' </summary>
    Public vargument_XML As String = ""
    ''' <summary>
    ''' Set by -send, but start_10 clears it again when no special mode is active, so a batch send
    ''' needs both.
    ''' </summary>
    Public vargument_send As Boolean = False
    Public vhttp_timeout As Integer = 900000            ' = 15min

    'Objekte für den Zugriff mittels Events -------------------
    Public f As New start
    Public f_detail As New Detail
    Public f_neu As New eRechnung_neu
    Public vTab_SelectedIndex As Integer = 0
    Public vtimer_import_start_seconds As Integer = 10

    Public vfokus_backcolor As Color = Color.LemonChiffon
    '---------------------------------------------------------------------------------------------------------------------------------------------
    'log-Datei
    '---------------------------------------------------------------------------------------------------------------------------------------------
    Public vlog_eventlog As Boolean
    Public vlog_file As Boolean
    Public vlog_table As Boolean
    ''' <summary>
    ''' main builds this from the program directory, the executable name without extension, and
    ''' ".log".
    ''' </summary>
    Public vlog_file_name As String
    Public dt_log As DataTable
    Public dt_eRechnung As DataTable
    Public dt_eRechnung_detail As DataTable

    '---------------------------------------------------------------------------------------------------------------------------------------------
    'Verzeichnisdaten
    '---------------------------------------------------------------------------------------------------------------------------------------------
    Public dt_einstellungen As DataTable
    Public vini_datei As String
    ''' <summary>
    ''' start_01 sets this to the program directory when no ini file exists, and always leaves it
    ''' ending in a backslash so file names can be appended directly.
    ''' </summary>
    Public vverzeichnis As String
    ''' <summary>
    ''' Starts as vverzeichnis and is replaced by the output_path setting only when that directory
    ''' exists.
    ''' </summary>
    Public voutput_path As String
    ''' <summary>
    ''' Either empty or one of the six lowercase names accepted in start_05. It gates -send, the XML
    ''' batch run and the "institut" behaviour in start_10.
    ''' </summary>
    Public vspecialversion As String
    '---------------------------------------------------------------------------------------------------------------------------------------------
    'Datenbank
    '---------------------------------------------------------------------------------------------------------------------------------------------
    Public v_db_typ As Integer                          '1=Access,  2=MS SQL   
    Public v_db_server As String                        'SQL-Server (ohne Instanznamen)
    Public v_db_name As String                          'aktuelle SQL- oder Access-Datenbank
    Public v_db_user As String = ""
    Public v_db_pwd As String = ""

    '---------------------------------------------------------------------------------------------------------------------------------------------
    'MS Excel-Variable für gesamtes Programm (11.07.2017)
    '---------------------------------------------------------------------------------------------------------------------------------------------
    Public vexcel_use As Boolean                            'Wird MS Excel im Programm verwendet?

    ' '1.) eine global Variable definieren  : = CreateObject("Excel.application")
    Public excelworksheet As Object
    '---------------------------------------------------------------------------------------------------------------------------------------------


    Sub main()
        ' Fixed values are set before any stage runs, because message boxes and log calls in the
        ' stages use the caption and version, and start_01 branches on v_db_typ.
        vversion = "0.07"
        vcaption = "eRechnung"
        v_db_typ = 1
        '---------------------------------------------------------------------------------------------------------------------------------------------
        'Excel nicht verwenden
        '---------------------------------------------------------------------------------------------------------------------------------------------
        vexcel_use = False
        '---------------------------------------------------------------------------------------------------------------------------------------------
        'log-Datei das EXE-Programm schreiben
        '---------------------------------------------------------------------------------------------------------------------------------------------
        'Set the application's logging level here:
        vlog_eventlog = False
        ' Only file logging is enabled. The log file sits next to the executable, for example a
        ' program named eRechnung.exe logs to eRechnung.log in the program directory.
        vlog_file = True
        vlog_table = False
        vlog_file_name = programm_verzeichnis() & filename_without_extension_get(programm_datei()) & ".log"


        ' Visual styles must be enabled before the first window or message box is created, which
        ' is why this comes before the stages.
        Application.EnableVisualStyles()

        ' Each stage returns False after it has already told the user why, so main only has to
        ' call Application.Exit and return. No form is ever run in that case.
        If Not start_01() Then
            Application.Exit()
            Exit Sub
        End If

        If Not start_05() Then
            Application.Exit()
            Exit Sub
        End If

        If Not start_08() Then
            Application.Exit()
            Exit Sub
        End If

        ' start_10 ends in Application.Run, so main returns only after the main form closes or
        ' after an early batch exit.
        start_10()

    End Sub

    ''' <summary>
    ''' Starts as False and is set to True only at the end. Each failed check shows a message box
    ''' and leaves through Exit Function with the False result.
    ''' </summary>
    Function start_01() As Boolean
        start_01 = False
        Dim pv As String = programm_verzeichnis()
        '---------------------------------------------------------------------------------------------------------------------------------------------
        'Programmversion 2x ausgeführt?
        '---------------------------------------------------------------------------------------------------------------------------------------------
        If Process_is_running(programm_datei) > 1 Then
            MsgBox("Das Programm läuft bereits.", MsgBoxStyle.OkOnly)
            Exit Function
        End If
        '---------------------------------------------------------------------------------------------------------------------------------------------
        'Parameter aus der ini-Datei einlesen
        '---------------------------------------------------------------------------------------------------------------------------------------------
        vini_datei = pv & programm_datei() & ".ini"
        ' With no ini file, the program directory becomes the working folder. The trailing
        ' backslash check that follows then ensures a path separator at the end.
        If class_h_file.exists(vini_datei) = False Then vverzeichnis = pv 'im Programmverzeichnis

        If Right(vverzeichnis, 1) <> "\" Then vverzeichnis &= "\"

        Select Case v_db_typ
                '---------------------------------------------------------------------------------------------------------------------------------------------
                'Access
                '---------------------------------------------------------------------------------------------------------------------------------------------
            Case 1
                ' The Access database is always the file beside the executable, named after the
                ' program with ".mdb". If that file does not exist, startup stops.
                v_db_name = pv & programm_datei() & ".mdb"
                If v_db_name = "" Then
                    MsgBox("In der Datei '" & filename_get(vini_datei) & "' ist keine Datenbank definiert (Datenbank= ...).", MsgBoxStyle.Critical, vcaption)
                    Exit Function
                Else
                    If Not class_h_file.exists(v_db_name) Then
                        MsgBox("Die Datei '" & v_db_name & "' wurde nicht gefunden.", MsgBoxStyle.Critical, vcaption)
                        Exit Function
                    End If
                End If
                '---------------------------------------------------------------------------------------------------------------------------------------------
                'SQL-Server
                '---------------------------------------------------------------------------------------------------------------------------------------------
            Case 2
                ' SQL-Server settings come from the ini file. Server and database name are
                ' required, while user and password may stay empty.
                v_db_server = ini_einlesen(vini_datei, "SQL_Server")
                v_db_name = ini_einlesen(vini_datei, "SQL_DB")
                v_db_user = ini_einlesen(vini_datei, "SQL_User")
                v_db_pwd = ini_einlesen(vini_datei, "SQL_pwd")
                If v_db_server = "" Then
                    MsgBox("In der Datei '" & filename_get(vini_datei) & "' ist kein SQL-Server definiert (SQL_Server= ...).", MsgBoxStyle.Critical, vcaption)
                    Exit Function
                End If
                If v_db_name = "" Then
                    MsgBox("In der Datei '" & filename_get(vini_datei) & "' ist keine SQL-Datenbank definiert (SQL_DB=...).", MsgBoxStyle.Critical, vcaption)
                    Exit Function
                End If
        End Select
        ' The database is opened and closed once as a reachability check. A failure is reported in
        ' a message box and stops startup.
        If v_db_typ > 0 Then
            If db_open() = False Then
                MsgBox("Auf die Datenbank '" & v_db_name & "' kann nicht zugegriffen werden (" & error_description & ").", MsgBoxStyle.Critical, vcaption)
                Exit Function
            End If
            ' The connection is closed again right away. This stage only proves the database can
            ' be reached; later code opens its own connections.
            db_close()
        End If
        start_01 = True
    End Function

    ''' <summary>
    ''' Loads the settings row, updates the tables, and derives the special mode and the output
    ''' folder. It fails only when the table update fails or reports an error. An invalid output
    ''' folder is reported but does not stop startup.
    ''' </summary>
    Function start_05() As Boolean
        start_05 = False
        Dim fehler As String
        Dim cl As New Class_eRechnung
        ' Cleared first so that an old message cannot end this stage. The database helpers and
        ' update_tables report problems through this variable.
        error_description = ""

        ' The whole settings table is read, and the stored schema version in row 0 is converted
        ' with CInt and handed to update_tables, which brings the tables up to date from that
        ' number.
        dt_einstellungen = db_to_dt("select * from einstellungen", False, vcaption)
        If update_tables(CInt(dt_einstellungen.Rows(0)("version"))) = False Then
            Exit Function
        End If
        ' Even when update_tables returns True, any error text it or db_to_dt left behind ends
        ' startup.
        If error_description <> "" Then
            Exit Function
        End If

        ' nz reads a column of row 0 and falls back to the given default, so a missing or null
        ' value counts as no special mode.
        Dim specialversion As String = nz(dt_einstellungen, 0, "specialversion", "")
        If specialversion <> "" Then
            ' The stored value is kept encrypted, so AES_Decrypt turns it back into text before
            ' the comparison below.
            specialversion = AES_Decrypt(specialversion, "<KEY>", "<SALT>", False, 1)
            ' Exactly six names are accepted. The match is case-sensitive because LCase is applied
            ' only after it, so a value that decrypts to "Institut" is rejected and logged.
            If specialversion = "institut" OrElse specialversion = "valvivel" OrElse specialversion = "dorvevex" OrElse specialversion = "ixnolio" OrElse specialversion = "garvodex" OrElse specialversion = "jalrano" Then
                vspecialversion = LCase(specialversion)
            Else
                vspecialversion = ""
                write_log(True, vlog_file, vlog_table, False, "start_05()", "Start", "specialversion ungültig")
            End If
        Else
            vspecialversion = ""
        End If
        ' This start line is written on every run, with an empty special mode shown as nothing
        ' after the colon.
        write_log(True, vlog_file, vlog_table, False, "start_05()", "Start", "Start Version " & vversion & ", specialversion: " & vspecialversion)
        Dim output_path As String = nz(dt_einstellungen, 0, "output_path", "")
        voutput_path = vverzeichnis 'Grundeinstellung Programmverzeichnis
        If output_path <> "" Then
            ' An existing folder gets a trailing backslash, so "C:\Export" becomes "C:\Export\". A
            ' folder that does not exist leaves voutput_path at the program folder.
            If class_h_directory.exists(output_path) Then
                If Right(output_path, 1) <> "\" Then output_path &= "\"
                voutput_path = output_path
            Else
                fehler = "Das in den Einstellungen definierte Verzeichnis '" & output_path & "' ist ungültig."
                write_log(True, vlog_file, vlog_table, True, "start_05()", "Einstellungen", fehler)

                ' The error appears in the status area and the log only. Startup still returns
                ' True.
                cl.status_fehler_show(fehler, True)
            End If
        End If

        start_05 = True
    End Function


    ''' <summary>
    ''' Attaches tooltips to the main form controls and, when enabled, starts Excel. Only an Excel
    ''' start failure makes it return False.
    ''' </summary>
    Function start_08() As Boolean
        start_08 = False

        '------------------------------------------------------------------------------------------------
        '  ToolTip
        '------------------------------------------------------------------------------------------------
        Dim ToolTip As New ToolTip()

        ' One ToolTip component serves every control. SetToolTip replaces earlier text for the
        ' same control, so setting OrderID a second time further down just writes the same text
        ' again.
        ToolTip.SetToolTip(f.xml_send_test_chb, "eRechnung als Test-Rechnung markieren. eRechnung wird nach Übertragung nicht weiterverarbeitet.")
        ToolTip.SetToolTip(f.xml_send_test_site_chb, "An Teste-Site senden (https://txm.portal.at/at.gv.bmf.erb.test/V2). eRechnung wird nach Übertragung nicht weiterverarbeitet.")
        ToolTip.SetToolTip(f.xml_send_clipboard_chb, "Nur den SOAP-Inhalt in die Zwischenablage kopieren. Es erfolgte keine Übertragung.")

        ToolTip.SetToolTip(f.bearbeiten_btn, "Bearbeiten")
        ToolTip.SetToolTip(f.InvoiceNumber, "Rechnungsnummer")
        ToolTip.SetToolTip(f.InvoiceDate, "Rechnungsdatum")
        ToolTip.SetToolTip(f.OrderID, "Auftragsreferenz")
        ToolTip.SetToolTip(f.xml_open_btn, "XML-Datei einlesen")

        ToolTip.SetToolTip(f.XML_Datei, "Name der XML-Datei")
        ToolTip.SetToolTip(f.xml_datei_show, "XML-Datei anzeigen")
        ToolTip.SetToolTip(f.XML_import, "XML-Datei Import-Datum")
        ToolTip.SetToolTip(f.response_DocumentID, "Document ID (Rückmeldung von Webservice)")
        ToolTip.SetToolTip(f.SOAP_send, "Zeitpunkt gesendet (XML-Datei)")
        ToolTip.SetToolTip(f.SOAP_send_response_btn, "Response anzeigen (Antwort des Webservices)")

        ToolTip.SetToolTip(f.XML_Created, "Zeitpunkt erstellt (XML-Datei)")
        ToolTip.SetToolTip(f.Recipient_Salutation, "Anrede (Rechnungsempfänger)")
        ToolTip.SetToolTip(f.Recipient_Name, "Name (Rechnungsempfänger)")
        ToolTip.SetToolTip(f.Recipient_Street, "Straße (Rechnungsempfänger)")
        ToolTip.SetToolTip(f.Recipient_ZIP, "PLZ (Rechnungsempfänger)")
        ToolTip.SetToolTip(f.Recipient_Town, "Ort (Rechnungsempfänger)")

        ToolTip.SetToolTip(f.Recipient_CountryCode, "Land (Rechnungsempfänger)")
        ToolTip.SetToolTip(f.Recipient_Contact, "Kontaktperson (Rechnungsempfänger)")
        ToolTip.SetToolTip(f.Recipient_Email, "eMail-Adresse (Rechnungsempfänger)")
        ToolTip.SetToolTip(f.Recipient_VATIdentificationNumber, "UID-Nummer (Rechnungsempfänger), ab € 10.000,-")
        ToolTip.SetToolTip(f.BillersInvoiceRecipientID, "Kundennummer des Rechnungsempfängers (optional)")

        ToolTip.SetToolTip(f.Invoice_Comment, "Bemerkung zur Rechnung (für den Rechnungsempfänger)")
        ToolTip.SetToolTip(f.Order_ReferenceDate, "Datum (Bestellung)")
        ToolTip.SetToolTip(f.OrderID, "Auftragsreferenz")
        ToolTip.SetToolTip(f.Order_Description, "Bestelltext (optional)")

        ToolTip.SetToolTip(f.Delivery_Salutation, "Anrede (Lieferung)")
        ToolTip.SetToolTip(f.Delivery_Name, "Name (Lieferung)")
        ToolTip.SetToolTip(f.Delivery_Street, "Straße (Lieferung)")
        ToolTip.SetToolTip(f.Delivery_ZIP, "PLZ (Lieferung)")
        ToolTip.SetToolTip(f.Delivery_Town, "Ort (Lieferung)")
        ToolTip.SetToolTip(f.Delivery_Contact, "Kontaktperson (Lieferung)")

        ToolTip.SetToolTip(f.Delivery_Date, "Datum der Lieferung")
        ToolTip.SetToolTip(f.Delivery_ToDate, "End-Datum der Lieferung (optional)")
        ToolTip.SetToolTip(f.Reduction_Amount, "Rabatt (Betrag, exkl. UST)")
        ToolTip.SetToolTip(f.Reduction_BaseAmount, "Summe exkl. UST")
        ToolTip.SetToolTip(f.TotalGrossAmount, "Rechnungsbetrag (inkl. UST)")
        ToolTip.SetToolTip(f.PaymentConditions_DueDate, "zahlbar bis (Datum)")

        ToolTip.SetToolTip(f.Discount_Percentage, "Skonto Prozent")
        ToolTip.SetToolTip(f.Discount_PaymentDate, "zahlbar bis bei Skonto (Datum)")
        ToolTip.SetToolTip(f.PaymentConditions_Comment, "Bemerkung zu Zahlungsbedingungen")
        ToolTip.SetToolTip(f.HeaderDescription, "Bemerkung für den Rechnungsempfänger vor den Positionen")
        ToolTip.SetToolTip(f.FooterDescription, "Bemerkung für den Rechnungsempfänger nach den Positionen")

        ToolTip.SetToolTip(f.Detail_add_btn, "Position hinzufügen")

        ToolTip.SetToolTip(f.ID_eRechnung_cbo, "Bestehende Rechnung anzeigen")
        ToolTip.SetToolTip(f.PDF_Datei, "PDF-Datei anhängen")
        ToolTip.SetToolTip(f.pdf_datei_btn, "PDF-Datei anhängen")
        ToolTip.SetToolTip(f.pdf_datei_show, "PDF-Datei anzeigen")
        ToolTip.SetToolTip(f.ID_eRechnung_clear_btn, "Rücksetzen (keine eRechnung anzeigen)")
        ToolTip.SetToolTip(f.ID_eRechnung_delete_btn, "eRechnung löschen")
        ToolTip.SetToolTip(f.ID_eRechnung_new_btn, "Neue eRechnung bzw. eRechnung kopieren")

        ToolTip.SetToolTip(f.Biller_Salutation, "Anrede (Rechnungsleger)")
        ToolTip.SetToolTip(f.Biller_Name, "Name (Rechnungsleger)")
        ToolTip.SetToolTip(f.Biller_Street, "Straße (Rechnungsleger)")
        ToolTip.SetToolTip(f.Biller_ZIP, "PLZ (Rechnungsleger)")
        ToolTip.SetToolTip(f.Biller_Town, "Ort (Rechnungsleger)")
        ToolTip.SetToolTip(f.Biller_Contact, "Kontaktperson (Rechnungsleger)")
        ToolTip.SetToolTip(f.Biller_Phone, "Telefonnummer (Rechnungsleger)")

        ToolTip.SetToolTip(f.Biller_Email, "eMail-Adresse (Rechnungsleger)")
        ToolTip.SetToolTip(f.InvoiceRecipientsBillerID, "Lieferantennummer/Kreditorennummer")
        ToolTip.SetToolTip(f.Biller_VATIdentificationNumber, "UID-Nummer (Rechnungsleger)")
        ToolTip.SetToolTip(f.IBAN, "IBAN (Rechnungsleger)")
        ToolTip.SetToolTip(f.BIC, "BIC (Rechnungsleger)")
        ToolTip.SetToolTip(f.BankAccountOwner, "Name des Kontoinhabers (Rechnungsleger)")
        ToolTip.SetToolTip(f.PaymentReference, "Zahlungsreferenz, Kundendaten (Telebanking)")
        ToolTip.SetToolTip(f.Invoice_DocumentType, "Typ (Rechnung, Gutschrift, Teilrechnung, Endabrechnung, Vorauszahlung")

        ToolTip.SetToolTip(f.Invoice_Currency, "Währung (EUR)")
        ToolTip.SetToolTip(f.Invoice_Language, "Sprache (ger)")
        ToolTip.SetToolTip(f.Invoice_GeneratingSystem, "Name des Ersteller-Programms")
        ToolTip.SetToolTip(f.ebInterface_Version, "Version ebInterface")
        ToolTip.SetToolTip(f.ID_RE, "ID (Rechnung von externen Programm)")

        ToolTip.SetToolTip(f.Invoice_IsDuplicate, "Duplikat")
        ToolTip.SetToolTip(f.Invoice_ManualProcessing, "Manuelle Überprüfung durch Rechnungsempfänger")

        ' The e_ controls belong to the settings page. Their texts mirror the invoice fields, but
        ' the payment terms are given in days there rather than as dates.
        ToolTip.SetToolTip(f.e_save, "Einstellungen speichern")
        ToolTip.SetToolTip(f.e_specialversion, "Specialversion")
        ToolTip.SetToolTip(f.e_output_path, "Verzeichnis, {leer} für aktuelles Verzeichnis")
        ToolTip.SetToolTip(f.e_output_path_btn, "Verzeichnis wählen")
        ToolTip.SetToolTip(f.e_SOAP_user, "Benutzername (Webservice)")
        ToolTip.SetToolTip(f.e_SOAP_pwd, "Kennwort (Webservice)")
        ToolTip.SetToolTip(f.e_SOAP_AdditionalResponseEmail, "zus. eMail-Adresse (Antwort Webservice)")
        ToolTip.SetToolTip(f.e_SOAP_success_move_directory, "bei erfolgreicher Übertragung XML-Datei in dieses Verzeichnis verschieben (fixes oder relatives Verzeichnis)")
        ToolTip.SetToolTip(f.e_SOAP_mail_recipient, "eMail-Adresse (Status Mail)")
        ToolTip.SetToolTip(f.e_SOAP_mail_outlook, "Status Mail nach Senden (via Outlook)")
        ToolTip.SetToolTip(f.e_send_test, "Test-Modus (Echt-Übertragung deaktiviert)")
        ToolTip.SetToolTip(f.e_SOAP_success_show_response, "Auch bei erfolgreicher Übertragung Antwort des Webservices anzeigen")

        ToolTip.SetToolTip(f.e_Biller_Name, "Name (Rechnungsleger)")
        ToolTip.SetToolTip(f.e_Biller_Street, "Straße (Rechnungsleger)")
        ToolTip.SetToolTip(f.e_Biller_ZIP, "PLZ (Rechnungsleger)")
        ToolTip.SetToolTip(f.e_Biller_Town, "Ort (Rechnungsleger)")
        ToolTip.SetToolTip(f.e_Biller_Contact, "Kontaktperson (Rechnungsleger)")
        ToolTip.SetToolTip(f.e_Biller_Phone, "Telefonnummer (Rechnungsleger)")
        ToolTip.SetToolTip(f.e_Biller_Email, "eMail-Adresse (Rechnungsleger)")
        ToolTip.SetToolTip(f.e_InvoiceRecipientsBillerID, "Lieferantennummer/Kreditorennummer")
        ToolTip.SetToolTip(f.e_Biller_VATIdentificationNumber, "UID-Nummer (Rechnungsleger)")
        ToolTip.SetToolTip(f.e_IBAN, "IBAN (Rechnungsleger)")
        ToolTip.SetToolTip(f.e_BIC, "BIC (Rechnungsleger)")
        ToolTip.SetToolTip(f.e_BankAccountOwner, "Name des Kontoinhabers (Rechnungsleger)")
        ToolTip.SetToolTip(f.e_PaymentConditions_Days, "zahlbar bis (Tage)")
        ToolTip.SetToolTip(f.e_Discount_Percentage, "Skonto Prozent")
        ToolTip.SetToolTip(f.e_Discount_Days, "zahlbar bis bei Skonto (Tage)")
        ToolTip.SetToolTip(f.e_HeaderDescription, "Bemerkung für den Rechnungsempfänger vor den Positionen")
        ToolTip.SetToolTip(f.e_FooterDescription, "Bemerkung für den Rechnungsempfänger nach den Positionen")

        '------------------------------------------------------------------------------------------------
        'MS Excel initialisieren
        ' https://www.wintotal.de/dynamisches-binden-wahl-zwischen-ibm-symphony-3-und-ms-excel/
        '------------------------------------------------------------------------------------------------
        If vexcel_use Then                          'Wird MS Excel im Programm verwendet?
            ' Excel is bound late through CreateObject, so no Excel reference is needed at build
            ' time. main sets vexcel_use to False, so this block is skipped under the current
            ' settings.
            Try
                excelworksheet = CreateObject("Excel.application")
            Catch ex As Exception
                xtext_fehler = "MS Excel kann nicht initialisiert werden (" & Err.Description & ")."
                MsgBox(xtext_fehler, MsgBoxStyle.Critical, vcaption)
                ' Reset so that other code can tell by Nothing that no Excel instance is
                ' available.
                excelworksheet = Nothing
                Exit Function
            End Try
        End If

        start_08 = True
    End Function


    ''' <summary>
    ''' Fills the form, reads the command line and, in special mode, can read and send an XML file.
    ''' It ends the process early with exit code 0 on some batch paths; otherwise it shows the main
    ''' form.
    ''' </summary>
    Sub start_10()
        f.Text = vcaption
        f.Label_version.Text = vversion

        error_description = ""
        Dim cl As New Class_eRechnung
        ' Fills the record combo box. A load error is shown in the status area but does not stop
        ' startup.
        cl.combo_id_rechnung_fill(True)
        If error_description <> "" Then
            cl.status_fehler_show(error_description, True)
        End If
        '-----------------------------------------------------------------------------------------------------------------------------------------
        'Argument analysieren
        '   -id=<Datensatz-ID>
        '   -xml=<xml-Datei>
        '   -send = im Batch gesendet
        '   z.B.:   ERechnung.exe -id=10 
        '           ERechnung.exe -send -xml="datei"
        '-----------------------------------------------------------------------------------------------------------------------------------------
        Dim vargument_eRechnung As Long
        vargument_eRechnung = 0
        Dim wort As String = ""
        Dim substring As String = ""
        Dim x As Integer
        ' The first two characters, lowercased, choose the branch, and a longer prefix is checked
        ' inside it. For example, "-id=10" leaves "=10" after three characters, the "=" is
        ' dropped, and CInt gives 10. "-id10" gives the same result.
        If My.Application.CommandLineArgs.Count > 0 Then
            For x = 0 To My.Application.CommandLineArgs.Count - 1
                substring = LCase(Left(My.Application.CommandLineArgs(x).ToString, 2))
                Select Case substring
                        '---------------------------------------------------------------------------------------------------------------------------
                        'Argument -id=<value>
                        '---------------------------------------------------------------------------------------------------------------------------
                    Case "-i"
                        If LCase(Left(My.Application.CommandLineArgs(x).ToString, 3)) = "-id" Then
                            wort = LCase(Mid(My.Application.CommandLineArgs(x).ToString, 4))
                            If Left(wort, 1) = "=" Then wort = Mid(wort, 2)
                            ' A non-numeric value throws inside CInt and is caught, so
                            ' vargument_ID keeps its earlier value, which is 0 unless an earlier
                            ' -id was parsed.
                            Try
                                vargument_ID = CInt(wort)
                            Catch ex As Exception
                                vargument_eRechnung = 0
                            End Try
                        End If
                        '---------------------------------------------------------------------------------------------------------------------------
                        'Argument -xml=<value>
                        '---------------------------------------------------------------------------------------------------------------------------
                    Case "-x"
                        If LCase(Left(My.Application.CommandLineArgs(x).ToString, 4)) = "-xml" Then
                            ' Windows command-line parsing removes the quotes, so -xml="C:\a
                            ' b.xml" arrives as a single argument. After the optional "=", the
                            ' rest is used unchanged as the path.
                            wort = Mid(My.Application.CommandLineArgs(x).ToString, 5)
                            If Left(wort, 1) = "=" Then wort = Mid(wort, 2)
                            Try
                                vargument_XML = wort
                                write_log(True, vlog_file, vlog_table, False, "start_10()", "Commandline-Argument -xml", vargument_XML)
                            Catch ex As Exception
                                vargument_XML = ""
                            End Try
                        End If
                        '---------------------------------------------------------------------------------------------------------------------------
                        'Argument -s
                        '---------------------------------------------------------------------------------------------------------------------------
                    Case "-s"
                        ' Only an argument starting with "-send" turns sending on. A bare "-s"
                        ' means silent, and any other "-s..." argument is ignored.
                        If LCase(Left(My.Application.CommandLineArgs(x).ToString, 5)) = "-send" Then
                            vargument_send = True
                            If vspecialversion = "" Then
                                write_log(True, vlog_file, vlog_table, True, "start_10()", "Commandline-Argument -send", "Ungültige specialversion = ''")
                                vargument_send = False
                            Else
                                write_log(True, vlog_file, vlog_table, False, "start_10()", "Commandline-Argument -send", "specialversion = ''")
                            End If
                        ElseIf Trim(My.Application.CommandLineArgs(x)) = "-s" Then
                            write_log(True, vlog_file, vlog_table, False, "start_10()", "Commandline-Argument -s", "Silent")
                            vsilent = True
                        End If
                End Select
            Next
        End If

        ' A requested ID preselects that record in the combo box, shows it, and selects the
        ' create-and-send option.
        If vargument_ID = 0 Then
        Else
            f.ID_eRechnung_cbo.SelectedValue = vargument_ID
            cl.eRechnung_show(f.ID_eRechnung_cbo.SelectedValue)
            f.xml_create_send_rb.Checked = True
        End If

        cl.view()
        Dim special As String = LCase(vspecialversion)
        ' In "institut" mode without an XML argument, editing is disabled and the autostart timer
        ' is enabled.
        If special = "institut" Then
            If vargument_XML = "" Then
                f.bearbeiten_btn.Enabled = False
                f.Timer_autostart.Enabled = True
            End If
        End If
        If vargument_eRechnung <> 0 Then f.Timer_autostart.Enabled = True
        '-----------------------------------------------------------------------------------------------------------------------------------------

        If cl.small_font() Then         'kleine Monitorauflösung
            Dim fnt1 As New Font("Verdana", 7, FontStyle.Regular)
            Dim fnt8 As New Font("Verdana", 8, FontStyle.Bold)
            f.pdf_datei_lbl.Font = fnt1
            f.xml_send_clipboard_chb.Font = fnt1
            f.xml_send_test_chb.Font = fnt1
            f.e_save.Font = fnt8
            f.Invoice_IsDuplicate.Font = fnt1
            f.Invoice_ManualProcessing.Font = fnt1
            f.xml_create_rb.Font = fnt8
            f.xml_send_rb.Font = fnt8
            f.xml_create_send_rb.Font = fnt8
            f.xml_create_btn.Font = fnt8
        End If

        ' The controls start read-only, and handlers are attached only after all values above are
        ' set, so filling the form does not fire change events.
        controls_readonly(True)
        cl.Controls_addHandler()

        Try
            ' Any exception here, for example a null or missing send_test column, is ignored and
            ' the check box keeps its designer state.
            If dt_einstellungen.Rows(0)("send_test") = True Then
                f.xml_send_test_chb.Checked = True
            End If
        Catch ex As Exception

        End Try

        ' In silent mode, 100 is the exit code unless a batch path below sets 0 and ends the run.
        If vsilent Then
            Environment.ExitCode = 100
        End If
        ' The XML batch run needs both a special mode and an XML argument. A successful send in
        ' silent mode exits with 0. A failed send also exits with 0 regardless of silent mode. A
        ' successful send without silent mode, or a failed read, falls through and shows the form.
        If vspecialversion = "" OrElse vargument_XML = "" Then
        Else
            If cl.xml_read(vargument_XML) Then
                If vargument_send Then
                    If cl.xml_send(vargument_XML, f.ID_eRechnung_cbo.SelectedValue) Then
                        If vsilent Then
                            Environment.ExitCode = 0
                            Application.Exit()
                            Exit Sub
                        End If
                    Else
                        Environment.ExitCode = 0
                        Application.Exit()        'kein Fehler
                        Exit Sub
                    End If
                End If
            End If
            cl.view()
        End If
        ' The ID batch run sends the file named in XML_Datei, which eRechnung_show filled when the
        ' record was preselected. It ends the process only when the send succeeds in silent mode;
        ' otherwise the form is shown.
        If vspecialversion = "" Then
        Else
            If vargument_ID = 0 Then
            Else
                If vargument_send Then
                    f.xml_send_rb.Checked = True
                    If cl.xml_send(f.XML_Datei.Text, vargument_ID) Then
                        If vsilent Then
                            Environment.ExitCode = 0
                            Application.Exit()
                            Exit Sub
                        End If
                    End If
                End If
            End If
        End If

        Try
            ' Application.Run shows f and blocks in the message loop until the form closes. An
            ' exception escaping the loop is shown as a message box.
            Application.Run(f)
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try


    End Sub

End Module
