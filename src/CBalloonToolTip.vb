''' <summary>
''' Balloon tip for one control, built on System.Windows.Forms.ToolTip as webtooltip is.
''' CreateToolTip ties it to the control with the given handle and takes the current settings;
''' Show shows TipText under Title, with its icon and colours, at a point of that control after
''' DelayTime milliseconds and for VisibleTime milliseconds (0 keeps it until Destroy). Destroy
''' hides it, and does nothing for a tip never shown. BackColor and ForeColor are OLE colours,
''' and 0 keeps the system colour.
''' </summary>
Public Class CBalloonToolTip
    Public Enum ttIconType
        TTNoIcon = 0
    End Enum

    Public Enum ttStyleEnum
        TTStandard = 0
        TTBalloon = 1
    End Enum

    Public Property BackColor As Integer
    Public Property ForeColor As Integer
    Public Property Centered As Boolean
    Public Property DelayTime As Long
    Public Property VisibleTime As Long
    Public Property Icon As ttIconType = ttIconType.TTNoIcon
    Public Property Style As ttStyleEnum = ttStyleEnum.TTBalloon
    Public Property PopupOnDemand As Boolean
    Public Property TipFont As Font
    Public Property TipText As String
    Public Property Title As String

    Private Tip As New ToolTip
    Private TipControl As Control
    Private TipLocation As Point
    Private WithEvents DelayTimer As New Timer

    Public Sub CreateToolTip(ByVal hwnd As Integer)
        Destroy()
        TipControl = Control.FromHandle(New IntPtr(hwnd))
        Tip.IsBalloon = (Style = ttStyleEnum.TTBalloon)
        Tip.ToolTipTitle = Title
        Tip.ToolTipIcon = CType(Icon, ToolTipIcon)
        If BackColor <> 0 Then Tip.BackColor = ColorTranslator.FromOle(BackColor)
        If ForeColor <> 0 Then Tip.ForeColor = ColorTranslator.FromOle(ForeColor)
    End Sub

    ''' <summary>
    ''' x and y are in the coordinates of the control with handle hwnd; Centered moves the point to
    ''' the middle of the control's width.
    ''' </summary>
    Public Sub Show(ByVal x As Integer, ByVal y As Integer, ByVal hwnd As Integer)
        TipControl = Control.FromHandle(New IntPtr(hwnd))
        If Centered Then x += TipControl.Width \ 2
        TipLocation = New Point(x, y)
        If DelayTime > 0 Then
            DelayTimer.Interval = CInt(DelayTime)
            DelayTimer.Start()
        Else
            ShowNow()
        End If
    End Sub

    Private Sub DelayTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles DelayTimer.Tick
        DelayTimer.Stop()
        ShowNow()
    End Sub

    Private Sub ShowNow()
        If VisibleTime > 0 Then
            Tip.Show(TipText, TipControl, TipLocation, CInt(VisibleTime))
        Else
            Tip.Show(TipText, TipControl, TipLocation)
        End If
    End Sub

    Public Sub Destroy()
        DelayTimer.Stop()
        If TipControl IsNot Nothing Then Tip.Hide(TipControl)
    End Sub
End Class
