''' <summary>
''' A Windows Forms front end that picks an ASCOM focuser driver, connects to it, and moves it by
''' relative steps or to a typed absolute position. My.Settings keeps the driver id, move size and
''' increment size between runs: Load restores them and FormClosing saves them. Each move sends
''' driver.Move with a target kept within 0..MaxStep and starts TimerIsMoving, which polls IsMoving
''' and Position until the motion ends. SetUIState follows every connection change so that the
''' buttons track IsConnected. A KeyControl button added at load turns arrow, keypad and page keys
''' into clicks on the same buttons, so keyboard and mouse share one path.
''' </summary>
Public Class Form1
    Dim Ver As String = "v1.2"
    Dim VerDate As String = "12-May-2022"
    ''' <summary>
    ''' Last target or last read position. Relative moves add to this value rather than to a fresh
    ''' driver reading, so Connect, ButtonFocusPos and the timer keep it in step with the hardware.
    ''' </summary>
    Dim FocusPos As Integer = 0
    ''' <summary>
    ''' Relative step size, copied from NumericUpDownMoveSize by its ValueChanged handler. The step
    ''' buttons change it and then write it back to the box.
    ''' </summary>
    Dim MoveMultiplyer As Integer
    ''' <summary>
    ''' Cached from the driver at Connect. It stays zero until then, and the clamps and the move
    ''' size maximum rely on it.
    ''' </summary>
    Dim MaxStep As Integer
    Dim IncDecSize As Integer
    Public WithEvents KeyControl As New KeyButton '-------------declare ‘KeyControl' variable-----------updated--sep2007
    ''' <summary>
    ''' Blocks auto-repeat: KeyDown acts once, then waits until KeyUp clears this flag.
    ''' </summary>
    Dim KeyHeld As Boolean = False
    Dim IgnoreKey As Boolean = False

