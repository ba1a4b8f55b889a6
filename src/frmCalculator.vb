''' <summary>
''' The small calculator that a NumericOnly WebTextBox opens on + - * /. It shows the box's value
''' and the operator and takes the second number: Enter (=) closes it and gives the result, and
''' Escape closes it and gives the value unchanged.
''' </summary>
Public Class frmCalculator

    ''' <summary>
    ''' Shows the calculator modally for Value Operation and returns the result as text, or Value
    ''' itself when it is closed with Escape.
    ''' </summary>
    Public Shared Function displayCal(ByVal Operation As String, ByVal Value As String, ByVal ShowInTaskbar As Boolean) As String
        Dim frmCal As New frmCalculator
        frmCal.ShowInTaskbar = ShowInTaskbar
        frmCal.lbl_Value.Text = Value & " " & Operation
        If frmCal.ShowDialog() = DialogResult.OK Then
            Dim dblValue As Double = Val(Value)
            Dim dblNumber As Double = Val(frmCal.txt_Number.Text)
            Select Case Operation
                Case "+"
                    Value = CStr(dblValue + dblNumber)
                Case "-"
                    Value = CStr(dblValue - dblNumber)
                Case "*"
                    Value = CStr(dblValue * dblNumber)
                Case "/"
                    Value = CStr(dblValue / dblNumber)
            End Select
        End If
        frmCal.Dispose()
        Return Value
    End Function
End Class
