Imports System.Reflection
Imports ASCOM.DriverAccess
Imports ASCOM.PELSANIA

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Each job of the main window, on the simulated focuser.
Public Class Form1Tests
    ''' <summary>
    ''' Every Focuser object reads the same shared simulator state, so this one sees where the
    ''' window's focuser stands and can move it behind the window's back.
    ''' </summary>
    Const Sim As String = Focuser.SimulatorId
    ReadOnly focuser As New Focuser(Sim)

    <Fact>
    Public Sub ChooseStoresTheChosenFocuserAndCancelKeepsIt()
        Dim f = Open("")
        Assert.False(Find(Of Button)(f, "buttonConnect").Enabled)
        ' Answer is queued before the click because the chooser's input box is modal and holds the
        ' click until answered. Cancel on an empty id makes Choose return an empty string, so no
        ' driver is stored and Properties stays disabled.
        Answer(Sub(d) d.CancelButton.PerformClick())
        Click(f, "buttonChoose")
        Assert.False(Find(Of Button)(f, "ButtonProp").Enabled)
        Answer(Sub(d) Submit(d, Sim))
        Click(f, "buttonChoose")
        Assert.Equal(Sim, Settings.DriverId)
        Assert.Equal({Sim, "Simulated focuser", "1.0"}, {Text(f, "labelDriverId"), f.Label1.Text, f.LabelDriverVersion.Text})
        Assert.True(Find(Of Button)(f, "buttonConnect").Enabled)

        ' On a second choice the input box opens preset with the stored id. The test expects a
        ' cancel to keep that id, even though Choose returns an empty string then.
        Dim preset As String = Nothing
        Answer(Sub(d)
                   preset = d.Controls.OfType(Of TextBox)().First().Text
                   d.CancelButton.PerformClick()
               End Sub)
        Click(f, "buttonChoose")
        Assert.Equal(Sim, preset)
        Assert.Equal(Sim, Settings.DriverId)
        Assert.True(Find(Of Button)(f, "buttonConnect").Enabled)
        f.Close()
    End Sub

    <Fact>
    Public Sub ConnectShowsTheFocuserAndDisconnectTurnsItBack()
        ' Positions show zero-padded to five digits, and the move size's Maximum follows the
        ' focuser's MaxStep.
        Dim f = Connected(1234, maxStep:=8000)
        Assert.Equal({"01234", "MaxStep = 8000", "Disconnect"}, {f.TextBoxPos.Text, f.LabelMaxStep.Text, Text(f, "buttonConnect")})
        Assert.Equal(8000D, f.NumericUpDownMoveSize.Maximum)
        AssertConnected(f, True)
        Click(f, "buttonConnect")
        Assert.Equal("Connect", Text(f, "buttonConnect"))
        AssertConnected(f, False)

        ' Moving out by the default step of 2000 takes one second at 2000 steps a second.
        ' Disconnecting at once must freeze the shown position while the shared simulator keeps
        ' moving. Reconnecting picks the move up again: 1234 + 2000 shows as 03234.
        Click(f, "buttonConnect")
        Click(f, "ButtonFocusOut")
        Click(f, "buttonConnect")
        Dim until = Date.Now.AddMilliseconds(500)
        Pump(Function() Date.Now < until)
        Assert.Equal("01234", f.TextBoxPos.Text)
        Click(f, "buttonConnect")
        WaitForTheMove(f)
        Assert.Equal("03234", f.TextBoxPos.Text)
        f.Close()
    End Sub

    ''' <summary>
    ''' Checks that the move controls and the key control are enabled only while connected, and that
    ''' Choose and Properties are enabled only while disconnected.
    ''' </summary>
    Sub AssertConnected(ByVal f As Form1, ByVal connected As Boolean)
        For Each name In {"ButtonFocusIn", "ButtonFocusOut", "ButtonFocusStop", "ButtonFocusSet", "ButtonFocusPos", "ButtonStepInc", "ButtonStepDec"}
            Assert.Equal(connected, Find(Of Button)(f, name).Enabled)
        Next
        Assert.Equal(connected, f.KeyControl.Enabled)
        Assert.Equal(Not connected, Find(Of Button)(f, "buttonChoose").Enabled)
        Assert.Equal(Not connected, Find(Of Button)(f, "ButtonProp").Enabled)
    End Sub

    <Fact>
    Public Sub ConnectToAFocuserThatIsNotInstalledSaysSoAndStaysDisconnected()
        ' The Focuser constructor throws for any id but the simulator's. The test expects that
        ' error in a box captioned "ASCOM Connect Error", naming the id, with the window left
        ' disconnected.
        Dim f = Open(Sim)
        Settings.DriverId = "ASCOM.Missing.Focuser"
        Dim message As String = Nothing
        Answer(Sub(d)
                   message = d.Text & ": " & MessageText(d)
                   d.Close()
               End Sub)
        Click(f, "buttonConnect")
        Assert.Contains("ASCOM Connect Error: ", message)
        Assert.Contains("ASCOM.Missing.Focuser", message)
        AssertConnected(f, False)
        f.Close()

        ' This answer closes any dialog that opens while a window loads with an uninstalled driver
        ' stored.
        Answer(Sub(d) d.Close())
        f = Open("ASCOM.Missing.Focuser")
        Assert.False(Find(Of Button)(f, "ButtonProp").Enabled)
        Assert.Contains(f.KeyControl, f.Controls.Cast(Of Control)())
        f.Close()
    End Sub

    <Fact>
    Public Sub PropertiesSetsTheMaxStepThatConnectShows()
        Dim f = Open(Sim)
        ' The setup dialog writes the simulator's shared max step, which a later connect reads.
        ' Connected sets it again for each test, so no value leaks between tests.
        Answer(Sub(d) Submit(d, "7000"))
        Click(f, "ButtonProp")
        Click(f, "buttonConnect")
        Assert.Equal("MaxStep = 7000", f.LabelMaxStep.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub FocusOutAndInMoveByTheStepWhileTheMovingLabelAndPositionFollow()
        ' 5000 out by 2000 is 07000. The shown texts are compared as strings, which works because
        ' zero-padding to five digits makes string order match number order. At least one reading
        ' must fall strictly between start and end.
        Dim f = Connected(5000)
        Click(f, "ButtonFocusOut")
        Assert.Equal("Moving Out", f.LabelMoving.Text)
        Dim shown As New List(Of String)
        Pump(Function()
                 If f.LabelMoving.Visible Then shown.Add(f.TextBoxPos.Text)
                 Return f.TimerIsMoving.Enabled
             End Function)
        Assert.Contains(shown, Function(p) p > "05000" AndAlso p < "07000")
        Assert.False(f.LabelMoving.Visible)
        Assert.Equal("07000", f.TextBoxPos.Text)
        Click(f, "ButtonFocusIn")
        Assert.Equal("Moving In", f.LabelMoving.Text)
        WaitForTheMove(f)
        Assert.Equal("05000", f.TextBoxPos.Text)
        f.Close()
    End Sub

    Sub WaitForTheMove(ByVal f As Form1)
        Pump(Function() f.TimerIsMoving.Enabled)
    End Sub

    <Fact>
    Public Sub FocusMovesAreClampedToTheRangeAndReverseSwapsInAndOut()
        ' With max 2500: 1500 in by 2000 clamps at 00000. Reversed, In moves out to 02000, then
        ' 4000 clamps to 02500. Reversed Out moves in to 00500.
        Dim f = Connected(1500, maxStep:=2500)
        Click(f, "ButtonFocusIn")
        WaitForTheMove(f)
        Assert.Equal("00000", f.TextBoxPos.Text)
        f.CheckBoxRev.Checked = True
        Click(f, "ButtonFocusIn")
        Assert.Equal("Moving Out", f.LabelMoving.Text)
        WaitForTheMove(f)
        Assert.Equal("02000", f.TextBoxPos.Text)
        Click(f, "ButtonFocusIn")
        WaitForTheMove(f)
        Assert.Equal("02500", f.TextBoxPos.Text)
        Click(f, "ButtonFocusOut")
        Assert.Equal("Moving In", f.LabelMoving.Text)
        WaitForTheMove(f)
        Assert.Equal("00500", f.TextBoxPos.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub FocusStopHaltsTheMoveWhereItIs()
        ' A 10000-step move takes five seconds, so stopping just past 500 must leave the focuser
        ' between 500 and 9999. It must also stay there over the 300 ms sleep.
        Dim f = Connected(0)
        f.NumericUpDownMoveSize.Value = 10000
        Click(f, "ButtonFocusOut")
        Pump(Function() focuser.Position < 500)
        Click(f, "ButtonFocusStop")
        Dim stoppedAt = focuser.Position
        Threading.Thread.Sleep(300)
        Assert.Equal(stoppedAt, focuser.Position)
        Assert.InRange(stoppedAt, 500, 9999)
        Assert.Equal(Format(stoppedAt, "00000"), f.TextBoxPos.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub GetFocusPositionShowsWhereTheFocuserIs()
        ' The move is made directly on the simulator, so only the Get Position button can bring
        ' 01500 into the box.
        Dim f = Connected(1000)
        focuser.Move(1500)
        Pump(Function() focuser.IsMoving)
        Click(f, "ButtonFocusPos")
        Assert.Equal("01500", f.TextBoxPos.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub SetFocusPositionMovesThereClampedToMaxStep()
        ' Typed targets clamp into 0 to MaxStep: 99999 becomes 3000 and -50 becomes 0. Text that
        ' is not a number starts no move.
        Dim f = Connected(1000, maxStep:=3000)
        f.TextBoxPos.Text = "2000"
        Click(f, "ButtonFocusSet")
        Assert.Equal("Moving to 2000", f.LabelMoving.Text)
        WaitForTheMove(f)
        Assert.Equal("02000", f.TextBoxPos.Text)
        f.TextBoxPos.Text = "99999"
        Click(f, "ButtonFocusSet")
        Assert.Equal("Moving to 3000", f.LabelMoving.Text)
        WaitForTheMove(f)
        Assert.Equal(3000, focuser.Position)
        f.TextBoxPos.Text = "-50"
        Click(f, "ButtonFocusSet")
        Assert.Equal("Moving to 0", f.LabelMoving.Text)
        WaitForTheMove(f)
        f.TextBoxPos.Text = "abc"
        Click(f, "ButtonFocusSet")
        Assert.False(f.TimerIsMoving.Enabled)
        f.Close()
    End Sub

    <Fact>
    Public Sub StepButtonsChangeTheStepByIncDecWithin0To10000()
        ' Open stores a step of 2000. With inc/dec 300: 2300, then 1700. 9800 + 300 caps at 10000
        ' although MaxStep is 50000, and 200 - 300 floors at 0.
        Dim f = Connected(0)
        Dim stepSize = f.NumericUpDownMoveSize
        f.NumericUpDownIncDec.Value = 300
        Click(f, "ButtonStepInc")
        Assert.Equal(2300D, stepSize.Value)
        Click(f, "ButtonStepDec")
        Click(f, "ButtonStepDec")
        Assert.Equal(1700D, stepSize.Value)
        stepSize.Value = 9800
        Click(f, "ButtonStepInc")
        Assert.Equal(10000D, stepSize.Value)
        stepSize.Value = 200
        Click(f, "ButtonStepDec")
        Assert.Equal(0D, stepSize.Value)
        f.Close()

        ' With MaxStep 8000 the lower cap applies: 7800 + the default 500 stops at 8000.
        f = Connected(0, maxStep:=8000)
        f.NumericUpDownMoveSize.Value = 7800
        Click(f, "ButtonStepInc")
        Assert.Equal(8000D, f.NumericUpDownMoveSize.Value)
        f.Close()
    End Sub

    <Fact>
    Public Sub ArrowKeysButtonSteersTheFocuserFromTheKeyboard()
        ' IsInputKey must accept the arrows, so they reach the control instead of moving focus. Up
        ' and NumPad5 move in, Down and NumPad2 move out, and any other key, such as A, stops the
        ' focuser.
        Dim f = Connected(5000)
        Dim keyButton = f.KeyControl
        Dim moving = f.LabelMoving
        Dim stepSize = f.NumericUpDownMoveSize
        keyButton.Focus()
        Assert.True(f.LabelKey.Visible)
        Assert.True(keyButton.GetType().GetMethod("IsInputKey", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(keyButton, {Keys.Up}))

        For Each key In {Keys.Up, Keys.Down, Keys.NumPad5, Keys.NumPad2}
            Press(keyButton, key)
            Assert.Equal(If(key = Keys.Up OrElse key = Keys.NumPad5, "Moving In", "Moving Out"), moving.Text)
        Next
        Press(keyButton, Keys.A)
        Assert.False(focuser.IsMoving)

        ' Right, NumPad3 and PageUp each add the inc/dec of 500, so 2000 becomes 3500. Left,
        ' NumPad1 and PageDown take it back to 2000.
        For Each key In {Keys.Right, Keys.NumPad3, Keys.PageUp}
            Press(keyButton, key)
        Next
        Assert.Equal(3500D, stepSize.Value)
        For Each key In {Keys.Left, Keys.NumPad1, Keys.PageDown}
            Press(keyButton, key)
        Next
        Assert.Equal(2000D, stepSize.Value)

        ' An extra key-down before a full press still changes the step only once: 2000 to 2500.
        ' While Alt (Keys.Menu) is held, Right is ignored, and it steps again once Alt is
        ' released.
        Raise(keyButton, "OnKeyDown", New KeyEventArgs(Keys.Right))
        Press(keyButton, Keys.Right)
        Assert.Equal(2500D, stepSize.Value)
        Raise(keyButton, "OnKeyDown", New KeyEventArgs(Keys.Menu))
        Press(keyButton, Keys.Right)
        Raise(keyButton, "OnKeyUp", New KeyEventArgs(Keys.Menu))
        Assert.Equal(2500D, stepSize.Value)
        Press(keyButton, Keys.Right)
        Assert.Equal(3000D, stepSize.Value)

        ' The key hint label shows only while the key control has focus.
        Find(Of Button)(f, "buttonConnect").Focus()
        Assert.False(f.LabelKey.Visible)
        f.Close()
    End Sub

    ''' <summary>
    ''' Calls the control's protected handlers, so keys arrive without a real keyboard.
    ''' </summary>
    Sub Press(ByVal keyButton As Control, ByVal key As Keys)
        Raise(keyButton, "OnKeyDown", New KeyEventArgs(key))
        Raise(keyButton, "OnKeyUp", New KeyEventArgs(key))
    End Sub

    <Fact>
    Public Sub QuestionMarkShowsTheKeyUsage()
        Dim f = Open("")
        Dim message As String = Nothing
        Answer(Sub(d)
                   message = d.Text & ": " & MessageText(d)
                   d.Close()
               End Sub)
        ' Clicking this label must open a box captioned "AFC - Keyboard usage" that lists the
        ' keys.
        Raise(f.Label3, "OnClick", EventArgs.Empty)
        Assert.StartsWith("AFC - Keyboard usage: Focus-In = Up Arrow, KeyPad 5", message)
        Assert.Contains("Stop-Focuser = All other keys", message)
        f.Close()
    End Sub
End Class
