Partial NotInheritable Class MainForm2
    Inherits System.Windows.Forms.Form

    Friend WithEvents HoldingsDetailsButton As System.Windows.Forms.Button
    Friend WithEvents HoldingsNoteButton As System.Windows.Forms.Button
    Friend WithEvents IndexPanel As System.Windows.Forms.Panel
    Friend WithEvents FifthIndexLabel As System.Windows.Forms.Label
    Friend WithEvents FourthIndexLabel As System.Windows.Forms.Label
    Friend WithEvents ThirdIndexLabel As System.Windows.Forms.Label
    Friend WithEvents SecondIndexLabel As System.Windows.Forms.Label
    Friend WithEvents FirstIndexLabel As System.Windows.Forms.Label
    Friend WithEvents TotalProfitLabel As System.Windows.Forms.Label
    Friend WithEvents TotalChangeLabel As System.Windows.Forms.Label
    Friend WithEvents TotalMarketValueLabel As System.Windows.Forms.Label
    Friend WithEvents TotalHoldingLabel As System.Windows.Forms.Label
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer
    Friend WithEvents Tabs As System.Windows.Forms.TabControl
    Friend WithEvents HoldingsTab As System.Windows.Forms.TabPage
    Friend WithEvents WatchListTab As System.Windows.Forms.TabPage
    Friend WithEvents SettingsTab As System.Windows.Forms.TabPage
    Friend WithEvents TabPanel As System.Windows.Forms.Panel
    Friend WithEvents SettingsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents AlwaysOnTopCheck As System.Windows.Forms.CheckBox
    Friend WithEvents RememberPositionCheck As System.Windows.Forms.CheckBox
    Friend WithEvents FontSizeLabel As System.Windows.Forms.Label
    Friend WithEvents FontSizeCombo As System.Windows.Forms.ComboBox
    Friend WithEvents IndexIntervalCombo As System.Windows.Forms.ComboBox
    Friend WithEvents IndexIntervalLabel As System.Windows.Forms.Label
    Friend WithEvents ResetButton As System.Windows.Forms.Button
    Friend WithEvents RefreshIntervalCombo As System.Windows.Forms.ComboBox
    Friend WithEvents RefreshIntervalLabel As System.Windows.Forms.Label
    Friend WithEvents IndexTimer As System.Windows.Forms.Timer
    Friend WithEvents RememberColumnsCheck As System.Windows.Forms.CheckBox
End Class
