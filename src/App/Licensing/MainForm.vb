Imports System.Web
Imports System.Data.SQLite
Imports EO.WebEngine
Imports EO.Base
Imports Bridedor
Imports App.Resources2

Namespace App.Licensing
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Private hDocBWResult As HtmlAgilityPack.HtmlDocument
    Private intSuccessiveNoNewIDsFound As Integer
    Private strPrevGatheredID As String
    Private arrIDs As ArrayList
    Private _windowFocus As Bridedor.SendKeys.WINFOCUS
    Private blnStopGathering As Boolean
    Private _isRegistered As Boolean
    Private strThisVersion As String
    Private strBVersion As String
    Private strBServerString As String
    Private blnIsZalnezoPC As Boolean
    Private webView1 As EO.WebBrowser.WebView
    Private blnRecreatingEngine As Boolean
    Private browserEngine As Engine
    Private blnClosing As Boolean
    Private blnGlobal_DownloadCompleted As Boolean
    Private strGlobal_DownloadPath As String
    Private strGlobal_BlobPath As String
    Private intGlobal_SkipPreviouslyDownloaded As Integer
    Private strGlobal_PrevURL As String

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents bwGeneral As System.ComponentModel.BackgroundWorker
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents bwPauseMainThread As System.ComponentModel.BackgroundWorker
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LicenseInformationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NTabControl1 As Nevron.UI.WinForm.Controls.NTabControl
    Friend WithEvents NTabPage1 As Nevron.UI.WinForm.Controls.NTabPage
    Friend WithEvents txtAnalyzeAmount As Nevron.UI.WinForm.Controls.NTextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents NProgressBar1 As Nevron.UI.WinForm.Controls.NProgressBar
    Friend WithEvents btnStart As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents btnBrowseFolder As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDestinationFolder As Nevron.UI.WinForm.Controls.NTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDownloadAmount As Nevron.UI.WinForm.Controls.NTextBox
    Friend WithEvents cboSavedFilename As Nevron.UI.WinForm.Controls.NComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents NTabPage2 As Nevron.UI.WinForm.Controls.NTabPage
    Friend WithEvents txtLog As Nevron.UI.WinForm.Controls.NTextBox
    Friend WithEvents txtSearch As Nevron.UI.WinForm.Controls.NTextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GenerateDebugFilesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BuyNowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckForUpdatesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtBoardURL As Nevron.UI.WinForm.Controls.NTextBox
    Friend WithEvents lblSearchOrBoard As System.Windows.Forms.Label
    Friend WithEvents cboSource As Nevron.UI.WinForm.Controls.NComboBox
    Friend WithEvents txtSourceURLContains As Nevron.UI.WinForm.Controls.NTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents chkDisableBrowserImages As Nevron.UI.WinForm.Controls.NCheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents pnlNav As System.Windows.Forms.Panel
    Friend WithEvents btnNavRefresh As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents btnNavGo As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents btnNavForward As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents btnNavBack As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents btnNavHome As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents txtURL As System.Windows.Forms.TextBox
    Friend WithEvents picBrowser1 As System.Windows.Forms.PictureBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents picBrowser2 As System.Windows.Forms.PictureBox
    Friend WithEvents chkSortByRepins As Nevron.UI.WinForm.Controls.NCheckBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents btnProblems As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents chkSkipPreviouslyDownloaded As Nevron.UI.WinForm.Controls.NCheckBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents chkSkipVideos As Nevron.UI.WinForm.Controls.NCheckBox
    Friend WithEvents chkSortResultsByRepins As Nevron.UI.WinForm.Controls.NCheckBox

    Private Sub SaveSettings()
        My.Settings.txtDownloadAmount = txtDownloadAmount.Text
        My.Settings.txtDestinationFolder = txtDestinationFolder.Text
        ' The index is stored, not the text, so changing the order of items in cboSavedFilename
        ' changes what a saved value means.
        My.Settings.cboSavedFilename = cboSavedFilename.SelectedIndex
        My.Settings.chkSortResultsByRepins = chkSortResultsByRepins.Checked
        My.Settings.chkSortByRepins = chkSortByRepins.Checked
        My.Settings.chkDisableBrowserImages = chkDisableBrowserImages.Checked
        My.Settings.txtAnalyzeAmount = txtAnalyzeAmount.Text
        My.Settings.txtSearch = txtSearch.Text
        My.Settings.txtBoardURL = txtBoardURL.Text
        My.Settings.cboSource = cboSource.SelectedIndex
        My.Settings.txtSourceURLContains = txtSourceURLContains.Text
        My.Settings.chkSkipVideos = chkSkipVideos.Checked
        ' Without Save the values above last only for this session.
        My.Settings.Save()
    End Sub

    Private Sub RestoreSettings()
        txtDownloadAmount.Text = My.Settings.txtDownloadAmount
        txtDestinationFolder.Text = My.Settings.txtDestinationFolder
        ' A stored index that points at the "Predefined names" item works only if that item was
        ' added first, which is why RestoreSettings runs after the check at 182.
        cboSavedFilename.SelectedIndex = My.Settings.cboSavedFilename
        chkSortResultsByRepins.Checked = My.Settings.chkSortResultsByRepins
        chkSortByRepins.Checked = My.Settings.chkSortByRepins
        chkDisableBrowserImages.Checked = My.Settings.chkDisableBrowserImages
        txtAnalyzeAmount.Text = My.Settings.txtAnalyzeAmount
        txtSearch.Text = My.Settings.txtSearch
        txtBoardURL.Text = My.Settings.txtBoardURL
        cboSource.SelectedIndex = My.Settings.cboSource
        txtSourceURLContains.Text = My.Settings.txtSourceURLContains
        chkSkipVideos.Checked = My.Settings.chkSkipVideos
    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AddHandler Gibraltar.Agent.Log.MessageAlert, AddressOf Log_MessageAlert
        AddHandler Gibraltar.Agent.Log.Initializing, AddressOf Log_Initializing

        ' Lets the form process pending messages and paint before the blocking steps that follow.
        Application.DoEvents()

        ' The alert and initializing handlers are attached first, so they are already in place
        ' when the session starts.
        Gibraltar.Agent.Log.StartSession("Pinterest Downloader Session")

        'Create ProgramData folder if not created
        strProgramDataFolder = (Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Bridedor")

        ' This folder must exist before the browser cache path, the SQLite file and errors.txt are
        ' used below, since all of them sit inside it.
        If Not IO.Directory.Exists(strProgramDataFolder) Then IO.Directory.CreateDirectory(strProgramDataFolder)

        txtLog.Text = "================= Pinterest Downloader =================" & vbNewLine

        Application.DoEvents()

        NTabControl1.SelectedIndex = 0

        Dim frmLoading As New LoadingForm()
        frmLoading.Show()
        Application.DoEvents()

        ' A failed version lookup is ignored and loading carries on.
        Try
            GetVersionFromRegistry()
        Catch
        End Try

        Trace.TraceInformation("Before loading website, OS = " & My.Computer.Info.OSFullName)

        'Check if newer update is available
        CheckUpdateAvailable()

        'Create WebBrowser
        CreateBrowser()

        ' Only the first load is waited on with WaitOne. The second returns at once, and its wait
        ' happens in the IsLoading loop further down.
        webView1.LoadUrl("https://google.com/").WaitOne()
        webView1.LoadUrl("https://www.pinterest.com/")

        'Connect to database and/or create database file if not created
        conn = New SQLite.SQLiteConnection()
        conn.ConnectionString = "Data Source=" & strProgramDataFolder & "\appdata.sqlite"

        conn.Open()

        'Check if folder exists
        blnIsZalnezoPC = System.IO.Directory.Exists("C:\Program Files (x86)\Internet Download Manager")

        ' This check only decides whether the extra filename choice is offered.
        If blnIsZalnezoPC Then
            Dim lbiTemp As New Nevron.UI.WinForm.Controls.NListBoxItem
            lbiTemp.Text = "Predefined names"
            cboSavedFilename.Items.Add(lbiTemp)
        End If

        'Check for tables and create tables if need be
        UpdateApp()

        'Restore settings
        RestoreSettings()

        'Add version number to title
        Dim thisVersion As New Version(Application.ProductVersion)
        Me.Text = "Pinterest Downloader v" & thisVersion.Major & "." & thisVersion.Minor & "." & thisVersion.Build

        'Trial stuff
        DoTrialStuff()

        ' This runs after RestoreSettings, so an unregistered copy always starts at 5 whatever
        ' amount was saved.
        If Not _isRegistered Then
            txtDownloadAmount.Text = 5
            BuyNowToolStripMenuItem.Visible = True
        End If

        'Finally
        frmLoading.Close()
        Me.Show()
        Me.WindowState = FormWindowState.Maximized

        ' Starts False so the popup message appears at most once per load.
        Dim blnLoadingPopupAlerted As Boolean
        blnLoadingPopupAlerted = False
        ' The UI thread stays in this loop and keeps pumping messages until the browser stops
        ' loading. There is no time limit.
        While webView1.IsLoading
            Application.DoEvents()
        End While

        ' This loop ends only when "Log In" text is found or when one of the Exit While branches
        ' below runs. Nothing limits how long it polls.
        While Not TextExists("Log In", False, StringTable.CachedText86(), Nothing)
            WaitMilliseconds(200)

            Dim blnLoadingPopup As Boolean

            ' VB's Or does not short-circuit, so every one of these page checks runs on each pass.
            blnLoadingPopup = TextExists("js signupPage notification", True, StringTable.CachedText86(), Nothing) Or
                              TextExists("Join everyone who’s pinning for ideas.", False, StringTable.CachedText86(), Nothing) Or
                              Not webView1.EvalScript("document.body.innerHTML") Or
                              TextExists("relationship compField", False, StringTable.CachedText86(), Nothing) Or
                              TextExists("_asc search base", False, StringTable.CachedText86(), Nothing) Or
                              (TextExists("id main desktop foundContent Default ui_nerd", False, StringTable.CachedText86(), Nothing) And TextExists("search", False, StringTable.CachedText86(), Nothing)) Or
                              TextExists("Log in", False, StringTable.CachedText86(), Nothing)

            If blnLoadingPopup And Not blnLoadingPopupAlerted Then
                MsgBox("JavaScript window is being loaded. Please either close the alert when it shows up or wait till it's completed before continuing")
                NProgressBar1.Properties.Text = "Please wait..."
                blnLoadingPopupAlerted = True
            End If

            'Trace code
            Trace.TraceInformation("Waiting for page to load...")

            ' Polls every 500 ms for as long as the signup button is in the page, with no limit.
            While TextExists("js SignupButton Button primary rounded", True, StringTable.CachedText86(), Nothing)
                WaitMilliseconds(500)
                Dim now1 As Date = Now
            End While

            Trace.TraceInformation("Finished waiting.")

            ' Either marker means the page can be used, so waiting stops without checking the
            ' other cases.
            If TextExists("searchinput", False, StringTable.CachedText86(), Nothing) Or TextExists("_asc fwm full", False, StringTable.CachedText86(), Nothing) Then
                Exit While
            Else
                ' The first matching branch wins. Every branch except "SEARCH TOO BRIEF" and
                ' "Something went wrong" is skipped while the popup flag is set.
                If TextExists("button addButton greyButton", False, StringTable.CachedText86(), Nothing) And TextExists("userContent", False, StringTable.CachedText86(), Nothing) And Not blnLoadingPopup Then
                    Trace.TraceInformation("Login button missing, but user still appears to be logged in.")
                    WriteToFile(strProgramDataFolder & "\errors.txt", True, "Navigated to URL, but failed to notice - User appears to be already logged in: " & webView1.Url.ToString)
                    Exit While
                ElseIf TextExists("_asc base Module", False, StringTable.CachedText86(), Nothing) And Not blnLoadingPopup Then
                    Trace.TraceInformation("Possibly logged in, but login button not detected. Stopping download process.")

                    WriteToFile(strProgramDataFolder & "\errors.txt", True, "Log in error 2: " & webView1.Url.ToString)

                    Exit While
                ElseIf TextExists("header js-header header-with-nav", True, StringTable.CachedText86(), Nothing) And Not blnLoadingPopup Then
                    WriteToFile(strProgramDataFolder & "\errors.txt", True, "Sign up error: " & webView1.Url.ToString)
                    Trace.TraceInformation("Log in button and search box missing. Shows Pinterest signup page. Stopping download process.")
                    Exit While
                ElseIf TextExists("header js-header header-with-nav", True, StringTable.CachedText86(), Nothing) And Not blnLoadingPopup Then
                    WriteToFile(strProgramDataFolder & "\errors.txt", True, "Sign up error: " & webView1.Url.ToString)
                    Trace.TraceInformation("UH_OH_BIRDS")
                    Exit While
                ElseIf TextExists("base NoResults Module", False, StringTable.CachedText86(), Nothing) And Not blnLoadingPopup Then
                    WriteToFile(strProgramDataFolder & "\errors.txt", True, StringTable.CachedText169() & webView1.Url.ToString)
                    Trace.TraceInformation("No results found in Pinterest (at beginning?). Stopping download process.")
                    Exit While
                ElseIf TextExists("sb_ph", False, StringTable.CachedText86(), Nothing) And Not blnLoadingPopup Then
                    Trace.TraceInformation("No results found in Pinterest (at ending?). Stopping download process.")
                    Exit While
                ElseIf TextExists("Snacks lost!", False, StringTable.CachedText86(), Nothing) And Not blnLoadingPopup Then
                    Trace.TraceInformation("Oops error. Stopping download process.")
                    Exit While
                ElseIf TextExists(StringTable.CachedText175(), False, StringTable.CachedText86(), Nothing) And Not blnLoadingPopup Then
                    Trace.TraceInformation(StringTable.CachedText176())
                    Exit While
                ElseIf TextExists("SEARCH TOO BRIEF", False, StringTable.CachedText86(), Nothing) Then
                    Trace.TraceInformation("Search too brief error. Stopping download process.")
                    Exit While
                ElseIf TextExists("Something went wrong", False, StringTable.CachedText86(), Nothing) Then
                    Trace.TraceInformation("'Something went wrong' error detected. Reloading webpage.")
                    webView1.LoadUrl("https://google.com/").WaitOne()
                    webView1.LoadUrl("https://www.pinterest.com/").WaitOne()
                End If
            End If

            If webView1.EvalScript("document.getElementsByClassName(""u-full-width search-component-container search") > 0 Then
                Trace.TraceInformation("Shows search box.")
                Exit While
            ElseIf webView1.EvalScript("document.getElementsByClassName(""u-full-width search-component-container base RoundedCorners"")") > 0 Then
                Trace.TraceInformation("Shows search box.")
                Exit While
            ElseIf webView1.EvalScript("document.getElementsByClassName(""u-full-width search-component-container error RoundedCorners"")") > 0 Then
                Trace.TraceInformation("Shows search box.")
                Exit While
            ElseIf TextExists("searchForm Form search-form", False, StringTable.CachedText86(), Nothing) Then
                Trace.TraceInformation("No results are found in search.")
                Exit While
            ElseIf TextExists("MoreOptions Button SaveButton", True, StringTable.CachedText86(), Nothing) And IsForeignLanguage() Then

                'Try translating
                webView1.LoadUrl("https://google.com/").WaitOne()

                webView1.LoadUrl("https://translate.google.com/translate?sl=auto&tl=en&js=y&prev=_t&u=")
                MsgBox("Pin detected to be in a foreign language. Translating page.")
                NProgressBar1.Properties.Text = "Translating Page..."
                ' Sleeps 10 ms between checks until one of these three markers appears. There is
                ' no time limit.
                While Not (TextExists("base NoResults Module", False, StringTable.CachedText86(), Nothing) Or TextExists("searchForm Form search-form", False, StringTable.CachedText86(), Nothing) Or
                               TextExists("PinimageActionButton has-name decoratableActionButton Button repin", False, StringTable.CachedText86(), Nothing))
                    Application.DoEvents()
                    System.Threading.Thread.Sleep(10)
                End While
            End If
        End While

        ' Start is enabled only after the wait loop has ended.
        picBrowser2.Visible = False

        btnStart.Enabled = True

        NProgressBar1.Properties.Text = "Idle...."

        txtLog.Text += "Finished loading." & vbNewLine

    End Sub

    Private Sub CreateBrowser()
        Trace.TraceInformation("Creating Browser")
        browserEngine = Engine.Create("Pinterest Downloader")
        ' Depends on strProgramDataFolder, which frmMain_Load creates before calling this method.
        browserEngine.Options.CachePath = strProgramDataFolder + "\temp"

        Dim bo As New BrowserOptions()
        bo.AllowJavaScript = True
        bo.LoadImages = True

        ' The engine and view settings are all assigned before Create binds the view at 345.
        browserEngine.Options.SetDefaultBrowserOptions(bo)

        webView1 = New EO.WebBrowser.WebView()
        webView1.Engine = browserEngine
        webView1.Engine.Options.CustomUserAgent = "Mozilla/5.0 (Windows NT 6.3; Win64; x64) WebKit/537.36 (KHTML, like Gecko) Chrome/49.0.2596.0 Safari/537.36"
        webView1.AcceptLanguage = "en-US"
        webView1.Engine.Options.UILanguage = "English_United_States"

        ' The browser is hosted in picBrowser1's window, so creating the handle here ties the view
        ' to that control.
        webView1.Create(picBrowser1.Handle)

        AddHandler webView1.IsLoadingChanged, New EventHandler(AddressOf WebView1_IsLoadingChanged)
        AddHandler webView1.BeforeNavigate, New EO.WebBrowser.BeforeNavigateHandler(AddressOf WebView1_BeforeNavigate)
        AddHandler webView1.LoadCompleted, New EO.WebBrowser.LoadCompletedEventHandler(AddressOf WebView1_LoadComplete)
        AddHandler webView1.LoadFailed, New EO.WebBrowser.LoadFailedEventHandler(AddressOf WebView1_LoadFailed)
        AddHandler webView1.Closed, New EO.WebBrowser.WebViewClosedEventHandler(AddressOf WebView1_closed)
        AddHandler webView1.CertificateError, New EO.WebBrowser.CertificateErrorHandler(AddressOf WebView1_CertificateError)
        AddHandler webView1.NewWindow, New EO.WebBrowser.NewWindowHandler(AddressOf WebView1_NewWindow)
        AddHandler webView1.BeforeDownload, New EO.WebBrowser.BeforeDownloadHandler(AddressOf WebView1_BeforeDownload)
        AddHandler webView1.DownloadCompleted, New EO.WebBrowser.DownloadEventHandler(AddressOf WebView1_DownloadCompleted)
        ' This event belongs to EO.Base.Runtime, not to the view. Each call to CreateBrowser adds
        ' one more subscription.
        AddHandler EO.Base.Runtime.Exception, AddressOf WebView1_RuntimeException

        Trace.TraceInformation("Browser created")
    End Sub

    ''' <summary>
    ''' Any failure while logging is swallowed so this handler never throws.
    ''' </summary>
    Private Sub WebView1_RuntimeException(sender As Object, e As ExceptionEventArgs)
        Try
            Trace.TraceInformation("Runtime error detected")
            Trace.TraceInformation("Error Message: " + e.ErrorException.Message.ToString())

            Trace.TraceInformation("Logging error into error file and restarting webview browser")

            WriteToFile(strProgramDataFolder & "\errors.txt", True, "Error Message: " + e.ErrorException.Message.ToString())

        Catch
        End Try

    End Sub

    ''' <summary>
    ''' The item's URL is kept in strGlobal_BlobPath. The file goes to strGlobal_DownloadPath, so
    ''' that path must be set before the download is started.
    ''' </summary>
    Private Sub WebView1_BeforeDownload(sender As Object, e As EO.WebBrowser.BeforeDownloadEventArgs)
        strGlobal_BlobPath = e.Item.Url

        e.FilePath = strGlobal_DownloadPath
        ' Suppresses the save prompt so downloads need no user input.
        e.ShowDialog = False
    End Sub

    Private Sub WebView1_DownloadCompleted(sender As Object, e As EO.WebBrowser.DownloadEventArgs)
        ' This handler only ever sets the flag to True. Code that waits on it must clear it before
        ' starting the next download, or it will see the previous completion.
        blnGlobal_DownloadCompleted = True
    End Sub

End Class
End Namespace