#Region "ASCOM Select and Connect"
    Private driver As ASCOM.DriverAccess.Focuser

    Private Sub buttonChoose_Click(sender As Object, e As EventArgs) Handles buttonChoose.Click
        ' The current id preselects the chooser. An empty result (Cancel) keeps the stored id.
        Dim chosen As String = ASCOM.DriverAccess.Focuser.Choose(My.Settings.DriverId)
        If Not String.IsNullOrEmpty(chosen) Then
            My.Settings.DriverId = chosen
            ' The driver is created but not connected, so SetProps can show its description and
            ' version and the Properties button becomes available.
            driver = New ASCOM.DriverAccess.Focuser(My.Settings.DriverId)
            SetProps()
        End If
        SetUIState()
    End Sub

    Private Sub buttonConnect_Click(sender As Object, e As EventArgs) Handles buttonConnect.Click
        If (IsConnected) Then
            driver.Connected = False
        Else
            Try
                ' A fresh driver object is built on each connect from the stored id, so a choice
                ' made in the chooser while disconnected takes effect here.
                driver = New ASCOM.DriverAccess.Focuser(My.Settings.DriverId)
                driver.Connected = True
                SetProps()
                FocusPos = driver.Position
                TextBoxPos.Text = Format(FocusPos, "00000")
                MaxStep = driver.MaxStep
                ' Caps the move size box at the focuser's range. A current Value above the new
                ' Maximum is pulled down to it.
                NumericUpDownMoveSize.Maximum = MaxStep
                LabelMaxStep.Text = "MaxStep = " & MaxStep
            Catch ex As System.Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ASCOM Connect Error")
            End Try
        End If
        SetUIState()
    End Sub

    Private Sub SetProps()
        Label1.Text = driver.Description
        LabelDriverVersion.Text = driver.DriverVersion
    End Sub

    Private Sub Form1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If (IsConnected) Then
            driver.Connected = False
        End If

        My.Settings.Movesize = NumericUpDownMoveSize.Value
        My.Settings.IncDecSize = NumericUpDownIncDec.Value
    End Sub

    Private Sub SetUIState()
        buttonConnect.Enabled = Not String.IsNullOrEmpty(My.Settings.DriverId)
        buttonChoose.Enabled = Not IsConnected
        buttonConnect.Text = IIf(IsConnected, "Disconnect", "Connect")
        ' The driver setup dialog is offered only while disconnected and once a driver object
        ' exists.
        ButtonProp.Enabled = Not IsConnected AndAlso driver IsNot Nothing

        ButtonFocusIn.Enabled = IsConnected
        ButtonFocusOut.Enabled = IsConnected
        ButtonFocusStop.Enabled = IsConnected
        ButtonFocusSet.Enabled = IsConnected
        ButtonFocusPos.Enabled = IsConnected
        ButtonStepInc.Enabled = IsConnected
        ButtonStepDec.Enabled = IsConnected
        KeyControl.Enabled = IsConnected

    End Sub

    Private ReadOnly Property IsConnected As Boolean
        Get
            If (driver Is Nothing) Then
                Return False
            End If
            ' The driver is asked each time rather than a flag being cached, so the UI follows the
            ' driver's own connection state.
            Return driver.Connected
        End Get
    End Property

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles Me.Load
        LabelVer.Text = Ver
        ToolTip1.SetToolTip(LabelVer, VerDate)
        ' The ValueChanged handlers below copy these values into MoveMultiplyer and IncDecSize.
        NumericUpDownMoveSize.Value = My.Settings.Movesize
        NumericUpDownIncDec.Value = My.Settings.IncDecSize
        If My.Settings.DriverId <> "" Then
            Try
                driver = New ASCOM.DriverAccess.Focuser(My.Settings.DriverId)
                Call SetProps()
            Catch ex As System.Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ASCOM Connect Error")
                ButtonProp.Enabled = False
            End Try
        Else
            ' With no stored id, Connect and Properties stay off until the chooser provides one.
            buttonConnect.Enabled = False
            ButtonProp.Enabled = False
        End If

        '-----------start of key control code section----------updated--sep2007
        ' KeyControl takes the size, position and caption of the hidden placeholder button.
        KeyControl.Size = ButtonKeyboardDummy.Size
        KeyControl.Location = ButtonKeyboardDummy.Location
        KeyControl.Text = ButtonKeyboardDummy.Text
        Me.Controls.Add(KeyControl)  '-----important-------make KeyControl click button control added on the fly 
        ToolTip1.SetToolTip(KeyControl, "Click to activate keyboard control")
        ' SetUIState enables this on Connect.
        KeyControl.Enabled = False 'disable the click control Keybutton
        ' Keeps it above the hidden placeholder so that it receives the clicks and the focus.
        KeyControl.BringToFront()

        '-----------end of key control code section----------updated--sep2007

    End Sub

    Private Sub ButtonProp_Click(sender As Object, e As EventArgs) Handles ButtonProp.Click
        driver.SetupDialog()
    End Sub
    Private Sub ButtonFocusPos_Click(sender As Object, e As EventArgs) Handles ButtonFocusPos.Click
        LabelMoving.Visible = False
        ' Re-reads the hardware position. Stop, the timer and KeyDown all reach this through
        ' PerformClick to resync FocusPos.
        FocusPos = driver.Position
        TextBoxPos.Text = Format(FocusPos, "00000")

    End Sub

    Private Sub ButtonFocusIn_Click(sender As Object, e As EventArgs) Handles ButtonFocusIn.Click
        If IsConnected Then
            ' CheckBoxRev swaps the direction of In and Out. For example, with FocusPos 100 and a
            ' step of 250, an unreversed In gives -150, which is clamped to 0.
            If Not CheckBoxRev.Checked Then
                FocusPos = FocusPos - MoveMultiplyer
                If FocusPos < 0 Then FocusPos = 0
                LabelMoving.Text = "Moving In"
            Else
                FocusPos = FocusPos + MoveMultiplyer
                ' The test uses the cached MaxStep, but the clamp reads the driver's value.
                If FocusPos > MaxStep Then FocusPos = driver.MaxStep
                LabelMoving.Text = "Moving Out"
            End If
            ' Move takes an absolute target. The timer then reports progress and detects the end
            ' of the move.
            driver.Move(FocusPos)
            TimerIsMoving.Enabled = True
        End If
    End Sub

    Private Sub ButtonFocusOut_Click(sender As Object, e As EventArgs) Handles ButtonFocusOut.Click
        If IsConnected Then
            If Not CheckBoxRev.Checked Then
                FocusPos = FocusPos + MoveMultiplyer
                If FocusPos > MaxStep Then FocusPos = driver.MaxStep
                LabelMoving.Text = "Moving Out"
            Else
                FocusPos = FocusPos - MoveMultiplyer
                If FocusPos < 0 Then FocusPos = 0
                LabelMoving.Text = "Moving In"
            End If
            driver.Move(FocusPos)
            TimerIsMoving.Enabled = True
        End If
    End Sub
    Private Sub ButtonFocusStop_Click(sender As Object, e As EventArgs) Handles ButtonFocusStop.Click
        If IsConnected Then
            ' The timer is stopped before Halt, so no tick polls the driver in the middle of the
            ' stop. The position is then re-read.
            TimerIsMoving.Enabled = False
            driver.Halt()
            ButtonFocusPos.PerformClick()
        End If
    End Sub
    Private Sub TimerIsMoving_Tick(sender As Object, e As EventArgs) Handles TimerIsMoving.Tick
        ' While disconnected the driver is not polled; the next tick after Connect carries on.
        If Not IsConnected Then Exit Sub
        LabelMoving.Visible = True
        ' Once motion has ended, polling stops and the final position is read through
        ' ButtonFocusPos.
        If driver.IsMoving = False Then
            LabelMoving.Visible = False
            TimerIsMoving.Enabled = False
            ButtonFocusPos.PerformClick()
        Else
            FocusPos = driver.Position
            TextBoxPos.Text = Format(FocusPos, "00000")
        End If
    End Sub
    Private Sub NumericUpDownMoveSize_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDownMoveSize.ValueChanged
        MoveMultiplyer = NumericUpDownMoveSize.Value
    End Sub

    Private Sub ButtonFocusSet_Click(sender As Object, e As EventArgs) Handles ButtonFocusSet.Click
        ' Text that is not a number is ignored; a number is clamped to 0..MaxStep, then converted
        ' and sent as an absolute target.
        If Not IsNumeric(TextBoxPos.Text) Then Exit Sub
        ' For example, "-5" becomes "00000", and "70000" with MaxStep 50000 becomes "50000".
        If CDbl(TextBoxPos.Text) < 0 Then TextBoxPos.Text = "00000"
        If CDbl(TextBoxPos.Text) > MaxStep Then
            TextBoxPos.Text = Format(MaxStep, "00000")
        End If
        ' CInt rounds a fractional entry, so "123.6" gives 124.
        FocusPos = CInt(TextBoxPos.Text)
        driver.Move(FocusPos)
        LabelMoving.Text = "Moving to " & FocusPos
        TimerIsMoving.Enabled = True
    End Sub

    Private Sub NumericUpDownIncDec_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDownIncDec.ValueChanged
        IncDecSize = NumericUpDownIncDec.Value
    End Sub
    Private Sub ButtonStepInc_Click(sender As Object, e As EventArgs) Handles ButtonStepInc.Click
        ' The step is kept within 0..10000, matching the designer range of the move size box, and
        ' within the box's Maximum, which Connect lowers to a smaller MaxStep; setting Value raises
        ' ValueChanged, which writes MoveMultiplyer back.
        MoveMultiplyer = MoveMultiplyer + IncDecSize
        ' For example, 9800 + 500 becomes 10000. After Connect with MaxStep 5000, the next line
        ' lowers this to 5000.
        If MoveMultiplyer > 10000 Then MoveMultiplyer = 10000
        If MoveMultiplyer > NumericUpDownMoveSize.Maximum Then MoveMultiplyer = NumericUpDownMoveSize.Maximum
        NumericUpDownMoveSize.Value = MoveMultiplyer
    End Sub

    Private Sub ButtonStepDec_Click(sender As Object, e As EventArgs) Handles ButtonStepDec.Click
        MoveMultiplyer = MoveMultiplyer - IncDecSize
        ' Only the lower bound needs guarding here, since subtraction cannot push the step past
        ' the maximum.
        If MoveMultiplyer < 0 Then MoveMultiplyer = 0
        NumericUpDownMoveSize.Value = MoveMultiplyer
    End Sub
    '-----------start of key control code---------------updated--sep2007
    Private Sub KeyControl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KeyControl.KeyDown
        ' Acts only on the first KeyDown of a press. Held keys repeat KeyDown, and KeyHeld stops
        ' each repeat from sending another move.
        If IgnoreKey = False AndAlso KeyHeld = False Then
            Select Case e.KeyCode
                ' The Alt key sets IgnoreKey instead of acting.
                Case Keys.Menu
                    IgnoreKey = True
                Case Else
                    IgnoreKey = False
                    ' Every key other than Alt halts first and re-reads the position, so a move
                    ' key starts from where the focuser actually stopped. Any other key only stops
                    ' it.
                    driver.Halt()
                    ButtonFocusPos.PerformClick()
                    Select Case e.KeyCode
                        Case Keys.Down, Keys.NumPad2 'down arrow or keypad2
                            ButtonFocusOut.PerformClick()
                        Case Keys.Up, Keys.NumPad5 'up arrow or keypad5
                            ButtonFocusIn.PerformClick()
                        Case Keys.Right, Keys.NumPad3, Keys.PageUp 'right arrow or keypad3 or PageUp
                            ButtonStepInc.PerformClick()
                        Case Keys.Left, Keys.NumPad1, Keys.PageDown 'left arrow or keypad1 or PageDn
                            ButtonStepDec.PerformClick()
                        Case Else 'process all other keys
                    End Select
            End Select
            ' Set for Alt as well, so the next KeyDown is ignored until KeyUp.
            KeyHeld = True
        End If
    End Sub

    Private Sub KeyControl_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KeyControl.KeyUp
        ' While IgnoreKey is True, KeyHeld stays True and KeyDown keeps ignoring input, until Alt
        ' is released.
        If e.KeyCode = Keys.Menu Then IgnoreKey = False
        ' For example, pressing Alt leaves KeyHeld True until Alt itself is released, and that
        ' KeyUp then clears both flags.
        If IgnoreKey = False Then KeyHeld = False
    End Sub

    '--------------help button for the key strokes and usage-------------------------------
    Private Sub Label3_Click(sender As Object, e As EventArgs) Handles Label3.Click
        Dim s As String
        ' This text mirrors the key mapping in KeyControl_KeyDown, so the two must be changed
        ' together.
        s = "Focus-In = Up Arrow, KeyPad 5" & vbCrLf & "Focus-Out = Down Arrow, KeyPad 2" & vbCrLf & "Step-Inc = Right Arrow, KeyPad 3, PgUp" & vbCrLf & "Step-Dec = Left Arrow, KeyPad 1, PgDn" & vbCrLf & "Stop-Focuser = All other keys"
        MsgBox(s, MsgBoxStyle.Information, "AFC - Keyboard usage")
    End Sub

    Private Sub KeyControl_GotFocus(sender As Object, e As EventArgs) Handles KeyControl.GotFocus
        ' LabelKey is visible only while KeyControl has focus, which is when keystrokes drive the
        ' focuser.
        LabelKey.Visible = True
    End Sub

    Private Sub KeyControl_LostFocus(sender As Object, e As EventArgs) Handles KeyControl.LostFocus
        LabelKey.Visible = False
    End Sub
    '-----------end of key control code---------------updated--sep2007
#End Region

End Class
