' Lays out the holdings and watch-list tabs of the form and keeps periodic refresh work running on
' worker threads. ApplyLayout places two seven-button rows from the right edge and, unless a
' setting selects saved widths, rebuilds both lists' columns at fractions of the width. It then
' grows the panels and lists by the height change since the previous pass, moves the controls
' beneath them down by the same amount, and stores the height for the next pass. LoadColumns
' builds the columns either proportionally or from comma-separated widths held in settings. On
' each timer tick, any still-running worker is aborted and replaced. The index refresh worker
' calls back into the form through Invoke, and that callback starts the index update worker.
Imports System.Threading

Partial Public NotInheritable Class MainForm2
   Inherits Form

   ''' <summary>
   ''' Horizontal positions and proportional column widths are recomputed from the current width
   ''' alone. Heights and vertical positions are adjusted relative to the previous pass through
   ''' _layoutHeight, so the two dimensions follow different rules.
   ''' </summary>
   Private Sub ApplyLayout()

      ' Each row places its controls from the right edge, stepping left by this width plus 5
      ' pixels. The n-th control gets Left = width - n*buttonWidth - (40 + 5n). With a width of
      ' 800 and buttonWidth of 100, that gives 655, 550, 445 and so on, down to 25 for the
      ' seventh.
      Dim buttonWidth As Integer = _holdingsRefreshButton.Width

      _holdingsRefreshButton.Left = Me.Width - buttonWidth - 45

      _holdingsEditButton.Left = Me.Width - (buttonWidth * 2) - 50

      _holdingsStatusButton.Left = Me.Width - (buttonWidth * 3) - 55

      _holdingsDeleteButton.Left = Me.Width - (buttonWidth * 4) - 60

      HoldingsDetailsButton.Left = Me.Width - (buttonWidth * 5) - 65

      HoldingsNoteButton.Left = Me.Width - (buttonWidth * 6) - 70

      _holdingsAddButton.Left = Me.Width - (buttonWidth * 7) - 75

      ' Each watch button gets the same Left as the holdings button at the same position, so the
      ' two rows match column for column. Both rows step by _holdingsRefreshButton's width, so the
      ' watch buttons are expected to share that width.
      btnRefresh.Left = Me.Width - buttonWidth - 45

      _watchEditButton.Left = Me.Width - (buttonWidth * 2) - 50

      _watchStatusButton.Left = Me.Width - (buttonWidth * 3) - 55

      _watchEntryButton.Left = Me.Width - (buttonWidth * 4) - 60

      _watchDetailsButton.Left = Me.Width - (buttonWidth * 5) - 65

      _watchNoteButton.Left = Me.Width - (buttonWidth * 6) - 70

      _watchAddButton.Left = Me.Width - (buttonWidth * 7) - 75

      ' This is the same setting test as in LoadColumns. When the setting equals the compared
      ' value, the columns are left alone here, so widths that LoadColumns read from settings
      ' survive a resize. Otherwise both lists are cleared and rebuilt at fractions of the new
      ' width.
      If ReadSetting(StringTable.GetString(342392823), StringTable.GetString(342392705)) <> StringTable.GetString(342392724) Then

         _holdingsList.Columns.Clear()

         _holdingsList.View = View.Details

         _holdingsList.ShowItemToolTips = True

         _watchList.Columns.Clear()

         _watchList.View = View.Details

         _watchList.ShowItemToolTips = True

         ' Holdings widths are fractions of the width less 55, and the fourteen fractions add up
         ' to 0.979. At a form width of 855 the columns share about 783 of 800 pixels: the first
         ' becomes Math.Round(41.6) = 42 and the second Math.Round(92.8) = 93.
         _holdingsList.Columns.Add(StringTable.GetString(342392431), CInt(Math.Round((Me.Width - 55) * 0.052)), HorizontalAlignment.Left)

         _holdingsList.Columns.Add(StringTable.GetString(342392484), CInt(Math.Round((Me.Width - 55) * 0.116)), HorizontalAlignment.Left)

         _holdingsList.Columns.Add(StringTable.GetString(342392446), CInt(Math.Round((Me.Width - 55) * 0.052)), HorizontalAlignment.Left)

         _holdingsList.Columns.Add(StringTable.GetString(342392527), CInt(Math.Round((Me.Width - 55) * 0.052)), HorizontalAlignment.Left)

         _holdingsList.Columns.Add(StringTable.GetString(342392329), CInt(Math.Round((Me.Width - 55) * 0.062)), HorizontalAlignment.Left)

         _holdingsList.Columns.Add(StringTable.GetString(342392450), CInt(Math.Round((Me.Width - 55) * 0.062)), HorizontalAlignment.Left)

         _holdingsList.Columns.Add(StringTable.GetString(342392471), CInt(Math.Round((Me.Width - 55) * 0.062)), HorizontalAlignment.Left)

         _holdingsList.Columns.Add(StringTable.GetString(342392553), CInt(Math.Round((Me.Width - 55) * 0.062)), HorizontalAlignment.Left)

         _holdingsList.Columns.Add(StringTable.GetString(342392503), CInt(Math.Round((Me.Width - 55) * 0.138)), HorizontalAlignment.Left)

         _holdingsList.Columns.Add(StringTable.GetString(342392542), CInt(Math.Round((Me.Width - 55) * 0.052)), HorizontalAlignment.Left)

         _holdingsList.Columns.Add(StringTable.GetString(342392401), CInt(Math.Round((Me.Width - 55) * 0.052)), HorizontalAlignment.Left)

         _holdingsList.Columns.Add(StringTable.GetString(342392390), CInt(Math.Round((Me.Width - 55) * 0.088)), HorizontalAlignment.Left)

         _holdingsList.Columns.Add(StringTable.GetString(342392354), CInt(Math.Round((Me.Width - 55) * 0.083)), HorizontalAlignment.Left)

         _holdingsList.Columns.Add(StringTable.GetString(342392416), CInt(Math.Round((Me.Width - 55) * 0.046)), HorizontalAlignment.Left)

         ' Watch widths use the full form width, and their seven fractions add up to 0.858. The
         ' headers reuse the string IDs of holdings columns 0, 1, 8, 9, 10, 11 and 13, in that
         ' order. At a width of 800 the first column is Math.Round(46.4) = 46.
         _watchList.Columns.Add(StringTable.GetString(342392431), CInt(Math.Round(Me.Width * 0.058)), HorizontalAlignment.Left)

         _watchList.Columns.Add(StringTable.GetString(342392484), CInt(Math.Round(Me.Width * 0.15)), HorizontalAlignment.Left)

         _watchList.Columns.Add(StringTable.GetString(342392503), CInt(Math.Round(Me.Width * 0.2)), HorizontalAlignment.Left)

         _watchList.Columns.Add(StringTable.GetString(342392542), CInt(Math.Round(Me.Width * 0.1)), HorizontalAlignment.Left)

         _watchList.Columns.Add(StringTable.GetString(342392401), CInt(Math.Round(Me.Width * 0.1)), HorizontalAlignment.Left)

         _watchList.Columns.Add(StringTable.GetString(342392390), CInt(Math.Round(Me.Width * 0.1)), HorizontalAlignment.Left)

         _watchList.Columns.Add(StringTable.GetString(342392416), CInt(Math.Round(Me.Width * 0.15)), HorizontalAlignment.Left)

      End If

      _layoutWidth = Me.Width

      ' This is the height change since the previous pass. For example, growing from 600 to 650
      ' gives 50, so the lists below become 50 taller and the controls beneath them move 50 down.
      ' _layoutHeight is expected to hold the height saved at the end of the previous pass.
      Dim heightDelta As Object = Me.Height - _layoutHeight

      ' The difference is computed inline here instead of through heightDelta. The value is the
      ' same, because neither Me.Height nor _layoutHeight changes in between.
      TabPanel.Height = CInt(TabPanel.Height + (Me.Height - _layoutHeight))

      ' heightDelta is an Object, so the addition is resolved at run time and CInt turns the
      ' result back into an Integer. The panel, its group and the list each grow by the same
      ' amount, which keeps the gap between each container's bottom edge and its child's
      ' unchanged. For example, a 400-high list in a 450-high group becomes 450 in 500 after a
      ' 50-pixel increase.
      _holdingsPanel.Height = CInt(_holdingsPanel.Height + heightDelta)

      _holdingsGroup.Height = CInt(_holdingsGroup.Height + heightDelta)

      _holdingsList.Height = CInt(_holdingsList.Height + heightDelta)

      ' Each new Location keeps the current X, so the Left values set at the top of this method
      ' survive for the row controls. Only Y moves, by heightDelta.
      TotalHoldingLabel.Location = New Point(TotalHoldingLabel.Location.X, CInt(TotalHoldingLabel.Location.Y + heightDelta))

      _totalDifferenceLabel.Location = New Point(_totalDifferenceLabel.Location.X, CInt(_totalDifferenceLabel.Location.Y + heightDelta))

      TotalMarketValueLabel.Location = New Point(TotalMarketValueLabel.Location.X, CInt(TotalMarketValueLabel.Location.Y + heightDelta))

      TotalChangeLabel.Location = New Point(TotalChangeLabel.Location.X, CInt(TotalChangeLabel.Location.Y + heightDelta))

      TotalProfitLabel.Location = New Point(TotalProfitLabel.Location.X, CInt(TotalProfitLabel.Location.Y + heightDelta))

      _holdingsAddButton.Location = New Point(_holdingsAddButton.Location.X, CInt(_holdingsAddButton.Location.Y + heightDelta))

      HoldingsNoteButton.Location = New Point(HoldingsNoteButton.Location.X, CInt(HoldingsNoteButton.Location.Y + heightDelta))

      HoldingsDetailsButton.Location = New Point(HoldingsDetailsButton.Location.X, CInt(HoldingsDetailsButton.Location.Y + heightDelta))

      _holdingsDeleteButton.Location = New Point(_holdingsDeleteButton.Location.X, CInt(_holdingsDeleteButton.Location.Y + heightDelta))

      _holdingsStatusButton.Location = New Point(_holdingsStatusButton.Location.X, CInt(_holdingsStatusButton.Location.Y + heightDelta))

      _holdingsEditButton.Location = New Point(_holdingsEditButton.Location.X, CInt(_holdingsEditButton.Location.Y + heightDelta))

      _holdingsRefreshButton.Location = New Point(_holdingsRefreshButton.Location.X, CInt(_holdingsRefreshButton.Location.Y + heightDelta))

      ' The watch tab repeats the holdings sequence with the same delta. A shrink, such as 650 to
      ' 600, gives -50, and every height and Y here drops by 50.
      _watchListPanel.Height = CInt(_watchListPanel.Height + heightDelta)

      _watchListGroup.Height = CInt(_watchListGroup.Height + heightDelta)

      _watchList.Height = CInt(_watchList.Height + heightDelta)

      _watchAddButton.Location = New Point(_watchAddButton.Location.X, CInt(_watchAddButton.Location.Y + heightDelta))

      _watchNoteButton.Location = New Point(_watchNoteButton.Location.X, CInt(_watchNoteButton.Location.Y + heightDelta))

      _watchDetailsButton.Location = New Point(_watchDetailsButton.Location.X, CInt(_watchDetailsButton.Location.Y + heightDelta))

      _watchEntryButton.Location = New Point(_watchEntryButton.Location.X, CInt(_watchEntryButton.Location.Y + heightDelta))

      _watchStatusButton.Location = New Point(_watchStatusButton.Location.X, CInt(_watchStatusButton.Location.Y + heightDelta))

      _watchEditButton.Location = New Point(_watchEditButton.Location.X, CInt(_watchEditButton.Location.Y + heightDelta))

      btnRefresh.Location = New Point(btnRefresh.Location.X, CInt(btnRefresh.Location.Y + heightDelta))

      ' The height is saved only after every control has moved, so the next pass measures from
      ' this layout. Calling ApplyLayout twice without a resize gives a delta of 0 the second
      ' time, so nothing moves vertically.
      _layoutHeight = Me.Height

   End Sub

   ''' <summary>
   ''' Unlike ApplyLayout, which rebuilds columns only in the proportional case, this clears and
   ''' reconfigures both lists on every call before choosing where the widths come from.
   ''' </summary>
   Private Sub LoadColumns()

      _holdingsList.Columns.Clear()

      _holdingsList.View = View.Details

      _holdingsList.ShowItemToolTips = True

      _watchList.Columns.Clear()

      _watchList.View = View.Details

      _watchList.ShowItemToolTips = True

      ' These fractions match the ones in ApplyLayout, so changing a column's share means editing
      ' it in both methods.
      If ReadSetting(StringTable.GetString(342392823), StringTable.GetString(342392705)) <> StringTable.GetString(342392724) Then

         _holdingsList.Columns.Add(StringTable.GetString(342392431), CInt(Math.Round((Me.Width - 55) * 0.052)), HorizontalAlignment.Left)

         _holdingsList.Columns.Add(StringTable.GetString(342392484), CInt(Math.Round((Me.Width - 55) * 0.116)), HorizontalAlignment.Left)

         _holdingsList.Columns.Add(StringTable.GetString(342392446), CInt(Math.Round((Me.Width - 55) * 0.052)), HorizontalAlignment.Left)

         _holdingsList.Columns.Add(StringTable.GetString(342392527), CInt(Math.Round((Me.Width - 55) * 0.052)), HorizontalAlignment.Left)

         _holdingsList.Columns.Add(StringTable.GetString(342392329), CInt(Math.Round((Me.Width - 55) * 0.062)), HorizontalAlignment.Left)

         _holdingsList.Columns.Add(StringTable.GetString(342392450), CInt(Math.Round((Me.Width - 55) * 0.062)), HorizontalAlignment.Left)

         _holdingsList.Columns.Add(StringTable.GetString(342392471), CInt(Math.Round((Me.Width - 55) * 0.062)), HorizontalAlignment.Left)

         _holdingsList.Columns.Add(StringTable.GetString(342392553), CInt(Math.Round((Me.Width - 55) * 0.062)), HorizontalAlignment.Left)

         _holdingsList.Columns.Add(StringTable.GetString(342392503), CInt(Math.Round((Me.Width - 55) * 0.138)), HorizontalAlignment.Left)

         _holdingsList.Columns.Add(StringTable.GetString(342392542), CInt(Math.Round((Me.Width - 55) * 0.052)), HorizontalAlignment.Left)

         _holdingsList.Columns.Add(StringTable.GetString(342392401), CInt(Math.Round((Me.Width - 55) * 0.052)), HorizontalAlignment.Left)

         _holdingsList.Columns.Add(StringTable.GetString(342392390), CInt(Math.Round((Me.Width - 55) * 0.088)), HorizontalAlignment.Left)

         _holdingsList.Columns.Add(StringTable.GetString(342392354), CInt(Math.Round((Me.Width - 55) * 0.083)), HorizontalAlignment.Left)

         _holdingsList.Columns.Add(StringTable.GetString(342392416), CInt(Math.Round((Me.Width - 55) * 0.046)), HorizontalAlignment.Left)

         _watchList.Columns.Add(StringTable.GetString(342392431), CInt(Math.Round(Me.Width * 0.058)), HorizontalAlignment.Left)

         _watchList.Columns.Add(StringTable.GetString(342392484), CInt(Math.Round(Me.Width * 0.15)), HorizontalAlignment.Left)

         _watchList.Columns.Add(StringTable.GetString(342392503), CInt(Math.Round(Me.Width * 0.2)), HorizontalAlignment.Left)

         _watchList.Columns.Add(StringTable.GetString(342392542), CInt(Math.Round(Me.Width * 0.1)), HorizontalAlignment.Left)

         _watchList.Columns.Add(StringTable.GetString(342392401), CInt(Math.Round(Me.Width * 0.1)), HorizontalAlignment.Left)

         _watchList.Columns.Add(StringTable.GetString(342392390), CInt(Math.Round(Me.Width * 0.1)), HorizontalAlignment.Left)

         _watchList.Columns.Add(StringTable.GetString(342392416), CInt(Math.Round(Me.Width * 0.15)), HorizontalAlignment.Left)

      Else

         ' Each saved width belongs to the column added at the same position below. Since each
         ' index is read directly, holdingsWidths needs at least fourteen entries and
         ' watchListWidths at least seven.
         Dim holdingsWidths() As String = ReadSetting(StringTable.GetString(342392823), StringTable.GetString(342392375)).Split(New Char() {","c})

         Dim watchListWidths() As String = ReadSetting(StringTable.GetString(342392823), StringTable.GetString(342392275)).Split(New Char() {","c})

         ' CInt converts each entry, so "95" gives 95 and "95.6" rounds to 96, while an entry that
         ' is not a number throws. An empty setting splits into one empty entry, so CInt fails on
         ' it before any column is added and the lists stay cleared.
         _holdingsList.Columns.Add(StringTable.GetString(342392431), CInt(holdingsWidths(0)), HorizontalAlignment.Left)

         _holdingsList.Columns.Add(StringTable.GetString(342392484), CInt(holdingsWidths(1)), HorizontalAlignment.Left)

         _holdingsList.Columns.Add(StringTable.GetString(342392446), CInt(holdingsWidths(2)), HorizontalAlignment.Left)

         _holdingsList.Columns.Add(StringTable.GetString(342392527), CInt(holdingsWidths(3)), HorizontalAlignment.Left)

         _holdingsList.Columns.Add(StringTable.GetString(342392329), CInt(holdingsWidths(4)), HorizontalAlignment.Left)

         _holdingsList.Columns.Add(StringTable.GetString(342392450), CInt(holdingsWidths(5)), HorizontalAlignment.Left)

         _holdingsList.Columns.Add(StringTable.GetString(342392471), CInt(holdingsWidths(6)), HorizontalAlignment.Left)

         _holdingsList.Columns.Add(StringTable.GetString(342392553), CInt(holdingsWidths(7)), HorizontalAlignment.Left)

         _holdingsList.Columns.Add(StringTable.GetString(342392503), CInt(holdingsWidths(8)), HorizontalAlignment.Left)

         _holdingsList.Columns.Add(StringTable.GetString(342392542), CInt(holdingsWidths(9)), HorizontalAlignment.Left)

         _holdingsList.Columns.Add(StringTable.GetString(342392401), CInt(holdingsWidths(10)), HorizontalAlignment.Left)

         _holdingsList.Columns.Add(StringTable.GetString(342392390), CInt(holdingsWidths(11)), HorizontalAlignment.Left)

         _holdingsList.Columns.Add(StringTable.GetString(342392354), CInt(holdingsWidths(12)), HorizontalAlignment.Left)

         _holdingsList.Columns.Add(StringTable.GetString(342392416), CInt(holdingsWidths(13)), HorizontalAlignment.Left)

         ' The watch widths are checked independently of the holdings widths. A watch setting with
         ' fewer than seven entries throws only after all fourteen holdings columns have been
         ' added.
         _watchList.Columns.Add(StringTable.GetString(342392431), CInt(watchListWidths(0)), HorizontalAlignment.Left)

         _watchList.Columns.Add(StringTable.GetString(342392484), CInt(watchListWidths(1)), HorizontalAlignment.Left)

         _watchList.Columns.Add(StringTable.GetString(342392503), CInt(watchListWidths(2)), HorizontalAlignment.Left)

         _watchList.Columns.Add(StringTable.GetString(342392542), CInt(watchListWidths(3)), HorizontalAlignment.Left)

         _watchList.Columns.Add(StringTable.GetString(342392401), CInt(watchListWidths(4)), HorizontalAlignment.Left)

         _watchList.Columns.Add(StringTable.GetString(342392390), CInt(watchListWidths(5)), HorizontalAlignment.Left)

         _watchList.Columns.Add(StringTable.GetString(342392416), CInt(watchListWidths(6)), HorizontalAlignment.Left)

      End If

   End Sub

   ''' <summary>
   ''' Each tick starts two worker threads. Both fields must already hold Thread objects before the
   ''' first tick, because IsAlive is read on them directly.
   ''' </summary>
   Private Sub OnRefresh(sender As Object, e As EventArgs) Handles RefreshTimer.Tick

      ' Abort is requested on a worker left running from the previous tick before the field is
      ' overwritten. Abort does not wait for that thread to end, so it may still be finishing when
      ' its replacement starts.
      If _indexRefreshThread.IsAlive Then
         _indexRefreshThread.Abort()

      End If

      ' The new worker runs InvokeRefreshIndexStrip, which hands RefreshIndexStrip to the form's
      ' thread. That method in turn replaces _indexUpdateThread.
      _indexRefreshThread = New Thread(AddressOf InvokeRefreshIndexStrip)

      _indexRefreshThread.Start()

      If _quotesThread.IsAlive Then
         _quotesThread.Abort()

      End If

      ' The second worker follows the same replace-and-start pattern, independently of the index
      ' thread, so one may restart while the other is still running.
      _quotesThread = New Thread(AddressOf InvokeRefreshQuotes)

      _quotesThread.Start()

   End Sub

   ''' <summary>
   ''' Uses the same restart pattern for the index strip's update thread, so each tick replaces an
   ''' unfinished update.
   ''' </summary>
   Private Sub RefreshIndexStrip(sender As Object, e As EventArgs) Handles IndexTimer.Tick

      ' This method has two entry points: IndexTimer.Tick and the Invoke call in
      ' InvokeRefreshIndexStrip. Either way it runs on the form's thread, so only the field for
      ' the update worker is touched here.
      If _indexUpdateThread.IsAlive Then
         _indexUpdateThread.Abort()

      End If

      ' After this assignment the field points to the newest worker, so the next call checks and
      ' aborts only that one.
      _indexUpdateThread = New Thread(AddressOf InvokeUpdateIndexStrip)

      _indexUpdateThread.Start()

   End Sub

   ''' <summary>
   ''' Runs on _indexRefreshThread. It passes RefreshIndexStrip to Invoke on this form instead of calling it
   ''' directly from the worker.
   ''' </summary>
   Private Sub InvokeRefreshIndexStrip()

      ' Invoke runs RefreshIndexStrip on the thread that owns the form's handle and blocks this
      ' worker until it returns. The worker therefore ends just after the update thread has been
      ' started. Me and EventArgs.Empty fill the handler's sender and e parameters.
      Me.Invoke(New EventHandler(AddressOf RefreshIndexStrip), Me, EventArgs.Empty)

   End Sub

End Class
