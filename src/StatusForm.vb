''' <summary>
''' The dialog of the watch list's status button: MainForm2 sets its title and fills StatusLabel.
''' </summary>
Public Class StatusForm
    Inherits PlainDialog

    Friend StatusLabel As New Label With {.AutoSize = True, .Location = New Point(12, 20)}

    Public Sub New()
        Controls.Add(StatusLabel)
    End Sub

End Class
