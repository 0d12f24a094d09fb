Partial Public Class frmSetup
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Tabstrip As System.Windows.Forms.TabControl
    Friend WithEvents tabShortcut As System.Windows.Forms.TabPage
    Friend WithEvents tabDefaults As System.Windows.Forms.TabPage
    Friend WithEvents OFProgram As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SFLog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents chkDefForceLock As System.Windows.Forms.CheckBox
    Friend WithEvents chkDefCloseAfterLock As System.Windows.Forms.CheckBox
    Friend WithEvents udDefPollRate As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmdDefLog As System.Windows.Forms.Button
    Friend WithEvents chkDefLog As System.Windows.Forms.CheckBox
    Friend WithEvents txtDefLog As System.Windows.Forms.TextBox
    Friend WithEvents SFShortcut As System.Windows.Forms.SaveFileDialog
    Friend WithEvents tabHotkeys As System.Windows.Forms.TabPage
    Friend WithEvents chkHotkeysEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents chkToggleLockHotkey As System.Windows.Forms.CheckBox
    Friend WithEvents chkCloseLockProgramHotkey As System.Windows.Forms.CheckBox
    Friend WithEvents txtToggleLockHotkey As Global.MultimonCursorLock.frmSetup.HotkeyTextBox
    Friend WithEvents txtCloseLockProgramHotkey As Global.MultimonCursorLock.frmSetup.HotkeyTextBox
    Friend WithEvents txtCycleLockModeHotkey As Global.MultimonCursorLock.frmSetup.HotkeyTextBox
    Friend WithEvents fraProgram As System.Windows.Forms.GroupBox
    Friend WithEvents cmdLockProgram As System.Windows.Forms.Button
    Friend WithEvents chkLockProgram As System.Windows.Forms.CheckBox
    Friend WithEvents txtLockProgram As System.Windows.Forms.TextBox
    Friend WithEvents txtOpenProgramArgs As System.Windows.Forms.TextBox
    Friend WithEvents txtOpenProgram As System.Windows.Forms.TextBox

    ''' <summary>
    ''' The base name must match the embedded resource name exactly. GetString returns Nothing for a
    ''' key it cannot find.
    ''' </summary>
    Private ResMan As New System.Resources.ResourceManager("MultimonCursorLock.Strings-eng", System.Reflection.Assembly.GetExecutingAssembly)
    ' widget states
    Private IsOpenProgramValid As Boolean = False
    ' Whether the path to program to be locked is valid, used to gray out creation of a shortcut
    Private IsLockProgramValid As Boolean = False
    ' Whether the arguments path to open the locked program is valid, used to gray out creation of a shortcut
    Private IsOpenProgramArgsValid As Boolean = False
    Private IsLogValid As Boolean = True
    Private IsShortcutLenExceeded As Boolean = False
    ' others
    ' Timer to reset the mode label when a mouse event hasn't occurred, with many radio buttons on a short window
    Private TimerFunc As System.Threading.TimerCallback = AddressOf ResetModeLabel
    ''' <summary>
    ''' An Infinite due time and period create the timer stopped. It fires only after Change is
    ''' called. The callback runs on a thread-pool thread, so any control it touches must be reached
    ''' through Invoke.
    ''' </summary>
    Private ModeResetTimer As System.Threading.Timer = New System.Threading.Timer(TimerFunc, Nothing, System.Threading.Timeout.Infinite, System.Threading.Timeout.Infinite)
    Private SelfTestTimerFunc As System.Threading.TimerCallback = AddressOf QuerySelfTest
    Private SelfTestTimer As System.Threading.Timer = New System.Threading.Timer(SelfTestTimerFunc, Nothing, System.Threading.Timeout.Infinite, System.Threading.Timeout.Infinite)
    Private SelfTestLockProc As Process
    ' Path to CursorLock itself
    ''' <summary>
    ''' Application.StartupPath has no trailing backslash, so the separator is added here. For
    ''' example, "C:\Tools" becomes "C:\Tools\CursorLock.exe".
    ''' </summary>
    Private LockingAppPath As String = Application.StartupPath & "\CursorLock.exe"
    ' declarations
    Public Declare Function PostThreadMessage Lib "user32" Alias "PostThreadMessageA" (ByVal idThread As Integer, ByVal Msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    Public Declare Function ClipCursor Lib "user32" Alias "ClipCursor" (ByVal lpRect As IntPtr) As Integer
    ''' <summary>
    ''' Unlike PostThreadMessage, this blocks until the target window has processed the message.
    ''' </summary>
    Public Declare Function SendMessage Lib "user32.dll" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    ''' <summary>
    ''' The field initializers above run before this body, so the timers exist before any control
    ''' does. The WithEvents controls stay Nothing until InitializeComponent returns.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components is Nothing when the designer added no container-owned components. When
        ' disposing is False, the call comes from finalization and managed objects must not be
        ' touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This runs whether or not components was disposed.
        MyBase.Dispose(disposing)
    End Sub
End Class
