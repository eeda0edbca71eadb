' Drives a Pinterest image downloader from one form. At load it starts a logging session, checks
' for updates and a licence against remote pages, opens a SQLite database and restores the saved
' settings. START runs DoMain, which has four stages. It searches in the embedded Gecko browser,
' then scrolls the results and collects "id,likes,repins" strings into arrIDs. It writes those to
' the Pins table and reads them back in sorted order, then opens each pin page to scrape its image
' link and caption and download the image. Every long wait runs on the UI thread: it pumps
' Application.DoEvents in sleep loops and checks the shared blnStopped and blnPaused flags, so
' STOP and pause take effect between steps. Downloads and error-report packaging run on the
' bwGeneral worker, which callers start and then poll until it is idle.
Imports System.IO
Imports System.Net
Imports Gibraltar.Agent
Imports System.Threading
Imports HtmlAgilityPack

Namespace Bridedor
Public Class frmMain

    ''' <summary>
    ''' Parsed page produced by the "GetHTMLDoc" job of bwGeneral_DoWork; it is set to Nothing when
    ''' that load throws and left unchanged when the job runs after a stop.
    ''' </summary>
    Private hDocBWResult As HtmlAgilityPack.HtmlDocument

    ''' <summary>
    ''' Counts the GetLinks passes in the current gathering run that added no IDs. It is reset only
    ''' at the start of DoStartGatheringSCROLL, not when a later pass finds IDs, and gathering on a
    ''' search page ends when it reaches exactly 3.
    ''' </summary>
    Dim intSuccessiveNoNewIDsFound As Integer
    ''' <summary>
    ''' Href of the last pin anchor GetLinks handled. On the next scan every anchor up to and
    ''' including this one is skipped, so only anchors after it count as new.
    ''' </summary>
    Dim strPrevGatheredID As String
    ''' <summary>
    ''' While gathering, each entry is an "id,likes,repins" string. After SortPins with a sort order
    ''' of 0 or 1 the list is replaced by bare IDs read back from the database in sorted order.
    ''' </summary>
    Dim arrIDs As New ArrayList 'This ArrayList will contain retrieved IDs
    Dim _windowFocus As SendKeys.WINFOCUS

    ''' <summary>
    ''' Set by GetLinks when the search results run out. It ends the scroll loop without setting
    ''' blnStopped, so sorting and downloading still run afterwards.
    ''' </summary>
    Private blnStopGathering As Boolean

    ''' <summary>
    ''' Licence result from GetReg. When False, the download amount is held at 5 (at load and
    ''' whenever txtDownloadAmount loses focus) and the buy menu is shown.
    ''' </summary>
    Dim blnR As Boolean

    ''' <summary>
    ''' Running version as "major.minor.build", built in CheckUpdateAvailable and compared with the
    ''' server's latest version.
    ''' </summary>
    Dim strThisVersion As String

    ''' <summary>
    ''' Version string that CheckBlocked sends to the server and compares with its reply; it has the
    ''' same "major.minor.build" form as strThisVersion.
    ''' </summary>
    Dim strBVersion As String
    Dim strBServerString As String

    ''' <summary>
    ''' The browser runtime is initialised and its preferences are set before InitializeComponent,
    ''' so they are in place before the form's browser control is created.
    ''' </summary>
    Public Sub New()
        Dim lic As New Nevron.NLicense("YOUR-NEVRON-LICENSE-KEY")
        Nevron.NLicenseManager.Instance.SetLicense(lic)
        Nevron.NLicenseManager.Instance.LockLicense = True

        ' Loads the XULRunner runtime from the "xulrunner" folder beside the entry assembly, so
        ' that folder has to ship with the executable.
        Gecko.Xpcom.Initialize(Path.GetDirectoryName(System.Reflection.Assembly.GetEntryAssembly().Location) & "\xulrunner")

        ' The browser profile lives under the per-user local application data folder and is
        ' created first so the directory exists when it is assigned.
        Dim strProfileDirectory As String = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\Bridedor\GeckoFX\DefaultProfile"
        If Not Directory.Exists(strProfileDirectory) Then Directory.CreateDirectory(strProfileDirectory)
        Gecko.Xpcom.ProfileDirectory = strProfileDirectory

        ' Every page request from the embedded browser reports this desktop Firefox user agent
        ' instead of the runtime's default.
        Dim strUserAgent As String = "Mozilla/5.0 (Windows NT 6.1; WOW64; rv:29.0) Gecko/20120101 Firefox/29.0"
        Gecko.GeckoPreferences.User("general.useragent.override") = strUserAgent
        ' Plugins, hardware layer acceleration, Direct2D, plugin scanning and WebGL are all turned
        ' off for the embedded browser.
        Gecko.GeckoPreferences.User("dom.ipc.plugins.enabled") = False
        Gecko.GeckoPreferences.User("layers.acceleration.disabled") = True
        Gecko.GeckoPreferences.User("gfx.direct2d.disabled") = True
        Gecko.GeckoPreferences.User("plugin.scan.plid.all") = False
        Gecko.GeckoPreferences.User("webgl.disabled") = True

        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Copies the form's inputs into My.Settings and saves them to disk. Combo boxes are stored by
    ''' SelectedIndex, not by text. It is called before each run, on closing, and before error
    ''' reports.
    ''' </summary>
    Private Sub SaveSettings()
        My.Settings.txtDownloadAmount = txtDownloadAmount.Text
        My.Settings.txtDestinationFolder = txtDestinationFolder.Text
        My.Settings.cboSavedFilename = cboSavedFilename.SelectedIndex
        My.Settings.cboSortResultsBy = cboSortResultsBy.SelectedIndex
        My.Settings.chkDisableBrowserImages = chkDisableBrowserImages.Checked
        My.Settings.txtAnalyzeAmount = txtAnalyzeAmount.Text
        My.Settings.txtSearch = txtSearch.Text
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Inverse of SaveSettings. A saved combo index outside the current item range makes the
    ''' SelectedIndex assignment throw, so the stored indexes must stay valid for the combo items.
    ''' </summary>
    Private Sub RestoreSettings()
        txtDownloadAmount.Text = My.Settings.txtDownloadAmount
        txtDestinationFolder.Text = My.Settings.txtDestinationFolder
        cboSavedFilename.SelectedIndex = My.Settings.cboSavedFilename
        cboSortResultsBy.SelectedIndex = My.Settings.cboSortResultsBy
        chkDisableBrowserImages.Checked = My.Settings.chkDisableBrowserImages
        txtAnalyzeAmount.Text = My.Settings.txtAnalyzeAmount
        txtSearch.Text = My.Settings.txtSearch
    End Sub

    ''' <summary>
    ''' Startup order matters here. The log handlers come before the session starts, the program
    ''' data folder before the database and the licence file, the update check before the licence
    ''' check, and the settings restore before the trial limit overrides the download amount.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Both handlers are attached before StartSession, so Log_Initializing can switch off the
        ' logging library's own error prompt when the session initialises.
        AddHandler Gibraltar.Agent.Log.MessageAlert, AddressOf Log_MessageAlert
        AddHandler Gibraltar.Agent.Log.Initializing, AddressOf Log_Initializing

        Application.DoEvents()

        Gibraltar.Agent.Log.StartSession("Application starting.")

        'Make sure program data folder exists
        strProgramDataFolder = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Bridedor"
        ' Program data is shared by all users under the common application data folder; the
        ' database, licence file, error logs and screenshot all live here.
        If System.IO.Directory.Exists(strProgramDataFolder) = False Then System.IO.Directory.CreateDirectory(strProgramDataFolder)

        txtLog.Text = "Initializing Bridedor"
        Application.DoEvents()

        Me.NTabControl1.SelectedIndex = 0

        ' The loading form stays up through the update check, browser start, database open and
        ' licence check, and is closed only after them.
        Dim frmLoading As New App.Licensing.LoadingForm
        frmLoading.Show()

        ' The update check can end the whole process through DoCheckForUpdates, so nothing after
        ' this line runs in that case.
        CheckUpdateAvailable()

        ' Navigating to the blank page first gives the browser a known starting address before the
        ' Pinterest search page loads.
        webBrowser1.Navigate("about:blank")
        Application.DoEvents()
        webBrowser1.Navigate("https://www.pinterest.com/search")
        Application.DoEvents()

        'Set SQLite connection
        conn = New System.Data.SQLite.SQLiteConnection
        ' The database file sits in the program data folder; SortPins writes to and reads from its
        ' Pins table.
        conn.ConnectionString = "Data Source=" & strProgramDataFolder & "\database.db"
        conn.Open()

        UpdateApp()

        RestoreSettings()

        Dim o As New System.Version(Application.ProductVersion)
        Me.Text = "Bridedor v" & o.Major & "." & o.Minor

        DoTrialStuff()
        'Downloads
        If Not blnR Then
            ' Unlicensed copies start with a download amount of 5, overriding the value
            ' RestoreSettings just put back.
            txtDownloadAmount.Text = 5
            BuyNowToolStripMenuItem.Visible = True
        End If

        frmLoading.Close()

        NProgressBar1.Properties.Text = "Press START to begin"
        txtLog.Text &= vbNewLine & "Initialized, press START to begin"
    End Sub

    ''' <summary>
    ''' Fetches the latest version from the update page and keeps the part GetStringPart returns
    ''' between a space and "URL". If it is newer, CheckBlocked runs and then the update dialog is
    ''' shown. Any exception in the fetch or parsing is logged and treated as no update.
    ''' </summary>
    Private Sub CheckUpdateAvailable()
        Try
            Dim strLatestVersion As String

            'Check if update is available, and execute if needed.
            Dim ver As New System.Version(Application.ProductVersion)
            ' Only three parts are used, so the revision number never affects whether an update is
            ' offered.
            strThisVersion = ver.Major & "." & ver.Minor & "." & ver.Build

            strLatestVersion = readHtmlPage("http://www.vendor.example/updates.php", False)
            Trace.TraceInformation("strThisVersion: " & strThisVersion)
            Trace.TraceInformation("strLatestVersion: " & strLatestVersion)

            strLatestVersion = GetStringPart(strLatestVersion, " ", "URL", False)

            ' Versions are compared part by part, so 3.0.10 is older than 3.1.0. If either value is
            ' not a version, no update is assumed.
            Try
                If New System.Version(strThisVersion) < New System.Version(strLatestVersion) Then
                    blnUpdateAvailable = True
                Else
                    blnUpdateAvailable = False
                End If
            Catch ex As Exception
                blnUpdateAvailable = False
            End Try

            Trace.TraceInformation("UPDATE AVAILABLE: " & blnUpdateAvailable)

            ' The blocked check runs only when an update exists, and its result decides whether
            ' the update dialog forces an update.
            If blnUpdateAvailable = True Then
                Dim blnDisabled = CheckBlocked()
                DoCheckForUpdates(True, blnDisabled)
            End If
        Catch ex As Exception
            ' Network or parsing failures are swallowed here, so startup continues without any
            ' update prompt.
            Trace.TraceInformation("ERROR CHECKING FOR UPDATE!!!!")
        End Try
    End Sub

    ''' <summary>
    ''' Sends this version to the blocked-version page. A reply exactly equal to the version string
    ''' means the version is blocked, and the user must either update or let the process end.
    ''' </summary>
    Private Function CheckBlocked() As Boolean
        Trace.TraceInformation("BLOCK1")

        Dim o As New System.Version(Application.ProductVersion)
        strBVersion = o.Major & "." & o.Minor & "." & o.Build

        Trace.TraceInformation("BLOCK2 - " & strBVersion)

        strBServerString = readHtmlPage("http://www.vendor.example/blocked.php?version=" & strBVersion, False)

        Trace.TraceInformation("BLOCK3 - " & strBServerString)

        ' Only an exact, case-sensitive match counts as blocked; any other reply, including an
        ' error text, falls to the False branch.
        If strBServerString = strBVersion Then
            Dim intA = MsgBox("Your current version of Bridedor is severely outdated, press OK to update.", MsgBoxStyle.OkCancel, "Update")
            If intA = vbCancel Then
                End
            Else
                ' Because blnDisabled is True here, DoCheckForUpdates ends the process after its
                ' dialog closes, so this branch does not come back to the caller.
                DoCheckForUpdates(True, True)
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Resolves the licence into blnR and shows the trial form modally for unlicensed copies before
    ''' startup continues.
    ''' </summary>
    Private Sub DoTrialStuff()
        blnR = GetReg()
        Trace.TraceInformation("blnR: " & blnR)
        If blnR = False Then
            Dim frmTrial As New frmTrial
            frmTrial.ShowDialog()
        End If
        ' The licence information menu item is hidden whether or not the copy is licensed.
        LicenseInformationToolStripMenuItem.Visible = False
        Trace.TraceInformation("DSS END")
    End Sub

    ''' <summary>
    ''' Gets a licence key from My.Settings, or failing that from the first line of unins000.bak in
    ''' the program data folder, and asks the server for its details. The copy counts as licensed
    ''' only when the reply is non-empty, its CPUID matches this computer, Disabled is exactly "0",
    ''' and ID is numeric.
    ''' </summary>
    Private Function GetReg() As Boolean
        Trace.TraceInformation("GetReg beginning")
        Dim strLicenceKey As String
        Try
            Trace.TraceInformation("My.Settings.strLicenceKey set: " & (My.Settings.strLicenceKey <> ""))
            If My.Settings.strLicenceKey = "" Then
                Trace.TraceInformation("GR3")
                If Trim(File.ReadAllLines(strProgramDataFolder & "\unins000.bak")(0)) = "" Then
                    Trace.TraceInformation("GR4")
                    blnR = False
                    Return False
                End If

                Trace.TraceInformation("File exists: " & File.Exists(strProgramDataFolder & "\unins000.bak"))
                ' The key is copied into My.Settings and saved, so later starts no longer read the
                ' file.
                My.Settings.strLicenceKey = Trim(File.ReadAllLines(strProgramDataFolder & "\unins000.bak")(0))
                My.Settings.Save()

                Trace.TraceInformation("GR5")
            End If
        Catch ex As Exception
            blnR = False
            Trace.TraceInformation("GR6 - " & ex.Message)
        End Try

        Dim strServerString As String

        Dim strID As String
        Dim strEmail As String
        Dim strDatePurchased As String
        Dim strCPUID As String
        Dim strDisabled As String

        Dim intCC As Integer = 0

        strLicenceKey = My.Settings.strLicenceKey

        If strLicenceKey = "" Then
            blnR = False
            Return False
        End If

        ' Fills the shared strComputerID, which is compared with the CPUID field of the server's
        ' reply.
        strComputerID = GetComputerID()

        ' Retries while the reply is one of the three failure texts, waiting 1 second between
        ' attempts. On the fifth failed attempt the user gets a connection message and the form is
        ' asked to close.
        Do
            strServerString = readHtmlPage("http://www.vendor.example/getregdetails.php?key=" & strLicenceKey, False)

            Trace.TraceInformation("strServerString: " & strServerString)

            intCC += 1

            If strServerString = "call failed" Or strServerString = "not found" Or strServerString = "timed out" Then
                WaitSeconds(1)
                If intCC >= 5 Then
                    MsgBox("Could not connect to the server, please check your connection, firewall or proxy and try again.")
                    blnR = False
                    Trace.TraceInformation("CANT CONNECT TO SERVER!!!!!")
                    Me.Close()
                End If
            End If
        Loop While strServerString = "call failed" Or strServerString = "not found" Or strServerString = "timed out"

        ' An empty reply means the key was not recognised, so the copy is treated as unlicensed.
        If strServerString = "" Then
            Trace.TraceInformation("strServerString2 IS EMPTY! REG FALSE ")
            blnR = False
            Return blnR
        End If

        ' The reply is read as "Name: value," pairs; each field is the text between its label and
        ' the following comma.
        strID = GetStringPart(strServerString, "ID: ", ",", False)
        strEmail = GetStringPart(strServerString, "Email: ", ",", False)
        strDatePurchased = GetStringPart(strServerString, "DatePurchased: ", ",", False)
        strCPUID = GetStringPart(strServerString, "CPUID: ", ",", False)
        strDisabled = GetStringPart(strServerString, "Disabled: ", ",", False)

        ' The comparison ignores case. A key registered to another computer's CPUID makes this
        ' copy unlicensed.
        If LCase(strCPUID) <> LCase(strComputerID) Then
            Trace.TraceInformation("RUNNING ON NEW COMPUTER!!! " & strCPUID & ", " & strComputerID)
            blnR = False
            Return blnR
        End If

        ' Any value other than exactly "0", including an empty string when the field is missing,
        ' marks the licence as disabled.
        If strDisabled <> "0" Then
            blnR = False
            Return blnR
        End If

        ' The ID field must be numeric for the licence to count; for example "42" passes and an
        ' empty field fails.
        If IsNumeric(strID) Then
            blnR = True
        Else
            blnR = False
            Trace.TraceInformation("ID NOT NUMERIC! MAKE blnR = False")
        End If

        Return blnR
    End Function

    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As Object, ByVal e As EventArgs) Handles webBrowser1.DocumentCompleted
        ToolStripProgressBar1.Visible = False
    End Sub

    Private Sub GeckoWebBrowser1_Navigated(ByVal sender As Object, ByVal e As Gecko.GeckoNavigatedEventArgs) Handles webBrowser1.Navigated

        ' The blank page is left out of the address box because the code passes through it between
        ' real pages.
        If sender.Url.ToString <> "about:blank" Then txtURL.Text = Me.webBrowser1.Url.ToString
        ToolStripProgressBar1.Visible = False

    End Sub

    Private Sub GeckoWebBrowser1_Navigating(ByVal sender As Object, ByVal e As Gecko.Events.GeckoNavigatingEventArgs) Handles webBrowser1.Navigating
        ' No status text is shown while the browser is still on the blank placeholder page.
        If webBrowser1.Url.ToString = "about:blank" Then Exit Sub
        ToolStripStatusLabel1.Text = "Connecting To: " & Me.webBrowser1.Url.ToString
    End Sub

    ''' <summary>
    ''' Scales the browser's progress onto the toolbar bar and caps it at its Maximum. For example,
    ''' current 30 of 120 with a Maximum of 100 gives Floor(100 × 0.25) = 25. Zero or negative
    ''' values hide the bar instead, which also avoids dividing by zero.
    ''' </summary>
    Private Sub GeckoWebBrowser1_ProgressChanged(ByVal sender As Object, ByVal e As Gecko.GeckoProgressEventArgs) Handles webBrowser1.ProgressChanged
        ToolStripProgressBar1.Visible = True
        Dim curProgress = CInt(e.CurrentProgress)
        Dim maxProgress = CInt(e.MaximumProgress)
        If curProgress <= 0 Or maxProgress <= 0 Then
            ToolStripProgressBar1.Value = 0
            ToolStripProgressBar1.Visible = False
        Else
            ToolStripProgressBar1.Value = Math.Min(ToolStripProgressBar1.Maximum,
                Convert.ToInt32(Math.Floor(ToolStripProgressBar1.Maximum * (curProgress / maxProgress))))
        End If
    End Sub

    Private Sub GeckoWebBrowser1_StatusTextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles webBrowser1.StatusTextChanged
        ToolStripStatusLabel1.Text = webBrowser1.StatusText
    End Sub

    Private Sub btnNavHome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNavHome.Click
        webBrowser1.Navigate("http://www.pinterest.com")
    End Sub

    Private Sub btnNavBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNavBack.Click
        webBrowser1.GoBack()
    End Sub

    Private Sub btnNavForward_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNavForward.Click
        webBrowser1.GoForward()
    End Sub

    Private Sub btnNavGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNavGo.Click
        ' The address box is trimmed so stray spaces around a pasted URL do not reach Navigate.
        webBrowser1.Navigate(txtURL.Text.Trim)
    End Sub

    Private Sub btnNavRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNavRefresh.Click
        webBrowser1.Refresh()
    End Sub

    ''' <summary>
    ''' Settings are saved and the database closed before KillApp, because nothing after KillApp is
    ''' guaranteed to run.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SaveSettings()
        conn.Close()

        KillApp()
    End Sub

    Private Sub Log_Initializing(sender As Object, e As LogInitializingEventArgs)
        ' Stops the logging library from showing its own error dialog to the user;
        ' Log_MessageAlert handles serious errors instead.
        e.Configuration.Listener.ReportErrorsToUser = False
    End Sub

    Private Sub Log_MessageAlert(sender As Object, e As LogMessageAlertEventArgs)
        ' Lower severity values are more serious, so this fires for Error and Critical messages,
        ' and only when no debugger is attached. It saves settings, builds an error report, ends
        ' the log session and kills the app.
        If (Not Debugger.IsAttached) And e.TopSeverity <= LogMessageSeverity.Error Then
            SaveSettings()
            GenerateError(False)
            Gibraltar.Agent.Log.EndSession("Application exiting.")
            Call KillApp()
        End If
    End Sub

    ''' <summary>
    ''' Runs the delegate on the thread that owns the first open form, using Invoke when called from
    ''' another thread. With the flag False it returns quietly when no form is open; with True,
    ''' OpenForms(0) throws when none is open.
    ''' </summary>
    Public Sub InvokeMethod(ByVal aMethod As MethodInvoker, Optional ByVal ThrowMainFormMissingError As Boolean = True)
        If ThrowMainFormMissingError = False Then
            If Application.OpenForms.Count = 0 Then Exit Sub
        End If
        Dim frm As Form = Application.OpenForms(0)
        If frm.InvokeRequired = True Then
            frm.Invoke(aMethod)
        Else
            aMethod.Invoke()
        End If
        frm = Nothing
    End Sub

    ''' <summary>
    ''' Never returns: it sleeps one second and pumps window messages forever on whatever thread
    ''' runs it.
    ''' </summary>
    Private Sub PauseMainThread()
        While True
            Thread.Sleep(1000)
            Application.DoEvents()
        End While
    End Sub

    ''' <summary>
    ''' Invoke waits for PauseMainThread, which never returns, so this worker stays busy while the
    ''' UI thread keeps looping in PauseMainThread.
    ''' </summary>
    Private Sub bwPauseMainThread_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwPauseMainThread.DoWork
        'This is an uglier way of doing it, but whatever works works!
        InvokeMethod(New MethodInvoker(AddressOf PauseMainThread), True)
    End Sub

    Private Sub BrowserWaitTextLoad(ByVal strWaitForText As String, ByVal blnCheckHTML As Boolean)
        'This procedure waits until the text is loaded in the browser. Some pages use ajax and similar to load
        ' sections on the page, and for javascript and other reasons won't throw the DocumentComplete event until
        ' after the ajax has thrown it's events. In these cases we can use this sub to keep looping and waiting
        ' until a unique string of text appears in the browser.

        'Wait until content is loaded

        While blnStopped = False And TextExists(strWaitForText, blnCheckHTML) = False
            ' No timeout applies: the loop ends only when the text appears or blnStopped is set.
            Application.DoEvents()
            Thread.Sleep(10)
        End While
    End Sub

    Private Sub BrowserWaitLoadCompletely()
        'This sub is useful for javascript reliant steps. If the browser has scripting which
        ' fires after the initial DocumentLoaded event, this sub will wait until the scripting
        ' is done

        Dim dtStart = Now

        ' Waits with no time limit until the browser stops reporting busy or a stop is requested.
        Do While (blnStopped = False) And (webBrowser1.IsBusy = True)
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>
    ''' Waits in turn for the browser's Document, its Body and its Links to exist. One start time
    ''' covers all three waits, so together they get 30 seconds, and a timeout returns quietly
    ''' without telling the caller.
    ''' </summary>
    Private Sub ResolveIsNothings()
        '    This sub resolves and waits for all the bits needed to scrape text from the
        '    browser. Some times the browser can be sluggish about populating everything
        '    when it's busy so this sub will hold you off until the browser has everything
        '    it needs for you ;)

        Dim dtStart As DateTime = Now

        Try

            While webBrowser1.Document Is Nothing
                Application.DoEvents()
                System.Threading.Thread.Sleep(10)
                If SecondsSince(dtStart) > 30 Then
                    Trace.TraceInformation("TIMEOUT - ResolveIsNothings1")
                    Exit Sub
                End If
            End While
            While webBrowser1.Document.Body Is Nothing
                Application.DoEvents()
                System.Threading.Thread.Sleep(10)
                If SecondsSince(dtStart) > 30 Then
                    Trace.TraceInformation("TIMEOUT - ResolveIsNothings2")
                    Exit Sub
                End If
            End While
            While webBrowser1.Document.Links Is Nothing
                Application.DoEvents()
                System.Threading.Thread.Sleep(10)
                If SecondsSince(dtStart) > 30 Then
                    Trace.TraceInformation("TIMEOUT - ResolveIsNothings3")
                    Exit Sub
                End If
            End While

        Catch ex As Exception
            'An unknown error occured in this sub, so this usually happens when a user tries to exit the app
            ' maybe this should be handled in the form closing event or somewhere else but for now I am just
            ' stopping it here
            Trace.TraceInformation("ERROR IN RESOLVEISNOTHINGS")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the text occurs anywhere in the page, ignoring case. An empty search text
    ''' returns False, and any exception, such as a missing Body, also returns False, so the wait
    ''' loops that call it simply keep polling.
    ''' </summary>
    Private Function TextExists(ByVal strFindText As String, ByVal blnCheckHTML As Boolean) As Boolean
        'We can use this sub to determine whether to continue with other goings
        ' on. Example: Is the strFindText on the main page? yes? Then do this.
        ' no? do somethingelse

        Try

            TextExists = False

            If strFindText = "" Then Exit Function

            ResolveIsNothings()

            Dim strPageText As String
            ' HTML mode searches the markup, so class names such as "pinDescription" can be
            ' matched; text mode searches only the visible text.
            If blnCheckHTML Then
                strPageText = webBrowser1.Document.Body.InnerHtml
            Else
                strPageText = webBrowser1.Document.Body.TextContent
            End If

            If InStr(1, strPageText, strFindText, CompareMethod.Text) > 0 Then TextExists = True

        Catch ex As Exception
            TextExists = False
        End Try
    End Function

    Private Function ScrapeElementAttribute(strTag As String, strFindAttribName As String, strFindAttribValue As String, strReturnAttribName As String, blnInstr As Boolean, blnFromBrowser As Boolean, strLoadHTML As String) As String
        'EXAMPLE USAGE:
        ' Return value = ScrapeElementAttribute("a", "name", "fred", "href", False, True, "")
        ' if this: <a href="http://www.bobsguide.com" name="fred">Bob's Guide</a>     was on the active
        ' page, then the return value would be http://www.bobsguide.com

        'NOTE: You have to be manually extremely careful if using blnInStr = True because if it matches more
        '   than one node, then the first one will be found. This means if you are looking for <div id="1">hello</div>
        '   then InStr will also return <div id="10">Bye</div> , because I am not exactly sure what order the dom is
        '   put together in.


        Dim hdoc = New HtmlAgilityPack.HtmlDocument
        ' Reads the live page's Body after waiting for it, or parses the caller's HTML when
        ' blnFromBrowser is False; strLoadHTML is ignored in the browser case.
        If blnFromBrowser Then
            ResolveIsNothings()
            hdoc.LoadHtml(webBrowser1.Document.Body.OuterHtml)
        Else
            hdoc.LoadHtml(strLoadHTML)
        End If

        Dim strReturn As String

        Dim hNode As HtmlAgilityPack.HtmlNode

        Dim blnFound As Boolean
        If blnInstr Then
            blnFound = Not (hdoc.DocumentNode.SelectSingleNode("//" & strTag & "[contains(@" & strFindAttribName & ",'" & strFindAttribValue & "')]") Is Nothing)
        Else
            blnFound = Not (hdoc.DocumentNode.SelectSingleNode("//" & strTag & "[@" & strFindAttribName & "='" & strFindAttribValue & "']") Is Nothing)
        End If

        If blnFound Then

            If blnInstr Then
                hNode = hdoc.DocumentNode.SelectSingleNode("//" & strTag & "[contains(@" & strFindAttribName & ",'" & strFindAttribValue & "')]")
            Else
                hNode = hdoc.DocumentNode.SelectSingleNode("//" & strTag & "[@" & strFindAttribName & "='" & strFindAttribValue & "']")
            End If


            If LCase(strReturnAttribName) = "innertext" Then
                strReturn = hNode.InnerText
            Else
                strReturn = hNode.GetAttributeValue(strReturnAttribName, "")
            End If
        End If

        hdoc = Nothing
        Return strReturn
    End Function

    Private Sub DoDelay(blnFlaggedDelay As Boolean, strBaseInfoText As String, strCurrentProcess As String, intTimeDelayFrom As Integer, intTimeDelayTo As Integer, prog As Nevron.UI.WinForm.Controls.NProgressBar)
        'This procedure waits a random number of seconds between intTimeDelayFrom and intTimeDelayTo,
        ' counting down the time that is left on the progress bar.

        Try

            ' A delay runs when the range is positive or both bounds are non-zero. From 0 to 0
            ' skips waiting entirely.
            Trace.TraceInformation("DoDelay: " & intTimeDelayFrom & "-" & intTimeDelayTo)


            Dim blnSpecial As Boolean = False
            ' Forces the progress bar's text to be visible so the countdown written below can be
            ' seen.
            prog.Properties.ShowText = True

            Dim lngTimeDelay As Long

            'DO THE DELAY!

            If (intTimeDelayTo - intTimeDelayFrom > 0) Or (intTimeDelayTo <> 0 And intTimeDelayFrom <> 0) Or blnSpecial = True Then
                '    ****************************************************
                '   ** INSIDE THIS LOOP IS A CUSTOM DELAY **
                '    ****************************************************

                If blnSpecial = False Then
                    'This makes the waiting period random between the two numbers entered
                    ' on the custom delay dialog.
                    lngTimeDelay = RandomNumber(intTimeDelayFrom, intTimeDelayTo + 1)
                End If

                'Since we're waiting before showing, plus the DateDiff function takes
                ' care of some of this, it doesn't add up quite right.
                'So we add 1 to the delay to correctly display it.

                Dim intPreviousCountDown As Integer = lngTimeDelay + 1

                ' DateDiff with "s" counts whole-second boundaries crossed since this moment, so
                ' the remaining time falls one second at a time.
                Dim dtStartDelay As DateTime = Now

                Dim intTimeLeft As Integer

                Do
                    Application.DoEvents()
                    System.Threading.Thread.Sleep(10)

                    intTimeLeft = lngTimeDelay - DateDiff("s", dtStartDelay, Now)

                    ' intPreviousCountDown starts one above the delay so the first pass always draws, and
                    ' later passes redraw only when the second changes. For example, 125 seconds left
                    ' shows as "02:05".
                    If intTimeLeft <> intPreviousCountDown Then
                        'add a 0 in the front of minutes/seconds if an digit
                        Dim intMinutes As Integer = Fix(intTimeLeft / 60)
                        ' Below a minute the seconds are shown whole and padded. For example, 45
                        ' seconds gives "00:45" and 7 seconds gives "00:07".
                        Dim intHours As Integer = Fix(intMinutes / 60)
                        Dim strMinutesText As String
                        If intMinutes < 10 Then
                            strMinutesText = "0" & intMinutes
                        Else
                            strMinutesText = intMinutes Mod 60
                        End If
                        Dim strSecondsText As String
                        If intMinutes = 0 Then
                            strSecondsText = intTimeLeft
                        Else
                            strSecondsText = intTimeLeft Mod 60
                        End If
                        If Len(strSecondsText) = 1 Then strSecondsText = "0" & strSecondsText

                        prog.Properties.Text = strBaseInfoText & "" & IIf(intHours = 0, "", intHours & ":") & strMinutesText & ":" & strSecondsText & ""
                        Application.DoEvents()
                        intPreviousCountDown = intTimeLeft

                    End If


                Loop Until intTimeLeft <= 0 Or lngTimeDelay = 0 Or blnStopped = True

            End If

            Trace.TraceInformation("DoDelay END")
        Catch ex As Exception
            Trace.TraceInformation("ERROR IN DELAY!!!!! - " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' e.Argument is a string array whose first element names the job: "GenerateErrorReport",
    ''' "GetHTMLDoc" with a URL, or "DownloadFile" with a URL and a target path. Callers wait on
    ''' IsBusy instead of using a completion event.
    ''' </summary>
    Private Sub bwGeneral_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwGeneral.DoWork
        If e.Argument(0) = "GenerateErrorReport" Then
            ' Old session files are deleted first, so the existence check after packaging reflects
            ' only this attempt.
            If File.Exists(strProgramDataFolder & "\sessiondata.glp") Then File.Delete(strProgramDataFolder & "\sessiondata.glp")
            If File.Exists(strProgramDataFolder & "\sessiondata.glf") Then File.Delete(strProgramDataFolder & "\sessiondata.glf")

            Dim Packager As New Packager
            Try
                ' Packages the active log session to files named sessiondata in the program data
                ' folder. If that throws, the newest matching local log file is copied in as
                ' sessiondata.glf instead.
                Packager.SendToFile(SessionCriteria.ActiveSession, True, strProgramDataFolder & "\sessiondata")
                ' call succeeded
            Catch ex2 As Exception
                Trace.TraceInformation("ERROR GENERATING LOG FILE!")
                Try
                    Dim strLogFolder As String = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Gibraltar\Local Logs"
                    If Directory.Exists(strLogFolder) Then File.Copy(GetLastUpdatedFileInDirectory(New System.IO.DirectoryInfo(strLogFolder)).FullName, strProgramDataFolder & "\sessiondata.glf")
                Catch

                End Try
                ' call failed, and the reason is in the exception passed in
            End Try

            ' A missing .glp file is treated as a failed package, and the fallback copy is tried
            ' again. File.Copy throws if the .glf is already there, and the empty Catch absorbs
            ' that.
            If (Not File.Exists(strProgramDataFolder & "\sessiondata.glp")) Then
                Trace.TraceInformation("ERROR GENERATING LOG FILE!")
                Try
                    Dim strLogFolder As String = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Gibraltar\Local Logs"
                    If Directory.Exists(strLogFolder) Then File.Copy(GetLastUpdatedFileInDirectory(New System.IO.DirectoryInfo(strLogFolder)).FullName, strProgramDataFolder & "\sessiondata.glf")
                Catch

                End Try
            End If
        ElseIf e.Argument(0) = "GetHTMLDoc" Then
            Dim hw = New HtmlAgilityPack.HtmlWeb


            If Not blnStopped Then
                Try
                    ' HtmlWeb fetches and parses the URL on the worker thread; the result reaches
                    ' the UI thread only through hDocBWResult.
                    hDocBWResult = hw.Load(e.Argument(1))
                Catch ex As Exception
                    Trace.TraceInformation("ERROR: " & ex.Message)
                    hDocBWResult = Nothing
                End Try
            End If

            hw = Nothing
        ElseIf e.Argument(0) = "DownloadFile" Then
            Dim dl As New WebClient

            Trace.TraceInformation(e.Argument(2))
            Try
                ' Download errors are only logged, so callers learn of a failure by checking
                ' whether the target file exists afterwards.
                dl.DownloadFile(e.Argument(1), e.Argument(2))
            Catch ex As Exception
                Trace.TraceInformation("ERROR DOWNLOADING: " & ex.Message)
            End Try

            dl.Dispose()
            dl = Nothing

        End If
    End Sub

    ''' <summary>
    ''' Picks the most recently accessed file whose name contains both "bridedor" and "glf",
    ''' ignoring case. It returns Nothing when none match, and the callers' empty Catch blocks
    ''' absorb the error this causes.
    ''' </summary>
    Private Function GetLastUpdatedFileInDirectory(ByVal directoryInfo As DirectoryInfo) As FileInfo
        Dim files As FileInfo() = directoryInfo.GetFiles
        ' A new DateTime is the minimum date, so the first matching file always beats it.
        Dim lastUpdateTime = New DateTime
        Dim lastUpdatedFile As FileInfo = Nothing
        For Each currentFile As FileInfo In files
            If currentFile.LastAccessTime > lastUpdateTime And LCase(currentFile.Name).Contains("bridedor") And LCase(currentFile.Name).Contains("glf") Then
                lastUpdatedFile = currentFile
                lastUpdateTime = currentFile.LastAccessTime
            End If
        Next
        Return lastUpdatedFile
    End Function

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub GenerateDebugFilesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GenerateDebugFilesToolStripMenuItem.Click
        SaveSettings()

        ' A manual report is flagged so the error form can tell a user-requested report from one
        ' triggered by a logged error.
        GenerateError(True)
    End Sub

    ''' <summary>
    ''' Writes the current URL and page source to the log, ignoring failures such as a missing
    ''' document, and takes a screenshot. It then waits for bwGeneral to become idle, runs the
    ''' report job on it, waits again, and shows the error form modally.
    ''' </summary>
    Private Sub GenerateError(ByVal blnManual As Boolean)
        Dim strEvent(0) As String

        Me.Cursor = Cursors.WaitCursor

        Try
            'Logging the last non-analyzed url
            Trace.TraceInformation("SEND ERROR REPORT PRESSED")
            Trace.TraceInformation("CURRENT URL: " & webBrowser1.Url.ToString)
            Trace.TraceInformation("SOURCE: " & webBrowser1.Document.Body.OuterHtml)
        Catch ex As Exception

        End Try
        TakeScreenshotPrivate(strProgramDataFolder & "\screenshot.jpeg")

        strEvent(0) = "GenerateErrorReport"

        If bwGeneral.IsBusy Then bwGeneral.CancelAsync()
        ' RunWorkerAsync throws while the worker is busy, so any running job must finish first.
        While bwGeneral.IsBusy
            Application.DoEvents()
            Thread.Sleep(10)
        End While

        bwGeneral.RunWorkerAsync(strEvent)

        While bwGeneral.IsBusy
            Application.DoEvents()
            Thread.Sleep(10)
        End While

        Dim frm As New frmError
        frm.blnManualReport = blnManual
        frm.ShowDialog()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        ' The button text doubles as the run state. START validates the inputs and runs the whole
        ' job inside this handler. Because DoMain pumps messages, a second click re-enters here
        ' with STOP, which switches to FINISHING... and sets blnStopped; any other text just sets
        ' the flag again.
        If btnStart.Text.StartsWith("START") Then
            txtAnalyzeAmount.Text = txtAnalyzeAmount.Text.Trim
            txtDestinationFolder.Text = txtDestinationFolder.Text.Trim
            txtDownloadAmount.Text = txtDownloadAmount.Text.Trim

            ' The folder is checked first, then the download amount; a non-numeric analyse amount
            ' is quietly replaced with 1000 rather than rejected.
            If System.IO.Directory.Exists(txtDestinationFolder.Text) = False Then
                MsgBox("Please enter an existing destination folder to download the images to.")
                txtDestinationFolder.Focus()
                Exit Sub
            Else
                If IsNumeric(txtDownloadAmount.Text) = False Then
                    MsgBox("Please enter a valid number of images to download.")
                    txtDownloadAmount.Focus()
                    Exit Sub
                End If
                If IsNumeric(txtAnalyzeAmount.Text) = False Then
                    txtAnalyzeAmount.Text = "1000"
                End If
            End If
            System.Diagnostics.Trace.TraceInformation("START PRESSED")
            btnStart.Text = "STOP"
            blnStopped = False

            SaveSettings()

            ' The Pins table and the gathered list are reset before the run, so SortPins works
            ' only with this run's pins.
            DBDelete("Pins", "")
            arrIDs.Clear()

            DoMain()
            My.Settings.Save()
            btnStart.Text = "START"

            ' The bar is filled after the run whether it finished or was stopped.
            NProgressBar1.Properties.Value = NProgressBar1.Properties.Maximum
            Exit Sub
        ElseIf btnStart.Text.StartsWith("STOP") Then
            System.Diagnostics.Trace.TraceInformation("STOP PRESSED")

            btnStart.Text = "FINISHING..."
            blnStopped = True
        Else
            System.Diagnostics.Trace.TraceInformation("STOP PRESSED 2")
            blnStopped = True

        End If
    End Sub

    Private Sub DoMain()
        'The simplest way to describe what's going on here,
        ' is that we generate an arraylist of post IDs and
        ' then we collect the info using these ID's afterwards.

        '----------------------------------------------------------

        If blnStopped = False Then
            ' Each stage runs only while no stop is requested. Both gathering and downloading
            ' reset blnStopped to False themselves when they start.
            NProgressBar1.Properties.Text = "Searching for pins..."
            DoSearch()
        End If

        If blnStopped = False Then
            NProgressBar1.Properties.Text = "Analyzing pins..."
            DoStartGatheringSCROLL()
        End If


        If blnStopped = False Then
            NProgressBar1.Properties.Text = "Sorting pins..."
            txtLog.AppendText(vbNewLine & NProgressBar1.Properties.Text)

            SortPins()
        End If

        If blnStopped = False Then
            NProgressBar1.Properties.Text = "Downloading pins..."

            DownloadPins()

            NProgressBar1.Properties.Text = "Finished!"
            txtLog.AppendText(vbNewLine & "Finished")
        Else
            NProgressBar1.Properties.Text = "Stopped"
            txtLog.AppendText(vbNewLine & "Stopped")
        End If
    End Sub

    Private Sub DoSearch()
        ' Replace removes each pair of spaces outright, so "red  cake" becomes "redcake", while
        ' single spaces are kept.
        txtSearch.Text = Replace(txtSearch.Text.Trim, "  ", "")

        System.Diagnostics.Trace.TraceInformation("Me.txtSearch.Text: " & txtSearch.Text)

        ' Waiting until the URL really is the blank page prevents the "pinDescription" wait below
        ' from matching the previous search's page.
        webBrowser1.Navigate("about:blank")
        While webBrowser1.Url.ToString <> "about:blank"
            Application.DoEvents()
            System.Threading.Thread.Sleep(10)
        End While

        ' UrlEncode turns spaces into "+" and escapes other reserved characters, so "red cake" is
        ' sent as q=red+cake.
        webBrowser1.Navigate("https://www.pinterest.com/search/pins/?q=" & WebUtility.UrlEncode(txtSearch.Text))

        ' Neither wait has a timeout; only blnStopped ends them early.
        BrowserWaitTextLoad("pinDescription", True)
        BrowserWaitLoadCompletely()
    End Sub

    Private Sub DoStartGatheringSCROLL()
        'Highly modified trust me this is completely different lol

        System.Diagnostics.Trace.TraceInformation("DoStartGatheringNEW BEGIN ... current url: " & webBrowser1.Url.ToString)

        ' Collects pins by scrolling. With an empty list, the first pass gathers what is already
        ' visible. While the page still shows a loading spinner, "scroll to top" text, or a board,
        ' repins, people or likes URL, it scrolls to the bottom, waits 3 seconds and gathers the
        ' newly loaded pins. It stops at the analyse target, when no wrapper markup is found, on a
        ' stop, or when GetLinks sets blnStopGathering.
        System.Diagnostics.Trace.TraceInformation("HET DIE GATHERING VERANDER, SCROLL NOU EERS AF EN DAN GATHER!")

        blnStopGathering = False
        blnStopped = False
        strPrevGatheredID = "" 'Holds the ID items that was previously added to the arraylist
        intSuccessiveNoNewIDsFound = 0 'Holds the amount of times that no new IDs where found on a page. Is to play safe with page loading times.

        NProgressBar1.Properties.Text = "Pins analyzed and sorted: " & arrIDs.Count

        If IsNumeric(txtDownloadAmount.Text) = False Then txtDownloadAmount.Text = "100"

        ' The progress bar counts gathered IDs against the analyse target that btnStart_Click has
        ' already made numeric.
        NProgressBar1.Properties.Maximum = CInt(txtAnalyzeAmount.Text)

        Dim blnWagging As Boolean
        Dim intListCounter As Integer

        Do

            ResolveIsNothings()

            CheckPaused()
            If blnStopped = False Then

                ' Only the first pass gathers before scrolling, because the list is empty only
                ' then.
                If arrIDs.Count = 0 Then
                    GetLinks(intListCounter)

                    NProgressBar1.Properties.Text = "Pins analyzed: " & arrIDs.Count & "/" & txtAnalyzeAmount.Text
                    txtLog.AppendText(vbNewLine & NProgressBar1.Properties.Text)

                    NProgressBar1.Properties.Value = arrIDs.Count
                End If

                ' Any of these signs means the page can still load more results through endless
                ' scrolling.
                If TextExists("gridFooterSpinner", True) = True Or _
                        TextExists("scroll to top", False) = True Or _
                            InStr(webBrowser1.Url.ToString, "/boards/", CompareMethod.Text) > 0 Or _
                                InStr(webBrowser1.Url.ToString, "/repins/", CompareMethod.Text) > 0 Or _
                                    InStr(webBrowser1.Url.ToString, "/people/", CompareMethod.Text) > 0 Or _
                                        InStr(webBrowser1.Url.ToString, "/likes/", CompareMethod.Text) > 0 Then

                    'WE HAVE MORE, ENDLESS SCROLLING PAGE, STILL CONTAINS THESE SPINNERS

                    txtLog.AppendText(vbNewLine & "Waiting for search results")

                    ' blnWagging becomes True the first time more results are signalled and is
                    ' never set back, so after that the loop ends only through Exit Do, a stop, or
                    ' blnStopGathering.
                    blnWagging = True

                    System.Diagnostics.Trace.TraceInformation("WAG VIR VOLGENDE SECTION OM TE LAAI")

                    'Get the amount of text that will indicate if we have reached the end of loading lots of previews
                    Dim intPrevIDs As Integer
                    Dim strFindText As String

                    ' Counts pin, user or board wrappers in that order of preference. If none of
                    ' the three class names is present, the page has no results to scroll and
                    ' gathering ends.
                    intPrevIDs = GetStringOccurences(webBrowser1.Document.Body.OuterHtml, "pinWrapper")
                    If intPrevIDs > 0 Then
                        strFindText = "pinWrapper"
                    Else
                        intPrevIDs = GetStringOccurences(webBrowser1.Document.Body.OuterHtml, "userWrapper")
                        If intPrevIDs > 0 Then
                            strFindText = "userWrapper"
                        Else
                            intPrevIDs = GetStringOccurences(webBrowser1.Document.Body.OuterHtml, "boardLinkWrapper")
                            If intPrevIDs > 0 Then
                                strFindText = "boardLinkWrapper"
                            Else
                                Exit Do
                            End If
                        End If
                    End If

                    System.Diagnostics.Trace.TraceInformation("intPrevIDs: " & intPrevIDs)
                    System.Diagnostics.Trace.TraceInformation("strFindText: " & strFindText)

                    strFindText = "pinWrapper"

                    ' Scrolling to a very large y offset moves to the bottom of the page, which
                    ' makes the endless-scroll results load their next batch.
                    webBrowser1.Window.ScrollTo(0, 99999999)

                    ' A fixed 3-second pause gives the next batch time to load before GetLinks
                    ' reads the page.
                    WaitSeconds(3)
                    CheckPaused()

                    System.Diagnostics.Trace.TraceInformation("KLAAR GEWAG")
                    GetLinks(intListCounter)

                    Application.DoEvents()


                    NProgressBar1.Properties.Text = "Pins analyzed: " & arrIDs.Count & "/" & txtAnalyzeAmount.Text
                    txtLog.AppendText(vbNewLine & NProgressBar1.Properties.Text)

                    ' Reaching the target ends gathering. For example, with a target of 1000 and
                    ' 1012 IDs the loop exits and the bar is set to 1000.
                    If arrIDs.Count >= CDbl(txtAnalyzeAmount.Text) Then
                        NProgressBar1.Properties.Value = CInt(txtAnalyzeAmount.Text)
                        Exit Do
                    Else
                        NProgressBar1.Properties.Value = arrIDs.Count
                    End If

                Else
                    System.Diagnostics.Trace.TraceInformation("GEEN NEXT PAGE LINK")
                End If
                System.Diagnostics.Trace.TraceInformation("Outside if 1")
            End If

            System.Diagnostics.Trace.TraceInformation("Outside if 2")


            ' A full collection runs after every pass, since each pass parses the whole page into
            ' a new HtmlDocument.
            GC.Collect()
        Loop Until blnWagging = False Or blnStopped = True Or blnStopGathering = True

        System.Diagnostics.Trace.TraceInformation("DoStartGathering END")
    End Sub

    Private Sub GetLinks(ByRef intListCounter As Integer)
        'This collects as many ID's as there are on the current page.

        System.Diagnostics.Trace.TraceInformation("GETLINKS BEGIN")

        ' Parses the whole current page and adds pins that lie after strPrevGatheredID. Suppose
        ' the last scan ended at "/pin/7/" and the page holds /pin/5/, /pin/7/, /pin/9/: 5 is
        ' skipped, 7 marks the resume point and is skipped, and 9 is added. If the earlier href is
        ' no longer in the page, nothing is added.
        Dim strDesired As String

        ResolveIsNothings()

        Dim hdoc = New HtmlAgilityPack.HtmlDocument

        Dim blnNoNewLinks As Boolean
        Dim intCurIDs As Integer

        blnNoNewLinks = False
        intCurIDs = arrIDs.Count

        hdoc.LoadHtml(webBrowser1.Document.Body.OuterHtml)

        System.Diagnostics.Trace.TraceInformation("SCAN PINS")

        If hdoc.DocumentNode.SelectNodes("//a[contains(@class,'pinImageWrapper')]") IsNot Nothing Then
            For Each nodePost As HtmlAgilityPack.HtmlNode In hdoc.DocumentNode.SelectNodes("//a[contains(@class,'pinImageWrapper')]")

                strDesired = nodePost.GetAttributeValue("href", "")

                ' On the very first scan nothing has been gathered yet, so the first anchor
                ' becomes the resume point and every anchor is taken.
                If strPrevGatheredID = "" Then
                    strPrevGatheredID = strDesired
                    blnNoNewLinks = True
                Else


                    If strPrevGatheredID = strDesired Then
                        blnNoNewLinks = True
                        Continue For
                    Else
                        If strPrevGatheredID <> strDesired And blnNoNewLinks = False Then
                            Continue For
                        End If
                    End If

                End If

                strPrevGatheredID = strDesired

                strDesired = nodePost.GetAttributeValue("href", "")

                Dim strLikes, strRepins As String
                Try
                    ' Like and repin counts are read from an em element inside the anchor's
                    ' great-grandparent. A missing element makes the index throw, and the count
                    ' falls back to 0.
                    strLikes = nodePost.ParentNode.ParentNode.ParentNode.SelectNodes(".//em[contains(@class,'likeCountSmall')]")(0).InnerText.Trim
                Catch
                    strLikes = 0
                End Try

                Try
                    strRepins = nodePost.ParentNode.ParentNode.ParentNode.SelectNodes(".//em[contains(@class,'repinCountSmall')]")(0).InnerText.Trim
                Catch
                    strRepins = 0
                End Try

                ' Each entry is built as "href,likes,repins". AddIDToList turns "/pin/12345/,10,3"
                ' into "12345,10,3", and SortPins later splits it on commas, so the counts' thousands
                ' separators are dropped.
                AddIDToList(strDesired & "," & Replace(strLikes, ",", "") & "," & Replace(strRepins, ",", ""))

                Application.DoEvents()
                System.Threading.Thread.Sleep(5)
            Next
        End If

        ' A pass that adds nothing raises the shared counter. On a search URL the third such pass
        ' in the run ends gathering as the end of the results.
        If arrIDs.Count = intCurIDs Then
            System.Diagnostics.Trace.TraceInformation("NO NEW IDS FOUND")
            intSuccessiveNoNewIDsFound += 1

            If intSuccessiveNoNewIDsFound = 3 And InStr(webBrowser1.Url.ToString, "/search/", CompareMethod.Text) > 0 Then
                System.Diagnostics.Trace.TraceInformation("STARTING TO SHOW DUPLICATES!!! STOP")
                txtLog.AppendText(vbNewLine & "Reached end of Pinterest search results")
                blnStopGathering = True
            End If
        End If
        hdoc = Nothing

        System.Diagnostics.Trace.TraceInformation("reached the end of getlinks!!!")
    End Sub

    Private Function AddIDToList(ByVal strID As String) As Boolean
        'Called by GetLinks to add another post ID to the list.

        Dim blnR As Boolean = True

        'make sure the string is a pin link
        If strID.Contains("/pin/") = False Then Return False

        If InStr(strID, "pinterest.com", CompareMethod.Text) > 0 Then strID = Mid(strID, InStr(strID, "pinterest.com", CompareMethod.Text) + 13)

        'Correct IDs that have additional things attached to them.
        strID = Replace(strID, "/pin", "")
        strID = Replace(strID, "/", "")

        ' Duplicates are checked on the whole "id,likes,repins" string, so the same pin with
        ' different counts is stored as a separate entry. The function returns True whether or not
        ' an entry was added.
        If Not arrIDs.Contains(strID) Then
            arrIDs.Add(strID)
        Else
            System.Diagnostics.Trace.TraceInformation("Already gathered")
        End If

        AddIDToList = blnR
    End Function

    Private Sub CheckPaused()
        ' Polls blnPaused every 300 ms while keeping the window responsive; the flag is set
        ' elsewhere.
        Do While blnPaused = True
            Application.DoEvents()
            System.Threading.Thread.Sleep(300)
        Loop
    End Sub

    ''' <summary>
    ''' Visits each of the first N gathered pins, where N is the download amount capped at the list
    ''' size; for example, 5 requested with 3 gathered gives 3. It scrapes the caption and image
    ''' link, builds a unique file name and downloads the image through bwGeneral.
    ''' </summary>
    Private Sub DownloadPins()
        Dim hdoc = New HtmlAgilityPack.HtmlDocument
        Dim strDestinationFolder As String
        Dim i As Integer
        Dim strExactURL As String
        Dim strSaveFilename As String
        Dim intFilenameCounter As Integer
        Dim j As Integer
        Dim dtStart As DateTime
        Dim strDownloadFilename As String
        Dim blnRetry As Boolean

        strDestinationFolder = txtDestinationFolder.Text

        'Create dest folder if it doesn't exist
        If System.IO.Directory.Exists(strDestinationFolder) = False Then System.IO.Directory.CreateDirectory(strDestinationFolder)

        blnStopped = False

        Dim x As Integer = txtDownloadAmount.Text
        If x > arrIDs.Count Then x = arrIDs.Count

        NProgressBar1.Properties.Maximum = x

        For i = 0 To x - 1

            If blnStopped = True Then Exit For

            NProgressBar1.Properties.Text = "Downloading pin " & i + 1 & "/" & x
            NProgressBar1.Properties.Value = i + 1

            System.Diagnostics.Trace.TraceInformation(arrIDs(i).ToString)

            txtLog.AppendText(vbNewLine & NProgressBar1.Properties.Text & " - http://www.pinterest.com/pin/" & arrIDs(i).ToString)

            ' Waits up to 30 seconds for the pin's description markup. If the browser is still
            ' busy at the timeout the pin is reloaded; otherwise processing goes on with whatever
            ' has loaded.
            Do 'Keep repeating while the page still hasn't loaded and the browser is still busy.

                webBrowser1.Navigate("about:blank")
                Application.DoEvents()

                webBrowser1.Navigate("http://www.pinterest.com/pin/" & arrIDs(i).ToString)
                System.Diagnostics.Trace.TraceInformation("http://www.pinterest.com/pin/" & arrIDs(i).ToString)

                dtStart = Now
                blnRetry = False

                Do While blnStopped = False And TextExists("commentDescriptionContent", True) = False
                    Application.DoEvents()
                    System.Threading.Thread.Sleep(10)
                    If SecondsSince(dtStart) > 30 Then
                        If webBrowser1.IsBusy Then blnRetry = True
                        Exit Do
                    End If
                Loop

            Loop While blnRetry

            ' A 1-second pause lets the page settle before its Body is parsed.
            WaitSeconds(1)


            hdoc.LoadHtml(webBrowser1.Document.Body.OuterHtml)

            'Scrape the caption
            strSaveFilename = ""


            If strSaveFilename <> "" And (hdoc.DocumentNode.SelectSingleNode("//div[contains(@class,'richPinArticleSummary')]") IsNot Nothing) Then strSaveFilename = hdoc.DocumentNode.SelectSingleNode("//div[contains(@class,'richPinArticleSummary')]").InnerText
            If strSaveFilename <> "" And (hdoc.DocumentNode.SelectSingleNode("//p[contains(@class,'pinAttributionText')]") IsNot Nothing) Then strSaveFilename = hdoc.DocumentNode.SelectSingleNode("//a[contains(@class,'richPinAttributionTitle')]").InnerText
            If strSaveFilename <> "" And (hdoc.DocumentNode.SelectSingleNode("//h1[contains(@class,'commentDescriptionContent')]") IsNot Nothing) Then strSaveFilename = strSaveFilename & "  =====  "
            Try
                ' The caption comes from the h1 with class commentDescriptionContent. If that
                ' element is missing the caption is empty, and the pin ID is used in its place
                ' below.
                strSaveFilename = strSaveFilename & hdoc.DocumentNode.SelectSingleNode("//h1[contains(@class,'commentDescriptionContent')]").InnerText
            Catch
                strSaveFilename = ""
            End Try

            If strSaveFilename = "" Then strSaveFilename = arrIDs(i).ToString
            strSaveFilename = strSaveFilename.Trim


            'Scrape the download link
            Try
                ' The image link is the src of the first img with class pinImage; a missing image
                ' gives an empty URL.
                strExactURL = hdoc.DocumentNode.SelectSingleNode("//img[contains(@class,'pinImage')]").GetAttributeValue("src", "")
            Catch
                Trace.TraceInformation("")
                strExactURL = ""
            End Try


            ' Option 0 names files by position, 1 by pin ID and 2 by cleaned caption, each with
            ' the image URL's extension. For example, the first pin with image "…/abc.jpg" saves
            ' as "folder\1.jpg" under option 0.
            Select Case cboSavedFilename.SelectedIndex
                Case 0
                    strDownloadFilename = strDestinationFolder & "\" & i + 1 & System.IO.Path.GetExtension(strExactURL)
                Case 1
                    strDownloadFilename = strDestinationFolder & "\" & arrIDs(i).ToString & System.IO.Path.GetExtension(strExactURL)
                Case 2
                    strDownloadFilename = strDestinationFolder & "\" & ReplaceSpecialCharacters(strSaveFilename) & System.IO.Path.GetExtension(strExactURL)
            End Select

            'It is possible theres a questionmark dividing the
            ' link to the actual image, this will do a backward
            ' check to find "?" in the link and cut everything
            ' after the "?" off. EX: example.com/image.bmp?a=1b=2
            ' to example.com/image.bmp
            If strDownloadFilename.Contains("?") = True Then
                ' LastIndexOf gives the zero-based position of "?", which as a Mid length keeps
                ' exactly the characters before it. For example, "C:\d\1.jpg?w=2" has "?" at 10
                ' and becomes "C:\d\1.jpg".
                strDownloadFilename = Mid(strDownloadFilename, 1, strDownloadFilename.LastIndexOf("?"))
            End If

            'If the path is too long, save using the filename from the image link
            If Len(strDownloadFilename) >= 220 Then
                ' Long paths fall back to the image URL's own file name inside the destination
                ' folder.
                strDownloadFilename = strDestinationFolder & "\" & System.IO.Path.GetFileName(strExactURL)
            End If

            intFilenameCounter = 1
            ' If the name is taken, counters from 2 upward are tried, such as "cake(2).jpg". These
            ' names are always built from the cleaned caption, whichever naming option was chosen.
            Do While System.IO.File.Exists(strDownloadFilename) = True
                intFilenameCounter = intFilenameCounter + 1
                strDownloadFilename = strDestinationFolder & "\" & ReplaceSpecialCharacters(strSaveFilename) & "(" & intFilenameCounter & ")" & System.IO.Path.GetExtension(strExactURL)
            Loop

            '#### Filenames Can't contain any of: \ / : * ? " < > |

            'Download the file.

            'IMPORTANT! If we don't stop the website loading the download and similar
            ' to infinity loading loops will become common with large scaled downloads.

            webBrowser1.Stop()
            ' Messages are pumped so the browser can act on Stop before the blank-page navigation
            ' and the download begin.
            Application.DoEvents()

            'Set the page to a blank page so as to avoid issues
            ' with loading the image in a browser

            webBrowser1.Navigate("about:blank")
            DownloadFile(strExactURL, strDownloadFilename)

            ' j counts pins whose file did not appear after the download attempt.
            If System.IO.File.Exists(strDownloadFilename) = False Then
                j += 1
            End If

        Next

    End Sub

    Private Sub DownloadFile(ByVal strURL As String, ByVal strTargetFilename As String)
        'Download the image in the background worker and wait until it is done

        Dim strEvent(2) As String

        ' The worker must be idle here, since RunWorkerAsync throws while busy. The wait loop
        ' below returns only after the download job has ended.
        strEvent(0) = "DownloadFile"
        strEvent(1) = strURL
        strEvent(2) = strTargetFilename

        bwGeneral.RunWorkerAsync(strEvent)

        While bwGeneral.IsBusy
            Application.DoEvents()
            Thread.Sleep(10)
        End While

    End Sub

    Private Sub btnBrowseFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseFolder.Click
        If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub

        txtDestinationFolder.Text = FolderBrowserDialog1.SelectedPath
    End Sub

    Private Sub SubmitSearch()

    End Sub

    ''' <summary>
    ''' Inserts every gathered entry into the Pins table and then reads back IDs ordered by likes
    ''' (option 0) or repins (option 1). With any other option arrIDs keeps its "id,likes,repins"
    ''' strings in gathered order.
    ''' </summary>
    Private Sub SortPins()
        Dim strID As String
        Dim strLikes As String
        Dim strRepins As String

        NProgressBar1.Properties.Value = 0

        ' The progress text advances only while the bar is below its Maximum, which still holds
        ' the analyse target from gathering.
        For c = 0 To arrIDs.Count - 1
            If blnStopped = True Then Exit For
            If NProgressBar1.Properties.Value < NProgressBar1.Properties.Maximum Then
                NProgressBar1.Properties.Value = c
                NProgressBar1.Properties.Text = "Sorting pins " & c + 1 & "/" & arrIDs.Count
                NProgressBar1.Properties.Value = c
            End If

            Application.DoEvents()
            Threading.Thread.Sleep(5)

            'Insert the ID into the db
            strID = arrIDs(c).ToString.Split(",")(0)
            ' Each entry must hold at least three comma-separated parts; AddIDToList builds them
            ' that way, with commas already stripped from the counts.
            strLikes = arrIDs(c).ToString.Split(",")(1)
            strRepins = arrIDs(c).ToString.Split(",")(2)

            ' Single quotes in the ID are doubled for the SQL literal. Val reads the leading
            ' number of each count, so "" becomes 0 and "1.2k" becomes 1.2, which CLng rounds to
            ' 1.
            DBInsert("Pins", "ID, Likes, Repins", "'" & Replace(strID, "'", "''") & "', " & CLng(Val(strLikes)) & "," & CLng(Val(strRepins)), Nothing, Nothing, False)
        Next

        ' Option 0 sorts by likes and option 1 by repins, both highest first; the database does
        ' the ordering, and only the ID column comes back.
        Select Case cboSortResultsBy.SelectedIndex
            Case 0
                arrIDs = DBFillArrayList("Pins", "ID", "ORDER BY Likes DESC")
            Case 1
                arrIDs = DBFillArrayList("Pins", "ID", "ORDER BY Repins DESC")
        End Select
    End Sub

    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub

    Private Sub chkDisableBrowserImages_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDisableBrowserImages.CheckedChanged
        If chkDisableBrowserImages.Checked = True Then
            My.Settings.chkDisableBrowserImages = True
            ' Gecko's image permission 2 blocks images on all pages, which lightens page loads,
            ' and 1 allows them again; the choice is saved immediately.
            Gecko.GeckoPreferences.User("permissions.default.image") = 2
        Else
            My.Settings.chkDisableBrowserImages = False
            Gecko.GeckoPreferences.User("permissions.default.image") = 1
        End If
        My.Settings.Save()
    End Sub

    Private Sub txtAnalyzeAmount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAnalyzeAmount.Leave
        If IsNumeric(txtAnalyzeAmount.Text) = True Then
            ' Only a warning: amounts above 1000 are accepted after the message.
            If CDbl(txtAnalyzeAmount.Text) > 1000 Then
                MsgBox("Loading a large number of images may cause Pindownload to become unstable, slow down or crash." & vbNewLine & vbNewLine & _
                       "If you experience any problems, try a lower number.")
            End If
        End If
    End Sub

    Private Sub NTabPage3_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles NTabPage3.Paint

    End Sub

    Private Sub txtDownloadAmount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDownloadAmount.TextChanged

    End Sub

    Private Sub txtDownloadAmount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDownloadAmount.Leave
        ' For unlicensed copies, any amount above 5 shows the trial alert and is reset to 5, and
        ' non-numeric text is reset to 5 without an alert.
        If Not blnR Then
            If IsNumeric(txtDownloadAmount.Text) Then
                If CInt(txtDownloadAmount.Text) > 5 Then
                    Dim frmT As New frmTrialDownloadsAlert
                    frmT.ShowDialog()
                    txtDownloadAmount.Text = "5"
                End If
            Else
                txtDownloadAmount.Text = "5"
            End If
        End If
    End Sub

    Private Sub BuyNowToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BuyNowToolStripMenuItem.Click
        ' Opens the pricing page in the system's default browser through the shell.
        Process.Start("http://www.vendor.example/pricing.html")
    End Sub

    Private Sub NTabPage1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles NTabPage1.Paint

    End Sub

    Private Sub CheckForUpdatesToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckForUpdatesToolStripMenuItem.Click
        DoCheckForUpdates(True, False)
    End Sub

    ''' <summary>
    ''' Shows the update form modally with the prompt-only and forced-update flags. The process ends
    ''' afterwards if the form sets blnShutDown or if blnDisabled was passed as True.
    ''' </summary>
    Private Sub DoCheckForUpdates(Optional ByVal blnCheckImmediately As Boolean = False, Optional ByVal blnDisabled As Boolean = False)
        Dim frmU As New frmUpdate
        frmU.blnOnlyShowPrompt = blnCheckImmediately
        frmU.blnForceUpdate = blnDisabled
        frmU.ShowDialog()
        If frmU.blnShutDown Or blnDisabled Then End
    End Sub

    Private Sub LicenseInformationToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LicenseInformationToolStripMenuItem.Click

    End Sub
End Class
End Namespace
