' Describes a schedule JSON document read with Newtonsoft: Root holds the games and a
' references.team list, and each Game names its teams only by ID. FindTeam resolves such an ID
' against that list. The JSON-ignored homeTeamName and awayTeamName hold resolved names, which
' DisplayText prefers, falling back to the IDs when they are empty.
Imports Newtonsoft.Json

Public Class clsSchedule_HockeyShift
    Public Class Root
        Public Property games As List(Of Game)
        Public Property references As References
        Public Property version As Integer?

        ''' <summary>
        ''' Linear search that returns the first team whose id matches. It returns Nothing for a
        ''' Nothing ID, missing references or no match, and skips null entries.
        ''' </summary>
        Public Function FindTeam(ByVal teamId As Long?) As Team
            If teamId Is Nothing OrElse references Is Nothing OrElse references.team Is Nothing Then
                Return Nothing
            End If
            For Each t As Team In references.team
                If t IsNot Nothing AndAlso t.id = teamId.Value Then
                    Return t
                End If
            Next
            Return Nothing
        End Function
    End Class

    Public Class References
        Public Property team As List(Of Team)
    End Class

    Public Class Game
        Public Property id As Long
        Public Property number As String
        Public Property [date] As String
        Public Property time As String
        Public Property datetime As String
        Public Property datetime_tz As String
        Public Property time_zone_abbr As String
        Public Property status As String
        Public Property type As String
        Public Property home_team_id As Long?
        Public Property away_team_id As Long?
        Public Property stats As GameStats

        ''' <summary>
        ''' Excluded from JSON, so these stay Nothing after deserialization until the caller assigns
        ''' them.
        ''' </summary>
        <JsonIgnore()>
        Public Property homeTeamName As String
        <JsonIgnore()>
        Public Property awayTeamName As String

        Public Function DisplayText() As String
            Dim sHome As String = homeTeamName
            Dim sAway As String = awayTeamName
            If String.IsNullOrEmpty(sHome) Then sHome = "Team " & (If(home_team_id Is Nothing, "?", home_team_id.Value.ToString()))
            If String.IsNullOrEmpty(sAway) Then sAway = "Team " & (If(away_team_id Is Nothing, "?", away_team_id.Value.ToString()))

            ' The full datetime is preferred over the date alone. Every "T" becomes a space, and
            ' the zone abbreviation is appended even when there is no date.
            Dim sDate As String = datetime
            If String.IsNullOrEmpty(sDate) Then sDate = [date]
            If Not String.IsNullOrEmpty(sDate) Then sDate = sDate.Replace("T", " ")
            If Not String.IsNullOrEmpty(time_zone_abbr) Then sDate &= " " & time_zone_abbr

            ' With no names set, away_team_id 3, home_team_id 5, status "Final", away score "2",
            ' home score "4" and type "Playoff", the text is "[id] (date zone) Team 3 @ Team 5
            ' [Final 2-4, Playoff]". Status "Not Started" in any letter case leaves out the score.
            Dim sText As String = "[" & id.ToString() & "] (" & sDate & ") " & sAway & " @ " & sHome & "  [" & status
            If stats IsNot Nothing AndAlso Not String.Equals(status, "Not Started", StringComparison.OrdinalIgnoreCase) Then
                sText &= " " & stats.away_score & "-" & stats.home_score
            End If
            If Not String.IsNullOrEmpty(type) Then
                sText &= ", " & type
            End If
            sText &= "]"

            Return sText
        End Function
    End Class

    Public Class GameStats
        Public Property home_score As String
        Public Property away_score As String
    End Class

    Public Class Team
        Public Property id As Long
        Public Property name As String
        Public Property city As String
        Public Property display_name As String
        Public Property short_name As String

        ''' <summary>
        ''' Falls back from display_name to name to city, and returns city even if it is empty or
        ''' Nothing.
        ''' </summary>
        Public Function BestName() As String
            If Not String.IsNullOrEmpty(display_name) Then Return display_name
            If Not String.IsNullOrEmpty(name) Then Return name
            Return city
        End Function
    End Class
End Class
