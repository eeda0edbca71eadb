Imports App.Licensing
Imports Bridedor

''' <summary>
''' Every class in the MainWindow collection shares one MainWindow fixture, with one open form and
''' one server. Tests therefore run one after another and see what earlier tests left behind:
''' settings, browser history and Ui.Messages.
''' </summary>
<Collection("MainWindow")>
Public Class MainWindowTests
    Private ReadOnly _window As MainWindow
    Private ReadOnly _form As MainForm

    ''' <summary>
    ''' The collection fixture arrives through the constructor, and its form is kept because every
    ''' test drives that same MainForm.
    ''' </summary>
    Public Sub New(ByVal window As MainWindow)
        _window = window
        _form = window.Form
    End Sub

    <Fact>
    Public Sub Browse_puts_the_chosen_folder_in_the_destination()
        ' The trailing slash is trimmed here and again when reading back, so the comparison does
        ' not depend on which side adds one.
        Dim folder As String = Path.GetTempPath().TrimEnd("/"c)
        ' The folder dialog the button opens is matched by a type name or caption containing
        ' "Folder". It is accepted by clicking the OK button found anywhere in its control tree.
        Ui.Answer(Function(f) f.GetType().Name.Contains("Folder") OrElse f.Text.Contains("Folder"),
                  Sub(f) Buttons(f).First(Function(b) b.Text = "OK").PerformClick())
        Ui.Run(Sub()
                   ' SelectedPath is preset before the click so that accepting the dialog yields
                   ' this known folder.
                   _form.FolderBrowserDialog1.SelectedPath = folder
                   _form.btnBrowseFolder.PerformClick()
               End Sub)
        Assert.Equal(folder, Ui.Run(Function() _form.txtDestinationFolder.Text.TrimEnd("/"c)))
    End Sub

    <Fact>
    Public Sub Browser_bar_goes_to_the_typed_address_back_forward_home_and_refreshes()
        ' The function rereads the address box on each call, so each check sees the page the
        ' browser is on at that moment.
        Dim url As Func(Of String) = Function() _form.txtURL.Text
        Ui.Run(Sub()
                   _form.pnlNav.Visible = True
                   _form.txtURL.Text = "https://google.com/"
                   _form.btnNavGo.PerformClick()
               End Sub)
        Assert.Equal("https://google.com/", Ui.Run(url))
        ' "Done" in the status label shows the typed address finished loading.
        Assert.Equal("Done", Ui.Run(Function() _form.ToolStripStatusLabel1.Text))
        Ui.Run(Sub() _form.btnNavBack.PerformClick())
        ' Back returns to the page the form opened on, which StartTests also expects in the
        ' address box at start.
        Assert.Equal("https://www.pinterest.com/", Ui.Run(url))
        Ui.Run(Sub() _form.btnNavForward.PerformClick())
        Assert.Equal("https://google.com/", Ui.Run(url))
        Ui.Run(Sub() _form.btnNavHome.PerformClick())
        Assert.Equal("https://www.pinterest.com/", Ui.Run(url))
        Ui.Run(Sub()
                   ' The label is blanked first so that a later "Done" can only come from the
                   ' refresh.
                   _form.ToolStripStatusLabel1.Text = ""
                   _form.btnNavRefresh.PerformClick()
               End Sub)
        Assert.Equal("Done", Ui.Run(Function() _form.ToolStripStatusLabel1.Text))
        Assert.Equal("https://www.pinterest.com/", Ui.Run(url))
    End Sub

    <Fact>
    Public Sub Disable_browser_images_is_saved_and_applied_to_the_browser_options()
        ' The engine is read from the private browserEngine field, to check that the option really
        ' reaches it.
        Dim engine As EO.WebEngine.Engine = CType(Ui.GetPrivate(_form, "browserEngine"), EO.WebEngine.Engine)
        ' Both values are taken before the loop: first the opposite of the current state, then the
        ' current one. The box therefore changes twice, each value is checked once, and it ends as
        ' it started.
        For Each disabled As Boolean In {Not Ui.Run(Function() _form.chkDisableBrowserImages.Checked), Ui.Run(Function() _form.chkDisableBrowserImages.Checked)}
            Ui.Run(Sub() _form.chkDisableBrowserImages.Checked = disabled)
            ' The setting is saved as soon as the box changes, with no dialog or OK in between.
            Assert.Equal(disabled, My.MySettings.Default.chkDisableBrowserImages)
            Assert.Equal(Not disabled, engine.Options.DefaultBrowserOptions.LoadImages)
        Next
    End Sub

    <Fact>
    Public Sub Leaving_the_amounts_warns_over_1000_and_holds_a_trial_to_5()
        ' One OK is queued for the warning message box.
        Ui.AnswerMessage(DialogResult.OK)
        Ui.Run(Sub()
                   _form.txtAnalyzeAmount.Text = "2000"
                   ' Leave is raised by hand because the check runs when focus leaves the box.
                   Ui.Leave(_form.txtAnalyzeAmount)
               End Sub)
        Assert.Contains("Loading a large number of images", Ui.Messages.Last())

        ' In trial, asking for more than 5 downloads brings up the trial alert, which is answered
        ' with Continue Trial.
        Ui.Answer(Of frmTrialDownloadsAlert)(Sub(f) f.btnContinueTrial.PerformClick())
        Ui.Run(Sub()
                   _form.txtDownloadAmount.Text = "10"
                   Ui.Leave(_form.txtDownloadAmount)
               End Sub)
        ' AllAnswered shows the alert really appeared and took the queued answer.
        Assert.True(Ui.AllAnswered)
        Assert.Equal("5", Ui.Run(Function() _form.txtDownloadAmount.Text))

        Ui.Run(Sub()
                   ' Text that is not a number also leaves the box at 5.
                   _form.txtDownloadAmount.Text = "many"
                   Ui.Leave(_form.txtDownloadAmount)
               End Sub)
        Assert.Equal("5", Ui.Run(Function() _form.txtDownloadAmount.Text))
    End Sub

    <Fact>
    Public Sub Download_settings_saves_the_chosen_method_on_OK_and_not_on_Cancel()
        ' The settings dialog is answered by choosing the alternate method and pressing OK.
        Ui.Answer(Of SettingsForm)(Sub(f)
                                       f.radUseAlternateDownloadMethod.Checked = True
                                       f.btnOK.PerformClick()
                                   End Sub)
        Ui.Run(Sub() _form.DownloadSettingsToolStripMenuItem.PerformClick())
        Assert.True(My.MySettings.Default.radUseAlternateDownloadMethod)
        ' The two method settings are saved as a pair, one true and the other false.
        Assert.False(My.MySettings.Default.radUsePrimaryDownloadMethod)

        ' This time the primary method is chosen but the dialog is cancelled, so the saved choice
        ' must stay alternate.
        Ui.Answer(Of SettingsForm)(Sub(f)
                                       f.radUsePrimaryDownloadMethod.Checked = True
                                       f.btnCancel.PerformClick()
                                   End Sub)
        Ui.Run(Sub() _form.DownloadSettingsToolStripMenuItem.PerformClick())
        Assert.True(My.MySettings.Default.radUseAlternateDownloadMethod)
        ' The primary method is restored so later tests, which share these user settings, start
        ' from it.
        My.MySettings.Default.radUsePrimaryDownloadMethod = True
        My.MySettings.Default.radUseAlternateDownloadMethod = False
    End Sub

    <Fact>
    Public Sub Buy_Now_and_Open_Folder_ask_the_system_to_open_the_page_or_folder()
        ' Mono here finds xdg-open but does not start it, so the request ends in Win32Exception.
        Assert.IsType(Of ComponentModel.Win32Exception)(Ui.Thrown(Sub() _form.BuyNowToolStripMenuItem.PerformClick()))
        ' Using disposes the dialog even when the click throws inside Ui.Thrown.
        Assert.IsType(Of ComponentModel.Win32Exception)(Ui.Thrown(Sub()
                                                                   Using dialog As New TrialDialog
                                                                       dialog.Show()
                                                                       dialog.btnBuyNow.PerformClick()
                                                                   End Using
                                                               End Sub))
        Assert.IsType(Of ComponentModel.Win32Exception)(Ui.Thrown(Sub()
                                                                   Using errorForm As New ErrorForm
                                                                       errorForm.Show()
                                                                       errorForm.btnOpenFolder.PerformClick()
                                                                   End Using
                                                               End Sub))
    End Sub

    <Fact>
    Public Sub Clear_cookies_and_temporary_files_empties_the_browser_cache_folder()
        ' The cache path is read from the engine's own options, so the test follows wherever the
        ' form put the cache.
        Dim cache As String = CType(Ui.GetPrivate(_form, "browserEngine"), EO.WebEngine.Engine).Options.CachePath
        Directory.CreateDirectory(cache)
        ' A file is seeded so that an empty folder afterwards proves the menu item cleared it.
        File.WriteAllText(Path.Combine(cache, "cookie.txt"), "x")
        Ui.Run(Sub() _form.ClearCookiesAndTemporaryFilesToolStripMenuItem.PerformClick())
        ' The folder itself must remain; only its contents go.
        Assert.True(Directory.Exists(cache))
        Assert.Empty(Directory.GetFileSystemEntries(cache))
    End Sub

    <Fact>
    Public Sub Trial_dialog_Activate_opens_the_activation_form_and_Continue_Trial_closes_it()
        ' The activation form that Activate opens is cancelled at once.
        Ui.Answer(Of frmActivateLicense)(Sub(f) f.btnCancel.PerformClick())
        Dim stillOpen As Boolean = Ui.Run(Function()
                                              Dim dialog As New TrialDialog
                                              dialog.Show()
                                              dialog.btnActivate.PerformClick()
                                              ' Continue Trial must hide the dialog, so Visible is
                                              ' read after both clicks.
                                              dialog.btnContinueTrial.PerformClick()
                                              Return dialog.Visible
                                          End Function)
        ' AllAnswered shows that Activate did open the activation form.
        Assert.True(Ui.AllAnswered)
        Assert.False(stillOpen)
    End Sub

    <Fact>
    Public Sub Activation_form_pastes_refuses_bad_keys_and_addresses_and_the_server_refuses_the_rest()
        ' The form is created and the clipboard set inside Ui.Run, and the form is returned so
        ' later steps can reach it.
        Dim form As frmActivateLicense = Ui.Run(Function()
                                                    Dim f As New frmActivateLicense
                                                    f.Show()
                                                    Clipboard.SetText("  KEY-2  ")
                                                    f.btnPaste.PerformClick()
                                                    Return f
                                                End Function)
        ' Paste drops the spaces around the clipboard text.
        Assert.Equal("KEY-2", Ui.Run(Function() form.txtLicenceKey.Text))

        ' "KEY 2" is refused by the form itself. "KEY-2" passes that check, goes to the server and
        ' is refused there. Each turn queues one OK for its message.
        For Each key As String In {"KEY 2", "KEY-2"}
            Ui.AnswerMessage(DialogResult.OK)
            Ui.Run(Sub()
                       form.txtLicenceKey.Text = key
                       form.btnOK.PerformClick()
                   End Sub)
        Next
        ' The second-to-last message comes from the first key, the last from the second.
        Assert.Equal("Please enter a valid license key", Ui.Messages(Ui.Messages.Count - 2))
        Assert.Contains("The license key you have entered is invalid.", Ui.Messages.Last())
        Assert.True(_window.Server.Asked("getregdetails.php?key=KEY-2"))

        ' The lost-key link opens a plain Form with a text box, which TypeIn fills before clicking
        ' OK. The first text fails the local address check; the second is asked of the server,
        ' which has no licence for it.
        For Each address As String In {"not an address", "buyer@mail.example"}
            Ui.Answer(Function(f) f.GetType() Is GetType(Form) AndAlso Controls(f).OfType(Of TextBox).Any(), Sub(f) TypeIn(f, address))
            Ui.AnswerMessage(DialogResult.OK)
            ' A label has no PerformClick, so its protected OnClick is called by reflection.
            Ui.Run(Sub() CallOnClick(form.lblLostKey))
        Next
        Assert.Equal("Please enter a valid email address.", Ui.Messages(Ui.Messages.Count - 2))
        Assert.Contains("No licenses could be found with that email address.", Ui.Messages.Last())
        Assert.True(_window.Server.Asked("getregdetails.php?email=buyer@mail.example"))

        Ui.Run(Sub() form.btnCancel.PerformClick())
        Assert.False(Ui.Run(Function() form.Visible))
    End Sub

    <Fact>
    Public Sub Debug_reports_stop_at_the_screenshot_which_needs_Windows_user32()
        ' Generate Debug Files, Ctrl+B in the activation form and an error in the log all start with
        ' TakeScreenshotPrivate, which calls user32; there is none here.
        Assert.IsType(Of EntryPointNotFoundException)(Ui.Thrown(Sub() _form.GenerateDebugFilesToolStripMenuItem.PerformClick()))
        ' Ctrl+B is delivered straight to OnKeyDown by reflection. Finally closes the form even
        ' when the handler throws.
        Assert.IsType(Of EntryPointNotFoundException)(Ui.Thrown(Sub()
                                                                  Dim f As New frmActivateLicense
                                                                  f.Show()
                                                                  Try
                                                                      Ui.CallPrivate(f, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.B))
                                                                  Finally
                                                                      f.Close()
                                                                  End Try
                                                              End Sub))
        ' The search text is set before the error and checked after it, showing the settings are
        ' saved before the report step throws.
        Ui.Run(Sub() _form.txtSearch.Text = "saved before the report")
        Assert.IsType(Of EntryPointNotFoundException)(Ui.Thrown(Sub() Trace.TraceError("test error")))
        Assert.Equal("saved before the report", My.MySettings.Default.txtSearch)
    End Sub

    <Fact>
    Public Sub Check_for_updates_says_it_is_the_latest_version_when_the_server_has_none_newer()
        Ui.AnswerMessage(DialogResult.OK)
        Ui.Run(Sub() _form.CheckForUpdatesToolStripMenuItem.PerformClick())
        Assert.Equal("You are already running the latest version.", Ui.Messages.Last())
        ' The proxy's request log shows the check went to the update server.
        Assert.True(_window.Server.Asked("http://www.update-server.example:"))

        ' Versions compare part by part: 3.0.10 is older than this 3.1.0.
        Using older As New VendorServer("LatestVersion=3.0.10")
            ' Use points the proxy at the server that reports an older release. Finally points it
            ' back at the fixture's server so later tests still reach it.
            older.Use()
            Try
                ' No is queued in case an update is offered; the message checked afterwards shows
                ' none was.
                Ui.AnswerMessage(DialogResult.No)
                Ui.Run(Sub() _form.CheckForUpdatesToolStripMenuItem.PerformClick())
                Assert.Equal("You are already running the latest version.", Ui.Messages.Last())
            Finally
                _window.Server.Use()
            End Try
        End Using
    End Sub

    Private Shared Sub CallOnClick(ByVal control As Control)
        Ui.CallPrivate(control, "OnClick", EventArgs.Empty)
    End Sub

    Private Shared Sub TypeIn(ByVal dialog As Form, ByVal text As String)
        ' The first text box found anywhere in the dialog's control tree gets the text.
        Controls(dialog).OfType(Of TextBox).First().Text = text
        Buttons(dialog).First(Function(b) b.Text = "OK").PerformClick()
    End Sub

    Private Shared Function Controls(ByVal parent As Control) As IEnumerable(Of Control)
        ' Depth-first, each control comes before its descendants, so nested controls inside panels
        ' are found too.
        Return parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(Controls(c)))
    End Function

    Private Shared Function Buttons(ByVal dialog As Form) As IEnumerable(Of Button)
        Return Controls(dialog).OfType(Of Button)
    End Function
End Class
