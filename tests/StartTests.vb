<Collection("MainWindow")>
Public Class StartTests
    Private ReadOnly _window As MainWindow

    Public Sub New(ByVal window As MainWindow)
        _window = window
    End Sub

    <Fact>
    Public Sub Start_opens_the_main_window_in_trial_with_the_page_loaded_and_Start_enabled()
        Dim form As App.Licensing.MainForm = _window.Form
        Assert.True(Ui.Run(Function() form.btnStart.Enabled))
        Assert.Contains("Finished loading.", Ui.Run(Function() form.txtLog.Text))
        Assert.Equal("Pinterest Downloader v3.1.0", Ui.Run(Function() form.Text))
        Assert.Equal("5", Ui.Run(Function() form.txtDownloadAmount.Text))
        Assert.True(Ui.Run(Function() form.BuyNowToolStripMenuItem.Available))
        Assert.Equal("https://www.pinterest.com/", Ui.Run(Function() form.txtURL.Text))
        Assert.Empty(Ui.Run(Function() Application.OpenForms.OfType(Of App.Licensing.LoadingForm).ToList()))
        Assert.True(_window.Server.Asked("/updates.php"))
        Assert.Equal(2, Ui.Run(Function() Bridedor.DBGetVersion()))
    End Sub

    <Fact>
    Public Sub Start_stops_at_its_first_step_for_want_of_the_hidden_button_text()
        ' btnStart_Click compares the button's caption with StringTable.CachedText272, a hidden text
        ' that is not shipped.
        Dim form As App.Licensing.MainForm = _window.Form
        Dim thrown As Exception = Ui.Thrown(Sub()
                                                form.txtSearch.Text = "cats"
                                                form.txtDestinationFolder.Text = Path.GetTempPath()
                                                form.btnStart.PerformClick()
                                            End Sub)
        Assert.IsType(Of ArgumentNullException)(thrown)
        Assert.Contains("StartsWith", thrown.StackTrace)
        Assert.Null(App.Resources2.StringTable.CachedText272())
    End Sub

    <Fact>
    Public Sub GetReg_refuses_a_missing_key_and_a_key_the_licence_server_refuses()
        Dim form As App.Licensing.MainForm = _window.Form
        Assert.False(Ui.Run(Function() CBool(Ui.CallPrivate(form, "GetReg"))))

        My.MySettings.Default.strLicenceKey = "KEY-1"
        Try
            Assert.False(Ui.Run(Function() CBool(Ui.CallPrivate(form, "GetReg"))))
            Assert.True(_window.Server.Asked("getregdetails.php?key=KEY-1"))
        Finally
            My.MySettings.Default.strLicenceKey = ""
        End Try
    End Sub

End Class
