''' <summary>
''' Runs the stand-in ScanWS service (stubs/ScanWS) on a free local port for one test.
''' </summary>
Public Class StandIn
    Implements IDisposable

    Public ReadOnly URL As String
    Public ReadOnly Service As Process

    Public Sub New(ParamArray Credentials() As String)
        Dim Listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        Listener.Start()
        Dim Port As Integer = CType(Listener.LocalEndpoint, Net.IPEndPoint).Port
        Listener.Stop()
        URL = "http://127.0.0.1:" & Port & "/"
        Dim Exe As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ScanWS.exe")
        Service = Process.Start(New ProcessStartInfo("mono", """" & Exe & """ " & Port & " " & String.Join(" ", Credentials)) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Service.StandardOutput.ReadLine()
    End Sub

    ''' <summary>
    ''' A terminal connected to the service and showing its opening screen.
    ''' </summary>
    Public Function Connect(Optional Authentication As String = "None", Optional Username As String = Nothing, Optional Password As String = Nothing) As NavisionCOM
        Dim Terminal As New NavisionCOM() With {.URL = URL, .Authentication = Authentication, .Username = Username, .Password = Password}
        Terminal.Start()
        Terminal.CallDynamicsNAV(0)
        Return Terminal
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Service.Kill()
    End Sub
End Class
