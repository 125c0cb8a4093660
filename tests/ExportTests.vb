Imports System.Xml

Public Class ExportTests
    Inherits FormTests

    ''' <summary>
    ''' StartNew wipes the database, so the form holds exactly these two expenses; their amounts add
    ''' to 17.5, which the HTML sum check relies on.
    ''' </summary>
    Private Function WithTwoExpenses() As Form1
        Dim form As Form1 = StartNew()
        Record(form, Today, "12.5", "Fuel", "VISA", "a")
        Record(form, Today, "5", "Meals", "Cash", "b")
        Return form
    End Function

    ''' <summary>
    ''' Exports through the save dialog to a file beside the program and reads it.
    ''' </summary>
    Private Function Export(ByVal form As Form1, ByVal button As Button, ByVal name As String) As String
        form.tab.SelectedIndex = 3
        ' Deleting first means the read below can only succeed on a file this export wrote.
        File.Delete(AppFile(name))
        ' Answer's "Save" click accepts the dialog with this preset path.
        form.SaveFileDialog1.FileName = AppFile(name)
        Answer(button, "Save")
        Assert.Equal("Data export completed.", form.lblHelp1.Text)
        Return File.ReadAllText(AppFile(name))
    End Function

    <Fact>
    Public Sub XmlExportHoldsEveryExpenseAndCategory()
        Dim form As Form1 = WithTwoExpenses()
        Dim doc As New XmlDocument
        doc.LoadXml(Export(form, form.btnExportXML, "report.xml"))
        ' Each expense ROW's four child elements, joined with spaces in document order, must match
        ' what was typed, so amounts stay as "12.5" and "5".
        Assert.Equal({"12.5 Fuel VISA a", "5 Meals Cash b"}, doc.SelectNodes("/LOGIDATA/EXPENSES/ROW").Cast(Of XmlNode).Select(Function(row) String.Join(" ", {"amount", "expensetype", "paymenttype", "notes1"}.Select(Function(name) row(name).InnerText))))
        Assert.Equal(7, doc.SelectNodes("/LOGIDATA/EXPENSETYPES/ROW").Count)
        ' Payment rows are keyed by an id attribute; id 4 resolves to Diners, the fourth seeded
        ' payment type.
        Assert.Equal("Diners", doc.SelectSingleNode("/LOGIDATA/PAYMENTTYPES/ROW[@id='4']/name").InnerText)
        ' A name already ending in .xml must not get a second extension.
        Assert.False(File.Exists(AppFile("report.xml.xml")))
        form.Close()
    End Sub

    <Fact>
    Public Sub HtmlExportHoldsARowPerExpenseAndTheSum()
        Dim form As Form1 = WithTwoExpenses()
        Dim html As String = Export(form, form.btnExportHTML, "report.html")
        ' Two expense rows plus one other row give three.
        Assert.Equal(3, Text.RegularExpressions.Regex.Matches(html, "<tr>").Count)
        Assert.Contains("<td>12.5</td><td>Fuel</td><td>VISA</td><td>a</td></tr>", html)
        ' 12.5 + 5 = 17.5.
        Assert.Contains("Sum: 17.5", html)
        form.Close()
    End Sub

    <Fact>
    Public Sub ClosingWritesExpdataXmlWhenAutoExportIsOn()
        Dim form As Form1 = WithTwoExpenses()
        File.Delete(AppFile("expdata.xml"))
        form.chkOptAutoExport.CheckState = CheckState.Unchecked
        form.Close()
        Assert.False(File.Exists(AppFile("expdata.xml")))

        ' Start without Reset keeps the database, so this form still has the Fuel expense to write
        ' on close.
        form = Start()
        form.chkOptAutoExport.CheckState = CheckState.Checked
        form.Close()
        Assert.Contains("<expensetype>Fuel</expensetype>", File.ReadAllText(AppFile("expdata.xml")))
    End Sub

    <Fact>
    Public Sub DeleteAllRemovesTheDatabaseAndTheNextStartBeginsAnew()
        Dim form As Form1 = WithTwoExpenses()
        form.tab.SelectedIndex = 4
        ' "Travel|OK" types Travel into the dialog's box and clicks OK, adding an eighth category
        ' that must be gone after the delete.
        Answer(form.btnAddExp, "Travel|OK")
        form.chkOptAutoExport.CheckState = CheckState.Unchecked
        form.tab.SelectedIndex = 3
        ' Captions come back in order: the confirmation answered Yes, then the notice answered OK.
        Assert.Equal({"Please Confirm", "DB deleted"}, Answer(form.btnDeleteAll, "Yes", "OK"))
        Assert.False(File.Exists(AppFile("LogiNET.sdf")))
        Assert.False(form.Visible)

        form = Start()
        Assert.True(form.pnlWelcome.Visible)
        ' Seven, not eight: Travel went with the database and only the seeds return.
        Assert.Equal(7, form.cmbExpense.Items.Count)
        Assert.Equal(0, form.lsvData.Items.Count)
        form.Close()
    End Sub

End Class
