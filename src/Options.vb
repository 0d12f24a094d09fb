''' <summary>
''' All keys go through the ANSI entry points, so text outside the system code page cannot
''' round-trip, and the file is always looked up beside the executable.
''' </summary>
Module Options
    'cursorlock.ini Options name
    Public Const FName As String = "cursorlock.ini"

    'Functions to work with ini file

    'File read
    Private Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, _
 ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, _
 ByVal nSize As Int32, ByVal lpFileName As String) As Int32
    Private Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, _
    ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Int32
    'Get Int function reads a value directly from an ini file
    'but unlike Get String will return a signed integer value
    'succeed or fail.
    Private Declare Function GetPrivateProfileInt Lib "kernel32" Alias _
       "GetPrivateProfileIntA" (ByVal lpApplicationName$, _
       ByVal lpKeyName$, ByVal nDefault As Int32, ByVal lpFileName$) As Int32
    'Returns section names
    Private Declare Function GetPrivateProfileSectionNames Lib "kernel32.dll" Alias _
   "GetPrivateProfileSectionNamesA" (ByVal lpszReturnBuffer _
   As String, ByVal nSize As Int32, ByVal lpFileName As String) As Int32
    'Returns the contents of all lines in a section of an *.ini file
    'IN function
    Private Declare Function GetPrivateProfileSection Lib "kernel32" _
  Alias "GetPrivateProfileSectionA" ( _
   ByVal lpAppName As String, _
   ByVal lpReturnedString As String, _
   ByVal nSize As Int32, _
   ByVal lpFileName As String) As Int32

    'Writes a section to an *.ini file
    'OUT function
    Private Declare Function WritePrivateProfileSection Lib "kernel32" _
  Alias "WritePrivateProfileSectionA" ( _
   ByVal lpAppName As String, _
   ByVal lpString As String, _
   ByVal lpFileName As String) As Int32

    ''' <summary>
    ''' This function is used for getting section names from ini file.
    ''' </summary>
    ''' <returns>array of section names</returns>
    Public Function GetIniSections() As String()
        ' The API writes into this string in place, so it must already hold 255 characters.
        ' Section names beyond that total are cut off.
        Dim IniSectBuff As String = New String(ControlChars.NullChar, 255)
        Dim IniSectLen As Integer = Len(IniSectBuff)
        Dim IniSectLenOut As Short
        Dim SectName() As String
        ' Search for ini file in the same folder that the *.exe file
        '(using relative path)
        Dim IniFileName As String = Application.StartupPath & "\" & FName
        ' Use GetPrivateProfileSectionNames to get the ini file section information
        IniSectLenOut = GetPrivateProfileSectionNames(IniSectBuff, IniSectLen, _
         IniFileName)
        ' Parse the information.
        IniSectBuff = Left(IniSectBuff, IniSectLenOut)
        ' The names come back as "a" NUL "b" NUL, so Split gives {"a","b",""}, and the trailing
        ' empty entry is dropped next.
        SectName = Split(IniSectBuff, ControlChars.NullChar)
        ' With no sections Split returns {""}, so this leaves an empty array rather than one blank
        ' name.
        ReDim Preserve SectName(0 To UBound(SectName) - 1)
        Return SectName
    End Function

    ''' <summary>
    ''' This function is used for reading corresponding key value from section
    ''' </summary>
    ''' <returns>key's string value</returns>
    <DebuggerStepThrough()>
    Public Function ReadCfg(ByRef strSection As String, _
                       ByRef strKey As String, Optional ByRef DefaultVal As String = "") As String
        Dim strBuffer As String
        Dim ProfLen As Int32
        ProfLen = 255
        strBuffer = Space(255)
        'Search for ini file in the same folder that the *.exe file
        '(using relative path)
        Dim IniFileName As String = Application.StartupPath & "\" & FName
        ' The value is read into a 255-character buffer, so at most 254 characters come back.
        GetPrivateProfileString(strSection, _
              strKey, DefaultVal, strBuffer, ProfLen, IniFileName)
        ' The API leaves a NUL after the text and the rest of the buffer as spaces. Trim removes
        ' the spaces and Replace removes the NUL.
        strBuffer = Trim(strBuffer)
        strBuffer = Replace(strBuffer, ControlChars.NullChar, "")
        ' An empty stored value such as "Key=" also falls back to DefaultVal here.
        If Len(strBuffer) = 0 Then strBuffer = DefaultVal
        ReadCfg = strBuffer
    End Function
    <DebuggerStepThrough()>
    Public Function ReadCfgFloat(ByRef strSection As String, _
                       ByRef strKey As String, Optional ByRef DefaultVal As Double = 0, Optional ByRef Min As Double = Double.MinValue, Optional ByRef Max As Double = Double.MaxValue) As Double
        Dim strBuffer As String
        Dim ProfLen As Int32
        Dim OutputVal As Double
        ProfLen = 255
        strBuffer = Space(255)
        'Search for ini file in the same folder that the *.exe file
        '(using relative path)
        Dim IniFileName As String = Application.StartupPath & "\" & FName
        ' DefaultVal is turned into text here with Str, which like Val always uses ".", so a
        ' missing key gives its text form, which Val then parses back.
        GetPrivateProfileString(strSection, _
              strKey, Str(DefaultVal), strBuffer, ProfLen, IniFileName)
        strBuffer = Trim(strBuffer)
        strBuffer = Replace(strBuffer, ControlChars.NullChar, "")
        ' Val reads only the leading number and always uses "." as the decimal point. For example
        ' "1.5x" gives 1.5 and "abc" gives 0.
        OutputVal = Val(strBuffer)
        ' IsNothing is never true for a numeric argument, so both limits always apply. A limit
        ' that is not passed is the type's own, which lets every value through.
        If OutputVal < Min And Not IsNothing(Min) Then OutputVal = DefaultVal
        If OutputVal > Max And Not IsNothing(Max) Then OutputVal = DefaultVal
        ReadCfgFloat = OutputVal
    End Function

    ''' <summary>
    ''' This function is used for reading integer key value from section
    ''' </summary>
    ''' <returns>key's integer value</returns>
    <DebuggerStepThrough()>
    Public Function ReadCfgInt(ByVal strSection As String,
                          ByVal strKey As String, Optional ByRef DefaultVal As Int16 = 0, Optional ByRef Min As Int16 = Int16.MinValue, Optional ByRef Max As Int16 = Int16.MaxValue) As Int16
        Dim intOutput As Int32

        'If the input value is an empty string then set a default integer value
        'as DefaultVal
        If Len(DefaultVal) = 0 Then DefaultVal = 5

        'Search for ini file in the same folder that the *.exe file
        '(using relative path)
        Dim IniFileName As String = Application.StartupPath & "\" & FName

        ' Text that is not a number reads as 0, which the limits below may then replace with
        ' DefaultVal.
        intOutput = GetPrivateProfileInt(strSection, _
                       strKey, DefaultVal, IniFileName)
        ' The same limit rule as in ReadCfgFloat applies, so a number too large for Int16 also
        ' becomes DefaultVal.
        If intOutput < Min And Not IsNothing(Min) Then intOutput = DefaultVal
        If intOutput > Max And Not IsNothing(Max) Then intOutput = DefaultVal
        ReadCfgInt = intOutput
    End Function

    <DebuggerStepThrough()>
    Public Function ReadCfgLng(ByVal strSection As String,
                               ByVal strKey As String, Optional ByRef DefaultVal As Int32 = 0, Optional ByRef Min As Int32 = Int32.MinValue, Optional ByRef Max As Int32 = Int32.MaxValue) As Int32
        Dim intOutput As Int32
        'If the input value is an empty string then set a default integer value
        'as DefaultVal
        If Len(DefaultVal) = 0 Then DefaultVal = 1

        'Search for ini file in the same folder that the *.exe file
        '(using relative path)
        Dim IniFileName As String = Application.StartupPath & "\" & FName

        intOutput = GetPrivateProfileInt(strSection, _
                       strKey, DefaultVal, IniFileName)
        If intOutput < Min And Not IsNothing(Min) Then intOutput = DefaultVal
        If intOutput > Max And Not IsNothing(Max) Then intOutput = DefaultVal
        ReadCfgLng = intOutput
    End Function
    <DebuggerStepThrough()>
    Public Function ReadCfgDbl(ByVal strSection As String,
                               ByVal strKey As String, Optional ByRef DefaultVal As Double = 0, Optional ByRef Min As Double = Double.MinValue, Optional ByRef Max As Double = Double.MaxValue) As Double
        Dim OutputVal As Double
        'If the input value is an empty string then set a default integer value
        'as DefaultVal
        If Len(DefaultVal) = 0 Then DefaultVal = 1

        ' ReadCfgFloat finds the ini file beside the exe.
        OutputVal = ReadCfgFloat(strSection, strKey, DefaultVal)
        If OutputVal < Min And Not IsNothing(Min) Then OutputVal = DefaultVal
        If OutputVal > Max And Not IsNothing(Max) Then OutputVal = DefaultVal
        ReadCfgDbl = OutputVal
    End Function
    <DebuggerStepThrough()>
    Public Function ReadCfgByte(ByRef strSection As String, _
                       ByRef strKey As String) As Byte
        'Search for ini file in the same folder that the *.exe file
        '(using relative path)
        Dim IniFileName As String = Application.StartupPath & "\" & FName
        ' A missing key yields 255, so callers cannot tell it apart from a stored 255. A number
        ' that is no byte yields 255 too.
        Dim intOutput As Int32 = GetPrivateProfileInt(strSection, strKey, 255, IniFileName)
        If intOutput < 0 Or intOutput > 255 Then intOutput = 255
        Return intOutput
    End Function
    <DebuggerStepThrough()>
    Public Function ReadCfgBool(ByRef strSection As String, _
                       ByRef strKey As String, Optional ByRef DefaultVal As Boolean = False) As Boolean
        'Search for ini file in the same folder that the *.exe file
        '(using relative path)
        Dim IniFileName As String = Application.StartupPath & "\" & FName
        ' Any nonzero number reads as True. Words such as "true" or "on" are not numbers and read
        ' as False. A True default is passed as -1.
        Return CBool(GetPrivateProfileInt(strSection, strKey, DefaultVal, IniFileName))
    End Function
    ''' <summary>
    ''' This function is used for write corresponding key value to section.
    ''' </summary>
    ''' <param name="strValue">values to write</param>
    <DebuggerStepThrough()>
    Public Sub WriteCfg(ByRef strSection As String, _
                           ByRef strKey As String, ByRef strValue As String)
        'Search for ini file in the same folder that the *.exe file
        '(using relative path)
        Dim IniFileName As String = Application.StartupPath & "\" & FName
        ' The return value is ignored, so a failed write goes unnoticed.
        WritePrivateProfileString(strSection, _
               strKey, strValue, IniFileName)
    End Sub

    ''' <summary>
    ''' This function is used for reading entire section from ini file
    ''' </summary>
    ''' <returns>section content </returns>
    <DebuggerStepThrough()>
    Public Function ReadCfgSection(ByVal strSection As String) As String
        Dim strRtnGetSectionBuffer As String
        Dim intRtnGetSectionBufferSize As Int32
        Dim IniFileName As String
        ' The section comes back as key=value entries, each ending in NUL. The 32767-character
        ' buffer limits how much is returned.
        strRtnGetSectionBuffer = Space(32767)
        intRtnGetSectionBufferSize = 32767

        'Search for ini file in the same folder that the *.exe file
        '(using relative path)
        IniFileName = Application.StartupPath & "\" & FName

        GetPrivateProfileSection(strSection, _
         strRtnGetSectionBuffer, intRtnGetSectionBufferSize, IniFileName)
        ' Trim removes only spaces, so the NUL separators stay and callers must split on
        ' ControlChars.NullChar.
        strRtnGetSectionBuffer = Trim(strRtnGetSectionBuffer)
        Return strRtnGetSectionBuffer
    End Function

    ''' <summary>
    ''' This function is used for writing entire section to ini file
    ''' </summary>
    <DebuggerStepThrough()>
    Public Sub WriteCfgSection(ByVal strSection As String,
                               ByVal strValue As String)
        Dim IniFileName As String
        'Search for ini file in the same folder that the *.exe file
        '(using relative path)
        IniFileName = Application.StartupPath & "\" & FName
        ' strValue replaces the whole section. It must be key=value entries separated by NUL
        ' characters and end with a double NUL.
        WritePrivateProfileSection(strSection, strValue,
                                                        IniFileName)
    End Sub

End Module
