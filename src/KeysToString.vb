''' <summary>
''' Display names for the key that completes a hotkey, in upper case like the modifier names that
''' HotkeyTextBox.WndProc puts before them. A code with no name gives "".
''' </summary>
Module KeysToString
    Public Function KeycodeToKeyString(ByVal keyCode As Integer) As String
        Select Case keyCode
            Case Keys.D0 To Keys.D9
                Return ChrW(keyCode)
            Case Keys.Return
                Return "RETURN"
        End Select
        If Not [Enum].IsDefined(GetType(Keys), keyCode) Then Return ""
        Return CType(keyCode, Keys).ToString.ToUpper
    End Function
End Module
