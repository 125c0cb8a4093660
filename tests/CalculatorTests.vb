Imports System.Reflection

Public Class CalculatorTests
    Inherits FormTests

    ''' <summary>
    ''' Calls the PopupCalc's non-public instance handler named by handler through reflection, with
    ''' a left-button single click at (x, y). A misspelt handler name leaves GetMethod returning
    ''' Nothing, so Invoke fails with a NullReferenceException.
    ''' </summary>
    Private Sub Mouse(ByVal calculator As PopupCalc, ByVal handler As String, ByVal x As Integer, ByVal y As Integer)
        GetType(PopupCalc).GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(calculator, {New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
    End Sub

    ''' <summary>
    ''' Clicks the calculator's keys, named by their labels and parted by spaces.
    ''' </summary>
    Private Sub Press(ByVal calculator As PopupCalc, ByVal keys As String)
        Dim all = CType(GetType(PopupCalc).GetField("m_keys", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(calculator), PopupCalc.CalcKey())
        For Each label As String In keys.Split(" "c)
            ' The m_keys array may hold Nothing entries, so they are skipped. First throws
            ' InvalidOperationException when no key carries the label.
            Dim rect As Drawing.Rectangle = all.First(Function(k) k IsNot Nothing AndAlso k.text = label).rect
            ' Clicks the key's centre using integer division: a key at X=10 with Width=30 is
            ' clicked at x=25.
            Mouse(calculator, "OnMouseUp", rect.X + rect.Width \ 2, rect.Y + rect.Height \ 2)
        Next
    End Sub

    <Fact>
    Public Sub CalculatorWritesItsResultIntoAmountAndItsCaptionButtonCloses()
        Dim form As Form1 = StartNew()
        form.btnPopup.PerformClick()
        Assert.True(form.Calculator.Visible)
        Assert.True(form.ClientRectangle.Contains(form.Calculator.Bounds))
        Press(form.Calculator, "7 * 8 OK")
        Assert.False(form.Calculator.Visible)
        Assert.Equal("56", form.txtAmount.Text)

        form.ctxCalculator.PerformClick()
        Assert.True(form.Calculator.Visible)
        form.Calculator.Refresh()
        ' The point (Width-10, 10) lies in the calculator's top-right corner. Pressing there must
        ' hide it and leave the 56 already written into txtAmount.
        Mouse(form.Calculator, "OnMouseDown", form.Calculator.Width - 10, 10)
        Assert.False(form.Calculator.Visible)
        Assert.Equal("56", form.txtAmount.Text)
        form.Close()
    End Sub

    <Fact>
    Public Sub KeysComputeLeftToRight()
        Dim form As Form1 = StartNew()
        ' Each entry is "keys|expected". 2+3*4 gives 20, so the keys work left to right as (2+3)*4
        ' and not by precedence. 8/0 leaves 8. In "1 2 3 C =", C leaves 12. After 2-7=, C and then
        ' +1= give 1.
        For Each sequence As String In {"2 + 3 * 4 =|20", "8 / 0 =|8", "1 2 3 C =|12", "2 - 7 = C + 1 =|1"}
            form.txtAmount.Text = "0"
            form.btnPopup.PerformClick()
            Press(form.Calculator, sequence.Split("|"c)(0) & " OK")
            Assert.Equal(sequence.Split("|"c)(1), form.txtAmount.Text)
        Next
        form.Close()
    End Sub

End Class
