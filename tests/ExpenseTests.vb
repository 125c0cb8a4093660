Imports System.Data.SqlServerCe

Public Class ExpenseTests
    Inherits FormTests

    <Fact>
    Public Sub EnterSavesTheExpenseAndListsIt()
        Dim form As Form1 = StartNew()
        ' The first save reports "Record saved. Waiting for input..." and adds one row to the data
        ' list straight away.
        Record(form, Today, "12.5", "Fuel", "VISA", "lunch")
        Assert.Equal("Record saved. Waiting for input...", form.lblHelp1.Text)
        Assert.Equal(1, form.lsvData.Items.Count)
        Record(form, Today, "1,000", "Rent", "Cash")
        form.Close()

        form = Start()
        ' After the restart the row comes back with its columns in this order: id, short date,
        ' amount, expense, payment, notes, then a final "1".
        Assert.Equal({"1", FormatDateTime(Today, DateFormat.ShortDate), "12.5", "Fuel", "VISA", "lunch", "1"}, Texts(form.lsvData.Items(0)))
        ' The amount "1,000", typed with a group separator, is stored as 1000 and shown with one
        ' decimal.
        Assert.Equal("1000.0", form.lsvData.Items(1).SubItems(2).Text)
        form.Close()
    End Sub

    ''' <summary>
    ''' Opens its own connection to LogiNET.sdf in the application folder, so tests can change rows
    ''' without going through the form.
    ''' </summary>
    Private Sub Execute(ByVal sql As String)
        Dim connection As New SqlCeConnection("Data Source=" & AppFile("LogiNET.sdf"))
        connection.Open()
        Call New SqlCeCommand(sql, connection).ExecuteNonQuery()
        connection.Close()
    End Sub

    <Fact>
    Public Sub EnterSavesNothingUnlessTheFieldsPassAndAnIdIsHad()
        Dim form As Form1 = StartNew()
        form.txtAmount.Text = "abc"
        ' A non-numeric amount raises a single "Data input error" dialog and saves nothing.
        Assert.Equal({"Data input error"}, Answer(form.btnOKNew, "OK"))
        Pickers(form.tabInput)(0).Value = Today.AddDays(-1)
        form.txtAmount.Text = "3"
        ' Yesterday's date triggers a "Please Confirm" dialog, and answering No leaves the list
        ' empty.
        Assert.Equal({"Please Confirm"}, Answer(form.btnOKNew, "No"))
        Assert.Equal(0, form.lsvData.Items.Count)

        form.txtNotes.Text = New String("n"c, 300)
        Answer(form.btnOKNew, "Yes")
        ' A 300-character note is saved cut to 255 characters.
        Assert.Equal(255, form.lsvData.Items(0).SubItems(5).Text.Length)

        ' With idtable emptied, the next save raises "DB Error!" and the list keeps its single
        ' row.
        Execute("delete from idtable")
        form.txtAmount.Text = "3"
        Assert.Equal({"DB Error!"}, Answer(form.btnOKNew, "OK"))
        Assert.Equal(1, form.lsvData.Items.Count)
        form.Close()
    End Sub

    <Fact>
    Public Sub PlusAndMinusStepByHalfNeverBelowZeroAndClearResets()
        Dim form As Form1 = StartNew()
        form.txtAmount.Text = "1"
        ' Steps are 0.5: 1 becomes 1.5, 0.3 - 0.5 = -0.2 is held at 0.0, and "abc" counts as 0, so
        ' plus gives 0.5.
        form.btnPlus.PerformClick()
        Assert.Equal("1.5", form.txtAmount.Text)
        form.txtAmount.Text = "0.3"
        form.btnMinus.PerformClick()
        Assert.Equal("0.0", form.txtAmount.Text)
        form.txtAmount.Text = "abc"
        form.btnPlus.PerformClick()
        Assert.Equal("0.5", form.txtAmount.Text)

        form.txtAmount.Text = "9"
        form.cmbExpense.Text = "Rent"
        form.txtNotes.Text = "x"
        form.btnClear.PerformClick()
        ' Clear restores the amount to 0.0, the expense to Meals and the notes to empty.
        Assert.Equal({"0.0", "Meals", ""}, {form.txtAmount.Text, form.cmbExpense.Text, form.txtNotes.Text})
        form.Close()
    End Sub

    <Fact>
    Public Sub EditUpdatesTheSelectedExpenseAndDeleteRemovesOne()
        Dim form As Form1 = StartNew()
        Record(form, Today, "12.5", "Fuel", "VISA", "a")
        Record(form, Today, "4", "Meals", "Cash", "b")
        form.tab.SelectedIndex = 2
        form.lsvData.Items(0).Selected = True
        form.btnDataEdit.PerformClick()
        Assert.Equal(0, form.tab.SelectedIndex)
        Assert.Equal("edit mode", form.lblHelp2.Text)
        Assert.Equal({"12.5", "Fuel", "VISA", "a"}, {form.txtAmount.Text, form.cmbExpense.Text, form.cmbPayment.Text, form.txtNotes.Text})
        form.txtAmount.Text = "1,020"
        form.btnOKNew.PerformClick()
        ' Saving in edit mode changes the selected row in place: "1,020" becomes 1020.0 and no row
        ' is added.
        Assert.Equal("1020.0", form.lsvData.Items(0).SubItems(2).Text)

        ' A null notes1 value has to load into the notes box as empty text.
        Execute("update expenses set notes1 = null where id = 2")
        form.tab.SelectedIndex = 2
        form.lsvData.Items(1).Selected = True
        ' Row 0 is still selected from the first edit, so it is deselected to make the second row
        ' the only one taken.
        form.lsvData.Items(0).Selected = False
        form.btnDataEdit.PerformClick()
        Assert.Equal({"4", ""}, {form.txtAmount.Text, form.txtNotes.Text})

        form.tab.SelectedIndex = 2
        form.lsvData.Items(1).Selected = True
        form.lsvData.Items(0).Selected = False
        ' After a single "Please Confirm" answered Yes, the second row is deleted and one row
        ' remains, both now and after the restart.
        Assert.Equal({"Please Confirm"}, Answer(form.btnDataDelete, "Yes"))
        Assert.Equal(1, form.lsvData.Items.Count)
        form.Close()

        form = Start()
        Assert.Equal(1, form.lsvData.Items.Count)
        Dim row() As String = Texts(form.lsvData.Items(0))
        Assert.Equal({"1020.0", "Fuel", "a"}, {row(2), row(3), row(5)})
        form.Close()
    End Sub

    Private Function MarchExpenses() As Form1
        Dim form As Form1 = StartNew()
        ' Turning off the prior-date check lets the past dates save without the confirmation
        ' dialog.
        form.chkOptCheckPriorDate.CheckState = CheckState.Unchecked
        ' Two records fall just outside March on each side, 2/28 and 4/1, and three fall inside
        ' it, on 3/1, 3/4 and 3/31.
        Record(form, #2/28/2026#, "100", "Meals", "Cash")
        Record(form, #3/1/2026#, "1", "Meals", "Cash")
        Record(form, #3/4/2026#, "2.5", "Fuel", "VISA")
        Record(form, #3/31/2026#, "4", "Meals", "VISA")
        Record(form, #4/1/2026#, "200", "Fuel", "Cash")
        form.tab.SelectedIndex = 1
        Pickers(form.tabReports)(0).Value = #3/1/2026#
        Pickers(form.tabReports)(1).Value = #3/31/2026#
        Return form
    End Function

    Private Function Report(ByVal form As Form1) As String()
        ' Flattens each report row to "name=sum", taken from sub-items 1 and 2.
        Return form.lsvReport.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text & "=" & i.SubItems(2).Text).ToArray()
    End Function

    <Fact>
    Public Sub ReportTotalsEachExpenseCategoryFromFromToTo()
        Dim form As Form1 = MarchExpenses()
        form.btnReportGen.PerformClick()
        Assert.True(form.pnlReport.Visible)
        ' Fuel is 2.5 and Meals is 1 + 4 = 5.0, giving 7.5 in all. The 100 and 200 outside March
        ' are left out, and both the 3/1 and 3/31 end days are counted.
        Assert.Equal({"Fuel=2.5", "Meals=5.0"}, Report(form))
        Assert.Equal("Sum: 7.5", form.lblReportSum.Text)
        form.btnReportHide.PerformClick()
        Assert.False(form.pnlReport.Visible)
        form.Close()
    End Sub

    <Fact>
    Public Sub ReportGroupsByPaymentAndRefusesAReversedRange()
        Dim form As Form1 = MarchExpenses()
        form.optFilterPay.Checked = True
        form.btnReportGen.PerformClick()
        ' Grouped by payment, Cash is 1.0 from 3/1 and VISA is 2.5 + 4 = 6.5.
        Assert.Equal({"Cash=1.0", "VISA=6.5"}, Report(form))
        form.btnReportHide.PerformClick()

        Pickers(form.tabReports)(0).Value = #4/1/2026#
        ' A From date of 4/1, after the To date of 3/31, raises "Data input error" and the report
        ' panel stays hidden.
        Assert.Equal({"Data input error"}, Answer(form.btnReportGen, "OK"))
        Assert.False(form.pnlReport.Visible)
        form.Close()
    End Sub

End Class
