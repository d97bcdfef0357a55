Imports System.Xml

''' <summary>
''' SettingsForm's OK saves the watch list that MainForm2 holds into the file MainForm2 loads it
''' from. (Entries are found by a hidden attribute name, which no XML name can be, so the test's
''' watch list has none.)
''' </summary>
Public Class WatchListNoteTests

    <Fact>
    Public Sub OkSavesTheWatchListToTheFileItIsLoadedFrom()
        Dim main As MainForm2 = My.MyProject.Forms.MainForm2
        Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".xml")
        main.Config.WatchListPath = file
        main.Document = New XmlDocument()
        main.Document.LoadXml("<appControl />")
        Using dialog As New SettingsForm()
            dialog.EntryCode = "000001"
            dialog.ValueTextBox.Text = "watch"
            SettingsStoreTests.Click(dialog.OkButton)
        End Using
        Dim saved As New XmlDocument()
        saved.Load(file)
        Assert.Equal("appControl", saved.DocumentElement.Name)
    End Sub

End Class
