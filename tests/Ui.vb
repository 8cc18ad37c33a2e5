Imports System.Reflection
Imports ASCOM.DriverAccess
Imports ASCOM.PELSANIA

' Drives Form1's controls as a user would, and answers the dialogs that they open.
Module Ui
    Public ReadOnly Settings As Global.ASCOM.PELSANIA.My.MySettings = Global.ASCOM.PELSANIA.My.MySettings.Default

    ' Shows a new main window with the given driver id and the default steps stored.
    Public Function Open(ByVal driverId As String) As Form1
        Settings.DriverId = driverId
        Settings.Movesize = 2000
        Settings.IncDecSize = 500
        Settings.RevDir = False
        Dim f As New Form1()
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ' Opens a main window on the simulated focuser, standing at position, and connects it.
    Public Function Connected(ByVal position As Integer, Optional ByVal maxStep As Integer = 50000) As Form1
        Answer(Sub(d) Submit(d, CStr(maxStep)))
        Dim focuser As New Focuser(Focuser.SimulatorId)
        focuser.SetupDialog()
        focuser.Move(position)
        Pump(Function() focuser.IsMoving)
        Dim f = Open(Focuser.SimulatorId)
        Click(f, "buttonConnect")
        Return f
    End Function

    Public Function Find(Of T As Control)(ByVal f As Form, ByVal name As String) As T
        Return CType(f.Controls.Find(name, True)(0), T)
    End Function

    Public Function Text(ByVal f As Form, ByVal name As String) As String
        Return Find(Of Control)(f, name).Text
    End Function

    Public Sub Click(ByVal f As Form, ByVal name As String)
        Find(Of Button)(f, name).PerformClick()
    End Sub

    ' Raises a control's own event, as the window does for a click or a key.
    Public Sub Raise(ByVal c As Control, ByVal method As String, ByVal e As EventArgs)
        c.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(c, {e})
    End Sub

    ' Pumps messages while the condition holds, thirty seconds at the most.
    Public Sub Pump(ByVal condition As Func(Of Boolean))
        Dim until = Date.Now.AddSeconds(30)
        While condition() AndAlso Date.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    ' Answers the next modal dialog, a chooser, input box or message box, once it is open.
    Public Sub Answer(ByVal reply As Action(Of Form))
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each d As Form In Application.OpenForms
                                   If d.Modal Then
                                       t.Dispose()
                                       reply(d)
                                       Return
                                   End If
                               Next
                           End Sub
        t.Start()
    End Sub

    ' Types the text into an input box and presses OK.
    Public Sub Submit(ByVal d As Form, ByVal value As String)
        d.Controls.OfType(Of TextBox)().First().Text = value
        d.AcceptButton.PerformClick()
    End Sub

    Public Function MessageText(ByVal d As Form) As String
        Return d.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(d)
    End Function
End Module
