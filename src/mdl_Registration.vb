Imports System.Runtime.InteropServices
Module mdl_Registration
    Public TT As New webtooltip
    Dim RegKey1, RegKey2, RegKey3, ActKey1, ActKey2, ActKey3 As String
    Dim strRegNo1, strRegNo2, strRegNo3 As String
    Public Glb_CDKey As String
    Dim objProcess As Process
    Private fso As New Scripting.FileSystemObject
    Public Declare Function GetKeyState Lib "user32" (ByVal nVirtKey As Integer) As Integer
    ''' <summary>
    ''' Maps the platform, major and minor numbers of Environment.OSVersion to a display name; any
    ''' combination not listed keeps the "Unknown" default.
    ''' </summary>
    Public Function GetOSVersion() As String
        Dim str As String = "Unknown"
        Select Case Environment.OSVersion.Platform
            Case PlatformID.Win32Windows
                If Environment.OSVersion.Version.Minor = 0 Then
                    str = "Windows 95"
                ElseIf Environment.OSVersion.Version.Minor = 10 Then
                    If Environment.OSVersion.Version.Revision.ToString() = "2222A" Then
                        str = "Windows 98 Second Edition"
                    Else
                        str = "Windows 98"
                    End If
                ElseIf Environment.OSVersion.Version.Minor = 90 Then
                    str = "Windows ME"
                End If
            Case PlatformID.Win32NT
                ' Under NT the major number picks the family and the minor number the release, so
                ' an unlisted minor such as 5.3 leaves "Unknown".
                Select Case Environment.OSVersion.Version.Major
                    Case 3
                        str = "Windows NT 3.51"
                    Case 4
                        str = "Windows NT 4.0"
                    Case 5
                        Select Case Environment.OSVersion.Version.Minor
                            Case 0
                                str = "Windows 2000"
                            Case 1
                                str = "Windows XP"
                            Case 2
                                str = "Windows 2003"
                        End Select
                    Case 6
                        Select Case Environment.OSVersion.Version.Minor
                            Case 0
                                str = "Windows Vista"
                            Case 1
                                str = "Windows 7"
                            Case 2
                                str = "Windows 8"
                        End Select
                End Select
            Case PlatformID.Win32S
                str = "Windows 3.1"
            Case PlatformID.WinCE
                str = "Windows CE"
            Case PlatformID.Unix
                str = "Unix"
        End Select
        Return str
    End Function
    ''' <summary>
    ''' Pairs characters 1 to 5 of str1 with str2 read backwards, so str1(1) meets str2(5), and
    ''' passes each pair with its position to getFirstGeneratedKey. The key's length varies because
    ''' a part can be more than one character. Both codes need at least five characters, since a
    ''' shorter one hands an empty string to Asc, which raises an error.
    ''' </summary>
    Public Function generatingKey(ByVal str1 As String, ByVal str2 As String) As String
        Dim i As Integer
        Dim strReversed As String
        Dim strPart1, strPart2, strPart3, strPart4, strPart5, strPart6 As String
        For i = 0 To Len(str2) - 1
            strReversed = strReversed & getNumberToAlpha(Mid(str2, i + 1, 1))
        Next i
        strReversed = str1
        strPart1 = getFirstGeneratedKey(Mid(str1, 1, 1), Mid(str2, 5, 1), 1)
        strPart2 = getFirstGeneratedKey(Mid(str1, 2, 1), Mid(str2, 4, 1), 2)
        strPart3 = getFirstGeneratedKey(Mid(str1, 3, 1), Mid(str2, 3, 1), 3)
        strPart4 = getFirstGeneratedKey(Mid(str1, 4, 1), Mid(str2, 2, 1), 4)
        strPart5 = getFirstGeneratedKey(Mid(str1, 5, 1), Mid(str2, 1, 1), 5)
        strPart6 = getFirstGeneratedKey(Mid(str1, 1, 1), Mid(str2, 5, 1), 1)
        Return strPart1 & strPart2 & strPart3 & strPart4 & strPart5 & strPart6
    End Function
    ''' <summary>
    ''' Picks a rule by which of the two single characters are digits.
    ''' </summary>
    Public Function getFirstGeneratedKey(ByVal str1 As String, ByVal str2 As String, Optional ByVal i As Integer = 0) As String
        Dim tmp, firstkey As String
        If Not IsNumeric(str1) And Not IsNumeric(str2) Then
            ' Two letters: their codes are added and offset by the code of "A", so "B" and "C"
            ' give Chr(66 + 67 - 65), "D".
            firstkey = Chr(Asc(str1) + Asc(str2) - &H41)
        ElseIf IsNumeric(str1) And IsNumeric(str2) Then
            ' Two digits are added and kept as text, so "8" and "9" give "17".
            firstkey = Val(str1) + Val(str2)
            If Trim(Len(firstkey)) = 2 Then
                firstkey = Val(Mid(tmp, 1, 1)) + Val(Mid(tmp, 2, 1))
            End If
        ElseIf IsNumeric(str1) And Not IsNumeric(str2) Then
            ' Digit with letter scrambles the letter; for "A" that is 200 Mod 65 + 4, giving "9".
            firstkey = getScramblekey(str2, 13, 4)
        ElseIf Not IsNumeric(str1) And IsNumeric(str2) Then
            ' Letter with digit: "A" and "3" give Int(65 * 3 / 90), which is 2.
            firstkey = Int((Val(str2) * Asc(str1)) / 90)
        End If
        ' At positions 1 and 6 a numeric result becomes a character offset from &H45; a result of
        ' 7 gives Chr(76), "L".
        If i = 1 Or i = 6 Then
            If IsNumeric(firstkey) Then
                Return Chr(CInt(&H45 + Val(firstkey)))
            Else
                Return firstkey
            End If
        Else
            Return firstkey
        End If
    End Function
    ''' <summary>
    ''' Appends decimal text per character: a letter gives 200 Mod its code plus keyno, and a digit
    ''' gives the digit Mod ModValue plus keyno. Mod binds tighter than +.
    ''' </summary>
    Public Function getScramblekey(ByVal strKeyvalue As String, ByVal ModValue As Integer, ByVal keyno As Integer) As String
        Dim tmp, strPart As String, i As Integer, strLen As Integer
        strLen = Len(strKeyvalue)
        For i = 1 To strLen
            If Not IsNumeric(Mid(strKeyvalue, i, 1)) Then
                tmp = tmp & (200 Mod Asc(Mid(strKeyvalue, i, 1)) + keyno)
            Else
                tmp = tmp & ((Val(Mid(strKeyvalue, i, 1)) Mod ModValue + keyno))
                ' Only digit steps trim the text to its last six characters, so letters can push
                ' the result past six.
                tmp = IIf(Len(tmp) > 6, Right(tmp, 6), tmp)
            End If
        Next i
        Return tmp
    End Function
    ''' <summary>
    ''' Several digits share a letter (1, 3 and 7 all give "A"), so the mapping cannot be reversed;
    ''' a non-digit returns Nothing.
    ''' </summary>
    Public Function getNumberToAlpha(ByVal str As String) As String
        Dim getalpha As String
        Select Case UCase(str)
            Case "0"
                getalpha = "S"
            Case "1"
                getalpha = "A"
            Case "2"
                getalpha = "L"
            Case "3"
                getalpha = "A"
            Case "4"
                getalpha = "R"
            Case "5"
                getalpha = "Y"
            Case "6"
                getalpha = "Q"
            Case "7"
                getalpha = "A"
            Case "8"
                getalpha = "R"
            Case "9"
                getalpha = "T"
        End Select
        Return getalpha
    End Function
    ''' <summary>
    ''' GetKeyState sets the low bit when the key is toggled on and the high bit, a negative value
    ''' here, while it is held down.
    ''' </summary>
    Public Function CapsLockOn() As Boolean
        Dim stateOfKey As Integer = GetKeyState(Keys.CapsLock)
        Return (stateOfKey = 1 Or stateOfKey = -127 Or stateOfKey = -128)
    End Function
End Module
