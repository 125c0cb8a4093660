<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts Form1 as the program does, beside the program's files, and answers the modal dialogs
''' that a click opens.
''' </summary>
Friend Module Harness

    Friend Function AppFile(ByVal name As String) As String
        Return Path.Combine(MyApp.AppPath, name)
    End Function

    ''' <summary>
    ''' A first start: no database and no settings beside the program.
    ''' </summary>
    Friend Sub Reset()
        File.Delete(AppFile("LogiNET.sdf"))
        File.Delete(AppFile("config.ini"))
    End Sub

    ''' <summary>
    ''' The date pickers of a tab page, from left to right.
    ''' </summary>
    Friend Function Pickers(ByVal page As TabPage) As DateTimePicker()
        Return page.Controls.OfType(Of DateTimePicker).OrderBy(Function(p) p.Left).ToArray()
    End Function

    Friend Function Start() As Form1
        Dim form As New Form1
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ''' <summary>
    ''' A first start, past the welcome panel.
    ''' </summary>
    Friend Function StartNew() As Form1
        Reset()
        Dim form As Form1 = Start()
        form.btnWelcomeOK.PerformClick()
        Return form
    End Function

    Friend Sub Record(ByVal form As Form1, ByVal day As Date, ByVal amount As String, ByVal expense As String, ByVal payment As String, Optional ByVal notes As String = "")
        form.tab.SelectedIndex = 0
        Pickers(form.tabInput)(0).Value = day
        form.txtAmount.Text = amount
        form.cmbExpense.Text = expense
        form.cmbPayment.Text = payment
        form.txtNotes.Text = notes
        form.btnOKNew.PerformClick()
    End Sub

    Friend Function Texts(ByVal item As ListViewItem) As String()
        Return item.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text).ToArray()
    End Function

    ''' <summary>
    ''' Clicks the button while a timer answers each dialog it opens in turn: "Yes" clicks that
    ''' button; "text|OK" types text into the dialog's box first. Returns the dialogs' captions.
    ''' </summary>
    Friend Function Answer(ByVal button As Button, ByVal ParamArray answers() As String) As List(Of String)
        Dim pending As New Queue(Of String)(answers)
        Dim seen As New List(Of String)
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick,
            Sub()
                Dim dialog As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) Not TypeOf f Is Form1 AndAlso f.Visible)
                If dialog Is Nothing OrElse pending.Count = 0 Then Return
                Dim parts() As String = pending.Dequeue().Split("|"c)
                Dim all As List(Of Control) = Descendants(dialog)
                seen.Add(dialog.Text)
                If parts.Length = 2 Then all.OfType(Of TextBox).First().Text = parts(0)
                all.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = parts.Last).PerformClick()
            End Sub
        timer.Start()
        button.PerformClick()
        timer.Stop()
        Return seen
    End Function

    Private Function Descendants(ByVal parent As Control) As List(Of Control)
        Dim all As New List(Of Control)
        For Each child As Control In parent.Controls
            all.Add(child)
            all.AddRange(Descendants(child))
        Next
        Return all
    End Function

End Module

''' <summary>
''' Closes the forms a test leaves open, so that a failed test can't keep the test host running.
''' </summary>
Public MustInherit Class FormTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each form As Form In Application.OpenForms.Cast(Of Form).ToList()
            form.Dispose()
        Next
    End Sub

End Class
