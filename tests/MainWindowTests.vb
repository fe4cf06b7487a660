Imports System.ComponentModel
Imports System.Reflection

' The main window as Allgemein builds it: its layout and the lookups by name.
Public Class MainWindowTests
    ''' <summary>
    ''' Runs before each test, so every test here starts from whatever fresh_database sets up rather
    ''' than from the previous test's data.
    ''' </summary>
    <SetUp>
    Public Sub fresh()
        fresh_database()
    End Sub

    <Test>
    Public Sub every_declared_field_is_created()
        Dim xform As New start
        ' Takes only the fields declared on start itself (instance, non-public, not inherited)
        ' whose type implements IComponent and whose name starts with an underscore; other fields
        ' are ignored.
        Dim xfields = GetType(start).GetFields(BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.DeclaredOnly).
            Where(Function(x) GetType(IComponent).IsAssignableFrom(x.FieldType) AndAlso x.Name.StartsWith("_")).ToList()
        ' The count is pinned, so adding or removing such a field on the form means changing this
        ' number too.
        Assert.AreEqual(243, xfields.Count)
        For Each x In xfields
            ' Each field must already be set right after construction; the field name is the
            ' failure message, so a failure shows which field was not created.
            Assert.IsNotNull(x.GetValue(xform), x.Name)
        Next
    End Sub

    <Test>
    Public Sub find_control_finds_every_name_the_code_asks_for()
        run_program(Sub()
                        Dim cl As New Class_eRechnung
                        Dim xnames As New List(Of String)
                        ' eRechnung_show and eRechnung_speichern: the invoice's columns but those that
                        ' they skip or that no form field fills.
                        Dim xskipped() As String = {"Payment_Comment", "Delivery_EMail", "Reduction_Percentage", "Reduction_TaxRate"}
                        ' The names come from the table's columns, not from a fixed list, so a new
                        ' eRechnung column needs a control of the same name or an entry in
                        ' xskipped.
                        For Each c As DataColumn In class_h_db.db_to_dt("select * from eRechnung", True, "").Columns
                            If Not xskipped.Contains(c.ColumnName) Then xnames.Add(c.ColumnName)
                        Next
                        ' einstellungen_load and einstellungen_save: "e_" and the settings' columns.
                        For Each c As DataColumn In dt_einstellungen.Columns
                            ' A settings column X is looked up as the control "e_X", and the
                            ' Version column is the only one left out.
                            If c.ColumnName <> "Version" Then xnames.Add("e_" & c.ColumnName)
                        Next
                        For Each xname In xnames
                            Assert.IsNotNull(cl.find_control(xname), xname)
                        Next
                        ' GetNextControl(f, True) gives the form's first control in tab order.
                        ' AreSame demands that exact instance back, not just some non-null
                        ' control.
                        Dim xfirst As Control = f.GetNextControl(f, True)
                        Assert.AreSame(xfirst, cl.find_control(xfirst.Name))
                    End Sub)
    End Sub

    <Test>
    Public Sub check_moves_to_the_tab_of_the_missing_field()
        Dim xid As Long = invoice_add("R-4", {2, 10, 20})
        run_program(Sub()
                        Dim cl As New Class_eRechnung
                        cl.eRechnung_show(xid)
                        f.InvoiceNumber.Text = ""
                        ' With the invoice number cleared, the check fails, selects tab 1 of
                        ' TabControl0 and writes the message to status_fehler.
                        Assert.IsFalse(cl.check_eRechnung(xid, "xml_write"))
                        Assert.AreEqual(1, f.TabControl0.SelectedIndex)
                        Assert.AreEqual("Die Rechnungsnummer wurde nicht eingegeben.", f.status_fehler.Text)
                        ' The number is restored first, so only the biller name is missing now,
                        ' and the check must move to that field's tab, 3.
                        f.InvoiceNumber.Text = "R-4"
                        f.Biller_Name.Text = ""
                        Assert.IsFalse(cl.check_eRechnung(xid, "xml_write"))
                        Assert.AreEqual(3, f.TabControl0.SelectedIndex)
                        f.Biller_Name.Text = "Muster GmbH"
                        ' With both fields filled the check passes. On failure, status_fehler is
                        ' the assertion message, so the reason is shown.
                        Assert.IsTrue(cl.check_eRechnung(xid, "xml_write"), f.status_fehler.Text)
                    End Sub)
    End Sub
End Class
