''' <summary>
''' The holdings list's first menu dialog: the fund's code, the first six characters of its
''' valuation, and its cost and market value, all handed in by MainForm2.
''' </summary>
Public Class QuoteOptions
    Inherits PlainDialog

    Public Cost As Double
    Public MarketValue As Double
    Friend FirstField As New TextBox With {.Location = New Point(117, 18), .Size = New Size(327, 25)}
    Friend SecondField As New TextBox With {.Location = New Point(117, 61), .Size = New Size(327, 25)}

    Public Sub New()
        Controls.AddRange(New Control() {FirstField, SecondField})
    End Sub

End Class
