Imports MultimonCursorLock

Public Class StartTests
    Inherits SetupTest

    <Fact>
    Public Sub StartShowsCaptionsAndSavedDefaults()
        ' The defaults are written before the form opens, so startup must load them into both the
        ' Defaults tab and the matching Shortcut tab controls.
        Options.WriteCfg("Defaults", "PollRate", "350")
        Options.WriteCfg("Defaults", "LockRegion", "2")
        Options.WriteCfg("Defaults", "Logging", "1")
        Options.WriteCfg("Defaults", "LogFile", "run.log")
        Options.WriteCfg("Defaults", "ForceLock", "0")

        Dim Setup = ShowSetup()

        Assert.Equal({"Shortcut", "Hotkeys", "Defaults", "About"}, Setup.Tabstrip.TabPages.Cast(Of TabPage).Select(Function(t) t.Text))
        Assert.Equal({"Mode", "Program Options", "Standard Options"}, {Setup.fraMode.Text, Setup.fraProgram.Text, Setup.fraStandard.Text})
        Assert.Equal("Program Mode", Setup.lblMode.Text)
        Assert.Equal(350D, Setup.udDefPollRate.Value)
        Assert.Equal(350D, Setup.udPollRate.Value)
        Assert.Equal(2, Setup.cmbDefLockRegion.SelectedIndex)
        Assert.Equal(2, Setup.cmbLockRegion.SelectedIndex)
        Assert.True(Setup.chkDefLog.Checked)
        Assert.Equal("run.log", Setup.txtDefLog.Text)
        Assert.False(Setup.chkDefForceLock.Checked)
    End Sub

    <Fact>
    Public Sub ValueWrittenReadsBackAndMissingOnesGiveTheDefault()
        ' ReadCfg returns the given fallback when either the key or the whole section is missing.
        Options.WriteCfg("Defaults", "LogFile", "my log.txt")

        Assert.Equal("my log.txt", Options.ReadCfg("Defaults", "LogFile", "log.txt"))
        Assert.Equal("log.txt", Options.ReadCfg("Defaults", "Missing", "log.txt"))
        Assert.Equal("log.txt", Options.ReadCfg("Nowhere", "LogFile", "log.txt"))
        ' A 300-character value reads back as 254 characters, so ReadCfg returns at most 254.
        Options.WriteCfg("Defaults", "LogFile", New String("a"c, 300))
        Assert.Equal(254, Options.ReadCfg("Defaults", "LogFile").Length)
    End Sub

    <Fact>
    Public Sub IntegersKeepTheirLimits()
        ' Read writes the raw text and reads it with fallback 1 and the range 0 to 2.
        Dim Read = Function(value As String)
                       Options.WriteCfg("Defaults", "LockRegion", value)
                       Return Options.ReadCfgInt("Defaults", "LockRegion", 1, 0, 2)
                   End Function

        Assert.Equal(2S, Read("2"))
        ' Leading digits are taken and trailing text is ignored, so "2 regions" gives 2, and text
        ' with no number gives 0. Values outside the range, such as 3 or -1, fall back to 1 rather
        ' than being clamped.
        Assert.Equal(2S, Read("2 regions"))
        Assert.Equal(0S, Read("none"))
        Assert.Equal(1S, Read("3"))
        Assert.Equal(1S, Read("-1"))
        Assert.Equal(1S, Options.ReadCfgInt("Defaults", "Missing", 1, 0, 2))
        Options.WriteCfg("Defaults", "PollRate", "350")
        ' Without limits, 350 is returned as written.
        Assert.Equal(350S, Options.ReadCfgInt("Defaults", "PollRate", 200))
        Assert.True(Options.ReadCfgBool("Defaults", "Missing", True))
        Options.WriteCfg("Defaults", "Logging", "0")
        Assert.False(Options.ReadCfgBool("Defaults", "Logging", True))
    End Sub

    <Fact>
    Public Sub FractionsReadWholeWithoutLimitsInAnyCulture()
        ' German culture uses a comma as the decimal separator. Reading "1.5" as 1.5 shows the
        ' parse does not follow the thread culture, and Finally restores the culture so later
        ' tests are unaffected.
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Options.WriteCfg("Defaults", "Ratio", "1.5")
            Assert.Equal(1.5, Options.ReadCfgFloat("Defaults", "Ratio"))
            Assert.Equal(1.5, Options.ReadCfgDbl("Defaults", "Ratio"))
            Assert.Equal(2.5, Options.ReadCfgFloat("Defaults", "Missing", 2.5))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Culture
        End Try
    End Sub

    <Fact>
    Public Sub SectionsAreListedReadAndWrittenWhole()
        ' The test expects the config to start empty.
        Assert.Empty(Options.GetIniSections())
        Options.WriteCfg("Defaults", "PollRate", "200")
        Options.WriteCfg("Hotkeys", "ToggleLockKey", "116")
        Options.WriteCfg("Hotkeys", "ToggleLockText", "F5")

        Assert.Equal({"Defaults", "Hotkeys"}, Options.GetIniSections())
        ' A section comes back as key=value entries, each ended by a null char, with one extra
        ' null char closing the list.
        Assert.Equal("ToggleLockKey=116" & vbNullChar & "ToggleLockText=F5" & vbNullChar & vbNullChar, Options.ReadCfgSection("Hotkeys"))

        ' WriteCfgSection replaces the whole section. ToggleLockText disappears, while the
        ' Defaults section is untouched.
        Options.WriteCfgSection("Hotkeys", "ToggleLockKey=117" & vbNullChar & vbNullChar)
        Assert.Equal("117", Options.ReadCfg("Hotkeys", "ToggleLockKey"))
        Assert.Equal("", Options.ReadCfg("Hotkeys", "ToggleLockText"))
        Assert.Equal("200", Options.ReadCfg("Defaults", "PollRate"))
    End Sub

    <Fact>
    Public Sub KeysHaveUpperCaseNames()
        ' Key names are upper case, digit keys give the digit itself, and code 255 gives an empty
        ' string.
        Assert.Equal({"A", "F1", "TAB", "RETURN", "5", ""}, {65, 112, 9, 13, 53, 255}.Select(AddressOf KeysToString.KeycodeToKeyString))
    End Sub
End Class
