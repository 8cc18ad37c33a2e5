Imports ASCOM.DriverAccess

' What the program does as a whole: its start, and the settings it keeps between runs.
Public Class ProgramTests
    <Fact>
    Public Sub StartShowsTheMainWindowWithConnectDisabledUntilAFocuserIsChosen()
        ' A user with no saved settings starts with no driver chosen, so Connect is disabled.
        Assert.Equal("ASCOM.PELSANIA.Form1 v1.2 Connect enabled: False", ProgramRun.Start("Describe", "FirstStart"))
    End Sub

    <Fact>
    Public Sub SettingsAreSavedAtCloseAndRestoredAtTheNextStart()
        ' A new user name gives the domain its own settings file, so no earlier run's saved
        ' settings can show through.
        Dim newUser = Guid.NewGuid().ToString()
        ProgramRun.Start("ChangeSettings", newUser)
        ' The second run must read back everything the first saved at close: step, inc/dec,
        ' reverse, driver id, description and location.
        Assert.Equal("3500 300 True ASCOM.Simulator.Focuser Simulated focuser {X=321,Y=123}", ProgramRun.Start("ReadSettings", newUser))
    End Sub
End Class

' What the tests above do on the running program's main window.
Public Class Scripts
    Public Function Describe(ByVal f As Form) As String
        Return f.GetType().FullName & " " & Text(f, "LabelVer") & " Connect enabled: " & Find(Of Button)(f, "buttonConnect").Enabled
    End Function

    Public Function ChangeSettings(ByVal f As Form) As String
        ' Queued before the click, because the chooser blocks it until answered.
        Answer(Sub(d) Submit(d, Focuser.SimulatorId))
        Click(f, "buttonChoose")
        Find(Of NumericUpDown)(f, "NumericUpDownMoveSize").Value = 3500
        Find(Of NumericUpDown)(f, "NumericUpDownIncDec").Value = 300
        Find(Of CheckBox)(f, "CheckBoxRev").Checked = True
        f.Location = New Drawing.Point(321, 123)
        Return ""
    End Function

    Public Function ReadSettings(ByVal f As Form) As String
        Return String.Join(" ", Text(f, "NumericUpDownMoveSize"), Text(f, "NumericUpDownIncDec"), Find(Of CheckBox)(f, "CheckBoxRev").Checked,
                           Text(f, "labelDriverId"), Text(f, "Label1"), f.Location)
    End Function
End Class
