Partial Public NotInheritable Class MainForm2
    Inherits System.Windows.Forms.Form

    ' InitializeComponent stores each control through its Arrange call, which also wires the
    ' control's handler, and the rest of the form reads it back through the matching Read or Get
    ' call.

    Private Shared Sub ArrangePanel(form As MainForm2, control As Panel)
        form.HeaderPanel = control
    End Sub

    Private Shared Function GetDesignerState(form As MainForm2) As Panel
        Return form.HeaderPanel
    End Function

    Private Shared Sub ArrangeLabelTop(form As MainForm2, control As Label)
        form.TitleLabel = control
    End Sub

    Private Shared Function ReadNameText(form As MainForm2) As Label
        Return form.TitleLabel
    End Function

    Private Shared Sub ArrangeLabelLeft(form As MainForm2, control As Label)
        form.SubtitleLabel = control
    End Sub

    Private Shared Function ReadDetailText(form As MainForm2) As Label
        Return form.SubtitleLabel
    End Function

    Private Shared Sub ArrangeLabelRight(form As MainForm2, control As Label)
        form.StatusLabel = control
    End Sub

    Private Shared Function ReadMessageText(form As MainForm2) As Label
        Return form.StatusLabel
    End Function

    Private Shared Sub ArrangeLabelBottom(form As MainForm2, control As Label)
        form.ValueLabel = control
    End Sub

    Private Shared Function ReadStatusText(form As MainForm2) As Label
        Return form.ValueLabel
    End Function

    Private Shared Sub ArrangeLabelCenter(form As MainForm2, control As Label)
        form.DetailLabel = control
    End Sub

    Private Shared Function ReadNoteText(form As MainForm2) As Label
        Return form.DetailLabel
    End Function

    Private Shared Sub ArrangePanelRight(form As MainForm2, control As Panel)
        form.TabPanel = control
    End Sub

    Private Shared Function ReadListHeaderText(form As MainForm2) As Panel
        Return form.TabPanel
    End Function

    Private Shared Sub ArrangeSectionPanel(form As MainForm2, control As TabControl)
        form.Controller = control
    End Sub

    Private Shared Function GetSourceNameA(form As MainForm2) As TabControl
        Return form.Controller
    End Function

    Private Shared Sub ArrangeTabPage(form As MainForm2, control As TabPage)
        form.GeneralTab = control
    End Sub

    Private Shared Function GetSourceNameB(form As MainForm2) As TabPage
        Return form.GeneralTab
    End Function

    Private Shared Sub ArrangePanelFill(form As MainForm2, control As Panel)
        form._leftPanel = control
    End Sub

    Private Shared Function ReadSelectedIndex(form As MainForm2) As Panel
        Return form._leftPanel
    End Function

    Private Shared Sub ArrangeGroupBox(form As MainForm2, control As GroupBox)
        form._leftGroup = control
    End Sub

    Private Shared Function ReadSelectedText(form As MainForm2) As GroupBox
        Return form._leftGroup
    End Function

    Private Shared Sub ArrangeLabelHeader(form As MainForm2, control As Label)
        form.HintLabel = control
    End Sub

    Private Shared Function ReadSortValue(form As MainForm2) As Label
        Return form.HintLabel
    End Function

    Private Shared Sub ArrangeLabelFooter(form As MainForm2, control As Label)
        form.ErrorLabel = control
    End Sub

    Private Shared Function ReadFilterValue(form As MainForm2) As Label
        Return form.ErrorLabel
    End Function

    Private Shared Sub ArrangeLabelSide(form As MainForm2, control As Label)
        form.CountLabel = control
    End Sub

    Private Shared Function ReadThresholdValue(form As MainForm2) As Label
        Return form.CountLabel
    End Function

    Private Shared Sub ArrangeLabelStart(form As MainForm2, control As Label)
        form._percentLabel = control
    End Sub

    Private Shared Function ReadLimitValue(form As MainForm2) As Label
        Return form._percentLabel
    End Function

    Private Shared Sub ArrangeButtonPrimary(form As MainForm2, control As Button)
        form.BackButton = control
    End Sub

    Private Shared Function ReadDetailRow(form As MainForm2) As Button
        Return form.BackButton
    End Function

    Private Shared Sub ArrangeButtonSecondary(form As MainForm2, control As Button)
        form._addLeftButton = control
    End Sub

    Private Shared Function ReadFooterRow(form As MainForm2) As Button
        Return form._addLeftButton
    End Function

    Private Shared Sub ArrangeButtonTertiary(form As MainForm2, control As Button)
        form.NextButton = control
    End Sub

    Private Shared Function ReadSummaryRow(form As MainForm2) As Button
        Return form.NextButton
    End Function

    Private Shared Sub ArrangeButtonQuaternary(form As MainForm2, control As Button)
        form._removeLeftButton = control
        AddHandler control.Click, AddressOf form.SaveSelectedEntries
    End Sub

    Private Shared Function ReadHeaderRow(form As MainForm2) As Button
        Return form._removeLeftButton
    End Function

    Private Shared Sub ArrangeButtonQuinary(form As MainForm2, control As Button)
        form._moveUpLeftButton = control
    End Sub

    Private Shared Function ReadSecondaryLabel(form As MainForm2) As Button
        Return form._moveUpLeftButton
    End Function

    Private Shared Sub ArrangeButtonSenary(form As MainForm2, control As Button)
        form._moveDownLeftButton = control
    End Sub

    Private Shared Function ReadPrimaryLabel(form As MainForm2) As Button
        Return form._moveDownLeftButton
    End Function

    Private Shared Sub ArrangeLabelInner(form As MainForm2, control As Label)
        form.TotalLabel = control
    End Sub

    Private Shared Function ReadFontName(form As MainForm2) As Label
        Return form.TotalLabel
    End Function

    Private Shared Sub ArrangeButtonInner(form As MainForm2, control As Button)
        form._runButton = control
        AddHandler control.Click, AddressOf form.StartRefresh
    End Sub

    Private Shared Function ReadColumnValue(form As MainForm2) As Button
        Return form._runButton
    End Function

    Private Shared Sub ArrangeListViewInner(form As MainForm2, control As ListView)
        form._leftList = control
        AddHandler control.MouseDown, AddressOf form.SecondaryList_MouseDown
    End Sub

    Private Shared Function ReadToolTipText(form As MainForm2) As ListView
        Return form._leftList
    End Function

    Private Shared Sub ArrangeTabPageInner(form As MainForm2, control As TabPage)
        form.AdvancedTab = control
    End Sub

    Private Shared Function GetSourceNameC(form As MainForm2) As TabPage
        Return form.AdvancedTab
    End Function

    Private Shared Sub ArrangePanelInner(form As MainForm2, control As Panel)
        form._middlePanel = control
    End Sub

    Private Shared Function ReadCaptionText(form As MainForm2) As Panel
        Return form._middlePanel
    End Function

    Private Shared Sub ArrangeGroupBoxInner(form As MainForm2, control As GroupBox)
        form._middleGroup = control
    End Sub

    Private Shared Function ReadTooltipValue(form As MainForm2) As GroupBox
        Return form._middleGroup
    End Function

    Private Shared Sub ArrangeButtonOuter(form As MainForm2, control As Button)
        form._browseButton = control
        AddHandler control.Click, AddressOf form.ShowEntryDetails
    End Sub

    Private Shared Function ReadAnchorValue(form As MainForm2) As Button
        Return form._browseButton
    End Function

    Private Shared Sub ArrangeButtonEdge(form As MainForm2, control As Button)
        form._addMiddleButton = control
        AddHandler control.Click, AddressOf form.ReloadEntryList
    End Sub

    Private Shared Function ReadTabValue(form As MainForm2) As Button
        Return form._addMiddleButton
    End Function

    Private Shared Sub ArrangeButtonCorner(form As MainForm2, control As Button)
        form._configureButton = control
        AddHandler control.Click, AddressOf form.ProcessEntryUpdates
    End Sub

    Private Shared Function ReadDockValue(form As MainForm2) As Button
        Return form._configureButton
    End Function

    Private Shared Sub ArrangeButtonBase(form As MainForm2, control As Button)
        form._removeMiddleButton = control
        AddHandler control.Click, AddressOf form.RefreshSelectionState
    End Sub

    Private Shared Function ReadShadowValue(form As MainForm2) As Button
        Return form._removeMiddleButton
    End Function

    Private Shared Sub ArrangeButtonLower(form As MainForm2, control As Button)
        form._moveUpMiddleButton = control
        AddHandler control.Click, AddressOf form.ToggleEntryStatus
    End Sub

    Private Shared Function ReadBorderValue(form As MainForm2) As Button
        Return form._moveUpMiddleButton
    End Function

    Private Shared Sub ArrangeButtonUpper(form As MainForm2, control As Button)
        form._moveDownMiddleButton = control
        AddHandler control.Click, AddressOf form.ApplyEntryChanges
    End Sub

    Private Shared Function ReadPaddingValue(form As MainForm2) As Button
        Return form._moveDownMiddleButton
    End Function

    Private Shared Sub ArrangeButtonMiddle(form As MainForm2, control As Button)
        form._stopButton = control
        AddHandler control.Click, AddressOf form.StopWorkerThreads
    End Sub

    Private Shared Function ReadMarginValue(form As MainForm2) As Button
        Return form._stopButton
    End Function

    Private Shared Sub ArrangeListViewOuter(form As MainForm2, control As ListView)
        form._middleList = control
        AddHandler control.MouseDown, AddressOf form.QuoteList_MouseDown
    End Sub

    Private Shared Function ReadListItems(form As MainForm2) As ListView
        Return form._middleList
    End Function

    Private Shared Sub ArrangeTabPageOuter(form As MainForm2, control As TabPage)
        form.LogTab = control
    End Sub

    Private Shared Function GetSourceNameD(form As MainForm2) As TabPage
        Return form.LogTab
    End Function

    Private Shared Sub ArrangePanelOuter(form As MainForm2, control As Panel)
        form._optionsPanel = control
    End Sub

    Private Shared Function GetSourceNameE(form As MainForm2) As Panel
        Return form._optionsPanel
    End Function

    Private Shared Sub ArrangeGroupBoxOuter(form As MainForm2, control As GroupBox)
        form.OptionsGroup = control
    End Sub

    Private Shared Function GetSourceNameF(form As MainForm2) As GroupBox
        Return form.OptionsGroup
    End Function

    Private Shared Sub ArrangeCheckBox(form As MainForm2, control As CheckBox)
        form.ApplyCheck = control
        AddHandler control.Click, AddressOf form.BuildReportText
    End Sub

    Private Shared Function ReadSourcePath(form As MainForm2) As CheckBox
        Return form.ApplyCheck
    End Function

    Private Shared Sub ArrangeComboBox(form As MainForm2, control As ComboBox)
        form.SourceCombo = control
        AddHandler control.SelectionChangeCommitted, AddressOf form.RunTimedCheck
    End Sub

    Private Shared Function ReadFileName(form As MainForm2) As ComboBox
        Return form.SourceCombo
    End Function

    Private Shared Sub ArrangeLabelTimer(form As MainForm2, control As Label)
        form.SourceLabel = control
    End Sub

    Private Shared Function GetDesignerResourceA(form As MainForm2) As Label
        Return form.SourceLabel
    End Function

    Private Shared Sub ArrangeButtonTimer(form As MainForm2, control As Button)
        form.ResetButton = control
        AddHandler control.Click, AddressOf form.RunStartupSequence
    End Sub

    Private Shared Function GetDesignerResourceB(form As MainForm2) As Button
        Return form.ResetButton
    End Function

    Private Shared Sub ArrangeComboBoxInner(form As MainForm2, control As ComboBox)
        form.ModeCombo = control
        AddHandler control.SelectionChangeCommitted, AddressOf form.ManageWorkerThreads
    End Sub

    Private Shared Function ReadFooterText(form As MainForm2) As ComboBox
        Return form.ModeCombo
    End Function

    Private Shared Sub ArrangeLabelEdge(form As MainForm2, control As Label)
        form.ModeLabel = control
    End Sub

    Private Shared Function GetDesignerResourceC(form As MainForm2) As Label
        Return form.ModeLabel
    End Function

    Private Shared Sub ArrangeComboBoxOuter(form As MainForm2, control As ComboBox)
        form.TargetCombo = control
        AddHandler control.SelectionChangeCommitted, AddressOf form.RunTimedRefresh
    End Sub

    Private Shared Function ReadTargetPath(form As MainForm2) As ComboBox
        Return form.TargetCombo
    End Function

    Private Shared Sub ArrangeLabelCorner(form As MainForm2, control As Label)
        form.TargetLabel = control
    End Sub

    Private Shared Function GetDesignerResourceD(form As MainForm2) As Label
        Return form.TargetLabel
    End Function

    Private Shared Sub ArrangeCheckBoxOuter(form As MainForm2, control As CheckBox)
        form.VerboseCheck = control
        AddHandler control.Click, AddressOf form.SaveWindowSize
    End Sub

    Private Shared Function ReadHeaderText(form As MainForm2) As CheckBox
        Return form.VerboseCheck
    End Function

    Private Shared Sub ArrangeCheckBoxInner(form As MainForm2, control As CheckBox)
        form.EnableCheck = control
        AddHandler control.Click, AddressOf form.ExportEntriesToFile
    End Sub

    Private Shared Function ReadStatusLabel(form As MainForm2) As CheckBox
        Return form.EnableCheck
    End Function

    Private Shared Sub ArrangeTimerOuter(form As MainForm2, control As System.Windows.Forms.Timer)
        form.RefreshTimer = control
        AddHandler control.Tick, AddressOf form.OnRefresh
    End Sub

    Private Shared Function ReadIntervalText(form As MainForm2) As System.Windows.Forms.Timer
        Return form.RefreshTimer
    End Function

    Private Shared Sub ArrangeTimerInner(form As MainForm2, control As System.Windows.Forms.Timer)
        form.PollTimer = control
        AddHandler control.Tick, AddressOf form.OnMonitorTick
    End Sub

    Private Shared Function ReadTimerTag(form As MainForm2) As System.Windows.Forms.Timer
        Return form.PollTimer
    End Function

    ''' <summary>
    ''' The watch list's refresh button, which MainForm clicks after it adds entries.
    ''' </summary>
    Friend ReadOnly Property btnRefresh As Button
        Get
            Return ReadMarginValue(Me)
        End Get
    End Property

    Private Sub DisposeForm(form As MainForm2, disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Runs on _monitorThread and hands ArrangeControls to this form's thread, as WireEvents and
    ''' AttachHandler do.
    ''' </summary>
    Private Sub InvokeWorker()
        InvokeOnControl(Me, New LayoutCallback(AddressOf ArrangeControls))
    End Sub

End Class
