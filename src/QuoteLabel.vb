''' <summary>
''' The menu dialog of both lists that MainForm2 opens for one fund, whose code it hands in.
''' </summary>
Public Class QuoteLabel
    Inherits PlainDialog

    Public Code As String

End Class
