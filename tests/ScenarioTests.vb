''' <summary>
''' Jobs that end the program's process, each run in a process of its own (see Program).
''' </summary>
Public Class ScenarioTests

    <Fact>
    Public Sub Exit_saves_the_settings_and_ends_the_process()
        ' Each scenario gets its own server, and ending the Using kills its process.
        Using server As New VendorServer()
            Scenario.Run(server, "exit", "typed before exit")
        End Using
        Dim folder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "AppTests")
        ' When several version folders hold a user.config, the most recently written one is this
        ' run's.
        Dim settings As String = File.ReadAllText(New DirectoryInfo(folder).GetFiles("user.config", SearchOption.AllDirectories).OrderBy(Function(f) f.LastWriteTime).Last().FullName)
        Assert.Contains("<value>typed before exit</value>", settings)
    End Sub

    <Fact>
    Public Sub An_update_found_at_start_is_downloaded_into_the_data_folder_and_launched()
        ' Only the name is kept, so the marker existing later proves the installer ran.
        Dim marker As String = Path.GetTempFileName()
        File.Delete(marker)
        Environment.SetEnvironmentVariable("INSTALLER_MARKER", marker)
        ' The server reports 3.2.0 and serves the test program itself as the installer, which
        ' writes the marker when started with no arguments.
        Using server As New VendorServer("LatestVersion=3.2.0", "InstallerFile=" & Path.Combine(VendorServer.Folder, "AppTests.exe"))
            ' Yes accepts the update and OK answers the next message box.
            Scenario.Run(server, "start", "Yes", "OK")
            Assert.True(server.Asked("/blocked.php?version=3.1.0"))
            Assert.True(server.Asked("www.update-server.example:" & server.Port & "/SetupBridedor.exe"))
        End Using
        Assert.True(File.Exists(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Bridedor", "SetupBridedor.exe")))
        ' The installer is started without waiting, so the marker is polled for up to 20 seconds.
        Dim until As Date = Now.AddSeconds(20)
        While Not File.Exists(marker) AndAlso Now < until
            Threading.Thread.Sleep(100)
        End While
        Assert.Equal("installed", File.ReadAllText(marker))
    End Sub

    <Fact>
    Public Sub An_older_release_is_not_offered_at_start()
        ' 3.0.10 is older than the running 3.1.0, so nothing is offered.
        Using server As New VendorServer("LatestVersion=3.0.10")
            Scenario.Run(server, "start", "No")
            Assert.True(server.Asked("/updates.php"))
            Assert.False(server.Asked("/blocked.php"))
        End Using
    End Sub

    <Fact>
    Public Sub A_blocked_version_ends_the_program_at_start_when_the_update_is_refused()
        Using server As New VendorServer("LatestVersion=3.2.0", "BlockedVersions=3.0.0,3.1.0")
            ' Cancel refuses the update; the process must still end on its own with exit code 0
            ' and download nothing.
            Dim child As Process = Scenario.Run(server, "start", "Cancel")
            Assert.True(server.Asked("/blocked.php?version=3.1.0"))
            Assert.False(server.Asked("SetupBridedor.exe"))
            Assert.Equal(0, child.ExitCode)
        End Using
    End Sub

    <Fact>
    Public Sub Closing_the_error_report_ends_the_process()
        Using server As New VendorServer()
            ' Run already fails unless the process ends within 60 seconds.
            Assert.True(Scenario.Run(server, "error-form").HasExited)
        End Using
    End Sub

End Class
