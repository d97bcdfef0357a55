''' <summary>
''' One fund's estimate, as JavaScriptSerializer fills it from the estimate text.
''' </summary>
Public Class FundQuote
    Public gsz As String
    Public gszzl As String
    Public gztime As String
    Public jzrq As String
    Public dwjz As Double
End Class
