Imports System.IO
Imports System.Net
Imports System.Runtime.InteropServices

' Stand-in for MSXML2.XMLHTTP, which is COM and not here: open, send, status and responseText, doing
' the real HTTP request. The setting XMLHTTP_HOSTS ("host=http://127.0.0.1:8089", several joined
' by ";") sends a named host's requests to that address instead, so that runs and tests stay on
' this machine.

<ProgId("MSXML2.XMLHTTP")>
Public Class XmlHttp

    Private _method As String
    Private _url As String

    Public Property status As Integer
    Public Property responseText As String = String.Empty

    Public Sub open(method As String, url As String, Optional async As Boolean = True)
        _method = method
        _url = Redirected(url)
    End Sub

    Public Sub send(Optional body As Object = Nothing)
        Dim request As HttpWebRequest = CType(WebRequest.Create(_url), HttpWebRequest)
        request.Method = _method
        Dim response As HttpWebResponse
        Try
            response = CType(request.GetResponse(), HttpWebResponse)
        Catch ex As WebException When ex.Response IsNot Nothing
            response = CType(ex.Response, HttpWebResponse)
        End Try
        Using response
            status = CInt(response.StatusCode)
            Using reader As New StreamReader(response.GetResponseStream())
                responseText = reader.ReadToEnd()
            End Using
        End Using
    End Sub

    Private Shared Function Redirected(url As String) As String
        Dim address As New Uri(url)
        For Each entry As String In (If(Environment.GetEnvironmentVariable("XMLHTTP_HOSTS"), "")).Split(";"c)
            Dim parts As String() = entry.Split(New Char() {"="c}, 2)
            If parts.Length = 2 AndAlso String.Equals(parts(0).Trim(), address.Host, StringComparison.OrdinalIgnoreCase) Then
                Return parts(1).Trim().TrimEnd("/"c) & address.PathAndQuery
            End If
        Next
        Return url
    End Function

End Class
