' The start stages on the database and the helpers of class_h_db through the Access stand-in.
Public Class DatabaseTests
    ''' <summary>
    ''' Each test gets a new database and writes its log to eRechnung.log beside the program, which
    ''' the log checks read back.
    ''' </summary>
    <SetUp>
    Public Sub fresh()
        fresh_database()
        v_db_typ = 1
        vlog_file = True
        vlog_file_name = program_dir & "eRechnung.log"
    End Sub

    <Test>
    Public Sub update_adds_the_five_columns_once()
        Assert.IsTrue(start_01())
        Assert.IsTrue(start_05())
        Dim xcolumns As DataTable = db_sql("PRAGMA table_info(eRechnung)")
        For Each xname In {"response_DocumentID", "Reduction_BaseAmount", "Reduction_Percentage", "Reduction_Amount", "Reduction_TaxRate"}
            Assert.AreEqual(1, xcolumns.Select("name = '" & xname & "'").Length, xname)
        Next
        ' A second start_05 must add nothing: the column count stays the same and the stored
        ' version reads 3.
        Assert.IsTrue(start_05())
        Assert.AreEqual(xcolumns.Rows.Count, db_sql("PRAGMA table_info(eRechnung)").Rows.Count)
        Assert.AreEqual(3, db_sql("SELECT Version FROM einstellungen").Rows(0)(0))
    End Sub

    <Test>
    Public Sub stored_special_version_is_refused()
        ' A specialversion stored in the settings must be rejected: vspecialversion stays empty
        ' and a log line names start_05.
        db_sql("UPDATE einstellungen SET specialversion = ?", "U2FsdGVkX1+verschluesselt")
        Assert.IsTrue(start_01())
        Assert.IsTrue(start_05())
        Assert.AreEqual("", vspecialversion)
        StringAssert.Contains("start_05();Start;specialversion ungültig", IO.File.ReadAllText(vlog_file_name))
    End Sub

    <Test>
    Public Sub missing_database_stops_start()
        IO.File.Delete(db_file)
        dialogs.Clear()
        ' Starts True, so the assertion proves that start_01 returned False.
        Dim xresult As Boolean = True
        with_dialogs(Sub() xresult = start_01())
        Assert.IsFalse(xresult)
        StringAssert.Contains("wurde nicht gefunden", String.Join("|", dialogs))
    End Sub

    <Test>
    Public Sub helpers_write_and_read_back_through_the_stand_in()
        Assert.IsTrue(start_01())
        ' get_next_id gives 1 on the empty table and 2 once ID 1 exists.
        Assert.AreEqual(1, class_h_db.get_next_id("eRechnung"))
        Assert.AreEqual(1, class_h_db.db_execute("INSERT INTO eRechnung (ID) VALUES (1)", False))
        Dim dt As DataTable = class_h_db.db_to_dt("select * from eRechnung where id = 1", True, "")
        dt.Rows(0)("InvoiceDate") = New Date(2026, 12, 24, 10, 30, 0)
        dt.Rows(0)("TotalGrossAmount") = 1234.56
        dt.Rows(0)("Invoice_IsDuplicate") = DBNull.Value
        dt.Rows(0)("Recipient_Name") = "O'Brien & Söhne"
        Assert.IsTrue(class_h_db.dt_to_db(dt, "eRechnung", "ID"))
        dt = class_h_db.db_to_dt("select * from eRechnung where id = 1", True, "")
        Assert.AreEqual(New Date(2026, 12, 24, 10, 30, 0), dt.Rows(0)("InvoiceDate"))
        Assert.AreEqual(1234.56, dt.Rows(0)("TotalGrossAmount"))
        Assert.AreEqual(False, dt.Rows(0)("Invoice_IsDuplicate"))
        Assert.AreEqual("O´Brien & Söhne", dt.Rows(0)("Recipient_Name"))
        ' The row at 10:30 on the range's last day counts, so the condition from sql_datum_von_bis
        ' includes the whole end day.
        Assert.AreEqual(1, class_h_db.db_to_dt("select * from eRechnung where InvoiceDate" & class_h_db.sql_datum_von_bis(#12/1/2026#, #12/24/2026#), True, "").Rows.Count)
        Assert.AreEqual(2, class_h_db.get_next_id("eRechnung"))
        Assert.AreEqual(1, class_h_db.db_execute("delete * from eRechnung where ID = 1", False))
        Class_h.error_description = ""
        Assert.AreEqual(-1, class_h_db.db_execute("delete * from keine_tabelle", False))
        Assert.AreNotEqual("", Class_h.error_description)
        ' A culture with a decimal point writes the same number.
        Dim xculture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
        Try
            Assert.AreEqual("1.50", class_h_db.sql_zahl(1.5, 2))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = xculture
        End Try
    End Sub
End Class
