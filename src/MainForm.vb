' Builds named schedule entries in a shared XML document from a spreadsheet the user picks. The
' import button stores the chosen path in strXMLBook. The create button opens that file through
' COM automation and reads column 3 of each data row. It looks each value up over HTTP and, when
' the returned page has the expected cells, appends an appControl element to MainForm2.Document
' and saves it. Every exit path, including errors and closing the form, resets the path, the label
' and the clean-file checkbox.
Imports System.Xml

Public NotInheritable Class MainForm
    ''' <summary>
    ''' Full path of the imported workbook. Nothing and an empty string both mean no file is loaded,
    ''' and the create handler treats them alike.
    ''' </summary>
    Dim strXMLBook As String

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        setCustomuponLoad()
    End Sub

    ''' <summary>
    ''' Font sizes are recomputed from MainForm2's values on each load. The label starts one point
    ''' below its current size.
    ''' </summary>
    Private Sub setCustomuponLoad()
        If MainForm2._scaleFactor > 1 Then
            ' Font size is BaseFontSize divided by the scale factor less 0.3; with
            ' BaseFontSize 10 and scale 1.5 that gives 10 / 1.2 = 8.33.
            Me.Font = New Drawing.Font("Microsoft Sans Serif", CType((MainForm2.BaseFontSize / (MainForm2._scaleFactor - 0.3)), System.Single))
            ' Label example with size 9 and scale 1.5: (9 - 1) / 1.2 = 6.67.
            lbl_XMLFile.Font = New Drawing.Font("Microsoft Sans Serif", CType((((lbl_XMLFile.Font.Size) - 1) / (MainForm2._scaleFactor - 0.3)), System.Single))
        Else
            Me.Font = New Drawing.Font("Microsoft Sans Serif", CType(((MainForm2.BaseFontSize)), System.Single))
            ' At scale 1 or below, no division is done and the label only drops one point.
            lbl_XMLFile.Font = New Drawing.Font("Microsoft Sans Serif", ((lbl_XMLFile.Font.Size) - 1))
        End If
    End Sub

    Private Sub btn_ImportXML_Click(sender As Object, e As EventArgs) Handles btnImportXML.Click
        Dim ofdFileDialog As New OpenFileDialog

        ofdFileDialog.Filter = "Open XML File|*.xml"
        If ofdFileDialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            ' Only the path is kept here; the file is not opened until Create is clicked.
            strXMLBook = ofdFileDialog.FileName
            lbl_XMLFile.Text = "Workbook - " & strXMLBook
        End If
    End Sub

    ''' <summary>
    ''' Parses the workbook row by row. Each row yields at most one new element, and the document is
    ''' saved after each append, so rows already added stay saved if a later row throws.
    ''' </summary>
    Private Sub btn_Create_Click(sender As Object, e As EventArgs) Handles btnCreate.Click
        Dim xlApp As Object = Nothing

        Try
            ' Parsed as (strXMLBook = String.Empty) = False. In VB, Nothing compares equal to an
            ' empty string, so an unset field also shows the import prompt.
            If strXMLBook = String.Empty = False Then
                Dim xlWorkBook As Object
                Dim xlWorkSheet As Object

                xlApp = CreateObject("Excel.Application")
                xlWorkBook = xlApp.Workbooks.Open(strXMLBook)
                xlWorkSheet = xlWorkBook.Worksheets(1)

                ' The row count comes from the used range; the loop starts at row 2, which skips a
                ' header row.
                Dim int_Row As Integer = xlWorkSheet.UsedRange.Rows.Count
                Dim int_Col As Integer = xlWorkSheet.UsedRange.Columns.Count()


                ' Because exactly three columns are required, the inner loop below reads only
                ' column 3.
                If int_Col = 3 Then 'make sure there are exactly 3 columns
                    Dim root = MainForm2.Document.DocumentElement

                    If chk_CleanFile.Checked = True Then
                        'Remove all existing entries
                        MainForm2.Document.SelectSingleNode("appControl").RemoveAll()

                    End If

                    Dim lstWorksheetName As New List(Of String)

                    ' The list holds the current row's column-3 value at index 0, and it is
                    ' cleared at the end of each row.
                    For lst_scheNum As Integer = 2 To int_Row
                        For int_Col_Num As Integer = 3 To int_Col
                            If IsNothing(xlWorkSheet.Cells(lst_scheNum, int_Col_Num).Value) = True Then

                                ' An empty cell is stored as "0", and the check below skips rows
                                ' with that value.
                                lstWorksheetName.Add(0)

                            Else
                                lstWorksheetName.Add(xlWorkSheet.Cells(lst_scheNum, int_Col_Num).Value)
                            End If

                        Next


                        ' The root's children are re-read for each row, so elements appended for
                        ' earlier rows are counted as duplicates.
                        Dim xnDB_List As XmlNodeList = root.ChildNodes
                        ' Rows whose value is "0" or equals their own row number are skipped
                        ' without a lookup.
                        If lstWorksheetName(0) = CStr(lst_scheNum) = False And lstWorksheetName(0) = "0" = False Then
                            Dim htmlDoc As Object = CreateObject("htmlfile")
                            Dim xmlHttp As Object = CreateObject("MSXML2.XMLHTTP")
                            htmlDoc.designMode = "on"
                            ' A synchronous GET (the third argument is False); the call blocks
                            ' until the response arrives.
                            xmlHttp.open("GET", "https://schedule.example/lookup?id=" & lstWorksheetName(0) & "&format=html", False)
                            xmlHttp.send()
                            Dim objResponse As Object = xmlHttp.responseText
                            If Not objResponse = String.Empty Then
                                ' The response is written into the HTML document so its td cells
                                ' can be indexed below.
                                htmlDoc.write(objResponse)
                            End If

                            ' Any status other than 404 goes on to check the page's cells.
                            If xmlHttp.status <> "404" Then
                                ' If the 11th or 15th td cell is missing or holds the marker text,
                                ' a warning is shown.
                                If htmlDoc.getElementsByTagName("td")(10) Is Nothing OrElse htmlDoc.getElementsByTagName("td")(10).innerText.ToString.Contains("Not Found") Then
                                    MsgBox("The CurrentDay is " & lst_scheNum & ". Schedule " & lstWorksheetName(0) & " could not be created, please check the worksheet column number. " +
                                           "Daytype should start in column 2, Schedule  days should start in column 3." + vbNewLine + vbNewLine +
                                           "Schedule could not be created.", MsgBoxStyle.Exclamation, "Schedule Generator")
                                    ' Setting the name to the row number makes the later check
                                    ' skip adding an element for this row.
                                    lstWorksheetName(0) = lst_scheNum
                                ElseIf htmlDoc.getElementsByTagName("td")(14) Is Nothing OrElse htmlDoc.getElementsByTagName("td")(14).innerText.ToString.Contains("N/A") Then
                                    MsgBox("The CurrentDay is " & lst_scheNum & ". Schedule " & lstWorksheetName(0) & " could not be created, please check the worksheet column number. " +
                                           "Daytype should start in column 2, Schedule  days should start in column 3." + vbNewLine + vbNewLine +
                                           "Schedule could not be created.", MsgBoxStyle.Exclamation, "Schedule Generator")
                                    lstWorksheetName(0) = lst_scheNum
                                End If

                                'count the entries that already have this name or this name and a suffix
                                Dim intCount As Integer = 0
                                If xnDB_List.Count > 0 Then
                                    For Each xnNode As XmlNode In xnDB_List
                                        ' Counts exact matches and names with an underscore
                                        ' suffix. With "A" and "A_2" present, intCount is 2, so
                                        ' the new entry becomes "A_3".
                                        If xnNode.Attributes("name").Value = lstWorksheetName(0) OrElse xnNode.Attributes("name").Value.StartsWith(lstWorksheetName(0) & "_") Then
                                            intCount += 1
                                        End If
                                    Next
                                End If

                                If lstWorksheetName(0) <> CStr(lst_scheNum) Then
                                    If intCount > 0 Then
                                        lstWorksheetName(0) = lstWorksheetName(0) & "_" & (intCount + 1)
                                    End If

                                    root = MainForm2.Document.DocumentElement
                                    Dim xmlelAddTo As XmlElement = MainForm2.Document.CreateElement("appControl")

                                    xmlelAddTo.SetAttribute("name", lstWorksheetName(0))
                                    ' Add New Block to Root
                                    root.AppendChild(xmlelAddTo)

                                    ' Saved after every append to the path held in MainForm2's
                                    ' configuration.
                                    MainForm2.Document.Save(MainForm2.Config.WatchListPath)
                                End If
                            Else
                                MsgBox("The CurrentDay is " & lst_scheNum & ". Schedule " & lstWorksheetName(0) & " could not be found." + vbNewLine + vbNewLine +
                                       "Schedule could not be created.", MsgBoxStyle.Exclamation, "Schedule Generator")
                            End If

                            lstWorksheetName.Clear()
                        End If


                        lstWorksheetName.Clear()

                    Next

                    ' The automation instance is quit on every path that created it, including the
                    ' error handler.
                    xlApp.Quit()
                    chk_CleanFile.Checked = False
                    strXMLBook = String.Empty
                    lbl_XMLFile.Text = String.Empty
                    MsgBox("Schedules have been created.", MsgBoxStyle.Information, "Schedule Generator")

                    'refresh the main form and close the generator
                    MainForm2.btnRefresh.Enabled = True
                    ' Enabling the button first matters, because PerformClick does nothing on a
                    ' disabled button.
                    MainForm2.btnRefresh.PerformClick()
                    Me.Close()
                Else
                    xlApp.Quit()
                    chk_CleanFile.Checked = False
                    strXMLBook = String.Empty
                    lbl_XMLFile.Text = String.Empty
                    MsgBox("Please check worksheet column number. " & vbNewLine & vbNewLine & "Check - RowID in Column 1." + vbNewLine + "Check - DayType in Column 2." + vbNewLine + "Daily Schedule in Column 3." + vbNewLine + vbNewLine +
                           "Please reload import file.", MsgBoxStyle.Exclamation, "Schedule Generator")
                End If
            Else
                MsgBox("Please import valid XML file.", MsgBoxStyle.Information, "Schedule Generator")
            End If


        Catch ex As Exception
            If xlApp IsNot Nothing Then xlApp.Quit()
            chk_CleanFile.Checked = False
            strXMLBook = String.Empty
            lbl_XMLFile.Text = String.Empty
            MsgBox("An Error occured: " & ex.Message, MsgBoxStyle.Exclamation, "Schedule Generator")
        End Try

    End Sub

    ''' <summary>
    ''' Clears the state so a reopened form starts with no file and an unchecked clean option.
    ''' </summary>
    Private Sub MainForm_Closed(sender As Object, e As EventArgs) Handles MyBase.Closed
        chk_CleanFile.Checked = False
        strXMLBook = String.Empty
        lbl_XMLFile.Text = String.Empty
    End Sub

End Class
