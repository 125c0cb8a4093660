''' <summary>
''' Checks that a first start, after Reset removes the database and settings, creates LogiNET.sdf,
''' seeds the expense and payment lists in a fixed order, and shows the welcome panel with the tabs
''' disabled until its OK is clicked, while a second start without Reset skips the welcome and keeps
''' the seven seeded categories.
''' </summary>
Public Class StartTests
    Inherits FormTests

    <Fact>
    Public Sub FirstStartCreatesDatabaseWithSeededCategoriesAndWelcomes()
        Reset()
        Dim form As Form1 = Start()
        Assert.True(File.Exists(AppFile("LogiNET.sdf")))
        Assert.Equal({"Meals", "Fuel", "Going out", "Super Market", "Games", "Gifts", "Rent"}, form.cmbExpense.Items.Cast(Of String))
        Assert.Equal({"Cash", "VISA", "Mastercard", "Diners"}, form.cmbPayment.Items.Cast(Of String))
        Assert.Equal(0, form.tab.SelectedIndex)
        Assert.True(form.pnlWelcome.Visible)
        Assert.False(form.tab.Enabled)
        form.btnWelcomeOK.PerformClick()
        Assert.True(form.tab.Enabled)
        Assert.False(form.pnlWelcome.Visible)
        form.Close()

        form = Start()
        Assert.False(form.pnlWelcome.Visible)
        Assert.Equal(7, form.cmbExpense.Items.Count)
        form.Close()
    End Sub

End Class
