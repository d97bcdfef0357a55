Imports System.Reflection

''' <summary>
''' The dialogs that MainForm2 opens: the entry dialog's OK closes it with an OK result, and the
''' page list's columns are headed in the order its rows are filled.
''' </summary>
Public Class DialogTests

    <Fact>
    Public Sub EntryDialogOkClosesWithOk()
        Using dialog As New DigitEntryForm()
            SettingsStoreTests.Click(dialog.OkButton)
            Assert.Equal(DialogResult.OK, dialog.DialogResult)
        End Using
    End Sub

    <Fact>
    Public Sub PageListHeadersFollowTheRowOrder()
        My.MyProject.Forms.MainForm2.BaseFontSize = 10
        Using pages As New PageListForm()
            Try
                GetType(PageListForm).GetMethod("Me_Load", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(pages, {pages, EventArgs.Empty})
            Catch ex As TargetInvocationException
                ' The rows' source is a hidden ProgId, so the load stops after the headers.
            End Try
            Assert.Equal({"Generated Date", "Title", "Version", "Author" & vbTab & "(version)"}, pages.PageList.Columns.Cast(Of ColumnHeader)().Take(4).Select(Function(column) column.Text))
        End Using
    End Sub

End Class
