Imports System.Diagnostics
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports BICoreModels.ServiceModels
Imports Excel.GartaZo
Imports Microsoft.Extensions.Logging
Imports Microsoft.Extensions.Logging.Abstractions

''' <summary>
''' Runs the server stand-in on a free local port with its data, and gives the session a service
''' manager that holds a logger factory, as the add-in's constructor does.
''' </summary>
Public Class CentralPointServerFixture
    Implements IDisposable

    Private ReadOnly _server As Process

    Public Sub New()
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim port = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()

        Dim exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "CentralPointServer.exe")
        Dim isWindows = Environment.OSVersion.Platform = PlatformID.Win32NT
        _server = Process.Start(New ProcessStartInfo(If(isWindows, exe, "mono"), If(isWindows, "", """" & exe & """ ") & port) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .CreateNoWindow = True})
        ' The server writes one line once it listens, then one per call, which are read and dropped.
        Dim ready = _server.StandardOutput.ReadLine()
        Threading.Tasks.Task.Run(Sub() _server.StandardOutput.ReadToEnd())
        If ready Is Nothing OrElse Not ready.StartsWith("Listening") Then
            Dispose()
            Throw New InvalidOperationException("The server stand-in did not start: " & ready)
        End If
        GartaZosConfiguration.SetWebServerUrl("http://127.0.0.1:" & port & "/")

        Dim services As New Dratalia.Services.ServiceManager()
        services.Add(Of ILoggerFactory)(NullLoggerFactory.Instance)
        Session.SessionVariables.ServiceManager = services
    End Sub

    ''' <summary>
    ''' Signs in through the server's login, as the login window does (the licence is refused but
    ''' the session is open), and returns the session's token.
    ''' </summary>
    Public Shared Function SignIn(userName As String, password As String) As String
        Dim response = New DrataliaExcelAuthClient().AuthenticateWithRememberMe(New ConnectForExcelWithRememberMeRequest With {.CpPath = "DEMO", .User = userName, .Password = password})
        If Not response.Result Then Throw New InvalidOperationException("The server refused " & userName)
        GartaZosConfiguration.LoginToken = response.AccessKey
        Return response.AccessKey
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not _server.HasExited Then _server.Kill()
        _server.Dispose()
    End Sub
End Class
