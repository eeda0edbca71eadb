' Stand-in for the vendor's update and licence server, which cannot be had here. The program reaches it
' through the standard HTTP proxy setting (http_proxy=http://127.0.0.1:<Port>), so the addresses in its
' code stay as written. updates.php answers the latest version, the installer's URL and a description
' from the settings, and the installer URL serves the file InstallerFile names; blocked.php answers the
' version asked about only when it is in BlockedVersions; every licence endpoint (getregdetails.php,
' updateregdetails.php, sendkey.php) answers empty, which the program reads as no licence.
Imports System.Configuration
Imports System.IO
Imports System.Net
Imports System.Text

Module VendorServer

    Private ReadOnly Settings As New Dictionary(Of String, String)

    Sub Main(ByVal args() As String)
        For Each key As String In ConfigurationManager.AppSettings.AllKeys
            Settings(key) = ConfigurationManager.AppSettings(key)
        Next
        For Each arg As String In args
            Dim parts() As String = arg.Split(New Char() {"="c}, 2)
            Settings(parts(0)) = parts(1)
        Next

        Dim listener As New HttpListener
        listener.Prefixes.Add("http://*:" & Settings("Port") & "/")
        listener.Start()
        Console.WriteLine("Vendor server stand-in listening on port " & Settings("Port"))
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Try
                Answer(context)
            Catch ex As Exception
                Console.WriteLine(ex.Message)
            End Try
            context.Response.Close()
        Loop
    End Sub

    Private Sub Answer(ByVal context As HttpListenerContext)
        Dim request As HttpListenerRequest = context.Request
        Dim page As String = request.Url.AbsolutePath
        Console.WriteLine(request.HttpMethod & " " & request.Url.ToString())

        If page = New Uri(Settings("InstallerUrl")).AbsolutePath Then
            Dim bytes() As Byte = File.ReadAllBytes(Settings("InstallerFile"))
            context.Response.ContentLength64 = bytes.Length
            context.Response.OutputStream.Write(bytes, 0, bytes.Length)
            Return
        End If

        Select Case page
            Case "/updates.php"
                Send(context, "VERSION: " & Settings("LatestVersion") & " URL: " & Settings("InstallerUrl") & " DESCRIPTION: " & Settings("Description"))
            Case "/blocked.php"
                Dim version As String = request.QueryString("version")
                Send(context, If(Settings("BlockedVersions").Split(","c).Contains(version), version, ""))
            Case "/getregdetails.php", "/updateregdetails.php", "/sendkey.php"
                Send(context, "")
            Case Else
                context.Response.StatusCode = 404
        End Select
    End Sub

    Private Sub Send(ByVal context As HttpListenerContext, ByVal text As String)
        Dim bytes() As Byte = Encoding.UTF8.GetBytes(text)
        context.Response.ContentLength64 = bytes.Length
        context.Response.OutputStream.Write(bytes, 0, bytes.Length)
    End Sub

End Module
