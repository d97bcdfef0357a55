Imports System.Reflection

''' <summary>The watch list's details button.</summary>
Public Class WatchListDetailsTests

    <Fact>
    Public Sub DetailsWithNoRowDoesNothing()
        Using form As New MainForm2()
            Dim details As Button = CType(GetType(MainForm2).GetMethod("ReadAnchorValue", BindingFlags.Static Or BindingFlags.NonPublic).Invoke(Nothing, {form}), Button)
            SettingsStoreTests.Click(details)
        End Using
    End Sub

End Class
