Imports System.Threading

Partial Public NotInheritable Class MainForm2
   Inherits Form

#Region "UI"

   Private Sub ApplyLayout()

      ' Each row places its controls from the right edge, stepping left by this width plus 5
      ' pixels. The n-th control gets Left = width - n*dr - (40 + 5n). With a width of 800 and dr
      ' of 100, that gives 655, 550, 445 and so on, down to 25 for the seventh.
      Dim dr As Integer = GetContentWidth(ReadColumnValue(Me))

      SetLeftPosition(ReadColumnValue(Me), GetWidth(Me) - dr - 45)

      SetLeftPosition(ReadPrimaryLabel(Me), GetWidth(Me) - (dr * 2) - 50)

      SetLeftPosition(ReadSecondaryLabel(Me), GetWidth(Me) - (dr * 3) - 55)

      SetLeftPosition(ReadHeaderRow(Me), GetWidth(Me) - (dr * 4) - 60)

      SetLeftPosition(ReadDetailRow(Me), GetWidth(Me) - (dr * 5) - 65)

      SetLeftPosition(ReadSummaryRow(Me), GetWidth(Me) - (dr * 6) - 70)

      SetLeftPosition(ReadFooterRow(Me), GetWidth(Me) - (dr * 7) - 75)

      ' The second row reuses the same seven offsets, so its controls line up with the first row
      ' column by column.
      SetLeftPosition(ReadMarginValue(Me), GetWidth(Me) - dr - 45)

      SetLeftPosition(ReadPaddingValue(Me), GetWidth(Me) - (dr * 2) - 50)

      SetLeftPosition(ReadBorderValue(Me), GetWidth(Me) - (dr * 3) - 55)

      SetLeftPosition(ReadShadowValue(Me), GetWidth(Me) - (dr * 4) - 60)

      SetLeftPosition(ReadAnchorValue(Me), GetWidth(Me) - (dr * 5) - 65)

      SetLeftPosition(ReadDockValue(Me), GetWidth(Me) - (dr * 6) - 70)

      SetLeftPosition(ReadTabValue(Me), GetWidth(Me) - (dr * 7) - 75)

      ' Columns are rebuilt from default shares only when this comparison is non-zero. Otherwise
      ' the columns already present, including saved widths applied by LoadColumns, are left
      ' unchanged on resize.
      If CompareStrings(FormatText(StringTable.wl(342392823), StringTable.wl(342392705)), StringTable.wl(342392724), False) <> 0 Then

         ClearColumns(GetColumns(ReadToolTipText(Me)))

         SetListViewMode(ReadToolTipText(Me), View.Details)

         SetShowItemToolTips(ReadToolTipText(Me), True)

         ClearColumns(GetColumns(ReadListItems(Me)))

         SetListViewMode(ReadListItems(Me), View.Details)

         SetShowItemToolTips(ReadListItems(Me), True)

         ' The first list divides the width less 55 pixels. Its fourteen shares add up to 0.979,
         ' so at a width of 1055 the columns total about 979 pixels, and the first one is 52.
         AddColumn(GetColumns(ReadToolTipText(Me)), StringTable.wl(342392431), CInt(RoundValue((GetWidth(Me) - 55) * 0.052)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadToolTipText(Me)), StringTable.wl(342392484), CInt(RoundValue((GetWidth(Me) - 55) * 0.116)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadToolTipText(Me)), StringTable.wl(342392446), CInt(RoundValue((GetWidth(Me) - 55) * 0.052)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadToolTipText(Me)), StringTable.wl(342392527), CInt(RoundValue((GetWidth(Me) - 55) * 0.052)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadToolTipText(Me)), StringTable.wl(342392329), CInt(RoundValue((GetWidth(Me) - 55) * 0.062)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadToolTipText(Me)), StringTable.wl(342392450), CInt(RoundValue((GetWidth(Me) - 55) * 0.062)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadToolTipText(Me)), StringTable.wl(342392471), CInt(RoundValue((GetWidth(Me) - 55) * 0.062)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadToolTipText(Me)), StringTable.wl(342392553), CInt(RoundValue((GetWidth(Me) - 55) * 0.062)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadToolTipText(Me)), StringTable.wl(342392503), CInt(RoundValue((GetWidth(Me) - 55) * 0.138)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadToolTipText(Me)), StringTable.wl(342392542), CInt(RoundValue((GetWidth(Me) - 55) * 0.052)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadToolTipText(Me)), StringTable.wl(342392401), CInt(RoundValue((GetWidth(Me) - 55) * 0.052)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadToolTipText(Me)), StringTable.wl(342392390), CInt(RoundValue((GetWidth(Me) - 55) * 0.088)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadToolTipText(Me)), StringTable.wl(342392354), CInt(RoundValue((GetWidth(Me) - 55) * 0.083)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadToolTipText(Me)), StringTable.wl(342392416), CInt(RoundValue((GetWidth(Me) - 55) * 0.046)), HorizontalAlignment.Left)

         ' The second list divides the full width. Its seven shares add up to 0.858, for example
         ' 58, 150, 200, 100, 100, 100 and 150 pixels at a width of 1000. Several titles repeat
         ' those of the first list in a different order.
         AddColumn(GetColumns(ReadListItems(Me)), StringTable.wl(342392431), CInt(RoundValue(GetWidth(Me) * 0.058)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadListItems(Me)), StringTable.wl(342392484), CInt(RoundValue(GetWidth(Me) * 0.15)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadListItems(Me)), StringTable.wl(342392503), CInt(RoundValue(GetWidth(Me) * 0.2)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadListItems(Me)), StringTable.wl(342392542), CInt(RoundValue(GetWidth(Me) * 0.1)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadListItems(Me)), StringTable.wl(342392401), CInt(RoundValue(GetWidth(Me) * 0.1)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadListItems(Me)), StringTable.wl(342392390), CInt(RoundValue(GetWidth(Me) * 0.1)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadListItems(Me)), StringTable.wl(342392416), CInt(RoundValue(GetWidth(Me) * 0.15)), HorizontalAlignment.Left)

      End If

      _clientWidth = GetWidth(Me)

      ' This is the height change since the previous pass. For example, growing from 600 to 650
      ' gives 50, so the lists below become 50 taller and the controls beneath them move 50 down.
      ' _itemProvider is expected to hold the height saved at the end of the previous pass.
      Dim heightDelta As Object = SubtractValues(GetHeight(Me), _itemProvider)

      SetHeight(ReadListHeaderText(Me), ConvertToInteger(AddValues(GetContentHeight(ReadListHeaderText(Me)), SubtractValues(GetHeight(Me), _itemProvider))))

      SetHeight(ReadSelectedIndex(Me), ConvertToInteger(AddValues(GetContentHeight(ReadSelectedIndex(Me)), heightDelta)))

      SetHeight(ReadSelectedText(Me), ConvertToInteger(AddValues(GetContentHeight(ReadSelectedText(Me)), heightDelta)))

      SetHeight(ReadToolTipText(Me), ConvertToInteger(AddValues(GetContentHeight(ReadToolTipText(Me)), heightDelta)))

      ' SetLocation keeps the current X, so the Left values set at the top of this method survive
      ' for the row controls. Only Y moves, by heightDelta.
      SetLocation(ReadFontName(Me), New Point(GetLocation(ReadFontName(Me)).X, ConvertToInteger(AddValues(GetLocation(ReadFontName(Me)).Y, heightDelta))))

      SetLocation(ReadLimitValue(Me), New Point(GetLocation(ReadLimitValue(Me)).X, ConvertToInteger(AddValues(GetLocation(ReadLimitValue(Me)).Y, heightDelta))))

      SetLocation(ReadThresholdValue(Me), New Point(GetLocation(ReadThresholdValue(Me)).X, ConvertToInteger(AddValues(GetLocation(ReadThresholdValue(Me)).Y, heightDelta))))

      SetLocation(ReadFilterValue(Me), New Point(GetLocation(ReadFilterValue(Me)).X, ConvertToInteger(AddValues(GetLocation(ReadFilterValue(Me)).Y, heightDelta))))

      SetLocation(ReadSortValue(Me), New Point(GetLocation(ReadSortValue(Me)).X, ConvertToInteger(AddValues(GetLocation(ReadSortValue(Me)).Y, heightDelta))))

      SetLocation(ReadFooterRow(Me), New Point(GetLocation(ReadFooterRow(Me)).X, ConvertToInteger(AddValues(GetLocation(ReadFooterRow(Me)).Y, heightDelta))))

      SetLocation(ReadSummaryRow(Me), New Point(GetLocation(ReadSummaryRow(Me)).X, ConvertToInteger(AddValues(GetLocation(ReadSummaryRow(Me)).Y, heightDelta))))

      SetLocation(ReadDetailRow(Me), New Point(GetLocation(ReadDetailRow(Me)).X, ConvertToInteger(AddValues(GetLocation(ReadDetailRow(Me)).Y, heightDelta))))

      SetLocation(ReadHeaderRow(Me), New Point(GetLocation(ReadHeaderRow(Me)).X, ConvertToInteger(AddValues(GetLocation(ReadHeaderRow(Me)).Y, heightDelta))))

      SetLocation(ReadSecondaryLabel(Me), New Point(GetLocation(ReadSecondaryLabel(Me)).X, ConvertToInteger(AddValues(GetLocation(ReadSecondaryLabel(Me)).Y, heightDelta))))

      SetLocation(ReadPrimaryLabel(Me), New Point(GetLocation(ReadPrimaryLabel(Me)).X, ConvertToInteger(AddValues(GetLocation(ReadPrimaryLabel(Me)).Y, heightDelta))))

      SetLocation(ReadColumnValue(Me), New Point(GetLocation(ReadColumnValue(Me)).X, ConvertToInteger(AddValues(GetLocation(ReadColumnValue(Me)).Y, heightDelta))))

      SetHeight(ReadCaptionText(Me), ConvertToInteger(AddValues(GetContentHeight(ReadCaptionText(Me)), heightDelta)))

      SetHeight(ReadTooltipValue(Me), ConvertToInteger(AddValues(GetContentHeight(ReadTooltipValue(Me)), heightDelta)))

      SetHeight(ReadListItems(Me), ConvertToInteger(AddValues(GetContentHeight(ReadListItems(Me)), heightDelta)))

      SetLocation(ReadTabValue(Me), New Point(GetLocation(ReadTabValue(Me)).X, ConvertToInteger(AddValues(GetLocation(ReadTabValue(Me)).Y, heightDelta))))

      SetLocation(ReadDockValue(Me), New Point(GetLocation(ReadDockValue(Me)).X, ConvertToInteger(AddValues(GetLocation(ReadDockValue(Me)).Y, heightDelta))))

      SetLocation(ReadAnchorValue(Me), New Point(GetLocation(ReadAnchorValue(Me)).X, ConvertToInteger(AddValues(GetLocation(ReadAnchorValue(Me)).Y, heightDelta))))

      SetLocation(ReadShadowValue(Me), New Point(GetLocation(ReadShadowValue(Me)).X, ConvertToInteger(AddValues(GetLocation(ReadShadowValue(Me)).Y, heightDelta))))

      SetLocation(ReadBorderValue(Me), New Point(GetLocation(ReadBorderValue(Me)).X, ConvertToInteger(AddValues(GetLocation(ReadBorderValue(Me)).Y, heightDelta))))

      SetLocation(ReadPaddingValue(Me), New Point(GetLocation(ReadPaddingValue(Me)).X, ConvertToInteger(AddValues(GetLocation(ReadPaddingValue(Me)).Y, heightDelta))))

      SetLocation(ReadMarginValue(Me), New Point(GetLocation(ReadMarginValue(Me)).X, ConvertToInteger(AddValues(GetLocation(ReadMarginValue(Me)).Y, heightDelta))))

      ' This must stay the last step. The next call measures its height change against this value,
      ' so moving it above the delta would make every shift zero.
      _itemProvider = GetHeight(Me)

   End Sub

