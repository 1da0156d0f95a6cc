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
        Me.New(Nothing)
    End Sub

    Protected Sub New(dataFile As String)
        GartaZosConfiguration.SetWebServerUrl(StartServer(_server, dataFile))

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

    ''' <summary>
    ''' Starts the server stand-in from the test's output folder on a free local port, with its own
    ''' data or the given data file, and returns its address. It writes one line once it listens,
    ''' then one per call, which go to onLine (or are dropped).
    ''' </summary>
    Public Shared Function StartServer(ByRef server As Process, Optional dataFile As String = Nothing, Optional onLine As Action(Of String) = Nothing) As String
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim port = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()

        Dim exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "CentralPointServer.exe")
        Dim isWindows = Environment.OSVersion.Platform = PlatformID.Win32NT
        Dim arguments = port & If(dataFile Is Nothing, "", " """ & dataFile & """")
        Dim started = Process.Start(New ProcessStartInfo(If(isWindows, exe, "mono"), If(isWindows, "", """" & exe & """ ") & arguments) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .CreateNoWindow = True})
        server = started
        Dim ready = started.StandardOutput.ReadLine()
        Threading.Tasks.Task.Run(Sub()
                                     Dim line = started.StandardOutput.ReadLine()
                                     While line IsNot Nothing
                                         onLine?.Invoke(line)
                                         line = started.StandardOutput.ReadLine()
                                     End While
                                 End Sub)
        If ready Is Nothing OrElse Not ready.StartsWith("Listening") Then
            If Not started.HasExited Then started.Kill()
            Throw New InvalidOperationException("The server stand-in did not start: " & ready)
        End If
        Return "http://127.0.0.1:" & port & "/"
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not _server.HasExited Then _server.Kill()
        _server.Dispose()
    End Sub
End Class
