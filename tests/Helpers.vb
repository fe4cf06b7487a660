Imports System.IO
Imports System.Reflection
Imports Mono.Data.Sqlite

' Test helpers: a fresh database beside the program, the program run through Sub main with the
' test body inside its message loop, answers to its message boxes and file dialogs, and the
' desktop's opener replaced by a script that records what it is handed.
Public Module Helpers
    Public ReadOnly program_dir As String = Class_h.programm_verzeichnis().Replace("\", "/")
    Public ReadOnly db_file As String = program_dir & Class_h.programm_datei() & ".mdb"
    Public ReadOnly opened_file As String = program_dir & "opened.txt"
    Public ReadOnly store_dir As String = program_dir & "erb_store/"
    Public ReadOnly dialogs As New List(Of String)
    Private ReadOnly answers As New Queue(Of Object)

    Public Sub fresh_database()
        class_h_db.db_close()
        If File.Exists(db_file) Then File.Delete(db_file)
        db_sql(File.ReadAllText(program_dir & "eRechnung.sql"))
    End Sub

    ' Runs SQL on the database file directly; values are bound to the "?" in order.
    Public Function db_sql(ByVal xsql As String, ParamArray xvalues() As Object) As DataTable
        db_sql = New DataTable
        Using cn As New SqliteConnection("Data Source=" & db_file)
            cn.Open()
            Using cmd As SqliteCommand = cn.CreateCommand()
                cmd.CommandText = xsql
                For Each v In xvalues
                    cmd.Parameters.Add(New SqliteParameter() With {.Value = v})
                Next
                db_sql.Load(cmd.ExecuteReader())
            End Using
        End Using
    End Function

    ' A complete biller, bank and service account in the settings.
    Public Sub settings_complete(Optional ByVal xmail_outlook As Boolean = False)
        db_sql("UPDATE einstellungen SET Biller_Name=?, Biller_Street=?, Biller_ZIP=?, Biller_Town=?, Biller_CountryCode=?, Biller_Email=?, " &
               "Biller_VATIdentificationNumber=?, InvoiceRecipientsBillerID=?, IBAN=?, BIC=?, BankAccountOwner=?, PaymentConditions_Days=?, " &
               "Discount_Days=?, Discount_Percentage=?, SOAP_user=?, SOAP_pwd=?, SOAP_success_move_directory=?, SOAP_mail_outlook=?, SOAP_mail_recipient=?",
               "Muster GmbH", "Hauptstraße 1", "1010", "Wien", "AT", "office@muster.at", "ATU12345678", "4711",
               "AT611904300234573201", "BKAUATWW", "Muster GmbH", 30, 10, "2", "test", "geheim", "gesendet", xmail_outlook, "status@muster.at")
    End Sub

    ' An invoice of today with its line items (quantity, unit price, VAT rate), as the program
    ' stores them; returns its ID.
    Public Function invoice_add(ByVal xnumber As String, ParamArray xitems()() As Double) As Long
        settings_complete()
        invoice_add = CLng(db_sql("SELECT ifnull(max(ID), 0) + 1 FROM eRechnung").Rows(0)(0))
        db_sql("INSERT INTO eRechnung (ID, InvoiceNumber, InvoiceDate, Recipient_Name, Recipient_Street, Recipient_ZIP, Recipient_Town, Recipient_CountryCode, " &
               "Biller_Name, Biller_Street, Biller_ZIP, Biller_Town, Biller_Email, Biller_VATIdentificationNumber, InvoiceRecipientsBillerID, IBAN, BIC, " &
               "PaymentConditions_DueDate, Invoice_IsDuplicate, Invoice_ManualProcessing) VALUES (?,?,?,?,?,?,?,'AT','Muster GmbH','Hauptstraße 1','1010','Wien'," &
               "'office@muster.at','ATU12345678','4711','AT611904300234573201','BKAUATWW',?,0,0)",
               invoice_add, xnumber, Date.Today.ToString("yyyy-MM-dd 00:00:00"), "Kunde AG", "Ring 2", "8010", "Graz", Date.Today.AddDays(30).ToString("yyyy-MM-dd 00:00:00"))
        Dim xtotal As Double = 0
        For Each it In xitems
            db_sql("INSERT INTO eRechnung_detail (ID, ID_eRechnung, Description, Quantity, UnitPrice, VATRate, LineItemAmount) VALUES " &
                   "((SELECT ifnull(max(ID), 0) + 1 FROM eRechnung_detail), ?, 'Artikel', ?, ?, ?, ?)", invoice_add, it(0), it(1), it(2), it(0) * it(1))
            xtotal += it(0) * it(1) * (100 + it(2)) / 100
        Next
        db_sql("UPDATE eRechnung SET TotalGrossAmount = ? WHERE ID = ?", xtotal, invoice_add)
    End Function

    ' Queues the answers for the next message boxes (DialogResult) or file dialogs (a path).
    Public Sub answer(ParamArray xanswers() As Object)
        For Each a In xanswers
            answers.Enqueue(a)
        Next
    End Sub

    ' Answers an open message box or file dialog, noting the message box's caption and text.
    Private Sub dialog_tick(sender As Object, e As EventArgs)
        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not frm.Visible Then Continue For
            If frm.GetType.Name = "MessageBoxForm" Then
                Dim xtext As FieldInfo = frm.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                dialogs.Add(frm.Text & ": " & If(xtext Is Nothing, "", CStr(xtext.GetValue(frm))))
                frm.DialogResult = If(answers.Count > 0, CType(answers.Dequeue(), DialogResult), DialogResult.OK)
            ElseIf frm.GetType.Name = "DialogForm" AndAlso answers.Count > 0 AndAlso TypeOf answers.Peek() Is String Then
                Dim xcombo As ComboBox = all_controls(frm).OfType(Of ComboBox).First(Function(c) c.GetType Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown)
                xcombo.Text = CStr(answers.Dequeue())
                all_controls(frm).OfType(Of Button).First(Function(b) b.Text.Contains("Open") OrElse b.Text.Contains("ffnen")).PerformClick()
            End If
        Next
    End Sub

    Public Function all_controls(ByVal xparent As Control) As List(Of Control)
        all_controls = New List(Of Control)
        For Each c As Control In xparent.Controls
            all_controls.Add(c)
            all_controls.AddRange(Helpers.all_controls(c))
        Next
    End Function

    ' Runs an action with message boxes and file dialogs answered.
    Public Sub with_dialogs(ByVal xaction As Action)
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, AddressOf dialog_tick
        t.Start()
        Try
            xaction()
        Finally
            t.Stop()
            t.Dispose()
        End Try
    End Sub

    ' Starts the program as a user does, through Sub main with these command-line arguments, and
    ' runs the body in its message loop once the main window is shown; then closes the window.
    Public Sub run_program(ByVal xbody As Action, ParamArray xargs() As String)
        vreadonly = True : vedit = False : vsilent = False
        vargument_ID = 0 : vargument_XML = "" : vargument_send = False : vspecialversion = ""
        Environment.ExitCode = 0
        dialogs.Clear() : answers.Clear()
        f = New start : f_detail = New Detail : f_neu = New eRechnung_neu
        Dim app As Object = Type.GetType("eRechnung.My.MyProject, eRechnung").GetProperty("Application", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        app.GetType.GetProperty("InternalCommandLine", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(app, New ObjectModel.ReadOnlyCollection(Of String)(xargs))
        Dim failure As Exception = Nothing
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               If Not f.Visible Then Exit Sub
                               t.Stop()
                               Try
                                   xbody()
                               Catch ex As Exception
                                   failure = ex
                               Finally
                                   For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       If frm IsNot f Then frm.Close()
                                   Next
                                   f.Close()
                               End Try
                           End Sub
        t.Start()
        with_dialogs(AddressOf Allgemein.main)
        t.Stop()
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
        If answers.Count > 0 Then Throw New Exception(answers.Count & " answers left: no dialog asked for them (" & String.Join("|", dialogs) & ")")
    End Sub

    ' Lets the message loop run for a while (timers, late events).
    Public Sub pump(Optional ByVal xms As Integer = 300)
        Dim w As Stopwatch = Stopwatch.StartNew()
        While w.ElapsedMilliseconds < xms
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    ' Waits until the desktop's opener was handed something; returns what it was handed.
    Public Function opened() As String
        Dim w As Stopwatch = Stopwatch.StartNew()
        While w.ElapsedMilliseconds < 5000
            If File.Exists(opened_file) AndAlso File.ReadAllText(opened_file) <> "" Then Return File.ReadAllText(opened_file).Trim()
            pump(50)
        End While
        Return ""
    End Function

    ' Clicks a control's Click handler as a user's click does.
    Public Sub click(ByVal xcontrol As Control)
        xcontrol.GetType.GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(xcontrol, {EventArgs.Empty})
    End Sub
End Module

' Once for all tests: the desktop's opener ("xdg-open") becomes a script that records what it is
' handed, and the service stand-in runs on this machine, where both endpoint settings point.
<SetUpFixture>
Public Class Setup
    Private service As Process

    <OneTimeSetUp>
    Public Sub start()
        Dim bin As String = program_dir & "fakebin/"
        Directory.CreateDirectory(bin)
        File.WriteAllText(bin & "xdg-open", "#!/bin/sh" & vbLf & "echo ""$@"" >> '" & opened_file & "'" & vbLf)
        Process.Start("chmod", "+x " & bin & "xdg-open").WaitForExit()
        Environment.SetEnvironmentVariable("PATH", bin & ":" & Environment.GetEnvironmentVariable("PATH"))
        If Directory.Exists(store_dir) Then Directory.Delete(store_dir, True)
        service = Process.Start("python3", "'" & program_dir & "erb_service.py' --port 18089 --user test --password geheim --store '" & store_dir & "'")
        Threading.Thread.Sleep(1500)
        Dim xsettings = Global.eRechnung.My.MySettings.Default
        xsettings("eRechnung_at_gv_erb_test_WSInvoiceDeliveryService") = "http://127.0.0.1:18089/at.gv.bmf.erb.test/V2"
        xsettings("eRechnung_at_gv_erb_WSInvoiceDeliveryService") = "http://127.0.0.1:18089/at.gv.bmf.erb/V2"
    End Sub

    <OneTimeTearDown>
    Public Sub stop_service()
        If Not service.HasExited Then service.Kill()
    End Sub
End Class

Public Module TestData
    ' A small ebInterface 5.0 invoice; xitems holds its ListLineItem elements.
    Public Function ebinterface_5(ByVal xnumber As String, ByVal xitems As String) As String
        Return "<?xml version=""1.0"" encoding=""UTF-8""?>" & vbLf &
            "<Invoice xmlns=""http://www.ebinterface.at/schema/5p0/"" GeneratingSystem=""Test"" DocumentType=""Invoice"" InvoiceCurrency=""EUR"" Language=""ger"">" &
            "<InvoiceNumber>" & xnumber & "</InvoiceNumber><InvoiceDate>" & Format(Date.Today, "yyyy-MM-dd") & "</InvoiceDate>" &
            "<Delivery><Date>" & Format(Date.Today, "yyyy-MM-dd") & "</Date></Delivery>" &
            "<Biller><VATIdentificationNumber>ATU12345678</VATIdentificationNumber><Address><Name>Muster GmbH</Name><Street>Hauptstraße 1</Street>" &
            "<Town>Wien</Town><ZIP>1010</ZIP><Country CountryCode=""AT"">Österreich</Country><Email>office@muster.at</Email></Address>" &
            "<InvoiceRecipientsBillerID>4711</InvoiceRecipientsBillerID></Biller>" &
            "<InvoiceRecipient><VATIdentificationNumber>00000000</VATIdentificationNumber><Address><Name>Kunde AG</Name><Street>Ring 2</Street>" &
            "<Town>Graz</Town><ZIP>8010</ZIP><Country CountryCode=""AT"">Österreich</Country></Address><Contact><Name>Frau Berger</Name></Contact></InvoiceRecipient>" &
            "<Details><ItemList>" & xitems & "</ItemList></Details>" &
            "<TotalGrossAmount>13.20</TotalGrossAmount><PayableAmount>13.20</PayableAmount>" &
            "<PaymentMethod><UniversalBankTransaction><BeneficiaryAccount><BIC>BKAUATWW</BIC><IBAN>AT611904300234573201</IBAN></BeneficiaryAccount></UniversalBankTransaction></PaymentMethod>" &
            "<PaymentConditions><DueDate>" & Format(Date.Today.AddDays(30), "yyyy-MM-dd") & "</DueDate><Comment>Danke</Comment></PaymentConditions></Invoice>"
    End Function
End Module
