' Runs the setup window. On load it fills the controls from saved defaults and hotkey settings,
' and it writes them back when the window closes and after each shortcut attempt. Checkbox and
' text change handlers enable or disable dependent controls, color bad paths pink and set validity
' flags. Each handler then rebuilds the command-line switch string shown in txtShortcut. When the
' shortcut button is pressed, the mode radio buttons decide which validation functions run and
' which shortcut is created, and those functions read the flags the handlers set. Labels and help
' tips come from ResMan, which SetupLocalization assigns and SetHelp reads.
Option Explicit On

Imports System.Reflection
Imports System.Resources
Imports System.IO

Partial Public Class frmSetup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A missing lock program only raises a warning, and loading continues. The version read in the
    ''' Try below then fails on that file.
    ''' </summary>
    Private Sub frmSetup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If File.Exists(LockingAppPath) = False Then
            MsgBox("The lock program (""" & Path.GetFileName(LockingAppPath) & """) could not be found in """ & Application.StartupPath & """! Shortcuts will not work if the program is not present. Try Reinstalling.", MsgBoxStyle.Exclamation, "Lock Program Not Found!")
        End If

        Dim VersionInfo As FileVersionInfo
        Dim Ver() As String

        ' One Try covers the version labels and the tooltip setup, so the first failure skips
        ' every later step in it. An example is a version with fewer than three parts, or a lock
        ' program file that does not exist. LoadOptions and SetupLocalization still run because
        ' they sit after the Try.
        Try
            VersionInfo = FileVersionInfo.GetVersionInfo(Application.ExecutablePath)
            Ver = VersionInfo.ProductVersion.Split(".")
            Me.lblPVersion.Text = "Cursor Lock Version: " & Ver(0) & "." & Ver(1) & "." & Ver(2)
            Ver = VersionInfo.FileVersion.Split(".")
            Me.lblSVersion.Text = "Setup Version: " & Ver(0) & "." & Ver(1) & "." & Ver(2)
            VersionInfo = FileVersionInfo.GetVersionInfo(LockingAppPath)
            ' The lock program's version may use commas as separators, so the split takes both
            ' characters and each part is trimmed. For example, "3, 2, 1, 0" becomes 3.2.1, and
            ' "3.2" stays 3.2.
            Ver = VersionInfo.FileVersion.Split("."c, ","c)
            Me.lblLVersion.Text = "Lock Version: " & Ver(0).Trim & "." & Ver(1).Trim
            If Ver.Length > 2 Then
                lblLVersion.Text &= "." & Ver(2).Trim
            End If

            Dim ToolTipHandle As IntPtr
            ' ToolTip does not expose its native handle publicly, so reflection reads the
            ' non-public Handle property. SendMessage can then talk to the tip window directly.
            ToolTipHandle = GetType(System.Windows.Forms.ToolTip).InvokeMember("Handle", BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.GetProperty, Nothing, ToolTip, Nothing)
            SendMessage(ToolTipHandle, &H418, 0, 250)

        Catch
        End Try

        ' Options load before localization, and either order gives the same result, since neither
        ' method touches the other's controls.
        LoadOptions()

        SetupLocalization()
    End Sub

    ''' <summary>
    ''' Options are saved every time the window closes, whether or not a shortcut was made.
    ''' </summary>
    Private Sub frmSetup_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        SaveOptions()
    End Sub

    ''' <summary>
    ''' End stops the whole process once this window has closed, so nothing runs after the form.
    ''' </summary>
    Private Sub frmSetup_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        End
    End Sub

    Public Sub SetupLocalization()
        Dim MyAssembly As [Assembly]

        MyAssembly = [Assembly].GetExecutingAssembly()

        ' ResMan is read later by SetHelp, so help tips only find text after this method has run.
        ' The strings come from an embedded resource table in the running assembly.
        ResMan = New ResourceManager("MultimonCursorLock.Strings-eng", MyAssembly)

        Me.lblMode.Text = ResMan.GetString("Label_ProgramMode")

        Me.tabShortcut.Text = ResMan.GetString("Label_ShortcutTab")
        Me.tabHotkeys.Text = ResMan.GetString("Label_HotkeysTab")
        Me.tabDefaults.Text = ResMan.GetString("Label_DefaultsTab")
        Me.tabAbout.Text = ResMan.GetString("Label_AboutTab")
        Me.fraMode.Text = ResMan.GetString("Label_Mode")
        Me.fraProgram.Text = ResMan.GetString("Label_ProgramOptions")
        Me.fraStandard.Text = ResMan.GetString("Label_StandardOptions")


        Me.linkReadme.Text = ResMan.GetString("Label_Documentation")
        Me.linkUpdates.Text = ResMan.GetString("Label_UpdatesContact")
        Me.linkDonate.Text = ResMan.GetString("Label_Donate")
    End Sub

    Private Sub LoadOptions()
        Me.chkDefLog.Checked = Options.ReadCfgBool("Defaults", "Logging", False)
        Me.txtDefLog.Text = Options.ReadCfg("Defaults", "LogFile", "log.txt")
        Me.udDefPollRate.Value = Options.ReadCfgLng("Defaults", "PollRate", 200, 20, 2000)
        Me.chkDefForceLock.Checked = Options.ReadCfgBool("Defaults", "ForceLock", True)
        Me.chkDefCloseAfterLock.Checked = Options.ReadCfgBool("Defaults", "CloseAfterLock", False)
        Me.cmbDefLockRegion.SelectedIndex = Options.ReadCfgInt("Defaults", "LockRegion", 0, 0, 2)
        ' The per-shortcut poll rate and lock region start from the defaults just read, so each
        ' new shortcut begins from the saved defaults.
        Me.udPollRate.Value = Me.udDefPollRate.Value
        Me.cmbLockRegion.SelectedIndex = Me.cmbDefLockRegion.SelectedIndex

        Me.chkHotkeysEnabled.Checked = Options.ReadCfgBool("Hotkeys", "HotkeysEnabled", True)
        Me.chkToggleLockHotkey.Checked = Options.ReadCfgBool("Hotkeys", "ToggleLockHotkeyEnabled", False)
        Me.chkCloseLockProgramHotkey.Checked = Options.ReadCfgBool("Hotkeys", "CloseLockProgramHotkeyEnabled", False)
        Me.chkCycleLockModeHotkey.Checked = Options.ReadCfgBool("Hotkeys", "CycleLockModeHotkeyEnabled", False)
        Me.txtToggleLockHotkey.Text = Options.ReadCfg("Hotkeys", "ToggleLockText", "")
        Me.txtCloseLockProgramHotkey.Text = Options.ReadCfg("Hotkeys", "CloseLockProgramText", "")
        Me.txtCycleLockModeHotkey.Text = Options.ReadCfg("Hotkeys", "CycleLockModeText", "")
    End Sub

    ''' <summary>
    ''' Booleans are stored as "1" or "0" through GetIntStrfromCheck. The lock region is stored as
    ''' the combo's index, which is -1 when nothing is selected.
    ''' </summary>
    Private Sub SaveOptions()
        ' Defaults
        Options.WriteCfg("Defaults", "Logging", GetIntStrfromCheck(Me.chkDefLog.Checked))
        Options.WriteCfg("Defaults", "LogFile", Me.txtDefLog.Text)
        Options.WriteCfg("Defaults", "PollRate", Me.udDefPollRate.Value.ToString)
        Options.WriteCfg("Defaults", "ForceLock", GetIntStrfromCheck(Me.chkDefForceLock.Checked))
        Options.WriteCfg("Defaults", "CloseAfterLock", GetIntStrfromCheck(Me.chkDefCloseAfterLock.Checked))
        Options.WriteCfg("Defaults", "LockRegion", Me.cmbDefLockRegion.SelectedIndex.ToString)

        ' Hotkeys
        Options.WriteCfg("Hotkeys", "HotkeysEnabled", GetIntStrfromCheck(Me.chkHotkeysEnabled.Checked))
        Options.WriteCfg("Hotkeys", "ToggleLockHotkeyEnabled", GetIntStrfromCheck(Me.chkToggleLockHotkey.Checked))
        Options.WriteCfg("Hotkeys", "CloseLockProgramHotkeyEnabled", GetIntStrfromCheck(Me.chkCloseLockProgramHotkey.Checked))
        Options.WriteCfg("Hotkeys", "CycleLockModeHotkeyEnabled", GetIntStrfromCheck(Me.chkCycleLockModeHotkey.Checked))
    End Sub

    ''' <summary>
    ''' Each call hides any open tip, looks up the help text, turns literal \n sequences into line
    ''' breaks, and adds an optional title. It then shows the tip just below and to the right of the
    ''' cursor.
    ''' </summary>
    Public Sub SetHelp(ByVal HelpName As String, Optional ByVal HelpTitleName As String = Nothing)
        ' HelpText starts as a single space, not empty. If the lookup returns Nothing, Replace
        ' throws, the inner Catch leaves the space in place, and the tip is still shown.
        Dim HelpText As String = " "
        Dim HelpTitleText As String = String.Empty

        Try
            Me.ToolTip.Hide(Me)
            Try
                HelpText = ResMan.GetString(HelpName, Globalization.CultureInfo.CurrentCulture).Replace("\n", vbNewLine)
            Catch ex As NullReferenceException

            End Try

            ' The title is cleared first so a title from an earlier tip does not carry over when
            ' HelpTitleName is omitted.
            Me.ToolTip.ToolTipTitle = String.Empty
            Try
                If HelpTitleName IsNot Nothing Then HelpTitleText = ResMan.GetString(HelpTitleName)
                If (HelpTitleText Is Nothing) = False Or HelpTitleText.Length > 0 Then
                    Me.ToolTip.ToolTipTitle = HelpTitleText
                End If
            Catch ex As NullReferenceException

            End Try

            ' Exit Try skips showing the tip only when both the text and the title came out empty.
            If ((HelpText Is Nothing) OrElse HelpText.Length = 0) And ((HelpTitleText Is Nothing) OrElse HelpTitleText.Length = 0) Then Exit Try

            ' MousePosition is in screen coordinates, but Show expects coordinates relative to the
            ' form. For example, a cursor at screen point (500, 400) is offset to (515, 430) and
            ' then converted to a client point.
            Dim MouseP As Point = Control.MousePosition
            MouseP.Offset(15, 30)
            Me.ToolTip.Show(HelpText, Me, Me.PointToClient(MouseP))
        Catch ex As Exception
            ' Any other failure is shown to the user inside the tooltip itself instead of being
            ' raised.
            ToolTip.Show("Error Loading Help Text: " & ex.Message, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the switch string piece by piece, and every switch begins with a space. Program mode
    ''' adds /O, /P, /A, /C and /H. The other modes add one of /I, /S or /U. Every mode except
    ''' unlock also adds /L, /R, /M and /F. Indeterminate checkboxes count as off, because each test
    ''' compares against Checked only.
    ''' </summary>
    Public Function BuildShortcutText() As String
        Dim ShortcutText As String = ""
        Dim Temp As String

        If optModeProgram.Checked Then
            ' Program Mode
            If chkOpenProgram.CheckState = CheckState.Checked Then
                ShortcutText &= " /O:"
                Temp = Trim(txtOpenProgram.Text)

                ' InStr returns a position, and any nonzero value counts as True, so a value
                ' containing a space gets quoted. For example, C:\My Apps\x.exe becomes /O:"C:\My
                ' Apps\x.exe".
                If InStr(Temp, " ") Then
                    ShortcutText &= """" & Temp & """"
                Else
                    ShortcutText &= Temp
                End If
            End If

            If chkOpenProgramArgs.CheckState = CheckState.Checked Then
                ShortcutText &= " /P:"
                ' Arguments are not trimmed. Embedded quotes are escaped as \" before the whole
                ' value is wrapped, so -t "a b" becomes /P:"-t \"a b\"".
                Temp = txtOpenProgramArgs.Text.Replace("""", "\""")

                If InStr(Temp, " ") Then
                    ShortcutText &= """" & Temp & """"
                Else
                    ShortcutText &= Temp
                End If
            End If

            If chkLockProgram.CheckState = CheckState.Checked Then
                ShortcutText &= " /A:"
                Temp = Trim(txtLockProgram.Text)

                ' If the lock program path is empty, the switch is left as a bare /A: with no
                ' value.
                If Len(Temp) Then
                    If InStr(Temp, " ") Then
                        ShortcutText &= """" & Temp & """"
                    Else
                        ShortcutText &= Temp
                    End If
                End If
            End If

            If chkCloseAfterLock.CheckState = CheckState.Checked Then
                ShortcutText &= " /C"
            End If

            If chkHotkeysOff.CheckState = CheckState.Checked Then
                ShortcutText &= " /H"
            End If
        Else
            If Me.optModeUser.Checked Then
                ShortcutText &= " /I"
            ElseIf Me.optModeUserStrict.Checked Then
                ShortcutText &= " /S"
            ElseIf optModeUnlock.Checked Then
                ShortcutText &= " /U"
            End If
        End If

        ' Unlock shortcuts carry none of the log, poll rate, region or force switches.
        If Not optModeUnlock.Checked Then
            If chkLog.CheckState = CheckState.Checked Then
                ShortcutText &= " /L"
                Temp = Trim(txtLog.Text)

                ' With no log path the switch is a bare /L. Otherwise a colon and the path follow,
                ' quoted if the path contains spaces.
                If Len(Temp) Then
                    If InStr(Temp, " ") Then
                        ShortcutText &= ":""" & Temp & """"
                    Else
                        ShortcutText &= ":" & Temp
                    End If
                End If
            End If

            If chkPollRate.CheckState = CheckState.Checked Then
                ShortcutText &= " /R:" & udPollRate.Value
            End If

            If chkLockRegion.CheckState = CheckState.Checked Then
                ' The region is sent as the combo index, so the third entry gives /M:2.
                ShortcutText &= " /M:" & cmbLockRegion.SelectedIndex
            End If

            If chkForceLock.CheckState = CheckState.Checked Then
                ShortcutText &= " /F"
            End If
        End If

        ' The length check counts the whole command line, with the quoted lock program path in
        ' front, against a 260-character limit. The light green color is restored only when the
        ' flag was set, so the color changes only when the state crosses the limit.
        If Len("""" & LockingAppPath & """" & ShortcutText) > 260 Then
            Me.txtShortcut.BackColor = Color.Pink
            IsShortcutLenExceeded = True
        Else
            If IsShortcutLenExceeded Then
                Me.txtShortcut.BackColor = Color.FromArgb(228, 253, 227)
                IsShortcutLenExceeded = False
            End If
        End If

        ' The box shows only the switches, without the program path that the length check
        ' included.
        txtShortcut.Text = ShortcutText

        Return ShortcutText
    End Function

    ''' <summary>
    ''' Converts a checkbox state to the "1"/"0" text form used for the config values written in
    ''' SaveOptions.
    ''' </summary>
    Public Function GetIntStrfromCheck(ByVal inCheck As Boolean) As String
        If inCheck Then
            Return "1"
        Else
            Return "0"
        End If
    End Function

    ''' <summary>
    ''' A checked box becomes Indeterminate rather than Unchecked, so the user's choice is kept
    ''' while the box is disabled. BuildShortcutText treats Indeterminate as off.
    ''' </summary>
    Private Sub DisableCheckbox(ByRef Obj As CheckBox)
        If Obj.CheckState = CheckState.Checked Then
            Obj.CheckState = CheckState.Indeterminate
        Else
            Obj.CheckState = CheckState.Unchecked
        End If
    End Sub

    ''' <summary>
    ''' Turns Indeterminate back into Checked, reversing what DisableCheckbox does.
    ''' </summary>
    Private Sub EnableCheckbox(ByRef Obj As CheckBox)
        If Obj.CheckState = CheckState.Indeterminate Or Obj.CheckState = CheckState.Checked Then
            Obj.CheckState = CheckState.Checked
        Else
            Obj.CheckState = CheckState.Unchecked
        End If
    End Sub

    Private Sub chkForceLock_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkForceLock.CheckedChanged
        Call BuildShortcutText()
    End Sub

    Private Sub chkCloseAfterLock_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCloseAfterLock.CheckedChanged
        Call BuildShortcutText()
    End Sub

    ''' <summary>
    ''' Any state other than Checked, Indeterminate included, disables the path box, the browse
    ''' button and the argument controls. When the box is enabled, an empty path is marked pink.
    ''' </summary>
    Private Sub chkOpenProgram_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOpenProgram.CheckStateChanged
        If chkOpenProgram.CheckState <> CheckState.Checked Then
            txtOpenProgram.Enabled = False
            cmdOpenProgram.Enabled = False
            chkOpenProgramArgs.Enabled = False
            txtOpenProgramArgs.Enabled = False
            txtOpenProgram.BackColor = SystemColors.Control
        Else
            txtOpenProgram.Enabled = True
            cmdOpenProgram.Enabled = True
            chkOpenProgramArgs.Enabled = True
            txtOpenProgramArgs.Enabled = True

            If Len(txtOpenProgram.Text) = 0 Then
                txtOpenProgram.BackColor = Color.Pink
            Else
                txtOpenProgram.BackColor = SystemColors.Window
            End If
        End If

        Call BuildShortcutText()
    End Sub

    Private Sub chkLog_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLog.CheckStateChanged
        ' The log controls are also disabled when chkLog itself is disabled, whatever its state.
        If chkLog.CheckState = CheckState.Indeterminate Or chkLog.CheckState = CheckState.Unchecked Or Not chkLog.Enabled Then
            txtLog.Enabled = False
            cmdLog.Enabled = False
        Else
            txtLog.Enabled = True
            cmdLog.Enabled = True
        End If

        Call BuildShortcutText()
    End Sub

    Private Sub chkPollRate_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPollRate.CheckStateChanged
        If chkPollRate.CheckState = CheckState.Indeterminate Or chkPollRate.CheckState = CheckState.Unchecked Then
            udPollRate.Enabled = False
        Else
            udPollRate.Enabled = True
        End If

        Call BuildShortcutText()
    End Sub

    Private Sub udPollRate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles udPollRate.ValueChanged
        Call BuildShortcutText()
    End Sub

    ''' <summary>
    ''' Sets IsOpenProgramValid, which CheckProgramOptions reads. A whitespace-only entry is
    ''' invalid. If an exception is swallowed here, the flag keeps its previous value.
    ''' </summary>
    Private Sub txtOpenProgram_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOpenProgram.TextChanged
        Try
            If Len(Trim(txtOpenProgram.Text)) = 0 Then
                txtOpenProgram.BackColor = Color.Pink
                IsOpenProgramValid = False
            ElseIf File.Exists(txtOpenProgram.Text) Then
                txtOpenProgram.BackColor = SystemColors.Window
                IsOpenProgramValid = True
            Else
                txtOpenProgram.BackColor = Color.Pink
                IsOpenProgramValid = False
            End If
        Catch ex As Exception

        End Try

        Call BuildShortcutText()
    End Sub

    Private Sub txtLog_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLog.TextChanged
        Dim NewText As String = Trim(txtLog.Text)

        Try
            ' A bare file name has no directory part and counts as valid, since the file lands
            ' in the startup folder. So does an empty path, which has no directory either.
            If Len(NewText) AndAlso Len(Path.GetDirectoryName(NewText)) Then
                ' A log path under the startup folder is rewritten as relative, for example
                ' C:\Tool\logs\a.txt becomes logs\a.txt. Setting Text raises TextChanged
                ' again, which then checks the relative form. C:\Tool2\a.txt is not under it.
                If NewText.StartsWith(Application.StartupPath & Path.DirectorySeparatorChar) Then
                    txtLog.Text = NewText.Replace(Application.StartupPath & Path.DirectorySeparatorChar, "")
                Else
                    ' A path that ends in a separator, such as D:\logs\, has no file name and is
                    ' marked invalid.
                    If Len(Path.GetFileName(NewText)) = 0 Then
                        txtLog.BackColor = Color.Pink
                        IsLogValid = False
                    ElseIf Path.IsPathRooted(NewText) Then
                        If Directory.Exists(Path.GetDirectoryName(NewText)) Then
                            txtLog.BackColor = SystemColors.Window
                            IsLogValid = True
                        Else
                            txtLog.BackColor = Color.Pink
                            IsLogValid = False
                        End If
                    Else
                        ' A leading backslash lets the directory join the startup path, which has
                        ' no trailing separator. With startup C:\Tool, logs\a.txt becomes
                        ' \logs\a.txt, its directory is \logs, and the check runs against
                        ' C:\Tool\logs.
                        If Strings.Left(NewText, 1) <> "\" Then
                            NewText = "\" & NewText
                        End If
                        If Directory.Exists(Application.StartupPath & Path.GetDirectoryName(NewText)) Then
                            txtLog.BackColor = SystemColors.Window
                            IsLogValid = True
                        Else
                            txtLog.BackColor = Color.Pink
                            IsLogValid = False
                        End If
                    End If
                End If
            Else
                txtLog.BackColor = SystemColors.Window
                IsLogValid = True
            End If
        Catch ex As Exception
        End Try

        Call BuildShortcutText()
    End Sub

    Private Sub cmdOpenProgram_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOpenProgram.Click
        ' The last folder the user browsed to is remembered under Directories/Program, and the
        ' Program Files folder is the fallback. Setting Text triggers the TextChanged validation.
        OFProgram.InitialDirectory = Options.ReadCfg("Directories", "Program", Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles))
        If OFProgram.ShowDialog() = DialogResult.OK Then
            txtOpenProgram.Text = OFProgram.FileName
            Options.WriteCfg("Directories", "Program", Path.GetDirectoryName(OFProgram.FileName))
        End If
    End Sub

    Private Sub cmdLog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLog.Click
        ' The Directories/Log key is shared with cmdDefLog, so both log dialogs open in the last
        ' log folder either one used.
        SFLog.InitialDirectory = Options.ReadCfg("Directories", "Log", Application.StartupPath)
        If SFLog.ShowDialog() = DialogResult.OK Then
            txtLog.Text = SFLog.FileName
            Options.WriteCfg("Directories", "Log", Path.GetDirectoryName(SFLog.FileName))
        End If
    End Sub

    Private Sub chkHotkeysOff_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkHotkeysOff.CheckedChanged
        Call BuildShortcutText()
    End Sub

    Private Sub cmdDefLog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDefLog.Click
        SFLog.InitialDirectory = Options.ReadCfg("Directories", "Log", Application.StartupPath)
        If SFLog.ShowDialog() = DialogResult.OK Then
            txtDefLog.Text = SFLog.FileName
            Options.WriteCfg("Directories", "Log", Path.GetDirectoryName(SFLog.FileName))
        End If
    End Sub

    ''' <summary>
    ''' Runs the same checks as txtLog_TextChanged, but only updates the color and sets no validity
    ''' flag. Only a file placed directly in the startup folder is shortened, to its bare name,
    ''' because the directory must match exactly. C:\Tool\logs\a.txt therefore stays a full path.
    ''' </summary>
    Private Sub txtDefLog_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDefLog.TextChanged
        Dim NewText As String = Trim(txtDefLog.Text)

        Try
            If Len(NewText) AndAlso Len(Path.GetDirectoryName(NewText)) Then
                If Path.GetDirectoryName(NewText) = Application.StartupPath Then
                    txtDefLog.Text = Path.GetFileName(NewText)
                Else
                    If Len(Path.GetFileName(NewText)) = 0 Then
                        txtDefLog.BackColor = Color.Pink
                    ElseIf Path.IsPathRooted(NewText) Then
                        If Directory.Exists(Path.GetDirectoryName(NewText)) Then
                            txtDefLog.BackColor = SystemColors.Window
                        Else
                            txtDefLog.BackColor = Color.Pink
                        End If
                    Else
                        If Strings.Left(NewText, 1) <> "\" Then
                            NewText = "\" & NewText
                        End If
                        If Directory.Exists(Application.StartupPath & Path.GetDirectoryName(NewText)) Then
                            txtDefLog.BackColor = SystemColors.Window
                        Else
                            txtDefLog.BackColor = Color.Pink
                        End If
                    End If
                End If
            Else
                txtDefLog.BackColor = SystemColors.Window
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub chkDefLog_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDefLog.CheckedChanged
        If chkDefLog.Checked Then
            txtDefLog.Enabled = True
            cmdDefLog.Enabled = True
        Else
            txtDefLog.Enabled = False
            cmdDefLog.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Nesting the checks means at most one message box appears. Program mode needs both checks to
    ''' pass, the user modes need only the standard check, and unlock mode needs none. Options are
    ''' saved whatever the result.
    ''' </summary>
    Private Sub cmdShortcut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdShortcut.Click
        If optModeProgram.Checked Then
            If CheckProgramOptions() Then
                If CheckStandardOptions() Then
                    CreateProgramShortcut()
                End If
            End If
        ElseIf optModeUser.Checked Or optModeUserStrict.Checked Then
            If CheckStandardOptions() Then
                ' The strict option's state is passed on, so one call covers both user modes.
                CreateUserShortcut(optModeUserStrict.Checked)
            End If
        ElseIf optModeUnlock.Checked Then
            CreateUnlockShortcut()
        End If
        SaveOptions()
    End Sub

    ''' <summary>
    ''' The checks run in order, and the first failure shows its message and returns False. The
    ''' validity flags are only read here, and they are set elsewhere.
    ''' </summary>
    Public Function CheckProgramOptions() As Boolean
        If Not (Me.chkOpenProgram.CheckState = CheckState.Checked Or Me.chkLockProgram.CheckState = CheckState.Checked) Then
            MsgBox("Must select either Open Program or Lock Program.", MsgBoxStyle.Exclamation, "Cannot Create Shortcut")

            Return False
        ElseIf Not IsOpenProgramValid And Me.chkOpenProgram.CheckState = CheckState.Checked Then
            MsgBox("Open Program file does not exist.", MsgBoxStyle.Exclamation, "Cannot Create Shortcut")

            Return False
        ElseIf Not IsLockProgramValid And Me.chkLockProgram.CheckState = CheckState.Checked Then
            MsgBox("Lock Program file does not exist.", MsgBoxStyle.Exclamation, "Cannot Create Shortcut")

            Return False
        ElseIf Not IsOpenProgramArgsValid And Me.chkOpenProgramArgs.Enabled And Me.chkOpenProgramArgs.CheckState = CheckState.Checked Then
            MsgBox("Open Program Arguments selected but has no arguments.", MsgBoxStyle.Exclamation, "Cannot Create Shortcut")

            Return False
        End If

        Return True
    End Function

    Public Function CheckStandardOptions() As Boolean
        ' IsLogValid comes from txtLog_TextChanged. While logging is unchecked, any path is
        ' accepted.
        If Not IsLogValid And Me.chkLog.CheckState = CheckState.Checked Then
            MsgBox("Log path does not exist or missing filename.", MsgBoxStyle.Exclamation, "Cannot Create Shortcut")

            Return False
        End If
        Return True
    End Function
End Class
