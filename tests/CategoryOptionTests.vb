''' <summary>
''' Drives Form1 through the Categories and Options tabs and the menus, checking the help label, the
''' list and combo contents and the form's own properties after each action. Each test takes a form
''' from StartNew. The restart tests close it and take another from Start, so anything the form
''' writes on close must be read back when it opens. AddRenameDelete serves both the expense and the
''' payment categories. SetPassword only fills the Options fields, and each caller decides whether
''' to click btnPassOK.
''' </summary>
Public Class CategoryOptionTests
    Inherits FormTests

    ''' <summary>
    ''' Adds, renames and deletes a category of the kind named with the Categories tab's buttons.
    ''' </summary>
    Private Sub AddRenameDelete(ByVal form As Form1, ByVal kind As String, ByVal list As ListBox, ByVal combo As ComboBox, ByVal add As Button, ByVal rename As Button, ByVal delete As Button)
        ' Index 4 is the Categories page, the fifth of the tab names checked in the options test.
        form.tab.SelectedIndex = 4
        ' Taking the count first lets the final check show that delete removed the renamed entry
        ' and that nothing else was left behind.
        Dim seeded As Integer = combo.Items.Count
        ' The help text lowers the kind, so "Expense" gives "A new expense type has been added".
        ' The combo has to gain the entry as well as the list.
        Answer(add, "Bank|OK")
        Assert.Equal("A new " & kind.ToLower() & " type has been added", form.lblHelp1.Text)
        Assert.Contains("Bank", combo.Items.Cast(Of String))
        ' Rename works on the list's selected item, which is why the message names 'Bank' as the
        ' old name.
        list.SelectedItem = "Bank"
        Answer(rename, "Transfer|OK")
        Assert.Equal(kind & " category 'Bank' has been updated to 'Transfer'", form.lblHelp1.Text)
        Assert.Contains("Transfer", combo.Items.Cast(Of String))
        list.SelectedItem = "Transfer"
        ' Delete must ask for exactly one confirmation, captioned "Please Confirm". The "Yes"
        ' reply lets the deletion go ahead.
        Assert.Equal({"Please Confirm"}, Answer(delete, "Yes"))
        Assert.Equal(kind & " category deleted", form.lblHelp1.Text)
        Assert.Equal(seeded, combo.Items.Count)
        form.Close()
    End Sub

    <Fact>
    Public Sub ExpenseCategoriesAreAddedRenamedAndDeleted()
        Dim form As Form1 = StartNew()
        AddRenameDelete(form, "Expense", form.lstExpenses, form.cmbExpense, form.btnAddExp, form.btnModExp, form.btnDelExp)
    End Sub

    <Fact>
    Public Sub PaymentCategoriesAreAddedRenamedAndDeleted()
        Dim form As Form1 = StartNew()
        AddRenameDelete(form, "Payment", form.lstPayments, form.cmbPayment, form.btnAddPay, form.btnModPay, form.btnDelPay)
    End Sub

    <Fact>
    Public Sub OptionsSetTheCloseButtonAndRelabelTheForm()
        Dim form As Form1 = StartNew()
        form.tab.SelectedIndex = 5
        ' The box and the minimize button run opposite ways: unchecked gives MinimizeBox True, and
        ' checked gives False.
        form.chkOptShowClose.CheckState = CheckState.Unchecked
        Assert.True(form.MinimizeBox)
        form.chkOptShowClose.CheckState = CheckState.Checked
        Assert.False(form.MinimizeBox)

        form.optLangGreek.Checked = True
        ' All seven page captions and the menu text switch to Greek in tab order. Switching back
        ' to English must restore every one of them.
        Assert.Equal({"Εισαγωγή", "Αναφορές", "Δεδομένα", "Διαχείριση", "Κατηγορίες", "Ρυθμίσεις", "Πληροφορίες"}, form.tab.TabPages.Cast(Of TabPage).Select(Function(t) t.Text))
        Assert.Equal("Έξοδος", form.mnuExit.Text)
        form.optLangEnglish.Checked = True
        Assert.Equal({"Input", "Reports", "Data", "Manage", "Categories", "Options", "About"}, form.tab.TabPages.Cast(Of TabPage).Select(Function(t) t.Text))
        Assert.Equal("Exit", form.mnuExit.Text)
        form.Close()
    End Sub

    ''' <summary>
    ''' Index 5 is the Options page. Both password boxes are filled with the check box ticked, but
    ''' nothing is submitted here.
    ''' </summary>
    Private Sub SetPassword(ByVal form As Form1, ByVal first As String, ByVal second As String)
        form.tab.SelectedIndex = 5
        form.chkOptPassword.CheckState = CheckState.Checked
        form.txtBoxPass1.Text = first
        form.txtBoxPass2.Text = second
    End Sub

    <Fact>
    Public Sub EmptyOrMismatchedPasswordGivesItsMessageAndStoresNothing()
        Dim form As Form1 = StartNew()
        SetPassword(form, "", "")
        ' Both an empty pair and a mismatched pair each raise exactly one dialog, captioned
        ' "Application message".
        Assert.Equal({"Application message"}, Answer(form.btnPassOK, "OK"))
        SetPassword(form, "secret", "other")
        Assert.Equal({"Application message"}, Answer(form.btnPassOK, "OK"))
        form.Close()
        ' After both refusals, the sixth line of config.ini written on close must read "false".
        Assert.Equal("false", File.ReadAllLines(AppFile("config.ini"))(5))
    End Sub

    <Fact>
    Public Sub StoredPasswordIsAskedAtStart()
        Dim form As Form1 = StartNew()
        SetPassword(form, "secret", "secret")
        form.btnPassOK.PerformClick()
        Assert.StartsWith("The new password has been accepted.", form.lblHelp1.Text)
        form.Close()

        ' With a password stored, the next start shows the input panel and keeps the tabs disabled
        ' until the password matches.
        form = Start()
        Assert.True(form.pnlInputBox.Visible)
        Assert.False(form.tab.Enabled)
        form.txtInputBox.Text = "wrong"
        form.btnInputPanelOK.PerformClick()
        ' A wrong entry is cleared and the panel stays up, so the user can try again.
        Assert.Equal("", form.txtInputBox.Text)
        Assert.True(form.pnlInputBox.Visible)
        form.txtInputBox.Text = "secret"
        form.btnInputPanelOK.PerformClick()
        Assert.False(form.pnlInputBox.Visible)
        Assert.True(form.tab.Enabled)
        form.Close()

        form = Start()
        ' Cancelling at the password prompt leaves the form not visible.
        form.btnInputPanelCancel.PerformClick()
        Assert.False(form.Visible)
    End Sub

    <Fact>
    Public Sub SettingsWrittenOnCloseAreReadAtTheNextStart()
        Dim form As Form1 = StartNew()
        ' Four settings are changed away from their starting values so the restart can show that
        ' each one persisted.
        form.optLangGreek.Checked = True
        form.chkOptShowClose.CheckState = CheckState.Unchecked
        form.chkOptAutoExport.CheckState = CheckState.Unchecked
        form.chkOptCheckPriorDate.CheckState = CheckState.Unchecked
        form.Close()

        form = Start()
        Assert.True(form.optLangGreek.Checked)
        Assert.Equal("Εισαγωγή", form.tabInput.Text)
        ' MinimizeBox is True after the restart, matching the unchecked close-button box as in the
        ' options test.
        Assert.True(form.MinimizeBox)
        Assert.False(form.chkOptAutoExport.Checked)
        Assert.False(form.chkOptCheckPriorDate.Checked)
        form.Close()
    End Sub

    <Fact>
    Public Sub MenusAndTabsShowTheirPageAndHelp()
        Dim form As Form1 = StartNew()
        form.mnuReports.PerformClick()
        ' Comparing tuples checks the page and its help text together, and a failure shows both
        ' values.
        Assert.Equal((1, "Use this screen to extract expense reports ordered by specific criteria"), (form.tab.SelectedIndex, form.lblHelp1.Text))
        form.mnuOptions.PerformClick()
        Assert.Equal((5, "Use this page to configure application settings"), (form.tab.SelectedIndex, form.lblHelp1.Text))
        form.mnuAbout.PerformClick()
        Assert.Equal((6, "This is the program information screen"), (form.tab.SelectedIndex, form.lblHelp1.Text))
        Assert.Equal("v1.5", form.lblVersion.Text)
        ' The expected date goes through FormatDateTime's short date, so the check holds under any
        ' current culture.
        Assert.Equal(FormatDateTime(#3/5/2007#, DateFormat.ShortDate), form.lblVersionDate.Text)
        ' Setting SelectedIndex directly also updates the help text, just as the menu items do.
        form.tab.SelectedIndex = 2
        Assert.StartsWith("Here you can review the saved data", form.lblHelp1.Text)
        form.tab.SelectedIndex = 3
        Assert.StartsWith("Here you can do some general data management", form.lblHelp1.Text)
        form.tab.SelectedIndex = 4
        Assert.StartsWith("Use this screen to setup the expense and payment categories", form.lblHelp1.Text)
        form.mnuNew.PerformClick()
        Assert.Equal((0, "Use this form to record new expenses"), (form.tab.SelectedIndex, form.lblHelp1.Text))
        form.mnuExit.PerformClick()
        Assert.False(form.Visible)
    End Sub

End Class
