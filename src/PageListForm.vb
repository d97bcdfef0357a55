' Fills a details-view ListView with at most ten rows, using late-bound COM objects whose class
' names, members and arguments all come from StringTable. Load sets the font from MainForm2's
' scale factor, adds six columns sized to the form width, then calls Show_list; ActionButton
' clears the rows and calls Show_list again. Show_list sends through objHttp a string ending in
' _fundCode and loads the reply into objXml. It then sends a second string built from a value in
' objXml, and splits that reply into author and pull-request pairs. Each row joins four fields
' from the i-th node of objXml with the i-th pair.
Imports System.Windows.Forms.ListView

Public Class PageListForm

    ''' <summary>
    ''' Appended to the first string sent in Show_list, which runs during Load, so it must be set
    ''' before the form loads; if it is left Nothing, only the StringTable part is sent.
    ''' </summary>
    Public _fundCode As String

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub Me_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        set_fonts()

        ' The widths add up to 90% of the form width; a 1000-pixel form gives columns of 200, 150,
        ' 150, 100, 150 and 150.
        PageList.Columns.Add("Generated Date", CInt(Me.Width * 0.2), HorizontalAlignment.Left)
        PageList.Columns.Add("Title", CInt(Me.Width * 0.15), HorizontalAlignment.Left)
        PageList.Columns.Add("Version", CInt(Me.Width * 0.15), HorizontalAlignment.Left)
        PageList.Columns.Add("Author" & vbTab & "(version)", CInt(Me.Width * 0.1), HorizontalAlignment.Left)
        PageList.Columns.Add("Pull-request", CInt(Me.Width * 0.15), HorizontalAlignment.Left)
        PageList.Columns.Add("Description", CInt(Me.Width * 0.15), HorizontalAlignment.Left)

        PageList.View = View.Details

        Show_list()

    End Sub

    Private Sub set_fonts()

        ' At a scale factor of 1 or less the base size is used unchanged.
        If My.Forms.MainForm2._scaleFactor <= 1 Then
            Me.Font = New Font("Arial", My.Forms.MainForm2.BaseFontSize)
            Exit Sub
        End If

        ' A scale factor of 1.5 with a base font size of 10 gives 10 / 1.2, about 8.3 points. The
        ' divisor is always above 0.7 here.
        Me.Font = New Font("Arial", My.Forms.MainForm2.BaseFontSize / (My.Forms.MainForm2._scaleFactor - 0.3))

    End Sub

    Private Sub ActionButton_Click(sender As Object, e As EventArgs) Handles ActionButton.Click

        ' Items.Clear keeps the columns added in Load, so a refresh only rebuilds the rows.
        PageList.Items.Clear()
        Show_list()
    End Sub

    Private Sub Me_Closed(ByVal sender As Object, e As EventArgs) Handles MyBase.Closed

        ' Clear removes the columns as well as the items.
        PageList.Clear()

    End Sub

    Private Sub Show_list()

        Dim objXml As Object = CreateObject(StringTable.GetString(342391336))
        Dim objHttp As Object = CreateObject(StringTable.GetString(342391085))

        CallByName(objXml, StringTable.GetString(342391832), CallType.Let, StringTable.GetString(342391849))
        CallByName(objHttp, StringTable.GetString(342392189), CallType.Method, StringTable.GetString(342392072), StringTable.GetString(342385268) & _fundCode, True)
        CallByName(objHttp, StringTable.GetString(342391947), CallType.Method, New Object() {Nothing})

        '로딩이 길어질 경우 뻗어보이는 현상 방지.
        Do While CallByName(objHttp, StringTable.GetString(342392302), CallType.Get) <> 4
            Application.DoEvents()
        Loop

        Dim strXml As Object = CallByName(objHttp, StringTable.GetString(342392247), CallType.Get)

        ' An empty reply skips the load, so objXml stays unloaded when the value is read from it
        ' on the next request.
        If strXml <> "" Then
            CallByName(objXml, StringTable.GetString(342391162), CallType.Method, New Object() {strXml})
        End If

        Dim objXml2 As Object = CreateObject(StringTable.GetString(342391336))
        Dim objHttp2 As Object = CreateObject(StringTable.GetString(342391085))

        CallByName(objXml2, StringTable.GetString(342391832), CallType.Let, StringTable.GetString(342391849))
        CallByName(objHttp2, StringTable.GetString(342392189), CallType.Method, StringTable.GetString(342392072), StringTable.GetString(342385471) & CallByName(CallByName(objXml, StringTable.GetString(342385334), CallType.Get, StringTable.GetString(342385227)), StringTable.GetString(342391297), CallType.Get), True)
        CallByName(objHttp2, StringTable.GetString(342391947), CallType.Method, New Object() {Nothing})

        Do While CallByName(objHttp2, StringTable.GetString(342392302), CallType.Get) <> 4
            Application.DoEvents()
        Loop

        Dim strResult As Object = CallByName(objHttp2, StringTable.GetString(342392247), CallType.Get)
        ' The text after the marker loses its first 4 and last 6 characters; a 30-character tail
        ' keeps characters 4 through 23. A missing marker makes IndexOf return -1 and Substring
        ' throw, and this happens outside any Try.
        strResult = strResult.ToString().Substring(strResult.ToString().IndexOf(StringTable.GetString(342385263)))
        strResult = strResult.ToString().Substring(4, strResult.ToString().Length - 10)
        strResult = strResult.ToString().Replace(StringTable.GetString(342385255), String.Empty)
        strResult = strResult.ToString().Replace(StringTable.GetString(342392157), String.Empty)
        strResult = strResult.ToString().Replace(StringTable.GetString(342385242), String.Empty)

        Dim arrValues() As String = Nothing
        ' Entries 2i and 2i+1 are the author and pull-request text of row i, so ten full rows need
        ' 20 entries.
        arrValues = Split(CStr(strResult), StringTable.GetString(342392181))

        '데이터 입력
        Dim item As ListViewItem = Nothing

        Try
            ' If the document or arrValues runs short, the outer Catch ends the loop. Rows added
            ' before that point stay in the list.
            For i As Integer = 0 To 9

                ' Each field is read from the same path: the first element of one named list, then
                ' its i-th child, then an element of that child. Positions 0, 1, 2 and 6 supply
                ' the date, title, version and description.
                Dim msg_generated As String = CStr(CallByName(CallByName(CallByName(CallByName(objXml, StringTable.GetString(342391394), CallType.Get, StringTable.GetString(342385680))(0), StringTable.GetString(342391394), CallType.Get, StringTable.GetString(342385692))(i), StringTable.GetString(342391394), CallType.Get, StringTable.GetString(342385701))(0), StringTable.GetString(342391297), CallType.Get))
                Dim msg_title As String = CStr(CallByName(CallByName(CallByName(CallByName(objXml, StringTable.GetString(342391394), CallType.Get, StringTable.GetString(342385680))(0), StringTable.GetString(342391394), CallType.Get, StringTable.GetString(342385692))(i), StringTable.GetString(342391394), CallType.Get, StringTable.GetString(342385701))(1), StringTable.GetString(342391297), CallType.Get))
                Dim msg_version As String = CStr(CallByName(CallByName(CallByName(CallByName(objXml, StringTable.GetString(342391394), CallType.Get, StringTable.GetString(342385680))(0), StringTable.GetString(342391394), CallType.Get, StringTable.GetString(342385692))(i), StringTable.GetString(342391394), CallType.Get, StringTable.GetString(342385701))(2), StringTable.GetString(342391297), CallType.Get))
                Dim msg_auth As String = arrValues(2 * i)
                Dim msg_pullreq As String = arrValues(2 * i + 1)
                Dim msg_des As String = CStr(CallByName(CallByName(CallByName(CallByName(objXml, StringTable.GetString(342391394), CallType.Get, StringTable.GetString(342385680))(0), StringTable.GetString(342391394), CallType.Get, StringTable.GetString(342385692))(i), StringTable.GetString(342391394), CallType.Get, StringTable.GetString(342385701))(6), StringTable.GetString(342391297), CallType.Get))

                item = New ListViewItem(msg_generated)
                item.SubItems.Add(msg_title)
                item.SubItems.Add(msg_version)
                item.SubItems.Add(msg_auth)
                item.SubItems.Add(msg_pullreq & StringTable.GetString(342392239))
                item.SubItems.Add(msg_des)
                ' Without this, the ListView draws sub-items in the item's own style and ignores
                ' the colour set below.
                item.UseItemStyleForSubItems = False

                Try

                    ' A value of "3" or "0" turns red and "-2" turns green. Text that CDbl cannot
                    ' convert throws, and the inner Catch leaves the default colour.
                    If CDbl(msg_pullreq) >= 0 Then

                        item.SubItems(4).ForeColor = Color.Red

                    Else

                        item.SubItems(4).ForeColor = Color.Green

                    End If

                Catch ex As Exception

                End Try

                PageList.Items.Add(item)

            Next
        Catch ex As Exception
        End Try

    End Sub

End Class
