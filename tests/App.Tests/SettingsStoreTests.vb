Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The settings store that every setting of MainForm2 rests on: its own WriteSetting writes a key
''' and ReadSetting reads it, both through TextParser, in the INI file the program names.
''' </summary>
Public Class SettingsStoreTests

    Friend Const Section As String = "342392823"
    Friend Shared ReadOnly SettingsPath As String = Application.StartupPath & StringTable.GetString(342390049)

    Friend Shared Function Run(form As MainForm2, name As String, ParamArray arguments As Object()) As Object
        Return GetType(MainForm2).GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(form, arguments)
    End Function

    ''' <summary>Raises a control's Click as a person's click does.</summary>
    Friend Shared Sub Click(control As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(control, {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub MissingFileAndMissingKeyReadAsEmpty()
        File.Delete(SettingsPath)
        Using form As New MainForm2()
            Assert.Equal("", Run(form, "ReadSetting", Section, "342392766"))
            Run(form, "WriteSetting", Section, "342392592", "True")
            Assert.Equal("", Run(form, "ReadSetting", Section, "342392766"))
        End Using
    End Sub

    <Fact>
    Public Sub WrittenValueIsReadBackAndOverwrittenAlone()
        File.Delete(SettingsPath)
        Using form As New MainForm2()
            Run(form, "WriteSetting", Section, "342392766", "12")
            Run(form, "WriteSetting", Section, "342392592", "True")
            Assert.Equal("12", Run(form, "ReadSetting", Section, "342392766"))
            Run(form, "WriteSetting", Section, "342392766", "9")
            Assert.Equal("9", Run(form, "ReadSetting", Section, "342392766"))
            Assert.Equal("True", Run(form, "ReadSetting", Section, "342392592"))
        End Using
    End Sub

    <Fact>
    Public Sub KeyIsReadOnlyFromItsOwnSection()
        File.WriteAllLines(SettingsPath, {"[other]", "342392766=30", "[" & Section & "]", "342392592=False"})
        Using form As New MainForm2()
            Assert.Equal("", Run(form, "ReadSetting", Section, "342392766"))
            Run(form, "WriteSetting", Section, "342392766", "11")
            Assert.Equal("11", Run(form, "ReadSetting", Section, "342392766"))
            Assert.Equal("30", Run(form, "ReadSetting", "other", "342392766"))
        End Using
    End Sub

    <Fact>
    Public Sub WriteIntoAMissingFolderReportsFailure()
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString(), "settings.ini")
        Assert.Equal(0, TextParser.ProfileString(Section, "342392766", "10", path))
    End Sub

End Class
