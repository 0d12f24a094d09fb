Imports System.Reflection
Imports System.Runtime.InteropServices
Imports MultimonCursorLock

''' <summary>
''' Starts and ends each test without the cursorlock.ini that Options keeps beside the program.
''' The test host runs from the SDK's folder; its first argument is pointed at this folder, where
''' the stand-ins are, so that Application.StartupPath is the program's folder as in a real start.
''' </summary>
Public MustInherit Class SetupTest
    Implements IDisposable

    <DllImport("__Internal")>
    Private Shared Function mono_runtime_set_main_args(ByVal argc As Integer, ByVal argv As String()) As Integer
    End Function

    Shared Sub New()
        mono_runtime_set_main_args(1, {IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "testhost.exe")})
    End Sub

    Protected ReadOnly IniPath As String = IO.Path.Combine(Application.StartupPath, "cursorlock.ini")
    ''' <summary>A new, empty folder for the files a test makes.</summary>
    Protected ReadOnly Folder As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid.ToString)).FullName
    Private ReadOnly Shown As New List(Of Form)

    Protected Sub New()
        IO.File.Delete(IniPath)
    End Sub

    ''' <summary>
    ''' The setup window as the program starts it, with no warning shown. It is hidden, never
    ''' closed, at the end: closing runs End, which would end the test host.
    ''' </summary>
    Protected Function ShowSetup() As frmSetup
        Dim Setup As New frmSetup
        Assert.Empty(Accepting(AddressOf Setup.Show))
        Shown.Add(Setup)
        Return Setup
    End Function

    ''' <summary>
    ''' Runs action, accepting each message box and file dialog it opens as Enter would, and
    ''' returns the message boxes' texts and the file dialogs' titles.
    ''' </summary>
    Protected Function Accepting(ByVal action As Action) As List(Of String)
        Dim Seen As New List(Of String)
        Dim Ticker As New Timer With {.Interval = 100}
        AddHandler Ticker.Tick, Sub()
                                    For Each Dialog In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal).ToList()
                                        Dim Message = Dialog.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                        Seen.Add(If(Message Is Nothing, Dialog.Text, CStr(Message.GetValue(Dialog))))
                                        CType(Dialog.AcceptButton, Button).PerformClick()
                                    Next
                                End Sub
        Ticker.Start()
        action()
        Ticker.Dispose()
        Return Seen
    End Function

    ''' <summary>Calls a control's protected On... method, as a mouse event would.</summary>
    Protected Shared Sub Raise(ByVal target As Control, ByVal method As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {e})
    End Sub

    ''' <summary>Hands a box the keyboard message that a key press would.</summary>
    Protected Shared Sub Send(ByVal box As TextBox, ByVal msg As Integer, ByVal key As Keys)
        GetType(TextBox).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box, {Message.Create(box.Handle, msg, New IntPtr(key), IntPtr.Zero)})
    End Sub

    ''' <summary>Lets the window handle its messages until condition holds, for at most ten seconds.</summary>
    Protected Shared Function WaitFor(ByVal condition As Func(Of Boolean)) As Boolean
        Dim Deadline = Now.AddSeconds(10)
        Do Until condition() OrElse Now > Deadline
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return condition()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Shown.ForEach(Sub(f) f.Hide())
        IO.File.Delete(IniPath)
        IO.Directory.Delete(Folder, True)
    End Sub
End Class
