''' <summary>
''' Checks clsHockeyShiftAPI against the StatsApi service: login with a good and a bad key, recovery
''' from a ticket the server never issued, and how failures show in LastHttpStatus, LastErrorCode
''' and LastError. Each test builds its own client with GOOD_KEY, and the status fields keep what
''' the last call left.
''' </summary>
Public Class ApiTests
    <Fact>
    Public Sub LoginWithAGoodKeyGetsATicketAndABadKeyTheServersError()
        Dim api As New clsHockeyShiftAPI With {.ApiKey = GOOD_KEY}
        Assert.True(api.Login())
        Assert.False(String.IsNullOrEmpty(api.Ticket))
        Assert.StartsWith("Ticket OK", api.TicketStatusText())

        api.ApiKey = "wrong"
        ' A bad key gets 401 with an invalid_key error object from StatsApi, and the failed login
        ' is expected to clear the old ticket.
        Assert.False(api.Login())
        Assert.Equal("", api.Ticket)
        Assert.Equal(401, api.LastHttpStatus)
        Assert.Equal("invalid_key", api.LastErrorCode)
        Assert.Contains("Login failed (401)", api.LastError)
    End Sub

    <Fact>
    Public Sub ARejectedTicketLogsInOnceMoreAndTheRequestSucceeds()
        ' StatsApi answers an unknown ticket with 401 invalid_ticket, so GetLeagues is expected to
        ' log in again with the key and retry, which replaces the ticket.
        Dim api As New clsHockeyShiftAPI With {.ApiKey = GOOD_KEY, .Ticket = "saved-before-a-restart"}
        Dim sJSON As String = ""
        Assert.True(api.GetLeagues(sJSON))
        Assert.Contains("Valley Minor Hockey", sJSON)
        Assert.NotEqual("saved-before-a-restart", api.Ticket)
        Assert.True(api.TicketObtained.HasValue)
    End Sub

    <Fact>
    Public Sub AnUnknownIdFailsWithTheServersErrorAndAnEmptyIdBeforeAnyRequest()
        Dim api As New clsHockeyShiftAPI With {.ApiKey = GOOD_KEY}
        Dim sJSON As String = ""
        Assert.False(api.GetGameSummary("999", sJSON))
        Assert.Equal(404, api.LastHttpStatus)
        Assert.Contains("not_found", api.LastError)

        ' Zeroed so the next check shows that an empty season id is refused before any request is
        ' sent.
        api.LastHttpStatus = 0
        Assert.False(api.GetDivisions("", sJSON))
        Assert.Equal("Season ID not set", api.LastError)
        Assert.Equal(0, api.LastHttpStatus)
    End Sub

    <Fact>
    Public Sub ParseErrorReadsOnlyAnErrorObject()
        Dim sCode As String = "", sMessage As String = ""
        Assert.True(clsHockeyShiftAPI.ParseError("{""error"":{""code"":""game_not_started"",""message"":""Later""}}", sCode, sMessage))
        Assert.Equal("game_not_started", sCode)
        Assert.Equal("Later", sMessage)
        Assert.False(clsHockeyShiftAPI.ParseError("{""summary"":{}}", sCode, sMessage))
        Assert.False(clsHockeyShiftAPI.ParseError("not json", sCode, sMessage))
        Assert.Equal("", sCode)
    End Sub
End Class
