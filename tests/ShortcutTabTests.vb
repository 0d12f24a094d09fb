Imports System.Reflection
Imports MultimonCursorLock

Public Class ShortcutTabTests
    Inherits SetupTest

    Private Const WM_KEYDOWN = &H100, WM_KEYUP = &H101, WM_SYSKEYDOWN = &H104
    Private ReadOnly PaleGreen As Color = Color.FromArgb(228, 253, 227)

    <Fact>
    Public Sub ModeButtonsSetFramesLabelIconsAndHoverName()
        Dim Setup = ShowSetup()
        Dim Modes = {Setup.optModeProgram, Setup.optModeUser, Setup.optModeUserStrict, Setup.optModeUnlock}

        ' User mode disables the program-options frame but keeps the standard-options frame
        ' enabled. Unlock mode (below) also disables the standard frame.
        Setup.optModeUser.Checked = True
        Assert.False(Setup.fraProgram.Enabled)
        Assert.True(Setup.fraStandard.Enabled)
        Assert.Equal("User Mode", Setup.lblMode.Text)
        Assert.Equal({1, 0, 1, 1}, Modes.Select(Function(m) m.ImageIndex))

        Setup.optModeUnlock.Checked = True
        Assert.False(Setup.fraStandard.Enabled)
        Assert.Equal({1, 1, 1, 0}, Modes.Select(Function(m) m.ImageIndex))

        ' Hovering a mode button shows that mode's name in the inactive caption colour without
        ' changing the checked mode.
        Raise(Setup.optModeProgram, "OnMouseEnter", EventArgs.Empty)
        Assert.Equal("Program Mode", Setup.lblMode.Text)
        Assert.Equal(SystemColors.InactiveCaption, Setup.lblMode.ForeColor)
        ' On mouse leave the label returns to the checked mode's name in the active caption
        ' colour. WaitFor allows for the restore arriving after the event rather than during it.
        Raise(Setup.optModeProgram, "OnMouseLeave", EventArgs.Empty)
        Assert.True(WaitFor(Function() Setup.lblMode.Text = "Unlock Mode"))
        Assert.Equal(SystemColors.ActiveCaption, Setup.lblMode.ForeColor)
    End Sub

    <Fact>
    Public Sub CommandLineFollowsEveryOption()
        Dim Setup = ShowSetup()
        ' Every option of Program mode is set, so the expected command line checks both the order
        ' of the switches and their quoting.
        Setup.chkOpenProgram.CheckState = CheckState.Checked
        Setup.txtOpenProgram.Text = "/usr/bin/env"
        Setup.chkOpenProgramArgs.CheckState = CheckState.Checked
        Setup.txtOpenProgramArgs.Text = "say ""hi"""
        Setup.chkLockProgram.CheckState = CheckState.Checked
        Setup.txtLockProgram.Text = "/opt/my app/app.exe"
        Setup.chkCloseAfterLock.Checked = True
        Setup.chkHotkeysOff.Checked = True
        Setup.chkLog.CheckState = CheckState.Checked
        Setup.txtLog.Text = "run.log"
        Setup.chkPollRate.CheckState = CheckState.Checked
        Setup.udPollRate.Value = 50
        Setup.chkLockRegion.CheckState = CheckState.Checked
        Setup.cmbLockRegion.SelectedIndex = 1
        Setup.chkForceLock.Checked = True

        ' Switch order is /O /P /A /C /H /L /R /M /F. A path without spaces stays bare, a path
        ' with a space is wrapped in quotes, and the arguments are quoted with their inner quotes
        ' escaped as \".
        Assert.Equal(" /O:/usr/bin/env /P:""say \""hi\"""" /A:""/opt/my app/app.exe"" /C /H /L:run.log /R:50 /M:1 /F", Setup.txtShortcut.Text)
        ' A right mouse press on the command-line box must select its whole text.
        Raise(Setup.txtShortcut, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))
        Assert.Equal(Setup.txtShortcut.Text.Length, Setup.txtShortcut.SelectionLength)
    End Sub

    <Fact>
    Public Sub OtherModesTakeTheirSwitchAndUnlockDropsTheStandardOnes()
        Dim Setup = ShowSetup()
        ' Close After Lock, Log, Poll Rate and Force Lock are checked with no values typed, so the
        ' poll rate shows its starting value of 200 and the log switch appears bare as /L.
        Setup.chkCloseAfterLock.Checked = True
        Setup.chkLog.CheckState = CheckState.Checked
        Setup.chkPollRate.CheckState = CheckState.Checked
        Setup.chkForceLock.Checked = True

        ' User and UserStrict modes put /I or /S first and drop /C, while the other standard
        ' switches stay. Unlock mode leaves only /U.
        Setup.optModeUser.Checked = True
        Assert.Equal(" /I /L /R:200 /F", Setup.txtShortcut.Text)
        Setup.optModeUserStrict.Checked = True
        Assert.Equal(" /S /L /R:200 /F", Setup.txtShortcut.Text)
        Setup.optModeUnlock.Checked = True
        Assert.Equal(" /U", Setup.txtShortcut.Text)
    End Sub

    <Fact>
    Public Sub CommandLineTurnsPinkPast260CharactersWithTheLockProgramPath()
        Dim Setup = ShowSetup()
        Setup.chkOpenProgram.CheckState = CheckState.Checked
        ' Room is what is left of 260 characters after the quoted path to CursorLock.exe plus "
        ' /O:". For example, if that prefix is 40 characters, Room is 220; a 220-character program
        ' name gives exactly 260 and stays green, and 221 turns pink.
        Dim Room = 260 - Len("""" & Application.StartupPath & "\CursorLock.exe"" /O:")

        Setup.txtOpenProgram.Text = New String("a"c, Room)
        Assert.Equal(PaleGreen, Setup.txtShortcut.BackColor)
        Setup.txtOpenProgram.Text = New String("a"c, Room + 1)
        Assert.Equal(Color.Pink, Setup.txtShortcut.BackColor)
        ' Shortening the text again must return the box to green, so the colour is recomputed on
        ' every change rather than latched.
        Setup.txtOpenProgram.Text = "a"
        Assert.Equal(PaleGreen, Setup.txtShortcut.BackColor)
    End Sub

    <Fact>
    Public Sub FieldsTurnPinkWhileEmptyOrNamingNothing()
        Dim Setup = ShowSetup()
        ' Checking Open Program with an empty path, or entering a path to a file that does not
        ' exist, turns the box pink. Only an existing file gives the normal window colour.
        Setup.chkOpenProgram.CheckState = CheckState.Checked
        Assert.Equal(Color.Pink, Setup.txtOpenProgram.BackColor)
        Setup.txtOpenProgram.Text = "/nowhere/app.exe"
        Assert.Equal(Color.Pink, Setup.txtOpenProgram.BackColor)
        Setup.txtOpenProgram.Text = "/usr/bin/env"
        Assert.Equal(SystemColors.Window, Setup.txtOpenProgram.BackColor)

        ' An arguments box that is checked but empty is pink.
        Setup.chkOpenProgramArgs.CheckState = CheckState.Checked
        Assert.Equal(Color.Pink, Setup.txtOpenProgramArgs.BackColor)
        Setup.chkLockProgram.CheckState = CheckState.Checked
        Setup.txtLockProgram.Text = "/nowhere/app.exe"
        Assert.Equal(Color.Pink, Setup.txtLockProgram.BackColor)

        ' A log path is pink when its folder is missing or when it ends in a separator and so
        ' names no file.
        Setup.chkLog.CheckState = CheckState.Checked
        Setup.txtLog.Text = "/nowhere/run.log"
        Assert.Equal(Color.Pink, Setup.txtLog.BackColor)
        Setup.txtLog.Text = "/tmp/"
        Assert.Equal(Color.Pink, Setup.txtLog.BackColor)
        Setup.txtLog.Text = "/tmp/run.log"
        Assert.Equal(SystemColors.Window, Setup.txtLog.BackColor)
    End Sub

    <Fact>
    Public Sub LogPathUnderTheProgramFolderBecomesRelative()
        Dim Setup = ShowSetup()
        ' A "logs" folder is created under the program folder so that an absolute path inside it
        ' can be rewritten as relative.
        Dim Logs = IO.Directory.CreateDirectory(IO.Path.Combine(Application.StartupPath, "logs"))
        Setup.chkLog.CheckState = CheckState.Checked

        ' Assigning the full path is enough to trigger the rewrite, and the result is
        ' "logs/run.log".
        Setup.txtLog.Text = IO.Path.Combine(Logs.FullName, "run.log")
        Assert.Equal("logs/run.log", Setup.txtLog.Text)
        Assert.Equal(SystemColors.Window, Setup.txtLog.BackColor)
        ' A relative path is checked against the program folder, so a folder that does not exist
        ' there turns the box pink.
        Setup.txtLog.Text = "missing/run.log"
        Assert.Equal(Color.Pink, Setup.txtLog.BackColor)
        Logs.Delete()
    End Sub

    <Fact>
    Public Sub CreateShortcutAndTestStopAtTheFirstFailingCheck()
        Dim Setup = ShowSetup()
        ' Message clicks the button and takes the single message shown. Single throws if zero or
        ' several messages appear, so each click must stop at its first failing check.
        Dim Message = Function(button As Button) Accepting(AddressOf button.PerformClick).Single()

        ' Each step fixes only the previous failure, which proves the checks run in this order:
        ' program chosen, Open file, Lock file, arguments, log path.
        Assert.Equal("Must select either Open Program or Lock Program.", Message(Setup.cmdShortcut))
        Setup.chkOpenProgram.CheckState = CheckState.Checked
        Assert.Equal("Open Program file does not exist.", Message(Setup.cmdShortcut))
        Setup.txtOpenProgram.Text = "/usr/bin/env"
        Setup.chkLockProgram.CheckState = CheckState.Checked
        Assert.Equal("Lock Program file does not exist.", Message(Setup.cmdShortcut))
        Setup.txtLockProgram.Text = "/usr/bin/env"
        Setup.chkOpenProgramArgs.CheckState = CheckState.Checked
        Assert.Equal("Open Program Arguments selected but has no arguments.", Message(Setup.cmdShortcut))
        Setup.txtOpenProgramArgs.Text = "-i"
        Setup.chkLog.CheckState = CheckState.Checked
        Setup.txtLog.Text = "/nowhere/run.log"
        Assert.Equal("Log path does not exist or missing filename.", Message(Setup.cmdShortcut))
        ' The Test button runs the same checks. Because a check fails, no cursorlock process may
        ' have been started.
        Assert.Equal("Log path does not exist or missing filename.", Message(Setup.cmdTestShortcut))
        Assert.Empty(Process.GetProcessesByName("cursorlock"))
    End Sub

    <Fact>
    Public Sub HotkeyBoxesFollowTheirChecksAndKeepTheCombination()
        Dim Setup = ShowSetup()
        ' Turning hotkeys off disables each per-hotkey checkbox. A hotkey text box is enabled only
        ' once its own checkbox is checked.
        Setup.chkHotkeysEnabled.Checked = False
        Assert.False(Setup.chkToggleLockHotkey.Enabled)
        Setup.chkHotkeysEnabled.Checked = True
        Assert.True(Setup.chkToggleLockHotkey.Enabled)
        Assert.False(Setup.txtToggleLockHotkey.Enabled)
        Setup.chkToggleLockHotkey.Checked = True
        Assert.True(Setup.txtToggleLockHotkey.Enabled)

        ' Ctrl, then Alt, then F5 as key-down messages build the combination.
        Send(Setup.txtToggleLockHotkey, WM_KEYDOWN, Keys.ControlKey)
        Send(Setup.txtToggleLockHotkey, WM_KEYDOWN, Keys.Menu)
        Send(Setup.txtToggleLockHotkey, WM_KEYDOWN, Keys.F5)
        Assert.Equal("CTRL + ALT + F5", Setup.txtToggleLockHotkey.Text)
        ' The Hotkeys section stores Modifier 3, which is the RegisterHotKey flags for Alt (1) and
        ' Control (2), Key 116 (VK_F5), and the shown text.
        Assert.Equal({"3", "116", "CTRL + ALT + F5"}, {"Modifier", "Key", "Text"}.Select(Function(k) Options.ReadCfg("Hotkeys", "ToggleLock" & k)))

        ' The same combination entered for a second hotkey turns that box pink, because it is
        ' already taken by Toggle Lock.
        Send(Setup.txtCloseLockProgramHotkey, WM_KEYDOWN, Keys.ControlKey)
        Send(Setup.txtCloseLockProgramHotkey, WM_KEYDOWN, Keys.Menu)
        Send(Setup.txtCloseLockProgramHotkey, WM_KEYDOWN, Keys.F5)
        Assert.Equal(Color.Pink, Setup.txtCloseLockProgramHotkey.BackColor)
    End Sub

    <Fact>
    Public Sub HotkeyTextLocksOnTheCompletingKeyAndTakesTabOnKeyUp()
        Dim Setup = ShowSetup()
        Dim Box = Setup.txtCycleLockModeHotkey

        ' Key 255 does not complete the combination, so the text stays at the modifier prefix and
        ' nothing is written to the config.
        Send(Box, WM_KEYDOWN, Keys.ShiftKey)
        Send(Box, WM_KEYDOWN, CType(255, Keys))
        Assert.Equal("SHIFT + ", Box.Text)
        Assert.Equal("", Options.ReadCfg("Hotkeys", "CycleLockModeText"))

        ' Tab is sent only as a key-up, so a combination can also complete on key-up. Releasing
        ' Shift afterwards leaves the finished text in place.
        Send(Box, WM_KEYUP, Keys.Tab)
        Send(Box, WM_KEYUP, Keys.ShiftKey)
        Assert.Equal("SHIFT + TAB", Box.Text)
        ' Modifier 4 is the Shift flag and key 9 is VK_TAB.
        Assert.Equal({"4", "9", "SHIFT + TAB"}, {"Modifier", "Key", "Text"}.Select(Function(k) Options.ReadCfg("Hotkeys", "CycleLockMode" & k)))

        ' Alt arrives as WM_SYSKEYDOWN, and those messages are handled too, giving modifier 1
        ' (Alt) and key 65 ('A').
        Send(Box, WM_SYSKEYDOWN, Keys.Menu)
        Send(Box, WM_SYSKEYDOWN, Keys.A)
        Assert.Equal({"1", "65", "ALT + A"}, {"Modifier", "Key", "Text"}.Select(Function(k) Options.ReadCfg("Hotkeys", "CycleLockMode" & k)))
    End Sub

    <Fact>
    Public Sub DefaultsAreSavedOnEachClickAndComeBackOnTheNextStart()
        Dim Setup = ShowSetup()
        Setup.chkDefLog.Checked = True
        Setup.txtDefLog.Text = IO.Path.Combine(Application.StartupPath, "def.log")
        Setup.udDefPollRate.Value = 500
        Setup.chkDefForceLock.Checked = False
        Setup.chkDefCloseAfterLock.Checked = True
        Setup.cmbDefLockRegion.SelectedIndex = 1
        ' The shortcut click fails its own checks, since no program is chosen, yet the defaults
        ' are still saved. Accepting dismisses the resulting message.
        Accepting(AddressOf Setup.cmdShortcut.PerformClick)

        ' A fresh form must read back the saved defaults. The log path under the program folder
        ' comes back relative, and the shortcut tab's lock-region box starts at the saved default.
        Dim Again = ShowSetup()
        Assert.True(Again.chkDefLog.Checked)
        Assert.Equal("def.log", Again.txtDefLog.Text)
        Assert.Equal(500D, Again.udDefPollRate.Value)
        Assert.False(Again.chkDefForceLock.Checked)
        Assert.True(Again.chkDefCloseAfterLock.Checked)
        Assert.Equal(1, Again.cmbDefLockRegion.SelectedIndex)
        Assert.Equal(1, Again.cmbLockRegion.SelectedIndex)

        ' The default log path is validated like the shortcut tab's log box.
        Again.txtDefLog.Text = "/nowhere/def.log"
        Assert.Equal(Color.Pink, Again.txtDefLog.BackColor)
    End Sub

    <Fact>
    Public Sub RightClickShowsTheControlsHelpAndAClickElsewhereHidesIt()
        Dim Setup = ShowSetup()
        ' The ToolTip's private window field is read by reflection so its visibility and text can
        ' be checked. This depends on the runtime's ToolTip having a field with this name.
        Dim Tip = CType(GetType(ToolTip).GetField("tooltip_window", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Setup.ToolTip), Control)

        ' Right-button release on a control shows its help, titled with the control's caption,
        ' with text from the Strings-eng resource under HelpText_<name>.
        Raise(Setup.chkOpenProgram, "OnMouseUp", New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))
        Assert.True(Tip.Visible)
        Assert.Equal("Open Program", Setup.ToolTip.ToolTipTitle)
        Assert.Equal(New Resources.ResourceManager("MultimonCursorLock.Strings-eng", GetType(frmSetup).Assembly).GetString("HelpText_OpenProgram"), Tip.Text)

        ' A left press on another control hides the help again.
        Raise(Setup.fraProgram, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        Assert.False(Tip.Visible)
    End Sub
End Class
