''' <summary>
''' The frame of the small dialogs that MainForm2's menus and buttons open: OK and Cancel at the
''' bottom, as in SettingsForm, each closing the dialog with its result.
''' </summary>
Public Class PlainDialog
    Inherits Form

    Friend WithEvents OkButton As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(258, 120), .Size = New Size(90, 35)}
    Friend Shadows WithEvents CancelButton As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(354, 120), .Size = New Size(90, 35)}

    Public Sub New()
        ClientSize = New Size(462, 169)
        FormBorderStyle = FormBorderStyle.FixedSingle
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Controls.AddRange(New Control() {OkButton, CancelButton})
        AcceptButton = OkButton
        MyBase.CancelButton = CancelButton
    End Sub

End Class
