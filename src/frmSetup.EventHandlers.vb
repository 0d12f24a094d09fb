' Handles the setup form's interactive behaviour. It runs a self-test that launches the locking
' program with the form's current settings and later stops it, and it swaps text box colours as
' the boxes are disabled and enabled. It also opens web pages and the help file through the shell,
' gives right-click help for options, and hides the ToolTip on clicks elsewhere. The self-test
' starts and stops in chkSelfTest's CheckedChanged handler, while QuerySelfTest polls and unticks
' the box through SelfTestCheckInvoke once no matching process remains; SelfTestLockProc and
' SelfTestTimer are the state these three share. HotkeyTextBox is a nested TextBox that records
' key combinations itself, builds a modifier mask from HotkeyModifierFlags and writes the captured
' hotkey to the configuration under keys chosen by the box's Name.
Imports System.Diagnostics

Partial Public Class frmSetup
    Inherits System.Windows.Forms.Form

#Region "Variables"

    ''' <summary>
    ''' One field per text box, so each box restores only its own colour and never another's.
    ''' </summary>
    Private OpenProgramBackColor As System.Drawing.Color
    Private OpenProgramArgsBackColor As System.Drawing.Color
    Private LockProgramBackColor As System.Drawing.Color
    Private LogBackColor As System.Drawing.Color

#End Region

#Region "Types"

    ''' <summary>
    ''' Powers of two, so several flags add into one mask without overlap; HotkeyTextBox sums them,
    ''' e.g. Ctrl with Alt gives 2 + 1 = 3 and all four give 15.
    ''' </summary>
    Public Enum HotkeyModifierFlags
        MOD_ALT = &H1
        MOD_CONTROL = &H2
        MOD_SHIFT = &H4
        MOD_WIN = &H8
    End Enum

    ''' <summary>
    ''' Parameterless delegate types used to re-run a method on the form's UI thread through Invoke;
    ''' SelfTestCheckInvoke wraps itself in SelfTestCheckCallback this way.
    ''' </summary>
    Public Delegate Sub ResetModeLabelCallback()
    Public Delegate Sub SelfTestCheckCallback()

#End Region

#Region "Event Handlers"

    ''' <summary>
    ''' Starts the test when the box becomes checked and no test process is recorded, and stops it
    ''' when the box is cleared while one is recorded; the other combinations fall through and do
    ''' nothing, which is what happens on the re-entry caused when the box is unticked after
    ''' SelfTestLockProc has already been cleared.
    ''' </summary>
    Private Sub chkSelfTest_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSelfTest.CheckedChanged

        If chkSelfTest.Checked And SelfTestLockProc Is Nothing Then
            Dim cmdLineArgs As String = ""

            SaveOptions()

            ' Each option is added only when its check box is set. Example: poll rate 50, region
            ' index 2 and force lock all ticked give " /R:50 /M:2 /F", so the arguments read /A:
            ' with this executable's path in double quotes, then /R:50 /M:2 /F /T.
            If chkPollRate.CheckState = CheckState.Checked Then cmdLineArgs += " /R:" & udPollRate.Value
            If chkLockRegion.CheckState = CheckState.Checked Then cmdLineArgs += " /M:" & cmbLockRegion.SelectedIndex
            If chkForceLock.CheckState = CheckState.Checked Then cmdLineArgs += " /F"

            Dim startInfo = New ProcessStartInfo()
            ' With UseShellExecute off, FileName (LockingAppPath) is started directly as an
            ' executable and no shell file association is used.
            startInfo.UseShellExecute = False
            ' Quoting the executable path keeps a path containing spaces as one argument; /T is
            ' always appended last.
            startInfo.Arguments = " /A:" & ControlChars.Quote & Application.ExecutablePath & ControlChars.Quote & cmdLineArgs & " /T"
            startInfo.FileName = LockingAppPath
            Try
                SelfTestLockProc = Process.Start(startInfo)
                ' The timer's first tick comes after 200 ms and then every 200 ms; if Start
                ' returns Nothing, no polling begins and the box stays ticked.
                If Not SelfTestLockProc Is Nothing Then SelfTestTimer.Change(200, 200)
            Catch ex As Exception
                MsgBox("An error occurred when trying to test the shortcut: " & ex.Message, vbExclamation, "Shortcut Test Error")
                ' SelfTestLockProc is cleared before the box is unticked, so the CheckedChanged
                ' call that unticking triggers finds neither branch true.
                SelfTestLockProc = Nothing
                chkSelfTest.Checked = False
            End Try

        ElseIf Not SelfTestLockProc Is Nothing Then

            ' Polling is stopped first so no further poll can clear SelfTestLockProc or untick the
            ' box while this branch is using it.
            SelfTestTimer.Change(Threading.Timeout.Infinite, Threading.Timeout.Infinite)

            ' PostThreadMessage addresses a thread rather than a window, and this code does not
            ' know which thread of the test process reads its queue, so the same message (&H312,
            ' wParam 4, lParam 0) is posted to every thread.
            For t = 0 To SelfTestLockProc.Threads.Count - 1
                PostThreadMessage(SelfTestLockProc.Threads(t).Id, &H312, 4, 0)
            Next

            Dim retries As Integer = 0

            ' The process is then given time to exit by itself: 21 checks (retries 0 to 20) with a
            ' 50 ms sleep after each, about one second in total, all on the UI thread. The search
            ' is by process name, so any process with that name counts, not only SelfTestLockProc.
            Dim lockProcs() As Process
            For retries = 0 To 20
                lockProcs = Process.GetProcessesByName("cursorlock")
                If lockProcs.Length = 0 Then
                    SelfTestLockProc = Nothing
                    Exit Sub
                End If
                Threading.Thread.Sleep(50)
            Next

            ' Only processes with that name that still exist after the wait are killed, and every
            ' match is killed.
            lockProcs = Process.GetProcessesByName("cursorlock")
            If lockProcs.Length > 0 Then
                For i = 0 To lockProcs.Length - 1
                    lockProcs(i).Kill()
                Next

                ' ClipCursor with Nothing undoes any cursor clipping, which a killed process gets
                ' no chance to undo itself.
                ClipCursor(Nothing)
                SelfTestLockProc = Nothing
            End If

        End If

    End Sub

    ''' <summary>
    ''' Can be called from any thread: off the UI thread it re-invokes itself synchronously through
    ''' Invoke, and on the UI thread it unticks chkSelfTest, which raises CheckedChanged there.
    ''' </summary>
    Public Sub SelfTestCheckInvoke()
        If Me.chkSelfTest.InvokeRequired Then
            Dim d As New SelfTestCheckCallback(AddressOf SelfTestCheckInvoke)
            Me.Invoke(d)
        Else
            Me.chkSelfTest.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Has the TimerCallback signature, so when driven by a System.Threading.Timer it runs on a
    ''' thread-pool thread; state is ignored. Once no process with the test name remains, it clears
    ''' SelfTestLockProc before unticking, so the resulting CheckedChanged takes neither branch,
    ''' then stops SelfTestTimer. While matches exist it does nothing and the next tick checks
    ''' again.
    ''' </summary>
    Public Sub QuerySelfTest(ByVal state As Object)
        Dim lockProcs() As Process
        lockProcs = Process.GetProcessesByName("cursorlock")
        If lockProcs.Length = 0 Then
            SelfTestLockProc = Nothing

            SelfTestCheckInvoke()
            SelfTestTimer.Change(Threading.Timeout.Infinite, Threading.Timeout.Infinite)
        End If
    End Sub

    ''' <summary>
    ''' The colour in use when the box is disabled is kept in OpenProgramBackColor and put back on
    ''' enable. If the box is enabled without having been disabled first, it still holds the
    ''' default Color value.
    ''' </summary>
    Private Sub txtOpenProgram_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOpenProgram.EnabledChanged
        If txtOpenProgram.Enabled = False Then
            OpenProgramBackColor = txtOpenProgram.BackColor
            ' SystemColors.Control is the standard control grey, marking the box as disabled; this
            ' change also fires the box's BackColorChanged handler below.
            txtOpenProgram.BackColor = System.Drawing.SystemColors.Control
        Else
            txtOpenProgram.BackColor = OpenProgramBackColor
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as txtOpenProgram, with OpenProgramArgsBackColor holding the saved colour.
    ''' </summary>
    Private Sub txtOpenProgramArgs_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOpenProgramArgs.EnabledChanged
        If txtOpenProgramArgs.Enabled = False Then
            OpenProgramArgsBackColor = txtOpenProgramArgs.BackColor
            txtOpenProgramArgs.BackColor = System.Drawing.SystemColors.Control
        Else
            txtOpenProgramArgs.BackColor = OpenProgramArgsBackColor
        End If
    End Sub

    ''' <summary>
    ''' Same pattern, with LockProgramBackColor holding the saved colour.
    ''' </summary>
    Private Sub txtLockProgram_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLockProgram.EnabledChanged
        If txtLockProgram.Enabled = False Then
            LockProgramBackColor = txtLockProgram.BackColor
            txtLockProgram.BackColor = System.Drawing.SystemColors.Control
        Else
            txtLockProgram.BackColor = LockProgramBackColor
        End If
    End Sub

    ''' <summary>
    ''' Same pattern, with LogBackColor holding the saved colour.
    ''' </summary>
    Private Sub txtLog_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLog.EnabledChanged
        If txtLog.Enabled = False Then
            LogBackColor = txtLog.BackColor
            txtLog.BackColor = System.Drawing.SystemColors.Control
        Else
            txtLog.BackColor = LogBackColor
        End If
    End Sub

    ''' <summary>
    ''' Each BackColorChanged handler repaints the related container (fraStandard, fraProgram or
    ''' tabHotkeys), so the colour swaps made on enable and disable are redrawn at once.
    ''' </summary>
    Private Sub txtLog_BackColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLog.BackColorChanged
        fraStandard.Refresh()
    End Sub

    Private Sub txtOpenProgram_BackColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOpenProgram.BackColorChanged
        fraProgram.Refresh()
    End Sub

    Private Sub txtLockProgram_BackColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLockProgram.BackColorChanged
        fraProgram.Refresh()
    End Sub

    Private Sub txtOpenProgramArgs_BackColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOpenProgramArgs.BackColorChanged
        fraProgram.Refresh()
    End Sub

    Private Sub txtToggleLockHotkey_BackColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtToggleLockHotkey.BackColorChanged
        tabHotkeys.Refresh()
    End Sub

    Private Sub txtCycleLockModeHotkey_BackColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCycleLockModeHotkey.BackColorChanged
        tabHotkeys.Refresh()
    End Sub

    ''' <summary>
    ''' UseShellExecute True lets the shell hand the address to the default handler for web links;
    ''' any exception from Start is caught and dropped, so a click with no handler available does
    ''' nothing.
    ''' </summary>
    Public Sub OpenIxdeToSite()
        Dim WebsitePage As New Process
        WebsitePage.StartInfo.UseShellExecute = True
        WebsitePage.StartInfo.FileName = "http://www.vendor.example"
        Try
            WebsitePage.Start()
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' The link and the logo both route to OpenIxdeToSite.
    ''' </summary>
    Private Sub linkWebsite_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkWebsite.LinkClicked
        OpenIxdeToSite()
    End Sub

    Private Sub logo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles logo.Click
        OpenIxdeToSite()
    End Sub

    ''' <summary>
    ''' Same shell pattern as OpenIxdeToSite, with a different page.
    ''' </summary>
    Private Sub linkDonate_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkDonate.LinkClicked
        Dim DonatePage As New System.Diagnostics.Process
        DonatePage.StartInfo.UseShellExecute = True
        DonatePage.StartInfo.FileName = "http://www.vendor.example/contribute"
        Try
            DonatePage.Start()
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Same shell pattern again, for the project page.
    ''' </summary>
    Private Sub linkUpdates_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkUpdates.LinkClicked
        Dim UpdatesPage As New System.Diagnostics.Process
        UpdatesPage.StartInfo.UseShellExecute = True
        UpdatesPage.StartInfo.FileName = "http://www.vendor.example/projects/apps/cursor-lock/"
        Try
            UpdatesPage.Start()
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' The help file must sit beside the executable in Application.StartupPath; if it is absent the
    ''' click does nothing, otherwise the shell opens it with the program associated with .chm
    ''' files.
    ''' </summary>
    Private Sub linkReadme_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkReadme.LinkClicked
        Dim readmepath As String = Application.StartupPath & "\readme.chm"
        If Not IO.File.Exists(readmepath) Then Exit Sub
        Dim ReadmeFile As New System.Diagnostics.Process
        ReadmeFile.StartInfo.UseShellExecute = True
        ReadmeFile.StartInfo.FileName = readmepath
        Try
            ReadmeFile.Start()
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' A right-button release shows help through SetHelp, passing a text key and a title key; other
    ''' buttons are ignored, so left clicks keep their normal effect. Every MouseUp handler down to
    ''' cmbLockRegion_MouseUp follows this shape.
    ''' </summary>
    Private Sub chkOpenProgram_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chkOpenProgram.MouseUp
        If e.Button = MouseButtons.Right Then
            SetHelp("HelpText_OpenProgram", "HelpTitle_OpenProgram")
        End If
    End Sub

    Private Sub chkLog_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chkLog.MouseUp
        If e.Button = MouseButtons.Right Then
            SetHelp("HelpText_Log", "HelpTitle_Log")
        End If
    End Sub

    Private Sub chkPollRate_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chkPollRate.MouseUp
        If e.Button = MouseButtons.Right Then
            SetHelp("HelpText_PollRate", "HelpTitle_PollRate")
        End If
    End Sub

    Private Sub chkForceLock_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chkForceLock.MouseUp
        If e.Button = MouseButtons.Right Then
            SetHelp("HelpText_ForceLock", "HelpTitle_ForceLock")
        End If
    End Sub

    Private Sub chkCloseAfterLock_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chkCloseAfterLock.MouseUp
        If e.Button = MouseButtons.Right Then
            SetHelp("HelpText_CloseAfterLock", "HelpTitle_CloseAfterLock")
        End If
    End Sub

    Private Sub optModeUnlock_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles optModeUnlock.MouseUp
        If e.Button = MouseButtons.Right Then
            SetHelp("HelpText_UnlockMode", "HelpTitle_UnlockMode")
        End If
    End Sub

    Private Sub txtShortcut_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtShortcut.MouseUp
        If e.Button = MouseButtons.Right Then
            SetHelp("HelpText_ShortcutText", "HelpTitle_ShortcutText")
        End If
    End Sub

    Private Sub cmdShortcut_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdShortcut.MouseUp
        If e.Button = MouseButtons.Right Then
            SetHelp("HelpText_CreateShortcut", "HelpTitle_CreateShortcut")
        End If
    End Sub

    Private Sub chkDefLog_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chkDefLog.MouseUp
        If e.Button = MouseButtons.Right Then
            SetHelp("HelpText_DefLog", "HelpTitle_DefLog")
        End If
    End Sub

    Private Sub chkDefForceLock_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chkDefForceLock.MouseUp
        If e.Button = MouseButtons.Right Then
            SetHelp("HelpText_DefForceLock", "HelpTitle_DefForceLock")
        End If
    End Sub

    Private Sub chkDefCloseAfterLock_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chkDefCloseAfterLock.MouseUp
        If e.Button = MouseButtons.Right Then
            SetHelp("HelpText_DefCloseAfterLock", "HelpTitle_DefCloseAfterLock")
        End If
    End Sub

    Private Sub lblDefPollRate_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblDefPollRate.MouseUp
        If e.Button = MouseButtons.Right Then
            SetHelp("HelpText_DefPollRate", "HelpTitle_DefPollRate")
        End If
    End Sub

    Private Sub chkOpenProgramArgs_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chkOpenProgramArgs.MouseUp
        If e.Button = MouseButtons.Right Then
            SetHelp("HelpText_OpenProgramArgs", "HelpTitle_OpenProgramArgs")
        End If
    End Sub

    Private Sub chkLockProgram_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chkLockProgram.MouseUp
        If e.Button = MouseButtons.Right Then
            SetHelp("HelpText_LockProgram", "HelpTitle_LockProgram")
        End If
    End Sub

    Private Sub chkHotkeysOff_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chkHotkeysOff.MouseUp
        If e.Button = MouseButtons.Right Then
            SetHelp("HelpText_HotkeysOff", "HelpTitle_HotkeysOff")
        End If
    End Sub

    Private Sub chkHotkeysEnabled_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chkHotkeysEnabled.MouseUp
        If e.Button = MouseButtons.Right Then
            SetHelp("HelpText_HotkeysEnabled", "HelpTitle_HotkeysEnabled")
        End If
    End Sub

    Private Sub chkToggleLockHotkey_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chkToggleLockHotkey.MouseUp
        If e.Button = MouseButtons.Right Then
            SetHelp("HelpText_ToggleLockHotkey", "HelpTitle_ToggleLockHotkey")
        End If
    End Sub

    ''' <summary>
    ''' The check box and text box for the same hotkey pass the same key pair, so both show the same
    ''' help.
    ''' </summary>
    Private Sub txtToggleLockHotkey_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtToggleLockHotkey.MouseUp
        If e.Button = MouseButtons.Right Then
            SetHelp("HelpText_ToggleLockHotkey", "HelpTitle_ToggleLockHotkey")
        End If
    End Sub

    Private Sub chkCloseLockProgramHotkey_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chkCloseLockProgramHotkey.MouseUp
        If e.Button = MouseButtons.Right Then
            SetHelp("HelpText_CloseLockProgramHotkey", "HelpTitle_CloseLockProgramHotkey")
        End If
    End Sub

    Private Sub txtCloseLockProgramHotkey_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtCloseLockProgramHotkey.MouseUp
        If e.Button = MouseButtons.Right Then
            SetHelp("HelpText_CloseLockProgramHotkey", "HelpTitle_CloseLockProgramHotkey")
        End If
    End Sub

    Private Sub optModeUser_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles optModeUser.MouseUp
        If e.Button = MouseButtons.Right Then
            SetHelp("HelpText_UserMode", "HelpTitle_UserMode")
        End If
    End Sub

    Private Sub optModeUserStrict_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles optModeUserStrict.MouseUp
        If e.Button = MouseButtons.Right Then
            SetHelp("HelpText_UserStrictMode", "HelpTitle_UserStrictMode")
        End If
    End Sub

    Private Sub chkLockRegion_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chkLockRegion.MouseUp
        If e.Button = MouseButtons.Right Then
            SetHelp("HelpText_LockRegion", "HelpTitle_LockRegion")
        End If
    End Sub

    Private Sub optModeProgram_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles optModeProgram.MouseUp
        If e.Button = MouseButtons.Right Then
            SetHelp("HelpText_ProgramMode", "HelpTitle_ProgramMode")
        End If
    End Sub

    Private Sub chkSelfTest_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chkSelfTest.MouseUp
        If e.Button = MouseButtons.Right Then
            SetHelp("HelpText_SelfTest", "HelpTitle_SelfTest")
        End If
    End Sub

    Private Sub cmdTestShortcut_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdTestShortcut.MouseUp
        If e.Button = MouseButtons.Right Then
            SetHelp("HelpText_Test", "HelpTitle_Test")
        End If
    End Sub

    ''' <summary>
    ''' Both cycle-mode controls use the CycleRegion keys.
    ''' </summary>
    Private Sub chkCycleLockModeHotkey_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chkCycleLockModeHotkey.MouseUp
        If e.Button = MouseButtons.Right Then
            SetHelp("HelpText_CycleRegionHotkey", "HelpTitle_CycleRegionHotkey")
        End If
    End Sub

    Private Sub txtCycleLockModeHotkey_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtCycleLockModeHotkey.MouseUp
        If e.Button = MouseButtons.Right Then
            SetHelp("HelpText_CycleRegionHotkey", "HelpTitle_CycleRegionHotkey")
        End If
    End Sub

    ''' <summary>
    ''' lblDefLockRegion, cmbDefLockRegion and cmbLockRegion all reuse the LockRegion pair that
    ''' chkLockRegion uses.
    ''' </summary>
    Private Sub lblDefLockRegion_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblDefLockRegion.MouseUp
        If e.Button = MouseButtons.Right Then
            SetHelp("HelpText_LockRegion", "HelpTitle_LockRegion")
        End If
    End Sub

    Private Sub cmbDefLockRegion_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmbDefLockRegion.MouseUp
        If e.Button = MouseButtons.Right Then
            SetHelp("HelpText_LockRegion", "HelpTitle_LockRegion")
        End If
    End Sub

    Private Sub cmbLockRegion_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmbLockRegion.MouseUp
        If e.Button = MouseButtons.Right Then
            SetHelp("HelpText_LockRegion", "HelpTitle_LockRegion")
        End If
    End Sub

    ''' <summary>
    ''' A mouse press on the form background, the tab strip, a tab page or one of the frames hides
    ''' the ToolTip attached to the form, so a tip shown against the form goes away when the user
    ''' clicks elsewhere.
    ''' </summary>
    Private Sub frmSetup_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        ToolTip.Hide(Me)
    End Sub

    Private Sub Tabstrip_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Tabstrip.MouseDown
        ToolTip.Hide(Me)
    End Sub

    Private Sub fraMode_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles fraMode.MouseDown
        ToolTip.Hide(Me)
    End Sub

    Private Sub fraProgram_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles fraProgram.MouseDown
        ToolTip.Hide(Me)
    End Sub

    Private Sub fraStandard_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles fraStandard.MouseDown
        ToolTip.Hide(Me)
    End Sub

    Private Sub tabAbout_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tabAbout.MouseDown
        ToolTip.Hide(Me)
    End Sub

    Private Sub tabDefaults_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tabDefaults.MouseDown
        ToolTip.Hide(Me)
    End Sub

    Private Sub tabHotkeys_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tabHotkeys.MouseDown
        ToolTip.Hide(Me)
    End Sub

    Private Sub tabShortcut_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tabShortcut.MouseDown
        ToolTip.Hide(Me)
    End Sub

#End Region

    ''' <summary>
    ''' A TextBox that takes key presses itself instead of editing text: it tracks which modifiers
    ''' are held and shows the combination, and once a non-modifier key arrives it stores the
    ''' combination and freezes the display.
    ''' </summary>
    Public Class HotkeyTextBox
        Inherits TextBox

        Private Const WM_KEYDOWN As Integer = &H100
        Private Const WM_KEYUP As Integer = &H101
        Private Const WM_CHAR As Integer = &H102

        Private Const WM_SYSKEYDOWN As Integer = &H104
        Private Const WM_SYSKEYUP As Integer = &H105

        ''' <summary>
        ''' True after a full combination has been captured. While set, modifier key-ups change the
        ''' flags but not the text, so the combination stays visible after the keys are released;
        ''' any key-down clears it and starts a new capture.
        ''' </summary>
        Private HotkeyLocked As Boolean

        ''' <summary>
        ''' Held state of each modifier, set on key-down and cleared on key-up; kept between
        ''' messages so the mask reflects every modifier still held.
        ''' </summary>
        Private ShiftMod, CtrlMod, AltMod, WinMod As Boolean

        ''' <summary>
        ''' Returning True for a Tab key-down marks it as handled before normal dispatch, so Tab
        ''' does not move focus out of the box; that key-down never reaches WndProc, and Tab is
        ''' captured on its key-up instead.
        ''' </summary>
        Public Overrides Function PreProcessMessage(ByRef m As System.Windows.Forms.Message) As Boolean
            Select Case m.Msg

                Case WM_KEYDOWN
                    If m.WParam.ToInt32 = Keys.Tab Then
                        Return True
                    End If

            End Select

            Return MyBase.PreProcessMessage(m)
        End Function

        Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
            Dim strKeyDefs As String = ""
            Dim fsModifiers As Int16
            Dim keyText As String = ""

            Select Case m.Msg

                ' Dropping WM_CHAR keeps typed characters out of the box; the only text is what
                ' this method assigns to Text.
                Case WM_CHAR
                    Exit Sub

                ' While Alt is held, keys arrive as WM_SYSKEYDOWN and WM_SYSKEYUP.
                Case WM_KEYDOWN, WM_SYSKEYDOWN

                    ' Key messages reach neither MyBase.WndProc nor default editing; only the
                    ' cases below update state, and every key-down clears HotkeyLocked.
                    Select Case m.WParam.ToInt32

                        Case Keys.LWin, Keys.RWin
                            WinMod = True
                            HotkeyLocked = False

                        Case Keys.ControlKey
                            CtrlMod = True
                            HotkeyLocked = False

                        Case Keys.ShiftKey
                            ShiftMod = True
                            HotkeyLocked = False

                        Case Keys.Menu ' Alt
                            AltMod = True
                            HotkeyLocked = False

                        Case Else
                            ' Any other key becomes the main key, and KeycodeToKeyString turns its
                            ' virtual-key code into the display text.
                            keyText = KeysToString.KeycodeToKeyString(m.WParam.ToInt32)
                            HotkeyLocked = False

                    End Select

                Case WM_KEYUP, WM_SYSKEYUP

                    ' A key-up of any key not listed leaves keyText empty and the lock unchanged,
                    ' so the text is redrawn from the current modifiers only when no combination
                    ' is locked.
                    Select Case m.WParam.ToInt32

                        Case Keys.ControlKey
                            CtrlMod = False

                        Case Keys.ShiftKey
                            ShiftMod = False

                        Case Keys.Menu ' Alt
                            AltMod = False

                        Case Keys.LWin, Keys.RWin
                            WinMod = False

                        Case Keys.Tab, Keys.Return
                            ' Tab and Return complete a combination on key-up; for Tab this is the
                            ' only message that arrives, since PreProcessMessage swallows its
                            ' key-down.
                            keyText = KeysToString.KeycodeToKeyString(m.WParam.ToInt32)
                            HotkeyLocked = False

                    End Select

                Case Else

                    ' All non-keyboard messages go to normal TextBox handling and skip the capture
                    ' logic.
                    MyBase.WndProc(m)
                    Exit Sub

            End Select

            ' Modifiers are always written in the order WIN, SHIFT, CTRL, ALT, whatever order they
            ' were pressed in, and each adds its flag once, so the sum equals a bitwise Or.
            ' Example: holding Ctrl and Shift and then pressing a letter gives "SHIFT + CTRL + "
            ' followed by the key text, with fsModifiers 4 + 2 = 6.
            If Not HotkeyLocked Then

                If WinMod Then
                    strKeyDefs += "WIN + "
                    fsModifiers += frmSetup.HotkeyModifierFlags.MOD_WIN
                End If

                If ShiftMod Then
                    strKeyDefs += "SHIFT + "
                    fsModifiers += frmSetup.HotkeyModifierFlags.MOD_SHIFT
                End If

                If CtrlMod Then
                    strKeyDefs += "CTRL + "
                    fsModifiers += frmSetup.HotkeyModifierFlags.MOD_CONTROL
                End If

                If AltMod Then
                    strKeyDefs += "ALT + "
                    fsModifiers += frmSetup.HotkeyModifierFlags.MOD_ALT
                End If

                ' With only modifiers held, keyText is empty and the box shows a partial
                ' combination such as "CTRL + ".
                Me.Text = strKeyDefs + keyText

                ' A non-zero Len converts to True, so capture happens only when this message
                ' produced main-key text.
                If Len(keyText) Then
                    HotkeyLocked = True

                    ' The box's Name selects which set of Hotkeys settings is written: the
                    ' modifier mask, the virtual-key code from WParam and the displayed text. A
                    ' box with any other Name still shows and locks the combination but stores
                    ' nothing.
                    If Me.Name = "txtToggleLockHotkey" Then
                        Options.WriteCfg("Hotkeys", "ToggleLockModifier", fsModifiers.ToString)
                        Options.WriteCfg("Hotkeys", "ToggleLockKey", m.WParam.ToInt32)
                        Options.WriteCfg("Hotkeys", "ToggleLockText", Me.Text)
                    ElseIf Me.Name = "txtCloseLockProgramHotkey" Then
                        Options.WriteCfg("Hotkeys", "CloseLockProgramModifier", fsModifiers.ToString)
                        Options.WriteCfg("Hotkeys", "CloseLockProgramKey", m.WParam.ToInt32)
                        Options.WriteCfg("Hotkeys", "CloseLockProgramText", Me.Text)
                    ElseIf Me.Name = "txtCycleLockModeHotkey" Then
                        Options.WriteCfg("Hotkeys", "CycleLockModeModifier", fsModifiers.ToString)
                        Options.WriteCfg("Hotkeys", "CycleLockModeKey", m.WParam.ToInt32)
                        Options.WriteCfg("Hotkeys", "CycleLockModeText", Me.Text)
                    End If
                End If

            End If
        End Sub
    End Class
End Class
