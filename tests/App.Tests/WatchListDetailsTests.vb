Imports System.Reflection

''' <summary>The watch list's details button.</summary>
Public Class WatchListDetailsTests

    <Fact>
    Public Sub DetailsWithNoRowDoesNothing()
        Using form As New MainForm2()
            Dim details As Button = CType(GetType(MainForm2).GetProperty("_watchDetailsButton", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(form), Button)
            SettingsStoreTests.Click(details)
        End Using
    End Sub

End Class
