Imports Newtonsoft.Json.Linq

Public Class SettingsDialogTests
    Private Function Ctl(Of T As Control)(d As diaSettings, sName As String) As T
        Return Member(Of T)(d, sName)
    End Function

    ''' <summary>Shows Settings as frmMain does, with the steps run on the open dialog.</summary>
    Private Function ShowSettings(f As frmMain, steps As Action(Of diaSettings)) As FormWatch(Of diaSettings)
        ' The watch's timer starts before ShowSettings, so its steps run inside the modal dialog's
        ' own loop. ShowSettings returns once the steps close the dialog, and Check then rethrows
        ' anything they threw.
        Dim watch As New FormWatch(Of diaSettings)(steps)
        CallPrivate(f, "ShowSettings")
        watch.Check()
        Return watch
    End Function

    ''' <summary>Dates the stand-in's seasons so that only sHoldingId (or none) holds today, as the season pick rests on that, and puts the data back afterwards.</summary>
    Private Sub WithSeasonsAroundToday(sHoldingId As String, body As Action)
        Dim sOriginal As String = File.ReadAllText(StandInData())
        Dim data As JObject = JObject.Parse(sOriginal)
        For Each season As JToken In data("seasons")
            ' The holding season runs from yesterday to tomorrow and so holds today; every other
            ' season starts 400 days back and ends 398 days back.
            Dim iStart As Integer = If(CStr(season("id")) = sHoldingId, -1, -400)
            season("start_date") = Today.AddDays(iStart).ToString("yyyy-MM-dd")
            season("end_date") = Today.AddDays(iStart + 2).ToString("yyyy-MM-dd")
        Next
        ' StatsApi rereads the file on each request, so the new dates apply from the next call.
        File.WriteAllText(StandInData(), data.ToString())
        Try
            body()
        Finally
            File.WriteAllText(StandInData(), sOriginal)
        End Try
    End Sub

    <Fact>
    Public Sub LoadsLeaguesSeasonsDivisionsAndGamesAndOkStoresThePicks()
        NewDataHome()
        Dim sExport As String = NewTempFolder()
        Dim f As frmMain = NewMainForm()
        Dim iShown As New List(Of Integer)
        ' Season 202 is the only one holding today, and that decides the season pick below.
        WithSeasonsAroundToday("202", Sub() ShowSettings(f, Sub(d)
                            Dim txtApiKey As TextBox = Ctl(Of TextBox)(d, "txtApiKey")
                            txtApiKey.Text = GOOD_KEY
                            ' The key is masked with an asterisk until Show Key is ticked, which
                            ' clears the password char.
                            Assert.Equal("*"c, txtApiKey.PasswordChar)
                            Ctl(Of CheckBox)(d, "chkShowKey").Checked = True
                            Assert.Equal(ChrW(0), txtApiKey.PasswordChar)
                            Click(d, "btnLogin_Click")
                            Assert.StartsWith("Ticket OK", Ctl(Of Label)(d, "lblTicketStatus").Text)
                            Click(d, "btnLoadLeagues_Click")
                            ' Leagues are expected to be listed as [id] name (kind).
                            Assert.Equal({"[101] Valley Minor Hockey (Minor)", "[102] Metro Adult League (Adult)"}, Ctl(Of ComboBox)(d, "cboLeagues").Items.Cast(Of String)())
                            Click(d, "btnLoadSeasons_Click")
                            ' With no earlier pick, the season holding today is selected.
                            Assert.StartsWith("[202] 2026-2027", Ctl(Of ComboBox)(d, "cboSeasons").Text)
                            Click(d, "btnLoadDivisions_Click")
                            Assert.Equal("[301] U15 AA", Ctl(Of ComboBox)(d, "cboDivisions").Text)
                            Click(d, "btnLoadGames_Click")
                            ' A date range around one game leaves one of the three games listed,
                            ' and ticking All Dates shows them all; these two counts are the {1,
                            ' 3} checked after the dialog closes.
                            Ctl(Of DateTimePicker)(d, "dtpFrom").Value = #12/14/2026#
                            Ctl(Of DateTimePicker)(d, "dtpTo").Value = #12/16/2026#
                            Dim lstGames As ListBox = Ctl(Of ListBox)(d, "lstGames")
                            iShown.Add(lstGames.Items.Count)
                            Ctl(Of CheckBox)(d, "chkAllDates").Checked = True
                            iShown.Add(lstGames.Items.Count)
                            Assert.Equal("3 of 3 games shown", Ctl(Of Label)(d, "lblGamesCount").Text)
                            lstGames.SelectedIndex = 1
                            Assert.Equal("502", Ctl(Of TextBox)(d, "txtGameId").Text)
                            Ctl(Of NumericUpDown)(d, "nudPollInterval").Value = 7
                            Ctl(Of TextBox)(d, "txtExportFolder").Text = sExport
                            Click(d, "OK_Button_Click")
                        End Sub))

        Assert.Equal({1, 3}, iShown)
        Dim saved As New frmMain()
        ' A new form reads the saved file, so these checks prove that OK saved the picks rather
        ' than only keeping them in f.
        saved.ReadGlobProgramSettings()
        With saved.glob_ProgramSettings
            Assert.Equal({GOOD_KEY, "101", "Valley Minor Hockey", "202", "2026-2027", "301", "U15 AA", "502"},
                         {.ApiKey, .LeagueId, .LeagueName, .SeasonId, .SeasonName, .DivisionId, .DivisionName, .GameId})
            ' The description joins the id, the start time with its zone, away @ home, and the
            ' status with the score and game type.
            Assert.Equal("[502] (2026-12-15 19:30:00 EST) North Stars @ Valley Hawks  [In Progress 1-2, Regular]", .GameDescription)
            Assert.Equal(7, .PollIntervalSeconds)
            Assert.Equal(sExport, .ExportFolder)
            ' The login in the dialog got a ticket, and OK saves it with the rest of the settings.
            Assert.False(String.IsNullOrEmpty(.Ticket))
        End With
        ' f opened Settings, and its label is expected to show the new description once OK
        ' returns.
        Assert.Equal("Selected Game: " & saved.glob_ProgramSettings.GameDescription, Member(Of Label)(f, "lblSelectedGameInfo").Text)
    End Sub
    <Fact>
    Public Sub SeasonPickKeepsTheOldOneElseTakesTheActiveOne()
        NewDataHome()
        ' With no season holding today, reloading is expected to keep the season already picked,
        ' and a league without a pick is expected to land on season 212.
        WithSeasonsAroundToday(Nothing, Sub() ShowSettings(NewMainForm(), Sub(d)
                                        Ctl(Of TextBox)(d, "txtApiKey").Text = GOOD_KEY
                                        Click(d, "btnLoadLeagues_Click")
                                        Dim cboSeasons As ComboBox = Ctl(Of ComboBox)(d, "cboSeasons")
                                        Click(d, "btnLoadSeasons_Click")
                                        ' Picking the first season and reloading keeps that pick
                                        ' instead of replacing it.
                                        cboSeasons.SelectedIndex = 0
                                        Click(d, "btnLoadSeasons_Click")
                                        Assert.StartsWith("[201] 2019-2020", cboSeasons.Text)
                                        Ctl(Of ComboBox)(d, "cboLeagues").SelectedIndex = 1
                                        ' Changing league clears the season list until seasons are
                                        ' loaded again.
                                        Assert.Equal(0, cboSeasons.Items.Count)
                                        Click(d, "btnLoadSeasons_Click")
                                        Assert.StartsWith("[212] Summer 2025", cboSeasons.Text)
                                        Click(d, "Cancel_Button_Click")
                                    End Sub))
    End Sub

    <Fact>
    Public Sub OkRefusesAMissingKeyOrGameIdAndCancelKeepsTheOldSettings()
        NewDataHome()
        Dim f As frmMain = MainFormForGame("502")
        Dim sMessages As New List(Of String)
        ShowSettings(f, Sub(d)
                            ' Three refused cases: no key, no game id, and a game id that is not a
                            ' number. Each one shows a message box and leaves the dialog open.
                            For Each sCase As String() In {({"", "502"}), ({GOOD_KEY, ""}), ({GOOD_KEY, "12a"})}
                                Ctl(Of TextBox)(d, "txtApiKey").Text = sCase(0)
                                Ctl(Of TextBox)(d, "txtGameId").Text = sCase(1)
                                ' Set up before the click, because the message box runs its own
                                ' modal loop inside the OK handler.
                                Dim box As FormWatch(Of Form) = CloseNextMessageBox(sMessages)
                                Click(d, "OK_Button_Click")
                                box.Check()
                                Assert.True(d.Visible)
                            Next
                            Click(d, "Cancel_Button_Click")
                        End Sub)

        Assert.Equal(3, sMessages.Count)
        Assert.Contains("Enter the HockeyShift API Key.", sMessages(0))
        Assert.Contains("Select a game or enter a Game ID.", sMessages(1))
        Assert.Contains("Game ID must be a number.", sMessages(2))
        ' Cancel leaves the settings f had before the dialog opened.
        Assert.Equal(GOOD_KEY, f.glob_ProgramSettings.ApiKey)
        Assert.Equal("502", f.glob_ProgramSettings.GameId)
    End Sub
    <Fact>
    Public Sub ATypedGameIdGetsItsOwnDescriptionAndTheSavedGameKeepsItsOwn()
        NewDataHome()
        Dim f As frmMain = MainFormForGame("502")
        f.glob_ProgramSettings.GameDescription = "[502] Stars @ Hawks"
        ' Retyping the saved game id keeps the saved description, while any other typed id gets an
        ' [id] (manual entry) description because it was not picked from the list.
        For Each sCase As String() In {({"502", "[502] Stars @ Hawks"}), ({"503", "[503] (manual entry)"})}
            ShowSettings(f, Sub(d)
                                Ctl(Of TextBox)(d, "txtGameId").Text = sCase(0)
                                Click(d, "OK_Button_Click")
                            End Sub)
            Assert.Equal(sCase(1), f.glob_ProgramSettings.GameDescription)
        Next
    End Sub
End Class
