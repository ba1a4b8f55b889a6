' Exercises WebTextBox on shown forms. KeyBox raises key events directly so a test can read
' whether a key was let through, while the focus tests send real keys with SendKeys inside a
' form's own modal loop. For that, the tests' own connection to the X display gives the form the
' input focus and sets Caps Lock. Modal windows such as the calculator run under WhileModal from a
' timer, and balloon tips are read back through ShownTips.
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
            ' Calling OnKeyPress only raises the event and inserts no character, so Text stays as
            ' the test last set it across presses.
            Dim e As New KeyPressEventArgs(key)
            OnKeyPress(e)
            ' A handler refuses a key by setting Handled, so the result is True when the box
            ' accepts the key.
            Return Not e.Handled
        End Function

        Public Sub Down(ByVal key As Keys)
            ' KeyDown runs the box's own key handling, such as the calculator operators and the
            ' ListView arrows, without a real keyboard.
            OnKeyDown(New KeyEventArgs(key))
        End Sub
    End Class

    ''' <summary>
    ''' Xlib calls used to change the display's keyboard state and input focus, which the toolkit
    ''' offers no way to do.
    ''' </summary>
    Private Declare Function XOpenDisplay Lib "libX11" (ByVal name As IntPtr) As IntPtr
    Private Declare Function XkbLockModifiers Lib "libX11" (ByVal display As IntPtr, ByVal device As UInteger, ByVal affect As UInteger, ByVal values As UInteger) As Boolean
    Private Declare Function XSync Lib "libX11" (ByVal display As IntPtr, ByVal discard As Boolean) As Integer
    Private Declare Function XSetInputFocus Lib "libX11" (ByVal display As IntPtr, ByVal window As IntPtr, ByVal revertTo As Integer, ByVal time As IntPtr) As Integer

    ''' <summary>
    ''' The tests' own connection to the X display that the forms are on.
    ''' </summary>
    Private Shared ReadOnly Display As IntPtr = XOpenDisplay(IntPtr.Zero)

    Private Shared Sub SetCapsLock(ByVal value As Boolean)
        ' The constants are Xlib's core keyboard id and its Caps Lock modifier bit. Passing the
        ' bit as the value locks Caps Lock and passing 0 unlocks it, and XSync makes the change
        ' take effect before the next conversion reads it.
        Const XkbUseCoreKbd As UInteger = &H100, LockMask As UInteger = 2
        XkbLockModifiers(Display, XkbUseCoreKbd, LockMask, If(value, LockMask, 0UI))
        XSync(Display, False)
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
            ' Setting the Numeric format reformats the text already present, keeping digits and "(
            ' ) - , ." and dropping the letters and "@".
            box.StringFormat = WebString.StringCase.Numeric
            Assert.Equal("1(2)-,3.5", box.Text)
            box.StringFormat = WebString.StringCase.UpperCase
            ' Once a case format is set, later assignments to Text are converted as well.
            box.Text = "typed"
            Assert.Equal("TYPED", box.Text)
        End Using
    End Sub

    <Fact>
    Public Sub CapsLockLeavesTextAsTyped()
        Dim str As New WebString
        ' Caps Lock is always turned off again in Finally, so a failed assertion cannot leave it
        ' on for later tests.
        SetCapsLock(True)
        Try
            ' With Caps Lock on, an UpperCase conversion gives the text back unchanged; the same
            ' call after unlocking upper-cases it.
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
            ' Turning NumericOnly on strips what is already there down to "-1.5" and right-aligns
            ' the text.
            box.NumericOnly = True
            Assert.Equal("-1.5", box.Text)
            Assert.Equal(HorizontalAlignment.Right, box.TextAlign)
            Assert.False(box.Press("x"c))
            box.Max = 100
            box.Min = -50
            box.Text = "10"
            box.SelectionStart = 2
            ' With the caret after "10", a 5 would make 105, above Max 100, and is refused, while
            ' a 0 makes exactly 100 and is accepted.
            Assert.False(box.Press("5"c))
            Assert.True(box.Press("0"c))
            box.Text = "-5"
            box.SelectionStart = 2
            ' With "-5", a 9 would make -59, below Min -50, and is refused, while a 0 makes -50.
            Assert.False(box.Press("9"c))
            Assert.True(box.Press("0"c))
            box.Text = "250"
            ' Setting Max below the current value clamps the text to Max.
            box.Max = 100
            Assert.Equal("100", box.Text)
            box.Min = 10
            box.Text = ""
            ' An empty box takes a first digit even when that digit alone is below Min.
            Assert.True(box.Press("1"c))
        End Using
    End Sub

    <Fact>
    Public Sub OnePointWithinDecimalPlacesAndMinusOnlyFirst()
        Using box As New KeyBox With {.NumericOnly = True, .Min = -100}, frm As Form = ShowForm(box)
            box.Text = "12.34"
            box.SelectionStart = 5
            ' With the caret at the end of "12.34", a third decimal is refused, and a second point
            ' is refused anywhere.
            Assert.False(box.Press("5"c))
            Assert.False(box.Press("."c))
            box.SelectionStart = 1
            ' Digits still go into the integer part, and a minus sign is refused anywhere except
            ' position 0.
            Assert.True(box.Press("5"c))
            Assert.False(box.Press("-"c))
            box.SelectionStart = 0
            Assert.True(box.Press("-"c))
            box.Text = "12345"
            box.SelectionStart = 2
            ' A point at position 2 of "12345" would leave three decimals, "345", and is refused;
            ' at position 3 it leaves two and is accepted. With DecimalPlace 0, no point is
            ' accepted.
            Assert.False(box.Press("."c))
            box.SelectionStart = 3
            Assert.True(box.Press("."c))
            box.DecimalPlace = 0
            Assert.False(box.Press("."c))
            box.Text = "-5"
            box.SelectionStart = 0
            ' A second minus sign is refused, and with Min 0 no minus sign is accepted.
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
        ' The calculator must already be open, and only one may be; Single throws otherwise.
        Dim calc As frmCalculator = Application.OpenForms.OfType(Of frmCalculator).Single()
        calc.txt_Number.Text = number
        ' ProcessDialogKey is protected, so it is called through reflection; it runs the form's
        ' Enter or Escape handling as a real key press would.
        GetType(Form).GetMethod("ProcessDialogKey", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(calc, {key})
    End Sub

    <Fact>
    Public Sub OperatorKeysOpenTheCalculator()
        Using box As New KeyBox With {.NumericOnly = True}, frm As Form = ShowForm(box)
            box.Text = "12"
            ' Pressing Add opens the calculator modally, so the timer in WhileModal works it.
            ' Enter gives 12 + 30 = 42, and Escape closes it with the value left at 42.
            WhileModal(Sub() Calculate("30", Keys.Enter), Sub() box.Down(Keys.Add))
            Assert.Equal("42", box.Text)
            WhileModal(Sub() Calculate("5", Keys.Escape), Sub() box.Down(Keys.Add))
            Assert.Equal("42", box.Text)
            ' Each step starts from the last result: 42 - 2 = 40, 40 * 3 = 120, 120 / 8 = 15, then
            ' Oemplus gives 15 + 1 = 16 and OemMinus 16 - 6 = 10, so those two keys act as + and
            ' -.
            For Each entry In {(Keys.Subtract, "2", "40"), (Keys.Multiply, "3", "120"), (Keys.Divide, "8", "15"), (Keys.Oemplus, "1", "16"), (Keys.OemMinus, "6", "10")}
                WhileModal(Sub() Calculate(entry.Item2, Keys.Enter), Sub() box.Down(entry.Item1))
                Assert.Equal(entry.Item3, box.Text)
            Next
            box.Text = "0"
            Dim opened As Boolean = False
            ' With the value 0, Add opens no calculator; WhileModal's action never runs, so opened
            ' stays False.
            WhileModal(Sub() opened = True, Sub() box.Down(Keys.Add))
            Assert.False(opened)
        End Using
    End Sub

    ''' <summary>
    ''' Shows frm modally, gives its window the X input focus that a window manager would give it,
    ''' then runs each step in turn and returns the control that has the focus after each. Mono's
    ''' Application.DoEvents does not pre-process keys, so Tab moves the focus only in a form's own
    ''' message loop, and the keys that SendKeys sends go to the window with the X input focus.
    ''' </summary>
    Private Shared Function FocusAfterEach(ByVal frm As Form, ByVal ParamArray steps() As Action) As List(Of Control)
        Dim focused As New List(Of Control)
        ' index starts at -1 so that the first tick only gives the window the X input focus and
        ' later ticks each run one step.
        Dim index As Integer = -1
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   If index < 0 Then
                                       ' RevertTo 1 is Xlib's RevertToPointerRoot and a zero time
                                       ' means CurrentTime; XSync makes sure the focus has moved
                                       ' before the first step sends keys.
                                       XSetInputFocus(Display, frm.Handle, 1, IntPtr.Zero)
                                       XSync(Display, False)
                                   Else
                                       ' Each tick first records where the previous step left the
                                       ' focus, so the list gets exactly one entry per step. After
                                       ' the last step the form is closed, which ends ShowDialog.
                                       focused.Add(frm.ActiveControl)
                                   End If
                                   index += 1
                                   If index < steps.Length Then steps(index)() Else frm.Close()
                               End Sub
        timer.Start()
        frm.ShowDialog()
        timer.Dispose()
        Return focused
    End Function

    <Fact>
    Public Sub EnterBackspaceAndArrowsMoveTheFocusAtTheEdges()
        Using first As New TextBox, box As New WebTextBox With {.Text = "abc"}, last As New TextBox, frm As New Form
            frm.Controls.AddRange({first, box, last})
            ' Each step puts the focus back in the box and sets the caret or selection first, so
            ' every key starts from the box.
            Dim typeAt = Function(start As Integer, length As Integer, keys As String) _
                             Sub()
                                 box.Focus()
                                 box.Select(start, length)
                                 SendKeys.Send(keys)
                             End Sub
            Dim focused As List(Of Control) = FocusAfterEach(frm,
                typeAt(1, 0, "{ENTER}"), typeAt(0, 0, "{BS}"), typeAt(0, 3, "{BS}"),
                typeAt(2, 0, "{BS}"), typeAt(1, 0, "{LEFT}"), typeAt(1, 0, "{RIGHT}"),
                typeAt(0, 0, "{UP}"), typeAt(2, 0, "{DOWN}"), typeAt(2, 0, "{TAB}"),
                Sub()
                    box.DisableTab = True
                    typeAt(2, 0, "{TAB}")()
                End Sub)
            ' Enter moves on. Backspace at position 0 moves back even with text selected and
            ' deletes nothing, while Backspace at position 2 deletes "b" and stays. Left and Right
            ' inside the text stay, Up at the start and Down at the end move, and Tab moves on
            ' unless DisableTab is set.
            Assert.Equal(New Control() {last, first, first, box, box, box, first, last, last, box}, focused)
            Assert.Equal("ac", box.Text)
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
            ' The text stays "A" between presses: "Av" begins Avocado, so it is selected and the
            ' key accepted, while "Ax" begins no item, so the key is refused and Apple ends up
            ' selected.
            Assert.True(box.Press("v"c))
            Assert.Equal("Avocado", list.SelectedItems(0).Text)
            Assert.False(box.Press("x"c))
            Assert.Equal("Apple", list.SelectedItems(0).Text)
            box.Text = "n"
            ' "na" begins no item, so it is refused while SearchLeftOnly is on. Once it is off,
            ' the match may lie inside an item, and "Banana" is found.
            Assert.False(box.Press("a"c))
            box.SearchLeftOnly = False
            Assert.True(box.Press("a"c))
            Assert.Equal("Banana", list.SelectedItems(0).Text)
            ' Down from the last item wraps to the first and Up from the first wraps to the last,
            ' and each puts the item's text in the box.
            box.Down(Keys.Down)
            Assert.Equal("Apple", box.Text)
            box.Down(Keys.Up)
            Assert.Equal("Banana", box.Text)
            Dim found As ListViewItem = Nothing
            AddHandler box.ListItemFound, Sub(item) found = item
            ' Enter raises ListItemFound with the selected item, here Banana.
            box.Press(vbCr)
            Assert.Same(list.Items(2), found)
        End Using
    End Sub

    <Fact>
    Public Sub EnterSelectsAndColoursLeaveStripsQuotes()
        Using box As New WebTextBox With {.EnterColor = Color.Yellow, .LeaveColor = Color.Gray}, other As New TextBox, frm As Form = ShowForm(other, box)
            box.Text = "it's ""ok"""
            ' Gaining the focus sets EnterColor and selects all the text; losing it sets
            ' LeaveColor and removes every single and double quote.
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
            ' The designer writes Centered only where it differs from its DefaultValue.
            Assert.False(ComponentModel.TypeDescriptor.GetProperties(box)("Centered").ShouldSerializeValue(box))
            box.Focus()
            ' The tip appears at once while the delay time is 0, and DestroyTip hides it.
            box.ShowTip(box.BaloonToolTip)
            Assert.Contains("Hint: Digits only", ShownTips())
            box.DestroyTip(box.BaloonToolTip)
            Assert.DoesNotContain("Hint: Digits only", ShownTips())
            box.ToolTipDelayTime = 300
            box.ShowTip(box.BaloonToolTip)
            Assert.DoesNotContain("Hint: Digits only", ShownTips())
            ' The delay timer ticks only while messages are processed, so the tip appears only
            ' after pumping past the 300 ms delay.
            Pump(600)
            Assert.Contains("Hint: Digits only", ShownTips())
            ' Moving the focus off the box hides its tip.
            other.Focus()
            Assert.DoesNotContain("Hint: Digits only", ShownTips())
            Using tip As New webtooltip
                ' webtooltip shows the same "Title: text" form through the same ToolTip windows
                ' that ShownTips reads.
                tip.ShowToolTip(other, "Note", "Saved")
                Assert.Contains("Note: Saved", ShownTips())
            End Using
        End Using
    End Sub
End Class
