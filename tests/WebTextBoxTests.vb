Imports System.Reflection

''' <summary>
''' WebTextBox on a host form: case formats, numeric entry and its calculator, ListView search,
''' focus colours and balloon tips.
''' </summary>
Public Class WebTextBoxTests
    ''' <summary>
    ''' A WebTextBox whose key events a test raises as the keyboard would.
    ''' </summary>
    Private Class KeyBox
        Inherits WebTextBox

        ''' <summary>
        ''' Raises KeyPress and tells whether the box lets the key through.
        ''' </summary>
        Public Function Press(ByVal key As Char) As Boolean
            Dim e As New KeyPressEventArgs(key)
            OnKeyPress(e)
            Return Not e.Handled
        End Function

        Public Sub Down(ByVal key As Keys)
            OnKeyDown(New KeyEventArgs(key))
        End Sub
    End Class

    Private Declare Function XOpenDisplay Lib "libX11" (ByVal name As IntPtr) As IntPtr
    Private Declare Function XkbLockModifiers Lib "libX11" (ByVal display As IntPtr, ByVal device As UInteger, ByVal affect As UInteger, ByVal values As UInteger) As Boolean
    Private Declare Function XSync Lib "libX11" (ByVal display As IntPtr, ByVal discard As Boolean) As Integer

    Private Shared Sub SetCapsLock(ByVal value As Boolean)
        Const XkbUseCoreKbd As UInteger = &H100, LockMask As UInteger = 2
        Dim display As IntPtr = XOpenDisplay(IntPtr.Zero)
        XkbLockModifiers(display, XkbUseCoreKbd, LockMask, If(value, LockMask, 0UI))
        XSync(display, False)
    End Sub

    <Fact>
    Public Sub CaseFormats()
        Dim str As New WebString
        Assert.Equal("HELLO WORLD", str.ConvertCase("hELLO world", WebString.StringCase.UpperCase))
        Assert.Equal("hello world", str.ConvertCase("hELLO world", WebString.StringCase.LowerCase))
        Assert.Equal("Hello World", str.ConvertCase("hELLO world", WebString.StringCase.ProperCase))
        Assert.Equal("hELLO world", str.ConvertCase("hELLO world", WebString.StringCase.Normal))
        Using box As New WebTextBox
            box.Text = "a1b(2)-c,3.5@"
            box.StringFormat = WebString.StringCase.Numeric
            Assert.Equal("1(2)-,3.5", box.Text)
            box.StringFormat = WebString.StringCase.UpperCase
            box.Text = "typed"
            Assert.Equal("TYPED", box.Text)
        End Using
    End Sub

    <Fact>
    Public Sub CapsLockLeavesTextAsTyped()
        Dim str As New WebString
        SetCapsLock(True)
        Try
            Assert.Equal("hELLO", str.ConvertCase("hELLO", WebString.StringCase.UpperCase))
        Finally
            SetCapsLock(False)
        End Try
        Assert.Equal("HELLO", str.ConvertCase("hELLO", WebString.StringCase.UpperCase))
    End Sub

    <Fact>
    Public Sub NumericOnlyFiltersKeysAndKeepsWithinMaxAndMin()
        Using box As New KeyBox, frm As Form = ShowForm(box)
            box.Text = "a-1.5b"
            box.NumericOnly = True
            Assert.Equal("-1.5", box.Text)
            Assert.Equal(HorizontalAlignment.Right, box.TextAlign)
            Assert.False(box.Press("x"c))
            box.Max = 100
            box.Min = -50
            box.Text = "10"
            box.SelectionStart = 2
            Assert.False(box.Press("5"c))
            Assert.True(box.Press("0"c))
            box.Text = "-5"
            box.SelectionStart = 2
            Assert.False(box.Press("9"c))
            Assert.True(box.Press("0"c))
            box.Text = "250"
            box.Max = 100
            Assert.Equal("100", box.Text)
        End Using
    End Sub

    <Fact>
    Public Sub OnePointWithinDecimalPlacesAndMinusOnlyFirst()
        Using box As New KeyBox With {.NumericOnly = True, .Min = -100}, frm As Form = ShowForm(box)
            box.Text = "12.34"
            box.SelectionStart = 5
            Assert.False(box.Press("5"c))
            Assert.False(box.Press("."c))
            box.SelectionStart = 1
            Assert.True(box.Press("5"c))
            Assert.False(box.Press("-"c))
            box.SelectionStart = 0
            Assert.True(box.Press("-"c))
            box.Text = "12345"
            box.SelectionStart = 2
            Assert.False(box.Press("."c))
            box.SelectionStart = 3
            Assert.True(box.Press("."c))
            box.DecimalPlace = 0
            Assert.False(box.Press("."c))
            box.Text = "-5"
            box.SelectionStart = 0
            Assert.False(box.Press("-"c))
            box.Text = "5"
            box.Min = 0
            Assert.False(box.Press("-"c))
        End Using
    End Sub

    ''' <summary>
    ''' Types number into the open calculator and presses key there. Xvfb has no window manager to
    ''' give the calculator the keyboard, so the key goes to the form's own key handling.
    ''' </summary>
    Private Shared Sub Calculate(ByVal number As String, ByVal key As Keys)
        Dim calc As frmCalculator = Application.OpenForms.OfType(Of frmCalculator).Single()
        calc.txt_Number.Text = number
        GetType(Form).GetMethod("ProcessDialogKey", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(calc, {key})
    End Sub

    <Fact>
    Public Sub OperatorKeysOpenTheCalculator()
        Using box As New KeyBox With {.NumericOnly = True}, frm As Form = ShowForm(box)
            box.Text = "12"
            WhileModal(Sub() Calculate("30", Keys.Enter), Sub() box.Down(Keys.Add))
            Assert.Equal("42", box.Text)
            WhileModal(Sub() Calculate("5", Keys.Escape), Sub() box.Down(Keys.Add))
            Assert.Equal("42", box.Text)
            For Each entry In {(Keys.Subtract, "2", "40"), (Keys.Multiply, "3", "120"), (Keys.Divide, "8", "15"), (Keys.Oemplus, "1", "16"), (Keys.OemMinus, "6", "10")}
                WhileModal(Sub() Calculate(entry.Item2, Keys.Enter), Sub() box.Down(entry.Item1))
                Assert.Equal(entry.Item3, box.Text)
            Next
            box.Text = "0"
            Dim opened As Boolean = False
            WhileModal(Sub() opened = True, Sub() box.Down(Keys.Add))
            Assert.False(opened)
        End Using
    End Sub

    <Fact>
    Public Sub ListViewSearch()
        Dim list As New ListView
        list.Columns.Add("Name")
        list.Items.AddRange({New ListViewItem("Apple"), New ListViewItem("Avocado"), New ListViewItem("Banana")})
        Using box As New KeyBox, frm As Form = ShowForm(list, box)
            box.ListView = list
            box.Text = "A"
            Assert.True(box.Press("v"c))
            Assert.Equal("Avocado", list.SelectedItems(0).Text)
            Assert.False(box.Press("x"c))
            Assert.Equal("Apple", list.SelectedItems(0).Text)
            box.Text = "n"
            Assert.False(box.Press("a"c))
            box.SearchLeftOnly = False
            Assert.True(box.Press("a"c))
            Assert.Equal("Banana", list.SelectedItems(0).Text)
            box.Down(Keys.Down)
            Assert.Equal("Apple", box.Text)
            box.Down(Keys.Up)
            Assert.Equal("Banana", box.Text)
            Dim found As ListViewItem = Nothing
            AddHandler box.ListItemFound, Sub(item) found = item
            box.Press(vbCr)
            Assert.Same(list.Items(2), found)
        End Using
    End Sub

    <Fact>
    Public Sub EnterSelectsAndColoursLeaveStripsQuotes()
        Using box As New WebTextBox With {.EnterColor = Color.Yellow, .LeaveColor = Color.Gray}, other As New TextBox, frm As Form = ShowForm(other, box)
            box.Text = "it's ""ok"""
            box.Focus()
            Assert.Equal(Color.Yellow, box.BackColor)
            Assert.Equal(box.Text.Length, box.SelectionLength)
            other.Focus()
            Assert.Equal("its ok", box.Text)
            Assert.Equal(Color.Gray, box.BackColor)
        End Using
    End Sub

    <Fact>
    Public Sub BalloonTips()
        Using box As New WebTextBox With {.ToolTipTitle = "Hint", .ToolTipText = "Digits only"}, other As New TextBox, frm As Form = ShowForm(box, other)
            box.Focus()
            box.ShowTip(box.BaloonToolTip)
            Assert.Contains("Hint: Digits only", ShownTips())
            box.DestroyTip(box.BaloonToolTip)
            Assert.DoesNotContain("Hint: Digits only", ShownTips())
            box.ToolTipDelayTime = 300
            box.ShowTip(box.BaloonToolTip)
            Assert.DoesNotContain("Hint: Digits only", ShownTips())
            Pump(600)
            Assert.Contains("Hint: Digits only", ShownTips())
            other.Focus()
            Assert.DoesNotContain("Hint: Digits only", ShownTips())
            Using tip As New webtooltip
                tip.ShowToolTip(other, "Note", "Saved")
            End Using
            Assert.Contains("Note: Saved", ShownTips())
        End Using
    End Sub
End Class
