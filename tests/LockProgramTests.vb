Imports System.IO
Imports System.Runtime.InteropServices

Public Class LockProgramTests
    Inherits SetupTest

    <DllImport("libc")>
    Private Shared Function open(ByVal path As String, ByVal flags As Integer, ByVal mode As Integer) As Integer
    End Function
    <DllImport("libc")>
    Private Shared Function dup(ByVal fd As Integer) As Integer
    End Function
    <DllImport("libc")>
    Private Shared Function dup2(ByVal fd As Integer, ByVal fd2 As Integer) As Integer
    End Function
    <DllImport("libc")>
    Private Shared Function close(ByVal fd As Integer) As Integer
    End Function

    ''' <summary>
    ''' Runs action with standard output going to a file, which a lock program started in it
    ''' inherits, and returns the first line written there.
    ''' </summary>
    Private Function FirstOutputLine(ByVal action As Action) As String
        Dim Output = Path.Combine(Folder, "output.txt")
        ' Descriptor 1 is standard output. A copy is kept so it can be restored. Any lock program
        ' started during action inherits the redirected descriptor and goes on writing into the
        ' file after the restore.
        Dim Saved = dup(1)
        Dim Fd = open(Output, &H41, &O644)
        ' Descriptor 1 now points at the file. Closing Fd afterwards leaves descriptor 1 as the
        ' only one open on it here.
        dup2(Fd, 1)
        close(Fd)
        Try
            action()
        Finally
            ' This runs in Finally so that a failing action cannot leave the test host's own
            ' output going to the file.
            dup2(Saved, 1)
            close(Saved)
        End Try
        ' The lock program writes on its own schedule. Waiting up to ten seconds for a line feed
        ' makes sure a whole first line is there before it is read.
        Assert.True(WaitFor(Function() File.ReadAllText(Output).Contains(vbLf)))
        Return File.ReadAllLines(Output)(0)
    End Function

    Private Shared Function LockPrograms() As Process()
        Return Process.GetProcessesByName("cursorlock")
    End Function

    <Fact>
    Public Sub TestStartsTheLockProgramWithTheCommandLine()
        Dim Setup = ShowSetup()
        Setup.chkOpenProgram.CheckState = CheckState.Checked
        Setup.txtOpenProgram.Text = "/usr/bin/env"
        Setup.chkPollRate.CheckState = CheckState.Checked
        Setup.chkForceLock.Checked = True
        Try
            ' The test expects the lock program's first output line to equal the shortcut box's
            ' command line, minus its leading space.
            Assert.Equal(Setup.txtShortcut.Text.Trim, FirstOutputLine(AddressOf Setup.cmdTestShortcut.PerformClick))
            ' A checked poll rate with no value entered gives /R:200, and that value is also saved
            ' as the PollRate default.
            Assert.Equal(" /O:/usr/bin/env /R:200 /F", Setup.txtShortcut.Text)
            Assert.Equal("200", Options.ReadCfg("Defaults", "PollRate"))
        Finally
            ' Every process named cursorlock is killed, even after a failed assertion, so no lock
            ' program outlives the test.
            Array.ForEach(LockPrograms(), Sub(p) p.Kill())
        End Try
    End Sub

    <Fact>
    Public Sub SelfTestHoldsTheButtonUntilTheLockProgramEnds()
        Dim Setup = ShowSetup()
        Setup.chkPollRate.CheckState = CheckState.Checked
        Setup.chkLockRegion.CheckState = CheckState.Checked
        Setup.cmbLockRegion.SelectedIndex = 2
        Setup.chkForceLock.Checked = True
        Try
            Assert.Equal("/A:" & Application.ExecutablePath & " /R:200 /M:2 /F /T", FirstOutputLine(Sub() Setup.chkSelfTest.Checked = True))
            ' After 600 ms the box must still be checked: the self-test holds it for as long as
            ' the lock program runs.
            Dim Polled = Now.AddMilliseconds(600)
            WaitFor(Function() Now > Polled)
            Assert.True(Setup.chkSelfTest.Checked)
        Finally
            Array.ForEach(LockPrograms(), Sub(p) p.Kill())
        End Try
        ' The box clears only once the killed lock program has ended.
        Assert.True(WaitFor(Function() Not Setup.chkSelfTest.Checked))
    End Sub
End Class
