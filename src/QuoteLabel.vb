''' <summary>
''' The menu dialog of both lists that MainForm2 opens for one fund, whose code it hands in as abz.
''' </summary>
Public Class QuoteLabel
    Inherits PlainDialog

    Public abz As String

End Class
