' Starts the program as its executable does, in an application domain of its own: settings are
' read from disk again, as at a new start, from the user's own file (the domain's name picks it).
' The named Scripts function runs on the main window once it is shown, its answer comes back, and
' then the window is closed, which ends the program.
Public Class ProgramRun
    Public Shared Function Start(ByVal script As String, ByVal user As String) As String
        Dim folder = IO.Path.GetDirectoryName(New Uri(GetType(ProgramRun).Assembly.CodeBase).LocalPath)
        Dim domain = AppDomain.CreateDomain(user, Nothing, New AppDomainSetup With {.ApplicationBase = folder})
        Try
            domain.SetData("script", script)
            domain.DoCallBack(AddressOf RunScriptOnMainWindow)
            domain.ExecuteAssembly(IO.Path.Combine(folder, "ASCOMPELSANIA.exe"))
            Return domain.GetData("answer")
        Finally
            AppDomain.Unload(domain)
        End Try
    End Function

    Shared Sub RunScriptOnMainWindow()
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               If Application.OpenForms.Count = 0 Then Return
                               t.Dispose()
                               Dim f = Application.OpenForms(0)
                               Dim script = AppDomain.CurrentDomain.GetData("script")
                               AppDomain.CurrentDomain.SetData("answer", CallByName(New Scripts(), script, CallType.Method, f))
                               f.Close()
                           End Sub
        t.Start()
    End Sub
End Class
