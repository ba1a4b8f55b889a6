Imports System.IO
Imports Scripting

''' <summary>
''' Registration dialog that shows a machine-derived registration ID, checks the entered CD key and
''' activation key against it, and records the result. On load, txt_RegID is filled from a hardware
''' ID. btn_OK_Click scrambles the CD key groups and passes them to getHScramble. getHScramble
''' splits the padded registration ID into three groups, derives the expected activation groups,
''' compares them with the entered ones and, on a match, saves the keys and closes. The shared flag
''' chk_BoolOK decides in FormClosing whether the running WXBRL processes are shut down, so it must
''' be set before any Close call.
''' </summary>
Public Class frm_Registration
    Private fso As New Scripting.FileSystemObject
    ''' <summary>
    ''' Declaration of Global RegKey
    ''' </summary>
    Private strRegNo1 As String
    Private strRegNo2 As String
    Private strRegNo3 As String

    ''' <summary>
    ''' Hold the same scrambled registration groups as strRegNo1-3 once getHScramble has run.
    ''' </summary>
    Private RegKey1 As String
    Private RegKey2 As String
    Private RegKey3 As String

    ''' <summary>
    ''' Expected activation groups derived in getHScramble, compared with what the user typed.
    ''' </summary>
    Private ActKey1 As String
    Private ActKey2 As String
    Private ActKey3 As String

    ''' <summary>
    ''' True only after a matching activation or choosing the demo; FormClosing reads it to decide
    ''' whether to end WXBRL.
    ''' </summary>
    Private chk_BoolOK As Boolean = False
    ''' <summary>
    ''' Left at 0 unless SendOption is called; with 0, closing without success kills WXBRL.
    ''' </summary>
    Private mdlotype As Integer = 0

    Declare Function GetHardDiskId Lib "HDisk.dll" () As Long

    ''' <summary>
    ''' Must be called before the form closes, because FormClosing reads the value then.
    ''' </summary>
    Public Sub SendOption(ByVal openType As Integer)
        mdlotype = openType
    End Sub

    ''' <summary>
    ''' CloseMainWindow only asks a process to close, and HasExited is checked at once afterwards,
    ''' so any WXBRL process still running at that moment is killed. All errors are swallowed.
    ''' </summary>
    Private Sub frm_Registration_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If mdlotype = 0 Then
            If chk_BoolOK = False Then
                Try
                    Dim wxbrlApps() As Process
                    wxbrlApps = Process.GetProcessesByName("WXBRL")
                    For Each app As Process In wxbrlApps
                        app.CloseMainWindow()
                        If app.HasExited = False Then
                            app.Kill()
                        End If
                    Next
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        ' Reset so that a failed attempt after an earlier state never leaves the flag true.
        chk_BoolOK = False
        Dim str As String
        Dim strCDkey1 As String
        Dim strCDkey2 As String
        Dim strCDkey3 As String

        ' Or evaluates all three tests, and any one empty group stops the check.
        If txt_CDKey1.Text.Length = 0 Or txt_CDKey2.Text.Length = 0 Or txt_CDKey3.Text.Length = 0 Then
            TT.ShowToolTip(txt_CDKey1, "Blank Cd Key", "Please Fill Cd Key", 2000, ToolTipIcon.Info)
            txt_CDKey1.Focus()
            Exit Sub
        End If

        If txt_ACT1.Text.Length = 0 Or txt_ACT2.Text.Length = 0 Or txt_ACT3.Text.Length = 0 Then
            TT.ShowToolTip(txt_ACT1, "Blank Activation Key", "Please Fill Activation Key", 2000, ToolTipIcon.Info)
            txt_ACT1.Focus()
            Exit Sub
        End If

        ' Val reads leading digits only, so "760500" gives 760500 and goes on, while "ABC123"
        ' gives 0 and ends the click without checking the activation key.
        If Val(txt_CDKey1.Text) >= 760001 And Val(txt_CDKey1.Text) < 765001 Then
            ' Each CD key group is scrambled with its own pair of constants before being matched
            ' with a registration group.
            strCDkey1 = getScramblekey(txt_CDKey1.Text, 97, 4759)
            strCDkey2 = getScramblekey(txt_CDKey2.Text, 57, 8345)
            strCDkey3 = getScramblekey(txt_CDKey3.Text, 73, 8435)
            getHScramble(strCDkey1, strCDkey2, strCDkey3)

        End If

    End Sub
    ''' <summary>
    ''' Declared without a return type and never assigns a result, so callers get Nothing; its
    ''' effect is the field updates, the save and the close.
    ''' </summary>
    Public Function getHScramble(ByVal scdKey1 As String, ByVal scdKey2 As String, ByVal scdKey3 As String)


        Dim strRegId As String

        strRegId = makeString16Charlong(txt_RegID.Text)


        ' Mid is 1-based. For the padded ID "1234567890123456", this gives "12345", "67890" and
        ' "12345", and the 16th character is never used.
        strRegNo1 = Mid(strRegId, 1, 5)
        strRegNo2 = Mid(strRegId, 6, 5)
        strRegNo3 = Mid(strRegId, 11, 5)


        strRegNo1 = getScramblekey(strRegNo1, 7, 0)
        strRegNo2 = getScramblekey(strRegNo2, 7, 0)
        strRegNo3 = getScramblekey(strRegNo3, 7, 0)

        RegKey1 = strRegNo1
        RegKey2 = strRegNo2
        RegKey3 = strRegNo3

        Dim strActKey1 As String
        Dim strActKey2 As String
        Dim strActKey3 As String

        strActKey1 = generatingKey(strRegNo1, scdKey1)
        strActKey2 = generatingKey(strRegNo2, scdKey2)
        strActKey3 = generatingKey(strRegNo3, scdKey3)

        ActKey1 = strActKey1
        ActKey2 = strActKey2
        ActKey3 = strActKey3

        ' An empty generated group ends the check silently, leaving chk_BoolOK false and the form
        ' open.
        If ActKey1 = "" Or ActKey2 = "" Or ActKey3 = "" Then Exit Function
        If ActKey1 = txt_ACT1.Text And ActKey2 = txt_ACT2.Text And ActKey3 = txt_ACT3.Text Then
            chk_BoolOK = True
            GlobalVar.boolRegister = True
            ' Saved and flagged before Close, because Close raises FormClosing, which would
            ' otherwise kill WXBRL.
            SaveSettings()
            Me.Close()
        Else
            MsgBox("Please Check Registration Information", MsgBoxStyle.Information)
            txt_ACT1.Focus()
        End If
    End Function

    ''' <summary>
    ''' Overwrites WXBRL.ini in the Settings folder under the startup path with three dash-joined
    ''' lines: the CD key groups, the scrambled registration groups and the activation groups.
    ''' Nothing here catches a failure, for example when the folder does not exist, so it reaches
    ''' the OK click.
    ''' </summary>
    Private Sub SaveSettings()
        Dim fso As New FileSystemObject
        Dim spath As String

        spath = Application.StartupPath + "\Settings\" + "WXBRL.ini"

        Dim fTextStream As Scripting.TextStream
        fTextStream = fso.CreateTextFile(spath, True)

        fTextStream.WriteLine(txt_CDKey1.Text & "-" & txt_CDKey2.Text & "-" & txt_CDKey3.Text)
        fTextStream.WriteLine(strRegNo1 & "-" & strRegNo2 & "-" & strRegNo3)
        fTextStream.WriteLine(txt_ACT1.Text & "-" & txt_ACT2.Text & "-" & txt_ACT3.Text)
        fTextStream.Close()

        fTextStream = Nothing
        fso = Nothing
    End Sub
    ''' <summary>
    ''' Shorter input is padded with the leading characters of a fixed filler. For example, "ABC"
    ''' gets the first 13 filler characters, and an empty string becomes the whole filler. Longer
    ''' input is cut to its first 16 characters.
    ''' </summary>
    Public Function makeString16Charlong(ByVal strValue1 As String) As String
        Dim strTempValue As String

        strTempValue = "3713043789101130"
        If Len(strValue1) < 16 Then
            makeString16Charlong = strValue1 & Microsoft.VisualBasic.Left(strTempValue, 16 - Len(strValue1))
        Else
            makeString16Charlong = Microsoft.VisualBasic.Left(strValue1, 16)
        End If
    End Function
    ''' <summary>
    ''' Fills txt_RegID and GlobalVar.glbbool_regKey from a hardware ID, trying the native hdisk.dll
    ''' first and then the VBHDisk.dll class. If neither exists, an error text is shown instead.
    ''' </summary>
    Private Sub frm_Registration_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim OS As String = ""
        If OS = "Windows Vista" Or OS = "Windows 2008" Or OS = "Windows 7" Then
            If File.Exists(Application.StartupPath & "\VBHDisk.dll") Then
                Try
                    Dim objHDisk As New DllHardDiskNumber.HardDiskNumberClass
                    Dim strHDNumber As String
                    If objHDisk.getHardDiskNumber.Trim.Length > 0 Then
                        GlobalVar.glbbool_regKey = fnTextToNumber(UCase(Trim(objHDisk.getHardDiskNumber)))
                        txt_RegID.Text = fnTextToNumber(UCase(Trim(objHDisk.getHardDiskNumber)))
                    Else
                        If File.Exists(Application.StartupPath & "\hdisk.dll") Then
                            Try
                                GlobalVar.glbbool_regKey = GetHardDiskId()
                                txt_RegID.Text = GetHardDiskId()
                            Catch ex As Exception
                            End Try
                        End If
                    End If

                Catch ex As Exception

                End Try
            End If
        Else
            ' GetHardDiskId is called twice, once per target, and the Long is converted to text
            ' implicitly. An exception leaves the box empty.
            If File.Exists(Application.StartupPath & "\hdisk.dll") Then
                Try
                    GlobalVar.glbbool_regKey = GetHardDiskId()
                    txt_RegID.Text = GetHardDiskId()
                Catch ex As Exception
                End Try
            Else
                If File.Exists(AppDomain.CurrentDomain.BaseDirectory & "\VBHDisk.dll") Then
                    Dim objHDisk As New DllHardDiskNumber.HardDiskNumberClass
                    txt_RegID.Text = fnTextToNumber(UCase(Trim(objHDisk.getHardDiskNumber)))
                Else
                    txt_RegID.Text = "Problem in Generating Registration ID"
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The input is padded or cut to 16 characters, and then each character's number is appended.
    ''' "A", "Z", "9" and "-" give "1", "26", "9" and "0", so the result runs from 16 to 32 digits.
    ''' </summary>
    Public Function fnTextToNumber(ByVal strText As String) As String
        Dim i As Integer
        strText = makeString16Charlong(strText)
        fnTextToNumber = ""
        For i = 1 To Len(strText)
            fnTextToNumber = fnTextToNumber & getNumber(Mid(strText, i, 1))
        Next
    End Function

    Public Function getNumber(ByVal strChr As String) As Integer
        Select Case strChr
            Case "A" : Return 1
            Case "B" : Return 2
            Case "C" : Return 3
            Case "D" : Return 4
            Case "E" : Return 5
            Case "F" : Return 6
            Case "G" : Return 7
            Case "H" : Return 8
            Case "I" : Return 9
            Case "J" : Return 10
            Case "K" : Return 11
            Case "L" : Return 12
            Case "M" : Return 13
            Case "N" : Return 14
            Case "O" : Return 15
            Case "P" : Return 16
            Case "Q" : Return 17
            Case "R" : Return 18
            Case "S" : Return 19
            Case "T" : Return 20
            Case "U" : Return 21
            Case "V" : Return 22
            Case "W" : Return 23
            Case "X" : Return 24
            Case "Y" : Return 25
            Case "Z" : Return 26
            Case Else
                ' Digits return their own value. Lowercase letters and symbols return 0, which is
                ' why callers apply UCase first.
                If IsNumeric(strChr) Then
                    Return CInt(Val(strChr))
                Else
                    Return 0
                End If
        End Select
    End Function
    ''' <summary>
    ''' Close raises FormClosing. With chk_BoolOK still false and mdlotype 0, that ends WXBRL.
    ''' </summary>
    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub txt_CDKey1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_CDKey1.TextChanged
        If txt_CDKey1.Text.Length = 6 Then
            txt_CDKey2.Focus()
        End If
    End Sub
    Private Sub txt_CDKey2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_CDKey2.TextChanged
        ' Forces upper case so the text compared in getHScramble is upper case. Reaching six
        ' characters moves focus to the next group.
        txt_CDKey2.Text = StrConv(txt_CDKey2.Text, vbUpperCase)
        If txt_CDKey2.Text.Length = 6 Then
            txt_CDKey3.Focus()
        End If
    End Sub

    Private Sub txt_ACT1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_ACT1.TextChanged
        txt_ACT1.Text = StrConv(txt_ACT1.Text, vbUpperCase)
        If txt_ACT1.Text.Length = 6 Then
            txt_ACT2.Focus()
        End If
    End Sub
    Private Sub txt_ACT2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_ACT2.TextChanged
        txt_ACT2.Text = StrConv(txt_ACT2.Text, vbUpperCase)
        If txt_ACT2.Text.Length = 6 Then
            txt_ACT3.Focus()
        End If
    End Sub

    Private Sub txt_ACT3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_ACT3.TextChanged

    End Sub

    Private Sub txt_CDKey3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_CDKey3.TextChanged

    End Sub



    ''' <summary>
    ''' Demo mode sets chk_BoolOK so that FormClosing leaves WXBRL running, but nothing is saved to
    ''' the settings file.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        GlobalVar.ChkDemo = True
        chk_BoolOK = True
        Me.Close()
    End Sub
End Class
