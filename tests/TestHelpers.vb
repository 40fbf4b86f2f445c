Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the program's forms as a user would, behind the warranty check: frmMain is built but
''' never shown, its Load steps after the check are run, and handlers are called as a click would.
''' </summary>
Module TestHelpers
    Private Const ALL As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic

    ''' <summary>A fresh LocalApplicationData (Mono reads $XDG_DATA_HOME), so each test starts on a first run.</summary>
    Function NewDataHome() As String
        Dim sHome As String = Path.Combine(Path.GetTempPath(), "hs-test-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(sHome)
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", sHome)
        Return sHome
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

    Function LogText(f As frmMain) As String
        Return String.Join(vbLf, Member(Of ListBox)(f, "lstLogs").Items.Cast(Of Object)())
    End Function

    ''' <summary>
    ''' Runs the action once a form of type T is open in a modal loop of this thread (a dialog or a
    ''' MsgBox). Returns the timer, so a test can check that the form was seen.
    ''' </summary>
    Function WhenOpen(Of T As Form)(action As Action(Of T), Optional match As Func(Of T, Boolean) = Nothing) As Timer
        Dim tmr As New Timer With {.Interval = 50}
        AddHandler tmr.Tick, Sub()
                                 Dim frm As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Visible AndAlso (match Is Nothing OrElse match(x)))
                                 If frm Is Nothing Then Return
                                 tmr.Stop()
                                 tmr.Tag = frm
                                 action(frm)
                             End Sub
        tmr.Start()
        Return tmr
    End Function

    ''' <summary>Closes the next message box with its default button; returns its timer.</summary>
    Function CloseNextMessageBox() As Timer
        Return WhenOpen(Of Form)(Sub(box)
                                     If box.AcceptButton IsNot Nothing Then box.AcceptButton.PerformClick() Else box.Close()
                                 End Sub, Function(x) x.GetType().Name = "MessageBoxForm")
    End Function

    ''' <summary>The stats stand-in's data file, which the test command hands over to edit.</summary>
    Function StandInData() As String
        Return Environment.GetEnvironmentVariable("STATSAPI_DATA")
    End Function
End Module
