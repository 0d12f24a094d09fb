Partial Public Class frmSetup
    Inherits System.Windows.Forms.Form

    Friend WithEvents chkOpenProgramArgs As System.Windows.Forms.CheckBox
    Friend WithEvents cmdOpenProgram As System.Windows.Forms.Button
    Friend WithEvents chkOpenProgram As System.Windows.Forms.CheckBox
    Friend WithEvents udPollRate As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkForceLock As System.Windows.Forms.CheckBox
    Friend WithEvents chkPollRate As System.Windows.Forms.CheckBox
    Friend WithEvents cmdLog As System.Windows.Forms.Button
    Friend WithEvents chkLog As System.Windows.Forms.CheckBox
    Friend WithEvents txtLog As System.Windows.Forms.TextBox
    Friend WithEvents optModeUser As System.Windows.Forms.RadioButton
    Friend WithEvents optModeProgram As System.Windows.Forms.RadioButton
    Friend WithEvents optModeUnlock As System.Windows.Forms.RadioButton
    Friend WithEvents cmbLockRegion As System.Windows.Forms.ComboBox
    Friend WithEvents fraStandard As System.Windows.Forms.GroupBox
    Friend WithEvents chkLockRegion As System.Windows.Forms.CheckBox
    Friend WithEvents fraMode As System.Windows.Forms.GroupBox
    Friend WithEvents lblDefPollRate As System.Windows.Forms.Label
    Friend WithEvents cmbDefLockRegion As System.Windows.Forms.ComboBox
    Friend WithEvents lblDefLockRegion As System.Windows.Forms.Label
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents chkCycleLockModeHotkey As System.Windows.Forms.CheckBox
    Friend WithEvents chkHotkeysOff As System.Windows.Forms.CheckBox
    Friend WithEvents chkCloseAfterLock As System.Windows.Forms.CheckBox
    Friend WithEvents tabAbout As System.Windows.Forms.TabPage
    Friend WithEvents optModeUserStrict As System.Windows.Forms.RadioButton
    Friend WithEvents lblPVersion As System.Windows.Forms.Label
    Friend WithEvents lblSVersion As System.Windows.Forms.Label
    Friend WithEvents linkWebsite As System.Windows.Forms.LinkLabel
    Friend WithEvents linkUpdates As System.Windows.Forms.LinkLabel
    Friend WithEvents lblLVersion As System.Windows.Forms.Label
    Friend WithEvents logo As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents NullMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ProgramIcons As System.Windows.Forms.ImageList
    Friend WithEvents UserIcons As System.Windows.Forms.ImageList
    Friend WithEvents UserStrictIcons As System.Windows.Forms.ImageList
    Friend WithEvents UnlockIcons As System.Windows.Forms.ImageList
    Friend WithEvents txtShortcut As System.Windows.Forms.TextBox
    Friend WithEvents cmdShortcut As System.Windows.Forms.Button
    Friend WithEvents cmdTestShortcut As System.Windows.Forms.Button
    Friend WithEvents chkSelfTest As System.Windows.Forms.CheckBox
    Friend WithEvents linkDonate As System.Windows.Forms.LinkLabel
    Friend WithEvents linkReadme As System.Windows.Forms.LinkLabel
End Class
