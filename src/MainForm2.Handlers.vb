Imports System.Threading
Imports System.Xml

Partial Public NotInheritable Class MainForm2
    Inherits Form

    Private Sub DeleteSelectedHoldings(ByVal sender As Object, ByVal e As EventArgs) Handles _holdingsDeleteButton.Click
        ' An empty list returns before the confirmation prompt appears.
        If _holdingsList.Items.Count <= 0 Then
            Return
        End If
        _holdingsList.Focus()
        If MsgBox(StringTable.GetString(342390118), MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation, StringTable.GetString(342390141)) <> MsgBoxResult.Yes Then
            Return
        End If
        ' The first selected index is captured before any entry is removed.
        Try
            ScrollRow = _holdingsList.SelectedIndices(0)
        Catch ex As Exception
        End Try
        Try
            For Each item As ListViewItem In _holdingsList.SelectedItems
                Dim root As Object = HoldingsDocument.DocumentElement
                Dim name As String = item.Text
                Dim path As String = StringTable.GetString(342390440) & name & StringTable.GetString(342390354)
                Dim node As XmlNode = HoldingsDocument.SelectSingleNode(path)
                root.RemoveChild(node)
            Next
        Catch ex As Exception
            MsgBox(StringTable.GetString(342390030) & ex.Message, MsgBoxStyle.Exclamation, StringTable.GetString(342391453))
        End Try
        ' The save below runs even when the removal loop above threw, so entries removed before
        ' the failure are still written out.
        Dim args As Object() = New Object() {Config.HoldingsPath}
        Dim copyBack As Boolean() = New Boolean() {True}
        ' The path goes in through a by-reference argument of a late-bound call, and copyBack(0)
        ' reports whether the callee changed it. Only then is the new value copied back into
        ' Config.HoldingsPath.
        NewLateBinding.LateCall(HoldingsDocument, Nothing, StringTable.GetString(342390374), args, Nothing, Nothing, copyBack, True)
        If copyBack(0) Then
            Config.HoldingsPath = args(0)
        End If
        MsgBox(StringTable.GetString(342390095), MsgBoxStyle.Information, StringTable.GetString(342391453))
        _holdingsRefreshButton.Enabled = True
        _holdingsRefreshButton.PerformClick()
    End Sub

    Private Sub ShowEntryForm(ByVal sender As Object, ByVal e As EventArgs) Handles _watchEntryButton.Click
        _watchList.Focus()
        ' Returning on an empty list keeps the focused-item reads below from running with no rows.
        If _watchList.Items.Count <= 0 Then
            Return
        End If
        ' The title comes from column 1 and the label wraps column 0 between two strings. The edit
        ' and status handlers follow the same pattern.
        My.Forms.DigitEntryForm.Text = _watchList.FocusedItem.SubItems(1).Text
        My.Forms.DigitEntryForm.ResultLabel.Text = StringTable.GetString(342390329) & _watchList.FocusedItem.SubItems(0).Text & StringTable.GetString(342390241)
        My.Forms.DigitEntryForm.ShowDialog()
    End Sub

    Private Sub ShowEditForm(ByVal sender As Object, ByVal e As EventArgs) Handles _watchEditButton.Click
        _watchList.Focus()
        If _watchList.Items.Count <= 0 Then
            Return
        End If
        My.Forms.EditForm.Text = _watchList.FocusedItem.SubItems(1).Text
        My.Forms.EditForm.EditLabel.Text = StringTable.GetString(342390252) & _watchList.FocusedItem.SubItems(0).Text & StringTable.GetString(342390241)
        My.Forms.EditForm.ShowDialog()
    End Sub

    Private Sub ShowStatusForm(ByVal sender As Object, ByVal e As EventArgs) Handles _watchStatusButton.Click
        _watchList.Focus()
        If _watchList.Items.Count <= 0 Then
            Return
        End If
        My.Forms.StatusForm.Text = _watchList.FocusedItem.SubItems(1).Text
        My.Forms.StatusForm.StatusLabel.Text = StringTable.GetString(342390167) & _watchList.FocusedItem.SubItems(0).Text & StringTable.GetString(342390241)
        My.Forms.StatusForm.ShowDialog()
    End Sub

    Private Sub ShowScheduleForm(ByVal sender As Object, ByVal e As EventArgs) Handles _watchAddButton.Click
        _watchList.Focus()
        My.Forms.MainForm.ShowDialog()
    End Sub

    Private Sub EditEntryNote(ByVal sender As Object, ByVal e As EventArgs) Handles _watchNoteButton.Click
        _watchList.Focus()
        If _watchList.Items.Count <= 0 Then
            Return
        End If
        My.Forms.SettingsForm.Text = StringTable.GetString(342390082) & _watchList.FocusedItem.SubItems(1).Text
        ' The value field is made read-only before it is filled with column 0; column 6 fills the
        ' data field.
        My.Forms.SettingsForm.NumericInput.ReadOnly = True
        My.Forms.SettingsForm.EntryCode = _watchList.FocusedItem.SubItems(0).Text
        My.Forms.SettingsForm.NumericInput.Text = _watchList.FocusedItem.SubItems(0).Text
        My.Forms.SettingsForm.ValueTextBox.Text = _watchList.FocusedItem.SubItems(6).Text
        Try
            ScrollRow = _watchList.SelectedIndices(0)
        Catch ex As Exception
        End Try
        ' A failed lookup above leaves ScrollRow unchanged. Index 0 is raised to 1, so rows 0 and
        ' 1 both reach the dialog as 1.
        If ScrollRow = 0 Then
            ScrollRow = 1
        End If
        My.Forms.SettingsForm.ShowDialog()
    End Sub

    Private Sub RefreshWatchList(ByVal sender As Object, ByVal e As EventArgs) Handles btnRefresh.Click
        _watchList.Focus()
        ' These lines abort and restart both threads rather than only stopping them.
        ' _watchListThread is rerun on LoadDocument.
        If _indexRefreshThread.IsAlive Then
            _indexRefreshThread.Abort()
        End If
        _indexRefreshThread = New Thread(AddressOf InvokeRefreshIndexStrip)
        _indexRefreshThread.Start()
        If _watchListThread.IsAlive Then
            _watchListThread.Abort()
        End If
        _watchListThread = New Thread(AddressOf LoadDocument)
        _watchListThread.Start()
    End Sub

    Private Sub ShowEntryDetails(ByVal sender As Object, ByVal e As EventArgs) Handles _watchDetailsButton.Click
        If _watchList.FocusedItem Is Nothing Then
            Return
        End If
        ' Only the first six characters of column 0 go into the link.
        Process.Start(StringTable.GetString(342391253) & Mid(_watchList.FocusedItem.SubItems(0).Text, 1, 6) & StringTable.GetString(342391173))
    End Sub

    Private Function ReadSetting(ByVal section As String, ByVal key As String) As String
        Dim length As Integer
        Dim size As Integer
        Dim buffer As String
        Dim path As String
        ' This capacity must match the buffer length built from it.
        size = 255
        buffer = Space(size)
        path = Application.StartupPath & StringTable.GetString(342390049)
        Dim defaultValue As String = String.Empty
        ' The result is the number of characters copied into the 255-space buffer. The buffer is
        ' cut to that length, so "30" comes back as a two-character string. A missing key and an
        ' empty value both give an empty string.
        length = TextParser.ProfileString(section, key, defaultValue, buffer, size, path)
        If length <> 0 Then
            buffer = Mid(buffer, 1, length)
        Else
            buffer = String.Empty
        End If
        Return buffer
    End Function

    Private Function WriteSetting(ByVal section As String, ByVal key As String, ByVal value As String) As String
        Dim path As String
        path = Application.StartupPath & StringTable.GetString(342390049)
        ' A zero return means the write failed; the message then carries the last Win32 error
        ' code.
        If TextParser.ProfileString(section, key, value, path) = 0 Then
            MsgBox(StringTable.GetString(342390071) & CStr(Err.LastDllError))
        End If
        ' The result is always Nothing; callers learn of failure only through the message box
        ' shown above.
        Return Nothing
    End Function

    Private Sub SaveAlwaysOnTop(ByVal sender As Object, ByVal e As EventArgs) Handles AlwaysOnTopCheck.Click
        Try
            ' The flag is written first, then applied to the window from the same check box.
            WriteSetting(StringTable.GetString(342392823), StringTable.GetString(342392592), CStr(AlwaysOnTopCheck.Checked))
            Me.TopMost = AlwaysOnTopCheck.Checked
        Catch ex As Exception
            MsgBox(StringTable.GetString(342389956) & ex.Message, MsgBoxStyle.Critical, StringTable.GetString(342391453))
        End Try
    End Sub

    Private Sub SaveRememberPosition(ByVal sender As Object, ByVal e As EventArgs) Handles RememberPositionCheck.Click
        Try
            WriteSetting(StringTable.GetString(342392823), StringTable.GetString(342392694), CStr(RememberPositionCheck.Checked))
            ' Both values are stored as the two numbers joined by the separator; X=100, Y=50 gives
            ' 100, the separator, then 50.
            WriteSetting(StringTable.GetString(342392823), StringTable.GetString(342392679), CStr(Me.Location.X) & StringTable.GetString(342392181) & CStr(Me.Location.Y))
            WriteSetting(StringTable.GetString(342392823), StringTable.GetString(342392581), CStr(Me.Size.Width) & StringTable.GetString(342392181) & CStr(Me.Size.Height))
        Catch ex As Exception
            MsgBox(StringTable.GetString(342389956) & ex.Message, MsgBoxStyle.Critical, StringTable.GetString(342391453))
        End Try
    End Sub

    Private Sub SaveRememberColumns(ByVal sender As Object, ByVal e As EventArgs) Handles RememberColumnsCheck.Click
        Dim i As Integer
        Dim j As Integer
        Try
            Dim primaryWidths As String = String.Empty
            Dim secondaryWidths As String = String.Empty
            ' The loops expect at least 14 columns here and 7 in the second list. A shorter list
            ' ends in the catch below, before anything is written.
            For i = 0 To 13
                primaryWidths = primaryWidths & CStr(_holdingsList.Columns(i).Width) & StringTable.GetString(342392181)
            Next
            ' This drops exactly one trailing character, so it strips the separator only when that
            ' separator is one character long.
            primaryWidths = Mid(primaryWidths, 1, Len(primaryWidths) - 1)
            For j = 0 To 6
                secondaryWidths = secondaryWidths & CStr(_watchList.Columns(j).Width) & StringTable.GetString(342392181)
            Next
            secondaryWidths = Mid(secondaryWidths, 1, Len(secondaryWidths) - 1)
            WriteSetting(StringTable.GetString(342392823), StringTable.GetString(342392705), CStr(RememberColumnsCheck.Checked))
            WriteSetting(StringTable.GetString(342392823), StringTable.GetString(342392375), primaryWidths)
            WriteSetting(StringTable.GetString(342392823), StringTable.GetString(342392275), secondaryWidths)
            ' This runs only after all three keys are written.
            Me.LoadColumns()
        Catch ex As Exception
            MsgBox(StringTable.GetString(342389956) & ex.Message, MsgBoxStyle.Critical, StringTable.GetString(342391453))
        End Try
    End Sub

    Private Sub SaveRefreshInterval(ByVal sender As Object, ByVal e As EventArgs) Handles RefreshIntervalCombo.SelectionChangeCommitted
        Try
            WriteSetting(StringTable.GetString(342392823), StringTable.GetString(342392739), RefreshIntervalCombo.Text)
            If CDbl(RefreshIntervalCombo.Text) <> 0 Then
                RefreshTimer.Enabled = True
                ' The interval is read back from the INI key just written, not from the combo
                ' text. Seconds become milliseconds, so 2.5 gives 2500. The key is written before
                ' the text is parsed, so text that fails to parse is still stored.
                RefreshTimer.Interval = CInt(Math.Round(CDbl(ReadSetting(StringTable.GetString(342392823), StringTable.GetString(342392739))) * 1000))
            Else
                RefreshTimer.Enabled = False
            End If
        Catch ex As Exception
            MsgBox(StringTable.GetString(342389956) & ex.Message, MsgBoxStyle.Critical, StringTable.GetString(342391453))
        End Try
    End Sub

    Private Sub SaveIndexInterval(ByVal sender As Object, ByVal e As EventArgs) Handles IndexIntervalCombo.SelectionChangeCommitted
        Try
            WriteSetting(StringTable.GetString(342392823), StringTable.GetString(342392649), IndexIntervalCombo.Text)
            If CDbl(IndexIntervalCombo.Text) <> 0 Then
                IndexTimer.Enabled = True
                IndexTimer.Interval = CInt(Math.Round(CDbl(ReadSetting(StringTable.GetString(342392823), StringTable.GetString(342392649))) * 1000))
            Else
                IndexTimer.Enabled = False
            End If
        Catch ex As Exception
            MsgBox(StringTable.GetString(342389956) & ex.Message, MsgBoxStyle.Critical, StringTable.GetString(342391453))
        End Try
    End Sub

    Private Sub SaveFontSize(ByVal sender As Object, ByVal e As EventArgs) Handles FontSizeCombo.SelectionChangeCommitted
        Try
            WriteSetting(StringTable.GetString(342392823), StringTable.GetString(342392766), FontSizeCombo.Text)
            ' BaseFontSize is set before the worker threads are restarted below.
            BaseFontSize = CInt(FontSizeCombo.Text)
            Me.UpdateFonts()
            ' Any live index refresh and holdings load are aborted before replacements start, so each field
            ' holds only the newest thread.
            If _indexRefreshThread.IsAlive Then
                _indexRefreshThread.Abort()
            End If
            _indexRefreshThread = New Thread(AddressOf InvokeRefreshIndexStrip)
            _indexRefreshThread.Start()
            If _holdingsThread.IsAlive Then
                _holdingsThread.Abort()
            End If
            _holdingsThread = New Thread(AddressOf LoadHoldings)
            _holdingsThread.Start()
        Catch ex As Exception
            MsgBox(StringTable.GetString(342389956) & ex.Message, MsgBoxStyle.Critical, StringTable.GetString(342391453))
        End Try
    End Sub

    Private Sub ResetSettings(ByVal sender As Object, ByVal e As EventArgs) Handles ResetButton.Click
        Try
            WriteSetting(StringTable.GetString(342392823), StringTable.GetString(342392592), StringTable.GetString(342392624))
            ' The key is written first; the window and both check boxes are then cleared to match
            ' the reset.
            Me.TopMost = False
            AlwaysOnTopCheck.Checked = False
            RememberPositionCheck.Checked = False
            WriteSetting(StringTable.GetString(342392823), StringTable.GetString(342392694), CStr(RememberPositionCheck.Checked))
            RememberColumnsCheck.Checked = False
            WriteSetting(StringTable.GetString(342392823), StringTable.GetString(342392705), CStr(RememberColumnsCheck.Checked))
            Me.LoadColumns()
            ' The INI keys get values from the string table, while the controls are set to 30, 60
            ' and 10. The timers therefore get 30000 ms and 60000 ms, taken from the combo text.
            WriteSetting(StringTable.GetString(342392823), StringTable.GetString(342392739), StringTable.GetString(342389997))
            RefreshIntervalCombo.Text = CStr(30)
            RefreshTimer.Enabled = True
            RefreshTimer.Interval = CInt(Math.Round(CDbl(RefreshIntervalCombo.Text) * 1000))
            WriteSetting(StringTable.GetString(342392823), StringTable.GetString(342392649), StringTable.GetString(342389983))
            IndexIntervalCombo.Text = CStr(60)
            IndexTimer.Enabled = True
            IndexTimer.Interval = CInt(Math.Round(CDbl(IndexIntervalCombo.Text) * 1000))
            WriteSetting(StringTable.GetString(342392823), StringTable.GetString(342392766), StringTable.GetString(342389988))
            FontSizeCombo.Text = CStr(10)
            BaseFontSize = 10
            Me.UpdateFonts()
            If _indexRefreshThread.IsAlive Then
                _indexRefreshThread.Abort()
            End If
            _indexRefreshThread = New Thread(AddressOf InvokeRefreshIndexStrip)
            _indexRefreshThread.Start()
            If _holdingsThread.IsAlive Then
                _holdingsThread.Abort()
            End If
            _holdingsThread = New Thread(AddressOf LoadHoldings)
            _holdingsThread.Start()
            MsgBox(StringTable.GetString(342390010), MsgBoxStyle.Information, StringTable.GetString(342391453))
        Catch ex As Exception
            MsgBox(StringTable.GetString(342389905) & ex.Message, MsgBoxStyle.Critical, StringTable.GetString(342391453))
        End Try
    End Sub
End Class
