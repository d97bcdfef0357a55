' Saves the window's location and size and the column widths of two list views into settings when
' the form is closing, then ends the whole process once it has closed. Each kind of saving runs
' only when its own stored setting equals one shared value. Each value is written as numbers
' joined by a single separator string.
Partial Public NotInheritable Class MainForm2
    Inherits System.Windows.Forms.Form

    'Windows Form 디자이너에 필요합니다.

    Private Sub SaveBounds(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.FormClosing
        Dim columnWidths As String
        Dim itemWidths As String

        ' Bounds and widths are checked separately, so either can be saved without the other.
        If ReadSetting(StringTable.GetString(342392823), StringTable.GetString(342392694)) = StringTable.GetString(342392724) Then
            WriteSetting(StringTable.GetString(342392823), StringTable.GetString(342392679), CStr(Me.Location.X) & StringTable.GetString(342392181) & CStr(Me.Location.Y))
            WriteSetting(StringTable.GetString(342392823), StringTable.GetString(342392581), CStr(Me.Size.Width) & StringTable.GetString(342392181) & CStr(Me.Size.Height))
        End If

        ' Returning here skips only the width saving, because the bounds were already written.
        If ReadSetting(StringTable.GetString(342392823), StringTable.GetString(342392705)) <> StringTable.GetString(342392724) Then
            Return
        End If

        columnWidths = String.Empty
        itemWidths = String.Empty

        ' Columns 0 to 13 are read, so the holdings list needs at least 14 columns.
        For i As Integer = 0 To 13
            columnWidths = columnWidths & CStr(_holdingsList.Columns(i).Width) & StringTable.GetString(342392181)
        Next
        ' This keeps all but the last character of the joined text. With widths 80 and 120 and a
        ' one-character separator, the text has seven characters and the first six are kept.
        columnWidths = Mid(columnWidths, 1, Len(columnWidths) - 1)

        ' The watch list likewise needs at least seven columns.
        For j As Integer = 0 To 6
            itemWidths = itemWidths & CStr(_watchList.Columns(j).Width) & StringTable.GetString(342392181)
        Next
        itemWidths = Mid(itemWidths, 1, Len(itemWidths) - 1)

        WriteSetting(StringTable.GetString(342392823), StringTable.GetString(342392375), columnWidths)
        WriteSetting(StringTable.GetString(342392823), StringTable.GetString(342392275), itemWidths)
    End Sub

    Private Sub ExitOnClose(sender As Object, e As System.EventArgs) Handles MyBase.FormClosed
        ' Exit(0) ends the whole process with code 0, not just this form.
        Environment.Exit(0)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(disposing As Boolean)
        Try
            If disposing Then _graphics.Dispose()
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' Finally ensures the base form is disposed even if disposing either object throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
