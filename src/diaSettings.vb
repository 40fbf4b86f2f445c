Imports System.Windows.Forms
Imports Newtonsoft.Json

''' <summary>
''' Each combo box holds display strings only; the matching objects live in the parallel my* lists
''' at the same index. Every fill adds to the list and the combo together, so SelectedIndex can be
''' used directly as the list index.
''' </summary>
Public Class diaSettings

    ' The HockeyShift API class does all the talking.  Gets, seasons, divisions,
    ' games, return raw JSON strings.  This class just deserializes the JSON,
    ' puts it in combo boxes or list boxes, and returns values to the Polling form
    Public Settings As clsProgramSettings
    Public API As clsHockeyShiftAPI

    Private myLeagues As New List(Of clsLeagues_HockeyShift.League)
    Private mySeasons As New List(Of clsSeasons_HockeyShift.Season)
    Private myDivisions As New List(Of clsDivisions_HockeyShift.Division)
    Private myAllGames As New List(Of clsSchedule_HockeyShift.Game)
    Private myGames As New List(Of clsSchedule_HockeyShift.Game)

    ' Need to recognize when a control is being filled with Items
    ' so that the changed handlers don't rip the stantion away from under us
    Private bLoading As Boolean = False

    Private Sub diaSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Constructor called?  No API no settings, do it here
        If Settings Is Nothing Then Settings = New clsProgramSettings
        If API Is Nothing Then API = New clsHockeyShiftAPI

        ' The flag stops the SelectedIndexChanged handlers from clearing the downstream combos
        ' while the saved selections are pre-seeded.
        bLoading = True
        txtApiKey.Text = Settings.ApiKey
        txtGameId.Text = Settings.GameId   ' remember the last game used
        ' Setting Value outside Minimum..Maximum throws, so a saved value is clamped first. With
        ' the 1..3600 range, a saved 0 becomes 1 and a saved 7200 becomes 3600.
        nudPollInterval.Value = ClampToNud(nudPollInterval, Settings.PollIntervalSeconds)
        txtExportFolder.Text = Settings.ExportFolder

        ' default date window: yesterday through two days from now
        dtpFrom.Value = Today.AddDays(-1)
        ' Setting either picker fires DateFilter_Changed. Nothing is refiltered here because
        ' myAllGames is still empty.
        dtpTo.Value = Today.AddDays(2)

        ' pre-seed the leage, season, division lists with what was saved in the settings
        ' They will get fixed and filtered and refreshed when LoadLeagues etc buttons clicked
        Dim lTemp As Long
        ' A saved id is pre-seeded only if it parses as a number. An empty id, which OK saves when
        ' nothing was selected, leaves that combo empty. The one-item list keeps the index rule,
        ' so OK can save the same ids again without a reload.
        If Long.TryParse(Settings.LeagueId, lTemp) Then
            Dim oLg As New clsLeagues_HockeyShift.League
            oLg.id = lTemp
            oLg.name = Settings.LeagueName
            myLeagues.Add(oLg)
            cboLeagues.Items.Add(oLg.ToString)
            cboLeagues.SelectedIndex = 0
        End If
        If Long.TryParse(Settings.SeasonId, lTemp) Then
            Dim oSe As New clsSeasons_HockeyShift.Season
            oSe.id = lTemp
            oSe.name = Settings.SeasonName
            mySeasons.Add(oSe)
            cboSeasons.Items.Add(oSe.ToString)
            cboSeasons.SelectedIndex = 0
        End If
        If Long.TryParse(Settings.DivisionId, lTemp) Then
            Dim oDv As New clsDivisions_HockeyShift.Division
            oDv.id = lTemp
            oDv.name = Settings.DivisionName
            myDivisions.Add(oDv)
            cboDivisions.Items.Add(oDv.ToString)
            cboDivisions.SelectedIndex = 0
        End If
        bLoading = False

        UpdateTicketStatus()
    End Sub

#Region "Little Helper functions"

    ' Returns the value, Min or Max if the value is out of range on nud
    Private Function ClampToNud(nud As NumericUpDown, iValue As Integer) As Decimal
        Dim dVal As Decimal = iValue
        If dVal < nud.Minimum Then dVal = nud.Minimum
        If dVal > nud.Maximum Then dVal = nud.Maximum
        Return dVal
    End Function

    ' push the user's entered API key into the API class
    ' but doesn't get a ticket
    Private Sub ApplyApiFields()
        Dim sKey As String = txtApiKey.Text.Trim

        ' The comparison is ordinal and case-sensitive. Re-entering the same key keeps the current
        ' ticket; any change drops it.
        If String.Compare(API.ApiKey, sKey) <> 0 Then
            API.ApiKey = sKey
            ' invalidate ticket - it belonged to the old key
            API.Ticket = ""
            API.TicketObtained = Nothing
        End If
        ' leave the ticket alone, all the other API calls will check if the ticket has expired
    End Sub

    Private Sub UpdateTicketStatus()
        lblTicketStatus.Text = API.TicketStatusText
    End Sub

    ' Toggle masking of the API key
    Private Sub chkShowKey_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowKey.CheckedChanged
        If chkShowKey.Checked Then
            ' ChrW(0) turns masking off.
            txtApiKey.PasswordChar = ChrW(0)
        Else
            txtApiKey.PasswordChar = "*"c
        End If
    End Sub

    ' Run an API function in a wait-cursor and report any failure as a MsgBox
    ' Returns true for success, false for failure
    Private Function CallAPI(sWhat As String, fn As Func(Of Boolean)) As Boolean
        ' The key in the text box is pushed to the API first, so every call uses what is typed
        ' now.
        ApplyApiFields()
        Me.Cursor = Cursors.WaitCursor
        Dim bOK As Boolean = False
        ' Finally restores the cursor even if fn throws. The exception still propagates, and the
        ' status update and message box below are skipped.
        Try
            bOK = fn.Invoke
        Finally
            Me.Cursor = Cursors.Default
        End Try
        UpdateTicketStatus()

        If Not bOK Then MsgBox(sWhat & " failed: " & API.LastError, MsgBoxStyle.Exclamation, "HockeyShift API")
        Return bOK
    End Function

    ' Deserialize JSON to either a plain old class, or Nothing
    ' notifies user if the response cannot be parsed
    Private Function Deserialize(Of T As Class)(sWhat As String, sJSON As String) As T
        Try
            Return JsonConvert.DeserializeObject(Of T)(sJSON)
        Catch ex As Exception
            MsgBox("Could not parse " & sWhat & " response: " & ex.Message, MsgBoxStyle.Exclamation, "HockeyShift API")
            Return Nothing
        End Try
    End Function

#End Region

    ' Get Ticket
    Private Sub btnLogin_Click(sender As Object, e As EventArgs) Handles btnLogin.Click
        CallAPI("Login", Function() API.Login())
    End Sub

    ' Current object in the cbo, Nothing if no current selection
    Private Function CurrentLeague() As clsLeagues_HockeyShift.League
        Dim idx As Integer = cboLeagues.SelectedIndex
        If idx >= 0 AndAlso idx < myLeagues.Count Then
            Return myLeagues(idx)
        Else
            Return Nothing
        End If
    End Function

    Private Sub btnLoadLeagues_Click(sender As Object, e As EventArgs) Handles btnLoadLeagues.Click
        ' The lambda captures sJSON, and it is read after CallAPI returns.
        Dim sJSON As String = ""

        If Not CallAPI("Load Leagues", Function() API.GetLeagues(sJSON)) Then Return

        Dim oLeagues As clsLeagues_HockeyShift.Root = Deserialize(Of clsLeagues_HockeyShift.Root)("Leagues", sJSON)
        If oLeagues Is Nothing Then Return
        If oLeagues.leagues Is Nothing OrElse oLeagues.leagues.Count = 0 Then
            MsgBox("No leagues returned for this API Key.", MsgBoxStyle.Information, "HockeyShift API")
            Return
        End If

        ' Pick the same league again if there is one, else the first
        Dim sSelectedLeague As String = ""
        If CurrentLeague() IsNot Nothing Then sSelectedLeague = CurrentLeague.id.ToString

        bLoading = True
        ' Failed or empty responses returned earlier, so the previous list is kept in those cases.
        myLeagues.Clear()
        cboLeagues.Items.Clear()
        For Each League As clsLeagues_HockeyShift.League In oLeagues.leagues
            ' Null entries are skipped in both the list and the combo, so their indexes stay
            ' aligned.
            If League IsNot Nothing Then
                myLeagues.Add(League)
                cboLeagues.Items.Add(League.ToString)
            End If
        Next

        ' The previously selected league is kept if it is still in the new list, otherwise the
        ' first one is picked. The seasons are cleared only when the selection actually changed.
        cboLeagues.SelectedIndex = IndexOrFirst(myLeagues.FindIndex(Function(x) x.id.ToString = sSelectedLeague), myLeagues.Count)
        bLoading = False

        ' changing the league invalidates the downstream cascade - to force the user to refresh properly
        If CurrentLeague() Is Nothing OrElse CurrentLeague.id.ToString <> sSelectedLeague Then ClearSeasons()
    End Sub

    Private Sub cboLeagues_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboLeagues.SelectedIndexChanged
        If bLoading Then Return
        ' A user pick clears seasons, then divisions, then games, in a chain.
        ClearSeasons()
    End Sub

    ' The current/selected season in the season combo
    Private Function CurrentSeason() As clsSeasons_HockeyShift.Season
        Dim idx As Integer = cboSeasons.SelectedIndex
        If idx >= 0 AndAlso idx < mySeasons.Count Then
            Return mySeasons(idx)
        Else
            Return Nothing
        End If
    End Function

    ' Clear the season combo (because the league changed)
    Private Sub ClearSeasons()
        ' This sets bLoading back to False no matter what it was on entry. Calling it inside
        ' another bLoading block would switch the changed handlers back on too early.
        bLoading = True
        mySeasons.Clear()
        cboSeasons.Items.Clear()
        bLoading = False
        ClearDivisions()
    End Sub

    Private Sub btnLoadSeasons_Click(sender As Object, e As EventArgs) Handles btnLoadSeasons.Click
        Dim League = CurrentLeague()
        If League Is Nothing Then
            MsgBox("Select a League first (Load Leagues).", MsgBoxStyle.Information, "HockeyShift API")
            Return
        End If

        Dim sJSON As String = ""

        If Not CallAPI("Load Seasons", Function() API.GetSeasons(League.id.ToString, sJSON)) Then Return

        Dim oSeasons As clsSeasons_HockeyShift.Root = Deserialize(Of clsSeasons_HockeyShift.Root)("Seasons", sJSON)
        If oSeasons Is Nothing Then Return
        If oSeasons.seasons Is Nothing OrElse oSeasons.seasons.Count = 0 Then
            MsgBox("No seasons returned for league " & League.ToString, MsgBoxStyle.Information, "HockeyShift API")
            Return
        End If

        ' Pick the same season again if there is one, else the current season
        Dim sSelectedSeason As String = ""
        If CurrentSeason() IsNot Nothing Then sSelectedSeason = CurrentSeason.id.ToString

        bLoading = True
        mySeasons.Clear()
        cboSeasons.Items.Clear()
        For Each Season As clsSeasons_HockeyShift.Season In oSeasons.seasons
            If Season IsNot Nothing Then
                mySeasons.Add(Season)
                cboSeasons.Items.Add(Season.ToString)
            End If
        Next

        ' The selection falls back in this order: the previous season, a season containing today,
        ' a season flagged active, then the first season.
        Dim iIdx As Integer = mySeasons.FindIndex(Function(x) x.id.ToString = sSelectedSeason)
        If iIdx < 0 Then iIdx = mySeasons.FindIndex(Function(x) x.ContainsDate(Today))  ' current season
        If iIdx < 0 Then iIdx = mySeasons.FindIndex(Function(x) x.active.HasValue AndAlso x.active.Value) ' current season (active?)
        cboSeasons.SelectedIndex = IndexOrFirst(iIdx, mySeasons.Count)
        bLoading = False

        ' changing the season invalidates the downstream cascade - to force the user to refresh properly
        If CurrentSeason() Is Nothing OrElse CurrentSeason.id.ToString <> sSelectedSeason Then ClearDivisions()
    End Sub

    Private Sub cboSeasons_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboSeasons.SelectedIndexChanged
        If bLoading Then Return
        ClearDivisions()
    End Sub

    ' The current/selected division in the division combo
    Private Function CurrentDivision() As clsDivisions_HockeyShift.Division
        Dim idx As Integer = cboDivisions.SelectedIndex
        If idx >= 0 AndAlso idx < myDivisions.Count Then
            Return myDivisions(idx)
        Else
            Return Nothing
        End If
    End Function

    ' Clear the division combo (because the league or season changed)
    Private Sub ClearDivisions()
        bLoading = True
        myDivisions.Clear()
        cboDivisions.Items.Clear()
        bLoading = False
        ClearGames()
    End Sub

    Private Sub btnLoadDivisions_Click(sender As Object, e As EventArgs) Handles btnLoadDivisions.Click
        Dim Season = CurrentSeason()
        If Season Is Nothing Then
            MsgBox("Select a Season first (Load Seasons).", MsgBoxStyle.Information, "HockeyShift API")
            Return
        End If

        Dim sJSON As String = ""

        If Not CallAPI("Load Divisions", Function() API.GetDivisions(Season.id.ToString, sJSON)) Then Return

        Dim oDivisions As clsDivisions_HockeyShift.Root = Deserialize(Of clsDivisions_HockeyShift.Root)("Divisions", sJSON)
        If oDivisions Is Nothing Then Return
        If oDivisions.divisions Is Nothing OrElse oDivisions.divisions.Count = 0 Then
            MsgBox("No divisions returned for season " & Season.ToString, MsgBoxStyle.Information, "HockeyShift API")
            Return
        End If

        ' Pick the same division again if there is one
        Dim sSelectedDivision As String = ""
        If CurrentDivision() IsNot Nothing Then sSelectedDivision = CurrentDivision.id.ToString

        bLoading = True
        myDivisions.Clear()
        cboDivisions.Items.Clear()
        For Each Division As clsDivisions_HockeyShift.Division In oDivisions.divisions
            If Division IsNot Nothing Then
                myDivisions.Add(Division)
                cboDivisions.Items.Add(Division.ToString)
            End If
        Next

        cboDivisions.SelectedIndex = IndexOrFirst(myDivisions.FindIndex(Function(x) x.id.ToString = sSelectedDivision), myDivisions.Count)
        bLoading = False

        ' changing the division invalidates the downstream cascade - to force the user to refresh properly
        If CurrentDivision() Is Nothing OrElse CurrentDivision.id.ToString <> sSelectedDivision Then ClearGames()
    End Sub

    Private Sub cboDivisions_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboDivisions.SelectedIndexChanged
        If bLoading Then Return
        ClearGames()
    End Sub

    ' default selection logic : keep the found index,
    ' otherwise first item
    Private Function IndexOrFirst(idx As Integer, iCount As Integer) As Integer
        ' For example, (2, 5) gives 2, (-1, 5) gives 0, and (-1, 0) gives -1, which leaves the
        ' combo with no selection.
        If idx >= 0 Then Return idx
        If iCount > 0 Then Return 0
        Return -1
    End Function

    ' Clear the game list (because the league or season or division changed)
    Private Sub ClearGames()
        ' txtGameId is not touched, so a typed or saved id survives any clearing.
        myAllGames.Clear()
        myGames.Clear()
        lstGames.Items.Clear()
        lblGamesCount.Text = ""
        ' NOTE: the selected game id in txtGameId is kept as-is, someone may be adjusting dates
        ' rather than waiting for the division to change
    End Sub

    Private Sub btnLoadGames_Click(sender As Object, e As EventArgs) Handles btnLoadGames.Click
        ' Leave the txtGameId alone, it may have a gameid that's just not in this list right now
        ' Someone may just be changing between date windows

        Dim oDivision = CurrentDivision()
        If oDivision Is Nothing Then
            MsgBox("Select a Division first (Load Divisions).", MsgBoxStyle.Information, "HockeyShift API")
            Return
        End If

        ' The list is cleared before the call, so a failed load leaves an empty list rather than
        ' games from another division.
        ClearGames()

        Dim sJSON As String = ""
        ' Load ALL the games for the division; date filter is applied in code (FillGameList)
        ' so the window can be changed without another API call
        If Not CallAPI("Load Games", Function() API.GetDivisionGames(oDivision.id.ToString, sJSON)) Then Return

        Dim oSchedule = Deserialize(Of clsSchedule_HockeyShift.Root)("Games", sJSON)
        If oSchedule Is Nothing Then Return
        If oSchedule.games Is Nothing OrElse oSchedule.games.Count = 0 Then
            MsgBox("No games returned for division " & oDivision.ToString, MsgBoxStyle.Information, "HockeyShift API")
            Return
        End If

        ' Null games are skipped. If a team id is not found in the schedule, that team name is
        ' left as it was.
        For Each Game As clsSchedule_HockeyShift.Game In oSchedule.games
            If Game IsNot Nothing Then
                ' attach the team names (just need home and away for the display text)
                Dim homeTeam = oSchedule.FindTeam(Game.home_team_id)
                Dim awayTeam = oSchedule.FindTeam(Game.away_team_id)
                If homeTeam IsNot Nothing Then Game.homeTeamName = homeTeam.BestName
                If awayTeam IsNot Nothing Then Game.awayTeamName = awayTeam.BestName
                myAllGames.Add(Game)
            End If
        Next

        ' chronological order, please
        myAllGames.Sort(Function(a, b) String.Compare(a.datetime_tz, b.datetime_tz, StringComparison.Ordinal))

        ' The sort above compares datetime_tz strings ordinally, so the list is chronological only
        ' if they share one fixed-width format.
        FillGameList()
    End Sub

    ' Fill the game list box (the selected list box entry will correspond with myGames.element)
    ' from all the games loaded in myAllGames.element, keeping only those within the date window
    Private Sub FillGameList()
        myGames.Clear()
        lstGames.Items.Clear()

        ' Both bounds are inclusive and are compared as text. yyyy-MM-dd is fixed-width and
        ' zero-padded, so ordinal order matches calendar order, but only if Game.date uses the
        ' same format. A game with no date is shown only when All dates is ticked.
        Dim sFromDate As String = dtpFrom.Value.ToString("yyyy-MM-dd")
        Dim sToDate As String = dtpTo.Value.ToString("yyyy-MM-dd")
        For Each Game As clsSchedule_HockeyShift.Game In myAllGames
            If chkAllDates.Checked OrElse (Not String.IsNullOrEmpty(Game.date) AndAlso
                                           String.CompareOrdinal(Game.date, sFromDate) >= 0 AndAlso
                                           String.CompareOrdinal(Game.date, sToDate) <= 0) Then
                myGames.Add(Game)
                lstGames.Items.Add(Game.DisplayText)
            End If
        Next

        ' The count text is written only when some games are loaded.
        If myAllGames.Count > 0 Then
            lblGamesCount.Text = myGames.Count.ToString & " of " & myAllGames.Count.ToString & " games shown"
        Else
            lblGamesCount.Text = ""
        End If

        ' select the (possibly pre-seeded) Game id, if it is in the list
        Dim sSelectedId As String = txtGameId.Text.Trim
        If Not String.IsNullOrEmpty(sSelectedId) Then
            ' The match is an exact string comparison with the trimmed text. Setting SelectedIndex
            ' fires lstGames_SelectedIndexChanged, which writes the same id back.
            Dim idx As Integer = myGames.FindIndex(Function(x) x.id.ToString = sSelectedId)
            If idx >= 0 Then lstGames.SelectedIndex = idx
        End If

        ' This is appended to the count text set above, so it must come after it.
        If myAllGames.Count > 0 AndAlso myGames.Count = 0 Then
            lblGamesCount.Text &= " - none between " & sFromDate & " and " & sToDate & " (tick All dates)"
        End If
    End Sub

    Private Sub DateFilter_Changed(sender As Object, e As EventArgs) Handles dtpFrom.ValueChanged, dtpTo.ValueChanged, chkAllDates.CheckedChanged
        ' The pickers are disabled while All dates is ticked, and their values are then ignored by
        ' the filter.
        dtpFrom.Enabled = Not chkAllDates.Checked
        dtpTo.Enabled = Not chkAllDates.Checked
        ' filtering is in code - refresh the list if games are loaded
        If myAllGames.Count > 0 Then FillGameList()
    End Sub

    ' They picked a game from the list, put the game id in the text box for output
    Private Sub lstGames_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstGames.SelectedIndexChanged
        Dim idx As Integer = lstGames.SelectedIndex
        ' The index is checked against myGames, not myAllGames, because the list box shows only
        ' the filtered games.
        If idx >= 0 AndAlso idx < myGames.Count Then
            txtGameId.Text = myGames(idx).id.ToString
        End If
    End Sub

    ' A nice description for the selected game, save trouble someday
    ' Find it in the loaded games, the Settings might be from just this game,
    ' or the text box may have a manually typed game id
    Private Function FindGameDescription(sGameId As String) As String
        For Each Game As clsSchedule_HockeyShift.Game In myAllGames
            If Game IsNot Nothing Then
                ' Only loaded games are searched, so a game from another division is not found
                ' here.
                If Game.id.ToString = sGameId Then Return Game.DisplayText
            End If
        Next
        ' might not be loaded in the current date window, but it came from the settings file
        If Settings IsNot Nothing AndAlso String.Compare(Settings.GameId, sGameId, True) = 0 AndAlso
           Not String.IsNullOrEmpty(Settings.GameDescription) Then Return Settings.GameDescription
        ' If neither a loaded game nor a matching saved description is found, the id is shown with
        ' a manual-entry marker.
        Return "[" & sGameId & "] (manual entry)"
    End Function

#Region "Ok, Cancel"

    ' Save all the settings, populate Settings for the polling form
    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        Dim sGameId As String = txtGameId.Text.Trim

        ' Each failed check returns without closing. OK_Button has no DialogResult set, so the
        ' dialog stays open.
        If String.IsNullOrEmpty(txtApiKey.Text.Trim) Then
            MsgBox("Enter the HockeyShift API Key.", MsgBoxStyle.Information, "Settings")
            Return
        End If
        If String.IsNullOrEmpty(sGameId) Then
            MsgBox("Select a game or enter a Game ID.", MsgBoxStyle.Information, "Settings")
            Return
        End If
        Dim lGameId As Long
        If Not Long.TryParse(sGameId, lGameId) Then
            MsgBox("Game ID must be a number.", MsgBoxStyle.Information, "Settings")
            Return
        End If

        ' A changed key clears the old ticket here, before Settings.Ticket copies it below.
        ApplyApiFields()

        Settings.ApiKey = txtApiKey.Text.Trim
        Settings.Ticket = API.Ticket
        ' the ticket expired date went into the api class
        Dim oLeague As clsLeagues_HockeyShift.League = CurrentLeague()
        Dim oSeason As clsSeasons_HockeyShift.Season = CurrentSeason()
        Dim oDivision As clsDivisions_HockeyShift.Division = CurrentDivision()
        ' A missing selection is saved as "". On the next Load it fails TryParse, so that combo
        ' starts empty.
        Settings.LeagueId = If(oLeague IsNot Nothing, oLeague.id.ToString, "")
        Settings.LeagueName = If(oLeague IsNot Nothing, oLeague.name, "")
        Settings.SeasonId = If(oSeason IsNot Nothing, oSeason.id.ToString, "")
        Settings.SeasonName = If(oSeason IsNot Nothing, oSeason.name, "")
        Settings.DivisionId = If(oDivision IsNot Nothing, oDivision.id.ToString, "")
        Settings.DivisionName = If(oDivision IsNot Nothing, oDivision.name, "")
        ' The description is looked up before GameId changes, so the saved one is reused only for
        ' the same game.
        Settings.GameDescription = FindGameDescription(sGameId)
        Settings.GameId = sGameId
        ' CInt is within range because the control allows only 1..3600.
        Settings.PollIntervalSeconds = CInt(nudPollInterval.Value)
        Settings.ExportFolder = txtExportFolder.Text.Trim
        DialogResult = DialogResult.OK
        Close()
    End Sub

    ' Cancel form
    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        ' Cancel leaves Settings unchanged; nothing is copied back from the controls.
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

#End Region

End Class
