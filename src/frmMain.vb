Option Explicit On
Option Strict On

Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Xml
Imports System.Xml.Serialization

Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq


Public Class frmMain

    ''' <summary>
    ''' ReadGlobProgramSettings replaces this instance wholesale. A reference taken before the
    ''' settings are read points at the default object.
    ''' </summary>
    Public glob_ProgramSettings As New clsProgramSettings

    '=========================================================
    ' Core members
    '=========================================================
    Private WithEvents myAPI As New clsHockeyShiftAPI


    ' Compact JSON of the last Game Summary that was successfully
    ' processed. Polls that return an identical summary are
    ' discarded without a new export.
    Private sLastProcessedJSON As String = String.Empty

    ' Re-entrancy guard so an overrunning HTTP poll is not re-triggered.
    Private bPollBusy As Boolean = False

    ' True once the user chooses "Exit" from the tray menu. Until then,
    ' closing the window just hides it in the system tray.
    Private bExitRequested As Boolean = False


    '=========================================================
    ' Constants
    '=========================================================
    ' Per-user data folder name under AppData\Local.
    Private Const APP_FOLDER As String = "\ObraVia\HockeyShift_API"

    ' Filename Export will be saved as.
    Private Const EXPORT_FILENAME As String = "GameSummary_Export.xml"

    ' Filename of the optional local copy of the polled JSON
    Private Const SAMPLE_FILENAME As String = "GameSummarySample.json"

    ' Poll backoff interval used when the game has no data yet.
    Private Const SLOW_POLL_MS As Integer = 30000

    ' Used for the atomic replace of files that Launchpad reads at the same time.
    Private Declare Unicode Function MoveFileExW Lib "kernel32.dll" _
        (ByVal lpExistingFileName As String, _
         ByVal lpNewFileName As String, _
         ByVal dwFlags As UInt32) As Boolean
    ''' <summary>
    ''' With this flag MoveFileExW overwrites an existing destination. Without it the move fails
    ''' whenever the export or settings file already exists.
    ''' </summary>
    Private Const MOVEFILE_REPLACE_EXISTING As UInt32 = &H1

    ' Source of jitter delays between MoveFileEx attempts so concurrent
    ' publishes (if they ever occur) do not retry in lockstep.
    Private Shared ReadOnly rndPublishJitter As New Random()

    '=========================================================
    ' Startup
    '=========================================================
    Private Sub frmMain_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' The warranty is read from a separate settings file, not this app's own. It is checked
        ' before anything else, so a failing check ends the app before the tray icon or API are
        ' set up.
        If (checkProgramSettings()) Then
            LOG("LaunchPad Warranty is current", False)
        Else
            ' End terminates the process at once without raising FormClosing, so nothing is saved
            ' on this path.
            MsgBox("A current LaunchPad Software Warranty is required to run this utility." & Chr(13) & Chr(10) & "Contact ObraVia")
            End
        End If

        SetTitle("Stopped")
        InitTrayIcon()

        ' Load the persisted program settings before touching the API so
        ' the stored ticket is available to the first request.
        ReadGlobProgramSettings()
        ' Settings must be read first so the stored API key and ticket reach myAPI before any
        ' request.
        ApplySettingsToAPI()

        UpdateGameLabels()

    End Sub

    '---------------------------------------------------------
    ' Reads the LaunchPad Program Settings file
    '   under profile\AppData\Local\ObraVia\Launchpad
    '---------------------------------------------------------
    Private Function checkProgramSettings() As Boolean

        Dim sFilePath As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) &
                                  "\ObraVia\Launchpad\ProgramSettings.pgm"

        Try
            If Not File.Exists(sFilePath) Then Return False

            Dim xml As New XmlDocument()
            xml.Load(sFilePath)

            Dim dateNode As XmlNode = xml.SelectSingleNode("/clsProgramSettings/SoftwareWarrantyDate")
            If dateNode Is Nothing OrElse String.IsNullOrWhiteSpace(dateNode.InnerText) Then
                Return False
            End If

            ' The warranty date is parsed with the invariant culture.
            Dim sdtWarranty As Date
            ' The invariant culture makes the result independent of the PC's regional settings.
            ' The stored text must be readable that way, whatever the local date order.
            If Not Date.TryParse(dateNode.InnerText.Trim(),
                                 System.Globalization.CultureInfo.InvariantCulture,
                                 System.Globalization.DateTimeStyles.None,
                                 sdtWarranty) Then
                Return False
            End If

            ' Only the dates are compared, so the warranty still passes on its expiry day and
            ' fails from the next day. A missing file, missing node, unparsable date or any read
            ' error also returns False.
            Return Date.Today <= sdtWarranty.Date

        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub frmMain_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown

        LOG("Data folder: " & DefaultDataFolder(), False)
        LOG("Export file : " & ExportFilePath(), False)

        ' Prompt for setup on first run: no API key / game selected yet.
        If String.IsNullOrEmpty(glob_ProgramSettings.ApiKey) OrElse
           String.IsNullOrEmpty(glob_ProgramSettings.GameId) Then
            LOG("No API Key / game selected yet - opening Settings", False)
            ' The early Return skips the automatic login below. Polling still has to be started by
            ' hand after setup.
            ShowSettings()
            Return
        End If

        ' Try to login.
        If String.IsNullOrEmpty(myAPI.Ticket) Then
            LOG("No ticket - logging in", False)
            ' The ticket is persisted only when the login succeeds.
            If myAPI.Login() Then
                glob_ProgramSettings.Ticket = myAPI.Ticket
                SaveGlobProgramSettings()
            End If

            UpdateGameLabels()
        End If

    End Sub

    ' Closing the window (X button / Alt+F4) hides it to the system tray
    ' instead of ending the process - the API interface keeps polling while
    ' minimized. The window is only really closed via the tray 'Exit'
    ' command (bExitRequested = True, then Close() is called again).
    Private Sub frmMain_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Only UserClosing is intercepted. Windows shutdown, Task Manager and Application.Exit
        ' close for real and still reach the ticket save below.
        If e.CloseReason = CloseReason.UserClosing AndAlso Not bExitRequested Then
            e.Cancel = True
            HideToTray()
            Return
        End If

        ' Leaving for real - stop polling and persist the session ticket
        ' so a restart can reuse it instead of logging in again.
        tmrPolling.Enabled = False
        ' Hiding the tray icon before exit keeps a dead icon from lingering in the notification
        ' area.
        niTray.Visible = False
        glob_ProgramSettings.Ticket = myAPI.Ticket
        SaveGlobProgramSettings()
    End Sub


    ' Pushes the persisted program settings into the live API instance.
    Private Sub ApplySettingsToAPI()
        myAPI.ApiKey = glob_ProgramSettings.ApiKey

        ' Adopt any already-valid ticket (e.g. carried across a restart).
        If String.Compare(myAPI.Ticket, glob_ProgramSettings.Ticket) <> 0 Then
            ' TicketObtained is reset only when the ticket actually changes. Reapplying the same
            ' ticket keeps whatever the API recorded for it.
            myAPI.Ticket = glob_ProgramSettings.Ticket
            myAPI.TicketObtained = Nothing
        End If
    End Sub

    ' Refreshes the selected-game line and the League/Season/Division +
    ' ticket status line from the current program settings / session.
    Private Sub UpdateGameLabels()
        ' Start and Fetch Sample are enabled only when a Game ID exists. btnSettings_Click relies
        ' on btnStart.Enabled meaning exactly that.
        If Not String.IsNullOrEmpty(glob_ProgramSettings.GameId) Then

            Dim sGameLabel As String = glob_ProgramSettings.GameDescription
            If String.IsNullOrEmpty(sGameLabel) Then sGameLabel = "[" & glob_ProgramSettings.GameId & "]"
            lblSelectedGameInfo.Text = "Selected Game: " & sGameLabel
            btnStart.Enabled = True
            btnFetchSample.Enabled = True

        Else
            lblSelectedGameInfo.Text = "Selected Game ID: NOT SET"
            btnStart.Enabled = False
            btnFetchSample.Enabled = False
        End If

        ' League / Season / Division from the persisted settings.
        Dim sScope As String = ""
        If Not String.IsNullOrEmpty(glob_ProgramSettings.LeagueName) Then sScope &= glob_ProgramSettings.LeagueName
        If Not String.IsNullOrEmpty(glob_ProgramSettings.SeasonName) Then sScope &= " / " & glob_ProgramSettings.SeasonName
        If Not String.IsNullOrEmpty(glob_ProgramSettings.DivisionName) Then sScope &= " / " & glob_ProgramSettings.DivisionName
        If String.IsNullOrEmpty(sScope) Then sScope = "League: n/a"
        lblEnvInfo.Text = sScope & " | " & myAPI.TicketStatusText()
    End Sub

    ' Shows the settings dialog and re-applies the settings; on OK they are also saved.
    Private Sub ShowSettings()
        ' The dialog receives glob_ProgramSettings and myAPI themselves. ApplySettingsToAPI runs
        ' on Cancel as well, so the API always matches what the settings object holds after the
        ' dialog.
        Dim dlgSettings As New diaSettings With {.Settings = glob_ProgramSettings, .API = myAPI}
        Dim res As DialogResult = dlgSettings.ShowDialog(Me)
        dlgSettings.Dispose()

        If res = DialogResult.OK Then
            ApplySettingsToAPI()
            SaveGlobProgramSettings()
            ' Clearing the baseline makes the next poll export even an unchanged summary. A newly
            ' chosen game or export folder gets a file right away.
            sLastProcessedJSON = String.Empty
            LOG("Settings saved. Game ID = " & glob_ProgramSettings.GameId, False)
        Else
            ApplySettingsToAPI()
        End If

        UpdateGameLabels()
    End Sub


    '=========================================================
    ' UI events
    '=========================================================
    Private Sub btnSettings_Click(sender As Object, e As System.EventArgs) Handles btnSettings.Click
        Dim bWasPolling As Boolean = tmrPolling.Enabled
        tmrPolling.Enabled = False

        ShowSettings()

        ' Polling resumes only if it was running before and a Game ID is still set.
        ' btnStart.Enabled reflects that through UpdateGameLabels.
        If bWasPolling AndAlso btnStart.Enabled Then
            tmrPolling.Enabled = True
        End If
    End Sub

    Private Sub btnClear_Click(sender As Object, e As System.EventArgs) Handles btnClear.Click
        lstLogs.Items.Clear()
    End Sub

    Private Sub myAPI_LogMessage(ByVal sMSG As String, ByVal bError As Boolean) Handles myAPI.LogMessage
        LOG(sMSG, bError)
    End Sub

    ' Writes a timestamped entry to the log listbox, auto-scrolling to the
    ' newest line. bError marks the line [ERROR].
    Private Sub LOG(ByVal sMSG As String, ByVal bError As Boolean)
        ' clear at ~10,000 entries to avoid memory blow-up
        If lstLogs.Items.Count > 10000 Then lstLogs.Items.Clear()

        If Not String.IsNullOrEmpty(sMSG) Then
            Dim sTimeStamp As String = Now.ToString("HH:mm:ss") & " > "
            If bError Then sTimeStamp = Now.ToString("HH:mm:ss") & " [ERROR] > "
            lstLogs.Items.Add(sTimeStamp & sMSG)
            ' Selecting the newest line scrolls the list to it. Empty or null messages are dropped
            ' above and never logged.
            lstLogs.SelectedIndex = lstLogs.Items.Count - 1
        End If
    End Sub

    '=========================================================
    ' System tray
    '=========================================================
    ' Uses the same application icon shown in the window so the tray
    ' entry (when running minimized) identifies the app.
    Private Sub InitTrayIcon()
        Try
            Dim icoApp As Icon = Icon.ExtractAssociatedIcon(Application.ExecutablePath)
            If icoApp IsNot Nothing Then
                Me.Icon = icoApp
                niTray.Icon = icoApp
            End If
        Catch
        End Try

        ' A NotifyIcon without an icon does not show in the tray. The system icon is the fallback
        ' when extraction fails or its exception is swallowed.
        If niTray.Icon Is Nothing Then niTray.Icon = SystemIcons.Application
    End Sub

    Private Sub SetTitle(ByVal sState As String)
        Me.Text = "HockeyShift API Interface v " & My.Application.Info.Version.ToString & " [" & sState & "]"
        Dim sTitle As String = Me.Text

        ' NotifyIcon.Text is limited to 63 characters.
        If sTitle.Length > 63 Then sTitle = sTitle.Substring(0, 63)
        ' In .NET Framework 4.5, assigning NotifyIcon.Text longer than 63 characters throws
        ' ArgumentException, hence the cut above.
        niTray.Text = sTitle

    End Sub

    Private Sub HideToTray()
        ' ShowInTaskbar is changed before Hide: changing it recreates the window, and under Mono the
        ' new window is shown again.
        Me.ShowInTaskbar = False
        Me.Hide()
        niTray.ShowBalloonTip(2000, "HockeyShift API",
                              "Still running in the system tray. Right-click the icon to open or exit.",
                              ToolTipIcon.Info)
    End Sub

    Private Sub RestoreFromTray()
        ' ShowInTaskbar is restored before Show, and WindowState is reset, so a window hidden
        ' while minimized comes back at normal size.
        Me.ShowInTaskbar = True
        Me.Show()
        Me.WindowState = FormWindowState.Normal
        Me.Activate()
    End Sub

    Private Sub tsmiTrayOpen_Click(sender As Object, e As System.EventArgs) Handles tsmiTrayOpen.Click
        RestoreFromTray()
    End Sub

    Private Sub niTray_DoubleClick(sender As Object, e As System.EventArgs) Handles niTray.DoubleClick
        RestoreFromTray()
    End Sub

    Private Sub tsmiTrayExit_Click(sender As Object, e As System.EventArgs) Handles tsmiTrayExit.Click
        bExitRequested = True
        Me.Close()
    End Sub

    '=========================================================
    ' Program Settings / export paths
    ' The folder the API export is saved to is held in
    ' glob_ProgramSettings.ExportFolder (configured from the
    ' Settings dialog). An empty value defaults to the data
    ' folder at %LOCALAPPDATA%\ObraVia\HockeyShift_API.
    '=========================================================

    ' Default location: %LOCALAPPDATA%\ObraVia\HockeyShift_API
    Private Function DefaultDataFolder() As String
        Return Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & APP_FOLDER
    End Function

    ' Folder the export file is written to - the configured export
    ' folder, falling back to the data folder when unset.
    Private Function ExportFolder() As String
        If glob_ProgramSettings IsNot Nothing AndAlso Not String.IsNullOrEmpty(glob_ProgramSettings.ExportFolder) Then
            Return glob_ProgramSettings.ExportFolder.Trim()
        End If
        Return DefaultDataFolder()
    End Function

    Private Function ExportFilePath() As String
        Return ExportFolder() & "\" & EXPORT_FILENAME
    End Function

    ' Converts the seconds poll interval setting to milliseconds.
    Private Function PollIntervalMs() As Integer
        Dim iSeconds As Integer = glob_ProgramSettings.PollIntervalSeconds
        ' Zero or negative seconds fall back to 5 seconds. For example, a setting of 15 gives
        ' 15000 ms.
        If iSeconds < 1 Then iSeconds = 5
        Return iSeconds * 1000
    End Function

    ' Reads program settings from disk into the global settings object
    ' glob_ProgramSettings. Returns True when settings were read (or no
    ' settings file exists yet).
    Public Function ReadGlobProgramSettings() As Boolean

        Dim globProgramSettings As New clsProgramSettings
        Dim sReader As StreamReader = Nothing
        Dim deserializer As XmlSerializer
        Dim sRootAppPath As String

        'Then check for a program settings file
        'Default location: %LOCALAPPDATA%\ObraVia\HockeyShift_API
        sRootAppPath = DefaultDataFolder()

        ' The data folder is created on first run so later saves have somewhere to write.
        If Not Directory.Exists(sRootAppPath) Then
            Directory.CreateDirectory(sRootAppPath)
        End If

        sRootAppPath = sRootAppPath & "\ProgramSettings.pgm"

        If File.Exists(sRootAppPath) Then
            Try
                deserializer = New XmlSerializer(globProgramSettings.GetType)
                sReader = New StreamReader(sRootAppPath)

                ' glob_ProgramSettings is replaced only when deserialization yields an object. On
                ' any error the defaults stay in place and False is returned.
                globProgramSettings = DirectCast(deserializer.Deserialize(sReader), clsProgramSettings)
                If Not globProgramSettings Is Nothing Then glob_ProgramSettings = globProgramSettings

                sReader.Close()
                sReader.Dispose()

            Catch ex As Exception
                If Not sReader Is Nothing Then sReader.Close()
                If Not ex.Message Is Nothing Then
                    LOG("Error Deserializing Settings: " & ex.Message, True)
                Else
                    LOG("Error Deserializing Settings: ", True)
                End If

                Return False
            End Try
        Else
            LOG("Settings file does not exist yet (" & sRootAppPath & ")", False)
        End If

        ' True is also returned when no settings file exists yet, leaving the defaults in use.
        Return True
    End Function

    '---------------------------------------------------------
    ' Writes the current ProgramSettings to DataFolder\ProgramSettings.pgm
    '---------------------------------------------------------
    Public Sub SaveGlobProgramSettings()
        Dim sDestinationFolder As String = DefaultDataFolder()

        ' If the folder cannot be created the save is abandoned and only logged. The in-memory
        ' settings remain current.
        If Not BuildDestinationFolder(sDestinationFolder) Then
            LOG("SaveGlobProgramSettings: could not create " & sDestinationFolder, True)
            Return
        End If

        sDestinationFolder &= "\ProgramSettings.pgm"

        If Not SerializeXmlData(sDestinationFolder, glob_ProgramSettings) Then
            LOG("SaveGlobProgramSettings: failed to write " & sDestinationFolder, True)
        End If
    End Sub


    'Build Destination Folder if it does not exists
    Private Function BuildDestinationFolder(ByVal sPath As String) As Boolean
        If Not Directory.Exists(sPath) Then
            Try
                Directory.CreateDirectory(sPath)
            Catch ex As Exception
                Return False
            End Try
        End If

        Return True
    End Function

    '=========================================================
    ' XML serialization helpers
    '=========================================================
    Public Function SerializeXmlData(ByVal xmlPath As String, ByVal cls As Object) As Boolean
        Dim serializer As XmlSerializer = Nothing

        Try
            serializer = New XmlSerializer(cls.GetType)
        Catch ex As Exception
            LOG("Save XML Failed - serializer ctor [" & xmlPath & "] " & ex.Message, True)
            Return False
        End Try

        If serializer Is Nothing Then Return False

        Dim settings As New XmlWriterSettings With {.Indent = True}

        ' Serialize to a sibling temp file first, then atomically rename it
        ' over the destination. LaunchPad reads these same files, and writing
        ' the destination directly would truncate it while a reader has it open.
        Dim sTempPath As String = xmlPath & ".tmp"

        Try
            ' The temp file sits in the same folder as the destination, so the later rename stays
            ' on one volume and replaces the file in a single step.
            Using XmlMainWriter As XmlWriter = XmlWriter.Create(sTempPath, settings)
                serializer.Serialize(XmlMainWriter, cls)
                XmlMainWriter.Flush()
                XmlMainWriter.Close()
            End Using
        Catch ex As Exception
            LOG("Save XML Failed - serialize [" & xmlPath & "] " & ex.Message, True)
            If ex.InnerException IsNot Nothing AndAlso ex.InnerException.Message IsNot Nothing Then
                LOG("Save XML Failed - serialize (inner): " & ex.InnerException.Message, True)
            End If
            ' The partial temp file is removed, so a failed serialize leaves the published file
            ' untouched.
            TryDeleteFile(sTempPath)
            Return False
        End Try

        ' Publish atomically. MoveFileEx(REPLACE_EXISTING) means readers
        ' either see the old file or the new file, but never a truncated
        ' one. Retries cover brief transient sharing violations.
        If PublishWithRetry(sTempPath, xmlPath) Then
            Return True
        End If

        TryDeleteFile(sTempPath)
        Return False
    End Function

    Private Function PublishWithRetry(ByVal tmpPath As String, ByVal xmlPath As String) As Boolean
        Const MAX_ATTEMPTS As Integer = 4
        Dim iBackoffMs As Integer = 25

        For iAttempt As Integer = 1 To MAX_ATTEMPTS
            ' LastWin32Error is only valid immediately after a failing
            ' P/Invoke, so read it inside this iteration.
            If MoveFileExW(tmpPath, xmlPath, MOVEFILE_REPLACE_EXISTING) Then
                If iAttempt > 1 Then
                    LOG("Publish XML succeeded on attempt " & iAttempt & " [" & xmlPath & "]", False)
                End If
                Return True
            End If

            ' VB Declare statements marshal with SetLastError on, so GetLastWin32Error reports
            ' MoveFileExW's failure here. Only the codes listed in IsTransientFileError are
            ' retried. Any other code ends publishing at once.
            Dim iErr As Integer = Marshal.GetLastWin32Error()
            If Not IsTransientFileError(iErr) Then
                LOG("Publish XML Failed - win32 " & iErr & " [" & xmlPath & "]", True)
                Return False
            End If

            If iAttempt = MAX_ATTEMPTS Then
                LOG("Publish XML Failed - still locked after " & MAX_ATTEMPTS & " tries (win32 " & iErr & ") [" & xmlPath & "]", True)
                Return False
            End If

            ' Jittered, doubling backoff (capped at 200 ms) before the next attempt.
            Threading.Thread.Sleep(iBackoffMs + rndPublishJitter.Next(0, 20))
            iBackoffMs = Math.Min(iBackoffMs * 2, 200)
        Next

        Return False
    End Function

    Private Shared Function IsTransientFileError(ByVal win32Err As Integer) As Boolean
        Select Case win32Err
            ' These Win32 codes are the ones treated as brief and worth retrying. Every other code
            ' fails on the first attempt.
            Case 5, 32, 33, 1175, 1176, 1177, 1224
                Return True
            Case Else
                Return False
        End Select
    End Function

    Private Sub TryDeleteFile(ByVal sPath As String)
        ' Best-effort cleanup so failed publishes don't leave
        ' .tmp files behind.
        Try
            If File.Exists(sPath) Then File.Delete(sPath)
        Catch
        End Try
    End Sub

    '=========================================================
    ' Polling
    '=========================================================
    ' Writes the given JSON JObject to DefaultDataFolder\<sFileName>, stripping
    ' the 'ticket' member (a transient session token)
    Private Function SaveCopyOfJSON(ByVal jRoot As JObject, ByVal sFileName As String) As String
        ' "" means nothing was saved: null input, folder failure or write failure. Otherwise the
        ' full path is returned and any existing file of that name is overwritten.
        If jRoot Is Nothing Then Return ""

        Dim sDestinationFolder As String = DefaultDataFolder()

        If Not BuildDestinationFolder(sDestinationFolder) Then
            LOG("SaveCopyOfJSON: Could not build destination folder", True)
            Return ""
        End If

        sDestinationFolder &= "\" & sFileName

        Try
            ' Cloning leaves jRoot as parsed, so removing 'ticket' here does not alter what the
            ' caller goes on to process. Only a top-level 'ticket' member is removed.
            Dim jClean As JObject = CType(jRoot.DeepClone(), JObject)
            jClean.Remove("ticket")

            ' The 'ticket' session token is removed from the saved copy.
            File.WriteAllText(sDestinationFolder, jClean.ToString(Newtonsoft.Json.Formatting.Indented))
            Return sDestinationFolder
        Catch ex As Exception
            LOG("SaveCopyOfJSON: " & ex.Message, True)
            Return ""
        End Try
    End Function

    ' Starts or stops the polling timer.
    Private Sub btnStart_Click(sender As Object, e As System.EventArgs) Handles btnStart.Click
        tmrPolling.Enabled = Not tmrPolling.Enabled
        LOG("Polling Timer = " & tmrPolling.Enabled.ToString, False)

        If tmrPolling.Enabled Then
            SetTitle("Running")
            tmrPolling.Interval = PollIntervalMs()
            sLastProcessedJSON = String.Empty      ' first poll always processes
            ' This runs the first poll now instead of one interval later. Passing Nothing is
            ' harmless because the handler never reads sender or e.
            tmrPolling_Tick(Nothing, Nothing)      ' immediate first poll
        Else
            SetTitle("Stopped")
        End If
    End Sub

    ' One polling tick: refresh the Game Summary and update the export file.
    Private Sub tmrPolling_Tick(sender As Object, e As System.EventArgs) Handles tmrPolling.Tick
        If bPollBusy Then Return   ' guard against a slow response overlapping the next tick
        bPollBusy = True
        Dim bWasEnabled As Boolean = tmrPolling.Enabled
        ' Disabling the timer for the call and re-enabling it afterwards restarts the countdown.
        ' The next tick then comes a full interval after this poll ends and uses whatever interval
        ' GetGameSummary just set.
        tmrPolling.Enabled = False
        Try
            GetGameSummary()
        Catch ex As Exception
            LOG("Polling error: " & ex.Message, True)
        End Try
        bPollBusy = False
        ' The timer is re-enabled only if it was running on entry, so a direct call while stopped
        ' does not start polling. The busy flag is cleared before this, so the next tick is
        ' accepted.
        If bWasEnabled Then tmrPolling.Enabled = True
    End Sub


    ' Single pass to sample a Game's Summary
    Private Function RequestGameSummary() As String

        If String.IsNullOrEmpty(glob_ProgramSettings.GameId) Then
            LOG("GetGameSummary: Game ID not set", True)
            Return ""
        End If

        LOG(clsHockeyShiftAPI.BASE_URL & "/game/" & glob_ProgramSettings.GameId & "/summary", False)

        ' Pull the game summary.
        Dim sJSON As String = String.Empty
        Dim bSuccess As Boolean = myAPI.GetGameSummary(glob_ProgramSettings.GameId, sJSON)

        ' Persist any ticket refresh performed by the request.
        If String.Compare(glob_ProgramSettings.Ticket, myAPI.Ticket) <> 0 Then
            ' The ticket is compared and saved before the success check. A ticket the API replaced
            ' during a failed request is still persisted.
            glob_ProgramSettings.Ticket = myAPI.Ticket
            SaveGlobProgramSettings()
            UpdateGameLabels()
        End If

        ' Every failure returns "". Callers treat that like "no data": polling backs off to
        ' SLOW_POLL_MS and Fetch Sample stops silently.
        If Not bSuccess Then
            LOG("GetGameSummary failed: " & myAPI.LastError, True)
            Return ""
        End If

        Return sJSON

    End Function

    ' Requests the Game Summary, processes it and sets the next poll
    ' interval: the normal interval when a summary was read, the slow
    ' interval when there is no data yet.
    Private Sub GetGameSummary()

        ' Call and get JSON result

        Dim sJSON As String = RequestGameSummary()

        ' An empty result covers both an unset Game ID and a failed request.
        If String.IsNullOrEmpty(sJSON) Then
            'Sleep at SLOW_POLL_MS
            tmrPolling.Interval = SLOW_POLL_MS
            Return
        End If

        If ParseGameSummaryJSON(sJSON) Then
            ' Probably a good time to reset to Start interval
            tmrPolling.Interval = PollIntervalMs()
        Else
            'Sleep as SLOW_POLL_MS because there is no data
            tmrPolling.Interval = SLOW_POLL_MS
            Return
        End If

        Return

    End Sub

    ' HELPER FOR OUR Game Summary Parse to Hold
    Private Function ParseGameSummaryJSON(ByRef jsonString As String) As Boolean

        If (String.IsNullOrEmpty(jsonString)) Then Return False

        Dim jRoot As JObject = Nothing

        Try
            jRoot = JObject.Parse(jsonString)
        Catch ex As Exception
            LOG("ParseGameSummaryJSON: " & ex.Message, True)
            Return False
        End Try


        '------------------------------------------------------------------------------------------------------------------------------
        ' Check for Error Response
        '------------------------------------------------------------------------------------------------------------------------------

        ' Detect an error response up front and surface it cleanly instead
        ' of letting the main structure fail to parse.
        Dim sErrCode As String = ""
        Dim sErrMsg As String = ""
        ' This runs on the raw string only after JObject.Parse has accepted it. An error body
        ' returns False, which makes GetGameSummary back off to SLOW_POLL_MS.
        If clsHockeyShiftAPI.ParseError(jsonString, sErrCode, sErrMsg) Then

            LOG("No Game Summary: " & sErrCode & " " & sErrMsg, True)

            ' We don't get a Game Summary if the Game hasn't started.
            ' We will get a Game Summary if the game is active or the
            ' final game data is ready. So pull back and check on the game later.

            Return False
        End If

        '------------------------------------------------------------------------------------------------------------------------------
        ' Then There Is Summary Data to Process
        '------------------------------------------------------------------------------------------------------------------------------

        ' Check the polled JSON response to see if it has the game Summary
        ' Once the Game is done, the Final data Summary will come back

        Dim jGameSummary As JObject = Nothing

        ' Once this block is present, the raw response is saved (when the checkbox is on) on every
        ' poll. That happens before typed parsing and before the change check, so unchanged or
        ' partly unreadable payloads are captured too.
        jGameSummary = TryCast(jRoot("summary"), JObject)

        ' Check if the Game Summary JSON object exists
        If jGameSummary Is Nothing Then
            LOG("ParseGameSummaryJSON: response has no summary block", True)
            Return False
        End If

        ' Save a local copy of the sample if requested
        ' We write the whole response (including the wrappers) for a complete sample.
        If chkSaveLocalCopy.Checked Then SaveCopyOfJSON(jRoot, SAMPLE_FILENAME)

        'Typed deserialization of the HockeyShift wire format (snake_case keys).
        ' NullValueHandling.Ignore leaves explicit JSON nulls at the typed
        ' model's defaults.

        Dim serializeSettings As JsonSerializerSettings = New JsonSerializerSettings()
        serializeSettings.NullValueHandling = NullValueHandling.Ignore

        'Graceful handling of fields that can't be parsed: record and skip them
        Dim alParseErrors As New List(Of String)
        ' Newtonsoft raises this handler for the failing member and again for each enclosing
        ' object as the error bubbles up. Recording only where CurrentObject is the OriginalObject
        ' logs each bad path once. Setting Handled skips just that member and deserialization
        ' continues, so one unreadable field keeps its default instead of failing the whole
        ' summary.
        serializeSettings.Error = Sub(errSender As Object, args As Newtonsoft.Json.Serialization.ErrorEventArgs)
                                      If args.CurrentObject Is args.ErrorContext.OriginalObject Then
                                          alParseErrors.Add(args.ErrorContext.Path)
                                      End If
                                      args.ErrorContext.Handled = True
                                  End Sub

        ' Map the JSON onto the Root contract class
        '------------------------------------------------------------------------
        Dim gsSummary As clsGameSummary_HockeyShift.Root = Nothing
        Try
            ' ToObject maps the already parsed tree, so the string is not read a second time.
            gsSummary = jRoot.ToObject(Of clsGameSummary_HockeyShift.Root)(JsonSerializer.Create(serializeSettings))
        Catch ex As Exception
            If ex.Message IsNot Nothing Then LOG("ParseGameSummaryJSON: " & ex.Message, True)
            Return False
        End Try

        If alParseErrors.Count > 0 Then
            LOG("ParseGameSummaryJSON: skipped " & alParseErrors.Count.ToString & " unreadable field(s): " & String.Join(", ", alParseErrors.Take(5)), True)
        End If


        ' Contract POCOs
        If gsSummary Is Nothing OrElse gsSummary.summary Is Nothing Then
            LOG("ParseGameSummaryJSON: summary could not be read", True)
            Return False
        End If

        ' Diff against the last processed summary node so only real updates
        ' (a changed score, an updated stats payload) trigger a new XML
        ' export. The poll payload also carries every 'ticket' rotation,
        ' which would otherwise write a new file on each round trip.
        Dim sSummaryToCheck As String = jGameSummary.ToString(Newtonsoft.Json.Formatting.None)

        ' The baseline is the compact summary node only, so changes elsewhere in the response
        ' never trigger an export. sLastProcessedJSON is emptied on start, on Settings OK and on a
        ' manual test. An empty string never equals a serialized object, so the next readable
        ' summary is always exported. This function returns True for any readable summary, even
        ' when the comparison skips the export or the export fails, so the normal poll interval is
        ' kept.
        If String.Compare(sSummaryToCheck, sLastProcessedJSON) = 0 Then
            LOG("New JSON and Old JSON are the same - Abort", False)
        Else
            LOG("New JSON and Old JSON are different - Process", False)

            ' sLastProcessedJSON advances only when the export succeeds. A failed write is
            ' therefore retried on the next poll with the same data.
            LOG(gsSummary.summary.HeaderText(), False)

            '----------------------------------------------------------------------
            ' CREATE Local Export of Data
            '----------------------------------------------------------------------
            ' Called on Each New Update to 'realtime' data.

            If (ExportHockeyShiftClassToXML(gsSummary) = True) Then sLastProcessedJSON = sSummaryToCheck
        End If

        '------------------------------------------------------------------------------------------------------------------------------
        ' COMPLETE: Success
        '------------------------------------------------------------------------------------------------------------------------------
        Return True

    End Function

    '---------------------------------------------------------
    ' Fetch a one-off Game Summary for inspection, save it as
    ' GameSummary_<gameId>.json and open Explorer on the file.
    '---------------------------------------------------------
    Private Sub btnFetchSample_Click(sender As Object, e As System.EventArgs) Handles btnFetchSample.Click

        ' The cursor is restored in Finally, so a thrown request cannot leave the wait cursor
        ' showing. The request also persists any refreshed ticket, as a poll would.
        Me.Cursor = Cursors.WaitCursor
        Dim sJSON As String = ""
        Try
            sJSON = RequestGameSummary()
        Finally
            Me.Cursor = Cursors.Default
        End Try

        If String.IsNullOrEmpty(sJSON) Then Return

        Dim jRoot As JObject = Nothing
        Dim sPath As String

        Try
            jRoot = JObject.Parse(sJSON)
        Catch ex As Exception
            LOG("Fetch Sample: " & ex.Message, True)
            Return
        End Try

        ' The file name carries the Game ID, so each game keeps one sample, overwritten on every
        ' fetch. Nothing is parsed or exported here.
        sPath = SaveCopyOfJSON(jRoot, "GameSummary_" & glob_ProgramSettings.GameId & ".json")
        If Not String.IsNullOrEmpty(sPath) Then
            LOG("Sample saved (" & New FileInfo(sPath).Length.ToString("N0") & " bytes) -> " & sPath, False)
            Try
                ' The path is quoted inside /select, so paths with spaces still select the right
                ' file. A failure to launch Explorer is ignored.
                Process.Start("explorer.exe", "/select,""" & sPath & """")
            Catch
            End Try
        End If

    End Sub

    '---------------------------------------------------------
    ' Manually load a previously saved JSON sample file and
    ' process it, exactly as a live poll would - useful for
    ' testing without a live game.
    '---------------------------------------------------------
    Private Sub btnManualLoadTest_Click(sender As Object, e As System.EventArgs) Handles btnManualLoadTest.Click

        If Not ofdOpenJSONSample.ShowDialog(Me) = DialogResult.OK Then Return

        Dim sPath As String = ofdOpenJSONSample.FileName
        If String.IsNullOrEmpty(sPath) OrElse Not File.Exists(sPath) Then Return

        LOG("Manual file test: " & sPath, False)
        ' The manual test writes the same export file as live polling. If that export succeeds the
        ' file's summary becomes the baseline, and an identical live summary afterwards is
        ' skipped.
        sLastProcessedJSON = String.Empty             ' force a full process
        ParseGameSummaryJSON(File.ReadAllText(sPath))

    End Sub


    '=========================================================
    ' EXPORT SECTION
    '=========================================================

    ' Exports the populated Export_HockeyShift_xml class to disk
    ' on every new update of the game data.
    Private Function ExportHockeyShiftClassToXML(ByVal gameSummary As clsGameSummary_HockeyShift.Root) As Boolean

        If gameSummary Is Nothing Then Return False

        ' ExportFolder is read again for every export, so a folder changed in Settings applies to
        ' the next one.
        Dim sDestinationFolder As String = ExportFolder()

        If Not BuildDestinationFolder(sDestinationFolder) Then
            LOG("ExportClassToXML: Could not build destination folder " & sDestinationFolder, True)
            Return False
        End If

        ' Build Export File Class
        Dim xmlClass As New Export_HockeyShift_xml

        ' A fresh export object is built for every export, so no player or stat from an earlier
        ' poll carries over.
        If Not TranslateHockeyShiftToXML(gameSummary, xmlClass) Then
            LOG("ExportClassToXML: Could not translate Game Summary to XML", True)
            Return False
        End If

        If Not SerializeXmlData(ExportFilePath(), xmlClass) Then
            LOG("ExportClassToXML: Failed to serialize XML", True)
            Return False
        Else
            LOG("ExportClassToXML: Export Success -> " & ExportFilePath(), False)
            Return True
        End If

    End Function

    ' Copies the typed Game Summary onto the export class, loading the
    ' reduced set of fields used for mapping in LaunchPad.
    Private Function TranslateHockeyShiftToXML(ByVal gameSummary As clsGameSummary_HockeyShift.Root,
                                               ByRef exportXML As Export_HockeyShift_xml) As Boolean


        Try
            If gameSummary IsNot Nothing AndAlso gameSummary.summary IsNot Nothing Then

                Dim gameSummaryHead As clsGameSummary_HockeyShift.Summary = gameSummary.summary
                With exportXML

                    ' HEADER - GAME INFO (Game ID, type, status, attendance)
                    .gameId = gameSummaryHead.id
                    .type = gameSummaryHead.type
                    .status = gameSummaryHead.status
                    .final_status = gameSummaryHead.final_status
                    .attendance = gameSummaryHead.attendance

                    ' The team header is filled only when present, but the roster is appended
                    ' either way; FillExportRoster accepts a null list. Any exception in this
                    ' block lands in the Catch below and abandons the whole export.
                    If gameSummaryHead.away_team IsNot Nothing Then FillExportTeam(gameSummaryHead.away_team, .awayTeam)
                    FillExportRoster(gameSummaryHead.away_roster, .awayTeam)
                    LOG(.awayTeam.Players.Count.ToString & " AWAY Players (" & .awayTeam.teamShortName & ")", False)

                    If gameSummaryHead.home_team IsNot Nothing Then FillExportTeam(gameSummaryHead.home_team, .homeTeam)
                    FillExportRoster(gameSummaryHead.home_roster, .homeTeam)
                    LOG(.homeTeam.Players.Count.ToString & " HOME Players (" & .homeTeam.teamShortName & ")", False)

                End With
            End If 'End Main If

            exportXML.NullStringsToEmpty()


        Catch ex As Exception
            If ex.Message IsNot Nothing Then LOG(ex.Message, True)
            Return False
        End Try

        Return True

    End Function


    ' Fills the export TEAM object from the typed summary-block team plus
    ' its stats map
    Private Sub FillExportTeam(ByVal team As clsGameSummary_HockeyShift.Team,
                               ByRef exportTeam As Export_HockeyShift_xml.Team)

        With exportTeam

            ' TEAM HEADERS
            .teamId = team.id
            .teamName = team.name
            .teamCity = team.city
            .teamDisplayName = team.display_name
            .teamShortName = team.short_name
            .teamColor = team.color

            ' Image URLs are keyed by size (see ImageUrl)

            .teamLogoUrl_full = ImageUrl(team.logo_url, "full")
            .teamLogoUrl_large = ImageUrl(team.logo_url, "large")
            .teamLogoUrl_medium = ImageUrl(team.logo_url, "medium")
            .teamLogoUrl_small = ImageUrl(team.logo_url, "small")
            .teamLogoUrl_50 = ImageUrl(team.logo_url, "50")
            .teamLogoUrl_100 = ImageUrl(team.logo_url, "100")
            .teamLogoUrl_200 = ImageUrl(team.logo_url, "200")
            .teamPhotoUrl = ImageUrl(team.photo_url, "full")
            .team_created_at = team.created_at
            .team_created_by_id = team.created_by_id
            .team_updated_at = team.updated_at
            .team_updated_by_id = team.updated_by_id
            .team_deleted_at = team.deleted_at
            .team_deleted_by_id = team.deleted_by_id

            ' TEAM STATS - one set per competition type
            If team.stats IsNot Nothing Then

                Dim teamResults As clsGameSummary_HockeyShift.TeamResult = Nothing

                ' Only these three keys are read; any other competition key in stats is ignored.
                ' teamResults is reused as the out target, and TryGetValue resets it on a miss.
                If team.stats.TryGetValue("Regular Season", teamResults) AndAlso
                   teamResults IsNot Nothing Then
                    FillExportTeamStats(teamResults, .Statistics.RegularSeason)
                End If

                If team.stats.TryGetValue("Playoffs", teamResults) AndAlso
                   teamResults IsNot Nothing Then
                    FillExportTeamStats(teamResults, .Statistics.Playoffs)
                End If

                If team.stats.TryGetValue("Exhibition", teamResults) AndAlso
                   teamResults IsNot Nothing Then
                    FillExportTeamStats(teamResults, .Statistics.Exhibition)
                End If
            End If

        End With

    End Sub

    ' Copies one typed TeamResult (a single competition's counting stats) onto
    ' the Export TeamStats object
    ' Percentage-style values go through FormatDecimal for output rounding
    Private Sub FillExportTeamStats(ByVal s As clsGameSummary_HockeyShift.TeamResult,
                                    ByRef x As Export_HockeyShift_xml.TeamStats)

        With x

            .team_id = s.team_id
            .game_type = s.game_type
            .assists = s.assists
            .assists_per_game_average = FormatDecimal(s.assists_per_game_average)
            .attendance = s.attendance
            .away_games_played = s.away_games_played
            .away_games_scheduled = s.away_games_scheduled
            .away_record_overtime_losses = s.away_record_overtime_losses
            .away_record_overtime_wins = s.away_record_overtime_wins
            .away_record_regulation_losses = s.away_record_regulation_losses
            .away_record_regulation_wins = s.away_record_regulation_wins
            .away_record_shootout_losses = s.away_record_shootout_losses
            .away_record_shootout_wins = s.away_record_shootout_wins
            .away_record_ties = s.away_record_ties
            .blocks = s.blocks
            .division_rank = s.division_rank
            .division_record_overtime_losses = s.division_record_overtime_losses
            .division_record_overtime_wins = s.division_record_overtime_wins
            .division_record_regulation_losses = s.division_record_regulation_losses
            .division_record_regulation_wins = s.division_record_regulation_wins
            .division_record_shootout_losses = s.division_record_shootout_losses
            .division_record_shootout_wins = s.division_record_shootout_wins
            .division_record_ties = s.division_record_ties
            .faceoff_losses = s.faceoff_losses
            .faceoff_wins = s.faceoff_wins
            .forfeits = s.forfeits
            .games_behind = FormatDecimal(s.games_behind)
            .games_behind_league = FormatDecimal(s.games_behind_league)
            .games_played = s.games_played
            .games_scheduled = s.games_scheduled
            .giveaways = s.giveaways
            .goal_differential = s.goal_differential
            .goal_quotient = FormatDecimal(s.goal_quotient)
            .goals_against = s.goals_against
            .goals_against_average = FormatDecimal(s.goals_against_average)
            .goals_for = s.goals_for
            .goals_for_average = FormatDecimal(s.goals_for_average)
            .hits = s.hits
            .home_games_played = s.home_games_played
            .home_games_scheduled = s.home_games_scheduled
            .home_record_overtime_losses = s.home_record_overtime_losses
            .home_record_overtime_wins = s.home_record_overtime_wins
            .home_record_regulation_losses = s.home_record_regulation_losses
            .home_record_regulation_wins = s.home_record_regulation_wins
            .home_record_shootout_losses = s.home_record_shootout_losses
            .home_record_shootout_wins = s.home_record_shootout_wins
            .home_record_ties = s.home_record_ties
            .last_n_overtime_losses = s.last_n_overtime_losses
            .last_n_overtime_wins = s.last_n_overtime_wins
            .last_n_regulation_losses = s.last_n_regulation_losses
            .last_n_regulation_wins = s.last_n_regulation_wins
            .last_n_shootout_losses = s.last_n_shootout_losses
            .last_n_shootout_wins = s.last_n_shootout_wins
            .last_n_ties = s.last_n_ties
            .league_rank = s.league_rank
            .losses = s.losses
            .overtime_losses = s.overtime_losses
            .overtime_shootout_losses = s.overtime_shootout_losses
            .overtime_wins = s.overtime_wins
            .penalty_kill_percentage = FormatDecimal(s.penalty_kill_percentage)
            .penalty_kills = s.penalty_kills
            .penalty_minutes = s.penalty_minutes
            .penalty_time = s.penalty_time
            .penalty_time_per_game_average = FormatDecimal(s.penalty_time_per_game_average)
            .points = s.points
            .power_play_goals = s.power_play_goals
            .power_play_goals_against = s.power_play_goals_against
            .power_play_percentage = FormatDecimal(s.power_play_percentage)
            .power_plays = s.power_plays
            .regulation_losses = s.regulation_losses
            .regulation_overtime_wins = s.regulation_overtime_wins
            .regulation_wins = s.regulation_wins
            .scored_goals = s.scored_goals
            .scored_goals_against = s.scored_goals_against
            .scoring_percentage = FormatDecimal(s.scoring_percentage)
            .shooting_percentage = FormatDecimal(s.shooting_percentage)
            .shootout_losses = s.shootout_losses
            .shootout_wins = s.shootout_wins
            .short_handed = s.short_handed
            .short_handed_goals = s.short_handed_goals
            .short_handed_goals_against = s.short_handed_goals_against
            .shot_differential = s.shot_differential
            .shots = s.shots
            .shots_against = s.shots_against
            .shots_against_average = FormatDecimal(s.shots_against_average)
            .shots_average = FormatDecimal(s.shots_average)
            .shots_blocked = s.shots_blocked
            .shots_blocked_against = s.shots_blocked_against
            .shots_for = s.shots_for
            .shots_for_average = FormatDecimal(s.shots_for_average)
            .shots_missed = s.shots_missed
            .shots_missed_against = s.shots_missed_against
            .shots_saved = s.shots_saved
            .shots_saved_against = s.shots_saved_against
            .streak_count = s.streak_count
            .streak_type = s.streak_type
            .takeaways = s.takeaways
            .tie_breaker_ratio = FormatDecimal(s.tie_breaker_ratio)
            .ties = s.ties
            .win_percentage = FormatDecimal(s.win_percentage)
            .wins = s.wins
            .created_at = s.created_at
            .updated_at = s.updated_at

        End With

    End Sub

    ' Appends all typed roster players onto the Export Team.Players list
    Private Sub FillExportRoster(ByVal roster As List(Of clsGameSummary_HockeyShift.RosterEntry),
                                 ByRef exportTeam As Export_HockeyShift_xml.Team)


        If roster IsNot Nothing Then
            For Each r As clsGameSummary_HockeyShift.RosterEntry In roster
                If r IsNot Nothing Then
                    Dim Player = New Export_HockeyShift_xml.Player
                    FillExportPlayer(r, Player)
                    exportTeam.Players.Add(Player)
                End If 'Create Player
            Next
        End If


    End Sub

    ' Copies one typed RosterEntry onto the Export player object, denormalizing
    ' the PersonId, Number, Position, Status, and photo metadata
    ' Goalie stats and roster stats are filled verbatim

    Private Sub FillExportPlayer(ByVal r As clsGameSummary_HockeyShift.RosterEntry,
                                 ByRef exportPlayer As Export_HockeyShift_xml.Player)

        Dim rPlayer As clsGameSummary_HockeyShift.Player = r.player
        ' A missing player or person is replaced with an empty instance. Every field below still
        ' maps, to that instance's defaults, instead of throwing and abandoning the export.
        If rPlayer Is Nothing Then rPlayer = New clsGameSummary_HockeyShift.Player()

        Dim rPerson As clsGameSummary_HockeyShift.Person = rPlayer.person
        If rPerson Is Nothing Then rPerson = New clsGameSummary_HockeyShift.Person()

        ' & treats Nothing as empty and Trim removes the leftover space. A first name "X" with no
        ' last name gives "X", and no names at all give "".
        Dim sFullName As String = (rPerson.first_name & " " & rPerson.last_name).Trim()

        ' LAUNCHPAD EXPORT - The player id is the unique external key on the
        ' consumer side, so prefix the full name with the HockeyShift person id.
        '------------------------------------------------------------------------

        If Not String.IsNullOrEmpty(rPerson.id) Then
            ' For example, person id "42" with name "First Last" gives "[42] First Last". Without
            ' an id the bare name is used, so two such players with the same name share one
            ' playerId.
            exportPlayer.playerId = "[" & rPerson.id & "] " & sFullName
        Else
            exportPlayer.playerId = sFullName
        End If

        exportPlayer.playerName = sFullName
        exportPlayer.playerFirstname = rPerson.first_name
        exportPlayer.playerLastname = rPerson.last_name
        exportPlayer.playerJersey = r.number
        exportPlayer.playerPosition = r.position
        exportPlayer.playerStatus = rPlayer.status
        exportPlayer.playerIsSpare = BoolTo01(r.is_spare)

        ' RAW FIELDS
        '------------------------------------------------------------------------
        ' CORE (PK / FK)  Provide all, swap later
        exportPlayer.rosterId = r.id                         ' PK
        exportPlayer.playerRecordId = rPlayer.id       ' FK to Players
        exportPlayer.playerTeamId = rPlayer.team_id    ' FK to Teams
        exportPlayer.personId = rPerson.id                 ' FK to Person
        ' Player photos are carried on the person
        exportPlayer.playerPhotoUrl_full = ImageUrl(rPerson.photo_url, "full")
        exportPlayer.playerPhotoUrl_50 = ImageUrl(rPerson.photo_url, "50")
        exportPlayer.playerPhotoUrl_95 = ImageUrl(rPerson.photo_url, "95")
        exportPlayer.playerPhotoUrl_100 = ImageUrl(rPerson.photo_url, "100")
        exportPlayer.playerPhotoUrl_140 = ImageUrl(rPerson.photo_url, "140")
        exportPlayer.playerPhotoUrl_200 = ImageUrl(rPerson.photo_url, "200")
        ' NEEDED AS FILTER INFO
        ' -- Roster
        exportPlayer.roster_created_at = r.created_at
        exportPlayer.roster_created_by_id = r.created_by_id
        exportPlayer.roster_updated_at = r.updated_at
        exportPlayer.roster_updated_by_id = r.updated_by_id
        ' -- Players
        exportPlayer.player_created_at = rPlayer.created_at
        exportPlayer.player_created_by_id = rPlayer.created_by_id
        exportPlayer.player_updated_at = rPlayer.updated_at
        exportPlayer.player_updated_by_id = rPlayer.updated_by_id
        ' -- Persons
        exportPlayer.person_created_at = rPerson.created_at
        exportPlayer.person_created_by_id = rPerson.created_by_id
        exportPlayer.person_updated_at = rPerson.updated_at
        exportPlayer.person_updated_by_id = rPerson.updated_by_id
        exportPlayer.person_deleted_at = rPerson.deleted_at
        exportPlayer.person_deleted_by_id = rPerson.deleted_by_id


        '------------------------------------------------------------------------

        Dim rStats As clsGameSummary_HockeyShift.RosterResult = r.stats
        ' Missing stats map as an empty RosterResult, giving default values rather than an
        ' exception.
        If rStats Is Nothing Then rStats = New clsGameSummary_HockeyShift.RosterResult

        ' Get Stats
        '------------------------------------------------------------------------
        ' roster result (skater counting stats)
        exportPlayer.playerStats_roster_id = rStats.roster_id
        exportPlayer.playerStats_goals = rStats.goals
        exportPlayer.playerStats_assists = rStats.assists
        exportPlayer.playerStats_points = rStats.points
        exportPlayer.playerStats_penalty_minutes = rStats.penalty_minutes
        exportPlayer.playerStats_penalty_time = rStats.penalty_time
        exportPlayer.playerStats_power_play_goals = rStats.power_play_goals
        exportPlayer.playerStats_short_handed_goals = rStats.short_handed_goals
        exportPlayer.playerStats_game_winning_goals = rStats.game_winning_goals
        exportPlayer.playerStats_overtime_goals = rStats.overtime_goals
        exportPlayer.playerStats_shootout_goals = rStats.shootout_goals
        exportPlayer.playerStats_shootout_misses = rStats.shootout_misses
        exportPlayer.playerStats_penalty_shot_goals = rStats.penalty_shot_goals
        exportPlayer.playerStats_penalty_shot_misses = rStats.penalty_shot_misses
        exportPlayer.playerStats_shots = rStats.shots
        exportPlayer.playerStats_shots_on_goal = rStats.shots_on_goal
        exportPlayer.playerStats_shots_missed = rStats.shots_missed
        exportPlayer.playerStats_shots_blocked = rStats.shots_blocked
        exportPlayer.playerStats_shots_saved = rStats.shots_saved
        exportPlayer.playerStats_scored_goals = rStats.scored_goals
        exportPlayer.playerStats_scoring_percentage = FormatDecimal(rStats.scoring_percentage)
        exportPlayer.playerStats_faceoff_wins = rStats.faceoff_wins
        exportPlayer.playerStats_faceoff_losses = rStats.faceoff_losses
        exportPlayer.playerStats_faceoff_win_percentage = FormatDecimal(rStats.faceoff_win_percentage)
        exportPlayer.playerStats_plus_minus = rStats.plus_minus
        exportPlayer.playerStats_hits = rStats.hits
        exportPlayer.playerStats_blocks = rStats.blocks
        exportPlayer.playerStats_giveaways = rStats.giveaways
        exportPlayer.playerStats_takeaways = rStats.takeaways
        exportPlayer.playerStats_time_played = rStats.time_played
        exportPlayer.playerStats_created_at = rStats.created_at
        exportPlayer.playerStats_updated_at = rStats.updated_at

        ' goalie_stats is null for skaters: an empty RosterGoalieResult
        ' renders blank goalie columns.
        Dim rGoalie As clsGameSummary_HockeyShift.RosterGoalieResult = r.goalie_stats
        If rGoalie Is Nothing Then rGoalie = New clsGameSummary_HockeyShift.RosterGoalieResult()

        ' Map goalie_stats from roster payload
        exportPlayer.goalieStats_roster_id = rGoalie.roster_id
        exportPlayer.goalieStats_decision = rGoalie.decision
        exportPlayer.goalieStats_time_played = rGoalie.time_played
        exportPlayer.goalieStats_minutes_played = rGoalie.minutes_played
        exportPlayer.goalieStats_shots_against = rGoalie.shots_against
        exportPlayer.goalieStats_goals_against = rGoalie.goals_against
        exportPlayer.goalieStats_saves = rGoalie.saves
        exportPlayer.goalieStats_save_percentage = FormatDecimal(rGoalie.save_percentage)
        exportPlayer.goalieStats_shutout = rGoalie.shutout
        exportPlayer.goalieStats_penalty_shot_goals_against = rGoalie.penalty_shot_goals_against
        exportPlayer.goalieStats_penalty_shot_saves = rGoalie.penalty_shot_saves
        exportPlayer.goalieStats_shootout_goals_against = rGoalie.shootout_goals_against
        exportPlayer.goalieStats_shootout_saves = rGoalie.shootout_saves
        exportPlayer.goalieStats_scored_goals_against = rGoalie.scored_goals_against
        exportPlayer.goalieStats_goals = rGoalie.goals
        exportPlayer.goalieStats_assists = rGoalie.assists
        exportPlayer.goalieStats_penalty_minutes = rGoalie.penalty_minutes
        exportPlayer.goalieStats_penalty_time = rGoalie.penalty_time
        exportPlayer.goalieStats_shots = rGoalie.shots
        exportPlayer.goalieStats_shots_on_goal = rGoalie.shots_on_goal
        exportPlayer.goalieStats_shots_missed = rGoalie.shots_missed
        exportPlayer.goalieStats_shots_blocked = rGoalie.shots_blocked
        exportPlayer.goalieStats_shots_saved = rGoalie.shots_saved
        exportPlayer.goalieStats_scored_goals = rGoalie.scored_goals
        exportPlayer.goalieStats_created_at = rGoalie.created_at
        exportPlayer.goalieStats_updated_at = rGoalie.updated_at
        '------------------------------------------------------------------------

    End Sub

    ' HELPER: Formats a numeric string to at most 3 decimal places
    Private Function FormatDecimal(ByVal sValue As String) As String

        If String.IsNullOrEmpty(sValue) Then Return sValue

        Dim d As Double
        If Double.TryParse(sValue, System.Globalization.NumberStyles.Float,
                           System.Globalization.CultureInfo.InvariantCulture, d) Then
            ' "0.###" keeps at most three decimals and drops trailing zeros. For example "0.91666"
            ' becomes "0.917", "3.5000" becomes "3.5", "12" stays "12". Float also accepts
            ' exponents, so "1e-4" becomes "0". The invariant culture keeps "." as the separator
            ' on any locale.
            Return d.ToString("0.###", System.Globalization.CultureInfo.InvariantCulture)
        End If

        ' Text that is not a number passes through unchanged. Null or empty input is returned as
        ' it came.
        Return sValue
    End Function

    ' HELPER Translate the boolean to 01 for schema
    Private Function BoolTo01(ByVal b As Boolean?) As String
        ' A null value collapses to 0.

        If b.HasValue AndAlso b.Value Then
            Return "1"
        Else
            Return "0"
        End If

    End Function

    ' RETURNS IMAGE URL
    Private Function ImageUrl(ByVal jImage As JToken, ByVal sSize As String) As String
        ' Every photo/logo member in the source is an object keyed by size
        ' ({"full":"...","50":"..."}) or null. Absent keys and nulls both
        ' return Nothing, and a plain string member is returned for the
        ' 'full' size only.
        If jImage Is Nothing Then Return Nothing


        Select Case jImage.Type

            Case JTokenType.Object
                ' The indexer on a JObject returns Nothing for an absent key, so a missing size
                ' and an explicit null both give Nothing.
                Dim jv As JToken = jImage(sSize)

                If jv Is Nothing OrElse jv.Type = JTokenType.Null Then Return Nothing

                ' ToString on a string JValue returns the raw text without JSON quotes.
                Return jv.ToString()


            Case JTokenType.String
                ' A plain string serves only the "full" size. Any other size, and arrays, numbers
                ' or other token types, fall through to Nothing.
                If sSize = "full" Then Return jImage.ToString()

        End Select

        Return Nothing

    End Function


End Class
