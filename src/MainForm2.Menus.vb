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

        _isClosing = True
        lastIndex = GetCount(GetItems(ReadListItems(Me))) - 1
        For index = 0 To lastIndex
            scriptEngine = CopyObjectValue(CreateComObject(StringTable.wl(342391336), String.Empty))
            scriptRequest = CopyObjectValue(CreateComObject(StringTable.wl(342391085), String.Empty))
            LateSetMember(scriptEngine, Nothing, StringTable.wl(342391832), New Object() {StringTable.wl(342391849)}, Nothing, Nothing)
            LateCallMember(scriptRequest, Nothing, StringTable.wl(342392189), New Object() {StringTable.wl(342392072), JoinThree(StringTable.wl(342391253), MidText(ReadText(GetSubItem(GetSubItems(GetListItem(GetItems(ReadListItems(Me)), index)), 0)), 0, 6), StringTable.wl(342391173)), True}, Nothing, Nothing, Nothing, True)
            LateCallMember(scriptRequest, Nothing, StringTable.wl(342391947), New Object(0) {}, Nothing, Nothing, Nothing, True)
            Do While IsNotEqualCondition(LateGetMember(scriptRequest, Nothing, StringTable.wl(342392302), New Object() {}, Nothing, Nothing, Nothing), 4, False)
                ProcessMessages()
            Loop
            scriptText = CopyObjectValue(LateGetMember(scriptRequest, Nothing, StringTable.wl(342392247), New Object() {}, Nothing, Nothing, Nothing))
            If IsNotEqualCondition(scriptText, String.Empty, False) Then
                callArgs = New Object() {scriptText}
                copyBack = New Boolean() {True}
                LateCallMember(scriptEngine, Nothing, StringTable.wl(342391162), callArgs, Nothing, Nothing, copyBack, True)
                If copyBack(0) Then
                    scriptText = CopyObjectValue(callArgs(0))
                End If
            Else
                Continue For
            End If

            quoteRequest = CopyObjectValue(CreateComObject(StringTable.wl(342391085), String.Empty))
            LateCallMember(quoteRequest, Nothing, StringTable.wl(342392189), New Object() {StringTable.wl(342392072), JoinThree(StringTable.wl(342391109), MidText(ReadText(GetSubItem(GetSubItems(GetListItem(GetItems(ReadListItems(Me)), index)), 0)), 0, 6), StringTable.wl(342391148)), True}, Nothing, Nothing, Nothing, True)
            LateCallMember(quoteRequest, Nothing, StringTable.wl(342391947), New Object(0) {}, Nothing, Nothing, Nothing, True)
            Do While IsNotEqualCondition(LateGetMember(quoteRequest, Nothing, StringTable.wl(342392302), New Object() {}, Nothing, Nothing, Nothing), 4, False)
                ProcessMessages()
            Loop
            responseText = LateGetMember(quoteRequest, Nothing, StringTable.wl(342392247), New Object() {}, Nothing, Nothing, Nothing).ToString()
            quote = New FundQuote
            values = New List(Of String)

            If GetLength(responseText) > 10 Then
                If IsMatch(LateGetMember(LateIndexGet(LateGetMember(scriptEngine, Nothing, StringTable.wl(342391394), New Object() {StringTable.wl(342391055)}, Nothing, Nothing, Nothing), New Object() {4}, Nothing), Nothing, StringTable.wl(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString(), StringTable.wl(342391060)) Then
                    codeText = CStr(MidText(LateGetMember(LateIndexGet(LateGetMember(scriptEngine, Nothing, StringTable.wl(342391394), New Object() {StringTable.wl(342391417)}, Nothing, Nothing, Nothing), New Object() {8}, Nothing), Nothing, StringTable.wl(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString(), 6, GetLength(LateGetMember(LateIndexGet(LateGetMember(scriptEngine, Nothing, StringTable.wl(342391394), New Object() {StringTable.wl(342391417)}, Nothing, Nothing, Nothing), New Object() {8}, Nothing), Nothing, StringTable.wl(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString()) - 7))
                Else
                    codeText = CStr(MidText(LateGetMember(LateIndexGet(LateGetMember(scriptEngine, Nothing, StringTable.wl(342391394), New Object() {StringTable.wl(342391417)}, Nothing, Nothing, Nothing), New Object() {7}, Nothing), Nothing, StringTable.wl(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString(), 6, GetLength(LateGetMember(LateIndexGet(LateGetMember(scriptEngine, Nothing, StringTable.wl(342391394), New Object() {StringTable.wl(342391417)}, Nothing, Nothing, Nothing), New Object() {7}, Nothing), Nothing, StringTable.wl(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString()) - 7))
                End If
                responseText = CStr(MidText(TrimValue(responseText), 8, GetLength(TrimValue(responseText)) - 10))
                Dim serializer As New JavaScriptSerializer
                quote = serializer.Deserialize(Of FundQuote)(responseText)
                If IsMatch(quote.gszzl, StringTable.wl(342391328)) Then
                    values.Add(quote.gsz)
                    values.Add(CStr(ConcatStrings(quote.gszzl, StringTable.wl(342392239))))
                    values.Add(quote.gztime)
                Else
                    values.Add(quote.gsz)
                    values.Add(CStr(JoinThree(StringTable.wl(342391939), quote.gszzl, StringTable.wl(342392239))))
                    values.Add(quote.gztime)
                End If
            Else
                If IsMatch(LateGetMember(LateIndexGet(LateGetMember(scriptEngine, Nothing, StringTable.wl(342391394), New Object() {StringTable.wl(342391055)}, Nothing, Nothing, Nothing), New Object() {4}, Nothing), Nothing, StringTable.wl(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString(), StringTable.wl(342391060)) Then
                    codeText = CStr(MidText(LateGetMember(LateIndexGet(LateGetMember(scriptEngine, Nothing, StringTable.wl(342391394), New Object() {StringTable.wl(342391417)}, Nothing, Nothing, Nothing), New Object() {8}, Nothing), Nothing, StringTable.wl(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString(), 6, GetLength(LateGetMember(LateIndexGet(LateGetMember(scriptEngine, Nothing, StringTable.wl(342391394), New Object() {StringTable.wl(342391417)}, Nothing, Nothing, Nothing), New Object() {8}, Nothing), Nothing, StringTable.wl(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString()) - 7))
                Else
                    codeText = CStr(MidText(LateGetMember(LateIndexGet(LateGetMember(scriptEngine, Nothing, StringTable.wl(342391394), New Object() {StringTable.wl(342391417)}, Nothing, Nothing, Nothing), New Object() {7}, Nothing), Nothing, StringTable.wl(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString(), 6, GetLength(LateGetMember(LateIndexGet(LateGetMember(scriptEngine, Nothing, StringTable.wl(342391394), New Object() {StringTable.wl(342391417)}, Nothing, Nothing, Nothing), New Object() {7}, Nothing), Nothing, StringTable.wl(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString()) - 7))
                End If
                values.Add(StringTable.wl(342391355))
                values.Add(StringTable.wl(342391355))
                values.Add(StringTable.wl(342391355))
            End If

            changeText = CStr(ToText(LateGetMember(LateIndexGet(LateGetMember(scriptEngine, Nothing, StringTable.wl(342391394), New Object() {StringTable.wl(342391185)}, Nothing, Nothing, Nothing), New Object() {14}, Nothing), Nothing, StringTable.wl(342391297), New Object() {}, Nothing, Nothing, Nothing)))
            If IsMatch(changeText, StringTable.wl(342391328)) Then
                changeText = CStr(ToText(JoinText(JoinText(JoinText(JoinText(JoinText(LateGetMember(LateIndexGet(LateGetMember(scriptEngine, Nothing, StringTable.wl(342391394), New Object() {StringTable.wl(342391185)}, Nothing, Nothing, Nothing), New Object() {12}, Nothing), Nothing, StringTable.wl(342391297), New Object() {}, Nothing, Nothing, Nothing), StringTable.wl(342391196)), codeText), StringTable.wl(342392230)), LateGetMember(LateIndexGet(LateGetMember(scriptEngine, Nothing, StringTable.wl(342391394), New Object() {StringTable.wl(342391185)}, Nothing, Nothing, Nothing), New Object() {14}, Nothing), Nothing, StringTable.wl(342391297), New Object() {}, Nothing, Nothing, Nothing)), StringTable.wl(342391218))))
            Else
                changeText = CStr(ToText(JoinText(JoinText(JoinText(JoinText(JoinText(LateGetMember(LateIndexGet(LateGetMember(scriptEngine, Nothing, StringTable.wl(342391394), New Object() {StringTable.wl(342391185)}, Nothing, Nothing, Nothing), New Object() {12}, Nothing), Nothing, StringTable.wl(342391297), New Object() {}, Nothing, Nothing, Nothing), StringTable.wl(342391196)), codeText), StringTable.wl(342390957)), LateGetMember(LateIndexGet(LateGetMember(scriptEngine, Nothing, StringTable.wl(342391394), New Object() {StringTable.wl(342391185)}, Nothing, Nothing, Nothing), New Object() {14}, Nothing), Nothing, StringTable.wl(342391297), New Object() {}, Nothing, Nothing, Nothing)), StringTable.wl(342391218))))
            End If

            SetSubItemText(GetSubItem(GetSubItems(GetListItem(GetItems(ReadListItems(Me)), index)), 2), changeText)
            If IsMatch(changeText, StringTable.wl(342391939)) Then
                SetSubItemForeColor(GetSubItem(GetSubItems(GetListItem(GetItems(ReadListItems(Me)), index)), 2), GetRedColor())
            Else
                SetSubItemForeColor(GetSubItem(GetSubItems(GetListItem(GetItems(ReadListItems(Me)), index)), 2), GetGreenColor())
            End If

            If IsMatch(values(1), StringTable.wl(342391939)) Then
                SetSubItemForeColor(GetSubItem(GetSubItems(GetListItem(GetItems(ReadListItems(Me)), index)), 3), GetRedColor())
                SetSubItemForeColor(GetSubItem(GetSubItems(GetListItem(GetItems(ReadListItems(Me)), index)), 4), GetRedColor())
            ElseIf IsMatch(values(1), StringTable.wl(342391328)) Then
                SetSubItemForeColor(GetSubItem(GetSubItems(GetListItem(GetItems(ReadListItems(Me)), index)), 3), GetGreenColor())
                SetSubItemForeColor(GetSubItem(GetSubItems(GetListItem(GetItems(ReadListItems(Me)), index)), 4), GetGreenColor())
            End If

            SetSubItemText(GetSubItem(GetSubItems(GetListItem(GetItems(ReadListItems(Me)), index)), 3), values(0))
            SetSubItemText(GetSubItem(GetSubItems(GetListItem(GetItems(ReadListItems(Me)), index)), 4), values(1))
            SetSubItemText(GetSubItem(GetSubItems(GetListItem(GetItems(ReadListItems(Me)), index)), 5), values(2))
        Next
        _isClosing = False
    End Sub

    Private Sub SecondaryList_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim menu As ContextMenuStrip

        menu = New ContextMenuStrip
        Dim menuItem As New ToolStripMenuItem
        If GetMouseButton(e) = MouseButtons.Right Then
            SetItemName(AddMenuItem(GetMenuItems(menu), StringTable.wl(342390787), Nothing, New EventHandler(AddressOf SecondaryMenu_Click)), StringTable.wl(342390798))
            SetItemName(AddMenuItem(GetMenuItems(menu), StringTable.wl(342390813), Nothing, New EventHandler(AddressOf SecondaryMenu_Click)), StringTable.wl(342390824))
            SetItemName(AddMenuItem(GetMenuItems(menu), StringTable.wl(342390971), Nothing, New EventHandler(AddressOf SecondaryMenu_Click)), StringTable.wl(342390858))
            SetItemName(AddMenuItem(GetMenuItems(menu), StringTable.wl(342390876), Nothing, New EventHandler(AddressOf SecondaryMenu_Click)), StringTable.wl(342390895))
            ShowContextMenu(menu, ReadToolTipText(Me), GetMouseLocation(e))
        End If
    End Sub

    Private Sub SecondaryMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim itemName As Object

        itemName = LateGetMember(sender, Nothing, StringTable.wl(342390662), New Object() {}, Nothing, Nothing, Nothing)

        If TextMatches(itemName, StringTable.wl(342390798), False) Then
            SetCaption(GetQuoteOptions(GetForms()), ConcatStrings(StringTable.wl(342390735), ReadText(GetSubItem(GetSubItems(GetFocusedItem(ReadToolTipText(Me))), 1))))
            SetControlText(GetFirstField(GetQuoteOptions(GetForms())), ReadText(GetSubItem(GetSubItems(GetFocusedItem(ReadToolTipText(Me))), 0)))
            SetControlText(GetSecondField(GetQuoteOptions(GetForms())), MidText(ReadText(GetSubItem(GetSubItems(GetFocusedItem(ReadToolTipText(Me))), 8)), 0, 6))
            DirectCast(GetQuoteOptions(GetForms()), QuoteOptions).oo = ParseDouble(ReadText(GetSubItem(GetSubItems(GetFocusedItem(ReadToolTipText(Me))), 4)))
            DirectCast(GetQuoteOptions(GetForms()), QuoteOptions).op = ParseDouble(ReadText(GetSubItem(GetSubItems(GetFocusedItem(ReadToolTipText(Me))), 7)))
            Mode = GetIndexAt(GetSelectedIndices(ReadToolTipText(Me)), 0)
            If Mode = 0 Then
                Mode = 1
            End If
            PrepareForm(GetQuoteOptions(GetForms()), True)
            ShowForm(GetQuoteOptions(GetForms()))
            Return
        ElseIf TextMatches(itemName, StringTable.wl(342390824), False) Then
            SetCaption(GetQuoteSlot(GetForms()), ConcatStrings(StringTable.wl(342390722), ReadText(GetSubItem(GetSubItems(GetFocusedItem(ReadToolTipText(Me))), 1))))
            SetControlText(GetSlotField(GetQuoteSlot(GetForms())), ReadText(GetSubItem(GetSubItems(GetFocusedItem(ReadToolTipText(Me))), 0)))
            DirectCast(GetQuoteSlot(GetForms()), QuoteSlot).uq = ParseDouble(ReadText(GetSubItem(GetSubItems(GetFocusedItem(ReadToolTipText(Me))), 3)))
            Mode = GetIndexAt(GetSelectedIndices(ReadToolTipText(Me)), 0)
            If Mode = 0 Then
                Mode = 1
            End If
            PrepareForm(GetQuoteSlot(GetForms()), True)
            ShowForm(GetQuoteSlot(GetForms()))
            Return
        ElseIf TextMatches(itemName, StringTable.wl(342390858), False) Then
            DirectCast(GetQuoteLabel(GetForms()), QuoteLabel).abz = CStr(MidText(ReadText(GetSubItem(GetSubItems(GetFocusedItem(ReadToolTipText(Me))), 0)), 0, 6))
            SetCaption(GetQuoteLabel(GetForms()), ConcatStrings(StringTable.wl(342390744), ReadText(GetSubItem(GetSubItems(GetFocusedItem(ReadToolTipText(Me))), 1))))
            PrepareForm(GetQuoteLabel(GetForms()), True)
            ShowForm(GetQuoteLabel(GetForms()))
            Return
        ElseIf TextMatches(itemName, StringTable.wl(342390895), False) Then
            DirectCast(GetPageListForm(GetForms()), PageListForm)._rootPath = CStr(MidText(ReadText(GetSubItem(GetSubItems(GetFocusedItem(ReadToolTipText(Me))), 0)), 0, 6))
            SetCaption(GetPageListForm(GetForms()), ConcatStrings(StringTable.wl(342390765), ReadText(GetSubItem(GetSubItems(GetFocusedItem(ReadToolTipText(Me))), 1))))
            PrepareForm(GetPageListForm(GetForms()), True)
            ShowForm(GetPageListForm(GetForms()))
        End If
    End Sub

    Private Sub QuoteList_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim menu As ContextMenuStrip

        menu = New ContextMenuStrip
        Dim menuItem As New ToolStripMenuItem
        If GetMouseButton(e) = MouseButtons.Right Then
            SetItemName(AddMenuItem(GetMenuItems(menu), StringTable.wl(342390669), Nothing, New EventHandler(AddressOf QuoteMenu_Click)), StringTable.wl(342390690))
            SetItemName(AddMenuItem(GetMenuItems(menu), StringTable.wl(342390971), Nothing, New EventHandler(AddressOf QuoteMenu_Click)), StringTable.wl(342390858))
            SetItemName(AddMenuItem(GetMenuItems(menu), StringTable.wl(342390876), Nothing, New EventHandler(AddressOf QuoteMenu_Click)), StringTable.wl(342390895))
            ShowContextMenu(menu, ReadListItems(Me), GetMouseLocation(e))
        End If
    End Sub

    Private Sub QuoteMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim itemName As Object

        itemName = LateGetMember(sender, Nothing, StringTable.wl(342390662), New Object() {}, Nothing, Nothing, Nothing)

        If TextMatches(itemName, StringTable.wl(342390690), False) Then
            SetCaption(GetQuoteDetail(GetForms()), ConcatStrings(StringTable.wl(342390700), ReadText(GetSubItem(GetSubItems(GetFocusedItem(ReadListItems(Me))), 1))))
            ApplyFieldState(GetDetailField(GetQuoteDetail(GetForms())), True)
            ApplyFieldOption(GetDetailField(GetQuoteDetail(GetForms())), False)
            SetControlText(GetDetailField(GetQuoteDetail(GetForms())), MidText(ReadText(GetSubItem(GetSubItems(GetFocusedItem(ReadListItems(Me))), 0)), 0, 6))
            PrepareForm(GetQuoteDetail(GetForms()), True)
            ApplyButtonState(GetDetailButton(GetQuoteDetail(GetForms())), False)
            ShowForm(GetQuoteDetail(GetForms()))
            Return
        ElseIf TextMatches(itemName, StringTable.wl(342390858), False) Then
            DirectCast(GetQuoteLabel(GetForms()), QuoteLabel).abz = CStr(MidText(ReadText(GetSubItem(GetSubItems(GetFocusedItem(ReadListItems(Me))), 0)), 0, 6))
            SetCaption(GetQuoteLabel(GetForms()), ConcatStrings(StringTable.wl(342390744), ReadText(GetSubItem(GetSubItems(GetFocusedItem(ReadListItems(Me))), 1))))
            PrepareForm(GetQuoteLabel(GetForms()), True)
            ShowForm(GetQuoteLabel(GetForms()))
            Return
        ElseIf TextMatches(itemName, StringTable.wl(342390895), False) Then
            DirectCast(GetPageListForm(GetForms()), PageListForm)._rootPath = CStr(MidText(ReadText(GetSubItem(GetSubItems(GetFocusedItem(ReadListItems(Me))), 0)), 0, 6))
            SetCaption(GetPageListForm(GetForms()), ConcatStrings(StringTable.wl(342390765), ReadText(GetSubItem(GetSubItems(GetFocusedItem(ReadListItems(Me))), 1))))
            PrepareForm(GetPageListForm(GetForms()), True)
            ShowForm(GetPageListForm(GetForms()))
        End If
    End Sub

End Class
