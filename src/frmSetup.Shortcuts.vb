' Builds Windows shortcut (.lnk) files that start the locking app at LockingAppPath with the
' arguments shown in txtShortcut, and keeps the setup controls consistent as the user edits them.
' All three shortcut builders follow the same path: pick a default file name, seed the save dialog
' with the last-used directory from config, store the chosen directory back, then write the
' shortcut through the WScript.Shell COM object and show a message box if that fails. Input
' handlers enable or disable fields, color bad entries pink, set the IsLockProgramValid and
' IsOpenProgramArgsValid flags, and call BuildShortcutText. Hovering a mode option previews its
' label in lblMode, and ModeResetTimer brings back the checked mode's label 500 ms after the mouse
' leaves.
Option Explicit On

Imports System.IO
Imports System.Threading
Partial Public Class frmSetup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The shortcut always targets the locking app, not the chosen program. The program path only
    ''' supplies the shortcut's name and icon, and the program itself must be named in the arguments
    ''' from txtShortcut.
    ''' </summary>
    Public Sub CreateProgramShortcut()

        ' Look for product name/description about file to be shown on shortcut
        Dim VersionInfo As FileVersionInfo
        ' Path to the program to be locked down
        Dim ProgramLocation As String
        ' Shortcut object for writing to disk
        Dim Shortcut As Object
        Dim ShortcutPath As String
        Dim ShortcutArgs As String
        Dim FilenameToSave As String

        ' Get the program path
        If chkLockProgram.CheckState = CheckState.Checked Then
            ' The lock-program box is used when its checkbox is ticked. Otherwise the open-program
            ' box supplies the path for naming and the icon.
            ProgramLocation = Trim(txtLockProgram.Text)
        Else
            ProgramLocation = Trim(txtOpenProgram.Text)
        End If

        ' Get shortcut's arguments
        ShortcutArgs = txtShortcut.Text

        ' Start to create name for shortcut
        VersionInfo = FileVersionInfo.GetVersionInfo(ProgramLocation)
        ' Len of a missing string is 0, so an empty or absent ProductName falls through to the
        ' next choice. For example, no product name and a description of "Foo Editor" gives "Foo
        ' Editor (CursorLock).lnk".
        If Len(VersionInfo.ProductName) Then 'Try product name
            FilenameToSave = VersionInfo.ProductName
        ElseIf Len(VersionInfo.FileDescription) Then 'Try description
            FilenameToSave = VersionInfo.FileDescription
        Else 'Default to program's filename
            FilenameToSave = System.IO.Path.GetFileNameWithoutExtension(ProgramLocation)
        End If
        ' The suffix is appended before sanitizing, and it contains none of the characters that
        ' RemoveInvalidPathChars strips, so it survives unchanged.
        FilenameToSave &= " (CursorLock).lnk"
        ' Version strings can contain characters that are illegal in file names. For example,
        ' "A/B: Tool (CursorLock).lnk" becomes "AB Tool (CursorLock).lnk" after '/' and then ':'
        ' are removed.
        SFShortcut.FileName = RemoveInvalidPathChars(FilenameToSave)

        ' Set initial directory based on when it was last saved
        SFShortcut.InitialDirectory = ReadCfg("Directories", "Shortcut", _
         Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory))

        ' Ask user where to save
        If SFShortcut.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Get filename they want to save to
            ShortcutPath = SFShortcut.FileName

            ' Save the directory they saved to
            WriteCfg("Directories", "Shortcut", System.IO.Path.GetDirectoryName(SFShortcut.FileName))

            ' Create our new shortcut and set the program's relevant information
            Try
                ' The variable first holds the shell object and is then replaced by the shortcut
                ' object it returns. Both are late-bound through Object. Nothing reaches the disk
                ' until Save is called.
                Shortcut = CreateObject("WScript.Shell")
                Shortcut = Shortcut.CreateShortcut(ShortcutPath)
                Shortcut.Arguments = ShortcutArgs
                Shortcut.TargetPath = LockingAppPath
                ' ", 0" picks the first icon stored in the locked program's file, so the shortcut
                ' looks like that program even though it runs the locking app.
                Shortcut.IconLocation = ProgramLocation & ", 0"
                ' The description comes from the unsanitized generated name without ".lnk", for
                ' example "Foo Editor (CursorLock)". It does not use the name the user typed in
                ' the dialog.
                Shortcut.Description = System.IO.Path.GetFileNameWithoutExtension(FilenameToSave)
                ' The working directory is this setup application's startup folder, whatever
                ' folder LockingAppPath points into.
                Shortcut.WorkingDirectory = Application.StartupPath
                Shortcut.Save()

            Catch ex As Exception
                ' Any COM or save error ends up here and is not rethrown. The directory was
                ' already written to config above, so it is remembered even when creation fails.
                MsgBox("There was an error creating the shortcut. You may have to make it manually." _
                 & ControlChars.NewLine & ControlChars.NewLine & ex.Message, _
                 MsgBoxStyle.Exclamation, "Cannot Create Shortcut")

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Strict only changes the default file name. The arguments are whatever txtShortcut currently
    ''' holds, so they must already reflect the selected mode.
    ''' </summary>
    Public Sub CreateUserShortcut(Optional ByVal Strict As Boolean = False)

        Dim Shortcut As Object
        Dim ShortcutArgs As String
        Dim FilenameToSave As String
        Dim ShortcutPath As String

        ' The notice appears only when both the toggle and close hotkey boxes are empty; the
        ' cycle-mode box is not considered. It is informational only, and the shortcut is still
        ' created afterwards.
        If txtCloseLockProgramHotkey.Text.Length = 0 And txtToggleLockHotkey.Text.Length = 0 Then
            MsgBox("User mode requires hotkeys to be defined for program interaction, " _
             & "but none have been defined. Default hotkeys will be used until the " _
             & "user defines their own.", MsgBoxStyle.Information, "No Hotkeys Defined")
        End If

        ' Get shortcut's arguments
        ShortcutArgs = txtShortcut.Text

        ' Start to create name for shortcut
        If Not Strict Then
            FilenameToSave = "Cursor Lock (User Mode).lnk"
        Else
            FilenameToSave = "Cursor Lock (User Strict Mode).lnk"
        End If
        SFShortcut.FileName = FilenameToSave

        ' Set initial directory based on when it was last saved
        SFShortcut.InitialDirectory = ReadCfg("Directories", "Shortcut", _
         Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory))

        ' Ask user where to save
        If SFShortcut.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Get filename they want to save to
            ShortcutPath = SFShortcut.FileName

            ' Save the directory they saved to
            WriteCfg("Directories", "Shortcut", System.IO.Path.GetDirectoryName(SFShortcut.FileName))

            ' Create our new shortcut and set the program's relevant information
            Try
                Shortcut = CreateObject("WScript.Shell")
                Shortcut = Shortcut.CreateShortcut(ShortcutPath)
                Shortcut.Arguments = ShortcutArgs
                Shortcut.TargetPath = LockingAppPath
                ' Index 0 is the locking app's first icon. The unlock shortcut below uses index 1
                ' so the two kinds of shortcut can be told apart.
                Shortcut.IconLocation = LockingAppPath & ", 0"
                Shortcut.Description = System.IO.Path.GetFileNameWithoutExtension(FilenameToSave)
                Shortcut.WorkingDirectory = Application.StartupPath
                Shortcut.Save()

            Catch ex As Exception
                MsgBox("There was an error creating the shortcut. You may have to make it manually." _
                 & ControlChars.NewLine & ControlChars.NewLine & ex.Message, _
                 MsgBoxStyle.Exclamation, "Cannot Create Shortcut")

            End Try

        End If

    End Sub

    Public Sub CreateUnlockShortcut()

        Dim Shortcut As Object
        Dim ShortcutArgs As String
        Dim FilenameToSave As String
        Dim ShortcutPath As String

        ' Let shortcut know to unlock
        ShortcutArgs = " /U"

        ' Start to create name for shortcut
        FilenameToSave = "Unlock Cursor.lnk"
        SFShortcut.FileName = FilenameToSave

        ' Set initial directory based on when it was last saved
        SFShortcut.InitialDirectory = ReadCfg("Directories", "Shortcut", _
         Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory))

        ' Ask user where to save
        If SFShortcut.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Get filename they want to save to
            ShortcutPath = SFShortcut.FileName

            ' Save the directory they saved to
            WriteCfg("Directories", "Shortcut", System.IO.Path.GetDirectoryName(SFShortcut.FileName))

            ' Create our new shortcut and set the program's relevant information
            Try
                Shortcut = CreateObject("WScript.Shell")
                Shortcut = Shortcut.CreateShortcut(ShortcutPath)
                Shortcut.Arguments = ShortcutArgs
                Shortcut.TargetPath = LockingAppPath
                ' Index 1 selects the second icon resource in the locking app's file.
                Shortcut.IconLocation = LockingAppPath & ", 1"
                Shortcut.Description = System.IO.Path.GetFileNameWithoutExtension(FilenameToSave)
                Shortcut.WorkingDirectory = Application.StartupPath
                Shortcut.Save()

            Catch ex As Exception
                MsgBox("There was an error creating the shortcut. You may have to make it manually." _
                 & ControlChars.NewLine & ControlChars.NewLine & ex.Message, _
                 MsgBoxStyle.Exclamation, "Cannot Create Shortcut")

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Removes one illegal character per pass by finding its first occurrence. The counter limits
    ''' the loop to 255 passes, so a name with more illegal characters than that keeps the rest.
    ''' Only the nine listed characters are checked.
    ''' </summary>
    Private Function RemoveInvalidPathChars(ByVal Path As String) As String

        Dim InvalidChars() As Char
        Dim i As Short = 0

        InvalidChars = New Char() {"\"c, "/"c, ":"c, "*"c, "?"c, """"c, "<"c, ">"c, "|"c}
        ' Both sides of And are always evaluated. Each pass removes exactly one character, so on
        ' normal strings the loop ends when IndexOfAny returns -1.
        Do While Path.IndexOfAny(InvalidChars) > -1 And i < 255 'Failsafe to avoid infinite loop
            Try
                ' Any exception from the removal is swallowed, and the counter still advances, so
                ' the loop cannot spin forever.
                Path = Path.Remove(Path.IndexOfAny(InvalidChars), 1)
                'Must be a code $00 or other unusual character so no need to handle
            Catch ex As Exception
            End Try
            i += 1S
        Loop

        Return Path

    End Function

    ''' <summary>
    ''' The last directory browsed is remembered under the "Program" key. Program Files is the
    ''' starting point when nothing has been saved yet.
    ''' </summary>
    Private Sub cmdLockProgram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles cmdLockProgram.Click

        ' Set initial directory based on when it was last saved
        OFProgram.InitialDirectory = ReadCfg("Directories", "Program", _
         Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles))

        ' Ask user which program to lock
        If OFProgram.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Setting the text raises txtLockProgram_TextChanged, which validates the path and
            ' rebuilds the shortcut text.
            txtLockProgram.Text = OFProgram.FileName
            WriteCfg("Directories", "Program", Path.GetDirectoryName(OFProgram.FileName))
        End If

    End Sub

    ''' <summary>
    ''' Whitespace-only text is treated as empty. Otherwise the text is valid only if a file exists
    ''' at that exact, untrimmed path, because File.Exists returns False for malformed or missing
    ''' paths. The shortcut text is rebuilt on every change.
    ''' </summary>
    Private Sub txtLockProgram_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles txtLockProgram.TextChanged

        Try
            If Len(Trim(txtLockProgram.Text)) = 0 Then
                txtLockProgram.BackColor = Color.Pink
                IsLockProgramValid = False
            ElseIf System.IO.File.Exists(txtLockProgram.Text) Then
                txtLockProgram.BackColor = SystemColors.Window
                IsLockProgramValid = True
            Else
                txtLockProgram.BackColor = Color.Pink
                IsLockProgramValid = False
            End If
        Catch
        End Try

        BuildShortcutText()

    End Sub

    Private Sub txtOpenProgramArgs_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles txtOpenProgramArgs.TextChanged

        ' Emptiness is judged after trimming, so an argument box holding only spaces counts as
        ' invalid.
        If Len(Trim(txtOpenProgramArgs.Text)) = 0 Then
            txtOpenProgramArgs.BackColor = Color.Pink
            IsOpenProgramArgsValid = False
        Else
            txtOpenProgramArgs.BackColor = SystemColors.Window
            IsOpenProgramArgsValid = True
        End If

        BuildShortcutText()

    End Sub

    ''' <summary>
    ''' Unchecking disables and greys the box but leaves IsOpenProgramArgsValid as it was.
    ''' Re-checking judges the untrimmed length, so spaces alone count as valid here, unlike in the
    ''' TextChanged handler.
    ''' </summary>
    Private Sub chkOpenProgramArgs_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
     Handles chkOpenProgramArgs.CheckStateChanged

        If Not chkOpenProgramArgs.CheckState = CheckState.Checked Then
            txtOpenProgramArgs.Enabled = False
            txtOpenProgramArgs.BackColor = SystemColors.Control
        Else
            txtOpenProgramArgs.Enabled = True
            If Len(txtOpenProgramArgs.Text) = 0 Then
                txtOpenProgramArgs.BackColor = Color.Pink
                IsOpenProgramArgsValid = False
            Else
                txtOpenProgramArgs.BackColor = SystemColors.Window
                IsOpenProgramArgsValid = True
            End If
        End If

        BuildShortcutText()

    End Sub

    ''' <summary>
    ''' When re-enabled, the path is judged by length alone; the file-existence test runs only in
    ''' txtLockProgram_TextChanged. Unchecking leaves IsLockProgramValid unchanged.
    ''' </summary>
    Private Sub chkLockProgram_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
     Handles chkLockProgram.CheckStateChanged

        If Not chkLockProgram.CheckState = CheckState.Checked Then
            txtLockProgram.Enabled = False
            cmdLockProgram.Enabled = False
            txtLockProgram.BackColor = SystemColors.Control
        Else
            txtLockProgram.Enabled = True
            cmdLockProgram.Enabled = True
            If Len(txtLockProgram.Text) = 0 Then
                txtLockProgram.BackColor = Color.Pink
                IsLockProgramValid = False
            Else
                txtLockProgram.BackColor = SystemColors.Window
                IsLockProgramValid = True
            End If
        End If

        BuildShortcutText()

    End Sub

    ''' <summary>
    ''' This is the master hotkey switch. Turning it back on restores each hotkey text box to the
    ''' state of its own checkbox rather than enabling all of them. It does not rebuild the shortcut
    ''' text.
    ''' </summary>
    Private Sub chkHotkeysEnabled_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
     Handles chkHotkeysEnabled.CheckedChanged

        If chkHotkeysEnabled.Checked Then
            chkToggleLockHotkey.Enabled = True
            chkCloseLockProgramHotkey.Enabled = True
            chkCycleLockModeHotkey.Enabled = True
            txtToggleLockHotkey.Enabled = chkToggleLockHotkey.Checked
            txtCloseLockProgramHotkey.Enabled = chkCloseLockProgramHotkey.Checked
            txtCycleLockModeHotkey.Enabled = chkCycleLockModeHotkey.Checked
        Else
            chkToggleLockHotkey.Enabled = False
            chkCloseLockProgramHotkey.Enabled = False
            chkCycleLockModeHotkey.Enabled = False
            txtToggleLockHotkey.Enabled = False
            txtCloseLockProgramHotkey.Enabled = False
            txtCycleLockModeHotkey.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' The text box follows its checkbox, but only while the master switch keeps the checkbox
    ''' enabled.
    ''' </summary>
    Private Sub chkToggleLockHotkey_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles chkToggleLockHotkey.CheckedChanged

        If chkToggleLockHotkey.Checked Then
            txtToggleLockHotkey.Enabled = True
        Else
            txtToggleLockHotkey.Enabled = False
        End If

    End Sub

    Private Sub chkCloseLockProgramHotkey_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles chkCloseLockProgramHotkey.CheckedChanged

        If chkCloseLockProgramHotkey.Checked Then
            txtCloseLockProgramHotkey.Enabled = True
        Else
            txtCloseLockProgramHotkey.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' A right-click selects the whole argument string so it can be copied in one step.
    ''' </summary>
    Private Sub txtShortcut_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
     Handles txtShortcut.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Right Then
            txtShortcut.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' A hotkey is marked pink when it matches either of the other two. Only the box being edited
    ''' is recolored, so the box it now matches keeps its old color until it is edited too. Two
    ''' empty boxes also count as a match.
    ''' </summary>
    Private Sub txtToggleLockHotkey_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles txtToggleLockHotkey.TextChanged

        If txtToggleLockHotkey.Text = txtCloseLockProgramHotkey.Text _
         Or txtToggleLockHotkey.Text = txtCycleLockModeHotkey.Text Then
            txtToggleLockHotkey.BackColor = Color.Pink
        Else
            txtToggleLockHotkey.BackColor = SystemColors.Window
        End If

    End Sub

    Private Sub txtCloseLockProgramHotkey_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles txtCloseLockProgramHotkey.TextChanged

        If txtCloseLockProgramHotkey.Text = txtToggleLockHotkey.Text _
         Or txtCloseLockProgramHotkey.Text = txtCycleLockModeHotkey.Text Then
            txtCloseLockProgramHotkey.BackColor = Color.Pink
        Else
            txtCloseLockProgramHotkey.BackColor = SystemColors.Window
        End If

    End Sub

    Private Sub chkCycleLockModeHotkey_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles chkCycleLockModeHotkey.CheckedChanged

        If chkCycleLockModeHotkey.Checked Then
            txtCycleLockModeHotkey.Enabled = True
        Else
            txtCycleLockModeHotkey.Enabled = False
        End If

    End Sub

    Private Sub txtCycleLockModeHotkey_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles txtCycleLockModeHotkey.TextChanged

        If txtCycleLockModeHotkey.Text = txtToggleLockHotkey.Text _
         Or txtCycleLockModeHotkey.Text = txtCloseLockProgramHotkey.Text Then
            txtCycleLockModeHotkey.BackColor = Color.Pink
        Else
            txtCycleLockModeHotkey.BackColor = SystemColors.Window
        End If

    End Sub

    ''' <summary>
    ''' Image index 1 marks a mode as unused and 0 marks the selected one. All four are reset first,
    ''' then Select Case True lights the first checked option in the listed order. If none is
    ''' checked, all stay unused.
    ''' </summary>
    Public Sub ResetModeIcons()

        ' Reset mode icons to unused mode
        If optModeProgram.ImageIndex <> 1 Then
            optModeProgram.ImageIndex = 1
        End If
        If optModeUser.ImageIndex <> 1 Then
            optModeUser.ImageIndex = 1
        End If
        If optModeUserStrict.ImageIndex <> 1 Then
            optModeUserStrict.ImageIndex = 1
        End If
        If optModeUnlock.ImageIndex <> 1 Then
            optModeUnlock.ImageIndex = 1
        End If

        Select Case True
            Case optModeProgram.Checked
                optModeProgram.ImageIndex = 0
            Case optModeUser.Checked
                optModeUser.ImageIndex = 0
            Case optModeUserStrict.Checked
                optModeUserStrict.ImageIndex = 0
            Case optModeUnlock.Checked
                optModeUnlock.ImageIndex = 0
        End Select

    End Sub

    ''' <summary>
    ''' This handler runs both when the option becomes checked and when it becomes unchecked. Only
    ''' the checked case changes the frames, but the label, icons and shortcut text are refreshed
    ''' either way. Program mode enables both frames.
    ''' </summary>
    Private Sub optModeProgram_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
     Handles optModeProgram.CheckedChanged

        If optModeProgram.Checked Then
            fraProgram.Enabled = True
            fraStandard.Enabled = True
        End If
        ResetModeLabel()
        ResetModeIcons()
        BuildShortcutText()

    End Sub

    Private Sub optModeUser_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles optModeUser.CheckedChanged

        If optModeUser.Checked Then
            ' User modes disable the program frame, since their shortcuts name no program to lock.
            fraProgram.Enabled = False
            fraStandard.Enabled = True
        End If
        ResetModeLabel()
        ResetModeIcons()
        BuildShortcutText()

    End Sub

    Private Sub optModeUserStrict_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles optModeUserStrict.CheckedChanged

        If optModeUserStrict.Checked Then
            fraProgram.Enabled = False
            fraStandard.Enabled = True
        End If
        ResetModeLabel()
        ResetModeIcons()
        BuildShortcutText()

    End Sub

    Private Sub optModeUnlock_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles optModeUnlock.CheckedChanged

        If optModeUnlock.Checked Then
            ' Unlock mode disables both frames because its shortcut always uses the fixed " /U"
            ' argument.
            fraProgram.Enabled = False
            fraStandard.Enabled = False
        End If
        ResetModeLabel()
        ResetModeIcons()
        BuildShortcutText()

    End Sub

    Private Sub chkLockRegion_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
     Handles chkLockRegion.CheckStateChanged

        ' An indeterminate state counts as unchecked, so the region list is usable only when the
        ' box is fully checked.
        If chkLockRegion.CheckState = CheckState.Indeterminate Or chkLockRegion.CheckState = CheckState.Unchecked Then
            cmbLockRegion.Enabled = False
        Else
            cmbLockRegion.Enabled = True
        End If

        BuildShortcutText()

    End Sub

    Private Sub cmbLockRegion_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
     Handles cmbLockRegion.SelectedIndexChanged

        BuildShortcutText()
    End Sub

    ' In case our option changes without raising an event
    Public Sub ResetModeLabel(Optional ByVal state As Object = Nothing)

        ' Cancels any reset still pending from StartModeTimer so it cannot fire after this
        ' immediate reset. Exceptions from stopping the timer are ignored so the label still gets
        ' updated.
        Try
            ModeResetTimer.Change(Timeout.Infinite, Timeout.Infinite)
        Catch
        End Try

        ResetModeLabelInvoke()

    End Sub

    ' Worker sub to handle updates from other threads
    Public Sub ResetModeLabelInvoke()
        'From http://msdn.microsoft.com/en-us/library/ms171731(VS.80).aspx
        ' Check to see if this control was created on a different thread than the caller
        If lblMode.InvokeRequired Then
            ' When called off the UI thread, the call is marshalled back through the form. Invoke
            ' waits until the re-entered call, where InvokeRequired is False, has updated the
            ' label.
            Dim d As New ResetModeLabelCallback(AddressOf ResetModeLabelInvoke)
            Me.Invoke(d)
        Else
            ' Shows the checked mode's resource text. The alignment differs per mode, and both
            ' user modes share MiddleLeft. If no option is checked, the text stays as it was but
            ' the color is still set to active.
            Select Case True
                Case optModeProgram.Checked
                    lblMode.Text = ResMan.GetString("Label_ProgramMode")
                    lblMode.TextAlign = ContentAlignment.TopLeft
                Case optModeUser.Checked
                    lblMode.Text = ResMan.GetString("Label_UserMode")
                    lblMode.TextAlign = ContentAlignment.MiddleLeft
                Case optModeUserStrict.Checked
                    lblMode.Text = ResMan.GetString("Label_UserStrictMode")
                    lblMode.TextAlign = ContentAlignment.MiddleLeft
                Case optModeUnlock.Checked
                    lblMode.Text = ResMan.GetString("Label_UnlockMode")
                    lblMode.TextAlign = ContentAlignment.BottomLeft
            End Select
            lblMode.ForeColor = SystemColors.ActiveCaption
        End If

    End Sub

    Public Sub StartModeTimer()

        ' Sets a one-shot delay of 500 ms; an infinite period means the timer does not repeat. A
        ' MouseEnter on any option cancels it, so moving between options within 500 ms keeps the
        ' preview without flicker.
        ModeResetTimer.Change(500, Timeout.Infinite)

    End Sub

    ''' <summary>
    ''' Previews this mode's label on hover. The active color means this mode is the checked one and
    ''' the inactive color means it is only being previewed. The pending reset is cancelled so the
    ''' preview stays while the pointer is over the option.
    ''' </summary>
    Private Sub optModeProgram_MouseEnter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
     Handles optModeProgram.MouseEnter

        lblMode.Text = ResMan.GetString("Label_ProgramMode")
        lblMode.TextAlign = ContentAlignment.TopLeft
        If optModeProgram.Checked Then
            lblMode.ForeColor = SystemColors.ActiveCaption
        Else
            lblMode.ForeColor = SystemColors.InactiveCaption
        End If
        ModeResetTimer.Change(Timeout.Infinite, Timeout.Infinite)

    End Sub

    ''' <summary>
    ''' Starts the delayed return to the checked mode's label.
    ''' </summary>
    Private Sub optModeProgram_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
     Handles optModeProgram.MouseLeave

        StartModeTimer()

    End Sub

    Private Sub optModeUser_MouseEnter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
     Handles optModeUser.MouseEnter

        lblMode.Text = ResMan.GetString("Label_UserMode")
        lblMode.TextAlign = ContentAlignment.MiddleLeft
        If optModeUser.Checked Then
            lblMode.ForeColor = SystemColors.ActiveCaption
        Else
            lblMode.ForeColor = SystemColors.InactiveCaption
        End If
        ModeResetTimer.Change(Timeout.Infinite, Timeout.Infinite)

    End Sub

    Private Sub optModeUser_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
     Handles optModeUser.MouseLeave
        StartModeTimer()

    End Sub

    Private Sub optModeUserStrict_MouseEnter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
     Handles optModeUserStrict.MouseEnter

        lblMode.Text = ResMan.GetString("Label_UserStrictMode")
        lblMode.TextAlign = ContentAlignment.MiddleLeft
        If optModeUserStrict.Checked Then
            lblMode.ForeColor = SystemColors.ActiveCaption
        Else
            lblMode.ForeColor = SystemColors.InactiveCaption
        End If
        ModeResetTimer.Change(Timeout.Infinite, Timeout.Infinite)

    End Sub

    Private Sub optModeUserStrict_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
     Handles optModeUserStrict.MouseLeave

        StartModeTimer()

    End Sub


    Private Sub optModeUnlock_MouseEnter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
     Handles optModeUnlock.MouseEnter

        lblMode.Text = ResMan.GetString("Label_UnlockMode")
        lblMode.TextAlign = ContentAlignment.BottomLeft
        If optModeUnlock.Checked Then
            lblMode.ForeColor = SystemColors.ActiveCaption
        Else
            lblMode.ForeColor = SystemColors.InactiveCaption
        End If
        ModeResetTimer.Change(Timeout.Infinite, Timeout.Infinite)

    End Sub

    Private Sub optModeUnlock_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
   Handles optModeUnlock.MouseLeave

        StartModeTimer()

    End Sub

    ''' <summary>
    ''' Program mode checks both the program and the standard options, user mode checks only the
    ''' standard ones, and strict user and unlock modes run unchecked. Any failed check stops the
    ''' test before anything is saved or launched.
    ''' </summary>
    Private Sub cmdTestShortcut_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
     Handles cmdTestShortcut.Click

        If optModeProgram.Checked Then
            If Not CheckProgramOptions() Then
                Exit Sub
            End If
            If Not CheckStandardOptions() Then
                Exit Sub
            End If
        ElseIf optModeUser.Checked Then
            If Not CheckStandardOptions() Then
                Exit Sub
            End If
        End If

        ' Options are saved before launching, so a failed launch still leaves them saved.
        SaveOptions()

        Dim sPsi As ProcessStartInfo = New ProcessStartInfo
        ' Without the shell, FileName must point directly at the executable. The arguments are
        ' exactly the shortcut text, so the test runs the same command line the shortcut would.
        sPsi.UseShellExecute = False
        sPsi.Arguments = txtShortcut.Text
        sPsi.FileName = LockingAppPath

        Try
            System.Diagnostics.Process.Start(sPsi)
        Catch ex As Exception
            ' Launch errors are reported and not rethrown, which leaves the form usable.
            MsgBox("An error occurred when trying to test the shortcut: " & ex.Message, MsgBoxStyle.Exclamation, "Shortcut Test Error")
        End Try

    End Sub

End Class
