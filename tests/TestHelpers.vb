Imports System.Collections
Imports System.IO
Imports System.Reflection

' The tests share one X display and the host's forms, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: the settings file that the library reads and writes beside the host
''' program, the balloon tips on the display, and ways to act while a modal window is open.
''' </summary>
Module TestHelpers
    Public ReadOnly SettingsFile As String = Path.Combine(Application.StartupPath, "Settings", "WXBRL.ini")

    Public Sub WriteSettings(ByVal ParamArray lines() As String)
        File.WriteAllLines(SettingsFile, lines)
    End Sub

    Public Function ShowForm(ByVal ParamArray controls() As Control) As Form
        Dim frm As New Form
        frm.Controls.AddRange(controls)
        frm.Show()
        Return frm
    End Function

    ''' <summary>
    ''' "Title: text" of each tooltip window that Mono's ToolTip shows now.
    ''' </summary>
    Public Function ShownTips() As List(Of String)
        Dim hwndType As Type = GetType(Control).Assembly.GetType("System.Windows.Forms.Hwnd")
        Dim windows As Hashtable = CType(hwndType.GetField("windows", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing), Hashtable)
        Dim tips As New List(Of String)
        For Each handle As IntPtr In New ArrayList(windows.Keys)
            Dim tip As Control = Control.FromHandle(handle)
            If tip IsNot Nothing AndAlso tip.GetType().Name = "ToolTipWindow" AndAlso tip.Visible Then
                tips.Add(PrivateField(tip, "title") & ": " & tip.Text)
            End If
        Next
        Return tips
    End Function

    ''' <summary>
    ''' Runs act on the UI thread once open has put up its modal window; if open returns without
    ''' one, act never runs.
    ''' </summary>
    Public Sub WhileModal(ByVal act As Action, ByVal open As Action)
        Dim timer As New Timer With {.Interval = 300}
        AddHandler timer.Tick, Sub()
                                   timer.Stop()
                                   act()
                               End Sub
        timer.Start()
        open()
        timer.Dispose()
    End Sub

    ''' <summary>
    ''' The text of the message box that open shows, which is then closed; Nothing when none.
    ''' </summary>
    Public Function MessageShownBy(ByVal open As Action) As String
        Dim message As String = Nothing
        WhileModal(Sub()
                       Dim box As Form = Application.OpenForms.Cast(Of Form).Last()
                       message = PrivateField(box, "msgbox_text")
                       box.Close()
                   End Sub, open)
        Return message
    End Function

    Public Sub Pump(ByVal milliseconds As Integer)
        Dim until As Date = Date.Now.AddMilliseconds(milliseconds)
        While Date.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    Private Function PrivateField(ByVal owner As Object, ByVal name As String) As String
        Return CStr(owner.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(owner))
    End Function
End Module
