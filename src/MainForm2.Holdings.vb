' Builds one list row per fund node in HoldingsDocument, mixing the node's own numbers with values
' read from two late-bound objects fetched for each fund. For each node, historyRequest's text is
' loaded into htmlDoc, whose element collections supply name, price, date and valuation text.
' quoteRequest's text is deserialized into FundQuote when it is longer than 10 characters. Each
' row keeps a fixed 14-column layout, and the fund's values are added to running totals. After the
' loop, the totals go into summary labels laid out left to right, and the buttons come back only
' if every node produced a row. _holdingsLoading, _holdingNodes and ScrollRow are shared with the
' rest of the form.
Imports System.Web.Script.Serialization
Imports System.Xml

Partial Public NotInheritable Class MainForm2
    Inherits Form

    ''' <summary>
    ''' Expects HoldingsDocument to have a document element whose children each carry the attribute
    ''' read below and at least two child nodes with numeric text, because CDbl runs on both for
    ''' every fund.
    ''' </summary>
    Private Sub BuildFundRows()

        Dim fundItem As ListViewItem
        Dim htmlDoc As Object
        Dim estimate As FundQuote
        Dim estimateColumns As List(Of String)
        Dim fundNode As XmlNode
        Dim dailyChange As Double
        Dim valuationText As String, pageDate As String, jsonText As String
        Dim totalChange As Double
        Dim nodeValues As List(Of String)
        Dim profit As Double, totalProfit As Double, holdingValue As Double, totalDifference As Double
        Dim historyRequest As Object, quoteRequest As Object
        Dim iColumn As Integer
        Dim marketValue As Double, difference As Double
        Dim responseText As Object
        Dim totalHolding As Double, totalMarketValue As Double
        Dim root As XmlElement
        Dim fundName As String
        Dim callArgs As Object()
        Dim copyBack As Boolean()

        ' Buttons are disabled and _holdingsLoading set before any request starts, because the
        ' polling loops below call Application.DoEvents. Without this, the user could click
        ' delete, edit or refresh while rows are still being added.
        _holdingsLoading = True
        _holdingsDeleteButton.Enabled = False
        _holdingsStatusButton.Enabled = False
        _holdingsEditButton.Enabled = False
        _holdingsRefreshButton.Enabled = False
        ' The sorter is removed so each Items.Add appends at the end. The EnsureVisible call on
        ' Count − 1 and the alternating shading both assume the newest row is last.
        _holdingsList.Items.Clear()
        _holdingsList.ListViewItemSorter = Nothing
        ' Header texts are rewritten on every build, so the fourteen columns always match the
        ' fixed sub item order used below.
        _holdingsList.Columns(0).Text = StringTable.GetString(342392431)
        _holdingsList.Columns(1).Text = StringTable.GetString(342392484)
        _holdingsList.Columns(2).Text = StringTable.GetString(342392446)
        _holdingsList.Columns(3).Text = StringTable.GetString(342392527)
        _holdingsList.Columns(4).Text = StringTable.GetString(342392329)
        _holdingsList.Columns(5).Text = StringTable.GetString(342392450)
        _holdingsList.Columns(6).Text = StringTable.GetString(342392471)
        _holdingsList.Columns(7).Text = StringTable.GetString(342392553)
        _holdingsList.Columns(8).Text = StringTable.GetString(342392503)
        _holdingsList.Columns(9).Text = StringTable.GetString(342392542)
        _holdingsList.Columns(10).Text = StringTable.GetString(342392401)
        _holdingsList.Columns(11).Text = StringTable.GetString(342392390)
        _holdingsList.Columns(12).Text = StringTable.GetString(342392354)
        _holdingsList.Columns(13).Text = StringTable.GetString(342392416)
        _isLoaded = False
        _holdingsList.Visible = True

        ' The child list is kept in _holdingNodes so the check at the end can compare its count
        ' with the number of rows actually added.
        root = HoldingsDocument.DocumentElement
        _holdingNodes = root.ChildNodes

        ' Fresh late-bound objects are created on each pass, so nothing read for one fund carries
        ' into the next.
        For Each fundNode In _holdingNodes
            htmlDoc = CreateObject(StringTable.GetString(342391336), String.Empty)
            historyRequest = CreateObject(StringTable.GetString(342391085), String.Empty)
            ' htmlDoc gets a property set before any content is passed to it.
            NewLateBinding.LateSet(htmlDoc, Nothing, StringTable.GetString(342391832), New Object() {StringTable.GetString(342391849)}, Nothing, Nothing)
            ' The second argument is a prefix, then up to the first six characters of the node
            ' attribute, then a suffix. An attribute of 8 characters contributes only its first 6.
            NewLateBinding.LateCall(historyRequest, Nothing, StringTable.GetString(342392189), New Object() {StringTable.GetString(342392072), StringTable.GetString(342391253) & Mid(fundNode.Attributes.GetNamedItem(StringTable.GetString(342391290)).Value, 1, 6) & StringTable.GetString(342391173), True}, Nothing, Nothing, Nothing, True)
            NewLateBinding.LateCall(historyRequest, Nothing, StringTable.GetString(342391947), New Object(0) {}, Nothing, Nothing, Nothing, True)
            ' The loop waits by polling a late-bound property until it reads 4, pumping messages
            ' each turn so the form keeps painting. If the property never reaches 4, the loop does
            ' not end.
            While NewLateBinding.LateGet(historyRequest, Nothing, StringTable.GetString(342392302), New Object() {}, Nothing, Nothing, Nothing) <> 4
                Application.DoEvents()
            End While
            ' The response is only passed to htmlDoc when it is non-empty. callArgs and copyBack
            ' let a value changed ByRef by the late-bound call flow back into responseText.
            responseText = NewLateBinding.LateGet(historyRequest, Nothing, StringTable.GetString(342392247), New Object() {}, Nothing, Nothing, Nothing)
            If responseText <> String.Empty Then
                callArgs = New Object() {responseText}
                copyBack = New Boolean() {True}
                NewLateBinding.LateCall(htmlDoc, Nothing, StringTable.GetString(342391162), callArgs, Nothing, Nothing, copyBack, True)
                If copyBack(0) Then
                    responseText = callArgs(0)
                End If
            End If

            ' The second object uses the same six-character code with a different prefix and
            ' suffix. Its text goes into jsonText and is never passed to htmlDoc.
            quoteRequest = CreateObject(StringTable.GetString(342391085), String.Empty)
            NewLateBinding.LateCall(quoteRequest, Nothing, StringTable.GetString(342392189), New Object() {StringTable.GetString(342392072), StringTable.GetString(342391109) & Mid(fundNode.Attributes.GetNamedItem(StringTable.GetString(342391290)).Value, 1, 6) & StringTable.GetString(342391148), True}, Nothing, Nothing, Nothing, True)
            NewLateBinding.LateCall(quoteRequest, Nothing, StringTable.GetString(342391947), New Object(0) {}, Nothing, Nothing, Nothing, True)
            While NewLateBinding.LateGet(quoteRequest, Nothing, StringTable.GetString(342392302), New Object() {}, Nothing, Nothing, Nothing) <> 4
                Application.DoEvents()
            End While
            jsonText = NewLateBinding.LateGet(quoteRequest, Nothing, StringTable.GetString(342392247), New Object() {}, Nothing, Nothing, Nothing).ToString()

            ' estimate is replaced for each fund. In the short-response branch its fields are
            ' never read, so default values cannot leak into a row.
            estimate = New FundQuote()
            estimateColumns = New List(Of String)()

            ' A response of 10 characters or fewer is taken as having no live estimate. estimateColumns then
            ' gets three placeholders, because the three columns after column 8 read estimateColumns(0) to
            ' estimateColumns(2) for every fund.
            If Len(jsonText) <= 10 Then
                ' pageDate is chosen the same way in both branches. If the text of element 4
                ' matches the pattern, element 8 is used, otherwise element 7. Mid(s, 7, Len − 7)
                ' drops the first six characters and the last one, so a 16-character text yields
                ' characters 7 to 15.
                If NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(htmlDoc, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391055)}, Nothing, Nothing, Nothing), New Object() {4}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString() Like StringTable.GetString(342391060) Then
                    pageDate = Mid(NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(htmlDoc, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391417)}, Nothing, Nothing, Nothing), New Object() {8}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString(), 7, Len(NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(htmlDoc, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391417)}, Nothing, Nothing, Nothing), New Object() {8}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString()) - 7)
                Else
                    pageDate = Mid(NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(htmlDoc, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391417)}, Nothing, Nothing, Nothing), New Object() {7}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString(), 7, Len(NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(htmlDoc, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391417)}, Nothing, Nothing, Nothing), New Object() {7}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString()) - 7)
                End If
                ' Three identical placeholders keep estimateColumns at three entries in this
                ' branch as well.
                estimateColumns.Add(StringTable.GetString(342391355))
                estimateColumns.Add(StringTable.GetString(342391355))
                estimateColumns.Add(StringTable.GetString(342391355))
            Else
                ' This repeats the pageDate selection above, so the date is known whichever branch
                ' runs.
                If NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(htmlDoc, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391055)}, Nothing, Nothing, Nothing), New Object() {4}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString() Like StringTable.GetString(342391060) Then
                    pageDate = Mid(NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(htmlDoc, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391417)}, Nothing, Nothing, Nothing), New Object() {8}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString(), 7, Len(NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(htmlDoc, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391417)}, Nothing, Nothing, Nothing), New Object() {8}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString()) - 7)
                Else
                    pageDate = Mid(NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(htmlDoc, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391417)}, Nothing, Nothing, Nothing), New Object() {7}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString(), 7, Len(NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(htmlDoc, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391417)}, Nothing, Nothing, Nothing), New Object() {7}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString()) - 7)
                End If
                ' After trimming, the first 8 and last 2 characters are cut off before
                ' deserializing. A trimmed length of 40 becomes Mid(s, 9, 30), characters 9 to 38.
                jsonText = Mid(Trim(jsonText), 9, Len(Trim(jsonText)) - 10)
                Dim serializer As New JavaScriptSerializer()
                ' JavaScriptSerializer fills FundQuote members whose names match the JSON property
                ' names, so gsz, gszzl, gztime, dwjz and jzrq must stay named as they are.
                estimate = serializer.Deserialize(Of FundQuote)(jsonText)
                ' If gszzl matches the first pattern, it is shown with only the suffix. Otherwise
                ' the other prefix is put in front. The colour test on estimateColumns(1) further
                ' down checks these same two patterns, so this choice also decides the colour of
                ' columns 9 and 10.
                If estimate.gszzl Like StringTable.GetString(342391328) Then
                    estimateColumns.Add(estimate.gsz)
                    estimateColumns.Add(estimate.gszzl & StringTable.GetString(342392239))
                    estimateColumns.Add(estimate.gztime)
                Else
                    estimateColumns.Add(estimate.gsz)
                    estimateColumns.Add(StringTable.GetString(342391939) & estimate.gszzl & StringTable.GetString(342392239))
                    estimateColumns.Add(estimate.gztime)
                End If
            End If

            ' The first column shows the full attribute value, although the requests used only its
            ' first six characters.
            fundItem = New ListViewItem(fundNode.Attributes.GetNamedItem(StringTable.GetString(342391290)).Value)
            ' Without this setting, the ListView ignores the per-cell ForeColor and BackColor set
            ' below and draws every cell in the item's style.
            fundItem.UseItemStyleForSubItems = False
            fundName = CStr(NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(htmlDoc, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391185)}, Nothing, Nothing, Nothing), New Object() {1}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing))
            ' Sub item order is fixed and later code indexes it by number. 0 is the code, 1 is the
            ' name, 2 and 3 are child nodes 0 and 1, 4 is cost, 5 is difference, 6 is rate, 7 is
            ' market value, 8 is valuation, 9 to 11 come from estimateColumns, 12 is the daily change and 13
            ' is child node 2. Adding or reordering a column breaks the colouring and the read of
            ' column 3.
            fundItem.SubItems.Add(fundName)
            ' Child nodes 0 and 1 are kept as strings in nodeValues so they can be reused for
            ' arithmetic after being shown.
            nodeValues = New List(Of String)()
            fundItem.SubItems.Add(fundNode.ChildNodes(0).InnerText)
            fundItem.SubItems.Add(fundNode.ChildNodes(1).InnerText)
            nodeValues.Add(fundNode.ChildNodes(0).InnerText)
            nodeValues.Add(fundNode.ChildNodes(1).InnerText)
            ' With child 0 at 1.25 and child 1 at 800, holdingValue is 1000. Column 4 shows it
            ' rounded to a whole number, and the unrounded value goes into totalHolding.
            holdingValue = CDbl(nodeValues(0)) * CDbl(nodeValues(1))
            totalHolding += holdingValue
            fundItem.SubItems.Add(CStr(Math.Round(holdingValue)))
            ' Market value is the text of element 12 times child 1. With 1.30 and 800 it is 1040,
            ' and totalMarketValue gets it rounded to two places.
            marketValue = CDbl(NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(htmlDoc, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391185)}, Nothing, Nothing, Nothing), New Object() {12}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing) * nodeValues(1))
            totalMarketValue += Math.Round(marketValue, 2)
            ' The difference uses the whole-number holding. For 1040 − 1000 it is 40, and the rate
            ' is 40 / 1000 = 0.04, formatted with the string from StringTable. A holding that
            ' rounds to 0 makes this Double division give infinity or NaN, not an exception.
            difference = Math.Round(marketValue, 2) - Math.Round(holdingValue)
            totalDifference += difference
            fundItem.SubItems.Add(CStr(Math.Round(difference, 2)))
            fundItem.SubItems.Add(Math.Round(difference / Math.Round(holdingValue), 4).ToString(StringTable.GetString(342390992)))
            fundItem.SubItems.Add(CStr(Math.Round(marketValue, 2)))
            ' This first read of element 14 only picks the separator, matching the pattern or not.
            ' valuationText is then rebuilt from a price, a separator, a date, a second separator,
            ' the same element 14 text and a suffix.
            valuationText = CStr(NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(htmlDoc, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391185)}, Nothing, Nothing, Nothing), New Object() {14}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing))

            ' Without an estimate, the price is element 12 and the date is pageDate. With one, the
            ' branch below uses estimate.dwjz passed through Math.Round with no digits, and
            ' estimate.jzrq as the date.
            If Len(jsonText) <= 10 Then
                If valuationText Like StringTable.GetString(342391328) Then
                    valuationText = CStr(NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(htmlDoc, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391185)}, Nothing, Nothing, Nothing), New Object() {12}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing) & StringTable.GetString(342391196) & pageDate & StringTable.GetString(342392230) & NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(htmlDoc, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391185)}, Nothing, Nothing, Nothing), New Object() {14}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing) & StringTable.GetString(342391218))
                Else
                    valuationText = CStr(NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(htmlDoc, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391185)}, Nothing, Nothing, Nothing), New Object() {12}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing) & StringTable.GetString(342391196) & pageDate & StringTable.GetString(342391205) & NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(htmlDoc, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391185)}, Nothing, Nothing, Nothing), New Object() {14}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing) & StringTable.GetString(342391218))
                End If
            Else
                If valuationText Like StringTable.GetString(342391328) Then
                    valuationText = CStr(Math.Round(estimate.dwjz) & StringTable.GetString(342391196) & estimate.jzrq & StringTable.GetString(342392230) & NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(htmlDoc, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391185)}, Nothing, Nothing, Nothing), New Object() {14}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing) & StringTable.GetString(342391218))
                Else
                    valuationText = CStr(Math.Round(estimate.dwjz) & StringTable.GetString(342391196) & estimate.jzrq & StringTable.GetString(342391205) & NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(htmlDoc, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391185)}, Nothing, Nothing, Nothing), New Object() {14}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing) & StringTable.GetString(342391218))
                End If
            End If

            fundItem.SubItems.Add(valuationText)
            ' Column 8 is red when the built text matches the pattern, and green for every other
            ' text, including placeholders.
            If valuationText Like StringTable.GetString(342391939) Then
                fundItem.SubItems(8).ForeColor = Color.Red
            Else
                fundItem.SubItems(8).ForeColor = Color.Green
            End If
            ' Columns 9 to 11 take the three estimateColumns entries in order, which is why both
            ' branches above add exactly three.
            fundItem.SubItems.Add(estimateColumns(0))
            fundItem.SubItems.Add(estimateColumns(1))
            fundItem.SubItems.Add(estimateColumns(2))

            ' The estimated change is (gsz − dwjz) × child 1. With gsz "1.31", dwjz 1.30 and 800
            ' units it is 8.
            If Len(jsonText) <= 10 Then
                dailyChange = 0
            Else
                dailyChange = (CDbl(estimate.gsz) - estimate.dwjz) * CDbl(nodeValues(1))
            End If

            ' Without an estimate, column 12 gets the placeholder and the fund adds nothing to
            ' totalChange.
            If Len(jsonText) <= 10 Then
                fundItem.SubItems.Add(StringTable.GetString(342391355))
                dailyChange = 0
            Else
                ' This compares the net value date from the estimate with the date read from the
                ' page, in the unit named by the first argument. A result below 1 means the page
                ' is not newer, so the estimated daily change is shown. Otherwise column 8 is
                ' rebuilt from the page, the actual gain is booked into totalProfit, and dailyChange is reset so it
                ' stays out of totalChange.
                If DateDiff(StringTable.GetString(342390984), estimate.jzrq, pageDate, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 1 Then
                    ' A positive change gets the prefix. Zero and negative values are shown as
                    ' plain rounded numbers.
                    If dailyChange > 0 Then
                        fundItem.SubItems.Add(StringTable.GetString(342391939) & CStr(Math.Round(dailyChange, 2)))
                    Else
                        fundItem.SubItems.Add(CStr(Math.Round(dailyChange, 2)))
                    End If
                Else
                    ' A late-bound method is called on the text of element 14 with the pattern
                    ' string, and its result, cast to Boolean, picks both the separator and the
                    ' colour for column 8. True gives green, false gives red.
                    If CBool(NewLateBinding.LateGet(NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(htmlDoc, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391185)}, Nothing, Nothing, Nothing), New Object() {14}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing), Nothing, StringTable.GetString(342391226), New Object() {StringTable.GetString(342391328)}, Nothing, Nothing, Nothing)) Then
                        fundItem.SubItems(8).Text = CStr(NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(htmlDoc, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391185)}, Nothing, Nothing, Nothing), New Object() {12}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing) & StringTable.GetString(342391196) & pageDate & StringTable.GetString(342392230) & NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(htmlDoc, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391185)}, Nothing, Nothing, Nothing), New Object() {14}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing) & StringTable.GetString(342391218))
                        fundItem.SubItems(8).ForeColor = Color.Green
                    Else
                        fundItem.SubItems(8).Text = CStr(NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(htmlDoc, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391185)}, Nothing, Nothing, Nothing), New Object() {12}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing) & StringTable.GetString(342391196) & pageDate & StringTable.GetString(342391205) & NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(htmlDoc, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391185)}, Nothing, Nothing, Nothing), New Object() {14}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing) & StringTable.GetString(342391218))
                        fundItem.SubItems(8).ForeColor = Color.Red
                    End If
                    ' Realised profit is (element 12 − dwjz) × column 3, the text of child 1. With
                    ' 1.32, 1.30 and 800 it is 16. This is why column 3 must keep holding child 1.
                    profit = CDbl((NewLateBinding.LateGet(NewLateBinding.LateIndexGet(NewLateBinding.LateGet(htmlDoc, Nothing, StringTable.GetString(342391394), New Object() {StringTable.GetString(342391185)}, Nothing, Nothing, Nothing), New Object() {12}, Nothing), Nothing, StringTable.GetString(342391297), New Object() {}, Nothing, Nothing, Nothing) - estimate.dwjz) * fundItem.SubItems(3).Text)
                    ' Positive profit gets one prefix in red and negative another in green.
                    ' Exactly zero uses the negative prefix and keeps the default colour.
                    If profit > 0 Then
                        fundItem.SubItems.Add(StringTable.GetString(342391236) & CStr(Math.Round(profit, 2)))
                        fundItem.SubItems(12).ForeColor = Color.Red
                    ElseIf profit < 0 Then
                        fundItem.SubItems.Add(StringTable.GetString(342391313) & CStr(Math.Round(profit, 2)))
                        fundItem.SubItems(12).ForeColor = Color.Green
                    Else
                        fundItem.SubItems.Add(StringTable.GetString(342391313) & CStr(Math.Round(profit, 2)))
                    End If
                    totalProfit += profit
                    ' Resetting dailyChange here stops the gain just booked into totalProfit from
                    ' also entering totalChange, and it skips the recolouring below.
                    dailyChange = 0
                End If
            End If

            ' The XmlNodeList indexer returns Nothing when the node has fewer than three children,
            ' so such funds get the placeholder text instead of an exception.
            If fundNode.ChildNodes(2) IsNot Nothing Then
                fundItem.SubItems.Add(fundNode.ChildNodes(2).InnerText)
            Else
                fundItem.SubItems.Add(StringTable.GetString(342391046))
            End If

            ' The running total is rounded to two places after every fund, so it accumulates
            ' rounded sums, not exact ones.
            totalChange += dailyChange
            totalChange = Math.Round(totalChange, 2)

            ' The placeholder matches neither pattern, so funds without an estimate keep the
            ' default colour in columns 9 and 10.
            If estimateColumns(1) Like StringTable.GetString(342391939) Then
                fundItem.SubItems(9).ForeColor = Color.Red
                fundItem.SubItems(10).ForeColor = Color.Red
            ElseIf estimateColumns(1) Like StringTable.GetString(342391328) Then
                fundItem.SubItems(9).ForeColor = Color.Green
                fundItem.SubItems(10).ForeColor = Color.Green
            End If

            ' Only a non-zero dailyChange recolours column 12. When dailyChange was reset, the colour set for the
            ' realised gain stays.
            If dailyChange <> 0 Then
                ' The sign test runs on the number's string form against the pattern. A match
                ' gives green and anything else red.
                If dailyChange.ToString() Like StringTable.GetString(342391328) Then
                    fundItem.SubItems(12).ForeColor = Color.Green
                Else
                    fundItem.SubItems(12).ForeColor = Color.Red
                End If
            End If

            ' Items.Count is read before the Add, so the 1st, 3rd, 5th and later rows (counts 0,
            ' 2, 4) get the grey background on all their cells.
            If _holdingsList.Items.Count Mod 2 = 0 Then
                For iColumn = 0 To fundItem.SubItems.Count - 1
                    fundItem.SubItems(iColumn).BackColor = Color.FromArgb(245, 245, 245)
                Next
            End If
            _holdingsList.Items.Add(fundItem)
            ' Scrolling to each new row while DoEvents runs in the next fund's polling loop lets
            ' rows appear one by one.
            _holdingsList.Items(_holdingsList.Items.Count - 1).EnsureVisible()
        Next

        ' ScrollRow holds a position to scroll back to, and the row shown is ScrollRow − 1. -1
        ' means there is nothing to restore.
        If ScrollRow > -1 And _holdingsList.Items.Count > ScrollRow Then
            _holdingsList.Items(ScrollRow - 1).EnsureVisible()
            ScrollRow = -1 '取消所选行的记录
        End If

        ' Each summary label's X is the sum of the widths of the labels before it plus 20, 30, 40
        ' or 50. Each label's text is set before a later line reads its Width, so this order must
        ' be kept if widths follow the text.
        TotalHoldingLabel.Text = StringTable.GetString(342390932) & CStr(Math.Round(totalHolding))
        _totalDifferenceLabel.Location = New Point(TotalHoldingLabel.Width + 20, TotalHoldingLabel.Location.Y)
        ' The colour rule is the same for every total: below zero is green, above zero is red,
        ' exactly zero is black.
        If totalDifference < 0 Then
            _totalDifferenceLabel.ForeColor = Color.Green
            TotalMarketValueLabel.ForeColor = Color.Green
        ElseIf totalDifference > 0 Then
            _totalDifferenceLabel.ForeColor = Color.Red
            TotalMarketValueLabel.ForeColor = Color.Red
        Else
            _totalDifferenceLabel.ForeColor = Color.Black
            TotalMarketValueLabel.ForeColor = Color.Black
        End If
        _totalDifferenceLabel.Text = StringTable.GetString(342391000) & CStr(Math.Round(totalDifference, 2))
        TotalMarketValueLabel.Location = New Point(TotalHoldingLabel.Width + _totalDifferenceLabel.Width + 30, TotalMarketValueLabel.Location.Y)
        TotalMarketValueLabel.Text = StringTable.GetString(342391365) & CStr(Math.Round(totalMarketValue, 2))
        TotalChangeLabel.Location = New Point(TotalHoldingLabel.Width + _totalDifferenceLabel.Width + TotalMarketValueLabel.Width + 40, TotalChangeLabel.Location.Y)
        ' totalChange holds only estimated changes from funds whose page date was not newer,
        ' because the other funds reset dailyChange before it was added.
        If totalChange < 0 Then
            TotalChangeLabel.ForeColor = Color.Green
        ElseIf totalChange > 0 Then
            TotalChangeLabel.ForeColor = Color.Red
        Else
            TotalChangeLabel.ForeColor = Color.Black
        End If
        TotalChangeLabel.Text = StringTable.GetString(342391029) & CStr(Math.Round(totalChange, 2))
        TotalProfitLabel.Location = New Point(TotalHoldingLabel.Width + _totalDifferenceLabel.Width + TotalMarketValueLabel.Width + TotalChangeLabel.Width + 50, TotalProfitLabel.Location.Y)
        If totalProfit < 0 Then
            TotalProfitLabel.ForeColor = Color.Green
        ElseIf totalProfit > 0 Then
            TotalProfitLabel.ForeColor = Color.Red
        Else
            TotalProfitLabel.ForeColor = Color.Black
        End If
        ' totalProfit stays zero when no fund took the page-newer branch, so the label is left blank
        ' instead of showing 0.
        If totalProfit = 0 Then
            TotalProfitLabel.Text = String.Empty
        Else
            TotalProfitLabel.Text = StringTable.GetString(342391470) & CStr(Math.Round(totalProfit, 2))
        End If

        ' Controls are re-enabled and _holdingsLoading cleared only when the list holds one row per
        ' settings node.
        If _holdingsList.Items.Count = _holdingNodes.Count Then
            _holdingsDeleteButton.Enabled = True
            _holdingsStatusButton.Enabled = True
            _holdingsEditButton.Enabled = True
            _holdingsRefreshButton.Enabled = True
            _holdingsLoading = False
        End If

    End Sub

End Class
