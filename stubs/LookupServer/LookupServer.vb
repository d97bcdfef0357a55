Imports System.IO
Imports System.Net
Imports System.Text

' Stand-in for the schedule lookup server, which cannot be had here. It answers
' /lookup?id=...&format=html from schedules.tsv beside it: the first line names the columns, each
' other line is one schedule, its id first. A known id gets a table of the schedule's cells, with
' "N/A" where a value is missing; an unknown id gets 404.
' Usage: mono LookupServer.exe [prefix], by default http://127.0.0.1:8089/

Module LookupServer

    Sub Main(args As String())
        Dim prefix As String = If(args.Length > 0, args(0), "http://127.0.0.1:8089/")
        Dim lines As String() = File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "schedules.tsv"))
        Dim listener As New HttpListener()
        listener.Prefixes.Add(prefix)
        listener.Start()
        Console.WriteLine("Listening on " & prefix)
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Dim status As Integer = 200
            Dim page As String = Answer(lines, context.Request, status)
            Dim body As Byte() = Encoding.UTF8.GetBytes(page)
            context.Response.StatusCode = status
            context.Response.ContentType = "text/html; charset=utf-8"
            context.Response.OutputStream.Write(body, 0, body.Length)
            context.Response.Close()
        Loop
    End Sub

    Function Answer(lines As String(), request As HttpListenerRequest, ByRef status As Integer) As String
        If request.Url.AbsolutePath <> "/lookup" OrElse request.QueryString("format") <> "html" Then
            status = 400
            Return "<html><body>Bad Request</body></html>"
        End If
        Dim id As String = request.QueryString("id")
        Dim schedule As String() = lines.Skip(1).Select(Function(line) line.Split(ControlChars.Tab)).FirstOrDefault(Function(cells) cells(0) = id)
        If schedule Is Nothing Then
            status = 404
            Return "<html><body>Not Found</body></html>"
        End If
        Dim names As String() = lines(0).Split(ControlChars.Tab)
        Dim page As New StringBuilder("<html><body><table><tr>")
        For Each name As String In names
            page.Append("<th>").Append(WebUtility.HtmlEncode(name)).Append("</th>")
        Next
        page.Append("</tr><tr>")
        For column As Integer = 0 To names.Length - 1
            Dim value As String = If(column < schedule.Length AndAlso schedule(column) <> "", schedule(column), "N/A")
            page.Append("<td>").Append(WebUtility.HtmlEncode(value)).Append("</td>")
        Next
        Return page.Append("</tr></table></body></html>").ToString()
    End Function

End Module
