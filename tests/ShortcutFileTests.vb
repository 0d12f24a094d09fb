Imports System.IO
Imports MultimonCursorLock

Public Class ShortcutFileTests
    Inherits SetupTest

    ''' <summary>
    ''' The path is joined with a backslash, and every expected TargetPath and icon compares against
    ''' it exactly.
    ''' </summary>
    Private ReadOnly LockingAppPath As String = Application.StartupPath & "\CursorLock.exe"
    Private ReadOnly SetupPath As String = Path.Combine(Application.StartupPath, "MultimonCursorLock.exe")

    Public Sub New()
        ' This runs after the base constructor has deleted the ini, so each test's shortcuts go
        ' into its own new Folder.
        Options.WriteCfg("Directories", "Shortcut", Folder)
    End Sub

    ''' <summary>The five Name=value lines that the WScript.Shell stand-in writes.</summary>
    Private Function Shortcut(ByVal name As String) As String()
        Return File.ReadAllLines(Path.Combine(Folder, name))
    End Function

    Private Function Values(ByVal args As String, ByVal icon As String, ByVal name As String) As String()
        ' The lines are in the same order Save writes them, so one Assert.Equal checks the whole
        ' file.
        Return {"Arguments=" & args, "TargetPath=" & LockingAppPath, "IconLocation=" & icon, "Description=" & name, "WorkingDirectory=" & Application.StartupPath}
    End Function

    <Fact>
    Public Sub ProgramShortcutStartsTheLockProgramWithTheCommandLine()
        Dim Setup = ShowSetup()
        Setup.chkOpenProgram.CheckState = CheckState.Checked
        Setup.txtOpenProgram.Text = SetupPath

        ' Exactly one dialog is expected, titled "Create Shortcut", with no warning before it.
        Assert.Equal({"Create Shortcut"}, Accepting(AddressOf Setup.cmdShortcut.PerformClick))
        ' The name, the description and the icon (index 0) all come from the program being opened,
        ' here the setup program itself.
        Assert.Equal(Values(" /O:" & SetupPath, SetupPath & ", 0", "MultimonCursorLock (CursorLock)"), Shortcut("MultimonCursorLock (CursorLock).lnk"))
    End Sub

    <Fact>
    Public Sub ProgramShortcutIsNamedAfterTheLockedProgramsDescriptionOrFileName()
        Dim Setup = ShowSetup()
        Dim Plain = Path.Combine(Folder, "plain tool.exe")
        File.WriteAllText(Plain, "")
        Setup.chkOpenProgram.CheckState = CheckState.Checked
        Setup.txtOpenProgram.Text = SetupPath
        Setup.chkLockProgram.CheckState = CheckState.Checked

        ' This library's description contains a colon. The expected file name below drops it,
        ' while the Description line keeps it.
        Setup.txtLockProgram.Text = "/usr/lib/mono/4.8-api/Mono.C5.dll"
        Accepting(AddressOf Setup.cmdShortcut.PerformClick)
        ' Plain is an empty file with no description, so the name falls back to its file name
        ' without the extension. Its icon is the locked program, not the opened one.
        Setup.txtLockProgram.Text = Plain
        Accepting(AddressOf Setup.cmdShortcut.PerformClick)

        Assert.Equal("Description=C5: Copenhagen Comprehensive Collection Classes for CLI (CursorLock)", Shortcut("C5 Copenhagen Comprehensive Collection Classes for CLI (CursorLock).lnk")(3))
        Assert.Equal("IconLocation=" & Plain & ", 0", Shortcut("plain tool (CursorLock).lnk")(2))
    End Sub

    <Fact>
    Public Sub UserShortcutsWarnOnlyWithoutAToggleOrCloseHotkey()
        Dim Setup = ShowSetup()
        Setup.optModeUser.Checked = True
        Setup.txtCycleLockModeHotkey.Text = "F5"

        ' With only a cycle hotkey set, user mode shows two dialogs: a warning and then the save.
        Assert.Equal(2, Accepting(AddressOf Setup.cmdShortcut.PerformClick).Count)
        Assert.Equal(Values(" /I", LockingAppPath & ", 0", "Cursor Lock (User Mode)"), Shortcut("Cursor Lock (User Mode).lnk"))

        ' Strict mode with a close hotkey set shows no warning, so only the save dialog remains.
        Setup.optModeUserStrict.Checked = True
        Setup.txtCloseLockProgramHotkey.Text = "F6"
        Assert.Equal({"Create Shortcut"}, Accepting(AddressOf Setup.cmdShortcut.PerformClick))
        Assert.Equal(Values(" /S", LockingAppPath & ", 0", "Cursor Lock (User Strict Mode)"), Shortcut("Cursor Lock (User Strict Mode).lnk"))
    End Sub

    <Fact>
    Public Sub UnlockShortcutTakesOnlyTheUnlockSwitchAndTheSecondIcon()
        Dim Setup = ShowSetup()
        Setup.optModeUnlock.Checked = True

        Accepting(AddressOf Setup.cmdShortcut.PerformClick)
        ' Unlock mode takes the /U switch alone and the lock program's icon at index 1.
        Assert.Equal(Values(" /U", LockingAppPath & ", 1", "Unlock Cursor"), Shortcut("Unlock Cursor.lnk"))
    End Sub

    <Fact>
    Public Sub ShortcutThatCannotBeWrittenShowsTheError()
        ' New files cannot be created under /proc, so writing the shortcut fails.
        Options.WriteCfg("Directories", "Shortcut", "/proc")
        Dim Setup = ShowSetup()
        Setup.optModeUnlock.Checked = True

        Dim Seen = Accepting(AddressOf Setup.cmdShortcut.PerformClick)
        Assert.StartsWith("There was an error creating the shortcut.", Seen.Last())
        ' The failure is reported as the last dialog, and the saved shortcut folder is left as it
        ' was.
        Assert.Equal("/proc", Options.ReadCfg("Directories", "Shortcut"))
    End Sub

    <Fact>
    Public Sub BrowseButtonsStartInTheSavedFolderAndFillTheirFields()
        Dim Setup = ShowSetup()
        Options.WriteCfg("Directories", "Program", "/usr/bin")
        Options.WriteCfg("Directories", "Log", "/tmp")
        ' The file name is set before the click so that accepting the dialog returns the chosen
        ' path.
        Dim Browse = Sub(button As Button, dialog As FileDialog, chosen As String)
                         dialog.FileName = chosen
                         Accepting(AddressOf button.PerformClick)
                     End Sub

        Setup.chkOpenProgram.CheckState = CheckState.Checked
        Browse(Setup.cmdOpenProgram, Setup.OFProgram, SetupPath)
        Assert.Equal("/usr/bin", Setup.OFProgram.InitialDirectory)
        Assert.Equal(SetupPath, Setup.txtOpenProgram.Text)
        Setup.chkLockProgram.CheckState = CheckState.Checked
        Browse(Setup.cmdLockProgram, Setup.OFProgram, LockingAppPath.Replace("\", "/"))
        ' The first choice saved its folder, StartupPath, as the Program folder, so this dialog
        ' starts there instead of /usr/bin.
        Assert.Equal(Application.StartupPath, Setup.OFProgram.InitialDirectory)
        Assert.Equal(LockingAppPath.Replace("\", "/"), Setup.txtLockProgram.Text)
        Assert.Equal(Application.StartupPath, Options.ReadCfg("Directories", "Program"))

        Setup.chkLog.CheckState = CheckState.Checked
        Browse(Setup.cmdLog, Setup.SFLog, Path.Combine(Folder, "run.log"))
        Assert.Equal("/tmp", Setup.SFLog.InitialDirectory)
        Assert.Equal(Path.Combine(Folder, "run.log"), Setup.txtLog.Text)
        Setup.Tabstrip.SelectedTab = Setup.tabDefaults
        Setup.chkDefLog.Checked = True
        Browse(Setup.cmdDefLog, Setup.SFLog, Path.Combine(Folder, "def.log"))
        ' The log dialog now starts in Folder, the folder saved from run.log, no longer in /tmp.
        Assert.Equal(Folder, Setup.SFLog.InitialDirectory)
        Assert.Equal(Path.Combine(Folder, "def.log"), Setup.txtDefLog.Text)
    End Sub
End Class
