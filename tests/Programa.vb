' Runs the program as its user does: through its own start, in a working folder of its own, with the
' serial links that socat makes there.
Friend Module Programa

    Public ReadOnly Equipo As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Equipo.exe")
    Private ReadOnly enlaces As New List(Of Process)

    ' A new empty working folder, made current.
    Sub Carpeta()
        Dim carpeta As String = IO.Path.Combine(IO.Path.GetTempPath(), "Prueba2-" + Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(carpeta)
        IO.Directory.SetCurrentDirectory(carpeta)
    End Sub

    ' Links puerto in the working folder to a pty whose other end is the socat address orden.
    Function Enlace(ByVal puerto As String, ByVal orden As String) As Process
        Dim socat As Process = Process.Start(New ProcessStartInfo("socat", "pty,raw,echo=0,link=" + puerto + " """ + orden + """") With {.UseShellExecute = False})
        enlaces.Add(socat)
        Espera(Function() IO.File.Exists(puerto), 10)
        Return socat
    End Function

    ' Ends socat, which removes its link.
    Sub Corta(ByVal socat As Process)
        Process.Start(New ProcessStartInfo("kill", CStr(socat.Id)) With {.UseShellExecute = False}).WaitForExit()
        socat.WaitForExit()
    End Sub

    ' Runs the program's Main; once its window is up, pasos runs on it, then the window is closed and
    ' the links are ended.
    Sub Arranca(ByVal pasos As Action(Of Form))
        Dim fallo As Exception = Nothing
        Dim inicio As EventHandler = Nothing
        inicio = Sub()
                     RemoveHandler Application.Idle, inicio
                     Dim ventana As Form = Application.OpenForms(0)
                     Try
                         pasos(ventana)
                     Catch ex As Exception
                         fallo = ex
                     End Try
                     ventana.Close()
                 End Sub
        AddHandler Application.Idle, inicio
        GetType(Prueba2.Form1).Assembly.EntryPoint.Invoke(Nothing, New Object() {New String() {}})
        For Each socat In enlaces.Where(Function(enlace) Not enlace.HasExited)
            Corta(socat)
        Next
        enlaces.Clear()
        If fallo IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(fallo).Throw()
    End Sub

    ' Pumps the window's messages, so that its timers tick, until condicion holds or segundos pass.
    Function Espera(ByVal condicion As Func(Of Boolean), ByVal segundos As Integer) As Boolean
        Dim limite As Date = Date.Now.AddSeconds(segundos)
        While Not condicion() And Date.Now < limite
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Return condicion()
    End Function

End Module
