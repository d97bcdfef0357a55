''' <summary>
''' The watch list's first menu dialog: MainForm2 puts the fund's code into DetailField, makes it
''' read-only and turns DetailButton off.
''' </summary>
Public Class QuoteDetail
    Inherits PlainDialog

    Friend DetailField As New TextBox With {.Location = New Point(117, 18), .Size = New Size(231, 25)}
    Friend DetailButton As New Button With {.Location = New Point(354, 14), .Size = New Size(90, 35)}

    Public Sub New()
        Controls.AddRange(New Control() {DetailField, DetailButton})
    End Sub

End Class
