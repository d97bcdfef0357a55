' Loads the watch-list XML into Document and fills the form's seven-column list view with one row
' per child of its root element. LoadDocument reads the file and, if that succeeds, runs
' PopulateList through Invoke. For each node, PopulateList takes the first six characters of an
' attribute and uses them in two late-bound COM requests. It polls each request until its state
' reaches 4. The first response is loaded into a second COM object, whose cells are read by index,
' and the second is parsed as JSON into a FundQuote. The buttons and _watchListLoading stay locked
' until every node has produced a row.
Imports System.Xml
Imports System.Web.Script.Serialization

Partial Public NotInheritable Class MainForm2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reuses an existing Document if one is already set. Load replaces its content with the file
    ''' at Config.WatchListPath.
    ''' </summary>
    Private Sub LoadDocument()
        ' Any failure, such as a missing file or malformed XML, shows a critical message box with
        ' the exception text and disposes the form. The Return then keeps Invoke from running on
        ' the disposed form.
        Try
            If Document Is Nothing Then Document = New XmlDocument()
            Document.Load(Config.WatchListPath)
        Catch ex As Exception
            MsgBox("读取备份文件时出现问题：" & ex.Message, MsgBoxStyle.Critical, "警告")
            Me.Dispose()
            Return
        End Try

        ' The list is filled through Invoke on this form rather than by a direct call.
        Me.Invoke(New MethodInvoker(AddressOf PopulateList))
    End Sub

    ''' <summary>
    ''' Rebuilds the list from Document, so LoadDocument must have loaded it first. If Document has
    ''' no root element, the DocumentElement access yields Nothing and reading ChildNodes throws.
    ''' </summary>
    Private Sub PopulateList()
        Dim pageDoc As Object
        Dim item As ListViewItem
        Dim values As List(Of String)
        Dim quote As FundQuote
        Dim rateText As String
        Dim dateText As String
        Dim node As XmlNode
        Dim quoteText As String
        Dim pageRequest As Object
        Dim quoteRequest As Object
        Dim index As Integer
        Dim pageText As Object
        Dim root As XmlElement
        Dim firstCell As String
        Dim writeArgs As Object()
        Dim writeCopyBack As Boolean()

        ' The loading flag is set and the buttons are disabled before any request is made. They
        ' are restored only at the end, and only when the row count equals the node count.
        _watchListLoading = True
        _watchEntryButton.Enabled = False
        _watchStatusButton.Enabled = False
        _watchEditButton.Enabled = False
        btnRefresh.Enabled = False
        _watchList.Items.Clear()
        ' Clearing the custom comparer stops rows from being reordered by it as they are added, so
        ' rows follow document order.
        _watchList.ListViewItemSorter = Nothing

        ' The seven headers match the seven cells built per row: the item text, firstCell,
        ' rateText, the three quote values and the node's first child text.
        _watchList.Columns(0).Text = StringTable.GetString(342392431)
        _watchList.Columns(1).Text = StringTable.GetString(342392484)
        _watchList.Columns(2).Text = StringTable.GetString(342392503)
        _watchList.Columns(3).Text = StringTable.GetString(342392542)
        _watchList.Columns(4).Text = StringTable.GetString(342392401)
        _watchList.Columns(5).Text = StringTable.GetString(342392390)
        _watchList.Columns(6).Text = StringTable.GetString(342392416)

        _isBusy = False
        _watchList.Visible = True

        root = Document.DocumentElement
        ' The node list is kept in a field; the final count check compares the rows added against
        ' it.
        _watchListNodes = root.ChildNodes

        For Each node In _watchListNodes
            ' Each node gets fresh COM objects, so no parsed page or response carries over between
            ' nodes.
            pageDoc = CreateObject(StringTable.GetString(342391336), String.Empty)
            pageRequest = CreateObject(StringTable.GetString(342391085), String.Empty)
            NewLateBinding.LateSet(pageDoc, Nothing, StringTable.GetString(342391832), New Object() {StringTable.GetString(342391849)}, Nothing, Nothing)
            ' Mid with start 1 and length 6 keeps at most six characters; a value of "ABCDEFGH"
            ' contributes "ABCDEF". If the attribute is missing, GetNamedItem returns Nothing and
            ' .Value throws.
            NewLateBinding.LateCall(pageRequest, Nothing, StringTable.GetString(342392189), New Object() {StringTable.GetString(342392072), StringTable.GetString(342391253) & Mid(node.Attributes.GetNamedItem(StringTable.GetString(342391290)).Value, 1, 6) & StringTable.GetString(342391173), True}, Nothing, Nothing, Nothing, True)
            NewLateBinding.LateCall(pageRequest, Nothing, StringTable.GetString(342391947), New Object(0) {}, Nothing, Nothing, Nothing, True)
            ' Polls until the state value reaches 4. Application.DoEvents keeps the window
            ' responding meanwhile. The wait has no timeout, so a request that never reaches 4
            ' stalls the loop.
            Do While NewLateBinding.LateGet(pageRequest, Nothing, StringTable.GetString(342392302), New Object() {}, Nothing, Nothing, Nothing) <> 4
                Application.DoEvents()
            Loop

            pageText = NewLateBinding.LateGet(pageRequest, Nothing, StringTable.GetString(342392247), New Object() {}, Nothing, Nothing, Nothing)
            ' An empty response leaves no page to read, so this node gets no row.
            If pageText <> String.Empty Then
                ' The response is passed to the page object by late-bound call. If the call marks
                ' the argument as written back, the updated value is copied into pageText.
                writeArgs = New Object() {pageText}
                writeCopyBack = New Boolean() {True}
                NewLateBinding.LateCall(pageDoc, Nothing, StringTable.GetString(342391162), writeArgs, Nothing, Nothing, writeCopyBack, True)
                If writeCopyBack(0) Then pageText = writeArgs(0)
            Else
                Continue For
            End If

            ' The second request uses the same six-character prefix of the attribute, wrapped in a
            ' different prefix and suffix.
            quoteRequest = CreateObject(StringTable.GetString(342391085), String.Empty)
            NewLateBinding.LateCall(quoteRequest, Nothing, StringTable.GetString(342392189), New Object() {StringTable.GetString(342392072), StringTable.GetString(342391109) & Mid(node.Attributes.GetNamedItem(StringTable.GetString(342391290)).Value, 1, 6) & StringTable.GetString(342391148), True}, Nothing, Nothing, Nothing, True)
            NewLateBinding.LateCall(quoteRequest, Nothing, StringTable.GetString(342391947), New Object(0) {}, Nothing, Nothing, Nothing, True)
            Do While NewLateBinding.LateGet(quoteRequest, Nothing, StringTable.GetString(342392302), New Object() {}, Nothing, Nothing, Nothing) <> 4
                Application.DoEvents()
            Loop

            quoteText = NewLateBinding.LateGet(quoteRequest, Nothing, StringTable.GetString(342392247), New Object() {}, Nothing, Nothing, Nothing).ToString()
            quote = New FundQuote()
            values = New List(Of String)()

            ' A response of ten characters or fewer is treated as carrying no quote. That row then
            ' shows placeholders in the three quote cells.
            If Len(quoteText) > 10 Then
                ' dateText is read from element 8 of one collection when element 4 of another
                ' matches the pattern, and from element 7 otherwise. Mid(s, 7, Len - 7) drops the
                ' first six characters and the last one; a 20-character text yields characters 7
                ' to 19.
                If NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(pageDoc, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391055)}, Nothing, Nothing, Nothing), New Object() {4}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString() Like StringTable.GetString(342391060) Then
                    dateText = Mid(NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(pageDoc, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391417)}, Nothing, Nothing, Nothing), New Object() {8}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString(), 7, Len(NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(pageDoc, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391417)}, Nothing, Nothing, Nothing), New Object() {8}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString()) - 7)
                Else
                    dateText = Mid(NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(pageDoc, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391417)}, Nothing, Nothing, Nothing), New Object() {7}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString(), 7, Len(NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(pageDoc, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391417)}, Nothing, Nothing, Nothing), New Object() {7}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString()) - 7)
                End If

                ' Strips a fixed wrapper from the trimmed response: the first eight characters and
                ' the last two. For a trimmed length of 30, Mid starts at 9 and takes 20
                ' characters, leaving characters 9 to 28 for the serializer.
                quoteText = Mid(Trim(quoteText), 9, Len(Trim(quoteText)) - 10)
                Dim serializer As New JavaScriptSerializer()
                quote = serializer.Deserialize(Of FundQuote)(quoteText)

                ' When gszzl matches the pattern, it is shown as is. Otherwise a prefix string is
                ' prepended. That same string later serves as the Like pattern that colours cells
                ' red.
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
                ' This branch computes dateText exactly as the quote branch does. Only the three
                ' values differ.
                If NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(pageDoc, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391055)}, Nothing, Nothing, Nothing), New Object() {4}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString() Like StringTable.GetString(342391060) Then
                    dateText = Mid(NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(pageDoc, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391417)}, Nothing, Nothing, Nothing), New Object() {8}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString(), 7, Len(NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(pageDoc, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391417)}, Nothing, Nothing, Nothing), New Object() {8}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString()) - 7)
                Else
                    dateText = Mid(NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(pageDoc, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391417)}, Nothing, Nothing, Nothing), New Object() {7}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString(), 7, Len(NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(pageDoc, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391417)}, Nothing, Nothing, Nothing), New Object() {7}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString()) - 7)
                End If

                ' Three identical placeholder cells keep values at a count of three, so the
                ' indexing into values below stays in range.
                values.Add(StringTable.GetString(342391355))
                values.Add(StringTable.GetString(342391355))
                values.Add(StringTable.GetString(342391355))
            End If

            ' The row text is the full attribute value, not the six-character prefix used in the
            ' requests.
            item = New ListViewItem(node.Attributes.GetNamedItem(StringTable.GetString(342391290)).Value)
            ' Without this, the item's style would override the per-cell colours set below.
            item.UseItemStyleForSubItems = False

            firstCell = CStr(NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(pageDoc, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391185)}, Nothing, Nothing, Nothing), New Object() {1}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing))
            item.SubItems.Add(firstCell)

            rateText = CStr(NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(pageDoc, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391185)}, Nothing, Nothing, Nothing), New Object() {14}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing))
            ' rateText is rebuilt from element 12, dateText and element 14. The joining string
            ' depends on whether element 14 matched the pattern.
            If rateText Like StringTable.GetString(342391328) Then
                rateText = CStr(NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(pageDoc, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391185)}, Nothing, Nothing, Nothing), New Object() {12}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing) & StringTable.GetString(342391196) & dateText & StringTable.GetString(342392230) & NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(pageDoc, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391185)}, Nothing, Nothing, Nothing), New Object() {14}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing) & StringTable.GetString(342391218))
            Else
                rateText = CStr(NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(pageDoc, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391185)}, Nothing, Nothing, Nothing), New Object() {12}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing) & StringTable.GetString(342391196) & dateText & StringTable.GetString(342390957) & NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(pageDoc, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391185)}, Nothing, Nothing, Nothing), New Object() {14}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing) & StringTable.GetString(342391218))
            End If
            item.SubItems.Add(rateText)

            item.SubItems.Add(values(0))
            item.SubItems.Add(values(1))
            item.SubItems.Add(values(2))

            ' XmlNodeList returns Nothing for an out-of-range index, so a node with no children
            ' gets the fallback cell instead of an exception.
            If node.ChildNodes(0) IsNot Nothing Then
                item.SubItems.Add(node.ChildNodes(0).InnerText)
            Else
                item.SubItems.Add(StringTable.GetString(342391046))
            End If

            ' SubItems(2) is the rateText cell, because index 0 is the item text and index 1 is
            ' firstCell. It is red when the pattern matches and green in every other case.
            If rateText Like StringTable.GetString(342391939) Then
                item.SubItems(2).ForeColor = Color.Red
            Else
                item.SubItems(2).ForeColor = Color.Green
            End If

            ' SubItems(3) and SubItems(4) hold gsz and the gszzl text. They stay the default
            ' colour when values(1) matches neither pattern, as the placeholder row can.
            If values(1) Like StringTable.GetString(342391939) Then
                item.SubItems(3).ForeColor = Color.Red
                item.SubItems(4).ForeColor = Color.Red
            ElseIf values(1) Like StringTable.GetString(342391328) Then
                item.SubItems(3).ForeColor = Color.Green
                item.SubItems(4).ForeColor = Color.Green
            End If

            ' The count before adding is the index the new row will receive. Rows 0, 2, 4 and so
            ' on get the light grey background, so the first row is always shaded.
            If _watchList.Items.Count Mod 2 = 0 Then
                For index = 0 To item.SubItems.Count - 1
                    item.SubItems(index).BackColor = Color.FromArgb(245, 245, 245)
                Next
            End If

            _watchList.Items.Add(item)
            ' Scrolling to each new row as it is added keeps the latest row in view while requests
            ' are still running.
            _watchList.Items(_watchList.Items.Count - 1).EnsureVisible()
        Next

        ' Reveals the row at index ScrollRow once, then resets ScrollRow to -1 so it is not applied
        ' again.
        ' Both conditions are evaluated because And does not short-circuit.
        If ScrollRow > -1 And _watchList.Items.Count > ScrollRow Then
            _watchList.Items(ScrollRow).EnsureVisible()
            ScrollRow = -1
        End If

        ' Any node skipped for an empty page response makes the counts differ. The buttons then
        ' stay disabled and _watchListLoading stays True.
        If _watchList.Items.Count <> _watchListNodes.Count Then
            Return
        End If

        _watchEntryButton.Enabled = True
        _watchStatusButton.Enabled = True
        _watchEditButton.Enabled = True
        btnRefresh.Enabled = True
        _watchListLoading = False
    End Sub

    ''' <summary>
    ''' Passes RefreshQuotes to Invoke on this form.
    ''' </summary>
    Private Sub InvokeRefreshQuotes()
        ' Control.Invoke waits until RefreshQuotes has finished on the form's UI thread.
        Me.Invoke(New MethodInvoker(AddressOf RefreshQuotes))
    End Sub
End Class
