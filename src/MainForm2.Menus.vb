Imports System.Web.Script.Serialization

Partial Public NotInheritable Class MainForm2
    Inherits System.Windows.Forms.Form

    Private Sub RefreshQuotes()
        Dim scriptEngine As Object
        Dim index As Integer
        Dim values As List(Of String)
        Dim quote As FundQuote
        Dim changeText As String
        Dim codeText As String
        Dim responseText As String
        Dim scriptRequest As Object
        Dim quoteRequest As Object
        Dim scriptText As Object
        Dim lastIndex As Integer
        Dim callArgs As Object()
        Dim copyBack As Boolean()

        _watchListLoading = True
        lastIndex = _watchList.Items.Count - 1
        For index = 0 To lastIndex
            scriptEngine = CreateObject(StringTable.GetString(342391336), String.Empty)
            scriptRequest = CreateObject(StringTable.GetString(342391085), String.Empty)
            NewLateBinding.LateSet(scriptEngine, Nothing, StringTable.GetString(342391832), New Object() {StringTable.GetString(342391849)}, Nothing, Nothing)
            NewLateBinding.LateCall(scriptRequest, Nothing, StringTable.GetString(342392189), New Object() {StringTable.GetString(342392072), StringTable.GetString(342391253) & Mid(_watchList.Items(index).SubItems(0).Text, 1, 6) & StringTable.GetString(342391173), True}, Nothing, Nothing, Nothing, True)
            NewLateBinding.LateCall(scriptRequest, Nothing, StringTable.GetString(342391947), New Object(0) {}, Nothing, Nothing, Nothing, True)
            Do While NewLateBinding.LateGet(scriptRequest, Nothing, StringTable.GetString(342392302), New Object() {}, Nothing, Nothing, Nothing) <> 4
                Application.DoEvents()
            Loop
            scriptText = NewLateBinding.LateGet(scriptRequest, Nothing, StringTable.GetString(342392247), New Object() {}, Nothing, Nothing, Nothing)
            If scriptText <> String.Empty Then
                callArgs = New Object() {scriptText}
                copyBack = New Boolean() {True}
                NewLateBinding.LateCall(scriptEngine, Nothing, StringTable.GetString(342391162), callArgs, Nothing, Nothing, copyBack, True)
                If copyBack(0) Then
                    scriptText = callArgs(0)
                End If
            Else
                Continue For
            End If

            quoteRequest = CreateObject(StringTable.GetString(342391085), String.Empty)
            NewLateBinding.LateCall(quoteRequest, Nothing, StringTable.GetString(342392189), New Object() {StringTable.GetString(342392072), StringTable.GetString(342391109) & Mid(_watchList.Items(index).SubItems(0).Text, 1, 6) & StringTable.GetString(342391148), True}, Nothing, Nothing, Nothing, True)
            NewLateBinding.LateCall(quoteRequest, Nothing, StringTable.GetString(342391947), New Object(0) {}, Nothing, Nothing, Nothing, True)
            Do While NewLateBinding.LateGet(quoteRequest, Nothing, StringTable.GetString(342392302), New Object() {}, Nothing, Nothing, Nothing) <> 4
                Application.DoEvents()
            Loop
            responseText = NewLateBinding.LateGet(quoteRequest, Nothing, StringTable.GetString(342392247), New Object() {}, Nothing, Nothing, Nothing).ToString()
            quote = New FundQuote
            values = New List(Of String)

            If Len(responseText) > 10 Then
                If NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(scriptEngine, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391055)}, Nothing, Nothing, Nothing), New Object() {4}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString() Like StringTable.GetString(342391060) Then
                    codeText = Mid(NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(scriptEngine, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391417)}, Nothing, Nothing, Nothing), New Object() {8}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString(), 7, Len(NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(scriptEngine, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391417)}, Nothing, Nothing, Nothing), New Object() {8}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString()) - 7)
                Else
                    codeText = Mid(NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(scriptEngine, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391417)}, Nothing, Nothing, Nothing), New Object() {7}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString(), 7, Len(NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(scriptEngine, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391417)}, Nothing, Nothing, Nothing), New Object() {7}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString()) - 7)
                End If
                responseText = Mid(Trim(responseText), 9, Len(Trim(responseText)) - 10)
                Dim serializer As New JavaScriptSerializer
                quote = serializer.Deserialize(Of FundQuote)(responseText)
                If quote.gszzl Like StringTable.GetString(342391328) Then
                    values.Add(quote.gsz)
                    values.Add(quote.gszzl & StringTable.GetString(342392239))
                    values.Add(quote.gztime)
                Else
                    values.Add(quote.gsz)
                    values.Add(StringTable.GetString(342391939) & quote.gszzl & StringTable.GetString(342392239))
                    values.Add(quote.gztime)
                End If
            Else
                If NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(scriptEngine, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391055)}, Nothing, Nothing, Nothing), New Object() {4}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString() Like StringTable.GetString(342391060) Then
                    codeText = Mid(NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(scriptEngine, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391417)}, Nothing, Nothing, Nothing), New Object() {8}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString(), 7, Len(NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(scriptEngine, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391417)}, Nothing, Nothing, Nothing), New Object() {8}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString()) - 7)
                Else
                    codeText = Mid(NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(scriptEngine, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391417)}, Nothing, Nothing, Nothing), New Object() {7}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString(), 7, Len(NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(scriptEngine, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391417)}, Nothing, Nothing, Nothing), New Object() {7}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString()) - 7)
                End If
                values.Add(StringTable.GetString(342391355))
                values.Add(StringTable.GetString(342391355))
                values.Add(StringTable.GetString(342391355))
            End If

            changeText = CStr(NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(scriptEngine, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391185)}, Nothing, Nothing, Nothing), New Object() {14}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing))
            If changeText Like StringTable.GetString(342391328) Then
                changeText = CStr(NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(scriptEngine, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391185)}, Nothing, Nothing, Nothing), New Object() {12}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing) & StringTable.GetString(342391196) & codeText & StringTable.GetString(342392230) & NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(scriptEngine, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391185)}, Nothing, Nothing, Nothing), New Object() {14}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing) & StringTable.GetString(342391218))
            Else
                changeText = CStr(NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(scriptEngine, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391185)}, Nothing, Nothing, Nothing), New Object() {12}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing) & StringTable.GetString(342391196) & codeText & StringTable.GetString(342390957) & NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(scriptEngine, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391185)}, Nothing, Nothing, Nothing), New Object() {14}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing) & StringTable.GetString(342391218))
            End If

            _watchList.Items(index).SubItems(2).Text = changeText
            If changeText Like StringTable.GetString(342391939) Then
                _watchList.Items(index).SubItems(2).ForeColor = Color.Red
            Else
                _watchList.Items(index).SubItems(2).ForeColor = Color.Green
            End If

            If values(1) Like StringTable.GetString(342391939) Then
                _watchList.Items(index).SubItems(3).ForeColor = Color.Red
                _watchList.Items(index).SubItems(4).ForeColor = Color.Red
            ElseIf values(1) Like StringTable.GetString(342391328) Then
                _watchList.Items(index).SubItems(3).ForeColor = Color.Green
                _watchList.Items(index).SubItems(4).ForeColor = Color.Green
            End If

            _watchList.Items(index).SubItems(3).Text = values(0)
            _watchList.Items(index).SubItems(4).Text = values(1)
            _watchList.Items(index).SubItems(5).Text = values(2)
        Next
        _watchListLoading = False
    End Sub

    Private Sub HoldingsList_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _holdingsList.MouseDown
        Dim menu As ContextMenuStrip

        menu = New ContextMenuStrip
        If e.Button = MouseButtons.Right Then
            menu.Items.Add(StringTable.GetString(342390787), Nothing, New EventHandler(AddressOf HoldingsMenu_Click)).Name = StringTable.GetString(342390798)
            menu.Items.Add(StringTable.GetString(342390813), Nothing, New EventHandler(AddressOf HoldingsMenu_Click)).Name = StringTable.GetString(342390824)
            menu.Items.Add(StringTable.GetString(342390971), Nothing, New EventHandler(AddressOf HoldingsMenu_Click)).Name = StringTable.GetString(342390858)
            menu.Items.Add(StringTable.GetString(342390876), Nothing, New EventHandler(AddressOf HoldingsMenu_Click)).Name = StringTable.GetString(342390895)
            menu.Show(_holdingsList, e.Location)
        End If
    End Sub

    Private Sub HoldingsMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim itemName As Object

        itemName = NewLateBinding.LateGet(sender, Nothing, StringTable.GetString(342390662), New Object() {}, Nothing, Nothing, Nothing)

        If itemName = StringTable.GetString(342390798) Then
            My.Forms.QuoteOptions.Text = StringTable.GetString(342390735) & _holdingsList.FocusedItem.SubItems(1).Text
            My.Forms.QuoteOptions.FirstField.Text = _holdingsList.FocusedItem.SubItems(0).Text
            My.Forms.QuoteOptions.SecondField.Text = Mid(_holdingsList.FocusedItem.SubItems(8).Text, 1, 6)
            My.Forms.QuoteOptions.Cost = CDbl(_holdingsList.FocusedItem.SubItems(4).Text)
            My.Forms.QuoteOptions.MarketValue = CDbl(_holdingsList.FocusedItem.SubItems(7).Text)
            ScrollRow = _holdingsList.SelectedIndices(0)
            If ScrollRow = 0 Then
                ScrollRow = 1
            End If
            My.Forms.QuoteOptions.TopMost = True
            My.Forms.QuoteOptions.ShowDialog()
            Return
        ElseIf itemName = StringTable.GetString(342390824) Then
            My.Forms.QuoteSlot.Text = StringTable.GetString(342390722) & _holdingsList.FocusedItem.SubItems(1).Text
            My.Forms.QuoteSlot.SlotField.Text = _holdingsList.FocusedItem.SubItems(0).Text
            My.Forms.QuoteSlot.Units = CDbl(_holdingsList.FocusedItem.SubItems(3).Text)
            ScrollRow = _holdingsList.SelectedIndices(0)
            If ScrollRow = 0 Then
                ScrollRow = 1
            End If
            My.Forms.QuoteSlot.TopMost = True
            My.Forms.QuoteSlot.ShowDialog()
            Return
        ElseIf itemName = StringTable.GetString(342390858) Then
            My.Forms.QuoteLabel.Code = Mid(_holdingsList.FocusedItem.SubItems(0).Text, 1, 6)
            My.Forms.QuoteLabel.Text = StringTable.GetString(342390744) & _holdingsList.FocusedItem.SubItems(1).Text
            My.Forms.QuoteLabel.TopMost = True
            My.Forms.QuoteLabel.ShowDialog()
            Return
        ElseIf itemName = StringTable.GetString(342390895) Then
            My.Forms.PageListForm._fundCode = Mid(_holdingsList.FocusedItem.SubItems(0).Text, 1, 6)
            My.Forms.PageListForm.Text = StringTable.GetString(342390765) & _holdingsList.FocusedItem.SubItems(1).Text
            My.Forms.PageListForm.TopMost = True
            My.Forms.PageListForm.ShowDialog()
        End If
    End Sub

    Private Sub WatchList_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _watchList.MouseDown
        Dim menu As ContextMenuStrip

        menu = New ContextMenuStrip
        If e.Button = MouseButtons.Right Then
            menu.Items.Add(StringTable.GetString(342390669), Nothing, New EventHandler(AddressOf WatchListMenu_Click)).Name = StringTable.GetString(342390690)
            menu.Items.Add(StringTable.GetString(342390971), Nothing, New EventHandler(AddressOf WatchListMenu_Click)).Name = StringTable.GetString(342390858)
            menu.Items.Add(StringTable.GetString(342390876), Nothing, New EventHandler(AddressOf WatchListMenu_Click)).Name = StringTable.GetString(342390895)
            menu.Show(_watchList, e.Location)
        End If
    End Sub

    Private Sub WatchListMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim itemName As Object

        itemName = NewLateBinding.LateGet(sender, Nothing, StringTable.GetString(342390662), New Object() {}, Nothing, Nothing, Nothing)

        If itemName = StringTable.GetString(342390690) Then
            My.Forms.QuoteDetail.Text = StringTable.GetString(342390700) & _watchList.FocusedItem.SubItems(1).Text
            My.Forms.QuoteDetail.DetailField.ReadOnly = True
            My.Forms.QuoteDetail.DetailField.TabStop = False
            My.Forms.QuoteDetail.DetailField.Text = Mid(_watchList.FocusedItem.SubItems(0).Text, 1, 6)
            My.Forms.QuoteDetail.TopMost = True
            My.Forms.QuoteDetail.DetailButton.Enabled = False
            My.Forms.QuoteDetail.ShowDialog()
            Return
        ElseIf itemName = StringTable.GetString(342390858) Then
            My.Forms.QuoteLabel.Code = Mid(_watchList.FocusedItem.SubItems(0).Text, 1, 6)
            My.Forms.QuoteLabel.Text = StringTable.GetString(342390744) & _watchList.FocusedItem.SubItems(1).Text
            My.Forms.QuoteLabel.TopMost = True
            My.Forms.QuoteLabel.ShowDialog()
            Return
        ElseIf itemName = StringTable.GetString(342390895) Then
            My.Forms.PageListForm._fundCode = Mid(_watchList.FocusedItem.SubItems(0).Text, 1, 6)
            My.Forms.PageListForm.Text = StringTable.GetString(342390765) & _watchList.FocusedItem.SubItems(1).Text
            My.Forms.PageListForm.TopMost = True
            My.Forms.PageListForm.ShowDialog()
        End If
    End Sub

End Class
