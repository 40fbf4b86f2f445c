''' <summary>
''' Checks that settings saved by SaveGlobProgramSettings come back in a new form through
''' ReadGlobProgramSettings, and that a second save replaces the file.
''' </summary>
Public Class PublishTests
    <Fact>
    Public Sub SavedSettingsAreReadBackAndASecondSaveReplacesTheFile()
        Dim sFolder As String = DataFolder(NewDataHome())
        Dim f As New frmMain()
        f.glob_ProgramSettings.ApiKey = "key-1"
        f.glob_ProgramSettings.GameId = "502"
        f.glob_ProgramSettings.PollIntervalSeconds = 12
        f.SaveGlobProgramSettings()
        f.glob_ProgramSettings.ApiKey = "key-2"
        f.SaveGlobProgramSettings()

        ' A single file in the data folder shows that the second save replaced the first instead
        ' of adding another.
        Assert.Equal({"ProgramSettings.pgm"}, Directory.GetFiles(sFolder).Select(Function(x) Path.GetFileName(x)))
        Dim g As New frmMain()
        Assert.True(g.ReadGlobProgramSettings())
        Assert.Equal("key-2", g.glob_ProgramSettings.ApiKey)
        Assert.Equal("502", g.glob_ProgramSettings.GameId)
        Assert.Equal(12, g.glob_ProgramSettings.PollIntervalSeconds)
    End Sub
End Class
