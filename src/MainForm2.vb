' Sets up the main window from a settings file, creating that file from default text when it is
' missing, then restores position, size, fonts, top-most state and column options. Load-time steps
' run in a fixed order: the base font size is read before fonts are rebuilt, and the window is
' widened before the layout is applied. Timer intervals come from settings given in seconds.
' Background threads load the watch list when the window handle is created and load holdings on a
' binding-context change or a refresh click. Fonts are scaled from the screen DPI.
Imports System.IO
Imports System.Xml

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public NotInheritable Class MainForm2
    Inherits Form

    Public Config As ConfigStore = New ConfigStore()
    Public HoldingsDocument As XmlDocument
    Public Document As XmlDocument
    Dim _holdingNodes As XmlNodeList
    Dim _watchListNodes As XmlNodeList
    ''' <summary>
    ''' A Graphics for handle zero gives the screen's DPI, which is read once when the form is
    ''' constructed.
    ''' </summary>
    Dim _graphics As Graphics = Graphics.FromHwnd(IntPtr.Zero)
    Dim _screenDpi As Object = _graphics.DpiX
    ''' <summary>
    ''' Reduces to DPI / 96, so 96 DPI gives 1.0 and 144 DPI gives 1.5.
    ''' </summary>
    Public _scaleFactor As Double = CDbl((_screenDpi - 96) / 96 + 1)
    Public BaseFontSize As Integer
    ''' <summary>
    ''' These start values are what ApplyMinimumSize compares the current height and width against.
    ''' </summary>
    Dim _layoutHeight As Object = 700
    Dim _layoutWidth As Object = 1690
    Dim _isLoaded As Boolean = False
    Dim _isBusy As Boolean = False
    Dim _holdingsLoading As Boolean = False
    Dim _watchListLoading As Boolean = False
    Public ScrollRow As Integer = -1
    Dim _indexRefreshThread As Threading.Thread
    Dim _holdingsThread As Threading.Thread
    Dim _watchListThread As Threading.Thread
    Dim _quotesThread As Threading.Thread
    Dim _indexUpdateThread As Threading.Thread
    Private _components As System.ComponentModel.IContainer
    Private _holdingsPanel As Panel
    Private _holdingsGroup As GroupBox
    Private WithEvents _holdingsList As ListView
    Private _holdingsAddButton As Button
    Private WithEvents _holdingsDeleteButton As Button
    Private _holdingsStatusButton As Button
    Private _holdingsEditButton As Button
    Private _watchListPanel As Panel
    Private _watchListGroup As GroupBox
    Private WithEvents _watchAddButton As Button
    Private WithEvents _watchEntryButton As Button
    Private WithEvents _watchStatusButton As Button
    Private WithEvents _watchEditButton As Button
    Private WithEvents _watchList As ListView
    Private WithEvents _holdingsRefreshButton As Button
    Friend WithEvents btnRefresh As Button
    Private WithEvents _watchDetailsButton As Button
    Private _totalDifferenceLabel As Label
    Private _settingsPanel As Panel
    Private WithEvents _watchNoteButton As Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub LoadSettings(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim settingsPath As String = Application.StartupPath & StringTable.GetString(342392610)
        Dim defaultSettings As String = DirectCast(GetDefaultSettings(), String)
        ' The defaults are written only when no file exists, so later reads always find a file.
        If Not IO.File.Exists(settingsPath) Then
            Dim stream As FileStream = IO.File.Open(settingsPath, FileMode.OpenOrCreate, FileAccess.Write)
            Dim writer As New StreamWriter(stream, System.Text.Encoding.Default)
            writer.Write(defaultSettings)
            writer.Close()
            stream.Close()
        End If
        ' Position and size are restored only when this setting equals one particular stored
        ' value. Each is stored as two comma-separated integers, such as "100,50".
        If ReadSetting(StringTable.GetString(342392823), StringTable.GetString(342392694)) = StringTable.GetString(342392724) Then
            Dim locationParts As String() = ReadSetting(StringTable.GetString(342392823), StringTable.GetString(342392679)).Split(New Char() {","c})
            Me.Location = New Point(CInt(locationParts(0)), CInt(locationParts(1)))
            Dim sizeParts As String() = ReadSetting(StringTable.GetString(342392823), StringTable.GetString(342392581)).Split(New Char() {","c})
            Me.Size = New Size(CInt(sizeParts(0)), CInt(sizeParts(1)))
            RememberPositionCheck.Checked = CBool(ReadSetting(StringTable.GetString(342392823), StringTable.GetString(342392694)))
        End If
        ' This must run before UpdateFonts, which uses BaseFontSize as the base font size.
        BaseFontSize = CInt(ReadSetting(StringTable.GetString(342392823), StringTable.GetString(342392766)))
        UpdateFonts()
        FontSizeCombo.Text = ReadSetting(StringTable.GetString(342392823), StringTable.GetString(342392766))
        Me.TopMost = CBool(ReadSetting(StringTable.GetString(342392823), StringTable.GetString(342392592)))
        AlwaysOnTopCheck.Checked = CBool(ReadSetting(StringTable.GetString(342392823), StringTable.GetString(342392592)))
        If ReadSetting(StringTable.GetString(342392823), StringTable.GetString(342392705)) = StringTable.GetString(342392724) Then
            RememberColumnsCheck.Checked = CBool(ReadSetting(StringTable.GetString(342392823), StringTable.GetString(342392705)))
        End If
        ' Only screens above 96 DPI can widen and recentre the window, and this happens before
        ' ApplyLayout runs.
        If _scaleFactor > 1 Then
            CenterContent()
        End If
        ApplyLayout()
        LoadColumns()
        RefreshIntervalCombo.Text = ReadSetting(StringTable.GetString(342392823), StringTable.GetString(342392739))
        IndexIntervalCombo.Text = ReadSetting(StringTable.GetString(342392823), StringTable.GetString(342392649))
        ' A value of zero or less leaves the timer untouched. A value of 2.5 gives an interval of
        ' 2500 ms.
        If CDbl(ReadSetting(StringTable.GetString(342392823), StringTable.GetString(342392739))) > 0 Then
            RefreshTimer.Interval = CInt(Math.Round(CDbl(ReadSetting(StringTable.GetString(342392823), StringTable.GetString(342392739))) * 1000))
            RefreshTimer.Enabled = True
            RefreshTimer.Start()
        End If
        If CDbl(ReadSetting(StringTable.GetString(342392823), StringTable.GetString(342392649))) > 0 Then
            IndexTimer.Interval = CInt(Math.Round(CDbl(ReadSetting(StringTable.GetString(342392823), StringTable.GetString(342392649))) * 1000))
            IndexTimer.Enabled = True
            IndexTimer.Start()
        End If
        ' Only the index-refresh thread starts here. The quotes and index-update threads are
        ' created but not started.
        _indexRefreshThread = New Threading.Thread(New Threading.ThreadStart(AddressOf InvokeRefreshIndexStrip))
        _indexRefreshThread.Start()
        _quotesThread = New Threading.Thread(New Threading.ThreadStart(AddressOf InvokeRefreshQuotes))
        _indexUpdateThread = New Threading.Thread(New Threading.ThreadStart(AddressOf InvokeUpdateIndexStrip))
    End Sub

    ''' <summary>
    ''' Unlike StartHoldingsLoad, this does not check whether an earlier load thread is still
    ''' running.
    ''' </summary>
    Private Sub StartWatchListLoad(sender As Object, e As EventArgs) Handles MyBase.HandleCreated
        _watchListThread = New Threading.Thread(New Threading.ThreadStart(AddressOf LoadDocument))
        _watchListThread.Start()
    End Sub

    ''' <summary>
    ''' A BindingContextChanged that comes while a load still runs starts no second one.
    ''' </summary>
    Private Sub StartHoldingsLoad(sender As Object, e As EventArgs) Handles MyBase.BindingContextChanged, _holdingsRefreshButton.Click
        ' A click while a load is running is ignored in the same way.
        If _holdingsThread IsNot Nothing AndAlso _holdingsThread.IsAlive Then
            Return
        End If
        _holdingsThread = New Threading.Thread(New Threading.ThreadStart(AddressOf LoadHoldings))
        _holdingsThread.Start()
    End Sub

    Private Sub ApplyMinimumSize(sender As Object, e As EventArgs) Handles MyBase.SizeChanged
        ' Reset on every size change, so a minimum set anywhere else does not last.
        Me.MinimumSize = New Size(300, 300)
        ' Uses the non-short-circuit And and Or, with late-bound comparisons against the Object
        ' fields. For example, resizing to 1690 by 650 re-lays the form, because 650 is at least
        ' 300 and differs from 700.
        If CBool((Me.Height >= 300 And _layoutHeight <> Me.Height) Or (Me.Width >= 300 And Me.Width <> _layoutWidth)) Then
            ApplyLayout()
        End If
    End Sub

    Private Sub CenterContent()
        ' The setting must equal a different constant from the one that triggers restoring at
        ' load. On a screen 1920 pixels wide, the width becomes 1824 and Left becomes 48.
        If ReadSetting(StringTable.GetString(342392823), StringTable.GetString(342392694)) = StringTable.GetString(342392624) Then
            ' The screen under the cursor is used, which may not be the one the window is on.
            Me.Width = CInt(Math.Round(Screen.FromPoint(Cursor.Position).Bounds.Width * 0.95))
            Me.Left = CInt(Math.Round((Screen.FromPoint(Cursor.Position).Bounds.Width - Me.Width) / 2))
        End If
    End Sub

    Private Sub UpdateFonts()
        ' At 96 DPI or lower, BaseFontSize is used as-is, and the five total labels get one point
        ' more.
        If _scaleFactor <= 1 Then
            Me.Font = New Font(StringTable.GetString(342392636), CSng(BaseFontSize))
            TotalHoldingLabel.Font = New Font(StringTable.GetString(342392636), Me.Font.Size + 1.0F)
            _totalDifferenceLabel.Font = New Font(StringTable.GetString(342392636), Me.Font.Size + 1.0F)
            TotalMarketValueLabel.Font = New Font(StringTable.GetString(342392636), Me.Font.Size + 1.0F)
            TotalChangeLabel.Font = New Font(StringTable.GetString(342392636), Me.Font.Size + 1.0F)
            TotalProfitLabel.Font = New Font(StringTable.GetString(342392636), Me.Font.Size + 1.0F)
        Else
            ' The divisor is the scale factor minus 0.3, so at 144 DPI a base of 12 becomes 12 /
            ' 1.2 = 10 points.
            Me.Font = New Font(StringTable.GetString(342392636), CSng(BaseFontSize / (_scaleFactor - 0.3)))
            ' The base size plus one point is scaled once, so a base of 12 gives 13 / 1.2 ≈ 10.83.
            TotalHoldingLabel.Font = New Font(StringTable.GetString(342392636), CSng((BaseFontSize + 1.0F) / (_scaleFactor - 0.3)))
            _totalDifferenceLabel.Font = New Font(StringTable.GetString(342392636), CSng((BaseFontSize + 1.0F) / (_scaleFactor - 0.3)))
            TotalMarketValueLabel.Font = New Font(StringTable.GetString(342392636), CSng((BaseFontSize + 1.0F) / (_scaleFactor - 0.3)))
            TotalChangeLabel.Font = New Font(StringTable.GetString(342392636), CSng((BaseFontSize + 1.0F) / (_scaleFactor - 0.3)))
            TotalProfitLabel.Font = New Font(StringTable.GetString(342392636), CSng((BaseFontSize + 1.0F) / (_scaleFactor - 0.3)))
        End If
    End Sub
End Class
