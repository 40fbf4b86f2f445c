Imports Newtonsoft.Json
Imports System.Xml.Serialization

''' <summary>
''' Export model for one game. Call NullStringsToEmpty before serializing so that every text member
''' holds a value instead of Nothing. XmlSerializer leaves out members that are Nothing, so filling
''' them keeps every element in the output. Nothing else is changed: numbers stay as text and no
''' object is created.
''' </summary>
<Serializable>
Public Class Export_HockeyShift_xml

    ''' <summary>
    ''' The root uses public fields while the nested classes use properties. FillEmpty therefore
    ''' scans both fields and properties; dropping either loop would leave one of these levels
    ''' unfilled.
    ''' </summary>
    Public gameId As String
    ''' <summary>
    ''' The element written for this member is named type, exactly as declared, because no
    ''' XmlElement attribute renames it. Like the other four root strings, it is reached by the
    ''' field loop in FillEmpty, since the root exposes public fields where the nested classes
    ''' expose properties.
    ''' </summary>
    Public type As String
    ''' <summary>
    ''' status is held separately from final_status. Nothing in this class derives one from the
    ''' other or checks that they agree, so after the fill one may read "" while the other carries
    ''' text.
    ''' </summary>
    Public status As String
    ''' <summary>
    ''' No root member carries XmlAttribute, so gameId, type, status, final_status and attendance
    ''' are all written as child elements. Player.playerId, by contrast, is written as an attribute.
    ''' With no XmlRoot attribute on the class, the root element takes the class name
    ''' Export_HockeyShift_xml.
    ''' </summary>
    Public final_status As String
    ''' <summary>
    ''' This game-level attendance is stored separately from TeamStats.attendance inside each team's
    ''' statistics, and nothing copies or compares the two. Because both are text, a value such as
    ''' "1,250" is exported exactly as assigned, punctuation included.
    ''' </summary>
    Public attendance As String
    ''' <summary>
    ''' Both teams exist from construction, so the fill reaches them. If either is later set to
    ''' Nothing, that side stays Nothing and is not rebuilt.
    ''' </summary>
    Public homeTeam As New Team
    ''' <summary>
    ''' Both sides have the same Team type, and each is written under its member name, homeTeam or
    ''' awayTeam, rather than a Team element. If one Team object is assigned to both fields,
    ''' FillEmpty walks it twice and finds nothing left to replace on the second walk. XmlSerializer
    ''' then writes the same content under both names.
    ''' </summary>
    Public awayTeam As New Team

    ''' <summary>
    ''' Fills the whole structure in place, and the change cannot be undone. Afterwards an unset
    ''' value and a value that was really empty both read as "".
    ''' </summary>
    Public Sub NullStringsToEmpty()
        ' Because Me is passed, the Nothing guard at the top of FillEmpty never fires for the root
        ' itself. A second call changes nothing, since only Nothing is replaced and the first pass
        ' left "" behind. With every nested object present and two players per side, one call
        ' reaches 5 root strings plus 2 × (20 + 3 × 103 + 2 × 90), which is 1023 strings in all.
        FillEmpty(Me)
    End Sub

    ''' <summary>
    ''' Recursive walk over public instance members. It handles three kinds of member: strings,
    ''' members whose type is nested directly in Export_HockeyShift_xml, and properties of type
    ''' List(Of Player). Every other member type is skipped.
    ''' </summary>
    Private Shared Sub FillEmpty(obj As Object)
        ' This single check covers three cases: a nested member set to Nothing, a Players list
        ' entry that is Nothing, and a Nothing root. Such branches are skipped, not created, and
        ' end up missing from the output.
        If obj Is Nothing Then Exit Sub

        ' The runtime type is used rather than the declared one, so a subclass's own public
        ' members are filled too.
        Dim t As Type = obj.GetType()

        ' Instance Or Public excludes Shared members and the private backing fields. The nested
        ' classes' text is reached only through their public properties, in the loop below.
        For Each fld As Reflection.FieldInfo In t.GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public)
            ' This is an exact type match, which is enough because String cannot be subclassed.
            ' Members typed Object that happen to hold Nothing are not touched.
            If fld.FieldType Is GetType(String) Then
                ' Only Nothing is replaced. An existing "" or a whitespace value is left
                ' unchanged.
                If fld.GetValue(obj) Is Nothing Then
                    ' FieldInfo.SetValue writes straight into the field, with no accessor
                    ' involved. For example, a root whose gameId was never assigned holds "" after
                    ' this step, so XmlSerializer writes an empty gameId element instead of
                    ' leaving it out.
                    fld.SetValue(obj, "")
                End If
            ElseIf fld.FieldType.DeclaringType Is GetType(Export_HockeyShift_xml) Then
                ' DeclaringType is Export_HockeyShift_xml only for classes nested one level inside
                ' it: Team, TeamStatistics, TeamStats and Player. A class nested inside one of
                ' those has a different DeclaringType and would not be walked.
                FillEmpty(fld.GetValue(obj))
            End If
        Next

        ' The properties loop carries the work for Team, TeamStatistics, TeamStats and Player,
        ' which expose their data only through properties.
        For Each prop As Reflection.PropertyInfo In t.GetProperties(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public)
            ' Indexed properties are skipped because GetValue with no index arguments throws
            ' TargetParameterCountException for them. Write-only properties are skipped because
            ' they cannot be read.
            If prop.CanRead AndAlso prop.GetIndexParameters.Length <= 0 Then
                ' String is not a nested type, so its DeclaringType is Nothing and a string
                ' property could never match the nested-type test below. The order of the two
                ' tests therefore does not change which branch a string takes. Runtime Type
                ' objects are unique per type, which is why Is can compare them.
                If prop.PropertyType Is GetType(String) Then
                    ' Read-only string properties are left as they are, since SetValue on a
                    ' property with no setter throws ArgumentException.
                    If prop.CanWrite AndAlso prop.GetValue(obj, Nothing) Is Nothing Then
                        ' The value passes through the property's Set accessor, which in these
                        ' classes only stores it in the private backing field. For example, a Team
                        ' whose teamCity was never set has _teamCity changed to "" here, and later
                        ' reads return "". The trailing Nothing is the index argument list, which
                        ' is valid because indexed properties were excluded above.
                        prop.SetValue(obj, "", Nothing)
                    End If
                ElseIf prop.PropertyType.DeclaringType Is GetType(Export_HockeyShift_xml) Then
                    ' This is the path from Team.Statistics into TeamStatistics, and from there
                    ' into each of its three TeamStats.
                    FillEmpty(prop.GetValue(obj, Nothing))
                ElseIf prop.PropertyType Is GetType(List(Of Export_HockeyShift_xml.Player)) Then
                    ' This must be exactly List(Of Player). Arrays, other collection types or
                    ' lists derived from List(Of Player) are not walked, and their players keep
                    ' their Nothing values.
                    Dim pList As List(Of Export_HockeyShift_xml.Player) = prop.GetValue(obj, Nothing)
                    ' A Players property set to Nothing is left as Nothing. An empty list is fine
                    ' and simply yields no players.
                    If Not pList Is Nothing Then
                        ' Items are passed as Object. FillEmpty resolves each item's real type and
                        ' skips entries that are Nothing.
                        For Each itm As Object In pList
                            ' Each item goes through the same walk, so a Player's strings are
                            ' filled by the properties loop. Player has no nested or list members,
                            ' so the recursion stops at that level. A List(Of Player) property
                            ' reaches this branch rather than the nested-type test because List(Of
                            ' T) is not itself nested, so its DeclaringType is Nothing. A Player
                            ' listed twice is visited twice, and the second visit changes nothing.
                            FillEmpty(itm)
                        Next
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' One side of the game: identity, logos and audit strings, season statistics and roster.
    ''' </summary>
    <Serializable>
    Public Class Team

        ''' <summary>
        ''' Team's text sits in private backing fields behind public properties, and both
        ''' XmlSerializer and FillEmpty work through the properties. Renaming a property therefore
        ''' changes its XML element name, while the backing field's name never appears in the
        ''' output.
        ''' </summary>
        Private _teamId As String
        Private _teamName As String
        ''' <summary>
        ''' teamName, teamCity, teamDisplayName and teamShortName are four separate values. No
        ''' display or short name is built from city and name, so each one left unassigned exports
        ''' as an empty element once the fill has run.
        ''' </summary>
        Private _teamCity As String
        Private _teamDisplayName As String
        Private _teamShortName As String
        ''' <summary>
        ''' teamColor is plain text with no format check, so whatever notation the caller assigns is
        ''' exported unchanged.
        ''' </summary>
        Private _teamColor As String
        ''' <summary>
        ''' The seven logo URLs are independent, so assigning one size fills none of the others.
        ''' Each size still unassigned when NullStringsToEmpty runs is written as an empty element.
        ''' No member here checks that a value is a well-formed URL.
        ''' </summary>
        Private _teamLogoUrl_full As String
        Private _teamLogoUrl_large As String
        Private _teamLogoUrl_medium As String
        Private _teamLogoUrl_small As String
        Private _teamLogoUrl_50 As String
        Private _teamLogoUrl_100 As String
        Private _teamLogoUrl_200 As String
        Private _teamPhotoUrl As String
        ''' <summary>
        ''' The six team audit members are text, not dates. They are exported in whatever format
        ''' they were given, with no culture or time-zone conversion. Once the fill has run, the
        ''' deleted pair exports as empty elements for a team whose deletion members were never set.
        ''' </summary>
        Private _team_created_at As String
        Private _team_created_by_id As String
        Private _team_updated_at As String
        Private _team_updated_by_id As String
        Private _team_deleted_at As String
        Private _team_deleted_by_id As String
        ''' <summary>
        ''' Created up front so the three statistics blocks always exist to be filled. Assigning
        ''' Nothing through the setter removes the whole block from the fill and from the output.
        ''' </summary>
        Private _Statistics As New TeamStatistics
        ''' <summary>
        ''' Starts empty rather than Nothing. A team with no players therefore exports an empty
        ''' roster instead of failing the walk or dropping the member.
        ''' </summary>
        Private _Players As New List(Of Player)

        ''' <summary>
        ''' A property declared without an access modifier is Public in VB. That is what places it
        ''' both in XmlSerializer's output and in FillEmpty's GetProperties scan, and narrowing its
        ''' access would take it out of both.
        ''' </summary>
        Property teamId() As String
            Get
                ' The getter returns the backing field unchanged. Before NullStringsToEmpty, an
                ' unassigned teamId reads as Nothing, and afterwards it reads as "".
                Return _teamId
            End Get
            Set(value As String)
                ' The setter stores the value as given, with no trimming or validation. Assigning
                ' Nothing after a fill makes the member Nothing again, and it drops out of the XML
                ' unless NullStringsToEmpty is called once more before serializing.
                _teamId = value
            End Set
        End Property
        ''' <summary>
        ''' XmlSerializer writes a non-collection property only if it has both a public getter and a
        ''' public setter. Removing this setter would drop the element, and the CanWrite test in
        ''' FillEmpty would also stop filling it.
        ''' </summary>
        Property teamName() As String
            Get
                Return _teamName
            End Get
            Set(value As String)
                _teamName = value
            End Set
        End Property
        Property teamCity() As String
            Get
                Return _teamCity
            End Get
            Set(value As String)
                _teamCity = value
            End Set
        End Property
        Property teamDisplayName() As String
            Get
                Return _teamDisplayName
            End Get
            Set(value As String)
                _teamDisplayName = value
            End Set
        End Property
        Property teamShortName() As String
            Get
                Return _teamShortName
            End Get
            Set(value As String)
                _teamShortName = value
            End Set
        End Property
        Property teamColor() As String
            Get
                Return _teamColor
            End Get
            Set(value As String)
                _teamColor = value
            End Set
        End Property
        ''' <summary>
        ''' teamLogoUrl_full stands apart from the sized logo members, and nothing derives the sized
        ''' URLs from it.
        ''' </summary>
        Property teamLogoUrl_full() As String
            Get
                Return _teamLogoUrl_full
            End Get
            Set(value As String)
                _teamLogoUrl_full = value
            End Set
        End Property
        Property teamLogoUrl_large() As String
            Get
                Return _teamLogoUrl_large
            End Get
            Set(value As String)
                _teamLogoUrl_large = value
            End Set
        End Property
        Property teamLogoUrl_medium() As String
            Get
                Return _teamLogoUrl_medium
            End Get
            Set(value As String)
                _teamLogoUrl_medium = value
            End Set
        End Property
        Property teamLogoUrl_small() As String
            Get
                Return _teamLogoUrl_small
            End Get
            Set(value As String)
                _teamLogoUrl_small = value
            End Set
        End Property
        ''' <summary>
        ''' Names with digit suffixes, such as teamLogoUrl_50, still begin with a letter. They are
        ''' therefore valid XML element names and are written unchanged.
        ''' </summary>
        Property teamLogoUrl_50() As String
            Get
                Return _teamLogoUrl_50
            End Get
            Set(value As String)
                _teamLogoUrl_50 = value
            End Set
        End Property
        Property teamLogoUrl_100() As String
            Get
                Return _teamLogoUrl_100
            End Get
            Set(value As String)
                _teamLogoUrl_100 = value
            End Set
        End Property
        Property teamLogoUrl_200() As String
            Get
                Return _teamLogoUrl_200
            End Get
            Set(value As String)
                _teamLogoUrl_200 = value
            End Set
        End Property
        ''' <summary>
        ''' teamPhotoUrl is stored separately from the seven logo members and, like them, is
        ''' exported as text without any check.
        ''' </summary>
        Property teamPhotoUrl() As String
            Get
                Return _teamPhotoUrl
            End Get
            Set(value As String)
                _teamPhotoUrl = value
            End Set
        End Property
        Property team_created_at() As String
            Get
                Return _team_created_at
            End Get
            Set(value As String)
                _team_created_at = value
            End Set
        End Property
        Property team_created_by_id() As String
            Get
                Return _team_created_by_id
            End Get
            Set(value As String)
                _team_created_by_id = value
            End Set
        End Property
        Property team_updated_at() As String
            Get
                Return _team_updated_at
            End Get
            Set(value As String)
                _team_updated_at = value
            End Set
        End Property
        Property team_updated_by_id() As String
            Get
                Return _team_updated_by_id
            End Get
            Set(value As String)
                _team_updated_by_id = value
            End Set
        End Property
        Property team_deleted_at() As String
            Get
                Return _team_deleted_at
            End Get
            Set(value As String)
                _team_deleted_at = value
            End Set
        End Property
        ''' <summary>
        ''' team_deleted_by_id is the last of the 20 Team text properties. Statistics and Players
        ''' below are the two members FillEmpty walks into instead of filling directly.
        ''' </summary>
        Property team_deleted_by_id() As String
            Get
                Return _team_deleted_by_id
            End Get
            Set(value As String)
                _team_deleted_by_id = value
            End Set
        End Property
        ''' <summary>
        ''' The property type is nested directly in Export_HockeyShift_xml, which is what lets
        ''' FillEmpty recurse into it. Moving TeamStatistics out of this class would stop that
        ''' recursion.
        ''' </summary>
        Property Statistics() As TeamStatistics
            Get
                ' The getter returns the stored TeamStatistics itself, not a copy, so changes made
                ' through the returned object land in this team's statistics. Until the setter is
                ' used, it is the instance created along with the Team.
                Return _Statistics
            End Get
            Set(value As TeamStatistics)
                ' Assigning another team's TeamStatistics makes both teams share one object. A
                ' later change through either team shows in both exports, and FillEmpty visits the
                ' object twice, changing nothing on the second pass.
                _Statistics = value
            End Set
        End Property
        ''' <summary>
        ''' FillEmpty reaches players only through this property. Its declared type has to stay
        ''' List(Of Player) for the players to be filled.
        ''' </summary>
        Property Players() As List(Of Player)
            Get
                ' The getter returns the live list, so players are added by calling Add on the
                ' result. XmlSerializer writes each entry as a Player element inside Players. An
                ' empty list still produces a Players element with no children.
                Return _Players
            End Get
            Set(value As List(Of Player))
                ' Assigning Nothing leaves FillEmpty no roster to walk and XmlSerializer no
                ' Players element. Assigning one list to both teams gives them the same roster
                ' object, so every player in it appears under both teams.
                _Players = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Groups three TeamStats, named RegularSeason, Playoffs and Exhibition. Each is created with
    ''' its owner and filled independently, so all three appear in the output even when a team has
    ''' no data for that kind of game.
    ''' </summary>
    <Serializable>
    Public Class TeamStatistics

        ''' <summary>
        ''' Each of the three holds its own instance. Assigning one TeamStats object to two of these
        ''' properties would make them share values.
        ''' </summary>
        Private _RegularSeason As New TeamStats
        ''' <summary>
        ''' Each slot is created together with its TeamStatistics, which is itself created with each
        ''' Team. A freshly constructed root therefore already holds six TeamStats, three per side,
        ''' before any data is assigned.
        ''' </summary>
        Private _Playoffs As New TeamStats
        Private _Exhibition As New TeamStats

        ''' <summary>
        ''' The property names become element names. Inside Statistics, the XML shows RegularSeason,
        ''' Playoffs and Exhibition elements, each carrying the 103 TeamStats elements once filled.
        ''' </summary>
        Property RegularSeason() As TeamStats
            Get
                ' The getter returns the held TeamStats itself, so values written through the
                ' result change this slot directly.
                Return _RegularSeason
            End Get
            Set(value As TeamStats)
                ' Any TeamStats is accepted here, including one whose game_type text names a
                ' different kind of game. Nothing checks that the slot and game_type agree.
                _RegularSeason = value
            End Set
        End Property
        Property Playoffs() As TeamStats
            Get
                Return _Playoffs
            End Get
            Set(value As TeamStats)
                ' Assigning Nothing removes only this slot from the fill and from the output.
                ' RegularSeason and Exhibition are still walked and written.
                _Playoffs = value
            End Set
        End Property
        Property Exhibition() As TeamStats
            Get
                Return _Exhibition
            End Get
            Set(value As TeamStats)
                ' The three setters are independent, so replacing Exhibition leaves the other two
                ' slots and their values untouched.
                _Exhibition = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' A flat set of 103 team statistics, all kept as text exactly as supplied, with no parsing or
    ''' range checks.
    ''' </summary>
    <Serializable>
    Public Class TeamStats

        ''' <summary>
        ''' team_id here is stored separately from Team.teamId. Nothing in this class keeps the two
        ''' in step.
        ''' </summary>
        Private _team_id As String
        Private _game_type As String
        Private _assists As String
        Private _assists_per_game_average As String
        Private _attendance As String
        Private _away_games_played As String
        Private _away_games_scheduled As String
        Private _away_record_overtime_losses As String
        Private _away_record_overtime_wins As String
        Private _away_record_regulation_losses As String
        Private _away_record_regulation_wins As String
        Private _away_record_shootout_losses As String
        Private _away_record_shootout_wins As String
        Private _away_record_ties As String
        Private _blocks As String
        Private _division_rank As String
        Private _division_record_overtime_losses As String
        Private _division_record_overtime_wins As String
        Private _division_record_regulation_losses As String
        Private _division_record_regulation_wins As String
        Private _division_record_shootout_losses As String
        Private _division_record_shootout_wins As String
        Private _division_record_ties As String
        Private _faceoff_losses As String
        Private _faceoff_wins As String
        Private _forfeits As String
        Private _games_behind As String
        Private _games_behind_league As String
        Private _games_played As String
        Private _games_scheduled As String
        Private _giveaways As String
        Private _goal_differential As String
        Private _goal_quotient As String
        Private _goals_against As String
        Private _goals_against_average As String
        Private _goals_for As String
        Private _goals_for_average As String
        Private _hits As String
        Private _home_games_played As String
        Private _home_games_scheduled As String
        Private _home_record_overtime_losses As String
        Private _home_record_overtime_wins As String
        Private _home_record_regulation_losses As String
        Private _home_record_regulation_wins As String
        Private _home_record_shootout_losses As String
        Private _home_record_shootout_wins As String
        Private _home_record_ties As String
        Private _last_n_overtime_losses As String
        Private _last_n_overtime_wins As String
        Private _last_n_regulation_losses As String
        Private _last_n_regulation_wins As String
        Private _last_n_shootout_losses As String
        Private _last_n_shootout_wins As String
        Private _last_n_ties As String
        Private _league_rank As String
        Private _losses As String
        Private _overtime_losses As String
        Private _overtime_shootout_losses As String
        Private _overtime_wins As String
        Private _penalty_kill_percentage As String
        Private _penalty_kills As String
        Private _penalty_minutes As String
        Private _penalty_time As String
        Private _penalty_time_per_game_average As String
        Private _points As String
        Private _power_play_goals As String
        Private _power_play_goals_against As String
        Private _power_play_percentage As String
        Private _power_plays As String
        Private _regulation_losses As String
        Private _regulation_overtime_wins As String
        Private _regulation_wins As String
        Private _scored_goals As String
        Private _scored_goals_against As String
        Private _scoring_percentage As String
        Private _shooting_percentage As String
        Private _shootout_losses As String
        Private _shootout_wins As String
        Private _short_handed As String
        Private _short_handed_goals As String
        Private _short_handed_goals_against As String
        Private _shot_differential As String
        Private _shots As String
        Private _shots_against As String
        Private _shots_against_average As String
        Private _shots_average As String
        Private _shots_blocked As String
        Private _shots_blocked_against As String
        Private _shots_for As String
        Private _shots_for_average As String
        Private _shots_missed As String
        Private _shots_missed_against As String
        Private _shots_saved As String
        Private _shots_saved_against As String
        Private _streak_count As String
        Private _streak_type As String
        Private _takeaways As String
        Private _tie_breaker_ratio As String
        Private _ties As String
        Private _win_percentage As String
        Private _wins As String
        Private _created_at As String
        Private _updated_at As String

        ''' <summary>
        ''' team_id is exported as text and is not compared with the owning Team's teamId or with
        ''' any player's playerTeamId.
        ''' </summary>
        Property team_id() As String
            Get
                Return _team_id
            End Get
            Set(value As String)
                _team_id = value
            End Set
        End Property
        ''' <summary>
        ''' game_type is free text that nothing in this class reads. Which slot a TeamStats fills is
        ''' set by the TeamStatistics property it is assigned to.
        ''' </summary>
        Property game_type() As String
            Get
                Return _game_type
            End Get
            Set(value As String)
                _game_type = value
            End Set
        End Property
        Property assists() As String
            Get
                Return _assists
            End Get
            Set(value As String)
                _assists = value
            End Set
        End Property
        ''' <summary>
        ''' Averages are stored, not computed. An assists value of "12" over a games_played of "6"
        ''' does not produce "2" here; the average exports as whatever was assigned, or as "" after
        ''' the fill.
        ''' </summary>
        Property assists_per_game_average() As String
            Get
                Return _assists_per_game_average
            End Get
            Set(value As String)
                _assists_per_game_average = value
            End Set
        End Property
        ''' <summary>
        ''' This attendance belongs to one statistics block. A team can therefore carry three
        ''' different attendance values, one each in RegularSeason, Playoffs and Exhibition.
        ''' </summary>
        Property attendance() As String
            Get
                Return _attendance
            End Get
            Set(value As String)
                _attendance = value
            End Set
        End Property
        ''' <summary>
        ''' Home and away counts are not summed into games_played. Home "3" and away "2" leave
        ''' games_played at its own value, which can still read "" after the fill.
        ''' </summary>
        Property away_games_played() As String
            Get
                Return _away_games_played
            End Get
            Set(value As String)
                _away_games_played = value
            End Set
        End Property
        Property away_games_scheduled() As String
            Get
                Return _away_games_scheduled
            End Get
            Set(value As String)
                _away_games_scheduled = value
            End Set
        End Property
        ''' <summary>
        ''' The away record is split into seven counts: overtime, regulation and shootout wins and
        ''' losses, plus ties. Each is its own element, and none is totalled into wins or losses.
        ''' </summary>
        Property away_record_overtime_losses() As String
            Get
                Return _away_record_overtime_losses
            End Get
            Set(value As String)
                _away_record_overtime_losses = value
            End Set
        End Property
        Property away_record_overtime_wins() As String
            Get
                Return _away_record_overtime_wins
            End Get
            Set(value As String)
                _away_record_overtime_wins = value
            End Set
        End Property
        Property away_record_regulation_losses() As String
            Get
                Return _away_record_regulation_losses
            End Get
            Set(value As String)
                _away_record_regulation_losses = value
            End Set
        End Property
        Property away_record_regulation_wins() As String
            Get
                Return _away_record_regulation_wins
            End Get
            Set(value As String)
                _away_record_regulation_wins = value
            End Set
        End Property
        Property away_record_shootout_losses() As String
            Get
                Return _away_record_shootout_losses
            End Get
            Set(value As String)
                _away_record_shootout_losses = value
            End Set
        End Property
        Property away_record_shootout_wins() As String
            Get
                Return _away_record_shootout_wins
            End Get
            Set(value As String)
                _away_record_shootout_wins = value
            End Set
        End Property
        Property away_record_ties() As String
            Get
                Return _away_record_ties
            End Get
            Set(value As String)
                _away_record_ties = value
            End Set
        End Property
        Property blocks() As String
            Get
                Return _blocks
            End Get
            Set(value As String)
                _blocks = value
            End Set
        End Property
        ''' <summary>
        ''' Ranks are text, so "1" and "01" stay distinct and are exported as given. Nothing here
        ''' orders or compares ranks.
        ''' </summary>
        Property division_rank() As String
            Get
                Return _division_rank
            End Get
            Set(value As String)
                _division_rank = value
            End Set
        End Property
        ''' <summary>
        ''' The division record uses the same seven-way split as the away and home records. No link
        ''' exists between the division counts and the overall wins or losses.
        ''' </summary>
        Property division_record_overtime_losses() As String
            Get
                Return _division_record_overtime_losses
            End Get
            Set(value As String)
                _division_record_overtime_losses = value
            End Set
        End Property
        Property division_record_overtime_wins() As String
            Get
                Return _division_record_overtime_wins
            End Get
            Set(value As String)
                _division_record_overtime_wins = value
            End Set
        End Property
        Property division_record_regulation_losses() As String
            Get
                Return _division_record_regulation_losses
            End Get
            Set(value As String)
                _division_record_regulation_losses = value
            End Set
        End Property
        Property division_record_regulation_wins() As String
            Get
                Return _division_record_regulation_wins
            End Get
            Set(value As String)
                _division_record_regulation_wins = value
            End Set
        End Property
        Property division_record_shootout_losses() As String
            Get
                Return _division_record_shootout_losses
            End Get
            Set(value As String)
                _division_record_shootout_losses = value
            End Set
        End Property
        Property division_record_shootout_wins() As String
            Get
                Return _division_record_shootout_wins
            End Get
            Set(value As String)
                _division_record_shootout_wins = value
            End Set
        End Property
        Property division_record_ties() As String
            Get
                Return _division_record_ties
            End Get
            Set(value As String)
                _division_record_ties = value
            End Set
        End Property
        ''' <summary>
        ''' Faceoff wins and losses are kept as two counts, with no percentage member in TeamStats.
        ''' Player, by contrast, stores a faceoff win percentage as its own value.
        ''' </summary>
        Property faceoff_losses() As String
            Get
                Return _faceoff_losses
            End Get
            Set(value As String)
                _faceoff_losses = value
            End Set
        End Property
        Property faceoff_wins() As String
            Get
                Return _faceoff_wins
            End Get
            Set(value As String)
                _faceoff_wins = value
            End Set
        End Property
        Property forfeits() As String
            Get
                Return _forfeits
            End Get
            Set(value As String)
                _forfeits = value
            End Set
        End Property
        ''' <summary>
        ''' games_behind and games_behind_league are separate text values. A fractional figure such
        ''' as "1.5" passes through without parsing or rounding.
        ''' </summary>
        Property games_behind() As String
            Get
                Return _games_behind
            End Get
            Set(value As String)
                _games_behind = value
            End Set
        End Property
        Property games_behind_league() As String
            Get
                Return _games_behind_league
            End Get
            Set(value As String)
                _games_behind_league = value
            End Set
        End Property
        Property games_played() As String
            Get
                Return _games_played
            End Get
            Set(value As String)
                _games_played = value
            End Set
        End Property
        Property games_scheduled() As String
            Get
                Return _games_scheduled
            End Get
            Set(value As String)
                _games_scheduled = value
            End Set
        End Property
        Property giveaways() As String
            Get
                Return _giveaways
            End Get
            Set(value As String)
                _giveaways = value
            End Set
        End Property
        ''' <summary>
        ''' This value is stored, not computed. With goals_for "10" and goals_against "7", it keeps
        ''' its assigned value rather than becoming "3".
        ''' </summary>
        Property goal_differential() As String
            Get
                Return _goal_differential
            End Get
            Set(value As String)
                _goal_differential = value
            End Set
        End Property
        ''' <summary>
        ''' goal_quotient is text, so no division takes place here. A goals_against of "0" causes no
        ''' error, because nothing divides by it.
        ''' </summary>
        Property goal_quotient() As String
            Get
                Return _goal_quotient
            End Get
            Set(value As String)
                _goal_quotient = value
            End Set
        End Property
        Property goals_against() As String
            Get
                Return _goals_against
            End Get
            Set(value As String)
                _goals_against = value
            End Set
        End Property
        Property goals_against_average() As String
            Get
                Return _goals_against_average
            End Get
            Set(value As String)
                _goals_against_average = value
            End Set
        End Property
        Property goals_for() As String
            Get
                Return _goals_for
            End Get
            Set(value As String)
                _goals_for = value
            End Set
        End Property
        Property goals_for_average() As String
            Get
                Return _goals_for_average
            End Get
            Set(value As String)
                _goals_for_average = value
            End Set
        End Property
        Property hits() As String
            Get
                Return _hits
            End Get
            Set(value As String)
                _hits = value
            End Set
        End Property
        Property home_games_played() As String
            Get
                Return _home_games_played
            End Get
            Set(value As String)
                _home_games_played = value
            End Set
        End Property
        Property home_games_scheduled() As String
            Get
                Return _home_games_scheduled
            End Get
            Set(value As String)
                _home_games_scheduled = value
            End Set
        End Property
        ''' <summary>
        ''' The home record mirrors the away record's seven counts. The two sets are filled and
        ''' exported independently.
        ''' </summary>
        Property home_record_overtime_losses() As String
            Get
                Return _home_record_overtime_losses
            End Get
            Set(value As String)
                _home_record_overtime_losses = value
            End Set
        End Property
        Property home_record_overtime_wins() As String
            Get
                Return _home_record_overtime_wins
            End Get
            Set(value As String)
                _home_record_overtime_wins = value
            End Set
        End Property
        Property home_record_regulation_losses() As String
            Get
                Return _home_record_regulation_losses
            End Get
            Set(value As String)
                _home_record_regulation_losses = value
            End Set
        End Property
        Property home_record_regulation_wins() As String
            Get
                Return _home_record_regulation_wins
            End Get
            Set(value As String)
                _home_record_regulation_wins = value
            End Set
        End Property
        Property home_record_shootout_losses() As String
            Get
                Return _home_record_shootout_losses
            End Get
            Set(value As String)
                _home_record_shootout_losses = value
            End Set
        End Property
        Property home_record_shootout_wins() As String
            Get
                Return _home_record_shootout_wins
            End Get
            Set(value As String)
                _home_record_shootout_wins = value
            End Set
        End Property
        Property home_record_ties() As String
            Get
                Return _home_record_ties
            End Get
            Set(value As String)
                _home_record_ties = value
            End Set
        End Property
        ''' <summary>
        ''' No member here records how many games the last_n_ counts cover. They are seven separate
        ''' text values, like the other record splits.
        ''' </summary>
        Property last_n_overtime_losses() As String
            Get
                Return _last_n_overtime_losses
            End Get
            Set(value As String)
                _last_n_overtime_losses = value
            End Set
        End Property
        Property last_n_overtime_wins() As String
            Get
                Return _last_n_overtime_wins
            End Get
            Set(value As String)
                _last_n_overtime_wins = value
            End Set
        End Property
        Property last_n_regulation_losses() As String
            Get
                Return _last_n_regulation_losses
            End Get
            Set(value As String)
                _last_n_regulation_losses = value
            End Set
        End Property
        Property last_n_regulation_wins() As String
            Get
                Return _last_n_regulation_wins
            End Get
            Set(value As String)
                _last_n_regulation_wins = value
            End Set
        End Property
        Property last_n_shootout_losses() As String
            Get
                Return _last_n_shootout_losses
            End Get
            Set(value As String)
                _last_n_shootout_losses = value
            End Set
        End Property
        Property last_n_shootout_wins() As String
            Get
                Return _last_n_shootout_wins
            End Get
            Set(value As String)
                _last_n_shootout_wins = value
            End Set
        End Property
        Property last_n_ties() As String
            Get
                Return _last_n_ties
            End Get
            Set(value As String)
                _last_n_ties = value
            End Set
        End Property
        Property league_rank() As String
            Get
                Return _league_rank
            End Get
            Set(value As String)
                _league_rank = value
            End Set
        End Property
        ''' <summary>
        ''' losses is a separate total and is not summed from regulation_losses, overtime_losses or
        ''' shootout_losses.
        ''' </summary>
        Property losses() As String
            Get
                Return _losses
            End Get
            Set(value As String)
                _losses = value
            End Set
        End Property
        Property overtime_losses() As String
            Get
                Return _overtime_losses
            End Get
            Set(value As String)
                _overtime_losses = value
            End Set
        End Property
        ''' <summary>
        ''' overtime_shootout_losses is its own member, distinct from overtime_losses and
        ''' shootout_losses. Nothing adds those two together to produce it.
        ''' </summary>
        Property overtime_shootout_losses() As String
            Get
                Return _overtime_shootout_losses
            End Get
            Set(value As String)
                _overtime_shootout_losses = value
            End Set
        End Property
        Property overtime_wins() As String
            Get
                Return _overtime_wins
            End Get
            Set(value As String)
                _overtime_wins = value
            End Set
        End Property
        ''' <summary>
        ''' Percentages are text, so a figure such as "0.85" or "85" is exported exactly as
        ''' assigned, with no scaling between the two forms.
        ''' </summary>
        Property penalty_kill_percentage() As String
            Get
                Return _penalty_kill_percentage
            End Get
            Set(value As String)
                _penalty_kill_percentage = value
            End Set
        End Property
        Property penalty_kills() As String
            Get
                Return _penalty_kills
            End Get
            Set(value As String)
                _penalty_kills = value
            End Set
        End Property
        Property penalty_minutes() As String
            Get
                Return _penalty_minutes
            End Get
            Set(value As String)
                _penalty_minutes = value
            End Set
        End Property
        ''' <summary>
        ''' penalty_time and penalty_minutes are independent, and neither is converted from the
        ''' other. Their units follow whatever the caller supplied.
        ''' </summary>
        Property penalty_time() As String
            Get
                Return _penalty_time
            End Get
            Set(value As String)
                _penalty_time = value
            End Set
        End Property
        Property penalty_time_per_game_average() As String
            Get
                Return _penalty_time_per_game_average
            End Get
            Set(value As String)
                _penalty_time_per_game_average = value
            End Set
        End Property
        ''' <summary>
        ''' points is stored as given and is not derived from wins, overtime_losses or any other
        ''' member.
        ''' </summary>
        Property points() As String
            Get
                Return _points
            End Get
            Set(value As String)
                _points = value
            End Set
        End Property
        Property power_play_goals() As String
            Get
                Return _power_play_goals
            End Get
            Set(value As String)
                _power_play_goals = value
            End Set
        End Property
        Property power_play_goals_against() As String
            Get
                Return _power_play_goals_against
            End Get
            Set(value As String)
                _power_play_goals_against = value
            End Set
        End Property
        Property power_play_percentage() As String
            Get
                Return _power_play_percentage
            End Get
            Set(value As String)
                _power_play_percentage = value
            End Set
        End Property
        Property power_plays() As String
            Get
                Return _power_plays
            End Get
            Set(value As String)
                _power_plays = value
            End Set
        End Property
        Property regulation_losses() As String
            Get
                Return _regulation_losses
            End Get
            Set(value As String)
                _regulation_losses = value
            End Set
        End Property
        ''' <summary>
        ''' regulation_overtime_wins is its own value, not the sum of regulation_wins and
        ''' overtime_wins. All three are filled and exported separately.
        ''' </summary>
        Property regulation_overtime_wins() As String
            Get
                Return _regulation_overtime_wins
            End Get
            Set(value As String)
                _regulation_overtime_wins = value
            End Set
        End Property
        Property regulation_wins() As String
            Get
                Return _regulation_wins
            End Get
            Set(value As String)
                _regulation_wins = value
            End Set
        End Property
        ''' <summary>
        ''' scored_goals and goals_for are stored separately. Assigning one leaves the other
        ''' unassigned, so the other exports as "" after the fill.
        ''' </summary>
        Property scored_goals() As String
            Get
                Return _scored_goals
            End Get
            Set(value As String)
                _scored_goals = value
            End Set
        End Property
        Property scored_goals_against() As String
            Get
                Return _scored_goals_against
            End Get
            Set(value As String)
                _scored_goals_against = value
            End Set
        End Property
        Property scoring_percentage() As String
            Get
                Return _scoring_percentage
            End Get
            Set(value As String)
                _scoring_percentage = value
            End Set
        End Property
        ''' <summary>
        ''' shooting_percentage and scoring_percentage are two independent text values, and neither
        ''' is computed from shots or goals.
        ''' </summary>
        Property shooting_percentage() As String
            Get
                Return _shooting_percentage
            End Get
            Set(value As String)
                _shooting_percentage = value
            End Set
        End Property
        Property shootout_losses() As String
            Get
                Return _shootout_losses
            End Get
            Set(value As String)
                _shootout_losses = value
            End Set
        End Property
        Property shootout_wins() As String
            Get
                Return _shootout_wins
            End Get
            Set(value As String)
                _shootout_wins = value
            End Set
        End Property
        Property short_handed() As String
            Get
                Return _short_handed
            End Get
            Set(value As String)
                _short_handed = value
            End Set
        End Property
        Property short_handed_goals() As String
            Get
                Return _short_handed_goals
            End Get
            Set(value As String)
                _short_handed_goals = value
            End Set
        End Property
        Property short_handed_goals_against() As String
            Get
                Return _short_handed_goals_against
            End Get
            Set(value As String)
                _short_handed_goals_against = value
            End Set
        End Property
        ''' <summary>
        ''' shot_differential is not computed from shots_for and shots_against. Its value is only
        ''' what was assigned.
        ''' </summary>
        Property shot_differential() As String
            Get
                Return _shot_differential
            End Get
            Set(value As String)
                _shot_differential = value
            End Set
        End Property
        ''' <summary>
        ''' shots, shots_for and shots_average are three separate members, and none of them is
        ''' filled from another.
        ''' </summary>
        Property shots() As String
            Get
                Return _shots
            End Get
            Set(value As String)
                _shots = value
            End Set
        End Property
        Property shots_against() As String
            Get
                Return _shots_against
            End Get
            Set(value As String)
                _shots_against = value
            End Set
        End Property
        Property shots_against_average() As String
            Get
                Return _shots_against_average
            End Get
            Set(value As String)
                _shots_against_average = value
            End Set
        End Property
        Property shots_average() As String
            Get
                Return _shots_average
            End Get
            Set(value As String)
                _shots_average = value
            End Set
        End Property
        Property shots_blocked() As String
            Get
                Return _shots_blocked
            End Get
            Set(value As String)
                _shots_blocked = value
            End Set
        End Property
        Property shots_blocked_against() As String
            Get
                Return _shots_blocked_against
            End Get
            Set(value As String)
                _shots_blocked_against = value
            End Set
        End Property
        Property shots_for() As String
            Get
                Return _shots_for
            End Get
            Set(value As String)
                _shots_for = value
            End Set
        End Property
        Property shots_for_average() As String
            Get
                Return _shots_for_average
            End Get
            Set(value As String)
                _shots_for_average = value
            End Set
        End Property
        Property shots_missed() As String
            Get
                Return _shots_missed
            End Get
            Set(value As String)
                _shots_missed = value
            End Set
        End Property
        Property shots_missed_against() As String
            Get
                Return _shots_missed_against
            End Get
            Set(value As String)
                _shots_missed_against = value
            End Set
        End Property
        ''' <summary>
        ''' shots_saved and shots_saved_against are separate counts. Nothing relates them to
        ''' shots_against or goals_against.
        ''' </summary>
        Property shots_saved() As String
            Get
                Return _shots_saved
            End Get
            Set(value As String)
                _shots_saved = value
            End Set
        End Property
        Property shots_saved_against() As String
            Get
                Return _shots_saved_against
            End Get
            Set(value As String)
                _shots_saved_against = value
            End Set
        End Property
        ''' <summary>
        ''' streak_count and streak_type are independent. After the fill, a count can sit next to an
        ''' empty type, or the reverse.
        ''' </summary>
        Property streak_count() As String
            Get
                Return _streak_count
            End Get
            Set(value As String)
                _streak_count = value
            End Set
        End Property
        Property streak_type() As String
            Get
                Return _streak_type
            End Get
            Set(value As String)
                _streak_type = value
            End Set
        End Property
        ''' <summary>
        ''' takeaways and giveaways are separate counts. Nothing nets one against the other.
        ''' </summary>
        Property takeaways() As String
            Get
                Return _takeaways
            End Get
            Set(value As String)
                _takeaways = value
            End Set
        End Property
        ''' <summary>
        ''' tie_breaker_ratio is text and no ratio is calculated here, so its format is whatever the
        ''' caller assigned.
        ''' </summary>
        Property tie_breaker_ratio() As String
            Get
                Return _tie_breaker_ratio
            End Get
            Set(value As String)
                _tie_breaker_ratio = value
            End Set
        End Property
        Property ties() As String
            Get
                Return _ties
            End Get
            Set(value As String)
                _ties = value
            End Set
        End Property
        ''' <summary>
        ''' win_percentage is not computed. Wins "3" and losses "1" leave it at its assigned value
        ''' rather than producing "0.75" or "75".
        ''' </summary>
        Property win_percentage() As String
            Get
                Return _win_percentage
            End Get
            Set(value As String)
                _win_percentage = value
            End Set
        End Property
        Property wins() As String
            Get
                Return _wins
            End Get
            Set(value As String)
                _wins = value
            End Set
        End Property
        ''' <summary>
        ''' created_at and updated_at are text timestamps for this statistics block, with no
        ''' parsing. They are separate from the Team audit members.
        ''' </summary>
        Property created_at() As String
            Get
                Return _created_at
            End Get
            Set(value As String)
                _created_at = value
            End Set
        End Property
        ''' <summary>
        ''' updated_at is the last of the 103 TeamStats properties. Like the rest, it is filled only
        ''' if it is Nothing when the walk reaches it.
        ''' </summary>
        Property updated_at() As String
            Get
                Return _updated_at
            End Get
            Set(value As String)
                _updated_at = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' One roster entry per person. It holds both a playerStats_ set and a goalieStats_ set, so the
    ''' same type serves skaters and goalies.
    ''' </summary>
    <Serializable>
    Public Class Player

        ''' <summary>
        ''' The class exposes playerId, rosterId, playerRecordId, personId and the two stats roster
        ''' ids as separate values. Nothing here checks that they agree with each other or with
        ''' playerTeamId.
        ''' </summary>
        Private _playerId As String
        ''' <summary>
        ''' playerName is separate from playerFirstname and playerLastname. No full name is built
        ''' from the two parts.
        ''' </summary>
        Private _playerName As String
        Private _playerFirstname As String
        Private _playerLastname As String
        ''' <summary>
        ''' The jersey is text, so "07" keeps its leading zero and is exported as "07".
        ''' </summary>
        Private _playerJersey As String
        Private _playerPosition As String
        Private _playerStatus As String
        ''' <summary>
        ''' playerIsSpare is a String, not a Boolean. An unset flag becomes "" when filled rather
        ''' than False, and text such as "1" or "true" passes through unchanged.
        ''' </summary>
        Private _playerIsSpare As String
        Private _rosterId As String
        Private _playerRecordId As String
        ''' <summary>
        ''' playerTeamId is not compared with the teamId of the Team whose Players list holds this
        ''' entry.
        ''' </summary>
        Private _playerTeamId As String
        Private _personId As String
        ''' <summary>
        ''' The six photo URLs are independent sizes. Each unassigned one becomes an empty element
        ''' after the fill.
        ''' </summary>
        Private _playerPhotoUrl_full As String
        Private _playerPhotoUrl_50 As String
        Private _playerPhotoUrl_95 As String
        Private _playerPhotoUrl_100 As String
        Private _playerPhotoUrl_140 As String
        Private _playerPhotoUrl_200 As String
        ''' <summary>
        ''' The audit members come in three groups, roster_, player_ and person_, each with a
        ''' created pair and an updated pair. Only the person_ group also has a deleted pair.
        ''' </summary>
        Private _roster_created_at As String
        Private _roster_created_by_id As String
        Private _roster_updated_at As String
        Private _roster_updated_by_id As String
        Private _player_created_at As String
        Private _player_created_by_id As String
        Private _player_updated_at As String
        Private _player_updated_by_id As String
        Private _person_created_at As String
        Private _person_created_by_id As String
        Private _person_updated_at As String
        Private _person_updated_by_id As String
        Private _person_deleted_at As String
        Private _person_deleted_by_id As String
        ''' <summary>
        ''' The roster id is stored again in each stats set, separately from rosterId, so it is
        ''' exported three times with no link between the copies.
        ''' </summary>
        Private _playerStats_roster_id As String
        Private _playerStats_goals As String
        Private _playerStats_assists As String
        Private _playerStats_points As String
        Private _playerStats_penalty_minutes As String
        Private _playerStats_penalty_time As String
        Private _playerStats_power_play_goals As String
        Private _playerStats_short_handed_goals As String
        Private _playerStats_game_winning_goals As String
        Private _playerStats_overtime_goals As String
        Private _playerStats_shootout_goals As String
        Private _playerStats_shootout_misses As String
        Private _playerStats_penalty_shot_goals As String
        Private _playerStats_penalty_shot_misses As String
        Private _playerStats_shots As String
        Private _playerStats_shots_on_goal As String
        Private _playerStats_shots_missed As String
        Private _playerStats_shots_blocked As String
        Private _playerStats_shots_saved As String
        Private _playerStats_scored_goals As String
        Private _playerStats_scoring_percentage As String
        Private _playerStats_faceoff_wins As String
        Private _playerStats_faceoff_losses As String
        Private _playerStats_faceoff_win_percentage As String
        Private _playerStats_plus_minus As String
        Private _playerStats_hits As String
        Private _playerStats_blocks As String
        Private _playerStats_giveaways As String
        Private _playerStats_takeaways As String
        Private _playerStats_time_played As String
        Private _playerStats_created_at As String
        Private _playerStats_updated_at As String
        ''' <summary>
        ''' The goalie set repeats several skater statistics under the goalieStats_ prefix. They are
        ''' separate storage and are not copied from the playerStats_ members.
        ''' </summary>
        Private _goalieStats_roster_id As String
        Private _goalieStats_decision As String
        Private _goalieStats_time_played As String
        Private _goalieStats_minutes_played As String
        Private _goalieStats_shots_against As String
        Private _goalieStats_goals_against As String
        Private _goalieStats_saves As String
        Private _goalieStats_save_percentage As String
        Private _goalieStats_shutout As String
        Private _goalieStats_penalty_shot_goals_against As String
        Private _goalieStats_penalty_shot_saves As String
        Private _goalieStats_shootout_goals_against As String
        Private _goalieStats_shootout_saves As String
        Private _goalieStats_scored_goals_against As String
        Private _goalieStats_goals As String
        Private _goalieStats_assists As String
        Private _goalieStats_penalty_minutes As String
        Private _goalieStats_penalty_time As String
        Private _goalieStats_shots As String
        Private _goalieStats_shots_on_goal As String
        Private _goalieStats_shots_missed As String
        Private _goalieStats_shots_blocked As String
        Private _goalieStats_shots_saved As String
        Private _goalieStats_scored_goals As String
        Private _goalieStats_created_at As String
        Private _goalieStats_updated_at As String

        ''' <summary>
        ''' With XmlSerializer, playerId is written as an attribute of the Player element, while
        ''' every other member becomes a child element. Once filled, an unset id is written as an
        ''' empty attribute instead of being left out.
        ''' </summary>
        <XmlAttribute()> _
        Property playerId() As String
            Get
                ' When XML is read back with XmlSerializer, a missing playerId attribute leaves
                ' this member Nothing, while an empty attribute gives "".
                Return _playerId
            End Get
            Set(value As String)
                ' Because this is an attribute value, the XML writer escapes the stored text when
                ' writing it. Characters such as quotes and ampersands therefore do not break the
                ' Player element.
                _playerId = value
            End Set
        End Property

        ''' <summary>
        ''' XmlSerializer writes each remaining Player property as a child element named exactly
        ''' like the property. After the fill, a Player carries 90 strings: playerId as the
        ''' attribute and 89 child elements.
        ''' </summary>
        Property playerName() As String
            Get
                Return _playerName
            End Get
            Set(value As String)
                _playerName = value
            End Set
        End Property
        Property playerFirstname() As String
            Get
                Return _playerFirstname
            End Get
            Set(value As String)
                _playerFirstname = value
            End Set
        End Property
        Property playerLastname() As String
            Get
                Return _playerLastname
            End Get
            Set(value As String)
                _playerLastname = value
            End Set
        End Property
        Property playerJersey() As String
            Get
                Return _playerJersey
            End Get
            Set(value As String)
                _playerJersey = value
            End Set
        End Property
        ''' <summary>
        ''' playerPosition is free text, and nothing here chooses between the playerStats_ and
        ''' goalieStats_ sets by position. Both sets are filled and exported for every player, so a
        ''' skater whose goalie set was never assigned still carries 26 empty goalieStats_ elements.
        ''' </summary>
        Property playerPosition() As String
            Get
                Return _playerPosition
            End Get
            Set(value As String)
                _playerPosition = value
            End Set
        End Property
        Property playerStatus() As String
            Get
                Return _playerStatus
            End Get
            Set(value As String)
                _playerStatus = value
            End Set
        End Property
        Property playerIsSpare() As String
            Get
                Return _playerIsSpare
            End Get
            Set(value As String)
                _playerIsSpare = value
            End Set
        End Property
        Property rosterId() As String
            Get
                Return _rosterId
            End Get
            Set(value As String)
                _rosterId = value
            End Set
        End Property
        Property playerRecordId() As String
            Get
                Return _playerRecordId
            End Get
            Set(value As String)
                _playerRecordId = value
            End Set
        End Property
        Property playerTeamId() As String
            Get
                Return _playerTeamId
            End Get
            Set(value As String)
                _playerTeamId = value
            End Set
        End Property
        Property personId() As String
            Get
                Return _personId
            End Get
            Set(value As String)
                _personId = value
            End Set
        End Property
        Property playerPhotoUrl_full() As String
            Get
                Return _playerPhotoUrl_full
            End Get
            Set(value As String)
                _playerPhotoUrl_full = value
            End Set
        End Property
        Property playerPhotoUrl_50() As String
            Get
                Return _playerPhotoUrl_50
            End Get
            Set(value As String)
                _playerPhotoUrl_50 = value
            End Set
        End Property
        Property playerPhotoUrl_95() As String
            Get
                Return _playerPhotoUrl_95
            End Get
            Set(value As String)
                _playerPhotoUrl_95 = value
            End Set
        End Property
        Property playerPhotoUrl_100() As String
            Get
                Return _playerPhotoUrl_100
            End Get
            Set(value As String)
                _playerPhotoUrl_100 = value
            End Set
        End Property
        Property playerPhotoUrl_140() As String
            Get
                Return _playerPhotoUrl_140
            End Get
            Set(value As String)
                _playerPhotoUrl_140 = value
            End Set
        End Property
        Property playerPhotoUrl_200() As String
            Get
                Return _playerPhotoUrl_200
            End Get
            Set(value As String)
                _playerPhotoUrl_200 = value
            End Set
        End Property
        ''' <summary>
        ''' roster_created_at is a text timestamp with no parsing. It is exported in whatever format
        ''' it was given.
        ''' </summary>
        Property roster_created_at() As String
            Get
                Return _roster_created_at
            End Get
            Set(value As String)
                _roster_created_at = value
            End Set
        End Property
        Property roster_created_by_id() As String
            Get
                Return _roster_created_by_id
            End Get
            Set(value As String)
                _roster_created_by_id = value
            End Set
        End Property
        Property roster_updated_at() As String
            Get
                Return _roster_updated_at
            End Get
            Set(value As String)
                _roster_updated_at = value
            End Set
        End Property
        Property roster_updated_by_id() As String
            Get
                Return _roster_updated_by_id
            End Get
            Set(value As String)
                _roster_updated_by_id = value
            End Set
        End Property
        Property player_created_at() As String
            Get
                Return _player_created_at
            End Get
            Set(value As String)
                _player_created_at = value
            End Set
        End Property
        Property player_created_by_id() As String
            Get
                Return _player_created_by_id
            End Get
            Set(value As String)
                _player_created_by_id = value
            End Set
        End Property
        Property player_updated_at() As String
            Get
                Return _player_updated_at
            End Get
            Set(value As String)
                _player_updated_at = value
            End Set
        End Property
        Property player_updated_by_id() As String
            Get
                Return _player_updated_by_id
            End Get
            Set(value As String)
                _player_updated_by_id = value
            End Set
        End Property
        Property person_created_at() As String
            Get
                Return _person_created_at
            End Get
            Set(value As String)
                _person_created_at = value
            End Set
        End Property
        Property person_created_by_id() As String
            Get
                Return _person_created_by_id
            End Get
            Set(value As String)
                _person_created_by_id = value
            End Set
        End Property
        Property person_updated_at() As String
            Get
                Return _person_updated_at
            End Get
            Set(value As String)
                _person_updated_at = value
            End Set
        End Property
        Property person_updated_by_id() As String
            Get
                Return _person_updated_by_id
            End Get
            Set(value As String)
                _person_updated_by_id = value
            End Set
        End Property
        ''' <summary>
        ''' Once filled, person_deleted_at and person_deleted_by_id are exported as empty elements
        ''' for an entry whose deletion members were never set.
        ''' </summary>
        Property person_deleted_at() As String
            Get
                Return _person_deleted_at
            End Get
            Set(value As String)
                _person_deleted_at = value
            End Set
        End Property
        Property person_deleted_by_id() As String
            Get
                Return _person_deleted_by_id
            End Get
            Set(value As String)
                _person_deleted_by_id = value
            End Set
        End Property
        Property playerStats_roster_id() As String
            Get
                Return _playerStats_roster_id
            End Get
            Set(value As String)
                _playerStats_roster_id = value
            End Set
        End Property
        Property playerStats_goals() As String
            Get
                Return _playerStats_goals
            End Get
            Set(value As String)
                _playerStats_goals = value
            End Set
        End Property
        Property playerStats_assists() As String
            Get
                Return _playerStats_assists
            End Get
            Set(value As String)
                _playerStats_assists = value
            End Set
        End Property
        ''' <summary>
        ''' playerStats_points is not computed. Goals "2" and assists "1" leave it at its assigned
        ''' value rather than "3".
        ''' </summary>
        Property playerStats_points() As String
            Get
                Return _playerStats_points
            End Get
            Set(value As String)
                _playerStats_points = value
            End Set
        End Property
        Property playerStats_penalty_minutes() As String
            Get
                Return _playerStats_penalty_minutes
            End Get
            Set(value As String)
                _playerStats_penalty_minutes = value
            End Set
        End Property
        ''' <summary>
        ''' playerStats_penalty_time and playerStats_penalty_minutes are independent, matching the
        ''' same pair in TeamStats. Neither is converted from the other.
        ''' </summary>
        Property playerStats_penalty_time() As String
            Get
                Return _playerStats_penalty_time
            End Get
            Set(value As String)
                _playerStats_penalty_time = value
            End Set
        End Property
        ''' <summary>
        ''' Power-play, short-handed, game-winning and overtime goals are separate counts. None is
        ''' added to or subtracted from playerStats_goals.
        ''' </summary>
        Property playerStats_power_play_goals() As String
            Get
                Return _playerStats_power_play_goals
            End Get
            Set(value As String)
                _playerStats_power_play_goals = value
            End Set
        End Property
        Property playerStats_short_handed_goals() As String
            Get
                Return _playerStats_short_handed_goals
            End Get
            Set(value As String)
                _playerStats_short_handed_goals = value
            End Set
        End Property
        Property playerStats_game_winning_goals() As String
            Get
                Return _playerStats_game_winning_goals
            End Get
            Set(value As String)
                _playerStats_game_winning_goals = value
            End Set
        End Property
        Property playerStats_overtime_goals() As String
            Get
                Return _playerStats_overtime_goals
            End Get
            Set(value As String)
                _playerStats_overtime_goals = value
            End Set
        End Property
        ''' <summary>
        ''' Shootout and penalty-shot goals and misses form four counts, each written as its own
        ''' element.
        ''' </summary>
        Property playerStats_shootout_goals() As String
            Get
                Return _playerStats_shootout_goals
            End Get
            Set(value As String)
                _playerStats_shootout_goals = value
            End Set
        End Property
        Property playerStats_shootout_misses() As String
            Get
                Return _playerStats_shootout_misses
            End Get
            Set(value As String)
                _playerStats_shootout_misses = value
            End Set
        End Property
        Property playerStats_penalty_shot_goals() As String
            Get
                Return _playerStats_penalty_shot_goals
            End Get
            Set(value As String)
                _playerStats_penalty_shot_goals = value
            End Set
        End Property
        Property playerStats_penalty_shot_misses() As String
            Get
                Return _playerStats_penalty_shot_misses
            End Get
            Set(value As String)
                _playerStats_penalty_shot_misses = value
            End Set
        End Property
        Property playerStats_shots() As String
            Get
                Return _playerStats_shots
            End Get
            Set(value As String)
                _playerStats_shots = value
            End Set
        End Property
        ''' <summary>
        ''' shots, shots_on_goal, shots_missed and shots_blocked are not reconciled. For example,
        ''' shots "5" with on goal "3" and missed "1" does not set shots_blocked to "1".
        ''' </summary>
        Property playerStats_shots_on_goal() As String
            Get
                Return _playerStats_shots_on_goal
            End Get
            Set(value As String)
                _playerStats_shots_on_goal = value
            End Set
        End Property
        Property playerStats_shots_missed() As String
            Get
                Return _playerStats_shots_missed
            End Get
            Set(value As String)
                _playerStats_shots_missed = value
            End Set
        End Property
        Property playerStats_shots_blocked() As String
            Get
                Return _playerStats_shots_blocked
            End Get
            Set(value As String)
                _playerStats_shots_blocked = value
            End Set
        End Property
        Property playerStats_shots_saved() As String
            Get
                Return _playerStats_shots_saved
            End Get
            Set(value As String)
                _playerStats_shots_saved = value
            End Set
        End Property
        Property playerStats_scored_goals() As String
            Get
                Return _playerStats_scored_goals
            End Get
            Set(value As String)
                _playerStats_scored_goals = value
            End Set
        End Property
        ''' <summary>
        ''' playerStats_scoring_percentage is text, stored as given rather than computed from goals
        ''' and shots.
        ''' </summary>
        Property playerStats_scoring_percentage() As String
            Get
                Return _playerStats_scoring_percentage
            End Get
            Set(value As String)
                _playerStats_scoring_percentage = value
            End Set
        End Property
        Property playerStats_faceoff_wins() As String
            Get
                Return _playerStats_faceoff_wins
            End Get
            Set(value As String)
                _playerStats_faceoff_wins = value
            End Set
        End Property
        Property playerStats_faceoff_losses() As String
            Get
                Return _playerStats_faceoff_losses
            End Get
            Set(value As String)
                _playerStats_faceoff_losses = value
            End Set
        End Property
        ''' <summary>
        ''' This value is not computed from the two faceoff counts. Wins "6" and losses "4" leave it
        ''' at its assigned value rather than "60" or "0.6".
        ''' </summary>
        Property playerStats_faceoff_win_percentage() As String
            Get
                Return _playerStats_faceoff_win_percentage
            End Get
            Set(value As String)
                _playerStats_faceoff_win_percentage = value
            End Set
        End Property
        ''' <summary>
        ''' Being text, plus_minus keeps its sign exactly as supplied, so "-2" and "+2" are exported
        ''' as written.
        ''' </summary>
        Property playerStats_plus_minus() As String
            Get
                Return _playerStats_plus_minus
            End Get
            Set(value As String)
                _playerStats_plus_minus = value
            End Set
        End Property
        ''' <summary>
        ''' playerStats_hits and playerStats_blocks are independent counts. They are not summed into
        ''' the team's hits or blocks in TeamStats.
        ''' </summary>
        Property playerStats_hits() As String
            Get
                Return _playerStats_hits
            End Get
            Set(value As String)
                _playerStats_hits = value
            End Set
        End Property
        Property playerStats_blocks() As String
            Get
                Return _playerStats_blocks
            End Get
            Set(value As String)
                _playerStats_blocks = value
            End Set
        End Property
        Property playerStats_giveaways() As String
            Get
                Return _playerStats_giveaways
            End Get
            Set(value As String)
                _playerStats_giveaways = value
            End Set
        End Property
        Property playerStats_takeaways() As String
            Get
                Return _playerStats_takeaways
            End Get
            Set(value As String)
                _playerStats_takeaways = value
            End Set
        End Property
        ''' <summary>
        ''' playerStats_time_played is text, so a clock-style value and a count of seconds both pass
        ''' through without conversion.
        ''' </summary>
        Property playerStats_time_played() As String
            Get
                Return _playerStats_time_played
            End Get
            Set(value As String)
                _playerStats_time_played = value
            End Set
        End Property
        Property playerStats_created_at() As String
            Get
                Return _playerStats_created_at
            End Get
            Set(value As String)
                _playerStats_created_at = value
            End Set
        End Property
        Property playerStats_updated_at() As String
            Get
                Return _playerStats_updated_at
            End Get
            Set(value As String)
                _playerStats_updated_at = value
            End Set
        End Property
        Property goalieStats_roster_id() As String
            Get
                Return _goalieStats_roster_id
            End Get
            Set(value As String)
                _goalieStats_roster_id = value
            End Set
        End Property
        ''' <summary>
        ''' goalieStats_decision is free text, and nothing here limits it to a set of values.
        ''' </summary>
        Property goalieStats_decision() As String
            Get
                Return _goalieStats_decision
            End Get
            Set(value As String)
                _goalieStats_decision = value
            End Set
        End Property
        Property goalieStats_time_played() As String
            Get
                Return _goalieStats_time_played
            End Get
            Set(value As String)
                _goalieStats_time_played = value
            End Set
        End Property
        ''' <summary>
        ''' goalieStats_minutes_played and goalieStats_time_played are separate members, and neither
        ''' is derived from the other.
        ''' </summary>
        Property goalieStats_minutes_played() As String
            Get
                Return _goalieStats_minutes_played
            End Get
            Set(value As String)
                _goalieStats_minutes_played = value
            End Set
        End Property
        Property goalieStats_shots_against() As String
            Get
                Return _goalieStats_shots_against
            End Get
            Set(value As String)
                _goalieStats_shots_against = value
            End Set
        End Property
        Property goalieStats_goals_against() As String
            Get
                Return _goalieStats_goals_against
            End Get
            Set(value As String)
                _goalieStats_goals_against = value
            End Set
        End Property
        ''' <summary>
        ''' Saves are stored, not computed. Shots_against "30" and goals_against "2" leave
        ''' goalieStats_saves at its assigned value rather than "28".
        ''' </summary>
        Property goalieStats_saves() As String
            Get
                Return _goalieStats_saves
            End Get
            Set(value As String)
                _goalieStats_saves = value
            End Set
        End Property
        ''' <summary>
        ''' goalieStats_save_percentage is stored as text and is not computed from saves and
        ''' shots_against. Its scale and decimals are whatever was assigned.
        ''' </summary>
        Property goalieStats_save_percentage() As String
            Get
                Return _goalieStats_save_percentage
            End Get
            Set(value As String)
                _goalieStats_save_percentage = value
            End Set
        End Property
        ''' <summary>
        ''' goalieStats_shutout is a String, not a Boolean, so an unset value is filled with ""
        ''' rather than False.
        ''' </summary>
        Property goalieStats_shutout() As String
            Get
                Return _goalieStats_shutout
            End Get
            Set(value As String)
                _goalieStats_shutout = value
            End Set
        End Property
        ''' <summary>
        ''' Penalty-shot and shootout goals against and saves form four separate counts, each
        ''' exported as its own element.
        ''' </summary>
        Property goalieStats_penalty_shot_goals_against() As String
            Get
                Return _goalieStats_penalty_shot_goals_against
            End Get
            Set(value As String)
                _goalieStats_penalty_shot_goals_against = value
            End Set
        End Property
        Property goalieStats_penalty_shot_saves() As String
            Get
                Return _goalieStats_penalty_shot_saves
            End Get
            Set(value As String)
                _goalieStats_penalty_shot_saves = value
            End Set
        End Property
        Property goalieStats_shootout_goals_against() As String
            Get
                Return _goalieStats_shootout_goals_against
            End Get
            Set(value As String)
                _goalieStats_shootout_goals_against = value
            End Set
        End Property
        Property goalieStats_shootout_saves() As String
            Get
                Return _goalieStats_shootout_saves
            End Get
            Set(value As String)
                _goalieStats_shootout_saves = value
            End Set
        End Property
        Property goalieStats_scored_goals_against() As String
            Get
                Return _goalieStats_scored_goals_against
            End Get
            Set(value As String)
                _goalieStats_scored_goals_against = value
            End Set
        End Property
        Property goalieStats_goals() As String
            Get
                Return _goalieStats_goals
            End Get
            Set(value As String)
                _goalieStats_goals = value
            End Set
        End Property
        Property goalieStats_assists() As String
            Get
                Return _goalieStats_assists
            End Get
            Set(value As String)
                _goalieStats_assists = value
            End Set
        End Property
        Property goalieStats_penalty_minutes() As String
            Get
                Return _goalieStats_penalty_minutes
            End Get
            Set(value As String)
                _goalieStats_penalty_minutes = value
            End Set
        End Property
        Property goalieStats_penalty_time() As String
            Get
                Return _goalieStats_penalty_time
            End Get
            Set(value As String)
                _goalieStats_penalty_time = value
            End Set
        End Property
        ''' <summary>
        ''' goalieStats_shots and goalieStats_shots_against are different members. One does not
        ''' stand in for the other when only one is assigned.
        ''' </summary>
        Property goalieStats_shots() As String
            Get
                Return _goalieStats_shots
            End Get
            Set(value As String)
                _goalieStats_shots = value
            End Set
        End Property
        Property goalieStats_shots_on_goal() As String
            Get
                Return _goalieStats_shots_on_goal
            End Get
            Set(value As String)
                _goalieStats_shots_on_goal = value
            End Set
        End Property
        Property goalieStats_shots_missed() As String
            Get
                Return _goalieStats_shots_missed
            End Get
            Set(value As String)
                _goalieStats_shots_missed = value
            End Set
        End Property
        Property goalieStats_shots_blocked() As String
            Get
                Return _goalieStats_shots_blocked
            End Get
            Set(value As String)
                _goalieStats_shots_blocked = value
            End Set
        End Property
        Property goalieStats_shots_saved() As String
            Get
                Return _goalieStats_shots_saved
            End Get
            Set(value As String)
                _goalieStats_shots_saved = value
            End Set
        End Property
        Property goalieStats_scored_goals() As String
            Get
                Return _goalieStats_scored_goals
            End Get
            Set(value As String)
                _goalieStats_scored_goals = value
            End Set
        End Property
        Property goalieStats_created_at() As String
            Get
                Return _goalieStats_created_at
            End Get
            Set(value As String)
                _goalieStats_created_at = value
            End Set
        End Property
        ''' <summary>
        ''' goalieStats_updated_at is the last of the 90 Player strings. After the fill, it exports
        ''' as an empty element if it was never assigned.
        ''' </summary>
        Property goalieStats_updated_at() As String
            Get
                Return _goalieStats_updated_at
            End Get
            Set(value As String)
                _goalieStats_updated_at = value
            End Set
        End Property

    End Class

End Class
