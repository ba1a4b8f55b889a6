Imports Microsoft.VisualBasic.CompilerServices
Imports System.ComponentModel
Imports System.Runtime.InteropServices

Public Class WebTextBox
    Inherits TextBox
    ''' <summary>
    ''' This is the default balloon tooltip used by the ToolTip* properties and destroyed on Leave
    ''' and MouseDown. The BaloonToolTip setter can replace it, but the tooltip setters only push
    ''' values to whichever instance is current at the time.
    ''' </summary>
    Dim TT1 As New CBalloonToolTip
    ''' <summary>
    ''' This flag is raised while TextChanged rewrites Text itself, so that the rewrite does not
    ''' re-enter the handler.
    ''' </summary>
    Dim ByCodeChange As Boolean = False

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call.
        ConnectList()
    End Sub

    Private glb_ToolTip_Style As CBalloonToolTip.ttStyleEnum = CBalloonToolTip.ttStyleEnum.TTBalloon
    Private glb_ToolTip_IconType As CBalloonToolTip.ttIconType = CBalloonToolTip.ttIconType.TTNoIcon
    Private glb_ToolTip_Title As String = "Title"
    Private glb_ToolTip_TipText As String = "Sample Text"
    Private glb_ToolTip_PopupOnDemand As Boolean = True
    Private glb_ToolTip_Centered As Boolean = False
    Private glb_ToolTip_ForeColor As Color = Color.Black
    Private glb_ToolTip_BackColor As Color = Color.LightYellow
    Private glb_ToolTip_DelayTime As Long = 1000
    Private glb_ToolTip_VisibleTime As Long = 4000
    Private glb_ToolTip_Font As Font = New Font("verdana", 8, FontStyle.Regular)
    Private WM_KEYDOWN As Integer = &H100
    Dim frmCal As New frmCalculator
    Dim MyString As New WebString
    ''' <summary>
    ''' This is a shared scratch counter. StringFormat and NumericOnly use it as a loop index, and
    ''' TextChanged uses it to hold the caret position.
    ''' </summary>
    Dim glb_i_Int16 As Int16 = 0
    Dim glb_Max_Double As Double = 999999999999
    Dim glb_Min_Double As Double = -999999999999

    Dim glb_Decimal_Int16 As Int16 = 2

    ''' <summary>
    ''' This holds the Split result of the text around the decimal point during KeyPress, and index
    ''' 1 is the fractional part.
    ''' </summary>
    Dim glb_DecimalParts_Object
    Dim WithEvents Ext_List_View As ListView
    Dim glb_Char_String As String = ""
    Dim glb_Cleaned_String As String = ""
    Dim glb_tmpEnterSelection_Boolean As Boolean = True
    Dim glb_tmpEnterFocusNext_Boolean As Boolean = True
    Dim glb_SearchLeftOnly_Boolean As Boolean = True

    Dim glb_Focused_Boolean As Boolean = False

    Dim glb_UseGrad_Boolean As Boolean = False
    Dim glb_AlignRightStrictly_Boolean As Boolean = True

    Dim glb_ConnectToListView_Boolean As Boolean = False

    Dim glb_EnterColor_Color As Color = Color.White
    Dim glb_LeaveColor_Color As Color = Color.White
    Dim glb_EnterForeColor_Color As Color = Color.Black
    Dim glb_LeaveForeColor_Color As Color = Color.Black
    Dim glb_isNumeric_Boolean As Boolean = False
    Dim glb_SearchColumnIndex_Integer As Integer = 0
    Dim glb_tmpLeftRightFocusNext_Boolean As Boolean = True
    Dim glb_DisableTab_Boolean As Boolean = False


    Dim tmpStrFormat As WebString.StringCase = WebString.StringCase.Normal
    ''' <summary>
    ''' WParam is compared with the Tab key code for every message routed here. When DisableTab
    ''' is on, the method returns False without calling the base class, so the base class does not
    ''' get to use Tab for focus navigation.
    ''' </summary>
    Public Overrides Function PreProcessMessage(ByRef msg As System.Windows.Forms.Message) As Boolean
        If msg.WParam.ToInt32 = Keys.Tab And glb_DisableTab_Boolean Then

            PreProcessMessage = False
        Else
            PreProcessMessage = MyBase.PreProcessMessage(msg)
        End If
    End Function
    ''' <summary>
    ''' Numeric keeps digits, sign, parentheses, comma and period and strips the rest. Every other
    ''' case is handed to MyString.ConvertCase. Any exception in either path is swallowed, so an
    ''' invalid value leaves the text as it was before the failing step.
    ''' </summary>
    <Category("BrasaTia Modifications"), Description("Determines the Format and CASE of the String"), DefaultValue(0)> _
    Public Property StringFormat() As WebString.StringCase
        Get
            Return tmpStrFormat
        End Get
        Set(ByVal Value As WebString.StringCase)
            ' The numeric cleanup marks every disallowed character with "@" and then deletes all
            ' "@" marks, so an "@" already in the text is removed as well. For example, "a1b2"
            ' becomes "@1@2" and then "12". Each Replace swaps one character for one, so the
            ' length fixed at the start of the loop stays valid, and the text-compare Replace also
            ' marks the other letter case.
            Try
                tmpStrFormat = Value
                If tmpStrFormat = WebString.StringCase.Numeric Then
                    glb_Cleaned_String = Me.Text
                    For glb_i_Int16 = 1 To Len(glb_Cleaned_String)
                        glb_Char_String = Mid(glb_Cleaned_String, glb_i_Int16, 1)
                        If glb_Char_String <> "@" Then
                            If Not IsNumeric(glb_Char_String) And glb_Char_String <> "-" And glb_Char_String <> "+" And glb_Char_String <> "(" And glb_Char_String <> ")" And glb_Char_String <> "," And glb_Char_String <> "." Then
                                glb_Cleaned_String = Replace(glb_Cleaned_String, glb_Char_String, "@", Compare:=CompareMethod.Text)
                            End If
                        End If
                    Next
                    Text = Replace(glb_Cleaned_String, "@", "", Compare:=CompareMethod.Text)
                    glb_Char_String = ""
                    glb_Cleaned_String = ""
                Else
                    Text = MyString.ConvertCase(Text, Value)
                End If
            Catch
            End Try
        End Set
    End Property

    ''' <summary>
    ''' When this is True, entering or double-clicking selects all the text. When it is False, Enter
    ''' puts the caret at the end.
    ''' </summary>
    <DefaultValue(True), Category("BrasaTia Modifications"), Description("Determines whether the text of the control will be SELECTED or NOT when got focus")> _
        Public Property SelectedOnEnter() As Boolean
        Get
            Return glb_tmpEnterSelection_Boolean
        End Get
        Set(ByVal Value As Boolean)
            glb_tmpEnterSelection_Boolean = Value
        End Set
    End Property
    ''' <summary>
    ''' Setting this to True runs ConnectList. If a ListView is attached, that switches off Enter
    ''' and arrow focus moving, and if none is attached, it resets this flag to False.
    ''' </summary>
    <DefaultValue(False), Category("BrasaTia ListView"), Description("Determines whether ListView Is To Be Used Or Not for Searching Purpose")> _
    Public Property ConnectToListView() As Boolean
        Get
            Return glb_ConnectToListView_Boolean
        End Get
        Set(ByVal Value As Boolean)
            glb_ConnectToListView_Boolean = Value
            If Value Then ConnectList()
        End Set
    End Property

    <Category("BrasaTia Modifications"), DefaultValue(True), Description("Determines whether next control got focus by pressing ENTER key or not ")> _
           Public Property OnEnterBackMoveFocus() As Boolean
        Get
            Return glb_tmpEnterFocusNext_Boolean
        End Get
        Set(ByVal Value As Boolean)
            glb_tmpEnterFocusNext_Boolean = Value
        End Set
    End Property
    <DefaultValue(True), Category("BrasaTia Modifications"), Description("Determines whether next or Previous control got focus by pressing Right or Left key or not ")> _
      Public Property OnLeftRightMoveFocus() As Boolean
        Get
            Return glb_tmpLeftRightFocusNext_Boolean
        End Get
        Set(ByVal Value As Boolean)
            glb_tmpLeftRightFocusNext_Boolean = Value
        End Set
    End Property
    ''' <summary>
    ''' Turning this on strips everything except digits, "-" and "." from the current text and
    ''' right-aligns the text if AlignRightStrictly is set. Turning it off leaves the text and
    ''' alignment as they are. From then on, KeyPress filters each typed character.
    ''' </summary>
    <Category("BrasaTia Numeric Only"), DefaultValue(False), Description("Determines whether Control accepts NUMERIC data only")> _
    Public Property NumericOnly() As Boolean
        Get
            Return glb_isNumeric_Boolean
        End Get
        Set(ByVal Value As Boolean)
            glb_isNumeric_Boolean = Value
            If glb_isNumeric_Boolean Then
                glb_Cleaned_String = Me.Text
                For glb_i_Int16 = 1 To Len(glb_Cleaned_String)
                    glb_Char_String = Mid(glb_Cleaned_String, glb_i_Int16, 1)
                    If glb_Char_String <> "@" Then
                        If Not IsNumeric(glb_Char_String) And glb_Char_String <> "-" And glb_Char_String <> "." Then
                            glb_Cleaned_String = Replace(glb_Cleaned_String, glb_Char_String, "@", Compare:=CompareMethod.Text)
                        End If
                    End If
                Next
                Text = Replace(glb_Cleaned_String, "@", "", Compare:=CompareMethod.Text)
                glb_Char_String = ""
                glb_Cleaned_String = ""
                If glb_AlignRightStrictly_Boolean Then TextAlign = HorizontalAlignment.Right
            End If
        End Set
    End Property
    <Category("BrasaTia Modifications"), DefaultValue(False), Description("Determines whether Control accepts TAB key")> _
    Public Property DisableTab() As Boolean
        Get
            Return glb_DisableTab_Boolean
        End Get
        Set(ByVal Value As Boolean)
            glb_DisableTab_Boolean = Value
        End Set
    End Property

    ''' <summary>
    ''' Assigning a non-null list sets ConnectToListView, which runs ConnectList. Assigning Nothing
    ''' leaves the flag and the focus settings unchanged.
    ''' </summary>
    <Category("BrasaTia ListView"), DefaultValue(False), Description("Usable External List View")> _
   Public Property ListView() As ListView
        Get
            Return Ext_List_View
        End Get
        Set(ByVal Value As ListView)
            Ext_List_View = Value
            If Not Value Is Nothing Then ConnectToListView = True

        End Set
    End Property

    <Category("BrasaTia ToolTip"), Description("Usable External Baloon ToolTip")> _
    Public Property BaloonToolTip() As CBalloonToolTip
        Get
            Return TT1
        End Get
        Set(ByVal Value As CBalloonToolTip)
            TT1 = Value
        End Set
    End Property

    ''' <summary>
    ''' With NumericOnly, TextAlignChanged forces Right back whenever anything else changes the
    ''' alignment.
    ''' </summary>
    <DefaultValue(True), Category("BrasaTia Numeric Only"), Description("Determines whether Alignt is Strictly Right for NUMERIC ONLY data")> _
    Public Property AlignRightStrictly() As Boolean
        Get
            Return glb_AlignRightStrictly_Boolean
        End Get
        Set(ByVal Value As Boolean)
            glb_AlignRightStrictly_Boolean = Value
            If Value And glb_isNumeric_Boolean Then TextAlign = HorizontalAlignment.Right
        End Set
    End Property

    ''' <summary>
    ''' The bounds are checked on each keystroke in KeyPress and once when the bound is set. For
    ''' example, with NumericOnly on and text "250", setting Max to 100 replaces the text with
    ''' "100".
    ''' </summary>
    <DefaultValue(999999999999), Category("BrasaTia Numeric Only"), Description("Maximum Acceptable Value for  NumericOnly data")>
    Public Property Max() As Double
        Get
            Return glb_Max_Double
        End Get
        Set(ByVal Value As Double)
            glb_Max_Double = Value

            If glb_isNumeric_Boolean And Val(Text) > Value Then Text = Value
        End Set
    End Property
    <DefaultValue(-999999999999), Category("BrasaTia Numeric Only"), Description("Minimum Acceptable Value for  NumericOnly data")>
    Public Property Min() As Double
        Get
            Return glb_Min_Double
        End Get
        Set(ByVal Value As Double)
            glb_Min_Double = Value
            If glb_isNumeric_Boolean And Val(Text) < Value Then Text = Value
        End Set
    End Property
    ''' <summary>
    ''' This is only enforced as keys are typed. Text set in code or pasted is not trimmed to this
    ''' many places.
    ''' </summary>
    <Category("BrasaTia Numeric Only"), DefaultValue(2), Description("Decimal Places after PERIOD")> _
    Public Property DecimalPlace() As Int16
        Get
            Return glb_Decimal_Int16
        End Get
        Set(ByVal Value As Int16)
            glb_Decimal_Int16 = Value
        End Set
    End Property

    ''' <summary>
    ''' In NameExistsInList, True compares only the start of each cell (prefix match) and False
    ''' matches the typed text anywhere in the cell.
    ''' </summary>
    <DefaultValue(True), Category("BrasaTia Modifications"), Description("Set this property True to Search like %str% mode, Setting it False will search like str% !")> _
    Public Property SearchLeftOnly() As Boolean
        Get
            Return glb_SearchLeftOnly_Boolean
        End Get
        Set(ByVal Value As Boolean)
            glb_SearchLeftOnly_Boolean = Value
        End Set
    End Property

    <Category("BrasaTia Modifications"), Description("Determines the BackColor of the Control When Control Got Focus")> _
    Public Property EnterColor() As Color
        Get
            Return glb_EnterColor_Color
        End Get
        Set(ByVal Value As Color)
            glb_EnterColor_Color = Value
        End Set
    End Property
    ''' <summary>
    ''' Unlike EnterColor, this applies the colour immediately, because the control is assumed to be
    ''' unfocused when it is set.
    ''' </summary>
    <Category("BrasaTia Modifications"), Description("Determines the BackColor of the Control When Control Lost Focus")> _
    Public Property LeaveColor() As Color
        Get
            Return glb_LeaveColor_Color
        End Get
        Set(ByVal Value As Color)
            glb_LeaveColor_Color = Value
            BackColor = Value
        End Set
    End Property

    <Category("BrasaTia Modifications"), Description("Determines the ForeColor of the Control When Control Got Focus")> _
       Public Property EnterForeColor() As Color
        Get
            Return glb_EnterForeColor_Color
        End Get
        Set(ByVal Value As Color)
            glb_EnterForeColor_Color = Value
        End Set
    End Property

    ''' <summary>
    ''' Changing the column runs ConnectList again. With a list attached, that switches the Enter
    ''' and arrow focus moving off.
    ''' </summary>
    <Category("BrasaTia ListView"), Description("Determines the ForeColor of the Control When Control Lost Focus")> _
     Public Property SearchColumnIndex() As Integer
        Get
            Return glb_SearchColumnIndex_Integer
        End Get
        Set(ByVal Value As Integer)
            glb_SearchColumnIndex_Integer = Value
            ConnectList()
        End Set
    End Property

    <Category("BrasaTia Modifications"), Description("Determines the ForeColor of the Control When Control Lost Focus")> _
    Public Property LeaveForeColor() As Color
        Get
            Return glb_LeaveForeColor_Color
        End Get
        Set(ByVal Value As Color)
            glb_LeaveForeColor_Color = Value
            ForeColor = Value
        End Set
    End Property
    ''' <summary>
    ''' The Enter colours set here are restored to the Leave colours in WebTextBox_Leave.
    ''' </summary>
    Private Sub WebTextBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Enter

        BackColor = glb_EnterColor_Color
        ForeColor = glb_EnterForeColor_Color
        If glb_tmpEnterSelection_Boolean Then SelectAll() Else SelectionStart = Len(Text)

    End Sub

    Private Sub WebTextBox_TextAlignChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.TextAlignChanged

        If glb_isNumeric_Boolean And glb_AlignRightStrictly_Boolean Then TextAlign = HorizontalAlignment.Right

    End Sub


    ''' <summary>
    ''' This stores the list directly without running ConnectList, so the list's view settings and
    ''' the focus-moving flags are left as they are.
    ''' </summary>
    Public Sub GetExternalListView(ByRef ListViewName As ListView)
        Ext_List_View = ListViewName
    End Sub

    ''' <summary>
    ''' Every user edit is passed through the StringFormat case conversion. Assigning Text resets
    ''' the caret, so the caret is saved first and put back afterwards. Clearing the text also
    ''' clears the list selection.
    ''' </summary>
    Private Sub WebTextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.TextChanged
        If ByCodeChange = True Then Exit Sub
        If Len(Text) = 0 Then ClearSelectionsInListView()
        If Len(Text) > 0 Then

            If SelectionStart >= 0 Then glb_i_Int16 = SelectionStart
            ByCodeChange = True
            Text = MyString.ConvertCase(Text, tmpStrFormat)
            ByCodeChange = False
            If glb_i_Int16 >= 0 Then SelectionStart = glb_i_Int16
        End If
    End Sub
    Private Sub WebTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Incremental search runs only when both focus-moving options are off and a list is
        ' attached, which is the state ConnectList leaves behind.
        If Not glb_tmpEnterFocusNext_Boolean And Not glb_tmpLeftRightFocusNext_Boolean And Not ListView Is Nothing Then

            ' Enter with a selected item raises ListItemFound and stops. Without a selection, it
            ' falls through to the rest of the handler.
            If e.KeyChar = Microsoft.VisualBasic.vbCr Then
                If Not ListView Is Nothing Then
                    If ListView.SelectedItems.Count >= 1 Then
                        RaiseEvent ListItemFound(ListView.SelectedItems(0))
                        Exit Sub
                    End If
                End If
            Else
                ' For a backspace, the list is searched for the text minus its last
                ' character, and the key itself is still let through.
                If e.KeyChar = Microsoft.VisualBasic.vbBack Then
                    If Len(Text) > 1 Then
                        NameExistsInList(Microsoft.VisualBasic.Left(Text, Len(Text) - 1), glb_SearchColumnIndex_Integer)
                    End If

                Else
                    ' The candidate string is the current text with the key appended at the end.
                    ' If no item matches it, the selection is reset to the match for the current
                    ' text and the key is rejected. For example, with items "Apple" and "Avocado",
                    ' typing "p" after "A" is accepted, but "x" is refused.
                    If NameExistsInList(Text & e.KeyChar, glb_SearchColumnIndex_Integer) Then
                        e.Handled = False
                    Else
                        If e.KeyChar <> Microsoft.VisualBasic.vbBack Then

                            NameExistsInList(Text, glb_SearchColumnIndex_Integer)

                            e.Handled = True
                        End If
                    End If
                End If
            End If
        End If
        ' Enter sends Tab to move to the next control. Backspace with the caret at the start, or
        ' with all the text selected, sends Shift+Tab to move back instead of deleting. Any other
        ' backspace edits normally.
        If glb_tmpEnterFocusNext_Boolean Then
            If e.KeyChar = Microsoft.VisualBasic.vbCr Then
                SendKeys.Send("{TAB}")
                e.Handled = True
                Exit Sub
            ElseIf e.KeyChar = Microsoft.VisualBasic.vbBack Then
                If (Me.SelectionStart = 0 And Me.SelectionLength = 0) Or Me.SelectionLength = Len(Me.Text) Then
                    e.Handled = True
                    SendKeys.Send("+{TAB}")
                Else
                    e.Handled = False
                End If
                Exit Sub
            End If
        End If
        ' Only digits, "." and "-" reach the checks below. Backspace passes, and every other
        ' character is rejected.
        If glb_isNumeric_Boolean Then
            If IsNumeric(e.KeyChar) Or e.KeyChar = "." Or e.KeyChar = "-" Then
                If IsNumeric(e.KeyChar) Then
                    ' The value is tested as if the key were inserted at the caret, ignoring any
                    ' selected text. For example, with Max 100, text "10" and the caret at 2,
                    ' typing "5" gives 105 and is rejected. Min is tested only when it is negative:
                    ' a first digit is below a positive Min, and more digits can still reach it,
                    ' while a negative value below Min only falls further as digits are added.
                    If Val(Text.Insert(SelectionStart, e.KeyChar)) > glb_Max_Double Then e.Handled = True
                    If glb_Min_Double < 0 And Val(Text.Insert(SelectionStart, e.KeyChar)) < glb_Min_Double Then e.Handled = True


                End If
                ' A second point is refused, and so is any point when DecimalPlace is 0. A point
                ' is also refused when it would leave more than DecimalPlace characters after it.
                ' For example, with "12345" and DecimalPlace 2, the caret must be at 3 or later,
                ' giving "123.45".
                If e.KeyChar = "." Then
                    If glb_Decimal_Int16 > 0 Then
                        If InStr(1, Text, ".", CompareMethod.Text) > 0 Then
                            e.Handled = True
                        Else
                            If SelectionStart < Len(Text) - glb_Decimal_Int16 Then e.Handled = True
                        End If
                    Else
                        e.Handled = True
                    End If
                Else
                    ' Once the fraction already has DecimalPlace digits, typing in the last
                    ' DecimalPlace positions or after them is refused. For example, with "12.34"
                    ' and DecimalPlace 2, a key at caret 3, just after the point, fails (3 >= 3),
                    ' but one at caret 2, before the point, is allowed. This branch also runs for "-".
                    If InStr(1, Text, ".", CompareMethod.Text) > 0 Then
                        glb_DecimalParts_Object = Split(Text, ".")

                        If Len(glb_DecimalParts_Object(1)) >= glb_Decimal_Int16 Then
                            If SelectionStart >= Len(Text) - glb_Decimal_Int16 Then e.Handled = True
                        End If
                    End If

                End If
                ' A minus sign is accepted only once, only at position 0, and only when Min is
                ' negative.
                If e.KeyChar = "-" Then
                    If InStr(1, Text, "-", CompareMethod.Text) > 0 Then
                        e.Handled = True
                    ElseIf Me.SelectionStart > 0 Then
                        e.Handled = True
                    ElseIf glb_Min_Double >= 0 Then
                        e.Handled = True
                    End If


                End If
            Else
                ' Outside the allowed set, only backspace reaches the text.
                If e.KeyChar = Microsoft.VisualBasic.vbBack Then
                    e.Handled = False
                    Exit Sub
                End If
                e.Handled = True
                Exit Sub
            End If
        ElseIf tmpStrFormat = WebString.StringCase.Numeric Then
            If IsNumeric(e.KeyChar) Or e.KeyChar = "+" Or e.KeyChar = "-" Or e.KeyChar = "(" Or e.KeyChar = ")" Or e.KeyChar = "." Or e.KeyChar = "," Then

            Else
                e.Handled = True
            End If
        End If

    End Sub
    ''' <summary>
    ''' Arrow keys move focus only when the caret is at an edge with nothing selected. Left or Up at
    ''' position 0 sends Shift+Tab, and Right or Down at the end sends Tab. Anywhere else they move
    ''' the caret normally.
    ''' </summary>
    Private Sub WebTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If glb_tmpLeftRightFocusNext_Boolean Then

            If e.KeyValue = System.Windows.Forms.Keys.Left Or e.KeyValue = System.Windows.Forms.Keys.Up Then
                If Me.SelectionStart = 0 And Me.SelectionLength = 0 Then
                    e.Handled = True
                    SendKeys.Send("+{TAB}")
                Else
                    e.Handled = False
                End If
                Exit Sub
            ElseIf (e.KeyValue = System.Windows.Forms.Keys.Right Or (e.KeyValue = System.Windows.Forms.Keys.Down)) Then
                If Me.SelectionStart = Len(Text) And Me.SelectionLength = 0 Then
                    e.Handled = True
                    SendKeys.Send("{TAB}")
                Else
                    e.Handled = False
                End If
                Exit Sub
            End If
        ElseIf e.KeyValue = System.Windows.Forms.Keys.Up Then
            If ListView Is Nothing Then
                Exit Sub
            End If
            If ListView.Items.Count > 0 Then
                e.Handled = True
                SelectUp(ListView)
            End If
            Exit Sub
        ElseIf e.KeyValue = System.Windows.Forms.Keys.Down Then
            If ListView Is Nothing Then
                Exit Sub
            End If
            If ListView.Items.Count > 0 Then
                e.Handled = True
                SelectDown(ListView)
            End If
            Exit Sub
        End If
        ' Operator keys pass the operator and the current text to frmCalculator.displayCal, and
        ' the text is replaced with its result. This happens only for numeric input whose value is
        ' non-zero.
        If glb_isNumeric_Boolean Then
            If Val("" & Text) <> 0 Then
                If e.KeyCode = System.Windows.Forms.Keys.Subtract Or e.KeyCode = System.Windows.Forms.Keys.OemMinus Then
                    Text = frmCalculator.displayCal("-", Text, False)
                    e.Handled = True

                ElseIf e.KeyCode = System.Windows.Forms.Keys.Add Or e.KeyCode = System.Windows.Forms.Keys.Oemplus Then
                    Text = frmCalculator.displayCal("+", Text, False)
                    e.Handled = True
                ElseIf e.KeyCode = System.Windows.Forms.Keys.Multiply Then
                    Text = frmCalculator.displayCal("*", Text, False)
                    e.Handled = True
                ElseIf e.KeyCode = System.Windows.Forms.Keys.Divide Or e.KeyCode = System.Windows.Forms.Keys.OemQuestion Then
                    Text = frmCalculator.displayCal("/", Text, False)
                    e.Handled = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' On leaving, single and double quotes are stripped from the text. Each assignment raises
    ''' TextChanged, so the case conversion runs again.
    ''' </summary>
    Private Sub WebTextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Leave
        TT1.Destroy()
        Text = Replace(Text, "'", "")
        Text = Replace(Text, Chr(34), "")
        BackColor = glb_LeaveColor_Color
        ForeColor = glb_LeaveForeColor_Color


        glb_Focused_Boolean = False
    End Sub

    ''' <summary>
    ''' Clicking hides any tip and applies the Enter colours, in case the click comes without a
    ''' focus change.
    ''' </summary>
    Private Sub WebTextBox_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        TT1.Destroy()
        BackColor = glb_EnterColor_Color
        ForeColor = glb_EnterForeColor_Color
    End Sub
    Private Sub WebTextBox_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DoubleClick
        If glb_tmpEnterSelection_Boolean Then
            SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' This works on the ListView property, so SelectUp and SelectDown clear the attached list even
    ''' though they receive the list as a parameter.
    ''' </summary>
    Private Sub ClearSelectionsInListView()
        If ListView Is Nothing Then Exit Sub
        If ListView.Items.Count <= 0 Then Exit Sub
        For i As Integer = 0 To ListView.Items.Count - 1
            ListView.Items(i).Selected = False
        Next
    End Sub
    ''' <summary>
    ''' The method exits with False when no list is attached or when ColumnIndex is beyond the
    ''' list's columns. Otherwise it clears the selection, compares the text ignoring case by
    ''' upper-casing both sides, and selects and scrolls to the first match only. For example, with
    ''' "Banana" and Name "an", a prefix search finds nothing, but a contains search matches.
    ''' </summary>
    Private Function NameExistsInList(ByVal Name As String, ByVal ColumnIndex As Integer) As Boolean
        Dim Found_Boolean As Boolean = False
        Dim NameExistsInList_Boolean As Boolean
        Dim Index_Integer As Integer
        If ListView Is Nothing Then Exit Function
        If ListView.Columns.Count - 1 < ColumnIndex Then Exit Function
        ClearSelectionsInListView()
        NameExistsInList_Boolean = False
        For Index_Integer = 0 To ListView.Items.Count - 1
            If glb_SearchLeftOnly_Boolean Then
                If UCase(Microsoft.VisualBasic.Left(ListView.Items.Item(Index_Integer).SubItems(ColumnIndex).Text, Len(Name))) = UCase(Name) Then
                    If Not Found_Boolean Then
                        NameExistsInList_Boolean = True
                        ListView.Items.Item(Index_Integer).Selected = True
                        ListView.Items.Item(Index_Integer).EnsureVisible()
                        Found_Boolean = True
                    End If
                End If
            Else
                If UCase(ListView.Items.Item(Index_Integer).SubItems(ColumnIndex).Text).Contains(UCase(Name)) Then
                    If Not Found_Boolean Then
                        NameExistsInList_Boolean = True
                        ListView.Items.Item(Index_Integer).Selected = True
                        ListView.Items.Item(Index_Integer).EnsureVisible()
                        Found_Boolean = True
                    End If
                End If

            End If

        Next

        Return NameExistsInList_Boolean

    End Function
    ''' <summary>
    ''' The constructor calls this before any list can be set, so there it only clears the connect
    ''' flag. With a list attached, it switches off Enter and arrow focus moving so those keys drive
    ''' the search. It also keeps the selection visible while the textbox has focus, and selects
    ''' whole rows.
    ''' </summary>
    Private Sub ConnectList()
        If ListView Is Nothing Then
            glb_ConnectToListView_Boolean = False
            Exit Sub
        End If
        ListView.View = View.Details
        glb_tmpLeftRightFocusNext_Boolean = False
        glb_tmpEnterFocusNext_Boolean = False

        ListView.HideSelection = False
        ListView.GridLines = False
        ListView.FullRowSelect = True

    End Sub
    ''' <summary>
    ''' This moves the selection one row up and wraps from the first row to the last. With no
    ''' selection, it selects row 0. The chosen cell is copied into the text, which passes through
    ''' TextChanged, and the caret is put at the end.
    ''' </summary>
    Private Function SelectUp(ByRef LV As ListView)
        Dim tmpIndex As Integer
        Dim tmpCount As Integer
        tmpCount = LV.Items.Count
        If tmpCount <= 0 Then Exit Function
        If LV.SelectedItems.Count > 0 Then
            tmpIndex = LV.SelectedItems(0).Index
            If tmpIndex > 0 Then
                ClearSelectionsInListView()
                LV.Items(tmpIndex - 1).Selected = True
                LV.Items(tmpIndex - 1). _
                EnsureVisible()
            Else
                ClearSelectionsInListView()
                LV.Items(LV.Items.Count - 1).Selected = True
                LV.Items(LV.Items.Count - 1). _
                EnsureVisible()
            End If
        Else
            LV.Items(0).Selected = True
            LV.Items(0).EnsureVisible()
        End If
        ' For column 0, the item's own Text is used, and other columns are read from SubItems.
        If glb_SearchColumnIndex_Integer = 0 Then
            Text = LV.SelectedItems(0).Text
        Else
            Text = LV.SelectedItems(0).SubItems(glb_SearchColumnIndex_Integer).Text
        End If
        SelectionStart = Text.Length
    End Function

    ''' <summary>
    ''' This moves the selection one row down and wraps from the last row back to row 0. With no
    ''' selection, it selects row 0.
    ''' </summary>
    Private Function SelectDown(ByRef LV As ListView)
        Dim tmpIndex As Integer


        Dim tmpCount As Integer
        tmpCount = LV.Items.Count
        If tmpCount <= 0 Then Exit Function
        If LV.SelectedItems.Count > 0 Then
            tmpIndex = LV.SelectedItems(0).Index
            If tmpIndex < tmpCount - 1 Then
                ClearSelectionsInListView()
                LV.Items(tmpIndex + 1).Selected = True
                LV.Items(tmpIndex + 1).EnsureVisible()
            Else
                ClearSelectionsInListView()
                LV.Items(0).Selected = True
                LV.Items(0).EnsureVisible()
            End If
        Else
            LV.Items(0).Selected = True
            LV.Items(0).EnsureVisible()
        End If
        ' Failures while reading the selected cell are ignored, so the text keeps its previous
        ' value.
        If glb_SearchColumnIndex_Integer = 0 Then
            Try
                Text = LV.SelectedItems(0).Text
            Catch ex As Exception

            End Try
        Else
            Try
                Text = LV.SelectedItems(0).SubItems(glb_SearchColumnIndex_Integer).Text
            Catch ex As Exception

            End Try

        End If

        SelectionStart = Text.Length

    End Function

    ''' <summary>
    ''' Each tooltip setter stores the value and also pushes it to TT1. ToolTipBackColor and
    ''' ToolTipForeColor are only stored.
    ''' </summary>
    <DefaultValue(1), Category("BrasaTia ToolTip"), Description("Get Or Sets The Tool Tip Style")> _
     Public Property ToolTipStyle() As CBalloonToolTip.ttStyleEnum
        Get
            Return glb_ToolTip_Style
        End Get
        Set(ByVal Value As CBalloonToolTip.ttStyleEnum)
            glb_ToolTip_Style = Value
            TT1.Style = Value
        End Set
    End Property

    <DefaultValue(0), Category("BrasaTia ToolTip"), Description("Get Or Sets The Tool Tip Icon Type")> _
    Public Property ToolTipIconType() As CBalloonToolTip.ttIconType
        Get
            Return glb_ToolTip_IconType
        End Get
        Set(ByVal Value As CBalloonToolTip.ttIconType)
            glb_ToolTip_IconType = Value
            TT1.Icon = Value
        End Set
    End Property


    <DefaultValue(True), Category("BrasaTia ToolTip"), Description("Get Or Sets The PopupOnDemand Property")> _
     Public Property PopupOnDemand() As Boolean
        Get
            Return glb_ToolTip_PopupOnDemand
        End Get
        Set(ByVal Value As Boolean)
            glb_ToolTip_PopupOnDemand = Value
            TT1.PopupOnDemand = Value
        End Set
    End Property

    <DefaultValue(False), Category("BrasaTia ToolTip"), Description("Get Or Sets The Center Alignment")> _
     Public Property Centered() As Boolean
        Get
            Return glb_ToolTip_Centered
        End Get
        Set(ByVal Value As Boolean)
            glb_ToolTip_Centered = Value
            TT1.Centered = Value
        End Set
    End Property

    <DefaultValue("Title"), Category("BrasaTia ToolTip"), Description("Get Or Sets The Title of ToolTip")> _
    Public Property ToolTipTitle() As String
        Get
            Return glb_ToolTip_Title
        End Get
        Set(ByVal Value As String)
            glb_ToolTip_Title = Value
            TT1.Title = Value
        End Set
    End Property

    <DefaultValue("Sample Text"), Category("BrasaTia ToolTip"), Description("Get Or Sets The Title of ToolTip")> _
    Public Property ToolTipText() As String
        Get
            Return glb_ToolTip_TipText
        End Get
        Set(ByVal Value As String)
            glb_ToolTip_TipText = Value
            TT1.TipText = Value
        End Set
    End Property

    <Category("BrasaTia ToolTip"), Description("Get Or Sets The Back Color of ToolTip")> _
      Public Property ToolTipBackColor() As Color
        Get
            Return glb_ToolTip_BackColor
        End Get
        Set(ByVal Value As Color)
            glb_ToolTip_BackColor = Value
        End Set
    End Property

    <Category("BrasaTia ToolTip"), Description("Get Or Sets The Fore Color of ToolTip")> _
    Public Property ToolTipForeColor() As Color
        Get
            Return glb_ToolTip_ForeColor
        End Get
        Set(ByVal Value As Color)
            glb_ToolTip_ForeColor = Value
        End Set
    End Property

    <Category("BrasaTia ToolTip"), Description("Get Or Sets The Font of ToolTip")> _
    Public Property ToolTipFont() As Font
        Get
            Return glb_ToolTip_Font
        End Get
        Set(ByVal Value As Font)
            glb_ToolTip_Font = Value
            TT1.TipFont = Value
        End Set
    End Property

    <Category("BrasaTia ToolTip"), Description("Get Or Sets The Delay Time of ToolTip in MiliSeconds")> _
        Public Property ToolTipDelayTime() As Long
        Get
            Return glb_ToolTip_DelayTime
        End Get
        Set(ByVal Value As Long)
            glb_ToolTip_DelayTime = Value
            TT1.DelayTime = Value
        End Set
    End Property

    <Category("BrasaTia ToolTip"), Description("Get Or Sets The Delay Time of ToolTip in MiliSeconds")> _
    Public Property ToolTipVisibleTime() As Long
        Get
            Return glb_ToolTip_VisibleTime
        End Get
        Set(ByVal Value As Long)
            glb_ToolTip_VisibleTime = Value
            TT1.VisibleTime = Value
        End Set
    End Property
    ''' <summary>
    ''' This builds the given tooltip on this control's window handle and shows it at x 0, y Top +
    ''' Height, using the control's own coordinates.
    ''' </summary>
    Public Function ShowTip(ByRef ToolTipName As CBalloonToolTip)
        ToolTipName.CreateToolTip(Me.Handle.ToInt32)

        ToolTipName.Show(0, Me.Height + Me.Top, Me.Handle.ToInt32)

    End Function
    Public Function DestroyTip(ByRef ToolTipName As CBalloonToolTip)
        ToolTipName.Destroy()
    End Function
    ''' <summary>
    ''' This is raised from KeyPress when Enter is pressed during list search and an item is
    ''' selected, and it carries the first selected item.
    ''' </summary>
    Public Event ListItemFound(ByVal ListItem As ListViewItem)

    Public Event ListViewSelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' Ext_List_View is declared WithEvents, so this forwards the attached list's selection changes
    ''' to handlers of this control.
    ''' </summary>
    Private Sub Ext_List_View_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ext_List_View.SelectedIndexChanged
        RaiseEvent ListViewSelectedIndexChanged(sender, e)
    End Sub
End Class
