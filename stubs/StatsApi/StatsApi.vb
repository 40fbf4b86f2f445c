' Stand-in for the stats service, for running and testing the program on a machine that cannot
' reach the real one. Not part of the program. Written from this repository's callers: the routes
' clsHockeyShiftAPI calls and the JSON shapes the cls*_HockeyShift classes read.
'
' Usage: StatsApi.exe PORT [DATA_FILE]   (listens on http://127.0.0.1:PORT/)
' The data file (data.json beside this file by default) is read again on every request, so an
' edit, such as a score, shows in the next answer. Tickets live as long as this process.
Imports System.IO
Imports System.Net
Imports System.Text
Imports Newtonsoft.Json.Linq

Module StatsApi
    Private ReadOnly Tickets As New HashSet(Of String)
    Private DataFile As String

    Sub Main(ByVal args As String())
        Dim iPort As Integer = If(args.Length > 0, CInt(args(0)), 8089)
        DataFile = If(args.Length > 1, args(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "data.json"))

        Dim Listener As New HttpListener()
        Listener.Prefixes.Add("http://127.0.0.1:" & iPort & "/")
        Listener.Start()
        Console.WriteLine("Stats API stand-in on http://127.0.0.1:" & iPort & "/ with data " & Path.GetFullPath(DataFile))

        Do
            Dim Context As HttpListenerContext = Listener.GetContext()
            Dim iStatus As Integer = 200
            Dim Body As JObject
            Try
                Body = Answer(Context.Request, iStatus)
            Catch ex As Exception
                iStatus = 500
                Body = ErrorBody("server_error", ex.Message)
            End Try
            Dim Bytes As Byte() = Encoding.UTF8.GetBytes(Body.ToString(Newtonsoft.Json.Formatting.None))
            Context.Response.StatusCode = iStatus
            Context.Response.ContentType = "application/json"
            Context.Response.ContentLength64 = Bytes.Length
            Context.Response.OutputStream.Write(Bytes, 0, Bytes.Length)
            Context.Response.Close()
        Loop
    End Sub

    Private Function ErrorBody(ByVal sCode As String, ByVal sMessage As String) As JObject
        Return New JObject(New JProperty("error", New JObject(New JProperty("code", sCode), New JProperty("message", sMessage))))
    End Function

    ' The records of one list in the data whose field equals the given id.
    Private Function Matching(ByVal Data As JObject, ByVal sList As String, ByVal sField As String, ByVal sId As String) As JArray
        Return New JArray(Data(sList).Where(Function(x) CStr(x(sField)) = sId))
    End Function

    Private Function Answer(ByVal Request As HttpListenerRequest, ByRef iStatus As Integer) As JObject
        ' Dates stay as the text in the file rather than being read as DateTime and rewritten.
        Dim Data As JObject = JObject.Load(New Newtonsoft.Json.JsonTextReader(New StringReader(File.ReadAllText(DataFile))) With {.DateParseHandling = Newtonsoft.Json.DateParseHandling.None})
        Dim Parts As String() = Request.Url.AbsolutePath.Trim("/"c).Split("/"c)

        If Parts(0) = "login" Then
            Dim sKey As String = Request.QueryString("key")
            If String.IsNullOrEmpty(sKey) OrElse Not Data("api_keys").Any(Function(k) CStr(k) = sKey) Then
                iStatus = 401
                Return ErrorBody("invalid_key", "The API key is missing or unknown")
            End If
            Dim sTicket As String = Guid.NewGuid().ToString("N")
            Tickets.Add(sTicket)
            Return New JObject(New JProperty("ticket", New JObject(New JProperty("hash", sTicket))))
        End If

        ' Every other route needs a ticket this process issued: Authorization: ticket="hash"
        Dim sAuth As String = If(Request.Headers("Authorization"), "")
        Dim sHeldTicket As String = If(sAuth.StartsWith("ticket="), sAuth.Substring(7).Trim(""""c), "")
        If Not Tickets.Contains(sHeldTicket) Then
            iStatus = 401
            Return ErrorBody("invalid_ticket", "The ticket is missing, unknown or expired")
        End If

        Dim Result As JObject = Nothing
        If Parts.Length = 1 AndAlso Parts(0) = "leagues" Then
            Result = New JObject(New JProperty("leagues", Data("leagues")))
        ElseIf Parts.Length = 3 Then
            Dim sId As String = Parts(1)
            Select Case Parts(0) & "/" & Parts(2)
                Case "league/seasons"
                    If Matching(Data, "leagues", "id", sId).Count > 0 Then
                        Result = New JObject(New JProperty("seasons", Matching(Data, "seasons", "league_id", sId)))
                    End If
                Case "season/divisions"
                    If Matching(Data, "seasons", "id", sId).Count > 0 Then
                        Result = New JObject(New JProperty("divisions", Matching(Data, "divisions", "season_id", sId)))
                    End If
                Case "division/games"
                    If Matching(Data, "divisions", "id", sId).Count > 0 Then Result = DivisionGames(Data, sId)
                Case "game/summary"
                    Dim Games As JArray = Matching(Data, "games", "id", sId)
                    If Games.Count > 0 Then Result = GameSummary(Data, CType(Games(0), JObject))
            End Select
        End If

        If Result Is Nothing Then
            iStatus = 404
            Return ErrorBody("not_found", "No such resource: " & Request.Url.AbsolutePath)
        End If
        Result("ticket") = New JObject(New JProperty("hash", sHeldTicket))
        Return Result
    End Function

    ' The division's games without their summary part, and the teams they name under references.
    Private Function DivisionGames(ByVal Data As JObject, ByVal sDivisionId As String) As JObject
        Dim Games As New JArray()
        Dim TeamIds As New HashSet(Of String)
        For Each Game As JObject In Matching(Data, "games", "division_id", sDivisionId)
            Game.Remove("summary")
            Games.Add(Game)
            TeamIds.Add(CStr(Game("home_team_id")))
            TeamIds.Add(CStr(Game("away_team_id")))
        Next
        Dim Teams As New JArray(Data("teams").Where(Function(t) TeamIds.Contains(CStr(t("id")))))
        Return New JObject(New JProperty("games", Games),
                           New JProperty("references", New JObject(New JProperty("team", Teams))))
    End Function

    ' A started game's summary: the game's own fields and summary part, with both teams filled in.
    ' A game that has not started has no summary yet and gets an error object instead.
    Private Function GameSummary(ByVal Data As JObject, ByVal Game As JObject) As JObject
        If String.Equals(CStr(Game("status")), "Not Started", StringComparison.OrdinalIgnoreCase) Then
            Return ErrorBody("game_not_started", "Game " & CStr(Game("id")) & " has not started")
        End If
        Dim Summary As New JObject()
        For Each sField As String In {"id", "datetime", "time_zone_abbr", "type", "status", "stats"}
            Summary(sField) = Game(sField)
        Next
        If Game("summary") IsNot Nothing Then Summary.Merge(Game("summary"))
        Summary("home_team") = Matching(Data, "teams", "id", CStr(Game("home_team_id"))).FirstOrDefault()
        Summary("away_team") = Matching(Data, "teams", "id", CStr(Game("away_team_id"))).FirstOrDefault()
        Return New JObject(New JProperty("summary", Summary))
    End Function
End Module
