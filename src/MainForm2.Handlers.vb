Imports System.Threading
Imports System.Xml

Partial Public NotInheritable Class MainForm2
    Inherits Form

    Private Sub SaveSelectedEntries(ByVal sender As Object, ByVal e As EventArgs)
        ' An empty list returns before the confirmation prompt appears.
        If GetCount(GetItems(ReadToolTipText(Me))) <= 0 Then
            Return
        End If
        FocusControl(ReadToolTipText(Me))
        If ShowMsgBox(StringTable.Lookup(342390118), MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation, StringTable.Lookup(342390141)) <> MsgBoxResult.Yes Then
            Return
        End If
        ' The first selected index is captured before any entry is removed.
        Try
            Mode = GetIndexAt(GetSelectedIndices(ReadToolTipText(Me)), 0)
        Catch ex As Exception
        End Try
        Try
            For Each item As ListViewItem In GetSelectedItems(ReadToolTipText(Me))
                Dim root As Object = GetDocumentElement(SettingsDocument)
                Dim name As String = DirectCast(GetItemText(item), String)
                Dim path As String = DirectCast(ConcatText(StringTable.Lookup(342390440), name, StringTable.Lookup(342390354)), String)
                Dim node As XmlNode = DirectCast(SelectNode(SettingsDocument, path), XmlNode)
                RemoveChildNode(root, node)
            Next
        Catch ex As Exception
            ShowMsgBox(ConcatStrings(StringTable.Lookup(342390030), GetExceptionMessage(ex)), MsgBoxStyle.Exclamation, StringTable.Lookup(342391453))
        End Try
        ' The save below runs even when the removal loop above threw, so entries removed before
        ' the failure are still written out.
        Dim args As Object() = New Object() {Config.DocumentPath}
        Dim copyBack As Boolean() = New Boolean() {True}
        ' The path goes in through a by-reference argument of a late-bound call, and copyBack(0)
        ' reports whether the callee changed it. Only then is the new value copied back into
        ' Config.DocumentPath.
        LateCallMember(SettingsDocument, Nothing, StringTable.Lookup(342390374), args, Nothing, Nothing, copyBack, True)
        If copyBack(0) Then
            Config.DocumentPath = CopyObjectValue(args(0))
        End If
        ShowMsgBox(StringTable.Lookup(342390095), MsgBoxStyle.Information, StringTable.Lookup(342391453))
        SetEnabled(ReadColumnValue(Me), True)
        ClickButton(ReadColumnValue(Me))
    End Sub

    Private Sub RefreshSelectionState(ByVal sender As Object, ByVal e As EventArgs)
        FocusControl(ReadListItems(Me))
        ' Returning on an empty list keeps the focused-item reads below from running with no rows.
        If GetCount(GetItems(ReadListItems(Me))) <= 0 Then
            Return
        End If
        ' The title comes from column 1 and the label wraps column 0 between two strings. The edit
        ' and status handlers follow the same pattern.
        SetFormTitle(GetEntryForm(GetForms()), GetSubItemText(GetSubItemAt(GetSubItems(GetFocusedItem(ReadListItems(Me))), 1)))
        SetLabelContent(GetEntryLabel(GetEntryForm(GetForms())), ConcatText(StringTable.Lookup(342390329), GetSubItemText(GetSubItemAt(GetSubItems(GetFocusedItem(ReadListItems(Me))), 0)), StringTable.Lookup(342390241)))
        ShowForm(GetEntryForm(GetForms()))
    End Sub

    Private Sub ApplyEntryChanges(ByVal sender As Object, ByVal e As EventArgs)
        FocusControl(ReadListItems(Me))
        If GetCount(GetItems(ReadListItems(Me))) <= 0 Then
            Return
        End If
        SetFormTitle(GetEditForm(GetForms()), GetSubItemText(GetSubItemAt(GetSubItems(GetFocusedItem(ReadListItems(Me))), 1)))
        SetLabelContent(GetEditLabel(GetEditForm(GetForms())), ConcatText(StringTable.Lookup(342390252), GetSubItemText(GetSubItemAt(GetSubItems(GetFocusedItem(ReadListItems(Me))), 0)), StringTable.Lookup(342390241)))
        ShowForm(GetEditForm(GetForms()))
    End Sub

    Private Sub ToggleEntryStatus(ByVal sender As Object, ByVal e As EventArgs)
        FocusControl(ReadListItems(Me))
        If GetCount(GetItems(ReadListItems(Me))) <= 0 Then
            Return
        End If
        SetFormTitle(GetStatusForm(GetForms()), GetSubItemText(GetSubItemAt(GetSubItems(GetFocusedItem(ReadListItems(Me))), 1)))
        SetLabelContent(GetStatusLabel(GetStatusForm(GetForms())), ConcatText(StringTable.Lookup(342390167), GetSubItemText(GetSubItemAt(GetSubItems(GetFocusedItem(ReadListItems(Me))), 0)), StringTable.Lookup(342390241)))
        ShowForm(GetStatusForm(GetForms()))
    End Sub

    Private Sub ReloadEntryList(ByVal sender As Object, ByVal e As EventArgs)
        FocusControl(ReadListItems(Me))
        ShowForm(GetDataSourceApi(GetForms()))
    End Sub

    Private Sub ProcessEntryUpdates(ByVal sender As Object, ByVal e As EventArgs)
        FocusControl(ReadListItems(Me))
        If GetCount(GetItems(ReadListItems(Me))) <= 0 Then
            Return
        End If
        SetFormTitle(GetDataSourceApd(GetForms()), ConcatStrings(StringTable.Lookup(342390082), GetSubItemText(GetSubItemAt(GetSubItems(GetFocusedItem(ReadListItems(Me))), 1))))
        ' The value field is made read-only before it is filled with column 0; column 6 fills the
        ' data field.
        SetEditable(GetRecordValue(GetDataSourceApd(GetForms())), False)
        DirectCast(GetDataSourceApd(GetForms()), SettingsForm).Message = DirectCast(GetSubItemText(GetSubItemAt(GetSubItems(GetFocusedItem(ReadListItems(Me))), 0)), String)
        SetValueText(GetRecordValue(GetDataSourceApd(GetForms())), GetSubItemText(GetSubItemAt(GetSubItems(GetFocusedItem(ReadListItems(Me))), 0)))
        SetValueText(GetRecordData(GetDataSourceApd(GetForms())), GetSubItemText(GetSubItemAt(GetSubItems(GetFocusedItem(ReadListItems(Me))), 6)))
        Try
            Mode = GetIndexAt(GetSelectedIndices(ReadListItems(Me)), 0)
        Catch ex As Exception
        End Try
        ' A failed lookup above leaves Mode unchanged. Index 0 is raised to 1, so rows 0 and 1
        ' both reach the dialog as 1.
        If Mode = 0 Then
            Mode = 1
        End If
        ShowForm(GetDataSourceApd(GetForms()))
    End Sub

    Private Sub StopWorkerThreads(ByVal sender As Object, ByVal e As EventArgs)
        FocusControl(ReadListItems(Me))
        ' These lines abort and restart both threads rather than only stopping them. _exportThread
        ' is rerun on LoadDocument.
        If IsThreadAlive(_loadThread) Then
            AbortThread(_loadThread)
        End If
        _loadThread = New Thread(AddressOf WireEvents)
        StartThread(_loadThread)
        If IsThreadAlive(_exportThread) Then
            AbortThread(_exportThread)
        End If
        _exportThread = New Thread(AddressOf LoadDocument)
        StartThread(_exportThread)
    End Sub

    Private Sub ShowEntryDetails(ByVal sender As Object, ByVal e As EventArgs)
        If GetFocusedItem(ReadListItems(Me)) Is Nothing Then
            Return
        End If
        ' Only the first six characters of column 0 go into the link.
        OpenLink(ConcatText(StringTable.Lookup(342391253), SubstringOf(GetSubItemText(GetSubItemAt(GetSubItems(GetFocusedItem(ReadListItems(Me))), 0)), 0, 6), StringTable.Lookup(342391173)))
    End Sub

    Private Function FormatText(ByVal section As String, ByVal key As String) As String
        Dim length As Integer
        Dim size As Integer
        Dim buffer As String
        Dim path As String
        ' This capacity must match the buffer length built from it.
        size = 255
        buffer = DirectCast(BuildSpaces(size), String)
        path = DirectCast(ConcatStrings(GetStartupPath(), StringTable.Lookup(342390049)), String)
        Dim defaultValue As String = String.Empty
        ' The result is the number of characters copied into the 255-space buffer. The buffer is
        ' cut to that length, so "30" comes back as a two-character string. A missing key and an
        ' empty value both give an empty string.
        length = TextParser.ProfileString(section, key, defaultValue, buffer, size, path)
        If length <> 0 Then
            buffer = DirectCast(SubstringOf(buffer, 0, length), String)
        Else
            buffer = String.Empty
        End If
        Return buffer
    End Function

    Private Function ResolveValue(ByVal section As String, ByVal key As String, ByVal value As String) As String
        Dim path As String
        path = DirectCast(ConcatStrings(GetStartupPath(), StringTable.Lookup(342390049)), String)
        ' A zero return means the write failed; the message then carries the last Win32 error
        ' code.
        If TextParser.ProfileString(section, key, value, path) = 0 Then
            ShowMessage(ConcatStrings(StringTable.Lookup(342390071), IntToText(GetLastDllError(GetErrObject()))))
        End If
        ' The result is always Nothing; callers learn of failure only through the message box
        ' shown above.
        Return Nothing
    End Function

    Private Sub ExportEntriesToFile(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' The flag is written first, then applied to the window from the same check box.
            ResolveValue(StringTable.Lookup(342392823), StringTable.Lookup(342392592), DirectCast(BoolToText(IsCheckBoxChecked(ReadStatusLabel(Me))), String))
            SetTopMost(Me, IsCheckBoxChecked(ReadStatusLabel(Me)))
        Catch ex As Exception
            ShowMsgBox(ConcatStrings(StringTable.Lookup(342389956), GetExceptionMessage(ex)), MsgBoxStyle.Critical, StringTable.Lookup(342391453))
        End Try
    End Sub

    Private Sub SaveWindowSize(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ResolveValue(StringTable.Lookup(342392823), StringTable.Lookup(342392694), DirectCast(BoolToText(IsCheckBoxChecked(ReadHeaderText(Me))), String))
            ' Both values are stored as the two numbers joined by the separator; X=100, Y=50 gives
            ' 100, the separator, then 50.
            ResolveValue(StringTable.Lookup(342392823), StringTable.Lookup(342392679), DirectCast(ConcatText(IntToText(GetFormLocation(Me).X), StringTable.Lookup(342392181), IntToText(GetFormLocation(Me).Y)), String))
            ResolveValue(StringTable.Lookup(342392823), StringTable.Lookup(342392581), DirectCast(ConcatText(IntToText(GetFormSize(Me).Width), StringTable.Lookup(342392181), IntToText(GetFormSize(Me).Height)), String))
        Catch ex As Exception
            ShowMsgBox(ConcatStrings(StringTable.Lookup(342389956), GetExceptionMessage(ex)), MsgBoxStyle.Critical, StringTable.Lookup(342391453))
        End Try
    End Sub

    Private Sub BuildReportText(ByVal sender As Object, ByVal e As EventArgs)
        Dim i As Integer
        Dim j As Integer
        Try
            Dim primaryWidths As String = String.Empty
            Dim secondaryWidths As String = String.Empty
            ' The loops expect at least 14 columns here and 7 in the second list. A shorter list
            ' ends in the catch below, before anything is written.
            For i = 0 To 13
                primaryWidths = DirectCast(ConcatText(primaryWidths, IntToText(GetColumnHeaderWidth(GetColumnAt(GetColumns(ReadToolTipText(Me)), i))), StringTable.Lookup(342392181)), String)
            Next
            ' This drops exactly one trailing character, so it strips the separator only when that
            ' separator is one character long.
            primaryWidths = DirectCast(SubstringOf(primaryWidths, 0, GetLength(primaryWidths) - 1), String)
            For j = 0 To 6
                secondaryWidths = DirectCast(ConcatText(secondaryWidths, IntToText(GetColumnHeaderWidth(GetColumnAt(GetColumns(ReadListItems(Me)), j))), StringTable.Lookup(342392181)), String)
            Next
            secondaryWidths = DirectCast(SubstringOf(secondaryWidths, 0, GetLength(secondaryWidths) - 1), String)
            ResolveValue(StringTable.Lookup(342392823), StringTable.Lookup(342392705), DirectCast(BoolToText(IsCheckBoxChecked(ReadSourcePath(Me))), String))
            ResolveValue(StringTable.Lookup(342392823), StringTable.Lookup(342392375), primaryWidths)
            ResolveValue(StringTable.Lookup(342392823), StringTable.Lookup(342392275), secondaryWidths)
            ' This runs only after all three keys are written.
            Me.LoadColumns()
        Catch ex As Exception
            ShowMsgBox(ConcatStrings(StringTable.Lookup(342389956), GetExceptionMessage(ex)), MsgBoxStyle.Critical, StringTable.Lookup(342391453))
        End Try
    End Sub

    Private Sub RunTimedRefresh(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ResolveValue(StringTable.Lookup(342392823), StringTable.Lookup(342392739), DirectCast(GetComboBoxText(ReadTargetPath(Me)), String))
            If ParseDouble(GetComboBoxText(ReadTargetPath(Me))) <> 0 Then
                SetTimerEnabled(ReadIntervalText(Me), True)
                ' The interval is read back from the INI key just written, not from the combo
                ' text. Seconds become milliseconds, so 2.5 gives 2500. The key is written before
                ' the text is parsed, so text that fails to parse is still stored.
                SetTimerInterval(ReadIntervalText(Me), CInt(RoundValue(ParseDouble(FormatText(StringTable.Lookup(342392823), StringTable.Lookup(342392739))) * 1000)))
            Else
                SetTimerEnabled(ReadIntervalText(Me), False)
            End If
        Catch ex As Exception
            ShowMsgBox(ConcatStrings(StringTable.Lookup(342389956), GetExceptionMessage(ex)), MsgBoxStyle.Critical, StringTable.Lookup(342391453))
        End Try
    End Sub

    Private Sub RunTimedCheck(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ResolveValue(StringTable.Lookup(342392823), StringTable.Lookup(342392649), DirectCast(GetComboBoxText(ReadFileName(Me)), String))
            If ParseDouble(GetComboBoxText(ReadFileName(Me))) <> 0 Then
                SetTimerEnabled(ReadTimerTag(Me), True)
                SetTimerInterval(ReadTimerTag(Me), CInt(RoundValue(ParseDouble(FormatText(StringTable.Lookup(342392823), StringTable.Lookup(342392649))) * 1000)))
            Else
                SetTimerEnabled(ReadTimerTag(Me), False)
            End If
        Catch ex As Exception
            ShowMsgBox(ConcatStrings(StringTable.Lookup(342389956), GetExceptionMessage(ex)), MsgBoxStyle.Critical, StringTable.Lookup(342391453))
        End Try
    End Sub

    Private Sub ManageWorkerThreads(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ResolveValue(StringTable.Lookup(342392823), StringTable.Lookup(342392766), DirectCast(GetComboBoxText(ReadFooterText(Me)), String))
            ' RefreshInterval is set before the worker threads are restarted below.
            RefreshInterval = ParseInteger(GetComboBoxText(ReadFooterText(Me)))
            Me.UpdateFonts()
            ' Any live loader and monitor are aborted before replacements start, so each field
            ' holds only the newest thread.
            If IsThreadAlive(_loadThread) Then
                AbortThread(_loadThread)
            End If
            _loadThread = New Thread(AddressOf WireEvents)
            StartThread(_loadThread)
            If IsThreadAlive(_monitor) Then
                AbortThread(_monitor)
            End If
            _monitor = New Thread(AddressOf LoadSettings)
            StartThread(_monitor)
        Catch ex As Exception
            ShowMsgBox(ConcatStrings(StringTable.Lookup(342389956), GetExceptionMessage(ex)), MsgBoxStyle.Critical, StringTable.Lookup(342391453))
        End Try
    End Sub

    Private Sub RunStartupSequence(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ResolveValue(StringTable.Lookup(342392823), StringTable.Lookup(342392592), StringTable.Lookup(342392624))
            ' The key is written first; the window and both check boxes are then cleared to match
            ' the reset.
            SetTopMost(Me, False)
            SetChecked(ReadStatusLabel(Me), False)
            SetChecked(ReadHeaderText(Me), False)
            ResolveValue(StringTable.Lookup(342392823), StringTable.Lookup(342392694), DirectCast(BoolToText(IsCheckBoxChecked(ReadHeaderText(Me))), String))
            SetChecked(ReadSourcePath(Me), False)
            ResolveValue(StringTable.Lookup(342392823), StringTable.Lookup(342392705), DirectCast(BoolToText(IsCheckBoxChecked(ReadSourcePath(Me))), String))
            Me.LoadColumns()
            ' The INI keys get values from the string table, while the controls are set to 30, 60
            ' and 10. The timers therefore get 30000 ms and 60000 ms, taken from the combo text.
            ResolveValue(StringTable.Lookup(342392823), StringTable.Lookup(342392739), StringTable.Lookup(342389997))
            SetComboText(ReadTargetPath(Me), IntToText(30))
            SetTimerEnabled(ReadIntervalText(Me), True)
            SetTimerInterval(ReadIntervalText(Me), CInt(RoundValue(ParseDouble(GetComboBoxText(ReadTargetPath(Me))) * 1000)))
            ResolveValue(StringTable.Lookup(342392823), StringTable.Lookup(342392649), StringTable.Lookup(342389983))
            SetComboText(ReadFileName(Me), IntToText(60))
            SetTimerEnabled(ReadTimerTag(Me), True)
            SetTimerInterval(ReadTimerTag(Me), CInt(RoundValue(ParseDouble(GetComboBoxText(ReadFileName(Me))) * 1000)))
            ResolveValue(StringTable.Lookup(342392823), StringTable.Lookup(342392766), StringTable.Lookup(342389988))
            SetComboText(ReadFooterText(Me), IntToText(10))
            RefreshInterval = 10
            Me.UpdateFonts()
            If IsThreadAlive(_loadThread) Then
                AbortThread(_loadThread)
            End If
            _loadThread = New Thread(AddressOf WireEvents)
            StartThread(_loadThread)
            If IsThreadAlive(_monitor) Then
                AbortThread(_monitor)
            End If
            _monitor = New Thread(AddressOf LoadSettings)
            StartThread(_monitor)
            ShowMsgBox(StringTable.Lookup(342390010), MsgBoxStyle.Information, StringTable.Lookup(342391453))
        Catch ex As Exception
            ShowMsgBox(ConcatStrings(StringTable.Lookup(342389905), GetExceptionMessage(ex)), MsgBoxStyle.Critical, StringTable.Lookup(342391453))
        End Try
    End Sub
End Class
