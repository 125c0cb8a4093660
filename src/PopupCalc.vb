' Provides a calculator popup drawn by hand on a plain control. InitKeys computes 18 key
' rectangles once from the control width, and each OnPaint draws the caption, keys and display
' into an off-screen bitmap, then copies it to the screen. A mouse-up on a key either edits the
' entry string m_numbers or, for an operator, folds it into the running total m_buffer through
' CalculateNumber using the operator pressed before, so evaluation runs strictly left to right. OK
' folds the last entry, raises ValueChanged with m_buffer and hides the control, raising CloseUp.
' The close box hides it without ValueChanged.
Imports System.Drawing
Imports System.Globalization
Imports System.Windows.Forms

Public Class PopupCalc
    Inherits Control
    Public Event CloseUp As EventHandler
    ''' <summary>
    ''' Raised only by the OK key, with the computed total rather than the Value property, which
    ''' arithmetic never updates.
    ''' </summary>
    Public Event ValueChanged As ValueChangedEventHandler

    ''' <summary>
    ''' Layout and font settings; sizes are in pixels, and font sizes are in points, the Font
    ''' constructor's default unit.
    ''' </summary>
    Public Class ConstValues
        Public Const FontName As String = "Arial"
        Public Const FontSize As Integer = 8
        Public Const KeyFontName As String = "Arial"
        Public Const KeyFontSize As Integer = 9
        Public Const NumberFontName As String = "Arial"
        Public Const NumberFontSize As Integer = 11
        Public Const ControlWidth As Integer = 144
        Public Const ControlHeight As Integer = 164
        Public Const CaptionHeight As Integer = 20
        Public Shared ArrowButtonOffset As Size = New Size(2, 2)
        Public Shared ArrowButtonSize As Size = New Size(16, 16)
        Public Shared ArrowPointsOffset As Size = New Size(4, 5)
        Public Shared ArrowPointsSize As Size = New Size(8, 6)
        Public Shared BottomLabelsPos As Point
        Public Const BottomLabelHeight As Integer = 12
    End Class

    ''' <summary>
    ''' One on-screen key: rect is its hit and drawing area, text is both its label and the command
    ''' OnMouseUp dispatches on, and clicked paints it inverted.
    ''' </summary>
    Public Class CalcKey
        Public rect As Rectangle
        Public text As String
        Public clicked As Boolean = False
    End Class

    Private m_bmp As Bitmap
    Private m_graphics As Graphics
    Private m_font As Font
    Private m_fontNumber As Font
    Private m_brushNumberBack As SolidBrush
    Private m_brushNumberText As SolidBrush
    Private m_fontCaption As Font
    Private m_brushCaptionBack As SolidBrush
    Private m_brushCaptionText As SolidBrush
    Private m_fontKeys As Font
    Private m_brushKeysBack As SolidBrush
    Private m_brushKeysText As SolidBrush
    Private m_brushBack As SolidBrush
    Private m_penBack As Pen
    Private m_brushFrame As SolidBrush
    Private m_penFrame As Pen
    Private m_captureMouse As Boolean = False
    ''' <summary>
    ''' Has 19 slots; InitKeys fills indices 0 to 17, and every key loop stops at 17.
    ''' </summary>
    Private m_keys(18) As CalcKey
    Private m_rcRightButton As Rectangle = Rectangle.Empty
    ''' <summary>
    ''' Holds the current entry as typed, or the last result; CDbl parses it with the current
    ''' culture, matching m_decimalSeparator.
    ''' </summary>
    Private m_numbers As String = "0"
    Private m_value As Double = 0
    Private m_buffer As Double = 0
    ''' <summary>
    ''' Operator waiting for its right operand; empty means the next CalculateNumber just loads the
    ''' entry into m_buffer.
    ''' </summary>
    Private m_operator As String = ""
    ''' <summary>
    ''' Set by an operator key so the next digit starts a new entry instead of appending to the
    ''' shown total.
    ''' </summary>
    Private m_flagop As Boolean = False
    Private m_rightArrowPoints(2) As Point
    Private m_caption As String = ""
    Private m_numberFormatInfo As NumberFormatInfo = CultureInfo.CurrentCulture.NumberFormat
    Private m_decimalSeparator As String = m_numberFormatInfo.NumberDecimalSeparator
    Public Delegate Sub ValueChangedEventHandler(ByVal newValue As Double)

    Sub New()
        MyBase.New()

        Me.Visible = False
        Me.Location = New Point(0, 0)
        Me.Size = New Size(ConstValues.ControlWidth, ConstValues.ControlHeight)
        InitKeys()
    End Sub

    ''' <summary>
    ''' Turns a screen point into client coordinates of the top-level control, since p minus pp is
    ''' the negated screen origin of its client area. It then keeps the popup inside that area,
    ''' loads value, and shows the control, or hides it if already visible, because Display receives
    ''' Not Visible.
    ''' </summary>
    Public Sub ShowCalculator(ByVal position As Point, ByVal value As Double)
        If Me.Parent Is Nothing Then
            Me.TopLevelControl.Controls.Add(Me)
        End If
        Dim pos As Point = position
        Dim p As Point = Me.Parent.Location
        Dim pp As Point = Me.TopLevelControl.PointToScreen(Me.Parent.Location)
        pos.Offset(p.X - pp.X, p.Y - pp.Y)
        If pos.Y + Me.Size.Height > Me.TopLevelControl.ClientRectangle.Height Then
            ' When the popup would pass the bottom, it moves up by twice its height plus 2 (330
            ' pixels at 164 high); if that goes above the top, it is pinned to the bottom edge.
            pos.Y -= Me.Height + Me.Size.Height + 2
            If pos.Y < 0 Then
                pos.Y = Me.TopLevelControl.ClientRectangle.Height - Me.Size.Height
            End If
        End If
        If pos.X + Me.Size.Width > Me.TopLevelControl.ClientRectangle.Width Then
            pos.X = Me.TopLevelControl.ClientRectangle.Width - Me.Size.Width
        End If
        Caption = m_caption
        Me.Value = value
        Display(Not Visible, pos.X, pos.Y, Me.BackColor, Me.ForeColor)
    End Sub

    Public Property Value() As Double
        Get
            Return m_value
        End Get
        Set(ByVal Value As Double)
            m_value = Value
            m_numbers = m_value.ToString
            Me.Invalidate()
        End Set
    End Property

    Public Property Caption() As String
        Get
            Return m_caption
        End Get
        Set(ByVal Value As String)
            m_caption = Value
        End Set
    End Property

    ''' <summary>
    ''' When showing, clears mouse capture, applies colors and position, and brings the control in
    ''' front of its siblings with focus; hiding only clears Visible.
    ''' </summary>
    Public Sub Display(ByVal visible As Boolean, ByVal x As Integer, ByVal y As Integer, ByVal backColor As Color, ByVal foreColor As Color)
        If visible Then
            m_captureMouse = False
            Me.BackColor = backColor
            Me.ForeColor = foreColor
            Me.Left = x
            Me.Top = y
            Me.BringToFront()
            Me.Focus()
        End If
        Me.Visible = visible
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        ' The bitmap comes first because it creates m_graphics and the close-box geometry that
        ' DrawCaption uses.
        CreateMemoryBitmap()
        CreateGdiObjects()
        Dim g As Graphics = m_graphics
        g.Clear(Me.BackColor)
        DrawCaption(g)
        DrawKeys(g)
        DrawNumbers(g)
        g.DrawLine(m_penFrame, 4, 54, Me.Width - 4, 54)
        g.DrawRectangle(m_penFrame, 0, 0, Me.Width - 1, Me.Height - 1)
        Dim gr As Graphics = e.Graphics
        gr.DrawImage(m_bmp, 0, 0)
    End Sub

    ''' <summary>
    ''' Left empty because OnPaint covers the whole area from the bitmap, so no background erase
    ''' flashes before it.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
    End Sub

    ''' <summary>
    ''' Fills the 20-pixel caption bar and centers the caption (a 60-pixel-wide text on a width of
    ''' 144 starts at x 42), then draws the close box with its arrow.
    ''' </summary>
    Private Sub DrawCaption(ByVal g As Graphics)
        g.FillRectangle(m_brushCaptionBack, 0, 0, Me.Width, ConstValues.CaptionHeight)
        Dim [text] As String = m_caption
        Dim sz As Size = g.MeasureString([text], m_fontCaption).ToSize
        Dim x As Integer = CInt((Me.Width - sz.Width) / 2)
        Dim y As Integer = CInt((ConstValues.CaptionHeight - sz.Height) / 2)
        g.DrawString([text], m_fontCaption, m_brushCaptionText, x, y)
        g.FillRectangle(m_brushBack, m_rcRightButton)
        g.DrawRectangle(m_penFrame, m_rcRightButton)
        g.FillPolygon(m_brushFrame, m_rightArrowPoints)
    End Sub

    Private Sub InitKeys()
        Dim index As Integer
        ' With a one-character separator, indices 0 to 11 give the 3-by-4 grid 7 8 9 / 4 5 6 / 1 2
        ' 3 / 0 sep C, and indices 12 to 15 give / * - +; = and OK are set by hand below.
        Dim sData As String = "7894561230" & m_decimalSeparator & "C/*-+="
        ' At width 144, dx = dy = 24, dShift = 8 and the first row sits at y 58, so the grid
        ' columns start at x 8, 32 and 56.
        Dim dx As Integer = CInt(Me.Width / 6)
        Dim dy As Integer = dx
        Dim dShift As Integer = CInt(dx / 3)
        Dim nYPos As Integer = ConstValues.CaptionHeight + 38
        Dim row, col As Integer
        Dim x, y As Integer
        index = 0
        For row = 1 To 4
            For col = 1 To 3
                x = dShift + (col - 1) * dx
                y = nYPos + (row - 1) * dy
                m_keys(index) = New CalcKey
                m_keys(index).rect.Location = New Point(x, y)
                m_keys(index).rect.Width = dx
                m_keys(index).rect.Height = dy
                m_keys(index).text = sData.Substring(index, 1)
                index += 1
            Next col
        Next row
        For row = 1 To 2
            For col = 1 To 2
                ' Operator keys sit in two columns at x 88 and 112, on rows y 58 and 82.
                x = -dShift + (4 + (col - 1)) * dx
                y = nYPos + (row - 1) * dy
                m_keys(index) = New CalcKey
                m_keys(index).rect.Location = New Point(x, y)
                m_keys(index).rect.Width = dx
                m_keys(index).rect.Height = dy
                m_keys(index).text = sData.Substring(index, 1)
                index += 1
            Next col
        Next row
        ' = and OK are double width (48) at x 88, y 106 and 130, ending at y 154, inside the
        ' 164-pixel height.
        x = -dShift + (4) * dx
        y = nYPos + (2 * dy)
        m_keys(index) = New CalcKey
        m_keys(index).rect.Location = New Point(x, y)
        m_keys(index).rect.Width = 2 * dx
        m_keys(index).rect.Height = dy
        m_keys(index).text = "="
        m_keys(index + 1) = New CalcKey
        m_keys(index + 1).rect.Location = New Point(x, y + dy)
        m_keys(index + 1).rect.Width = 2 * dx
        m_keys(index + 1).rect.Height = dy
        m_keys(index + 1).text = "OK"
    End Sub

    ''' <summary>
    ''' The entry is right-aligned 4 pixels from the right edge below the caption; the pending
    ''' operator is drawn at the left of the same row.
    ''' </summary>
    Private Sub DrawNumbers(ByVal g As Graphics)
        Dim sz As Size = g.MeasureString(m_numbers, m_fontNumber).ToSize
        m_graphics.DrawString(m_numbers, m_fontNumber, m_brushNumberText, Me.Width - sz.Width - 4, ConstValues.CaptionHeight + 8)
        m_graphics.DrawString(m_operator, m_fontKeys, m_brushKeysText, 2, ConstValues.CaptionHeight + 8)
    End Sub

    ''' <summary>
    ''' Each key gets a frame and an inner fill, and pressed keys swap the fill and text brushes.
    ''' Text is centered using the size of "0" for every label.
    ''' </summary>
    Private Sub DrawKeys(ByVal g As Graphics)
        Dim sz As Size = g.MeasureString("0", m_fontKeys).ToSize
        Dim dx, dy As Integer
        Dim key As Integer
        Dim i, j As Integer
        Dim text As String
        For key = 0 To 17
            i = m_keys(key).rect.X
            j = m_keys(key).rect.Y
            dx = m_keys(key).rect.Width
            dy = m_keys(key).rect.Height
            text = m_keys(key).text
            g.DrawRectangle(m_penFrame, i, j, dx, dy)
            If m_keys(key).clicked Then
                g.FillRectangle(m_brushKeysText, i + 1, j + 1, dx - 1, dy - 1)
                g.DrawString(text, m_fontKeys, m_brushKeysBack, CSng(i + (dx - sz.Width) / 2), CSng(j + (dy - sz.Height) / 2))
            Else
                g.FillRectangle(m_brushKeysBack, i + 1, j + 1, dx - 1, dy - 1)
                g.DrawString(text, m_fontKeys, m_brushKeysText, CSng(i + (dx - sz.Width) / 2), CSng(j + (dy - sz.Height) / 2))
            End If
        Next key
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        ' The close box hides the popup without raising ValueChanged.
        If m_rcRightButton.Contains(e.X, e.Y) Then
            Me.Close()
        Else
            ' Only marks the key under the pointer as pressed; the action runs on mouse-up, for
            ' whichever key is under the pointer at release.
            For i As Integer = 0 To 17
                m_keys(i).clicked = False
                If m_keys(i).rect.Contains(e.X, e.Y) Then
                    m_keys(i).clicked = True
                End If
            Next i
            m_captureMouse = True
        End If
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        Dim i As Integer
        MyBase.OnMouseUp(e)
        For i = 0 To 17
            m_keys(i).clicked = False
            If m_keys(i).rect.Contains(e.X, e.Y) Then
                Dim text As String = m_keys(i).text.ToUpper
                Select Case text
                    Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9", m_decimalSeparator
                        ' The first digit after an operator replaces the shown total; a leading
                        ' separator gets a "0" in front, so with a dot separator, pressing it
                        ' after + shows "0.".
                        If m_flagop Then
                            m_numbers = m_keys(i).text
                            m_flagop = False
                            If m_numbers.StartsWith(m_decimalSeparator) Then m_numbers = "0" & m_numbers
                            Me.Invalidate()
                        Else
                            ' Typing stops at 12 characters, and a second separator is ignored,
                            ' e.g. "3.1" followed by "." stays "3.1".
                            If m_numbers.Length < 12 Then
                                If (m_keys(i).text <> m_decimalSeparator) Or InStr(m_numbers, m_decimalSeparator) = 0 Then m_numbers = m_numbers & m_keys(i).text
                                If m_numbers.StartsWith(m_decimalSeparator) Then m_numbers = "0" & m_numbers
                                Me.Invalidate()
                            End If
                        End If
                    ' C removes the last character rather than clearing. At one digit, with or
                    ' without a minus sign, it resets to "0".
                    Case "C"
                        If m_numbers.TrimStart("-"c).Length > 1 Then
                            m_numbers = m_numbers.Substring(0, m_numbers.Length - 1)
                            Me.Invalidate()
                        Else
                            m_numbers = "0"
                            Me.Invalidate()
                        End If
                    ' Folds the entry with the previously pending operator, then stores the new
                    ' one: 2 + 3 * 4 = gives 2, then 5 at *, then 20 at =, with no precedence.
                    Case "+", "-", "*", "/"
                        m_flagop = True
                        CalculateNumber()
                        m_operator = m_keys(i).text
                        Me.Invalidate()
                    Case "="
                        CalculateNumber()
                        m_flagop = False
                        m_operator = ""
                        Me.Invalidate()
                    Case "OK"
                        ' The last entry is folded in first, so m_buffer holds the final total
                        ' when ValueChanged fires.
                        CalculateNumber()
                        RaiseEvent ValueChanged(m_buffer)
                        Close()
                End Select
            End If
        Next i
        If m_captureMouse Then
            m_captureMouse = False
        End If
    End Sub

    ''' <summary>
    ''' Parses the entry, applies m_operator to m_buffer, and writes the total back as the entry
    ''' string so the display shows it.
    ''' </summary>
    Private Sub CalculateNumber()
        Dim dTmp As Double
        If m_numbers = "" Then m_numbers = "0"
        dTmp = CDbl(m_numbers)
        Select Case m_operator
            Case "+"
                m_buffer += dTmp
            Case "-"
                m_buffer -= dTmp
            Case "*"
                m_buffer *= dTmp
            Case "/"
                ' Division by zero leaves m_buffer unchanged, e.g. 8 / 0 keeps 8.
                If dTmp <> 0 Then m_buffer = m_buffer / dTmp
            Case ""
                m_buffer = dTmp
        End Select
        m_numbers = m_buffer.ToString
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
    End Sub

    Private Sub CreateMemoryBitmap()
        ' Rebuilt only when missing or when the control size no longer matches, so the close-box
        ' points follow the current width.
        If m_bmp Is Nothing OrElse m_bmp.Width <> Me.Width OrElse m_bmp.Height <> Me.Height Then
            m_bmp = New Bitmap(Me.Width, Me.Height)
            m_graphics = Graphics.FromImage(m_bmp)
            ' At width 144, the close box is the 16-by-16 square at (125, 2), and the arrow points
            ' are (133, 7), (137, 13) and (129, 13), a triangle with its apex at the top.
            m_rcRightButton = New Rectangle(Width - ConstValues.ArrowButtonOffset.Width - ConstValues.ArrowButtonSize.Width - 1, ConstValues.ArrowButtonOffset.Height, ConstValues.ArrowButtonSize.Width, ConstValues.ArrowButtonSize.Height)
            m_rightArrowPoints(0).X = m_rcRightButton.Left + ConstValues.ArrowPointsOffset.Width + CInt(ConstValues.ArrowPointsSize.Width / 2)
            m_rightArrowPoints(0).Y = m_rcRightButton.Top + ConstValues.ArrowPointsOffset.Height
            m_rightArrowPoints(1).X = m_rcRightButton.Left + ConstValues.ArrowPointsSize.Width + ConstValues.ArrowPointsOffset.Width
            m_rightArrowPoints(1).Y = m_rcRightButton.Top + ConstValues.ArrowPointsOffset.Height + ConstValues.ArrowPointsSize.Height
            m_rightArrowPoints(2).X = m_rcRightButton.Left + ConstValues.ArrowPointsOffset.Width
            m_rightArrowPoints(2).Y = m_rcRightButton.Top + ConstValues.ArrowPointsOffset.Height + ConstValues.ArrowPointsSize.Height
        End If
    End Sub

    ''' <summary>
    ''' Each object is created on first paint and then reused; only the back brush and pen are
    ''' recreated, when BackColor changes.
    ''' </summary>
    Private Sub CreateGdiObjects()
        If m_font Is Nothing Then
            m_font = New Font(ConstValues.FontName, ConstValues.FontSize)
        End If
        If m_brushNumberBack Is Nothing Then
            m_brushNumberBack = New SolidBrush(System.Drawing.SystemColors.Control)
        End If
        If m_brushNumberText Is Nothing Then
            m_brushNumberText = New SolidBrush(System.Drawing.SystemColors.ControlDarkDark)
        End If
        If m_fontNumber Is Nothing Then
            m_fontNumber = New Font(ConstValues.NumberFontName, ConstValues.NumberFontSize, FontStyle.Bold)
        End If
        If m_brushCaptionBack Is Nothing Then
            m_brushCaptionBack = New SolidBrush(System.Drawing.SystemColors.ActiveCaption)
        End If
        If m_brushCaptionText Is Nothing Then
            m_brushCaptionText = New SolidBrush(System.Drawing.SystemColors.ActiveCaptionText)
        End If
        If m_fontCaption Is Nothing Then
            m_fontCaption = New Font(ConstValues.FontName, ConstValues.FontSize, FontStyle.Bold)
        End If
        If m_brushKeysBack Is Nothing Then
            m_brushKeysBack = New SolidBrush(System.Drawing.SystemColors.ControlDark)
        End If
        If m_brushKeysText Is Nothing Then
            m_brushKeysText = New SolidBrush(System.Drawing.SystemColors.ControlText)
        End If
        If m_fontKeys Is Nothing Then
            m_fontKeys = New Font(ConstValues.FontName, ConstValues.KeyFontSize, FontStyle.Bold)
        End If
        ' Back brush and pen
        If (m_brushBack Is Nothing) OrElse (Not m_brushBack.Color.Equals(Me.BackColor)) Then
            m_brushBack = New SolidBrush(Me.BackColor)
        End If
        If (m_penBack Is Nothing) OrElse (Not m_penBack.Color.Equals(Me.BackColor)) Then
            m_penBack = New Pen(Me.BackColor)
        End If
        ' Frame brush and pen
        If m_brushFrame Is Nothing Then
            m_brushFrame = New SolidBrush(System.Drawing.SystemColors.WindowFrame)
        End If
        If m_penFrame Is Nothing Then
            m_penFrame = New Pen(System.Drawing.SystemColors.WindowFrame)
        End If
    End Sub

    ''' <summary>
    ''' Hidden before CloseUp fires, so handlers see Visible already False.
    ''' </summary>
    Private Sub Close()
        Hide()
        RaiseEvent CloseUp(Me, EventArgs.Empty)
    End Sub
End Class
