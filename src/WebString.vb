Option Strict On
Option Explicit On

Imports System.Windows.Forms
Imports System.Runtime.CompilerServices


''' <summary>
''' Picks a StrConv conversion for the text from the StringCase value, but checks CapsLockOn() first
''' and skips any conversion when it is true.
''' </summary>
Public Class WebString

#Region " WebString Variables "



#End Region

#Region " WebString Enumerations "

    Public Enum StringCase
        Normal = 0
        ProperCase = 1
        UpperCase = 2
        LowerCase = 3
        ''' <summary>
        ''' There is no member with value 4, and ConvertCase handles Numeric like Normal.
        ''' </summary>
        Numeric = 5
    End Enum


#End Region


    Private glb_TempString_String As String = String.Empty


    Public Function ConvertCase(ByVal STR As String, ByVal StrFormat As StringCase) As String

        If CapsLockOn() Then
            ConvertCase = STR
        Else
            ' A value outside the enum, such as 4, matches no Case, so the function returns
            ' Nothing.
            Select Case StrFormat
                Case StringCase.Normal
                    ConvertCase = STR
                Case StringCase.LowerCase
                    ConvertCase = StrConv(STR, VbStrConv.LowerCase)
                Case StringCase.UpperCase
                    ConvertCase = StrConv(STR, VbStrConv.UpperCase)
                Case StringCase.ProperCase
                    ' Raises each word's first letter and lowers the rest, so "hELLO world"
                    ' becomes "Hello World".
                    ConvertCase = StrConv(STR, VbStrConv.ProperCase)
                Case StringCase.Numeric
                    ConvertCase = STR
            End Select
        End If

    End Function
End Class
