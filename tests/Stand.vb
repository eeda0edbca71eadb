Imports System.Net

''' <summary>
''' The vendor server stand-in, started by a test on this machine; the program reaches it through the
''' HTTP proxy setting. Each request it answers is kept in Requests.
''' </summary>
Public Class VendorServer
    Implements IDisposable

    Public ReadOnly Port As Integer
    Public ReadOnly Requests As New List(Of String)
    Private ReadOnly _process As Process

    Public Sub New(ParamArray settings() As String)
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Port = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()

        Dim info As New ProcessStartInfo("mono", String.Join(" ", {Path.Combine(Folder, "VendorServer.exe"), "Port=" & Port}.Concat(settings).Select(Function(s) """" & s & """")))
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        _process = Process.Start(info)
        Dim listening As New Threading.ManualResetEvent(False)
        AddHandler _process.OutputDataReceived, Sub(sender, e)
                                                   listening.Set()
                                                   SyncLock Requests
                                                       If e.Data IsNot Nothing Then Requests.Add(e.Data)
                                                   End SyncLock
                                               End Sub
        _process.BeginOutputReadLine()
        listening.WaitOne(10000)
    End Sub

    Public ReadOnly Property Proxy As String
        Get
            Return "http://127.0.0.1:" & Port
        End Get
    End Property

    ''' <summary>
    ''' Points this process, and the programs it starts, at the server.
    ''' </summary>
    Public Sub Use()
        Environment.SetEnvironmentVariable("http_proxy", Proxy)
        WebRequest.DefaultWebProxy = New WebProxy(Proxy)
    End Sub

    Public Function Asked(ByVal text As String) As Boolean
        SyncLock Requests
            Return Requests.Any(Function(r) r.Contains(text))
        End SyncLock
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        _process.Kill()
    End Sub

    Public Shared ReadOnly Property Folder As String
        Get
            Return AppDomain.CurrentDomain.BaseDirectory
        End Get
    End Property
End Class

''' <summary>
''' The main window as the program opens it, on the saved pages and the vendor server stand-in
''' (answering: no update, no licence).
''' </summary>
Public Class MainWindow
    Implements IDisposable

    Public ReadOnly Server As New VendorServer()
    Public ReadOnly Form As App.Licensing.MainForm

    Public Sub New()
        Prepare()
        Server.Use()
        Form = Open()
    End Sub

    ''' <summary>
    ''' Points the browser stand-in at the saved pages.
    ''' </summary>
    Public Shared Sub Prepare()
        Dim root As String = Path.GetFullPath(Path.Combine(VendorServer.Folder, "../../../.."))
        Environment.SetEnvironmentVariable("STUB_SAVED_PAGES", Path.Combine(root, "stubs/pages"))
    End Sub

    ''' <summary>
    ''' Opens the main window, answering the trial dialog with Continue Trial.
    ''' </summary>
    Public Shared Function Open() As App.Licensing.MainForm
        My.MySettings.Default.strLicenceKey = ""
        Ui.Answer(Of App.Licensing.TrialDialog)(Sub(d) d.btnContinueTrial.PerformClick())
        Return Ui.Run(Function()
                          Dim form As New App.Licensing.MainForm
                          form.Show()
                          Return form
                      End Function)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Server.Dispose()
    End Sub
End Class

<CollectionDefinition("MainWindow")>
Public Class MainWindowCollection
    Implements ICollectionFixture(Of MainWindow)
End Class