#End Region

#Region "Begin"

   ''' <summary>
   ''' Sets both lists to detail view with item tool tips and fills their columns, either from
   ''' default width shares or from saved comma-separated widths. The columns are cleared first, so
   ''' a repeated call does not duplicate them.
   ''' </summary>
   Private Sub LoadColumns()

      ClearColumns(GetColumns(ReadToolTipText(Me)))

      SetListViewMode(ReadToolTipText(Me), View.Details)

      SetShowItemToolTips(ReadToolTipText(Me), True)

      ClearColumns(GetColumns(ReadListItems(Me)))

      SetListViewMode(ReadListItems(Me), View.Details)

      SetShowItemToolTips(ReadListItems(Me), True)

      If CompareStrings(FormatText(StringTable.wl(342392823), StringTable.wl(342392705)), StringTable.wl(342392724), False) <> 0 Then

         AddColumn(GetColumns(ReadToolTipText(Me)), StringTable.wl(342392431), CInt(RoundValue((GetWidth(Me) - 55) * 0.052)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadToolTipText(Me)), StringTable.wl(342392484), CInt(RoundValue((GetWidth(Me) - 55) * 0.116)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadToolTipText(Me)), StringTable.wl(342392446), CInt(RoundValue((GetWidth(Me) - 55) * 0.052)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadToolTipText(Me)), StringTable.wl(342392527), CInt(RoundValue((GetWidth(Me) - 55) * 0.052)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadToolTipText(Me)), StringTable.wl(342392329), CInt(RoundValue((GetWidth(Me) - 55) * 0.062)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadToolTipText(Me)), StringTable.wl(342392450), CInt(RoundValue((GetWidth(Me) - 55) * 0.062)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadToolTipText(Me)), StringTable.wl(342392471), CInt(RoundValue((GetWidth(Me) - 55) * 0.062)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadToolTipText(Me)), StringTable.wl(342392553), CInt(RoundValue((GetWidth(Me) - 55) * 0.062)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadToolTipText(Me)), StringTable.wl(342392503), CInt(RoundValue((GetWidth(Me) - 55) * 0.138)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadToolTipText(Me)), StringTable.wl(342392542), CInt(RoundValue((GetWidth(Me) - 55) * 0.052)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadToolTipText(Me)), StringTable.wl(342392401), CInt(RoundValue((GetWidth(Me) - 55) * 0.052)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadToolTipText(Me)), StringTable.wl(342392390), CInt(RoundValue((GetWidth(Me) - 55) * 0.088)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadToolTipText(Me)), StringTable.wl(342392354), CInt(RoundValue((GetWidth(Me) - 55) * 0.083)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadToolTipText(Me)), StringTable.wl(342392416), CInt(RoundValue((GetWidth(Me) - 55) * 0.046)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadListItems(Me)), StringTable.wl(342392431), CInt(RoundValue(GetWidth(Me) * 0.058)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadListItems(Me)), StringTable.wl(342392484), CInt(RoundValue(GetWidth(Me) * 0.15)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadListItems(Me)), StringTable.wl(342392503), CInt(RoundValue(GetWidth(Me) * 0.2)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadListItems(Me)), StringTable.wl(342392542), CInt(RoundValue(GetWidth(Me) * 0.1)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadListItems(Me)), StringTable.wl(342392401), CInt(RoundValue(GetWidth(Me) * 0.1)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadListItems(Me)), StringTable.wl(342392390), CInt(RoundValue(GetWidth(Me) * 0.1)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadListItems(Me)), StringTable.wl(342392416), CInt(RoundValue(GetWidth(Me) * 0.15)), HorizontalAlignment.Left)

      Else

         ' Each saved width belongs to the column added at the same position below. Since each
         ' index is read directly, c needs at least fourteen entries and cp at least seven.
         Dim c() As String = SplitByChars(FormatText(StringTable.wl(342392823), StringTable.wl(342392375)), New Char() {","c})

         Dim cp() As String = SplitByChars(FormatText(StringTable.wl(342392823), StringTable.wl(342392275)), New Char() {","c})

         AddColumn(GetColumns(ReadToolTipText(Me)), StringTable.wl(342392431), ParseInteger(c(0)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadToolTipText(Me)), StringTable.wl(342392484), ParseInteger(c(1)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadToolTipText(Me)), StringTable.wl(342392446), ParseInteger(c(2)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadToolTipText(Me)), StringTable.wl(342392527), ParseInteger(c(3)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadToolTipText(Me)), StringTable.wl(342392329), ParseInteger(c(4)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadToolTipText(Me)), StringTable.wl(342392450), ParseInteger(c(5)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadToolTipText(Me)), StringTable.wl(342392471), ParseInteger(c(6)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadToolTipText(Me)), StringTable.wl(342392553), ParseInteger(c(7)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadToolTipText(Me)), StringTable.wl(342392503), ParseInteger(c(8)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadToolTipText(Me)), StringTable.wl(342392542), ParseInteger(c(9)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadToolTipText(Me)), StringTable.wl(342392401), ParseInteger(c(10)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadToolTipText(Me)), StringTable.wl(342392390), ParseInteger(c(11)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadToolTipText(Me)), StringTable.wl(342392354), ParseInteger(c(12)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadToolTipText(Me)), StringTable.wl(342392416), ParseInteger(c(13)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadListItems(Me)), StringTable.wl(342392431), ParseInteger(cp(0)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadListItems(Me)), StringTable.wl(342392484), ParseInteger(cp(1)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadListItems(Me)), StringTable.wl(342392503), ParseInteger(cp(2)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadListItems(Me)), StringTable.wl(342392542), ParseInteger(cp(3)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadListItems(Me)), StringTable.wl(342392401), ParseInteger(cp(4)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadListItems(Me)), StringTable.wl(342392390), ParseInteger(cp(5)), HorizontalAlignment.Left)

         AddColumn(GetColumns(ReadListItems(Me)), StringTable.wl(342392416), ParseInteger(cp(6)), HorizontalAlignment.Left)

      End If

   End Sub

   ''' <summary>
   ''' Restarts both loaders. A still-running one is aborted before its field points to a new
   ''' thread, so a refresh replaces an unfinished load instead of adding a second one. The two
   ''' loaders run alongside each other.
   ''' </summary>
   Private Sub OnRefresh(sender As Object, e As EventArgs)

      If IsThreadAlive(_loadThread) Then
         AbortThread(_loadThread)

      End If

      _loadThread = New Thread(AddressOf WireEvents)

      StartThread(_loadThread)

      If IsThreadAlive(_loadThread2) Then
         AbortThread(_loadThread2)

      End If

      _loadThread2 = New Thread(AddressOf AttachHandler)

      StartThread(_loadThread2)

   End Sub

   ''' <summary>
   ''' Uses the same restart pattern for the monitor thread, so each tick replaces an unfinished
   ''' monitor run.
   ''' </summary>
   Private Sub OnMonitorTick(sender As Object, e As EventArgs)

      If IsThreadAlive(_monitorThread) Then
         AbortThread(_monitorThread)

      End If

      _monitorThread = New Thread(AddressOf InvokeWorker)

      StartThread(_monitorThread)

   End Sub

   ''' <summary>
   ''' Runs on _loadThread. It passes OnMonitorTick through InvokeOnControl on this form instead of
   ''' calling it directly from the worker.
   ''' </summary>
   Private Sub WireEvents()

      InvokeOnControl(Me, New MonitorCallback(AddressOf OnMonitorTick))

   End Sub

#End Region

#Region "Properties"

#End Region

End Class
