''' <summary>
''' Nested classes hold one game summary as a tree. Root wraps a Summary, which carries the clock,
''' the score stats, the two teams and a roster list for each side. Each roster entry links a
''' player, that player's person record, and separate skater and goalie stat objects. Nearly every
''' value is a String, counts and percentages included, so callers must parse numbers and cope with
''' Nothing or empty text. Logo and photo fields are Newtonsoft JToken, so they can hold any JSON
''' value, not just a string. Summary.HeaderText reads the teams, stats, status and clock, through
''' Team.ShortOrName, to build a one-line scoreboard.
''' </summary>
Public Class clsGameSummary_HockeyShift
    Public Class Root
        ''' <summary>
        ''' Root does nothing to ensure this is set, so a caller must check it for Nothing before
        ''' calling summary.HeaderText.
        ''' </summary>
        Public Property summary As Summary
        ''' <summary>
        ''' Nullable, so a missing version stays Nothing rather than reading as zero.
        ''' </summary>
        Public Property version As Integer?
    End Class

    Public Class Summary
        Public Property id As String
        ''' <summary>
        ''' Kept as raw text next to time_zone_abbr; nothing in these classes parses or converts it,
        ''' so any date arithmetic belongs to the caller.
        ''' </summary>
        Public Property datetime As String
        Public Property time_zone_abbr As String
        Public Property type As String
        ''' <summary>
        ''' HeaderText appends this value as it stands; final_status and GameStats.status are not
        ''' used there.
        ''' </summary>
        Public Property status As String
        Public Property final_status As String
        Public Property attendance As String
        ''' <summary>
        ''' Optional. HeaderText leaves out its whole period and clock segment when this is Nothing.
        ''' </summary>
        Public Property clock As GameClock
        Public Property stats As GameStats
        Public Property home_team As Team
        Public Property away_team As Team
        ''' <summary>
        ''' Nothing here creates these lists, so either roster may be Nothing as well as empty, and
        ''' callers must test both before looping.
        ''' </summary>
        Public Property home_roster As List(Of RosterEntry)
        Public Property away_roster As List(Of RosterEntry)

        ''' <summary>
        ''' Builds "away score @ home score | status", then adds a clock segment when one exists.
        ''' Example: away short_name "TOR", home short_name empty with display_name "Boston", scores
        ''' "2" and "3", status "live", clock period "3", time "05:12", running True. The result is
        ''' "TOR 2 @ Boston 3 | live | Period 3 clock 05:12 (running)".
        ''' </summary>
        Public Function HeaderText() As String

			' These placeholders survive only when the team object itself is Nothing. A team whose
			' three names are all empty gives a blank side instead, because VB's & turns a Nothing
			' string into empty text.
			Dim strAwaySide As String = "AWAY"
			Dim strHomeSide As String = "HOME"

			If Not away_team Is Nothing Then
				strAwaySide = away_team.ShortOrName
			End If
			If Not home_team Is Nothing Then
				strHomeSide = home_team.ShortOrName
			End If

			' "?" appears only when stats is Nothing. If stats exists but a score is Nothing, that
			' score prints as blank text.
			Dim strAwayScore As String = "?"
			Dim strHomeScore As String = "?"

			If Not stats Is Nothing Then
				strAwayScore = stats.away_score
				strHomeScore = stats.home_score
			End If

			Dim strText As String = strAwaySide & " " & strAwayScore & " @ " & strHomeSide & " " & strHomeScore

		    ' Appended even when status is Nothing, which leaves a trailing " | " with nothing
		    ' after it.
		    strText &= " | " & status

		    ' Inside this branch a Nothing period or time still prints its label, followed by
		    ' blank text.
		    If Not clock Is Nothing Then

		        strText &= " | Period " & clock.period & " clock " & clock.time
		        ' A running value of Nothing is reported as stopped, so "unknown" and "false" give
		        ' the same text.
		        If clock.running.HasValue Then
		            If clock.running.Value Then
		                strText &= " (running)"
		            Else
		                strText &= " (stopped)"
		            End If
		        Else
		            strText &= " (stopped)"
		        End If
		    End If

		    Return strText

		End Function


	End Class

    Public Class GameClock
        ''' <summary>
        ''' Period and time are free text and are shown without checking their format, so any value
        ''' the source holds passes straight into the header.
        ''' </summary>
        Public Property period As String
        Public Property time As String
        ''' <summary>
        ''' Tri-state: True, False or Nothing. HeaderText folds Nothing into "(stopped)".
        ''' </summary>
        Public Property running As Boolean?
    End Class

    Public Class GameStats
        ''' <summary>
        ''' Scores stay text and are copied into the header as they stand, so no numeric check or
        ''' formatting happens here.
        ''' </summary>
        Public Property home_score As String
        Public Property away_score As String
        Public Property home_shots_on_goal As String
        Public Property away_shots_on_goal As String
        ''' <summary>
        ''' A status separate from Summary.status; HeaderText reads only the summary-level one.
        ''' </summary>
        Public Property status As String
    End Class

    Public Class Team
        Public Property id As String
        Public Property name As String
        Public Property city As String
        Public Property display_name As String
        Public Property short_name As String
        Public Property color As String
        ''' <summary>
        ''' JToken rather than String, so a caller must check the token's type before treating it as
        ''' a URL string.
        ''' </summary>
        Public Property logo_url As Newtonsoft.Json.Linq.JToken
        Public Property photo_url As Newtonsoft.Json.Linq.JToken
        ''' <summary>
        ''' The key strings are not read or checked anywhere in this file; each value is a full
        ''' TeamResult.
        ''' </summary>
        Public Property stats As Dictionary(Of String, TeamResult)
        Public Property created_at As String
        Public Property created_by_id As String
        Public Property updated_at As String
        Public Property updated_by_id As String
        Public Property deleted_at As String
        Public Property deleted_by_id As String

		''' <summary>
		''' Returns the first non-empty name in this order: short_name, then display_name, then
		''' name. Example: short_name "" and display_name "Boston" give "Boston". If all three are
		''' empty, name is returned as it is, which may be Nothing or "".
		''' </summary>
		Public Function ShortOrName() As String
			If Not String.IsNullOrEmpty(short_name) Then
				Return short_name
			ElseIf Not String.IsNullOrEmpty(display_name) Then
				Return display_name
			Else
				Return name
			End If
		End Function

	End Class

    ''' <summary>
    ''' Standings-style counters, averages and percentages for one team, all held as text, so sums
    ''' or comparisons first need parsing and a plan for blank or Nothing values.
    ''' </summary>
    Public Class TeamResult
        Public Property team_id As String
        Public Property game_type As String
        Public Property assists As String
        Public Property assists_per_game_average As String
        Public Property attendance As String
        Public Property away_games_played As String
        Public Property away_games_scheduled As String
        Public Property away_record_overtime_losses As String
        Public Property away_record_overtime_wins As String
        Public Property away_record_regulation_losses As String
        Public Property away_record_regulation_wins As String
        Public Property away_record_shootout_losses As String
        Public Property away_record_shootout_wins As String
        Public Property away_record_ties As String
        Public Property blocks As String
        Public Property division_rank As String
        Public Property division_record_overtime_losses As String
        Public Property division_record_overtime_wins As String
        Public Property division_record_regulation_losses As String
        Public Property division_record_regulation_wins As String
        Public Property division_record_shootout_losses As String
        Public Property division_record_shootout_wins As String
        Public Property division_record_ties As String
        Public Property faceoff_losses As String
        Public Property faceoff_wins As String
        Public Property forfeits As String
        ''' <summary>
        ''' Text, so any non-numeric marker the source uses is kept as it stands rather than being
        ''' rejected.
        ''' </summary>
        Public Property games_behind As String
        Public Property games_behind_league As String
        Public Property games_played As String
        Public Property games_scheduled As String
        Public Property giveaways As String
        Public Property goal_differential As String
        Public Property goal_quotient As String
        Public Property goals_against As String
        Public Property goals_against_average As String
        Public Property goals_for As String
        Public Property goals_for_average As String
        Public Property hits As String
        Public Property home_games_played As String
        Public Property home_games_scheduled As String
        Public Property home_record_overtime_losses As String
        Public Property home_record_overtime_wins As String
        Public Property home_record_regulation_losses As String
        Public Property home_record_regulation_wins As String
        Public Property home_record_shootout_losses As String
        Public Property home_record_shootout_wins As String
        Public Property home_record_ties As String
        Public Property last_n_overtime_losses As String
        Public Property last_n_overtime_wins As String
        Public Property last_n_regulation_losses As String
        Public Property last_n_regulation_wins As String
        Public Property last_n_shootout_losses As String
        Public Property last_n_shootout_wins As String
        Public Property last_n_ties As String
        Public Property league_rank As String
        Public Property losses As String
        Public Property overtime_losses As String
        Public Property overtime_shootout_losses As String
        Public Property overtime_wins As String
        Public Property penalty_kill_percentage As String
        Public Property penalty_kills As String
        Public Property penalty_minutes As String
        Public Property penalty_time As String
        Public Property penalty_time_per_game_average As String
        Public Property points As String
        Public Property power_play_goals As String
        Public Property power_play_goals_against As String
        Public Property power_play_percentage As String
        Public Property power_plays As String
        Public Property regulation_losses As String
        Public Property regulation_overtime_wins As String
        Public Property regulation_wins As String
        Public Property scored_goals As String
        Public Property scored_goals_against As String
        Public Property scoring_percentage As String
        Public Property shooting_percentage As String
        Public Property shootout_losses As String
        Public Property shootout_wins As String
        Public Property short_handed As String
        Public Property short_handed_goals As String
        Public Property short_handed_goals_against As String
        Public Property shot_differential As String
        Public Property shots As String
        Public Property shots_against As String
        Public Property shots_against_average As String
        Public Property shots_average As String
        Public Property shots_blocked As String
        Public Property shots_blocked_against As String
        Public Property shots_for As String
        Public Property shots_for_average As String
        Public Property shots_missed As String
        Public Property shots_missed_against As String
        Public Property shots_saved As String
        Public Property shots_saved_against As String
        ''' <summary>
        ''' streak_count and streak_type are separate fields, so a caller must read both to describe
        ''' a streak.
        ''' </summary>
        Public Property streak_count As String
        Public Property streak_type As String
        Public Property takeaways As String
        Public Property tie_breaker_ratio As String
        Public Property ties As String
        Public Property win_percentage As String
        Public Property wins As String
        Public Property created_at As String
        Public Property updated_at As String
    End Class

    ''' <summary>
    ''' One player's place on a team's roster for the game. Skater stats and goalie stats are
    ''' separate objects here, and either may be Nothing.
    ''' </summary>
    Public Class RosterEntry
        Public Property id As String
        ''' <summary>
        ''' Nullable, so a missing flag stays Nothing and does not read as False.
        ''' </summary>
        Public Property is_spare As Boolean?
        Public Property number As String
        Public Property position As String
        Public Property stats As RosterResult
        Public Property goalie_stats As RosterGoalieResult
        ''' <summary>
        ''' Reaching a player's name means walking player, then person, then first_name and
        ''' last_name, and any link in that chain may be Nothing.
        ''' </summary>
        Public Property player As Player
        Public Property created_at As String
        Public Property created_by_id As String
        Public Property updated_at As String
        Public Property updated_by_id As String
    End Class

    Public Class Player
        Public Property id As String
        Public Property status As String
        Public Property team_id As String
        Public Property person As Person
        Public Property created_at As String
        Public Property created_by_id As String
        Public Property updated_at As String
        Public Property updated_by_id As String
    End Class

    Public Class Person
        Public Property id As String
        Public Property first_name As String
        Public Property last_name As String
        ''' <summary>
        ''' JToken, like the team logo fields, so its type must be checked before it is used as
        ''' text.
        ''' </summary>
        Public Property photo_url As Newtonsoft.Json.Linq.JToken
        Public Property created_at As String
        Public Property created_by_id As String
        Public Property updated_at As String
        Public Property updated_by_id As String
        Public Property deleted_at As String
        Public Property deleted_by_id As String
    End Class

    ''' <summary>
    ''' Per-game skater counts for one roster entry. Every value is text, including plus_minus,
    ''' which may carry a sign.
    ''' </summary>
    Public Class RosterResult
        Public Property roster_id As String
        Public Property goals As String
        Public Property assists As String
        Public Property points As String
        Public Property penalty_minutes As String
        Public Property penalty_time As String
        Public Property power_play_goals As String
        Public Property short_handed_goals As String
        Public Property game_winning_goals As String
        Public Property overtime_goals As String
        Public Property shootout_goals As String
        Public Property shootout_misses As String
        Public Property penalty_shot_goals As String
        Public Property penalty_shot_misses As String
        Public Property shots As String
        Public Property shots_on_goal As String
        Public Property shots_missed As String
        Public Property shots_blocked As String
        Public Property shots_saved As String
        Public Property scored_goals As String
        Public Property scoring_percentage As String
        Public Property faceoff_wins As String
        Public Property faceoff_losses As String
        Public Property faceoff_win_percentage As String
        Public Property plus_minus As String
        Public Property hits As String
        Public Property blocks As String
        Public Property giveaways As String
        Public Property takeaways As String
        ''' <summary>
        ''' Kept as text and not converted to a duration, so its format is whatever the source
        ''' supplied.
        ''' </summary>
        Public Property time_played As String
        Public Property created_at As String
        Public Property updated_at As String
    End Class

    ''' <summary>
    ''' Goalie figures for one roster entry. Several field names match RosterResult, so code reading
    ''' goals or shots must choose which of the two objects to take them from.
    ''' </summary>
    Public Class RosterGoalieResult
        Public Property roster_id As String
        Public Property decision As String
        Public Property time_played As String
        ''' <summary>
        ''' Sits beside time_played as a separate text field, and neither is derived from the other
        ''' here.
        ''' </summary>
        Public Property minutes_played As String
        Public Property shots_against As String
        Public Property goals_against As String
        Public Property saves As String
        Public Property save_percentage As String
        Public Property shutout As String
        Public Property penalty_shot_goals_against As String
        Public Property penalty_shot_saves As String
        Public Property shootout_goals_against As String
        Public Property shootout_saves As String
        Public Property scored_goals_against As String
        
        ' these are also roster level
        Public Property goals As String
        ''' <summary>
        ''' Shares its name with RosterResult.assists; the two values are held independently and
        ''' nothing here keeps them equal.
        ''' </summary>
        Public Property assists As String
        Public Property penalty_minutes As String
        Public Property penalty_time As String
        Public Property shots As String
        Public Property shots_on_goal As String
        Public Property shots_missed As String
        Public Property shots_blocked As String
        Public Property shots_saved As String
        Public Property scored_goals As String
        
        Public Property created_at As String
        Public Property updated_at As String
    End Class

End Class
