''' <summary>
''' Drives frmMain's window events by calling their handlers. Shown logs in and saves the ticket
''' when a key and game are set, or opens Settings on a first run without them. A user's close hides
''' the window to the tray, and the tray's Exit saves the current ticket.
''' </summary>
Public Class WindowTests
    <Fact>
    Public Sub FirstStartWithKeyAndGameButNoTicketLogsInAndSavesTheTicket()
        NewDataHome()
        Dim f As frmMain = MainFormForGame("502")
        Click(f, "frmMain_Shown")

        Dim saved As New frmMain()
        saved.ReadGlobProgramSettings()
        Assert.False(String.IsNullOrEmpty(saved.glob_ProgramSettings.Ticket))
        ' The expected ending is the status text that any freshly obtained ticket gives, built
        ' here from a throwaway client.
        Assert.EndsWith("| " & New clsHockeyShiftAPI With {.Ticket = "x", .TicketObtained = Date.Now}.TicketStatusText(), Member(Of Label)(f, "lblEnvInfo").Text)
    End Sub

    <Fact>
    Public Sub FirstRunWithoutKeyOrGameOpensSettings()
        NewDataHome()
        Dim f As frmMain = NewMainForm()
        Dim watch As New FormWatch(Of diaSettings)(Sub(d) Click(d, "Cancel_Button_Click"))
        Click(f, "frmMain_Shown")
        watch.Check()
        Assert.Contains("opening Settings", LogText(f))
    End Sub

    <Fact>
    Public Sub ClosingHidesToTheTrayAndTrayExitSavesTheTicket()
        NewDataHome()
        Dim f As frmMain = MainFormForGame("502")
        Dim closing As New FormClosingEventArgs(CloseReason.UserClosing, False)
        CallPrivate(f, "frmMain_FormClosing", f, closing)
        Assert.True(closing.Cancel)
        Assert.False(f.ShowInTaskbar)

        Click(f, "btnClear_Click")
        Assert.Equal("", LogText(f))

        Dim api As clsHockeyShiftAPI = Member(Of clsHockeyShiftAPI)(f, "myAPI")
        ' A new login changes the ticket in memory, so finding it saved shows that Exit wrote the
        ' current one.
        Assert.True(api.Login())
        ' Close raises FormClosing only once the form has a window, as a shown one has.
        Dim hWindow As IntPtr = f.Handle
        Click(f, "tsmiTrayExit_Click")
        Dim saved As New frmMain()
        saved.ReadGlobProgramSettings()
        Assert.Equal(api.Ticket, saved.glob_ProgramSettings.Ticket)
    End Sub
End Class
