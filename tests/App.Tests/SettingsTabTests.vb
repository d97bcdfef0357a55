''' <summary>
''' The settings tab: a click on a check box writes its keys through the handler wired to it, and
''' ReadSetting reads them back.
''' </summary>
Public Class SettingsTabTests

    <Fact>
    Public Sub CheckBoxClicksWriteTheirKeys()
        File.Delete(SettingsStoreTests.SettingsPath)
        Using form As New MainForm2()
            form.Location = New Drawing.Point(120, 45)
            SettingsStoreTests.Click(form.AlwaysOnTopCheck)
            Assert.Equal("True", SettingsStoreTests.Run(form, "ReadSetting", SettingsStoreTests.Section, "342392592"))
            Assert.True(form.TopMost)
            SettingsStoreTests.Click(form.RememberPositionCheck)
            Assert.Equal("True", SettingsStoreTests.Run(form, "ReadSetting", SettingsStoreTests.Section, "342392694"))
            Assert.Equal("120342392181" & "45", SettingsStoreTests.Run(form, "ReadSetting", SettingsStoreTests.Section, "342392679"))
        End Using
    End Sub

End Class
