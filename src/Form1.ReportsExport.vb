' Handles payment type maintenance, tab switching, expense reports, data export and database
' deletion on the main form, all through the shared db, moLang and moSettings objects. Payment
' type edits change the PaymentTypes table and then call FillPaymentTypes to refresh the list and
' combo. A report sums expenses between two dates, grouped by expense type or payment type, into
' lsvReport on pnlReport, which is hidden again whenever the tab changes. Exports write every
' table to XML or the expenses table to HTML. Closing the form can export to XML first, which must
' happen before db is released.
Imports System.Data.SqlServerCe
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Vars"
#End Region
#Region "Controls"
#End Region
#Region "Payments"
    Private Sub btnAddPay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddPay.Click
        ' InputBox gives an empty string both when cancelled and when nothing is typed, so either
        ' one adds nothing.
        Dim s As String = InputBox("Please enter the payment type name")
        If Not s = "" Then
            ' Single quotes are doubled so the name is kept as a SQL literal, e.g. Joe's is sent
            ' as 'Joe''s'. The new id comes from db.GetNewId.
            db.ExecuteNonQuery("insert into PaymentTypes (id,name) values (" & db.GetNewId("PaymentTypes") & ",'" & s.Replace("'", "''") & "')")
            FillPaymentTypes()
            ' The combo is refilled, and it is set to its first entry only when it has any,
            ' because setting index 0 on an empty combo would fail.
            If cmbPayment.Items.Count > 0 Then
                cmbPayment.SelectedIndex = 0
            End If
            lblHelp1.Text = moLang.Read("PayTypeAdd")
        End If
    End Sub

    Private Sub btnModPay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModPay.Click
        ' Index -1 means nothing is selected, so the button then does nothing.
        If lstPayments.SelectedIndex >= 0 AndAlso lstPayments.SelectedIndex < lstPayments.Items.Count Then
            ' The old name is kept in s1 for the help message after the list has been refilled.
            Dim s1 As String = lstPayments.Items(lstPayments.SelectedIndex)
            ' The current name is offered as the default. Clearing it or cancelling returns "" and
            ' skips the update.
            Dim s As String = InputBox(moLang.Read("PayTypeName"), "", s1)
            If Not s = "" Then
                Try
                    ' Rows are matched by the old name, so every payment type with that name gets
                    ' renamed. An error is reported and leaves the list and the help label as they
                    ' were.
                    db.ExecuteNonQuery("update PaymentTypes set name='" & s.Replace("'", "''") & "' where name = '" & CStr(lstPayments.Items(lstPayments.SelectedIndex)).Replace("'", "''") & "'")
                    FillPaymentTypes()
                    If cmbPayment.Items.Count > 0 Then
                        cmbPayment.SelectedIndex = 0
                    End If
                    lblHelp1.Text = moLang.Read("Paycat") & " '" & s1 & "' " & moLang.Read("updated") & " '" & s & "'"
                Catch ex As Exception
                    MsgBox(moLang.Read("ErrorDB2"), MsgBoxStyle.Information, moLang.Read("ErrorDB1h"))
                End Try

            End If
        End If
    End Sub

    Private Sub btnDelPay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelPay.Click
        If lstPayments.SelectedIndex >= 0 AndAlso lstPayments.SelectedIndex < lstPayments.Items.Count Then
            ' Only an explicit No stops here. The delete then runs inside the Try.
            Dim ans As MsgBoxResult = MsgBox(moLang.Read("ConfirmCategoryDelete"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, moLang.Read("confirm"))
            If ans = MsgBoxResult.No Then
                Exit Sub
            End If
            Try
                ' Rows are matched by name, so every payment type with that name is removed. This
                ' statement changes only PaymentTypes and not the expenses table.
                db.ExecuteNonQuery("delete from PaymentTypes where name = '" & CStr(lstPayments.Items(lstPayments.SelectedIndex)).Replace("'", "''") & "'")
                FillPaymentTypes()
                If cmbPayment.Items.Count > 0 Then
                    cmbPayment.SelectedIndex = 0
                End If
                lblHelp1.Text = moLang.Read("PayTypeDel")
            Catch ex As Exception
                MsgBox(moLang.Read("ErrorDB2"), MsgBoxStyle.Information, moLang.Read("ErrorDB1h"))
            End Try
        End If
    End Sub
#End Region
#Region "Menu"
    Private Sub mnuNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNew.Click
        ' Tab 0 is the new expense tab. When the index actually changes, tab_SelectedIndexChanged
        ' restores FormMode.
        tab.SelectedIndex = 0
    End Sub

#End Region


    Private Sub tabAbout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabAbout.Click

    End Sub

    Private Sub tab_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tab.SelectedIndexChanged
        ' A generated report would otherwise stay on top of whichever tab is shown next.
        pnlReport.Visible = False
        ' Tab indexes are 0 new expense, 1 reports, 2 data, 3 manage, 4 categories, 5 options, 6
        ' about. The menu handlers rely on these same numbers.
        Select Case tab.SelectedIndex
            Case 0
                'new expense
                FormMode = mMode
            Case 2
                'data
                lblHelp1.Text = moLang.Read("DataHelp")
                lblHelp2.Text = ""
            Case 6
                'about
                lblHelp1.Text = moLang.Read("AboutHelp")
                lblHelp2.Text = ""
            Case 1
                'reports
                lblHelp1.Text = moLang.Read("ReportsHelp")
                lblHelp2.Text = ""
            Case 4
                'categories
                lblHelp1.Text = moLang.Read("CategoriesHelp")
                lblHelp2.Text = ""
            Case 3
                'manage expense type
                lblHelp1.Text = moLang.Read("ManageHelp")
                lblHelp2.Text = ""
            Case 5
                'options
                lblHelp1.Text = moLang.Read("OptionsHelp")
                lblHelp2.Text = ""
        End Select
    End Sub
#Region "Reporting"
    Private Sub btnReportGen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReportGen.Click
        'generate report
        Dim cntr As Integer = 0
        Dim sum As Double = 0
        ' Only From later than To is rejected. Equal dates give a one-day range.
        If dtpFrom.Value > dtpTo.Value Then
            MsgBox(moLang.Read("RepCheckDate"), MsgBoxStyle.Information, moLang.Read("DataInpH"))
            Exit Sub
        End If
        Dim lsv As ListViewItem

        lsvReport.Items.Clear()
        lblExpRep2.Text = moLang.Read("from") & " " & dtpFrom.Value & " " & moLang.Read("to") & " " & dtpTo.Value
        Dim sql As String
        Dim stemp As String
        Dim dbdate As String
        Dim dbdate2 As String
        ' Parts are joined without zero padding, so month 3 and day 5 give "-3-5". The picker's
        ' time of day is dropped, and the text is compared as a literal inside the SQL.
        dbdate = Year(dtpFrom.Value) & "-" & Month(dtpFrom.Value) & "-" & DateAndTime.Day(dtpFrom.Value)
        dbdate2 = Year(dtpTo.Value) & "-" & Month(dtpTo.Value) & "-" & DateAndTime.Day(dtpTo.Value)
        Dim dr As SqlCeDataReader
        If optFilterExp.Checked Then
            ' filter by expense category/type
            sql = "select expensetype, sum(amount) as tot from expenses where expensedate >= '" & dbdate & "' and expensedate <='" & dbdate2 & "' group by expensetype order by tot"
            dr = db.Reader(sql)
        Else
            sql = "select paymenttype, sum(amount) as tot from expenses where expensedate >= '" & dbdate & "' and expensedate <='" & dbdate2 & "' group by paymenttype order by tot"
            dr = db.Reader(sql)
        End If
        While dr.Read
            cntr += 1
            lsv = New ListViewItem
            lsv.Text = cntr
            ' Each total is shown with one or two decimals, e.g. 3 gives "3.0" and 7.456 gives
            ' "7.46". The running sum adds this rounded text, so the footer matches the rows as
            ' displayed.
            stemp = Format(dr.GetValue(1), "##0.0#")
            Dim cat As String
            cat = dr.GetValue(0)
            lsv.SubItems.Add(cat)
            lsv.SubItems.Add(stemp)
            sum += CDbl(stemp)
            lsvReport.Items.Add(lsv)
        End While
        lblReportSum.Text = moLang.Read("Sum") & ": " & Format(sum, "##0.0#")
        ' The reader is closed only after every row is read. The panel is then moved to the top
        ' left and brought to the front so it covers the tab page.
        dr.Close()
        pnlReport.Visible = True
        pnlReport.Location = New Point(0, 0)
        pnlReport.BringToFront()
    End Sub

    Private Sub btnReportHide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReportHide.Click
        'hide the report panel
        pnlReport.Visible = False
    End Sub


    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        tab.SelectedIndex = 6
    End Sub

    Private Sub mnuReports_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReports.Click
        tab.SelectedIndex = 1

    End Sub

    Private Sub mnuOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptions.Click
        tab.SelectedIndex = 5
    End Sub

#End Region
    Private Sub btnDeleteAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteAll.Click
        Dim ans As MsgBoxResult = MsgBox(moLang.Read("DeleteAllData"), MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation, moLang.Read("confirm"))
        If Not ans = MsgBoxResult.Yes Then
            Exit Sub
        End If
        ' The connection is closed first so the database file is not held open when it is deleted.
        ' The program then exits, since db can no longer be used.
        db.SQLConnection.Close()
        System.IO.File.Delete(MyApp.AppPath & "\LogiNET.sdf")
        MsgBox(moLang.Read("Restart"), MsgBoxStyle.Information, moLang.Read("DBdeleted"))
        Application.Exit()
    End Sub

    Private Sub Form1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' The setting is compared as the exact text "True".
        If moSettings.GetValue("AutoExport") = "True" Then
            'auto export the xml file
            ExportXML(MyApp.AppPath & "\expdata.xml")
        End If

        ' Settings are written on every close, whether or not an export ran.
        moSettings.WriteSettings(MyApp.AppPath & "\config.ini")

        ' db is cleared only after the optional export, because ExportXML reads db.SQLConnection.
        db = Nothing
        moLang = Nothing
    End Sub

    Private Function ExportXML(ByVal filename As String) As Boolean
        Dim rv As Boolean = True
        ' The exporter is given the target file and the open connection. OpenDoc, one AddTable per
        ' table and EndDoc are called in that order.
        Dim dx As New DBMoreSupport.DB2XML(filename, db.SQLConnection)
        Try
            dx.OpenDoc("LOGIDATA")
            dx.AddTable("EXPENSES", "select * from expenses order by expensedate", "id")
            dx.AddTable("EXPENSETYPES", "select * from expensetypes", "id")
            dx.AddTable("PAYMENTTYPES", "select * from paymenttypes", "id")
            dx.EndDoc()
        Catch ex As Exception
            ' Any failure in the sequence returns False after the message. The export button sets
            ' its success text only on True, while closing ignores the result.
            rv = False
            MsgBox(moLang.Read("ExportError"), MsgBoxStyle.Information, moLang.Read("ioerror"))
        End Try
        Return rv
    End Function

    Private Sub btnExportXML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExportXML.Click
        SaveFileDialog1.Filter = "xml files (*.xml)|*.xml"
        SaveFileDialog1.FilterIndex = 1
        If SaveFileDialog1.ShowDialog = DialogResult.OK Then

            Dim filename As String
            filename = Trim(SaveFileDialog1.FileName)
            ' A name without the extension gets ".xml" added, so "report" becomes "report.xml",
            ' and "report.xml" stays as it is.
            If Not UCase(filename).EndsWith(".XML") And Not filename.EndsWith(".") Then
                filename = filename & "."
            End If
            ' A name ending in a dot, such as "data.", skips the first step and becomes
            ' "data.xml". "myxml" lacks ".xml", so it becomes "myxml." and then "myxml.xml".
            If Not UCase(filename).EndsWith("XML") Then filename = filename & "xml"
            If ExportXML(filename) Then
                ' success
                lblHelp1.Text = moLang.Read("ExportComplete")
            End If
        End If
    End Sub

    Private Sub pnlWelcome_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlWelcome.Paint
        Dim pen As Pen = New Pen(Color.Black)
        ' The border is inset 2 pixels from each edge, so the width and height are reduced by 4.
        e.Graphics.DrawRectangle(pen, 2, 2, pnlWelcome.Width - 4, pnlWelcome.Height - 4)
        pen.Dispose()
    End Sub

    Private Sub btnWelcomeOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWelcomeOK.Click
        Dim co As Control
        ' Only the form's direct child controls are re-enabled, plus MenuItem1. The welcome panel
        ' is then hidden.
        For Each co In Me.Controls
            co.Enabled = True
        Next
        MenuItem1.Enabled = True
        pnlWelcome.Visible = False
    End Sub

    Private Sub pnlInputBox_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlInputBox.Paint
        Dim pen As Pen = New Pen(Color.Black)
        e.Graphics.DrawRectangle(pen, 2, 2, pnlInputBox.Width - 4, pnlInputBox.Height - 4)
        pen.Dispose()
    End Sub

    Private Sub btnExportHTML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExportHTML.Click
        'date, amount, expense type/category, payment type, notes
        Dim sum As Double = 0
        SaveFileDialog1.Filter = "html files (*.html)|*.html"
        SaveFileDialog1.FilterIndex = 1
        If SaveFileDialog1.ShowDialog = DialogResult.OK Then
            Dim sw As System.IO.StreamWriter
            Dim filename As String
            Try
                filename = Trim(SaveFileDialog1.FileName)
                ' "summary" becomes "summary.html", and "summary.html" stays as it is.
                If Not UCase(filename).EndsWith(".HTML") And Not filename.EndsWith(".") Then
                    filename = filename & "."
                End If
                ' The same two steps as the XML export apply, so "summary." becomes
                ' "summary.html".
                If Not UCase(filename).EndsWith("HTML") Then filename = filename & "html"
                sw = IO.File.CreateText(filename)
                ' The title and header row are written before the rows, and the title carries
                ' today's short date.
                sw.Write("<html><title><b>" & moLang.Read("ExpenseReport") & " (" & FormatDateTime(Now, DateFormat.ShortDate) & ")</b></title>")
                sw.Write("<body>")
                sw.Write("<table><tr><th>" & moLang.Read("date") & "</th><th>" & moLang.Read("amount") & "</th><th>" & moLang.Read("Expense") & "</th><th>" & moLang.Read("payment") & "</th><th>" & moLang.Read("notes") & "</th></tr>")

                Dim dr As SqlCeDataReader
                dr = db.Reader("select * from expenses order by expensedate")
                While dr.Read
                    ' Columns follow the header order: date, amount, expense type, payment type,
                    ' notes. The text fields are prefixed with "" so a null value becomes empty
                    ' text, and are HTML-encoded so characters such as < show literally.
                    sw.Write("<tr>" & "<td>" & FormatDateTime((dr.Item("expensedate")), DateFormat.ShortDate) & "</td>")
                    sw.Write("<td>" & Format(dr.Item("amount"), "##0.0#") & "</td>")
                    sw.Write("<td>" & Net.WebUtility.HtmlEncode("" & dr.Item("expensetype")) & "</td>")
                    sw.Write("<td>" & Net.WebUtility.HtmlEncode("" & dr.Item("paymenttype")) & "</td>")
                    sw.Write("<td>" & Net.WebUtility.HtmlEncode("" & dr.Item("notes1")) & "</td></tr>")
                    ' Unlike the report, this total adds the unrounded amounts.
                    sum += dr.Item("amount")
                End While
                dr.Close()
                sw.Write("</table>")
                sw.Write("<br>&nbsp;<p><u>" & moLang.Read("Sum") & ": " & Format(sum, "##0.0#") & "</u>")
                sw.Write("</body></html>")
                sw.Close()

            Catch ex As Exception
                MsgBox(moLang.Read("ExportError"), MsgBoxStyle.Information, moLang.Read("ioerror"))
                Exit Sub
            End Try
            ' Because the Catch exits, this text is shown only when the whole file was written
            ' without error.
            lblHelp1.Text = moLang.Read("ExportComplete")
        End If
    End Sub

End Class
