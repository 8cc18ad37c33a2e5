' Stand-in for the ASCOM Platform's driver access to a focuser, with one simulated focuser
' behind it: this machine has neither COM, nor the ASCOM Platform, nor a focuser.

Public Class Focuser
    Public Const SimulatorId As String = "ASCOM.Simulator.Focuser"
    Const StepsPerSecond As Integer = 2000

    ' The simulated focuser is one device: every Focuser object of the process sees it.
    Shared startPos As Integer = 0
    Shared target As Integer = 0
    Shared moveStart As Date = Date.Now
    Shared maxSteps As Integer = 50000

    ' The chooser: only the simulated focuser is installed.
    Public Shared Function Choose(ByVal id As String) As String
        If id = "" Then id = SimulatorId
        id = InputBox("Focuser driver id:", "ASCOM Focuser Chooser", id)
        Return IIf(id = SimulatorId, id, "")
    End Function

    Public Sub New(ByVal id As String)
        If id <> SimulatorId Then Throw New Exception("Focuser driver " & id & " is not installed")
    End Sub

    Public Property Connected As Boolean

    Public ReadOnly Property Description As String
        Get
            Return "Simulated focuser"
        End Get
    End Property

    Public ReadOnly Property DriverVersion As String
        Get
            Return "1.0"
        End Get
    End Property

    Public ReadOnly Property MaxStep As Integer
        Get
            Return maxSteps
        End Get
    End Property

    ' Where the focuser is now, worked out from the time since the move began.
    Public ReadOnly Property Position As Integer
        Get
            Dim travelled As Double = (Date.Now - moveStart).TotalSeconds * StepsPerSecond
            If Math.Abs(target - startPos) <= travelled Then Return target
            Return startPos + Math.Sign(target - startPos) * CInt(travelled)
        End Get
    End Property

    Public ReadOnly Property IsMoving As Boolean
        Get
            Return Position <> target
        End Get
    End Property

    Public Sub Move(ByVal position As Integer)
        startPos = Me.Position
        target = position
        moveStart = Date.Now
    End Sub

    Public Sub Halt()
        Move(Position)
    End Sub

    Public Sub SetupDialog()
        Dim value As Integer
        If Integer.TryParse(InputBox("Max step:", "Simulated Focuser Setup", CStr(maxSteps)), value) Then maxSteps = value
    End Sub
End Class
