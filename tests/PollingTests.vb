Imports Newtonsoft.Json.Linq

Public Class PollingTests
    Private Shared Function Export(sFolder As String) As String
        Return Path.Combine(sFolder, "GameSummary_Export.xml")
    End Function

    Private Shared Function Timer(f As frmMain) As Timer
        Return Member(Of Timer)(f, "tmrPolling")
    End Function

    ''' <summary>
    ''' Edits the StatsApi data file in place, and StatsApi reads that file on every request, so the
    ''' next poll sees the new score. The file is shared by all tests, so callers put the old score
    ''' back.
    ''' </summary>
    Private Shared Sub SetHomeScore(sGameId As String, sScore As String)
        Dim data As JObject = JObject.Parse(File.ReadAllText(StandInData()))
        data("games").Children().First(Function(g) CStr(g("id")) = sGameId)("stats")("home_score") = sScore
        File.WriteAllText(StandInData(), data.ToString())
    End Sub

    <Fact>
    Public Sub PollingAGameInProgressExportsItAgainOnlyWhenTheSummaryChanges()
        NewDataHome()
        Dim sExport As String = NewTempFolder()
        Dim f As frmMain = MainFormForGame("502", sExport)
        Try
            ' No message loop runs, so the timer never fires by itself: the export read next comes
            ' from Start, and each later tick is called by hand.
            Click(f, "btnStart_Click")
            Assert.True(Timer(f).Enabled)
            Dim x As XElement = XElement.Load(Export(sExport))

            Assert.Equal("502", x.Element("gameId").Value)
            Assert.Equal("In Progress", x.Element("status").Value)
            Dim away As XElement = x.Element("awayTeam")
            Assert.Equal({"Stars", "North Stars", "NOR"}, {away.Element("teamName").Value, away.Element("teamDisplayName").Value, away.Element("teamShortName").Value})
            Assert.Equal("https://images.example.org/logos/nor/small.png", away.Element("teamLogoUrl_small").Value)
            ' Values missing from the summary are expected as empty elements, not absent ones, as
            ' with no team photo or no Exhibition wins.
            Assert.Equal("", away.Element("teamPhotoUrl").Value)
            Dim regular As XElement = away.Element("Statistics").Element("RegularSeason")
            Assert.Equal({"0.364", "3.5", "0.182", "4"}, {"win_percentage", "goals_against_average", "power_play_percentage", "wins"}.Select(Function(n) regular.Element(n).Value))
            Assert.Equal("", away.Element("Statistics").Element("Exhibition").Element("wins").Value)

            Dim players As List(Of XElement) = x.Element("homeTeam").Element("Players").Elements("Player").ToList()
            Assert.Equal({"[701] Liam Carter", "[702] Noah Bennett", "[703] Owen Tremblay", "[704] Ethan Roy"}, players.Select(Function(p) p.Attribute("playerId").Value))
            Assert.Equal({"0", "0", "1", "0"}, players.Select(Function(p) p.Element("playerIsSpare").Value))
            ' Goalie stats are filled for the fourth player only, and the others get empty
            ' goalieStats elements.
            Assert.Equal({"11", "0.917", ""}, {"goalieStats_saves", "goalieStats_save_percentage", "goalieStats_decision"}.Select(Function(n) players(3).Element(n).Value))
            Assert.Equal("", players(0).Element("goalieStats_saves").Value)
            Assert.Equal("https://images.example.org/people/701/95.jpg", players(0).Element("playerPhotoUrl_95").Value)

            ' With the file gone and nothing changed on the server, the tick must not write it
            ' again, because the summary is the same.
            File.Delete(Export(sExport))
            Click(f, "tmrPolling_Tick")
            Assert.False(File.Exists(Export(sExport)))

            ' A new home score changes the summary, so the next tick exports again.
            SetHomeScore("502", "3")
            Click(f, "tmrPolling_Tick")
            Assert.True(File.Exists(Export(sExport)))
            Assert.Equal(5000, Timer(f).Interval)
        Finally
            ' Restores the score for the other tests, and the second Start click is expected to
            ' stop polling.
            SetHomeScore("502", "2")
            Click(f, "btnStart_Click")
        End Try
        Assert.False(Timer(f).Enabled)
    End Sub

    <Fact>
    Public Sub PollingAGameNotStartedWritesNothingAndBacksOff()
        NewDataHome()
        Dim sExport As String = NewTempFolder()
        Dim f As frmMain = MainFormForGame("503", sExport)
        Click(f, "btnStart_Click")
        ' The second click stops polling, and the interval checked is the one left after the
        ' not-started answer. StatsApi sends game_not_started as an error object under status 200,
        ' which the program is expected to log and not export.
        Click(f, "btnStart_Click")
        Assert.Equal(30000, Timer(f).Interval)
        Assert.Empty(Directory.GetFiles(sExport))
        Assert.Contains("No Game Summary: game_not_started", LogText(f))
    End Sub

    <Fact>
    Public Sub LocalCopyAndFetchSampleSaveTheSummaryWithoutTheTicket()
        ' MainFormForGame leaves the export folder empty, and the export is then expected in the
        ' data folder beside the saved copies.
        Dim sFolder As String = DataFolder(NewDataHome())
        Dim f As frmMain = MainFormForGame("502")
        Member(Of CheckBox)(f, "chkSaveLocalCopy").Checked = True
        Click(f, "tmrPolling_Tick")
        Click(f, "btnFetchSample_Click")

        For Each sName As String In {"GameSummarySample.json", "GameSummary_502.json"}
            Dim j As JObject = JObject.Parse(File.ReadAllText(Path.Combine(sFolder, sName)))
            Assert.Equal("502", CStr(j("summary")("id")))
            ' StatsApi adds the caller's ticket to each successful answer, and both saved copies
            ' are expected without it.
            Assert.Null(j("ticket"))
        Next
        Assert.True(File.Exists(Path.Combine(sFolder, "GameSummary_Export.xml")))
    End Sub

    <Fact>
    Public Sub ManualFileTestExportsASavedSummaryAsAPollWould()
        NewDataHome()
        Dim sExport As String = NewTempFolder()
        Dim sSample As String = Path.Combine(NewTempFolder(), "sample.json")
        Dim api As New clsHockeyShiftAPI With {.ApiKey = GOOD_KEY}
        Dim sJSON As String = ""
        Assert.True(api.GetGameSummary("502", sJSON))
        File.WriteAllText(sSample, sJSON)

        Dim f As frmMain = MainFormForGame("", sExport)
        Dim ofd As OpenFileDialog = Member(Of OpenFileDialog)(f, "ofdOpenJSONSample")
        ofd.FileName = sSample
        ' Accepts the open-file dialog once it shows, matched by the title of ofdOpenJSONSample;
        ' FileName is preset, so accepting picks the sample.
        Dim watch As New FormWatch(Of Form)(Sub(dlg) dlg.AcceptButton.PerformClick(), Function(d) d.Text = ofd.Title)
        Click(f, "btnManualLoadTest_Click")
        watch.Check()

        Dim x As XElement = XElement.Load(Export(sExport))
        Assert.Equal("502", x.Element("gameId").Value)
        Assert.Equal(4, x.Element("awayTeam").Element("Players").Elements("Player").Count())
    End Sub
End Class
