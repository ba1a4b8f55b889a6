' Exercises ClsMain's registration id, expected key and licence check, and the frm_Registration
' dialog, against the settings file that TestHelpers names. Dialog tests set the key boxes' text
' directly and click buttons. Modal windows are worked from a timer through WhileModal and
' MessageShownBy, and a process named WXBRL is started wherever the dialog's Close or Try Demo
' acts on it. Each test begins and ends with no settings file and the demo flag cleared, so no
' test sees another's registration.
Imports System.IO

''' <summary>
''' The registration: ClsMain's id, expected key and licence check, and the registration dialog.
''' No test here makes a key that the check accepts; they test its refusals and Try Demo.
''' </summary>
Public Class RegistrationTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this setup runs before every test and Dispose
    ''' runs after it.
    ''' </summary>
    Public Sub New()
        File.Delete(SettingsFile)
        GlobalVar.ChkDemo = False
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(SettingsFile)
    End Sub

    ''' <summary>
    ''' Show rather than ShowDialog, so the test keeps running and can fill boxes and click buttons
    ''' on the open dialog.
    ''' </summary>
    Private Shared Function OpenDialog() As frm_Registration
        Dim frm As New frm_Registration
        frm.Show()
        Return frm
    End Function

    ''' <summary>
    ''' Fills all six groups with six characters each, so only the first CD key group and the
    ''' activation key decide what OK does.
    ''' </summary>
    Private Shared Sub FillKeys(ByVal frm As frm_Registration, ByVal CdKey1 As String)
        frm.txt_CDKey1.Text = CdKey1
        frm.txt_CDKey2.Text = "111111"
        frm.txt_CDKey3.Text = "222222"
        frm.txt_ACT1.Text = "AAAAAA"
        frm.txt_ACT2.Text = "AAAAAA"
        frm.txt_ACT3.Text = "AAAAAA"
    End Sub

    ''' <summary>
    ''' A running process named WXBRL, as the dialog's Close looks for it.
    ''' </summary>
    Private Shared Function StartWxbrl() As Process
        ' Copying /bin/sleep under the name WXBRL gives a process with that name that lives 60
        ' seconds unless something ends it; the copy is made once and reused.
        Dim program As String = Path.Combine(Path.GetTempPath(), "WXBRL")
        If Not File.Exists(program) Then File.Copy("/bin/sleep", program)
        Return Process.Start(program, "60")
    End Function

    <Fact>
    Public Sub RegistrationIdComesFromTheDiskNumber()
        Dim objMain As New ClsMain
        ' The expected id is built the way ClsMain builds it: the upper-cased disk number, read by
        ' HardDiskNumberClass from /etc/machine-id, run through fnTextToNumber.
        Dim expected As String = objMain.fnTextToNumber(UCase(File.ReadAllText("/etc/machine-id").Trim()))
        Assert.Equal(expected, objMain.Get_RegId)
        Assert.Equal(expected, objMain.GetDiskNumber())
        Using frm As frm_Registration = OpenDialog()
            Assert.Equal(expected, frm.txt_RegID.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ExpectedKeyIsEmptyWithoutFileAndOutOfRange()
        Dim objMain As New ClsMain
        Assert.Equal("", objMain.GetActKey())
        ' With a settings file present, this CD key still gives no expected key, yet Get_CDKey
        ' reads its first group back unchanged.
        WriteSettings("765002-111111-222222", "12345-12345-12345", "AAAAAA-AAAAAA-AAAAAA")
        Assert.Equal("", objMain.GetActKey())
        Assert.Equal("765002", objMain.Get_CDKey)
    End Sub

    <Fact>
    Public Sub LicenceCheckRefuses()
        ' With no settings file the check fails. A stored one-group activation key fails it, and
        ' so does a three-group key that does not match the stored one.
        Assert.False(New ClsMain().CheckSettings("AAAAAA-AAAAAA-AAAAAA"))
        WriteSettings("760500-111111-222222", "12345-12345-12345", "AAAAAA")
        Assert.False(New ClsMain().CheckSettings("AAAAAA"))
        WriteSettings("760500-111111-222222", "12345-12345-12345", "AAAAAA-AAAAAA-AAAAAA")
        Dim objMain As New ClsMain
        Assert.False(objMain.CheckSettings("BBBBBB-BBBBBB-BBBBBB"))
        Assert.False(objMain.IsActivate2011)
    End Sub

    <Fact>
    Public Sub OkRefusesBlankGroups()
        Using frm As frm_Registration = OpenDialog()
            ' OK with only the first CD key group filled shows a balloon whose title is the first
            ' part of the "Title: text" pair.
            frm.txt_CDKey1.Text = "760500"
            frm.btn_OK.PerformClick()
            Assert.Contains("Blank Cd Key: Please Fill Cd Key", ShownTips())
            FillKeys(frm, "760500")
            ' Every CD key group is filled now, so the blank third activation group is what OK
            ' reports.
            frm.txt_ACT3.Text = ""
            frm.btn_OK.PerformClick()
            Assert.Contains("Blank Activation Key: Please Fill Activation Key", ShownTips())
        End Using
        ' Neither refusal may write a settings file.
        Assert.False(File.Exists(SettingsFile))
    End Sub

    <Fact>
    Public Sub OkWithCdKeyOutOfRangeDoesNothing()
        Using frm As frm_Registration = OpenDialog()
            ' This CD key makes OK do nothing at all: no message box, the dialog stays open and no
            ' file is written.
            FillKeys(frm, "123456")
            Assert.Null(MessageShownBy(AddressOf frm.btn_OK.PerformClick))
            Assert.True(frm.Visible)
        End Using
        Assert.False(File.Exists(SettingsFile))
    End Sub

    <Fact>
    Public Sub OkWithWrongActivationKeyComplains()
        Using frm As frm_Registration = OpenDialog()
            FillKeys(frm, "760500")
            ' An accepted CD key with a wrong activation key shows this message and leaves the
            ' dialog open with nothing saved.
            Assert.Equal("Please Check Registration Information", MessageShownBy(AddressOf frm.btn_OK.PerformClick))
            Assert.True(frm.Visible)
        End Using
        Assert.False(File.Exists(SettingsFile))
        Assert.False(New ClsMain().GetIsRegister())
    End Sub

    <Fact>
    Public Sub KeyGroupsTurnUpperCaseAndMoveOnAtSix()
        Using frm As frm_Registration = OpenDialog()
            ' In each pair, five characters keep the focus in the first box; the sixth upper-cases
            ' the group and moves the focus to the next box.
            For Each pair In {(frm.txt_CDKey2, frm.txt_CDKey3), (frm.txt_ACT1, frm.txt_ACT2), (frm.txt_ACT2, frm.txt_ACT3)}
                pair.Item1.Focus()
                pair.Item1.Text = "abcde"
                Assert.Same(pair.Item1, frm.ActiveControl)
                pair.Item1.Text = "abcdef"
                Assert.Equal("ABCDEF", pair.Item1.Text)
                Assert.Same(pair.Item2, frm.ActiveControl)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub TryDemoClosesTheDialogAsDemo()
        Dim objMain As New ClsMain
        Using wxbrl As Process = StartWxbrl()
            ' ShowRegister blocks in the modal dialog, so the timer in WhileModal clicks Button1
            ' (Try Demo) while it is open.
            WhileModal(Sub() Application.OpenForms.OfType(Of frm_Registration).Single().Button1.PerformClick(), AddressOf objMain.ShowRegister)
            Assert.True(objMain.ChkIfDemo())
            Assert.False(objMain.GetIsRegister())
            ' Try Demo sets demo mode and closes the dialog without ending WXBRL and without
            ' writing a settings file.
            Assert.False(wxbrl.HasExited)
            wxbrl.Kill()
        End Using
        Assert.Empty(Application.OpenForms.OfType(Of frm_Registration))
        Assert.False(File.Exists(SettingsFile))
    End Sub

    <Fact>
    Public Sub CloseEndsWxbrlUnlessAnOptionWasSent()
        Using wxbrl As Process = StartWxbrl(), frm As frm_Registration = OpenDialog()
            ' After an option has been sent, Close leaves WXBRL running, so the wait times out.
            frm.SendOption(1)
            frm.btn_Close.PerformClick()
            Assert.False(wxbrl.WaitForExit(500))
            wxbrl.Kill()
        End Using
        Using wxbrl As Process = StartWxbrl(), frm As frm_Registration = OpenDialog()
            ' Without a sent option, Close ends WXBRL within the wait and disposes the dialog.
            frm.btn_Close.PerformClick()
            Assert.True(wxbrl.WaitForExit(5000))
            Assert.True(frm.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub OsVersionNamesNoWindowsReleaseHere()
        ' On this host OS_Version gives Nothing.
        Assert.Null(New ClsMain().OS_Version())
    End Sub

    <Fact>
    Public Sub TextToNumberMapsCapitalsAndDigitsAndPads()
        Dim objMain As New ClsMain
        ' Capitals map to their place in the alphabet and digits to themselves; anything else,
        ' lower case included, gives 0.
        Assert.Equal(26L, objMain.getNumber("Z"))
        Assert.Equal(7L, objMain.getNumber("7"))
        Assert.Equal(0L, objMain.getNumber("z"))
        ' "AZ9-a" gives 1, 26, 9, 0 and 0, followed by a fixed run of digits, while 17 digits of
        ' input come back cut to their first 16.
        Assert.Equal("1" & "26" & "9" & "0" & "0" & "37130437891", objMain.fnTextToNumber("AZ9-a"))
        Assert.Equal("1234567890123456", objMain.fnTextToNumber("12345678901234567"))
    End Sub

    <Fact>
    Public Sub PathNamesComeBackForExistingPathsOnly()
        Dim existing As String = Application.StartupPath
        ' An existing path comes back unchanged from both functions, and a missing one gives an
        ' empty string.
        Assert.Equal(existing, ClsMain.GetShortPathName(existing))
        Assert.Equal(existing, ClsMain.GetLongPathName(existing))
        Assert.Equal("", ClsMain.GetShortPathName(existing & "/missing"))
        Assert.Equal("", ClsMain.GetLongPathName(existing & "/missing"))
    End Sub
End Class
