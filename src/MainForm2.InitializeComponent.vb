Partial Public NotInheritable Class MainForm2
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm2))
        IndexPanel = New System.Windows.Forms.Panel()
        FifthIndexLabel = New System.Windows.Forms.Label()
        FourthIndexLabel = New System.Windows.Forms.Label()
        ThirdIndexLabel = New System.Windows.Forms.Label()
        SecondIndexLabel = New System.Windows.Forms.Label()
        FirstIndexLabel = New System.Windows.Forms.Label()
        TabPanel = New System.Windows.Forms.Panel()
        Tabs = New System.Windows.Forms.TabControl()
        HoldingsTab = New System.Windows.Forms.TabPage()
        _holdingsPanel = New System.Windows.Forms.Panel()
        _holdingsGroup = New System.Windows.Forms.GroupBox()
        TotalProfitLabel = New System.Windows.Forms.Label()
        TotalChangeLabel = New System.Windows.Forms.Label()
        TotalMarketValueLabel = New System.Windows.Forms.Label()
        _totalDifferenceLabel = New System.Windows.Forms.Label()
        HoldingsDetailsButton = New System.Windows.Forms.Button()
        _holdingsAddButton = New System.Windows.Forms.Button()
        HoldingsNoteButton = New System.Windows.Forms.Button()
        _holdingsDeleteButton = New System.Windows.Forms.Button()
        _holdingsStatusButton = New System.Windows.Forms.Button()
        _holdingsEditButton = New System.Windows.Forms.Button()
        TotalHoldingLabel = New System.Windows.Forms.Label()
        _holdingsRefreshButton = New System.Windows.Forms.Button()
        _holdingsList = New System.Windows.Forms.ListView()
        WatchListTab = New System.Windows.Forms.TabPage()
        _watchListPanel = New System.Windows.Forms.Panel()
        _watchListGroup = New System.Windows.Forms.GroupBox()
        _watchDetailsButton = New System.Windows.Forms.Button()
        _watchAddButton = New System.Windows.Forms.Button()
        _watchNoteButton = New System.Windows.Forms.Button()
        _watchEntryButton = New System.Windows.Forms.Button()
        _watchStatusButton = New System.Windows.Forms.Button()
        _watchEditButton = New System.Windows.Forms.Button()
        btnRefresh = New System.Windows.Forms.Button()
        _watchList = New System.Windows.Forms.ListView()
        SettingsTab = New System.Windows.Forms.TabPage()
        _settingsPanel = New System.Windows.Forms.Panel()
        SettingsGroup = New System.Windows.Forms.GroupBox()
        RememberColumnsCheck = New System.Windows.Forms.CheckBox()
        IndexIntervalCombo = New System.Windows.Forms.ComboBox()
        IndexIntervalLabel = New System.Windows.Forms.Label()
        ResetButton = New System.Windows.Forms.Button()
        FontSizeCombo = New System.Windows.Forms.ComboBox()
        FontSizeLabel = New System.Windows.Forms.Label()
        RefreshIntervalCombo = New System.Windows.Forms.ComboBox()
        RefreshIntervalLabel = New System.Windows.Forms.Label()
        RememberPositionCheck = New System.Windows.Forms.CheckBox()
        AlwaysOnTopCheck = New System.Windows.Forms.CheckBox()
        RefreshTimer = New System.Windows.Forms.Timer(Me._components)
        IndexTimer = New System.Windows.Forms.Timer(Me._components)
        IndexPanel.SuspendLayout()
        TabPanel.SuspendLayout()
        Tabs.SuspendLayout()
        HoldingsTab.SuspendLayout()
        _holdingsPanel.SuspendLayout()
        _holdingsGroup.SuspendLayout()
        WatchListTab.SuspendLayout()
        _watchListPanel.SuspendLayout()
        _watchListGroup.SuspendLayout()
        SettingsTab.SuspendLayout()
        _settingsPanel.SuspendLayout()
        SettingsGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'Header
        '
        IndexPanel.Controls.Add(FifthIndexLabel)
        IndexPanel.Controls.Add(FourthIndexLabel)
        IndexPanel.Controls.Add(ThirdIndexLabel)
        IndexPanel.Controls.Add(SecondIndexLabel)
        IndexPanel.Controls.Add(FirstIndexLabel)
        IndexPanel.Dock = System.Windows.Forms.DockStyle.Top
        IndexPanel.Location = New System.Drawing.Point(0, 0)
        IndexPanel.Name = StringTable.GetString(342389545)
        IndexPanel.Size = New System.Drawing.Size(1674, 40)
        IndexPanel.TabIndex = 2
        '
        FifthIndexLabel.AutoSize = True
        FifthIndexLabel.Location = New System.Drawing.Point(1046, 10)
        FifthIndexLabel.Name = StringTable.GetString(342389374)
        FifthIndexLabel.Size = New System.Drawing.Size(0, 20)
        FifthIndexLabel.TabIndex = 4
        '
        FourthIndexLabel.AutoSize = True
        FourthIndexLabel.Location = New System.Drawing.Point(799, 10)
        FourthIndexLabel.Name = StringTable.GetString(342388813)
        FourthIndexLabel.Size = New System.Drawing.Size(0, 20)
        FourthIndexLabel.TabIndex = 3
        '
        ThirdIndexLabel.AutoSize = True
        ThirdIndexLabel.Location = New System.Drawing.Point(543, 10)
        ThirdIndexLabel.Name = StringTable.GetString(342388313)
        ThirdIndexLabel.Size = New System.Drawing.Size(0, 20)
        ThirdIndexLabel.TabIndex = 2
        '
        SecondIndexLabel.AutoSize = True
        SecondIndexLabel.Location = New System.Drawing.Point(278, 10)
        SecondIndexLabel.Name = StringTable.GetString(342388538)
        SecondIndexLabel.Size = New System.Drawing.Size(0, 20)
        SecondIndexLabel.TabIndex = 1
        '
        FirstIndexLabel.AutoSize = True
        FirstIndexLabel.ForeColor = SystemColors.ControlText
        FirstIndexLabel.Location = New System.Drawing.Point(20, 10)
        FirstIndexLabel.Name = StringTable.GetString(342388635)
        FirstIndexLabel.Size = New System.Drawing.Size(0, 20)
        FirstIndexLabel.TabIndex = 0
        '
        'Main container
        '
        TabPanel.Controls.Add(Tabs)
        TabPanel.Dock = System.Windows.Forms.DockStyle.Fill
        TabPanel.Location = New System.Drawing.Point(0, 40)
        TabPanel.Name = StringTable.GetString(342388375)
        TabPanel.Size = New System.Drawing.Size(1674, 621)
        TabPanel.TabIndex = 3
        '
        'Tab control
        '
        Tabs.Controls.Add(HoldingsTab)
        Tabs.Controls.Add(WatchListTab)
        Tabs.Controls.Add(SettingsTab)
        Tabs.Dock = System.Windows.Forms.DockStyle.Fill
        Tabs.Location = New System.Drawing.Point(0, 0)
        Tabs.Name = StringTable.GetString(342388695)
        Tabs.Padding = New System.Drawing.Point(30, 6)
        Tabs.SelectedIndex = 0
        Tabs.Size = New System.Drawing.Size(1674, 621)
        Tabs.TabIndex = 2
        '
        'First tab page
        '
        HoldingsTab.BackColor = System.Drawing.Color.FromArgb(250, 250, 250)
        HoldingsTab.Controls.Add(_holdingsPanel)
        HoldingsTab.Location = New System.Drawing.Point(1, 33)
        HoldingsTab.Name = StringTable.GetString(342388428)
        HoldingsTab.Padding = New System.Windows.Forms.Padding(3)
        HoldingsTab.Size = New System.Drawing.Size(1671, 586)
        HoldingsTab.TabIndex = 0
        HoldingsTab.Text = StringTable.GetString(342389055)
        '
        _holdingsPanel.Controls.Add(_holdingsGroup)
        _holdingsPanel.Dock = System.Windows.Forms.DockStyle.Fill
        _holdingsPanel.Location = New System.Drawing.Point(3, 3)
        _holdingsPanel.Name = StringTable.GetString(342388587)
        _holdingsPanel.Padding = New System.Windows.Forms.Padding(5)
        _holdingsPanel.Size = New System.Drawing.Size(1665, 580)
        _holdingsPanel.TabIndex = 0
        '
        _holdingsGroup.Controls.Add(TotalProfitLabel)
        _holdingsGroup.Controls.Add(TotalChangeLabel)
        _holdingsGroup.Controls.Add(TotalMarketValueLabel)
        _holdingsGroup.Controls.Add(_totalDifferenceLabel)
        _holdingsGroup.Controls.Add(HoldingsDetailsButton)
        _holdingsGroup.Controls.Add(_holdingsAddButton)
        _holdingsGroup.Controls.Add(HoldingsNoteButton)
        _holdingsGroup.Controls.Add(_holdingsDeleteButton)
        _holdingsGroup.Controls.Add(_holdingsStatusButton)
        _holdingsGroup.Controls.Add(_holdingsEditButton)
        _holdingsGroup.Controls.Add(TotalHoldingLabel)
        _holdingsGroup.Controls.Add(_holdingsRefreshButton)
        _holdingsGroup.Controls.Add(_holdingsList)
        _holdingsGroup.Dock = System.Windows.Forms.DockStyle.Fill
        _holdingsGroup.Location = New System.Drawing.Point(5, 5)
        _holdingsGroup.Name = StringTable.GetString(342389285)
        _holdingsGroup.Padding = New System.Windows.Forms.Padding(10)
        _holdingsGroup.Size = New System.Drawing.Size(1655, 570)
        _holdingsGroup.TabIndex = 0
        _holdingsGroup.TabStop = False
        _holdingsGroup.Text = StringTable.GetString(342389055)
        '
        TotalProfitLabel.AutoSize = True
        TotalProfitLabel.Font = New System.Drawing.Font(StringTable.GetString(342392636), 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        TotalProfitLabel.ForeColor = SystemColors.ControlText
        TotalProfitLabel.Location = New System.Drawing.Point(700, 467)
        TotalProfitLabel.Name = StringTable.GetString(342388453)
        TotalProfitLabel.Size = New System.Drawing.Size(0, 20)
        TotalProfitLabel.TabIndex = 11
        '
        TotalChangeLabel.AutoSize = True
        TotalChangeLabel.Font = New System.Drawing.Font(StringTable.GetString(342392636), 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        TotalChangeLabel.ForeColor = SystemColors.ControlText
        TotalChangeLabel.Location = New System.Drawing.Point(565, 467)
        TotalChangeLabel.Name = StringTable.GetString(342388973)
        TotalChangeLabel.Size = New System.Drawing.Size(0, 20)
        TotalChangeLabel.TabIndex = 10
        '
        TotalMarketValueLabel.AutoSize = True
        TotalMarketValueLabel.Font = New System.Drawing.Font(StringTable.GetString(342392636), 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        TotalMarketValueLabel.ForeColor = SystemColors.ControlText
        TotalMarketValueLabel.Location = New System.Drawing.Point(384, 467)
        TotalMarketValueLabel.Name = StringTable.GetString(342389613)
        TotalMarketValueLabel.Size = New System.Drawing.Size(0, 20)
        TotalMarketValueLabel.TabIndex = 9
        '
        _totalDifferenceLabel.AutoSize = True
        _totalDifferenceLabel.Font = New System.Drawing.Font(StringTable.GetString(342392636), 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        _totalDifferenceLabel.ForeColor = SystemColors.ControlText
        _totalDifferenceLabel.Location = New System.Drawing.Point(191, 467)
        _totalDifferenceLabel.Name = StringTable.GetString(342388413)
        _totalDifferenceLabel.Size = New System.Drawing.Size(0, 20)
        _totalDifferenceLabel.TabIndex = 8
        '
        HoldingsDetailsButton.Location = New System.Drawing.Point(1061, 500)
        HoldingsDetailsButton.Name = StringTable.GetString(342389490)
        HoldingsDetailsButton.Size = New System.Drawing.Size(99, 44)
        HoldingsDetailsButton.TabIndex = 3
        HoldingsDetailsButton.Text = StringTable.GetString(342388759)
        HoldingsDetailsButton.UseVisualStyleBackColor = True
        '
        _holdingsAddButton.Location = New System.Drawing.Point(851, 500)
        _holdingsAddButton.Name = StringTable.GetString(342389236)
        _holdingsAddButton.Size = New System.Drawing.Size(99, 44)
        _holdingsAddButton.TabIndex = 1
        _holdingsAddButton.Text = StringTable.GetString(342389746)
        _holdingsAddButton.UseVisualStyleBackColor = True
        '
        HoldingsNoteButton.Location = New System.Drawing.Point(956, 500)
        HoldingsNoteButton.Name = StringTable.GetString(342388506)
        HoldingsNoteButton.Size = New System.Drawing.Size(99, 44)
        HoldingsNoteButton.TabIndex = 2
        HoldingsNoteButton.Text = StringTable.GetString(342389932)
        HoldingsNoteButton.UseVisualStyleBackColor = True
        '
        _holdingsDeleteButton.Location = New System.Drawing.Point(1166, 500)
        _holdingsDeleteButton.Name = StringTable.GetString(342389214)
        _holdingsDeleteButton.Size = New System.Drawing.Size(99, 44)
        _holdingsDeleteButton.TabIndex = 4
        _holdingsDeleteButton.Text = StringTable.GetString(342389203)
        _holdingsDeleteButton.UseVisualStyleBackColor = True
        '
        _holdingsStatusButton.Location = New System.Drawing.Point(1376, 500)
        _holdingsStatusButton.Name = StringTable.GetString(342388339)
        _holdingsStatusButton.Size = New System.Drawing.Size(99, 44)
        _holdingsStatusButton.TabIndex = 5
        _holdingsStatusButton.Text = StringTable.GetString(342388395)
        _holdingsStatusButton.UseVisualStyleBackColor = True
        '
        _holdingsEditButton.Location = New System.Drawing.Point(1271, 500)
        _holdingsEditButton.Name = StringTable.GetString(342389095)
        _holdingsEditButton.Size = New System.Drawing.Size(99, 44)
        _holdingsEditButton.TabIndex = 6
        _holdingsEditButton.Text = StringTable.GetString(342389479)
        _holdingsEditButton.UseVisualStyleBackColor = True
        '
        TotalHoldingLabel.AutoSize = True
        TotalHoldingLabel.Font = New System.Drawing.Font(StringTable.GetString(342392636), 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        TotalHoldingLabel.ForeColor = Color.Red
        TotalHoldingLabel.Location = New System.Drawing.Point(10, 467)
        TotalHoldingLabel.Name = StringTable.GetString(342388355)
        TotalHoldingLabel.Size = New System.Drawing.Size(0, 20)
        TotalHoldingLabel.TabIndex = 2
        '
        _holdingsRefreshButton.Location = New System.Drawing.Point(1481, 500)
        _holdingsRefreshButton.Name = StringTable.GetString(342389759)
        _holdingsRefreshButton.Size = New System.Drawing.Size(99, 44)
        _holdingsRefreshButton.TabIndex = 7
        _holdingsRefreshButton.Text = StringTable.GetString(342389538)
        _holdingsRefreshButton.UseVisualStyleBackColor = True
        '
        _holdingsList.AllowColumnReorder = True
        _holdingsList.Dock = System.Windows.Forms.DockStyle.Top
        _holdingsList.FullRowSelect = True
        _holdingsList.HideSelection = False
        _holdingsList.Location = New System.Drawing.Point(10, 28)
        _holdingsList.Name = StringTable.GetString(342389142)
        _holdingsList.Size = New System.Drawing.Size(1635, 424)
        _holdingsList.TabIndex = 0
        _holdingsList.UseCompatibleStateImageBehavior = False
        '
        'Second tab page
        '
        WatchListTab.BackColor = System.Drawing.Color.FromArgb(250, 250, 250)
        WatchListTab.Controls.Add(_watchListPanel)
        WatchListTab.Location = New System.Drawing.Point(1, 33)
        WatchListTab.Name = StringTable.GetString(342388238)
        WatchListTab.Padding = New System.Windows.Forms.Padding(3)
        WatchListTab.Size = New System.Drawing.Size(1671, 586)
        WatchListTab.TabIndex = 1
        WatchListTab.Text = StringTable.GetString(342389057)
        '
        _watchListPanel.Controls.Add(_watchListGroup)
        _watchListPanel.Dock = System.Windows.Forms.DockStyle.Fill
        _watchListPanel.Location = New System.Drawing.Point(3, 3)
        _watchListPanel.Name = StringTable.GetString(342389264)
        _watchListPanel.Padding = New System.Windows.Forms.Padding(5)
        _watchListPanel.Size = New System.Drawing.Size(1665, 580)
        _watchListPanel.TabIndex = 1
        '
        _watchListGroup.Controls.Add(_watchDetailsButton)
        _watchListGroup.Controls.Add(_watchAddButton)
        _watchListGroup.Controls.Add(_watchNoteButton)
        _watchListGroup.Controls.Add(_watchEntryButton)
        _watchListGroup.Controls.Add(_watchStatusButton)
        _watchListGroup.Controls.Add(_watchEditButton)
        _watchListGroup.Controls.Add(btnRefresh)
        _watchListGroup.Controls.Add(_watchList)
        _watchListGroup.Dock = System.Windows.Forms.DockStyle.Fill
        _watchListGroup.Location = New System.Drawing.Point(5, 5)
        _watchListGroup.Name = StringTable.GetString(342389514)
        _watchListGroup.Padding = New System.Windows.Forms.Padding(10)
        _watchListGroup.Size = New System.Drawing.Size(1655, 570)
        _watchListGroup.TabIndex = 0
        _watchListGroup.TabStop = False
        _watchListGroup.Text = StringTable.GetString(342389057)
        '
        _watchDetailsButton.Location = New System.Drawing.Point(1061, 500)
        _watchDetailsButton.Name = StringTable.GetString(342388833)
        _watchDetailsButton.Size = New System.Drawing.Size(99, 44)
        _watchDetailsButton.TabIndex = 11
        _watchDetailsButton.Text = StringTable.GetString(342388759)
        _watchDetailsButton.UseVisualStyleBackColor = True
        '
        _watchAddButton.Location = New System.Drawing.Point(851, 500)
        _watchAddButton.Name = StringTable.GetString(342388789)
        _watchAddButton.Size = New System.Drawing.Size(99, 44)
        _watchAddButton.TabIndex = 9
        _watchAddButton.Text = StringTable.GetString(342389746)
        _watchAddButton.UseVisualStyleBackColor = True
        '
        _watchNoteButton.Location = New System.Drawing.Point(956, 500)
        _watchNoteButton.Name = StringTable.GetString(342389945)
        _watchNoteButton.Size = New System.Drawing.Size(99, 44)
        _watchNoteButton.TabIndex = 10
        _watchNoteButton.Text = StringTable.GetString(342389932)
        _watchNoteButton.UseVisualStyleBackColor = True
        '
        _watchEntryButton.Location = New System.Drawing.Point(1166, 500)
        _watchEntryButton.Name = StringTable.GetString(342389326)
        _watchEntryButton.Size = New System.Drawing.Size(99, 44)
        _watchEntryButton.TabIndex = 12
        _watchEntryButton.Text = StringTable.GetString(342389203)
        _watchEntryButton.UseVisualStyleBackColor = True
        '
        _watchStatusButton.Location = New System.Drawing.Point(1376, 500)
        _watchStatusButton.Name = StringTable.GetString(342388557)
        _watchStatusButton.Size = New System.Drawing.Size(99, 44)
        _watchStatusButton.TabIndex = 13
        _watchStatusButton.Text = StringTable.GetString(342388395)
        _watchStatusButton.UseVisualStyleBackColor = True
        '
        _watchEditButton.Location = New System.Drawing.Point(1271, 500)
        _watchEditButton.Name = StringTable.GetString(342388605)
        _watchEditButton.Size = New System.Drawing.Size(99, 44)
        _watchEditButton.TabIndex = 14
        _watchEditButton.Text = StringTable.GetString(342389479)
        _watchEditButton.UseVisualStyleBackColor = True
        '
        btnRefresh.Location = New System.Drawing.Point(1481, 500)
        btnRefresh.Name = StringTable.GetString(342388894)
        btnRefresh.Size = New System.Drawing.Size(99, 44)
        btnRefresh.TabIndex = 15
        btnRefresh.Text = StringTable.GetString(342389538)
        btnRefresh.UseVisualStyleBackColor = True
        '
        _watchList.AllowColumnReorder = True
        _watchList.Dock = System.Windows.Forms.DockStyle.Top
        _watchList.FullRowSelect = True
        _watchList.HideSelection = False
        _watchList.Location = New System.Drawing.Point(10, 28)
        _watchList.Name = StringTable.GetString(342388949)
        _watchList.Size = New System.Drawing.Size(1635, 457)
        _watchList.TabIndex = 8
        _watchList.MultiSelect = False
        _watchList.UseCompatibleStateImageBehavior = False
        '
        'Third tab page
        '
        SettingsTab.BackColor = System.Drawing.Color.FromArgb(250, 250, 250)
        SettingsTab.Controls.Add(_settingsPanel)
        SettingsTab.Location = New System.Drawing.Point(1, 27)
        SettingsTab.Name = StringTable.GetString(342389167)
        SettingsTab.Padding = New System.Windows.Forms.Padding(3)
        SettingsTab.Size = New System.Drawing.Size(1671, 592)
        SettingsTab.TabIndex = 2
        SettingsTab.Text = StringTable.GetString(342389040)
        '
        _settingsPanel.Controls.Add(SettingsGroup)
        _settingsPanel.Dock = System.Windows.Forms.DockStyle.Fill
        _settingsPanel.Location = New System.Drawing.Point(3, 3)
        _settingsPanel.Name = StringTable.GetString(342389020)
        _settingsPanel.Padding = New System.Windows.Forms.Padding(5)
        _settingsPanel.Size = New System.Drawing.Size(1665, 586)
        _settingsPanel.TabIndex = 0
        '
        SettingsGroup.Controls.Add(RememberColumnsCheck)
        SettingsGroup.Controls.Add(IndexIntervalCombo)
        SettingsGroup.Controls.Add(IndexIntervalLabel)
        SettingsGroup.Controls.Add(ResetButton)
        SettingsGroup.Controls.Add(FontSizeCombo)
        SettingsGroup.Controls.Add(FontSizeLabel)
        SettingsGroup.Controls.Add(RefreshIntervalCombo)
        SettingsGroup.Controls.Add(RefreshIntervalLabel)
        SettingsGroup.Controls.Add(RememberPositionCheck)
        SettingsGroup.Controls.Add(AlwaysOnTopCheck)
        SettingsGroup.Location = New System.Drawing.Point(5, 5)
        SettingsGroup.Name = StringTable.GetString(342389351)
        SettingsGroup.Padding = New System.Windows.Forms.Padding(10)
        SettingsGroup.Size = New System.Drawing.Size(625, 293)
        SettingsGroup.TabIndex = 0
        SettingsGroup.TabStop = False
        SettingsGroup.Text = StringTable.GetString(342389040)
        '
        RememberColumnsCheck.AutoSize = True
        RememberColumnsCheck.Location = New System.Drawing.Point(459, 32)
        RememberColumnsCheck.Name = StringTable.GetString(342389389)
        RememberColumnsCheck.Size = New System.Drawing.Size(112, 24)
        RememberColumnsCheck.TabIndex = 10
        RememberColumnsCheck.Text = StringTable.GetString(342388736)
        RememberColumnsCheck.UseVisualStyleBackColor = True
        '
        IndexIntervalCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        IndexIntervalCombo.FormattingEnabled = True
        IndexIntervalCombo.Items.AddRange(New Object() {StringTable.GetString(342389849), StringTable.GetString(342389997), StringTable.GetString(342389983), StringTable.GetString(342389857), StringTable.GetString(342389870), StringTable.GetString(342389876), StringTable.GetString(342389762), StringTable.GetString(342389768), StringTable.GetString(342389782), StringTable.GetString(342389788)})
        IndexIntervalCombo.Location = New System.Drawing.Point(209, 120)
        IndexIntervalCombo.Name = StringTable.GetString(342389691)
        IndexIntervalCombo.Size = New System.Drawing.Size(121, 27)
        IndexIntervalCombo.TabIndex = 9
        '
        IndexIntervalLabel.AutoSize = True
        IndexIntervalLabel.Location = New System.Drawing.Point(11, 124)
        IndexIntervalLabel.Name = StringTable.GetString(342389714)
        IndexIntervalLabel.Size = New System.Drawing.Size(159, 20)
        IndexIntervalLabel.TabIndex = 8
        IndexIntervalLabel.Text = StringTable.GetString(342389656)
        '
        ResetButton.Location = New System.Drawing.Point(451, 220)
        ResetButton.Name = StringTable.GetString(342389598)
        ResetButton.Size = New System.Drawing.Size(120, 45)
        ResetButton.TabIndex = 7
        ResetButton.Text = StringTable.GetString(342388938)
        ResetButton.UseVisualStyleBackColor = True
        '
        FontSizeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        FontSizeCombo.FormattingEnabled = True
        FontSizeCombo.Items.AddRange(New Object() {StringTable.GetString(342388655), StringTable.GetString(342388663), StringTable.GetString(342389988), StringTable.GetString(342388671), StringTable.GetString(342388548)})
        FontSizeCombo.Location = New System.Drawing.Point(209, 167)
        FontSizeCombo.Name = StringTable.GetString(342389803)
        FontSizeCombo.Size = New System.Drawing.Size(121, 27)
        FontSizeCombo.TabIndex = 5
        '
        FontSizeLabel.AutoSize = True
        FontSizeLabel.Location = New System.Drawing.Point(11, 170)
        FontSizeLabel.Name = StringTable.GetString(342388768)
        FontSizeLabel.Size = New System.Drawing.Size(79, 20)
        FontSizeLabel.TabIndex = 4
        FontSizeLabel.Text = StringTable.GetString(342389186)
        '
        RefreshIntervalCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        RefreshIntervalCombo.FormattingEnabled = True
        RefreshIntervalCombo.Items.AddRange(New Object() {StringTable.GetString(342389849), StringTable.GetString(342389997), StringTable.GetString(342389983), StringTable.GetString(342389857), StringTable.GetString(342389870), StringTable.GetString(342389876), StringTable.GetString(342389762), StringTable.GetString(342389768), StringTable.GetString(342389782), StringTable.GetString(342389788)})
        RefreshIntervalCombo.Location = New System.Drawing.Point(209, 73)
        RefreshIntervalCombo.Name = StringTable.GetString(342389443)
        RefreshIntervalCombo.Size = New System.Drawing.Size(121, 27)
        RefreshIntervalCombo.TabIndex = 3
        '
        RefreshIntervalLabel.AutoSize = True
        RefreshIntervalLabel.Location = New System.Drawing.Point(11, 76)
        RefreshIntervalLabel.Name = StringTable.GetString(342389417)
        RefreshIntervalLabel.Size = New System.Drawing.Size(159, 20)
        RefreshIntervalLabel.TabIndex = 2
        RefreshIntervalLabel.Text = StringTable.GetString(342389117)
        '
        RememberPositionCheck.AutoSize = True
        RememberPositionCheck.Location = New System.Drawing.Point(209, 32)
        RememberPositionCheck.Name = StringTable.GetString(342388718)
        RememberPositionCheck.Size = New System.Drawing.Size(140, 24)
        RememberPositionCheck.TabIndex = 1
        RememberPositionCheck.Text = StringTable.GetString(342389068)
        RememberPositionCheck.UseVisualStyleBackColor = True
        '
        AlwaysOnTopCheck.AutoSize = True
        AlwaysOnTopCheck.Location = New System.Drawing.Point(15, 32)
        AlwaysOnTopCheck.Name = StringTable.GetString(342388922)
        AlwaysOnTopCheck.Size = New System.Drawing.Size(84, 24)
        AlwaysOnTopCheck.TabIndex = 0
        AlwaysOnTopCheck.Text = StringTable.GetString(342388879)
        AlwaysOnTopCheck.UseVisualStyleBackColor = True
        '
        'Form
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1674, 661)
        Me.Controls.Add(TabPanel)
        Me.Controls.Add(IndexPanel)
        Me.Font = New System.Drawing.Font(StringTable.GetString(342392636), 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Icon = CType(resources.GetObject(StringTable.GetString(342388618)), System.Drawing.Icon)
        Me.Name = StringTable.GetString(342388406)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = StringTable.GetString(342389699)
        IndexPanel.ResumeLayout(False)
        IndexPanel.PerformLayout()
        TabPanel.ResumeLayout(False)
        Tabs.ResumeLayout(False)
        HoldingsTab.ResumeLayout(False)
        _holdingsPanel.ResumeLayout(False)
        _holdingsGroup.ResumeLayout(False)
        _holdingsGroup.PerformLayout()
        WatchListTab.ResumeLayout(False)
        _watchListPanel.ResumeLayout(False)
        _watchListGroup.ResumeLayout(False)
        SettingsTab.ResumeLayout(False)
        _settingsPanel.ResumeLayout(False)
        SettingsGroup.ResumeLayout(False)
        SettingsGroup.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
