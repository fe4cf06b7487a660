' Job 1 (start) and the start stages with the database.
Public Class StartTests
    <SetUp>
    Public Sub fresh()
        fresh_database()
    End Sub

    <Test>
    Public Sub start_opens_main_window_on_new_database_at_version_3()
        run_program(Sub()
                        ' On a fresh database the window shows version 0.07, the title eRechnung
                        ' and six tabs.
                        Assert.AreEqual("0.07", f.Label_version.Text)
                        Assert.AreEqual("eRechnung", f.Text)
                        Assert.AreEqual(6, f.TabControl0.TabPages.Count)
                    End Sub)
        ' After the run, the settings row holds Version 3, and the log records the start with the
        ' program version.
        Assert.AreEqual(3, db_sql("SELECT Version FROM einstellungen").Rows(0)(0))
        StringAssert.Contains("Start Version 0.07", IO.File.ReadAllText(program_dir & "eRechnung.log"))
    End Sub
End Class
