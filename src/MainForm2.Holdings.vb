Imports System.Web.Script.Serialization
Imports System.Xml

Partial Public NotInheritable Class MainForm2
    Inherits Form

    Private Sub BuildFundRows()

        Dim yh_iteml As ListViewItem
        Dim htmlDoc As Object
        Dim By As FundQuote
        Dim jzl As List(Of String)
        Dim xjz As XmlNode
        Dim eh As Double
        Dim valuationText As String, qssj As String, jsonText As String
        Dim totalChange As Double
        Dim fxulist As List(Of String)
        Dim profit As Double, zsz As Double, holdingValue As Double, totalDifference As Double
        Dim historyRequest As Object, quoteRequest As Object
        Dim iColumn As Integer
        Dim marketValue As Double, difference As Double
        Dim responseText As Object
        Dim totalHolding As Double, totalMarketValue As Double
        Dim eA As XmlElement
        Dim m_xmlNode As String
        Dim Result As Object()
        Dim CollectedTypes As Boolean()

        ' Controls stay disabled while the list is rebuilt, so no other action runs against a
        ' half-filled list.
        _isPaused = True
        SetEnabled(ReadHeaderRow(Me), False)
        SetEnabled(ReadSecondaryLabel(Me), False)
        SetEnabled(ReadPrimaryLabel(Me), False)
        SetEnabled(ReadColumnValue(Me), False)
        ClearItems(GetItems(ReadToolTipText(Me)))
        SetListOption(ReadToolTipText(Me), Nothing)
        SetColumnText(GetColumn(GetColumns(ReadToolTipText(Me)), 0), StringTable.GetText(342392431))
        SetColumnText(GetColumn(GetColumns(ReadToolTipText(Me)), 1), StringTable.GetText(342392484))
        SetColumnText(GetColumn(GetColumns(ReadToolTipText(Me)), 2), StringTable.GetText(342392446))
        SetColumnText(GetColumn(GetColumns(ReadToolTipText(Me)), 3), StringTable.GetText(342392527))
        SetColumnText(GetColumn(GetColumns(ReadToolTipText(Me)), 4), StringTable.GetText(342392329))
        SetColumnText(GetColumn(GetColumns(ReadToolTipText(Me)), 5), StringTable.GetText(342392450))
        SetColumnText(GetColumn(GetColumns(ReadToolTipText(Me)), 6), StringTable.GetText(342392471))
        SetColumnText(GetColumn(GetColumns(ReadToolTipText(Me)), 7), StringTable.GetText(342392553))
        SetColumnText(GetColumn(GetColumns(ReadToolTipText(Me)), 8), StringTable.GetText(342392503))
        SetColumnText(GetColumn(GetColumns(ReadToolTipText(Me)), 9), StringTable.GetText(342392542))
        SetColumnText(GetColumn(GetColumns(ReadToolTipText(Me)), 10), StringTable.GetText(342392401))
        SetColumnText(GetColumn(GetColumns(ReadToolTipText(Me)), 11), StringTable.GetText(342392390))
        SetColumnText(GetColumn(GetColumns(ReadToolTipText(Me)), 12), StringTable.GetText(342392354))
        SetColumnText(GetColumn(GetColumns(ReadToolTipText(Me)), 13), StringTable.GetText(342392416))
        _isLoaded = False
        SetVisible(ReadToolTipText(Me), True)

        ' Every child of the root element is treated as one fund. Each needs the code attribute
        ' and child nodes 0 and 1, while child node 2 is optional.
        eA = CType(GetDocumentElement(SettingsDocument), XmlElement)
        _settingsNodes = CType(GetChildNodes(eA), XmlNodeList)

        For Each xjz In _settingsNodes
            ' Fresh objects are created for every fund, so nothing from the previous fund's page
            ' or response carries over.
            htmlDoc = CreateComObject(StringTable.GetText(342391336), String.Empty)
            historyRequest = CreateComObject(StringTable.GetText(342391085), String.Empty)
            LateSetMember(htmlDoc, Nothing, StringTable.GetText(342391832), New Object() {StringTable.GetText(342391849)}, Nothing, Nothing)
            LateCallMember(historyRequest, Nothing, StringTable.GetText(342392189), New Object() {StringTable.GetText(342392072), ConcatThree(StringTable.GetText(342391253), TakeSubstring(GetNodeValue(GetNamedItem(GetAttributes(xjz), StringTable.GetText(342391290))), 0, 6), StringTable.GetText(342391173)), True}, Nothing, Nothing, Nothing, True)
            LateCallMember(historyRequest, Nothing, StringTable.GetText(342391947), New Object(0) {}, Nothing, Nothing, Nothing, True)
            ' Spins until the request reports state 4, pumping messages so the form keeps
            ' painting. There is no timeout or retry limit: only state 4 ends the loop, and the
            ' same holds for the second request.
            While IsNotEqualCondition(LateGetMember(historyRequest, Nothing, StringTable.GetText(342392302), New Object() {}, Nothing, Nothing, Nothing), 4, False)
                ProcessMessages()
            End While
            responseText = LateGetMember(historyRequest, Nothing, StringTable.GetText(342392247), New Object() {}, Nothing, Nothing, Nothing)
            If IsNotEqualCondition(responseText, String.Empty, False) Then
                Result = New Object() {responseText}
                CollectedTypes = New Boolean() {True}
                ' A late-bound call may write back into its argument array. responseText is
                ' replaced only when the call reports that copy-back took place, and the call is
                ' skipped for an empty response.
                LateCallMember(htmlDoc, Nothing, StringTable.GetText(342391162), Result, Nothing, Nothing, CollectedTypes, True)
                If CollectedTypes(0) Then
                    responseText = Result(0)
                End If
            End If

            quoteRequest = CreateComObject(StringTable.GetText(342391085), String.Empty)
            ' Only the first six characters of the code attribute go into both request addresses.
            ' The row itself shows the full attribute.
            LateCallMember(quoteRequest, Nothing, StringTable.GetText(342392189), New Object() {StringTable.GetText(342392072), ConcatThree(StringTable.GetText(342391109), TakeSubstring(GetNodeValue(GetNamedItem(GetAttributes(xjz), StringTable.GetText(342391290))), 0, 6), StringTable.GetText(342391148)), True}, Nothing, Nothing, Nothing, True)
            LateCallMember(quoteRequest, Nothing, StringTable.GetText(342391947), New Object(0) {}, Nothing, Nothing, Nothing, True)
            While IsNotEqualCondition(LateGetMember(quoteRequest, Nothing, StringTable.GetText(342392302), New Object() {}, Nothing, Nothing, Nothing), 4, False)
                ProcessMessages()
            End While
            jsonText = LateGetMember(quoteRequest, Nothing, StringTable.GetText(342392247), New Object() {}, Nothing, Nothing, Nothing).ToString()

            By = New FundQuote()
            jzl = New List(Of String)()

            ' A response of 10 characters or fewer is taken as having no live estimate. jzl then
            ' gets three placeholders, because the three columns after column 8 read jzl(0) to
            ' jzl(2) for every fund.
            If TextLength(jsonText) <= 10 Then
                If TextMatches(LateGetMember(LateGetIndex(LateGetMember(htmlDoc, Nothing, StringTable.GetText(342391394), New Object() {StringTable.GetText(342391055)}, Nothing, Nothing, Nothing), New Object() {4}, Nothing), Nothing, StringTable.GetText(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString(), StringTable.GetText(342391060)) Then
                    ' Which cell holds the date depends on whether cell 4 matches that text,
                    ' giving index 8 or 7. The text keeps everything but the first 6 and last 1
                    ' characters. For example, 20 characters become 13.
                    qssj = CStr(TakeSubstring(LateGetMember(LateGetIndex(LateGetMember(htmlDoc, Nothing, StringTable.GetText(342391394), New Object() {StringTable.GetText(342391417)}, Nothing, Nothing, Nothing), New Object() {8}, Nothing), Nothing, StringTable.GetText(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString(), 6, TextLength(LateGetMember(LateGetIndex(LateGetMember(htmlDoc, Nothing, StringTable.GetText(342391394), New Object() {StringTable.GetText(342391417)}, Nothing, Nothing, Nothing), New Object() {8}, Nothing), Nothing, StringTable.GetText(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString()) - 7))
                Else
                    qssj = CStr(TakeSubstring(LateGetMember(LateGetIndex(LateGetMember(htmlDoc, Nothing, StringTable.GetText(342391394), New Object() {StringTable.GetText(342391417)}, Nothing, Nothing, Nothing), New Object() {7}, Nothing), Nothing, StringTable.GetText(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString(), 6, TextLength(LateGetMember(LateGetIndex(LateGetMember(htmlDoc, Nothing, StringTable.GetText(342391394), New Object() {StringTable.GetText(342391417)}, Nothing, Nothing, Nothing), New Object() {7}, Nothing), Nothing, StringTable.GetText(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString()) - 7))
                End If
                jzl.Add(StringTable.GetText(342391355))
                jzl.Add(StringTable.GetText(342391355))
                jzl.Add(StringTable.GetText(342391355))
            Else
                If TextMatches(LateGetMember(LateGetIndex(LateGetMember(htmlDoc, Nothing, StringTable.GetText(342391394), New Object() {StringTable.GetText(342391055)}, Nothing, Nothing, Nothing), New Object() {4}, Nothing), Nothing, StringTable.GetText(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString(), StringTable.GetText(342391060)) Then
                    qssj = CStr(TakeSubstring(LateGetMember(LateGetIndex(LateGetMember(htmlDoc, Nothing, StringTable.GetText(342391394), New Object() {StringTable.GetText(342391417)}, Nothing, Nothing, Nothing), New Object() {8}, Nothing), Nothing, StringTable.GetText(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString(), 6, TextLength(LateGetMember(LateGetIndex(LateGetMember(htmlDoc, Nothing, StringTable.GetText(342391394), New Object() {StringTable.GetText(342391417)}, Nothing, Nothing, Nothing), New Object() {8}, Nothing), Nothing, StringTable.GetText(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString()) - 7))
                Else
                    qssj = CStr(TakeSubstring(LateGetMember(LateGetIndex(LateGetMember(htmlDoc, Nothing, StringTable.GetText(342391394), New Object() {StringTable.GetText(342391417)}, Nothing, Nothing, Nothing), New Object() {7}, Nothing), Nothing, StringTable.GetText(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString(), 6, TextLength(LateGetMember(LateGetIndex(LateGetMember(htmlDoc, Nothing, StringTable.GetText(342391394), New Object() {StringTable.GetText(342391417)}, Nothing, Nothing, Nothing), New Object() {7}, Nothing), Nothing, StringTable.GetText(342391297), New Object() {}, Nothing, Nothing, Nothing).ToString()) - 7))
                End If
                ' Drops 8 leading and 2 trailing characters around the JSON body. For example, 60
                ' characters become the 50 starting at index 8. This branch runs only for lengths
                ' above 10, so the length argument is at least 1.
                jsonText = CStr(TakeSubstring(AsText(jsonText), 8, TextLength(AsText(jsonText)) - 10))
                Dim serializer As New JavaScriptSerializer()
                By = serializer.Deserialize(Of FundQuote)(jsonText)
                ' A rate that already matches this text is shown as is. Any other rate gets the
                ' prefix that later decides red colouring.
                If TextMatches(By.gszzl, StringTable.GetText(342391328)) Then
                    jzl.Add(By.gsz)
                    jzl.Add(CStr(ConcatStrings(By.gszzl, StringTable.GetText(342392239))))
                    jzl.Add(By.gztime)
                Else
                    jzl.Add(By.gsz)
                    jzl.Add(CStr(ConcatThree(StringTable.GetText(342391939), By.gszzl, StringTable.GetText(342392239))))
                    jzl.Add(By.gztime)
                End If
            End If

            yh_iteml = New ListViewItem(CStr(GetNodeValue(GetNamedItem(GetAttributes(xjz), StringTable.GetText(342391290)))))
            SetUseItemStyle(yh_iteml, False)
            ' Cells 1, 12 and 14 are fixed positions in the collection taken from the loaded page.
            ' A change in the page layout shifts every value read here.
            m_xmlNode = CStr(ConvertToText(LateGetMember(LateGetIndex(LateGetMember(htmlDoc, Nothing, StringTable.GetText(342391394), New Object() {StringTable.GetText(342391185)}, Nothing, Nothing, Nothing), New Object() {1}, Nothing), Nothing, StringTable.GetText(342391297), New Object() {}, Nothing, Nothing, Nothing)))
            ' Sub item order is fixed and later code indexes it by number. 0 is the code, 1 is the
            ' name, 2 and 3 are child nodes 0 and 1, 4 is cost, 5 is difference, 6 is rate, 7 is
            ' market value, 8 is valuation, 9 to 11 come from jzl, 12 is the daily change and 13
            ' is child node 2. Adding or reordering a column breaks the colouring and the read of
            ' column 3.
            AddSubItem(GetSubItems(yh_iteml), m_xmlNode)
            fxulist = New List(Of String)()
            AddSubItem(GetSubItems(yh_iteml), GetInnerText(GetChildNode(GetChildNodes(xjz), 0)))
            AddSubItem(GetSubItems(yh_iteml), GetInnerText(GetChildNode(GetChildNodes(xjz), 1)))
            fxulist.Add(CStr(GetInnerText(GetChildNode(GetChildNodes(xjz), 0))))
            fxulist.Add(CStr(GetInnerText(GetChildNode(GetChildNodes(xjz), 1))))
            ' Child node 0 is used as the unit cost and child node 1 as the unit count. For
            ' example, 1.25 × 800 = 1000.
            holdingValue = ParseDouble(fxulist(0)) * ParseDouble(fxulist(1))
            totalHolding += holdingValue
            AddSubItem(GetSubItems(yh_iteml), NumberToText(RoundValue(holdingValue)))
            marketValue = ConvertToDouble(MultiplyValues(LateGetMember(LateGetIndex(LateGetMember(htmlDoc, Nothing, StringTable.GetText(342391394), New Object() {StringTable.GetText(342391185)}, Nothing, Nothing, Nothing), New Object() {12}, Nothing), Nothing, StringTable.GetText(342391297), New Object() {}, Nothing, Nothing, Nothing), fxulist(1)))
            totalMarketValue += RoundTo(marketValue, 2)
            ' Both sides are taken after rounding, so the row difference and totalDifference match
            ' the displayed cost and market value.
            difference = RoundTo(marketValue, 2) - RoundValue(holdingValue)
            totalDifference += difference
            AddSubItem(GetSubItems(yh_iteml), NumberToText(RoundTo(difference, 2)))
            ' This is Double division. A holding whose rounded cost is zero gives Infinity or NaN
            ' here instead of raising an exception.
            AddSubItem(GetSubItems(yh_iteml), RoundTo(difference / RoundValue(holdingValue), 4).ToString(StringTable.GetText(342390992)))
            AddSubItem(GetSubItems(yh_iteml), NumberToText(RoundTo(marketValue, 2)))
            valuationText = CStr(ConvertToText(LateGetMember(LateGetIndex(LateGetMember(htmlDoc, Nothing, StringTable.GetText(342391394), New Object() {StringTable.GetText(342391185)}, Nothing, Nothing, Nothing), New Object() {14}, Nothing), Nothing, StringTable.GetText(342391297), New Object() {}, Nothing, Nothing, Nothing)))

            If TextLength(jsonText) <= 10 Then
                If TextMatches(valuationText, StringTable.GetText(342391328)) Then
                    valuationText = CStr(ConvertToText(ConcatValues(ConcatValues(ConcatValues(ConcatValues(ConcatValues(LateGetMember(LateGetIndex(LateGetMember(htmlDoc, Nothing, StringTable.GetText(342391394), New Object() {StringTable.GetText(342391185)}, Nothing, Nothing, Nothing), New Object() {12}, Nothing), Nothing, StringTable.GetText(342391297), New Object() {}, Nothing, Nothing, Nothing), StringTable.GetText(342391196)), qssj), StringTable.GetText(342392230)), LateGetMember(LateGetIndex(LateGetMember(htmlDoc, Nothing, StringTable.GetText(342391394), New Object() {StringTable.GetText(342391185)}, Nothing, Nothing, Nothing), New Object() {14}, Nothing), Nothing, StringTable.GetText(342391297), New Object() {}, Nothing, Nothing, Nothing)), StringTable.GetText(342391218))))
                Else
                    valuationText = CStr(ConvertToText(ConcatValues(ConcatValues(ConcatValues(ConcatValues(ConcatValues(LateGetMember(LateGetIndex(LateGetMember(htmlDoc, Nothing, StringTable.GetText(342391394), New Object() {StringTable.GetText(342391185)}, Nothing, Nothing, Nothing), New Object() {12}, Nothing), Nothing, StringTable.GetText(342391297), New Object() {}, Nothing, Nothing, Nothing), StringTable.GetText(342391196)), qssj), StringTable.GetText(342391205)), LateGetMember(LateGetIndex(LateGetMember(htmlDoc, Nothing, StringTable.GetText(342391394), New Object() {StringTable.GetText(342391185)}, Nothing, Nothing, Nothing), New Object() {14}, Nothing), Nothing, StringTable.GetText(342391297), New Object() {}, Nothing, Nothing, Nothing)), StringTable.GetText(342391218))))
                End If
            Else
                If TextMatches(valuationText, StringTable.GetText(342391328)) Then
                    valuationText = CStr(ConvertToText(ConcatValues(ConcatValues(ConcatFour(RoundValue(By.dwjz), StringTable.GetText(342391196), By.jzrq, StringTable.GetText(342392230)), LateGetMember(LateGetIndex(LateGetMember(htmlDoc, Nothing, StringTable.GetText(342391394), New Object() {StringTable.GetText(342391185)}, Nothing, Nothing, Nothing), New Object() {14}, Nothing), Nothing, StringTable.GetText(342391297), New Object() {}, Nothing, Nothing, Nothing)), StringTable.GetText(342391218))))
                Else
                    valuationText = CStr(ConvertToText(ConcatValues(ConcatValues(ConcatFour(RoundValue(By.dwjz), StringTable.GetText(342391196), By.jzrq, StringTable.GetText(342391205)), LateGetMember(LateGetIndex(LateGetMember(htmlDoc, Nothing, StringTable.GetText(342391394), New Object() {StringTable.GetText(342391185)}, Nothing, Nothing, Nothing), New Object() {14}, Nothing), Nothing, StringTable.GetText(342391297), New Object() {}, Nothing, Nothing, Nothing)), StringTable.GetText(342391218))))
                End If
            End If

            AddSubItem(GetSubItems(yh_iteml), valuationText)
            If TextMatches(valuationText, StringTable.GetText(342391939)) Then
                SetSubItemForeColor(GetSubItem(GetSubItems(yh_iteml), 8), GetRedColor())
            Else
                SetSubItemForeColor(GetSubItem(GetSubItems(yh_iteml), 8), GetGreenColor())
            End If
            AddSubItem(GetSubItems(yh_iteml), jzl(0))
            AddSubItem(GetSubItems(yh_iteml), jzl(1))
            AddSubItem(GetSubItems(yh_iteml), jzl(2))

            If TextLength(jsonText) <= 10 Then
                eh = 0
            Else
                ' Estimated change for the day is (estimate − last net value) × units. For
                ' example, (1.05 − 1.00) × 1000 = 50.
                eh = (ParseDouble(By.gsz) - By.dwjz) * ParseDouble(fxulist(1))
            End If

            ' Without an estimate, column 12 gets the placeholder and the fund adds nothing to
            ' totalChange.
            If TextLength(jsonText) <= 10 Then
                AddSubItem(GetSubItems(yh_iteml), StringTable.GetText(342391355))
                eh = 0
            Else
                ' This compares the net value date from the estimate with the date read from the
                ' page, in the unit named by the first argument. A result below 1 means the page
                ' is not newer, so the estimated daily change is shown. Otherwise column 8 is
                ' rebuilt from the page, the actual gain is booked into zsz, and eh is reset so it
                ' stays out of totalChange.
                If DateDifference(StringTable.GetText(342390984), By.jzrq, qssj, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 1 Then
                    If eh > 0 Then
                        AddSubItem(GetSubItems(yh_iteml), ConcatStrings(StringTable.GetText(342391939), NumberToText(RoundTo(eh, 2))))
                    Else
                        AddSubItem(GetSubItems(yh_iteml), NumberToText(RoundTo(eh, 2)))
                    End If
                Else
                    If ConvertToBoolean(LateGetMember(LateGetMember(LateGetIndex(LateGetMember(htmlDoc, Nothing, StringTable.GetText(342391394), New Object() {StringTable.GetText(342391185)}, Nothing, Nothing, Nothing), New Object() {14}, Nothing), Nothing, StringTable.GetText(342391297), New Object() {}, Nothing, Nothing, Nothing), Nothing, StringTable.GetText(342391226), New Object() {StringTable.GetText(342391328)}, Nothing, Nothing, Nothing)) Then
                        SetSubItemText(GetSubItem(GetSubItems(yh_iteml), 8), ConvertToText(ConcatValues(ConcatValues(ConcatValues(ConcatValues(ConcatValues(LateGetMember(LateGetIndex(LateGetMember(htmlDoc, Nothing, StringTable.GetText(342391394), New Object() {StringTable.GetText(342391185)}, Nothing, Nothing, Nothing), New Object() {12}, Nothing), Nothing, StringTable.GetText(342391297), New Object() {}, Nothing, Nothing, Nothing), StringTable.GetText(342391196)), qssj), StringTable.GetText(342392230)), LateGetMember(LateGetIndex(LateGetMember(htmlDoc, Nothing, StringTable.GetText(342391394), New Object() {StringTable.GetText(342391185)}, Nothing, Nothing, Nothing), New Object() {14}, Nothing), Nothing, StringTable.GetText(342391297), New Object() {}, Nothing, Nothing, Nothing)), StringTable.GetText(342391218))))
                        SetSubItemForeColor(GetSubItem(GetSubItems(yh_iteml), 8), GetGreenColor())
                    Else
                        SetSubItemText(GetSubItem(GetSubItems(yh_iteml), 8), ConvertToText(ConcatValues(ConcatValues(ConcatValues(ConcatValues(ConcatValues(LateGetMember(LateGetIndex(LateGetMember(htmlDoc, Nothing, StringTable.GetText(342391394), New Object() {StringTable.GetText(342391185)}, Nothing, Nothing, Nothing), New Object() {12}, Nothing), Nothing, StringTable.GetText(342391297), New Object() {}, Nothing, Nothing, Nothing), StringTable.GetText(342391196)), qssj), StringTable.GetText(342391205)), LateGetMember(LateGetIndex(LateGetMember(htmlDoc, Nothing, StringTable.GetText(342391394), New Object() {StringTable.GetText(342391185)}, Nothing, Nothing, Nothing), New Object() {14}, Nothing), Nothing, StringTable.GetText(342391297), New Object() {}, Nothing, Nothing, Nothing)), StringTable.GetText(342391218))))
                        SetSubItemForeColor(GetSubItem(GetSubItems(yh_iteml), 8), GetRedColor())
                    End If
                    ' Realised gain is (page value − last net value) × the text of column 3, the
                    ' unit count. For example, (1.10 − 1.00) × 500 = 50.
                    profit = ConvertToDouble(MultiplyValues(SubtractValues(LateGetMember(LateGetIndex(LateGetMember(htmlDoc, Nothing, StringTable.GetText(342391394), New Object() {StringTable.GetText(342391185)}, Nothing, Nothing, Nothing), New Object() {12}, Nothing), Nothing, StringTable.GetText(342391297), New Object() {}, Nothing, Nothing, Nothing), By.dwjz), GetSubItemText(GetSubItem(GetSubItems(yh_iteml), 3))))
                    If profit > 0 Then
                        AddSubItem(GetSubItems(yh_iteml), ConcatStrings(StringTable.GetText(342391236), NumberToText(RoundTo(profit, 2))))
                        SetSubItemForeColor(GetSubItem(GetSubItems(yh_iteml), 12), GetRedColor())
                    ElseIf profit < 0 Then
                        AddSubItem(GetSubItems(yh_iteml), ConcatStrings(StringTable.GetText(342391313), NumberToText(RoundTo(profit, 2))))
                        SetSubItemForeColor(GetSubItem(GetSubItems(yh_iteml), 12), GetGreenColor())
                    Else
                        ' A zero gain gets the same prefix as a loss and keeps the default colour.
                        AddSubItem(GetSubItems(yh_iteml), ConcatStrings(StringTable.GetText(342391313), NumberToText(RoundTo(profit, 2))))
                    End If
                    zsz += profit
                    eh = 0
                End If
            End If

            ' When child node 2 is absent, a default text fills column 13 so that every row has
            ' the same number of columns.
            If GetChildNode(GetChildNodes(xjz), 2) IsNot Nothing Then
                AddSubItem(GetSubItems(yh_iteml), GetInnerText(GetChildNode(GetChildNodes(xjz), 2)))
            Else
                AddSubItem(GetSubItems(yh_iteml), StringTable.GetText(342391046))
            End If

            totalChange += eh
            ' The running total is rounded to 2 places after every addition, so the rounding
            ' carries into each later step.
            totalChange = RoundTo(totalChange, 2)

            If TextMatches(jzl(1), StringTable.GetText(342391939)) Then
                SetSubItemForeColor(GetSubItem(GetSubItems(yh_iteml), 9), GetRedColor())
                SetSubItemForeColor(GetSubItem(GetSubItems(yh_iteml), 10), GetRedColor())
            ElseIf TextMatches(jzl(1), StringTable.GetText(342391328)) Then
                SetSubItemForeColor(GetSubItem(GetSubItems(yh_iteml), 9), GetGreenColor())
                SetSubItemForeColor(GetSubItem(GetSubItems(yh_iteml), 10), GetGreenColor())
            End If

            ' Only a non-zero eh recolours column 12. When eh was reset, the colour set for the
            ' realised gain stays.
            If eh <> 0 Then
                If TextMatches(eh.ToString(), StringTable.GetText(342391328)) Then
                    SetSubItemForeColor(GetSubItem(GetSubItems(yh_iteml), 12), GetGreenColor())
                Else
                    SetSubItemForeColor(GetSubItem(GetSubItems(yh_iteml), 12), GetRedColor())
                End If
            End If

            ' The count is taken before the add, so rows at even 0-based positions are shaded.
            ' Only sub items present at this point get the shade.
            If GetItemCount(GetItems(ReadToolTipText(Me))) Mod 2 = 0 Then
                For iColumn = 0 To GetSubItemCount(GetSubItems(yh_iteml)) - 1
                    SetSubItemBackColor(GetSubItem(GetSubItems(yh_iteml), iColumn), MakeColor(245, 245, 245))
                Next
            End If
            AddItem(GetItems(ReadToolTipText(Me)), yh_iteml)
            EnsureItemVisible(GetItemAt(GetItems(ReadToolTipText(Me)), GetItemCount(GetItems(ReadToolTipText(Me))) - 1))
        Next

        ' Mode holds a position to scroll back to, and the row shown is Mode − 1. -1 means there
        ' is nothing to restore.
        If Mode > -1 And GetItemCount(GetItems(ReadToolTipText(Me))) > Mode Then
            EnsureItemVisible(GetItemAt(GetItems(ReadToolTipText(Me)), Mode - 1))
            Mode = -1 '取消所选行的记录
        End If

        SetLabelText(ReadFontName(Me), ConcatStrings(StringTable.GetText(342390932), NumberToText(RoundValue(totalHolding))))
        ' Each summary label is placed at the summed widths of the labels before it, plus 10 more
        ' pixels per label. For example, widths 120 and 90 put the third label at 120 + 90 + 30 =
        ' 240.
        SetLocation(ReadLimitValue(Me), New Point(GetContentWidth(ReadFontName(Me)) + 20, GetLocation(ReadFontName(Me)).Y))
        ' A negative total is shown in green and a positive one in red, the same colours the rows
        ' use.
        If totalDifference < 0 Then
            SetForeColor(ReadLimitValue(Me), GetGreenColor())
            SetForeColor(ReadThresholdValue(Me), GetGreenColor())
        ElseIf totalDifference > 0 Then
            SetForeColor(ReadLimitValue(Me), GetRedColor())
            SetForeColor(ReadThresholdValue(Me), GetRedColor())
        Else
            SetForeColor(ReadLimitValue(Me), GetBlackColor())
            SetForeColor(ReadThresholdValue(Me), GetBlackColor())
        End If
        SetLabelText(ReadLimitValue(Me), ConcatStrings(StringTable.GetText(342391000), NumberToText(RoundTo(totalDifference, 2))))
        SetLocation(ReadThresholdValue(Me), New Point(GetContentWidth(ReadFontName(Me)) + GetContentWidth(ReadLimitValue(Me)) + 30, GetLocation(ReadThresholdValue(Me)).Y))
        SetLabelText(ReadThresholdValue(Me), ConcatStrings(StringTable.GetText(342391365), NumberToText(RoundTo(totalMarketValue, 2))))
        SetLocation(ReadFilterValue(Me), New Point(GetContentWidth(ReadFontName(Me)) + GetContentWidth(ReadLimitValue(Me)) + GetContentWidth(ReadThresholdValue(Me)) + 40, GetLocation(ReadFilterValue(Me)).Y))
        If totalChange < 0 Then
            SetForeColor(ReadFilterValue(Me), GetGreenColor())
        ElseIf totalChange > 0 Then
            SetForeColor(ReadFilterValue(Me), GetRedColor())
        Else
            SetForeColor(ReadFilterValue(Me), GetBlackColor())
        End If
        SetLabelText(ReadFilterValue(Me), ConcatStrings(StringTable.GetText(342391029), NumberToText(RoundTo(totalChange, 2))))
        SetLocation(ReadSortValue(Me), New Point(GetContentWidth(ReadFontName(Me)) + GetContentWidth(ReadLimitValue(Me)) + GetContentWidth(ReadThresholdValue(Me)) + GetContentWidth(ReadFilterValue(Me)) + 50, GetLocation(ReadSortValue(Me)).Y))
        If zsz < 0 Then
            SetForeColor(ReadSortValue(Me), GetGreenColor())
        ElseIf zsz > 0 Then
            SetForeColor(ReadSortValue(Me), GetRedColor())
        Else
            SetForeColor(ReadSortValue(Me), GetBlackColor())
        End If
        ' zsz stays zero when no fund took the page-newer branch, so the label is left blank
        ' instead of showing 0.
        If zsz = 0 Then
            SetLabelText(ReadSortValue(Me), String.Empty)
        Else
            SetLabelText(ReadSortValue(Me), ConcatStrings(StringTable.GetText(342391470), NumberToText(RoundTo(zsz, 2))))
        End If

        ' Controls are re-enabled and _isPaused cleared only when the list holds one row per
        ' settings node.
        If GetItemCount(GetItems(ReadToolTipText(Me))) = GetNodeCount(_settingsNodes) Then
            SetEnabled(ReadHeaderRow(Me), True)
            SetEnabled(ReadSecondaryLabel(Me), True)
            SetEnabled(ReadPrimaryLabel(Me), True)
            SetEnabled(ReadColumnValue(Me), True)
            _isPaused = False
        End If

    End Sub

End Class
