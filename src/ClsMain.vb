Imports DllHardDiskNumber
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' Identifies the machine by its hard-disk number, then derives and checks an activation key from
''' that number. The constructor reads the disk number once into RegId, either from hdisk.dll or
''' from the VBHDisk component, and fnTextToNumber turns any letters into digits. GetActKey reads
''' the settings file and splits its leading CD key into three groups. It passes those groups with
''' RegId to getHScramble, which builds a three-part hyphenated key. CheckSettings compares a
''' caller's key with the key stored further on in the same file. The class also wraps shell, path
''' and OS-version calls and opens the registration dialog.
''' </summary>
Public Class ClsMain
    ''' <summary>
    ''' Machine id set in the constructor and read by getHScramble; it stays Nothing when reading
    ''' the disk number fails.
    ''' </summary>
    Private RegId As String
    ''' <summary>
    ''' First 20 characters of the settings text, filled by GetActKey.
    ''' </summary>
    Private CDId As String
    ''' <summary>
    ''' Activation key read by CheckSettings; it keeps its value across calls, so a later call
    ''' without the file still sees an earlier read.
    ''' </summary>
    Private ActId As String
    ''' <summary>
    ''' Used only to test whether the settings file exists.
    ''' </summary>
    Private fso As Scripting.FileSystemObject = New Scripting.FileSystemObjectClass()

    ''' <summary>
    ''' Of these flags, only activate_2011 is ever set, by a matching CheckSettings; the rest stay
    ''' False here.
    ''' </summary>
    Private activate_2010 As Boolean = False
    Private activate_2011 As Boolean = False
    Private activate_2012 As Boolean = False
    Private activate_2013 As Boolean = False

    Private Const SW_SHOW As Integer = 5
    Private Const SW_SHOWNORMAL As Integer = 1

    ''' <summary>
    ''' Native disk-id call; callers first check that hdisk.dll exists next to the program, because
    ''' calling it without the library throws.
    ''' </summary>
    Declare Function GetHardDiskId Lib "hdisk.dll" Alias _
                     "GetHardDiskId" () As Long

    Private Declare Auto Function GetShortPathName Lib "kernel32.dll" (ByVal strLongPath As String, ByVal objStringBuilder As System.Text.StringBuilder, ByVal intBufferSize As Integer) As Integer

    Private Declare Auto Function GetLongPathName Lib "kernel32.dll" (ByVal strShortPath As String, ByVal objStringBuilder As  _
                                System.Text.StringBuilder, ByVal intBufferSize As Integer) As Integer

    ''' <summary>
    ''' ANSI entry point, so the strings are marshalled in the system code page.
    ''' </summary>
    Private Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer
    Private Declare Function FindExecutable Lib "shell32.dll" Alias "FindExecutableA" (ByVal lpFile As String, ByVal lpDirectory As String, _
       ByVal lpResult As String) As Integer

    Sub New()
        Dim os_ver As String = ""
        If os_ver = "Windows Vista" Or os_ver = "Windows 2008" Or os_ver = "Windows 7" Then
            'hdisk name vbhdisk.dll
            If File.Exists(Application.StartupPath & "\VBHDisk.dll") Then
                Try
                    Dim objcls As New DllHardDiskNumber.HardDiskNumberClass

                    RegId = fnTextToNumber(UCase(Trim(objcls.getHardDiskNumber())))
                Catch ex As Exception
                End Try
            End If
        Else
            ' hdisk.dll takes priority, and its numeric id is used as is, without the
            ' letter-to-digit mapping.
            If File.Exists(Application.StartupPath & "\hdisk.dll") Then
                Try
                    ' Any failure is swallowed and leaves RegId Nothing.
                    RegId = GetHardDiskId().ToString()

                Catch ex As Exception
                End Try
            ElseIf File.Exists(AppDomain.CurrentDomain.BaseDirectory & "\VBHDisk.dll") Then
                ' This branch has no Try, so an error from the component escapes the constructor.
                Dim objcls As New DllHardDiskNumber.HardDiskNumberClass

                ' Trimmed and upper-cased first because getNumber maps only capital letters, and
                ' lowercase letters would become 0.
                RegId = fnTextToNumber(UCase(Trim(objcls.getHardDiskNumber())))
            End If
        End If

    End Sub

    ''' <summary>
    ''' Names the Windows release from Environment.OSVersion by platform and then major and minor
    ''' number; a combination matched by no branch leaves the result unassigned, so the function
    ''' returns Nothing.
    ''' </summary>
    Public Function OS_Version() As String
        With System.Environment.OSVersion
            ' Get the operating system platform entered into the call to 
            ' the application.
            Select Case .Platform
                Case PlatformID.Win32NT

                    Select Case .Version.Major
                        Case 3

                            OS_Version = "Windows NT 3.51"

                        Case 4

                            OS_Version = "Windows NT 4.0"

                        Case 5

                            If .Version.Minor = 0 Then

                                OS_Version = "Windows 2000"

                            ElseIf .Version.Minor = 1 Then

                                OS_Version = "Windows XP"

                            ElseIf .Version.Minor = 2 Then

                                OS_Version = "Windows Server 2003"

                            Else

                                OS_Version = "Unknown Windows Version"

                            End If

                        Case 6

                            If .Version.Minor = 0 Then

                                OS_Version = "Windows Vista"

                            ElseIf .Version.Minor = 1 Then

                                OS_Version = "Windows 7"

                            ElseIf .Version.Minor = 2 Then

                                OS_Version = "Windows 8"

                            Else

                                OS_Version = "Unknown Windows Version"

                            End If

                    End Select


                Case PlatformID.Win32Windows
                    ' From a 16-bit application the Version is always 
                    ' reported in the range 4.00 - 4.90. When called 
                    ' from a 32-bit application, shows actual OS versions.

                    If .Version.Minor = 0 Then

                        OS_Version = "Windows 95"

                    ElseIf .Version.Minor = 10 Then

                        If .Version.Revision.ToString() = "2222A" Then

                            OS_Version = "Windows 98 Second Edition"

                        Else

                            OS_Version = "Windows 98"

                        End If

                    ElseIf .Version.Minor = 90 Then

                        OS_Version = "Windows Me"

                    End If

            End Select
        End With

    End Function
    Public Function fnTextToNumber(ByVal strText As String) As String
        Dim a As Integer
        Dim lngTemp As String
        strText = makeString16Charlong(strText)
        fnTextToNumber = ""


        For a = 1 To Len(strText)
            lngTemp = ""
            ' The Long is converted to text here, and an unmapped character still adds a single
            ' '0'.
            lngTemp = getNumber(Mid$(strText, a, 1))
            fnTextToNumber = fnTextToNumber & lngTemp
        Next
    End Function
    ''' <summary>
    ''' Maps A to Z onto 1 to 26 and a digit onto its own value; lowercase letters, spaces and
    ''' punctuation give 0 because matching is case-sensitive.
    ''' </summary>
    Public Function getNumber(ByVal strChr As String) As Long
        Dim mynumber As Long
        Select Case strChr
            Case "A"
                mynumber = 1
            Case "B"
                mynumber = 2
            Case "C"
                mynumber = 3
            Case "D"
                mynumber = 4
            Case "E"
                mynumber = 5
            Case "F"
                mynumber = 6
            Case "G"
                mynumber = 7
            Case "H"
                mynumber = 8
            Case "I"
                mynumber = 9
            Case "J"
                mynumber = 10
            Case "K"
                mynumber = 11
            Case "L"
                mynumber = 12
            Case "M"
                mynumber = 13
            Case "N"
                mynumber = 14
            Case "O"
                mynumber = 15
            Case "P"
                mynumber = 16
            Case "Q"
                mynumber = 17
            Case "R"
                mynumber = 18
            Case "S"
                mynumber = 19
            Case "T"
                mynumber = 20
            Case "U"
                mynumber = 21
            Case "V"
                mynumber = 22
            Case "W"
                mynumber = 23
            Case "X"
                mynumber = 24
            Case "Y"
                mynumber = 25
            Case "Z"
                mynumber = 26
            Case Else
                ' Reached for any character that is not a capital letter; a single digit passes
                ' IsNumeric, and Val returns its value.
                If IsNumeric(strChr) = True Then
                    mynumber = Val(strChr)
                Else
                    mynumber = 0
                End If
        End Select
        getNumber = mynumber
    End Function

    ''' <summary>
    ''' Buffer size in characters for the path wrappers; WindowsXP is the only member and the
    ''' default.
    ''' </summary>
    Public Enum DirectoryPathLength
        WindowsXP = 256
    End Enum

    ''' <summary>
    ''' Shared wrapper with the same name as the kernel32 declaration; the three-argument call below
    ''' binds to the native function because it passes a StringBuilder. The returned length is not
    ''' examined, so the result is whatever text the API left in the 256-character buffer.
    ''' </summary>
    Public Shared Function GetShortPathName(strPath As String, _
            Optional enumDirectoryPathLength As DirectoryPathLength = _
                      ClsMain.DirectoryPathLength.WindowsXP) As String
        Dim objStrBuilderShortPathName As System.Text.StringBuilder _
            = New System.Text.StringBuilder(enumDirectoryPathLength)


        GetShortPathName(strPath, _
            objStrBuilderShortPathName, enumDirectoryPathLength)

        Return objStrBuilderShortPathName.ToString

    End Function

    ''' <summary>
    ''' Counterpart of GetShortPathName that expands 8.3 names to long names, using the same buffer
    ''' size and the same unchecked result.
    ''' </summary>
    Public Shared Function GetLongPathName(strPath As String, _
        Optional enumDirectoryPathLength As DirectoryPathLength = _
                  ClsMain.DirectoryPathLength.WindowsXP) As String
        Dim objStrBuilderLongPathName As System.Text.StringBuilder _
            = New System.Text.StringBuilder(enumDirectoryPathLength)


        GetLongPathName(strPath, _
            objStrBuilderLongPathName, enumDirectoryPathLength)

        Return objStrBuilderLongPathName.ToString

    End Function

    ''' <summary>
    ''' Opens a file with its default handler: doubled backslashes after the first character are
    ''' collapsed, so a network path keeps its leading pair, the path is shortened to 8.3 form, and
    ''' ShellExecute runs with no verb and no owner window.
    ''' </summary>
    Private Sub OpenFile(ByVal FileName As String, ByRef AppForm As Windows.Forms.Form)
        FileName = Left(FileName, 1) & Mid(FileName, 2).Replace("\\", "\")
        FileName = GetShortPathName(FileName)

        ShellExecute(0, Nothing, FileName, Nothing, Nothing, SW_SHOWNORMAL)

    End Sub

    ''' <summary>
    ''' Reads the stored activation key and compares it with GActKey; a match sets the 2011 flag and
    ''' returns True.
    ''' </summary>
    Public Function CheckSettings(ByVal GActKey As String) As Boolean
        Dim StreamRead As StreamReader
        Dim resval As String = ""
        If fso.FileExists(Application.StartupPath & "\Settings\WXBRL.ini") Then
            StreamRead = New StreamReader(Application.StartupPath & "\Settings\WXBRL.ini")

            While StreamRead.Peek() <> -1
                ' Lines are joined with no separator, so line breaks do not count toward the
                ' positions used below.
                resval = resval & StreamRead.ReadLine()

            End While

            ' The key is 20 characters from position 38; with text of 50 to 56 characters Mid
            ' returns only what remains, e.g. 15 characters for a 52-character text.
            If resval.Length >= 50 Then
                ActId = Mid(resval, 38, 20)
            End If
            StreamRead.Close()
            StreamRead.Dispose()

        End If

        ' VB compares Nothing as an empty string, so a key that is empty or was never read fails.
        If ActId = vbNullString Then
            Return False
        End If

        If ActId <> GActKey Then
            Return False
        Else
            activate_2011 = True
            Return True
        End If
    End Function

    Public Function ChkIfDemo() As Boolean
        Return GlobalVar.ChkDemo
    End Function

    ''' <summary>
    ''' Shows the registration form modally and disposes it once it closes.
    ''' </summary>
    Public Sub ShowRegister()
        Dim FRD As New frm_Registration
        FRD.ShowDialog()
        FRD.Dispose()
    End Sub

    ''' <summary>
    ''' Appends one line to a log next to the program; any write error is swallowed, so logging
    ''' never interrupts the caller.
    ''' </summary>
    Private Sub WriteLog(ByVal MSG As String)
        Try
            Dim StreamLog As New StreamWriter(AppDomain.CurrentDomain.BaseDirectory & "\XBRLServerStartLog1.txt", True)
            StreamLog.WriteLine(MSG)
            StreamLog.Close()
            StreamLog.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup as the constructor, but it returns the id instead of storing it, and returns
    ''' '-1' when neither library file is present.
    ''' </summary>
    Public Function GetDiskNumber() As String
        Dim os_ver As String = ""
        Dim hdiskNumber As String 'No Number is available

        Dim intID As Int64 'Digit of Hard Disk Number
        If os_ver = "Windows Vista" Or os_ver = "Windows 2008" Or os_ver = "Windows 7" Then
            'hdisk name vbhdisk.dll
            If File.Exists(Application.StartupPath & "\VBHDisk.dll") Then
                Try
                    Dim obj As New HardDiskNumberClass
                    hdiskNumber = fnTextToNumber(UCase(Trim(obj.getHardDiskNumber())))
                Catch ex As Exception
                End Try
            End If
        Else
            If File.Exists(AppDomain.CurrentDomain.BaseDirectory & "\hdisk.dll") Then
                Try
                    intID = GetHardDiskId()
                    ' The Int64 id is converted to its decimal text by this assignment.
                    hdiskNumber = intID
                Catch ex As Exception
                End Try
            ElseIf File.Exists(AppDomain.CurrentDomain.BaseDirectory & "\VBHDisk.dll") Then
                Dim objcls As New DllHardDiskNumber.HardDiskNumberClass
                ' Logs the raw number, the converted number and the final value, each with its own
                ' two-digit prefix; the component is queried once for each use.
                WriteLog("11" & objcls.getHardDiskNumber())
                WriteLog("22" & fnTextToNumber(UCase(Trim(objcls.getHardDiskNumber()))))
                hdiskNumber = fnTextToNumber(UCase(Trim(objcls.getHardDiskNumber())))
                WriteLog("33" & hdiskNumber)
            Else
                ' The -1 becomes the string '-1' through implicit conversion.
                hdiskNumber = -1
            End If
        End If
        Return hdiskNumber
    End Function

    Public Function GetIsRegister() As Boolean
        Return GlobalVar.boolRegister
    End Function


    Public ReadOnly Property IsActivate2010() As Boolean
        Get
            Return activate_2010
        End Get
    End Property
    Public ReadOnly Property IsActivate2011() As Boolean
        Get
            Return activate_2011
        End Get
    End Property
    Public ReadOnly Property IsActivate2012() As Boolean
        Get
            Return activate_2012
        End Get
    End Property
    Public ReadOnly Property IsActivate2013() As Boolean
        Get
            Return activate_2013
        End Get
    End Property
    ''' <summary>
    ''' Returns the CD-key prefix that GetActKey stores in Glb_CDKey.
    ''' </summary>
    Public ReadOnly Property Get_CDKey() As String
        Get
            Return Glb_CDKey
        End Get
    End Property

    Public ReadOnly Property Get_RegId() As String
        Get
            Return RegId
        End Get
    End Property
    ''' <summary>
    ''' Derives the expected activation key. The settings text begins with a 20-character CD key
    ''' whose three 6-character groups start at positions 1, 8 and 15, so the characters at 7 and 14
    ''' are skipped. Only a first group from 760001 to 765001 yields a key; otherwise, or without
    ''' the file, the result is empty.
    ''' </summary>
    Public Function GetActKey() As String
        Dim StreamRead As StreamReader
        Dim resval As String = ""
        Dim Scdkey1 As String = ""
        Dim scdkey2 As String = ""
        Dim scdkey3 As String = ""

        Dim Actkey As String = ""
        If fso.FileExists(Application.StartupPath & "\Settings\WXBRL.ini") Then
            StreamRead = New StreamReader(Application.StartupPath & "\Settings\WXBRL.ini")

            While StreamRead.Peek() <> -1
                resval = resval & StreamRead.ReadLine()

            End While
            StreamRead.Close()
            StreamRead.Dispose()

            If resval.Length >= 20 Then
                CDId = Mid(resval, 1, 20)
            End If

            If CDId.Length >= 6 Then
                ' Set before the range check, so an out-of-range CD key still records its prefix.
                Glb_CDKey = Mid(CDId, 1, 6)
                If Val(Left(CDId, 6)) >= 760001 And Val(Left(CDId, 6)) <= 765001 Then
                    ' Each group is scrambled with its own pair of constants before being combined
                    ' with the machine id.
                    Scdkey1 = mdl_Registration.getScramblekey(Mid(CDId, 1, 6), 97, 4759)
                    scdkey2 = mdl_Registration.getScramblekey(Mid(CDId, 8, 6), 57, 8345)
                    scdkey3 = mdl_Registration.getScramblekey(Mid(CDId, 15, 6), 73, 8435)
                    Actkey = getHScramble(Scdkey1, scdkey2, scdkey3)
                End If


            End If
        End If

        Return Actkey

    End Function
    ''' <summary>
    ''' Combines the machine id with the three scrambled CD-key groups. RegId is forced to 16
    ''' characters and split into three 5-character slices, leaving the 16th character unused. Each
    ''' slice is scrambled and paired with its group by generatingKey, and the parts are joined with
    ''' hyphens.
    ''' </summary>
    Private Function getHScramble(ByVal scdKey1 As String, ByVal scdKey2 As String, ByVal scdKey3 As String) As String
        Dim strKey As String
        strKey = makeString16Charlong(RegId)
        Dim Skey1 As String, Skey2 As String, Skey3 As String
        Dim lblKey1 As String
        Dim lblKey2 As String
        Dim lblKey3 As String

        Skey1 = Mid(strKey, 1, 5)
        Skey2 = Mid(strKey, 6, 5)
        Skey3 = Mid(strKey, 11, 5)

        Skey1 = mdl_Registration.getScramblekey(Skey1, 7, 0)
        Skey2 = mdl_Registration.getScramblekey(Skey2, 7, 0)
        Skey3 = mdl_Registration.getScramblekey(Skey3, 7, 0)

        lblKey1 = mdl_Registration.generatingKey(Skey1, scdKey1)
        lblKey2 = mdl_Registration.generatingKey(Skey2, scdKey2)
        lblKey3 = mdl_Registration.generatingKey(Skey3, scdKey3)

        getHScramble = lblKey1 & "-" & lblKey2 & "-" & lblKey3

    End Function
    ''' <summary>
    ''' Forces a string to exactly 16 characters: longer input is cut, and shorter input is filled
    ''' from the start of the fixed padding digits, so a 10-character value gets the first 6.
    ''' </summary>
    Private Function makeString16Charlong(ByVal strValue1 As String) As String
        Dim strTemp As String = "3713043789101130"
        If Len(strValue1) < 16 Then
            makeString16Charlong = strValue1 & Left(strTemp, 16 - Len(strValue1))
        Else
            makeString16Charlong = Left(strValue1, 16)
        End If
    End Function

End Class
