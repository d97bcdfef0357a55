''' <summary>
''' The dialog of the watch list's edit button: MainForm2 sets its title and fills EditLabel.
''' </summary>
Public Class EditForm
    Inherits PlainDialog

    Friend EditLabel As New Label With {.AutoSize = True, .Location = New Point(12, 20)}

    Public Sub New()
        Controls.Add(EditLabel)
    End Sub

End Class
