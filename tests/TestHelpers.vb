Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the program's forms as a user would, behind the warranty check: frmMain is built but
''' never shown, its Load steps after the check are run, and handlers are called as a click would.
''' </summary>
Module TestHelpers
    Private Const ALL As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
    Public Const GOOD_KEY As String = "demo-key-1234"

    ''' <summary>A fresh LocalApplicationData (Mono reads $XDG_DATA_HOME), so each test starts on a first run.</summary>
    Function NewDataHome() As String
        Dim sHome As String = NewTempFolder()
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", sHome)
        Return sHome
    End Function

    Function NewTempFolder() As String
        Dim sFolder As String = Path.Combine(Path.GetTempPath(), "hs-test-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(sFolder)
        Return sFolder
    End Function

    Function DataFolder(sHome As String) As String
        Return Path.Combine(sHome, "ObraVia", "HockeyShift_API")
    End Function

    Function CallPrivate(target As Object, sName As String, ParamArray args As Object()) As Object
        Return target.GetType().GetMethod(sName, ALL).Invoke(target, args)
    End Function

    Function Click(target As Object, sHandler As String) As Object
        Return CallPrivate(target, sHandler, Nothing, EventArgs.Empty)
    End Function

    Function Member(Of T)(target As Object, sName As String) As T
        Dim prop As PropertyInfo = target.GetType().GetProperty(sName, ALL)
        If prop IsNot Nothing Then Return CType(prop.GetValue(target), T)
        Return CType(target.GetType().GetField(sName, ALL).GetValue(target), T)
    End Function

    ''' <summary>frmMain with what frmMain_Load does after the warranty check.</summary>
    Function NewMainForm() As frmMain
        Dim f As New frmMain()
        CallPrivate(f, "SetTitle", "Stopped")
        CallPrivate(f, "InitTrayIcon")
        f.ReadGlobProgramSettings()
        CallPrivate(f, "ApplySettingsToAPI")
        CallPrivate(f, "UpdateGameLabels")
        Return f
    End Function

    ''' <summary>Saves settings for a game as Settings OK would, and builds frmMain on them.</summary>
    Function MainFormForGame(sGameId As String, Optional sExportFolder As String = "") As frmMain
        Dim f As New frmMain()
        With f.glob_ProgramSettings
            .ApiKey = GOOD_KEY
            .GameId = sGameId
            .ExportFolder = sExportFolder
        End With
        f.SaveGlobProgramSettings()
        Return NewMainForm()
    End Function

    Function LogText(f As Form) As String
        Return String.Join(vbLf, Member(Of ListBox)(f, "lstLogs").Items.Cast(Of Object)())
    End Function

    ''' <summary>
    ''' Runs the action once a form of type T (that match accepts) is open in a modal loop of this
    ''' thread, as a dialog or a MsgBox is. Check afterwards says whether it was seen and rethrows
    ''' what the action threw, after the form was closed.
    ''' </summary>
    Class FormWatch(Of T As Form)
        Private WithEvents tmr As New Timer With {.Interval = 50}
        Private ReadOnly Action As Action(Of T)
        Private ReadOnly Match As Func(Of T, Boolean)
        Public Seen As T
        Public Failure As Exception

        Sub New(action As Action(Of T), Optional match As Func(Of T, Boolean) = Nothing)
            Me.Action = action
            Me.Match = match
            tmr.Start()
        End Sub

        Private Sub tmr_Tick(sender As Object, e As EventArgs) Handles tmr.Tick
            Dim frm As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Visible AndAlso (Match Is Nothing OrElse Match(x)))
            If frm Is Nothing Then Return
            tmr.Stop()
            Seen = frm
            Try
                Action(frm)
            Catch ex As Exception
                Failure = ex
                frm.Close()
            End Try
        End Sub

        Sub Check()
            tmr.Stop()
            If Failure IsNot Nothing Then Throw New Exception("In " & GetType(T).Name & ": " & Failure.Message, Failure)
            Assert.True(Seen IsNot Nothing, GetType(T).Name & " was not shown")
        End Sub
    End Class

    ''' <summary>Closes the next message box (Mono's MessageBoxForm) with its default button, after noting its text.</summary>
    Function CloseNextMessageBox(Optional texts As List(Of String) = Nothing) As FormWatch(Of Form)
        Return New FormWatch(Of Form)(Sub(box)
                                          If texts IsNot Nothing Then texts.Add(box.Text & ": " & Member(Of String)(box, "msgbox_text"))
                                          box.AcceptButton.PerformClick()
                                      End Sub, Function(x) x.GetType().Name = "MessageBoxForm")
    End Function

    ''' <summary>The stats stand-in's data file, which the test command hands over to edit.</summary>
    Function StandInData() As String
        Return Environment.GetEnvironmentVariable("STATSAPI_DATA")
    End Function
End Module
