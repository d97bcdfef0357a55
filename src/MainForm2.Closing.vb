Partial Public NotInheritable Class MainForm2
    Inherits System.Windows.Forms.Form

    'Windows Form 디자이너에 필요합니다.

    ''' <summary>
    ''' Never sets e.Cancel, so saving settings never stops the window from closing.
    ''' </summary>
    Private Sub SaveBounds(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.FormClosing
        Dim columnWidths As String
        Dim itemWidths As String

        If CompareStrings(FormatText(StringTable.wl(342392823), StringTable.wl(342392694)), StringTable.wl(342392724), False) = 0 Then
            ResolveValue(StringTable.wl(342392823), StringTable.wl(342392679), CStr(jg(IntToText(GetFormLocation(Me).X), StringTable.wl(342392181), IntToText(GetFormLocation(Me).Y))))
            ResolveValue(StringTable.wl(342392823), StringTable.wl(342392581), CStr(jg(IntToText(GetFormSize(Me).Width), StringTable.wl(342392181), IntToText(GetFormSize(Me).Height))))
        End If

        ' Position and size are saved before this check, so turning off only this setting still
        ' keeps them.
        If CompareStrings(FormatText(StringTable.wl(342392823), StringTable.wl(342392705)), StringTable.wl(342392724), False) <> 0 Then
            Return
        End If

        columnWidths = String.Empty
        itemWidths = String.Empty

        ' Always reads fourteen widths, whatever the first list's actual column count.
        For i As Integer = 0 To 13
            columnWidths = CStr(jg(columnWidths, IntToText(GetColumnHeaderWidth(ajh(GetColumns(ReadToolTipText(Me)), i))), StringTable.wl(342392181)))
        Next
        columnWidths = CStr(jf(columnWidths, 0, aiv(columnWidths) - 1))

        ' Always reads seven widths for the second list.
        For j As Integer = 0 To 6
            itemWidths = CStr(jg(itemWidths, IntToText(GetColumnHeaderWidth(ajh(GetColumns(ReadListItems(Me)), j))), StringTable.wl(342392181)))
        Next
        itemWidths = CStr(jf(itemWidths, 0, aiv(itemWidths) - 1))

        ResolveValue(StringTable.wl(342392823), StringTable.wl(342392375), columnWidths)
        ResolveValue(StringTable.wl(342392823), StringTable.wl(342392275), itemWidths)
    End Sub

    Private Sub OnFormLoad(sender As Object, e As System.EventArgs) Handles MyBase.FormClosed
        ExitApplication(0)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(disposing As Boolean)
        Try
            If disposing Then _graphics.Dispose()
            If disposing AndAlso _components IsNot Nothing Then
                ajl(_components)
            End If
        Finally
            ' In Finally so base disposal runs even when disposing the components throws.
            DisposeForm(Me, disposing)
        End Try
    End Sub

End Class
