' Stand-in for the Windows shell's WScript.Shell, which the Create*Shortcut methods of frmSetup
' reach through CreateObject("WScript.Shell"); Mono's CreateObject finds this class by its full
' name among the assemblies beside the program. Save writes the shortcut as plain Name=value lines.
Public Class Shell
    Public Function CreateShortcut(ByVal path As String) As Shortcut
        Return New Shortcut(path)
    End Function
End Class

Public Class Shortcut
    Private ReadOnly FilePath As String
    Public Property Arguments As String
    Public Property TargetPath As String
    Public Property IconLocation As String
    Public Property Description As String
    Public Property WorkingDirectory As String

    Friend Sub New(ByVal path As String)
        FilePath = path
    End Sub

    Public Sub Save()
        IO.File.WriteAllLines(FilePath, {"Arguments=" & Arguments, "TargetPath=" & TargetPath,
            "IconLocation=" & IconLocation, "Description=" & Description, "WorkingDirectory=" & WorkingDirectory})
    End Sub
End Class
