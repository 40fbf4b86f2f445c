''' <summary>
''' Checks that checkProgramSettings, the warranty check frmMain_Load makes before its other steps,
''' refuses when ProgramSettings.pgm under the Launchpad folder is missing, holds a warranty date
''' already passed or not a date, or lacks the date.
''' </summary>
Public Class StartTests
    Private Function WarrantyAccepted() As Boolean
        ' Called by reflection on a new form, because the method is private.
        Return CBool(CallPrivate(New frmMain(), "checkProgramSettings"))
    End Function

    <Fact>
    Public Sub WarrantyCheckRefusesWithoutFileOrWithExpiredDate()
        Dim sHome As String = NewDataHome()
        Assert.False(WarrantyAccepted())

        Dim sLaunchPad As String = Path.Combine(sHome, "ObraVia", "Launchpad")
        Directory.CreateDirectory(sLaunchPad)
        For Each sContent As String In {"<clsProgramSettings><SoftwareWarrantyDate>" & Today.AddDays(-1).ToString("yyyy-MM-dd") & "</SoftwareWarrantyDate></clsProgramSettings>",
                                        "<clsProgramSettings><SoftwareWarrantyDate>not a date</SoftwareWarrantyDate></clsProgramSettings>",
                                        "<clsProgramSettings />"}
            File.WriteAllText(Path.Combine(sLaunchPad, "ProgramSettings.pgm"), sContent)
            Assert.False(WarrantyAccepted())
        Next
    End Sub
End Class
