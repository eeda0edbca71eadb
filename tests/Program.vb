<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the scenarios that end the program's process (see Scenario), and stands for the installer
''' that the update downloads: started with no arguments, it leaves the file INSTALLER_MARKER names.
''' </summary>
Module Program

    Sub Main(ByVal args() As String)
        If args.Length = 0 Then
            File.WriteAllText(Environment.GetEnvironmentVariable("INSTALLER_MARKER"), "installed")
        Else
            RunScenario(args)
        End If
    End Sub

    Private Sub RunScenario(ByVal args() As String)
        MainWindow.Prepare()
        Select Case args(0)
            Case "exit"
                Dim form As App.Licensing.MainForm = MainWindow.Open()
                Ui.Run(Sub()
                           form.txtSearch.Text = args(1)
                           form.ExitToolStripMenuItem.PerformClick()
                       End Sub)
            Case "start"
                ' The rest of the arguments answer the message boxes, in turn.
                For Each answer As String In args.Skip(1)
                    Ui.AnswerMessage(CType([Enum].Parse(GetType(DialogResult), answer), DialogResult))
                Next
                MainWindow.Open()
            Case "error-form"
                Ui.Run(Sub()
                           Dim form As New App.Licensing.ErrorForm
                           form.Show()
                           form.btnClose.PerformClick()
                       End Sub)
        End Select
        Threading.Thread.Sleep(5000)
    End Sub

End Module

''' <summary>
''' A run of this program in a process of its own, for a job that ends the process.
''' </summary>
Public Class Scenario
    Public Shared Function Run(ByVal server As VendorServer, ParamArray args() As String) As Process
        Dim info As New ProcessStartInfo("mono", String.Join(" ", {Path.Combine(VendorServer.Folder, "AppTests.exe")}.Concat(args).Select(Function(a) """" & a & """")))
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        info.RedirectStandardError = True
        info.EnvironmentVariables("http_proxy") = server.Proxy
        Dim child As Process = Process.Start(info)
        child.BeginOutputReadLine()
        child.BeginErrorReadLine()
        Assert.True(child.WaitForExit(60000), "the program did not end")
        Return child
    End Function
End Class
