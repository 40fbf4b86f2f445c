' Wraps a JSON-over-HTTPS statistics service that uses a login ticket. Login trades ApiKey for a
' ticket hash, and GetJSON sends authorized GET requests for a route, logging in again once if the
' ticket is rejected. The Get* helpers build escaped routes on top of GetJSON. Every request goes
' through DoRequest, which leaves the outcome in LastError, LastErrorCode and LastHttpStatus for
' the caller to read after a False return. Ticket and TicketObtained persist between calls, so one
' ticket is reused until the server answers 401.
Imports System.IO
Imports System.Net
Imports System.Text
Imports Newtonsoft.Json.Linq

Public Class clsHockeyShiftAPI
    ' HOCKEYSHIFT_API_URL, when set, points the client at another server (such as a local stand-in).
    Public Shared ReadOnly BASE_URL As String = If(Environment.GetEnvironmentVariable("HOCKEYSHIFT_API_URL"), "https://stats.api.digitalshift.ca")

    Public Property ApiKey As String = ""
    Public Property Ticket As String = ""
    ''' <summary>
    ''' Set to local time by a successful Login and cleared along with Ticket. A Ticket assigned
    ''' from outside without this value shows as saved in TicketStatusText.
    ''' </summary>
    Public Property TicketObtained As DateTime?
    ''' <summary>
    ''' Only written on failure and never cleared on success, so it is meaningful only right after a
    ''' call returns False.
    ''' </summary>
    Public Property LastError As String = ""
    Public Property LastErrorCode As String = ""
    Public Property LastHttpStatus As Integer = 0

    Public Property RequestTimeoutMs As Integer = 60000

    Public Event LogMessage(ByVal sMSG As String, ByVal bError As Boolean)

    Public Function TicketStatusText() As String
        If String.IsNullOrEmpty(Ticket) Then
            Return "No ticket"
        End If
        If TicketObtained.HasValue Then
            Return "Ticket OK, obtained " & TicketObtained.Value.ToString("yyyy-MM-dd HH:mm")
        End If
        Return "Ticket present (saved)"
    End Function

    ''' <summary>
    ''' Assigns the process-wide ServicePointManager setting, so it affects every HttpWebRequest in
    ''' the application, and it is reapplied before each request.
    ''' </summary>
    Private Sub SetupTLS()
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
    End Sub

    ' -----------------------------------------------------------------------
    ' Low level request using Newtonsoft.Json for JSON handling.
    ' Fills iStatus + sResponse, and reports failure state as its boolean
    ' return value. The HTTP status is returned separately for 401 retry
    ' logic.
    ' -----------------------------------------------------------------------
    Private Function DoRequest(ByVal sURL As String, ByVal bUseTicket As Boolean, ByRef iStatus As Integer, ByRef sResponse As String) As Boolean
        ' Outputs, code and status are reset up front so no failure path leaves values from an
        ' earlier call. LastError is not reset here.
        iStatus = 0
        sResponse = ""
        LastErrorCode = ""
        LastHttpStatus = 0

        Try
            SetupTLS()

            Dim Request As HttpWebRequest = WebRequest.Create(sURL)
            Request.Method = "GET"
            Request.Accept = "application/json"
            Request.Timeout = RequestTimeoutMs
            Request.ReadWriteTimeout = RequestTimeoutMs
            Request.AutomaticDecompression = DecompressionMethods.GZip Or DecompressionMethods.Deflate

            ' The header value has the form ticket="<hash>". Login passes False because it has no
            ' ticket yet.
            If bUseTicket AndAlso Not String.IsNullOrEmpty(Ticket) Then
                Request.Headers.Add("Authorization", "ticket=""" & Ticket & """")
            End If

            Dim Response As HttpWebResponse = Nothing
            Try
                ' HttpWebRequest throws WebException for 4xx and 5xx answers. The catch keeps the
                ' attached response so its status and JSON error body are still read below. Only
                ' failures with no response at all, such as timeouts, return early, leaving
                ' iStatus and LastHttpStatus at 0.
                Response = Request.GetResponse()
            Catch WebEx As WebException
                If WebEx.Response IsNot Nothing Then
                    Response = WebEx.Response
                Else
                    LastError = WebEx.Message
                    Return False
                End If
            End Try

            iStatus = Response.StatusCode
            LastHttpStatus = iStatus

            Using ReadStreamResponse As New StreamReader(Response.GetResponseStream(), Encoding.UTF8)
                sResponse = ReadStreamResponse.ReadToEnd()
            End Using

            Dim sStatusDesc As String = Response.StatusDescription
            Response.Close()

            ' Any 2xx counts as success, and the body is passed back untouched.
            If iStatus >= 200 AndAlso iStatus < 300 Then
                Return True
            End If

            ' For a 404 with description Not Found and body {"error":{"code":"c","message":"m"}},
            ' LastError becomes "HTTP 404 Not Found - c: m" and LastErrorCode becomes "c". A body
            ' without an error object leaves just "HTTP 404 Not Found".
            LastError = "HTTP " & iStatus.ToString() & " " & sStatusDesc
            Dim ServerErrorCode As String = ""
            Dim ServerErrorMessage As String = ""
            If ParseError(sResponse, ServerErrorCode, ServerErrorMessage) Then
                LastErrorCode = ServerErrorCode
                LastError &= " - " & ServerErrorCode
                If Not String.IsNullOrEmpty(ServerErrorMessage) Then
                    LastError &= ": " & ServerErrorMessage
                End If
            End If
            Return False
        Catch Ex As Exception
            If Ex.Message IsNot Nothing Then
                LastError = Ex.Message
            Else
                LastError = "Unknown request error"
            End If
            Return False
        End Try
    End Function

    ' Pulls the error object out of a response JSON document. Uses JObject
    ' indexing rather than throwing on missing properties.
    Public Shared Function ParseError(ByVal sJSON As String, ByRef sCode As String, ByRef sMessage As String) As Boolean
        ' Returns True for any JSON object with an object-valued "error", even if code or message
        ' is absent; those then come back as Nothing. Invalid JSON, a top-level array or a
        ' non-object "error" give False without throwing.
        sCode = ""
        sMessage = ""
        If String.IsNullOrEmpty(sJSON) Then
            Return False
        End If
        Try
            Dim Parsed As JObject = JObject.Parse(sJSON)
            Dim Err As JObject = TryCast(Parsed("error"), JObject)
            If Err Is Nothing Then
                Return False
            End If
            sCode = Err.Value(Of String)("code")
            sMessage = Err.Value(Of String)("message")
            Return True
        Catch Ex As Exception
            Return False
        End Try
    End Function

    Public Function Login() As Boolean
        ' The old ticket is dropped first, so after a failed login no ticket remains and the next
        ' GetJSON tries to log in again.
        Ticket = ""
        TicketObtained = Nothing

        If String.IsNullOrEmpty(ApiKey) Then
            LastError = "API Key not set"
            RaiseEvent LogMessage("Login failed: " & LastError, True)
            Return False
        End If

        Dim iStatus As Integer = 0
        Dim sResponse As String = ""
        RaiseEvent LogMessage("Login to " & BASE_URL & "/login", False)
        If Not DoRequest(BASE_URL & "/login?key=" & Uri.EscapeDataString(ApiKey.Trim()), False, iStatus, sResponse) Then
            ' 401 and 403 are taken as a bad key, and a hint is put in front of the HTTP error
            ' text.
            If iStatus = 401 OrElse iStatus = 403 Then
                LastError = "Login failed (" & iStatus.ToString() & ") - check the API Key. " & LastError
            End If
            RaiseEvent LogMessage("Login failed: " & LastError, True)
            Return False
        End If

        Try
            ' Expects a body like {"ticket":{"hash":"..."}}. A missing or non-object ticket, or an
            ' empty hash, falls through to the error after the Try block.
            Dim Parsed As JObject = JObject.Parse(sResponse)
            Dim TicketObj As JObject = TryCast(Parsed("ticket"), JObject)
            If TicketObj IsNot Nothing Then
                Dim sHash As String = TicketObj.Value(Of String)("hash")
                If Not String.IsNullOrEmpty(sHash) Then
                    Ticket = sHash
                    TicketObtained = DateTime.Now
                    RaiseEvent LogMessage("Login OK. " & TicketStatusText(), False)
                    Return True
                End If
            End If
        Catch Ex As Exception
            LastError = "Could not parse login response: " & Ex.Message
            RaiseEvent LogMessage(LastError, True)
            Return False
        End Try

        LastError = "Login response did not contain ticket.hash"
        RaiseEvent LogMessage(LastError, True)
        Return False
    End Function

    ''' <summary>
    ''' sRoute is appended to BASE_URL unchanged, so it must start with a slash and carry its own
    ''' escaping.
    ''' </summary>
    Public Function GetJSON(ByVal sRoute As String, ByRef sJSON As String) As Boolean
        sJSON = ""

        ' Login happens lazily on first use. If it fails, LastError holds Login's message.
        If String.IsNullOrEmpty(Ticket) AndAlso Not Login() Then
            Return False
        End If

        Dim sURL As String = BASE_URL & sRoute

        Dim iStatus As Integer = 0
        Dim sResponse As String = ""
        If DoRequest(sURL, True, iStatus, sResponse) Then
            sJSON = sResponse
            Return True
        End If

        ' Only 401 triggers a new login and one repeat of the same URL. 403 and other statuses
        ' fail at once, and a second 401 returns False.
        If iStatus = 401 Then
            RaiseEvent LogMessage("Ticket rejected (" & LastError & ") - logging in again", False)
            If Login() AndAlso DoRequest(sURL, True, iStatus, sResponse) Then
                sJSON = sResponse
                Return True
            End If
        End If

        Return False
    End Function

    Public Function GetLeagues(ByRef sJSON As String) As Boolean
        Return GetJSON("/leagues", sJSON)
    End Function

    Public Function GetSeasons(ByVal sLeagueId As String, ByRef sJSON As String) As Boolean
        ' Each ID helper rejects an empty ID without a request or LogMessage event, then trims and
        ' escapes it, so " 12 " gives /league/12/seasons.
        If String.IsNullOrEmpty(sLeagueId) Then
            LastError = "League ID not set"
            Return False
        End If
        Return GetJSON("/league/" & Uri.EscapeDataString(sLeagueId.Trim()) & "/seasons", sJSON)
    End Function

    Public Function GetDivisions(ByVal sSeasonId As String, ByRef sJSON As String) As Boolean
        If String.IsNullOrEmpty(sSeasonId) Then
            LastError = "Season ID not set"
            Return False
        End If
        Return GetJSON("/season/" & Uri.EscapeDataString(sSeasonId.Trim()) & "/divisions", sJSON)
    End Function

    Public Function GetDivisionGames(ByVal sDivisionId As String, ByRef sJSON As String) As Boolean
        If String.IsNullOrEmpty(sDivisionId) Then
            LastError = "Division ID not set"
            Return False
        End If
        Return GetJSON("/division/" & Uri.EscapeDataString(sDivisionId.Trim()) & "/games", sJSON)
    End Function

    Public Function GetGameSummary(ByVal sGameId As String, ByRef sJSON As String) As Boolean
        If String.IsNullOrEmpty(sGameId) Then
            LastError = "Game ID not set"
            Return False
        End If
        Return GetJSON("/game/" & Uri.EscapeDataString(sGameId.Trim()) & "/summary", sJSON)
    End Function
End Class
