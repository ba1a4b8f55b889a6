Imports System.Windows.Forms
''' <summary>
''' Shows a balloon tooltip beside a control. Each ShowToolTip call builds a new ToolTip with the
''' given title and icon and with fading animation. It then shows the message 20 pixels right of and
''' 60 above the control's origin for the given number of milliseconds, 2000 by default. Only the
''' last tooltip is kept: the next call disposes it, and so does Dispose.
''' </summary>
Public Class webtooltip
    Implements IDisposable
    Private _tooltip As ToolTip

    Public Sub ShowToolTip(ByRef control As Control, _
                           ByVal _TipTitle As String, ByVal _Message As String, _
                           Optional ByVal _Duration As Int32 = 2000, Optional ByVal _TipIcon As ToolTipIcon = ToolTipIcon.Info)
        If _tooltip IsNot Nothing Then _tooltip.Dispose()
        _tooltip = New ToolTip()
        _tooltip.IsBalloon = True
        _tooltip.ToolTipTitle = _TipTitle
        _tooltip.ToolTipIcon = _TipIcon
        ' AutoPopDelay and the Show duration take the same value, so the balloon closes after
        ' _Duration either way.
        _tooltip.AutoPopDelay = _Duration
        _tooltip.InitialDelay = 0
        _tooltip.UseAnimation = True
        _tooltip.UseFading = True
        _tooltip.Show(_Message, control, 20, -60, _Duration)
    End Sub
#Region "IDisposable Support"
    Private disposedValue As Boolean = False        ' To detect redundant calls

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                If _tooltip IsNot Nothing Then _tooltip.Dispose()
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
