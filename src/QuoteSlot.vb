''' <summary>
''' The holdings list's second menu dialog: the fund's code and its unit count, handed in by
''' MainForm2.
''' </summary>
Public Class QuoteSlot
    Inherits PlainDialog

    Public Units As Double
    Friend SlotField As New TextBox With {.Location = New Point(117, 18), .Size = New Size(327, 25)}

    Public Sub New()
        Controls.Add(SlotField)
    End Sub

End Class
