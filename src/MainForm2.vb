Imports System.IO
Imports System.Xml

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public NotInheritable Class MainForm2
    Inherits Form

    Public Config As ConfigStore = New ConfigStore()
    Public SettingsDocument As XmlDocument
    Public Document As XmlDocument
    Dim _settingsNodes As XmlNodeList
    Dim _itemNodes As XmlNodeList
    Dim _graphics As Graphics = DirectCast(GraphicsFromHandle(IntPtr.Zero), Graphics)
    Dim _screenMetric As Object = GetDpiX(_graphics)
    ''' <summary>
    ''' Maps screen DPI to a scale relative to 96, e.g. 144 DPI gives (144 - 96) / 96 + 1 = 1.5. It
    ''' is computed once when the form is constructed, so later DPI changes do not update it.
    ''' </summary>
    Public _scaleFactor As Double = ConvertToDouble(AddValues(DivideValues(SubtractValues(_screenMetric, 96), 96), 1))
    Public RefreshInterval As Integer
    Dim _itemProvider As Object = 700
    Dim _clientWidth As Object = 1690
    Dim _isLoaded As Boolean = False
    Dim _isBusy As Boolean = False
    Dim _isPaused As Boolean = False
    Dim _isClosing As Boolean = False
    Public Mode As Integer = -1
    Dim _loadThread As Threading.Thread
    Dim _monitor As Threading.Thread
    Dim _exportThread As Threading.Thread
    Dim _loadThread2 As Threading.Thread
    Dim _monitorThread As Threading.Thread
    Dim _nameColumn As ColumnHeader
    Private _components As System.ComponentModel.IContainer
    Private _leftPanel As Panel
    Private _leftGroup As GroupBox
    Private _leftList As ListView
    Private _addLeftButton As Button
    Private _leftStatusLabel As Label
    Private _removeLeftButton As Button
    Private _moveUpLeftButton As Button
    Private _moveDownLeftButton As Button
    Private _middlePanel As Panel
    Private _middleGroup As GroupBox
    Private _addMiddleButton As Button
    Private _removeMiddleButton As Button
    Private _moveUpMiddleButton As Button
    Private _moveDownMiddleButton As Button
    Private _middleList As ListView
    Private _runButton As Button
    Private _stopButton As Button
    Private _browseButton As Button
    Private _bottomPanel As Panel
    Private _heightLabel As Label
    Private _percentLabel As Label
    Private _optionsPanel As Panel
    Private _formatLabel As Label
    Private _formatComboBox As ComboBox
    Private _sizeComboBox As ComboBox
    Private _sizeLabel As Label
    Private _configureButton As Button
    Private _qualityComboBox As ComboBox
    Private _qualityLabel As Label

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub LoadSettings(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim settingsPath As String = DirectCast(ConcatStrings(GetStartupPath(), StringTable.GetString(342392610)), String)
        Dim defaultSettings As String = DirectCast(GetDataFolder(), String)
        ' Defaults are written only when the file is missing, so an existing settings file is
        ' never overwritten.
        If Not FileExists(settingsPath) Then
            Dim stream As FileStream = DirectCast(OpenFile(settingsPath, FileMode.OpenOrCreate, FileAccess.Write), FileStream)
            Dim writer As New StreamWriter(stream, DirectCast(GetDefaultEncoding(), System.Text.Encoding))
            WriteText(writer, defaultSettings)
            CloseWriter(writer)
            CloseStream(stream)
        End If
        If CompareStrings(FormatText(StringTable.GetString(342392823), StringTable.GetString(342392694)), StringTable.GetString(342392724), False) = 0 Then
            Dim locationParts As String() = DirectCast(SplitByChars(FormatText(StringTable.GetString(342392823), StringTable.GetString(342392679)), New Char() {","c}), String())
            SetFormLocation(Me, New Point(ParseInteger(locationParts(0)), ParseInteger(locationParts(1))))
            Dim sizeParts As String() = DirectCast(SplitByChars(FormatText(StringTable.GetString(342392823), StringTable.GetString(342392581)), New Char() {","c}), String())
            SetFormSize(Me, New Size(ParseInteger(sizeParts(0)), ParseInteger(sizeParts(1))))
            SetChecked(ReadHeaderText(Me), ParseBoolean(FormatText(StringTable.GetString(342392823), StringTable.GetString(342392694))))
        End If
        ' This must run before UpdateFonts, which uses RefreshInterval as the base font size.
        RefreshInterval = ParseInteger(FormatText(StringTable.GetString(342392823), StringTable.GetString(342392766)))
        UpdateFonts()
        SetComboText(ReadFooterText(Me), FormatText(StringTable.GetString(342392823), StringTable.GetString(342392766)))
        SetTopMost(Me, ParseBoolean(FormatText(StringTable.GetString(342392823), StringTable.GetString(342392592))))
        SetChecked(ReadStatusLabel(Me), ParseBoolean(FormatText(StringTable.GetString(342392823), StringTable.GetString(342392592))))
        If CompareStrings(FormatText(StringTable.GetString(342392823), StringTable.GetString(342392705)), StringTable.GetString(342392724), False) = 0 Then
            SetChecked(ReadSourcePath(Me), ParseBoolean(FormatText(StringTable.GetString(342392823), StringTable.GetString(342392705))))
        End If
        ' Widening and centring apply only on screens scaled above 96 DPI.
        If _scaleFactor > 1 Then
            CenterContent()
        End If
        ApplyLayout()
        LoadColumns()
        SetComboText(ReadTargetPath(Me), FormatText(StringTable.GetString(342392823), StringTable.GetString(342392739)))
        SetComboText(ReadFileName(Me), FormatText(StringTable.GetString(342392823), StringTable.GetString(342392649)))
        ' The setting is in seconds and the timer takes milliseconds, e.g. 2.5 becomes 2500. A
        ' zero or negative value leaves this timer stopped.
        If ParseDouble(FormatText(StringTable.GetString(342392823), StringTable.GetString(342392739))) > 0 Then
            SetTimerInterval(ReadIntervalText(Me), CInt(RoundValue(ParseDouble(FormatText(StringTable.GetString(342392823), StringTable.GetString(342392739))) * 1000)))
            SetTimerEnabled(ReadIntervalText(Me), True)
            StartTimer(ReadIntervalText(Me))
        End If
        ' Same seconds-to-milliseconds conversion as above. A zero or negative value leaves this
        ' timer stopped.
        If ParseDouble(FormatText(StringTable.GetString(342392823), StringTable.GetString(342392649))) > 0 Then
            SetTimerInterval(ReadTimerTag(Me), CInt(RoundValue(ParseDouble(FormatText(StringTable.GetString(342392823), StringTable.GetString(342392649))) * 1000)))
            SetTimerEnabled(ReadTimerTag(Me), True)
            StartTimer(ReadTimerTag(Me))
        End If
        _loadThread = New Threading.Thread(New Threading.ThreadStart(AddressOf WireEvents))
        StartThread(_loadThread)
        _loadThread2 = New Threading.Thread(New Threading.ThreadStart(AddressOf AttachHandler))
        _monitorThread = New Threading.Thread(New Threading.ThreadStart(AddressOf InvokeWorker))
    End Sub

    ''' <summary>
    ''' HandleCreated fires again whenever the handle is recreated, and each time it starts another
    ''' thread.
    ''' </summary>
    Private Sub StartExport(sender As Object, e As EventArgs) Handles MyBase.HandleCreated
        _exportThread = New Threading.Thread(New Threading.ThreadStart(AddressOf LoadDocument))
        StartThread(_exportThread)
    End Sub

    ''' <summary>
    ''' A BindingContextChanged that comes while a load still runs starts no second one.
    ''' </summary>
    Private Sub StartRefresh(sender As Object, e As EventArgs) Handles MyBase.BindingContextChanged
        If _monitor IsNot Nothing AndAlso IsThreadAlive(_monitor) Then
            Return
        End If
        _monitor = New Threading.Thread(New Threading.ThreadStart(AddressOf LoadSettings))
        StartThread(_monitor)
    End Sub

    Private Sub ApplyMinimumSize(sender As Object, e As EventArgs) Handles MyBase.SizeChanged
        SetMinimumSize(Me, New Size(300, 300))
        ' Layout is reapplied only when the height is at least 300 and differs from 700, or when
        ' the width is at least 300 and differs from 1690.
        If ConvertToBoolean(OrValues(AndValues(GetHeight(Me) >= 300, CompareValuesNotEqual(_itemProvider, GetHeight(Me), False)), AndValues(GetWidth(Me) >= 300, CompareValuesNotEqual(GetWidth(Me), _clientWidth, False)))) Then
            ApplyLayout()
        End If
    End Sub

    Private Sub CenterContent()
        If CompareStrings(FormatText(StringTable.GetString(342392823), StringTable.GetString(342392694)), StringTable.GetString(342392624), False) = 0 Then
            ' On a 1920-pixel-wide screen the form becomes 1824 wide. The next line then sets its
            ' left edge to (1920 - 1824) / 2 = 48.
            SetWidth(Me, CInt(RoundValue(GetScreenBounds(GetScreen(GetSettingsRoot())).Width * 0.95)))
            SetLeft(Me, CInt(RoundValue((GetScreenBounds(GetScreen(GetSettingsRoot())).Width - GetWidth(Me)) / 2)))
        End If
    End Sub

    ''' <summary>
    ''' At or below 96 DPI, the base size is used as is and the five child controls get one point
    ''' more. Above 96 DPI, every size is divided by (scale - 0.3).
    ''' </summary>
    Private Sub UpdateFonts()
        If _scaleFactor <= 1 Then
            SetFont(Me, New Font(StringTable.GetString(342392636), CSng(RefreshInterval)))
            SetFont(ReadFontName(Me), New Font(StringTable.GetString(342392636), GetFontSize(GetFont(Me)) + 1.0F))
            SetFont(ReadLimitValue(Me), New Font(StringTable.GetString(342392636), GetFontSize(GetFont(Me)) + 1.0F))
            SetFont(ReadThresholdValue(Me), New Font(StringTable.GetString(342392636), GetFontSize(GetFont(Me)) + 1.0F))
            SetFont(ReadFilterValue(Me), New Font(StringTable.GetString(342392636), GetFontSize(GetFont(Me)) + 1.0F))
            SetFont(ReadSortValue(Me), New Font(StringTable.GetString(342392636), GetFontSize(GetFont(Me)) + 1.0F))
        Else
            ' With scale 1.5 and a base of 12, the form font becomes 12 / 1.2 = 10.
            SetFont(Me, New Font(StringTable.GetString(342392636), CSng(RefreshInterval / (_scaleFactor - 0.3))))
            ' The base size plus one point is scaled once, so a base of 12 gives 13 / 1.2 ≈ 10.83.
            SetFont(ReadFontName(Me), New Font(StringTable.GetString(342392636), CSng((RefreshInterval + 1.0F) / (_scaleFactor - 0.3))))
            SetFont(ReadLimitValue(Me), New Font(StringTable.GetString(342392636), CSng((RefreshInterval + 1.0F) / (_scaleFactor - 0.3))))
            SetFont(ReadThresholdValue(Me), New Font(StringTable.GetString(342392636), CSng((RefreshInterval + 1.0F) / (_scaleFactor - 0.3))))
            SetFont(ReadFilterValue(Me), New Font(StringTable.GetString(342392636), CSng((RefreshInterval + 1.0F) / (_scaleFactor - 0.3))))
            SetFont(ReadSortValue(Me), New Font(StringTable.GetString(342392636), CSng((RefreshInterval + 1.0F) / (_scaleFactor - 0.3))))
        End If
    End Sub
End Class
