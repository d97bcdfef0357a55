Partial NotInheritable Class MainForm2
    Inherits System.Windows.Forms.Form

    Friend WithEvents BackButton As System.Windows.Forms.Button
    Friend WithEvents NextButton As System.Windows.Forms.Button
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents SubtitleLabel As System.Windows.Forms.Label
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents ValueLabel As System.Windows.Forms.Label
    Friend WithEvents DetailLabel As System.Windows.Forms.Label
    Friend WithEvents FooterPanel As System.Windows.Forms.Panel
    Friend WithEvents HintLabel As System.Windows.Forms.Label
    Friend WithEvents ErrorLabel As System.Windows.Forms.Label
    Friend WithEvents CountLabel As System.Windows.Forms.Label
    Friend WithEvents TotalLabel As System.Windows.Forms.Label
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer
    Friend WithEvents Controller As System.Windows.Forms.TabControl
    Friend WithEvents GeneralTab As System.Windows.Forms.TabPage
    Friend WithEvents AdvancedTab As System.Windows.Forms.TabPage
    Friend WithEvents LogTab As System.Windows.Forms.TabPage
    Friend WithEvents TabPanel As System.Windows.Forms.Panel
    Friend WithEvents OptionsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents EnableCheck As System.Windows.Forms.CheckBox
    Friend WithEvents VerboseCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ModeLabel As System.Windows.Forms.Label
    Friend WithEvents ModeCombo As System.Windows.Forms.ComboBox
    Friend WithEvents SourceCombo As System.Windows.Forms.ComboBox
    Friend WithEvents SourceLabel As System.Windows.Forms.Label
    Friend WithEvents ResetButton As System.Windows.Forms.Button
    Friend WithEvents TargetCombo As System.Windows.Forms.ComboBox
    Friend WithEvents TargetLabel As System.Windows.Forms.Label
    Friend WithEvents PollTimer As System.Windows.Forms.Timer
    Friend WithEvents ApplyCheck As System.Windows.Forms.CheckBox
End Class
