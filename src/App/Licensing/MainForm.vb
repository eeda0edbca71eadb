' Main window of a Pinterest downloader that embeds a browser, a SQLite database and a licence
' check. On load it starts a logging session and creates the program data folder. It then checks
' for updates, creates the browser on a picture box and opens the database. After that it restores
' saved control values and checks the licence. Last, it polls the loaded page until a known page
' state appears, and only then enables Start. Shared fields link the parts: _isRegistered limits
' unregistered copies to 5 downloads, browserEngine carries the options that the image checkbox
' changes, and the download fields tell browser downloads where to save. Settings are written on
' close, before debug output, and before a fatal log alert ends the process.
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
    Private arrIDs As New ArrayList
    Private _windowFocus As Bridedor.SendKeys.WINFOCUS
    Private blnStopGathering As Boolean
    ''' <summary>
    ''' Set by GetReg. When False, frmMain_Load sets the download amount to 5 and shows Buy Now, and
    ''' txtDownloadAmount_Leave holds later entries to 5.
    ''' </summary>
    Private _isRegistered As Boolean
    ''' <summary>
    ''' Major.Minor.Build of this build, set in CheckUpdateAvailable and compared with the version
    ''' text the update server returns.
    ''' </summary>
    Private strThisVersion As String
    ''' <summary>
    ''' The version string that CheckBlocked sends to the server and then compares with the server's
    ''' reply.
    ''' </summary>
    Private strBVersion As String
    Private strBServerString As String
    ''' <summary>
    ''' True when a fixed program folder exists on this computer; only then does the filename list
    ''' get its extra "Predefined names" item.
    ''' </summary>
    Private blnIsZalnezoPC As Boolean
    ''' <summary>
    ''' The single browser view, created by CreateBrowser. frmMain_Load reads its page text and runs
    ''' scripts in it while waiting for the page to settle.
    ''' </summary>
    Private webView1 As EO.WebBrowser.WebView
    Private blnRecreatingEngine As Boolean
    ''' <summary>
    ''' Engine shared by the view. chkDisableBrowserImages_CheckedChanged replaces its default
    ''' options, and the clear-cache menu item empties its cache folder.
    ''' </summary>
    Private browserEngine As Engine
    Private blnClosing As Boolean
    ''' <summary>
    ''' Set True by WebView1_DownloadCompleted when the browser finishes a download.
    ''' </summary>
    Private blnGlobal_DownloadCompleted As Boolean
    ''' <summary>
    ''' Target file for each browser download; WebView1_BeforeDownload applies it with no save
    ''' dialog, so it must hold a full path before a download begins.
    ''' </summary>
    Private strGlobal_DownloadPath As String
    ''' <summary>
    ''' Address of the item most recently handed to the browser's downloader, captured in
    ''' WebView1_BeforeDownload.
    ''' </summary>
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
    ''' <summary>
    ''' Number of files to download; unregistered copies are held to 5 here.
    ''' </summary>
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
    ''' <summary>
    ''' Host control: the browser view is created on this box's window handle.
    ''' </summary>
    Friend WithEvents picBrowser1 As System.Windows.Forms.PictureBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    ''' <summary>
    ''' Shows browser state: the address being connected to, Done, or the address that failed.
    ''' </summary>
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

    ''' <summary>
    ''' Copies each persisted control into My.Settings and writes them to disk. It is called on form
    ''' close, before debug files are generated and before a fatal log alert ends the process, so
    ''' every exit path keeps the latest values.
    ''' </summary>
    Private Sub SaveSettings()
        My.Settings.txtDownloadAmount = txtDownloadAmount.Text
        My.Settings.txtDestinationFolder = txtDestinationFolder.Text
        ' Combo boxes are stored by position, not text, so a saved choice restores correctly only
        ' while the list keeps the same items in the same order.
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
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Writes saved values back into the controls. Setting Checked or SelectedIndex can raise
    ''' change handlers such as chkDisableBrowserImages_CheckedChanged, which uses browserEngine, so
    ''' this must run after CreateBrowser.
    ''' </summary>
    Private Sub RestoreSettings()
        txtDownloadAmount.Text = My.Settings.txtDownloadAmount
        txtDestinationFolder.Text = My.Settings.txtDestinationFolder
        ' A stored index that points at the "Predefined names" item works only if that item was
        ' added first, which is why RestoreSettings runs after that check in frmMain_Load.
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

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The logging hooks are attached before the session starts. Log_Initializing can then
        ' adjust the agent's settings, and from then on any error-level message goes through
        ' Log_MessageAlert.
        AddHandler Gibraltar.Agent.Log.MessageAlert, AddressOf Log_MessageAlert
        AddHandler Gibraltar.Agent.Log.Initializing, AddressOf Log_Initializing

        Application.DoEvents()

        Gibraltar.Agent.Log.StartSession("Pinterest Downloader Session")

        'Create ProgramData folder if not created
        strProgramDataFolder = (Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Bridedor")

        ' The database, browser cache, errors.txt and the licence file all live in this folder, so
        ' it must exist before any of them is used.
        If Not IO.Directory.Exists(strProgramDataFolder) Then IO.Directory.CreateDirectory(strProgramDataFolder)

        txtLog.Text = "================= Pinterest Downloader =================" & vbNewLine

        Application.DoEvents()

        NTabControl1.SelectedIndex = 0

        ' The loading form stays up through the update, browser, database and licence steps, and
        ' is closed just before the main form is maximised.
        Dim frmLoading As New LoadingForm()
        frmLoading.Show()
        Application.DoEvents()

        ' A failure reading the registry is ignored so start-up goes on.
        Try
            GetVersionFromRegistry()
        Catch
        End Try

        Trace.TraceInformation("Before loading website, OS = " & My.Computer.Info.OSFullName)

        'Check if newer update is available
        CheckUpdateAvailable()

        'Create WebBrowser
        CreateBrowser()

        ' WaitOne blocks until the first page has finished loading. The Pinterest page is then
        ' started without waiting, and the loops below wait for it instead.
        webView1.LoadUrl("https://google.com/").WaitOne()
        webView1.LoadUrl("https://www.pinterest.com/")

        'Connect to database and/or create database file if not created
        conn = New SQLite.SQLiteConnection()
        ' The connection stays open for the life of the form and is closed in frmMain_FormClosing.
        conn.ConnectionString = "Data Source=" & strProgramDataFolder & "\appdata.sqlite"

        conn.Open()

        'Check if folder exists
        blnIsZalnezoPC = System.IO.Directory.Exists("C:\Program Files (x86)\Internet Download Manager")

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

        ' _isRegistered was set by GetReg inside DoTrialStuff. An unregistered copy starts with a
        ' download amount of 5 and shows the Buy Now item.
        If Not _isRegistered Then
            txtDownloadAmount.Text = 5
            BuyNowToolStripMenuItem.Visible = True
        End If

        'Finally
        frmLoading.Close()
        Me.Show()
        Me.WindowState = FormWindowState.Maximized

        ' Makes sure the pop-up message box is shown at most once, however many passes the loop
        ' below makes.
        Dim blnLoadingPopupAlerted As Boolean
        blnLoadingPopupAlerted = False
        ' DoEvents keeps the form responsive and lets browser events be handled while the view
        ' finishes loading.
        While webView1.IsLoading
            Application.DoEvents()
        End While

        ' Checks the page every 200 ms until "Log In" appears. Each pass can also leave early
        ' through Exit While when one of the checks below recognises another page state.
        While Not TextExists("Log In", False, StringTable.CachedText86(), Nothing)
            WaitMilliseconds(200)

            Dim blnLoadingPopup As Boolean

            ' Any one of these markers, or an empty body, counts as a pop-up or a half-built page.
            ' While this flag is set, most of the error branches below cannot end the wait.
            blnLoadingPopup = TextExists("js signupPage notification", True, StringTable.CachedText86(), Nothing) Or
                              TextExists("Join everyone who’s pinning for ideas.", False, StringTable.CachedText86(), Nothing) Or
                              CStr(webView1.EvalScript("document.body.innerHTML")) = String.Empty Or
                              TextExists("relationship compField", False, StringTable.CachedText86(), Nothing) Or
                              TextExists("_asc search base", False, StringTable.CachedText86(), Nothing) Or
                              (TextExists("id main desktop foundContent Default ui_nerd", False, StringTable.CachedText86(), Nothing) And TextExists("search", False, StringTable.CachedText86(), Nothing)) Or
                              TextExists("Log in", False, StringTable.CachedText86(), Nothing)

            ' The message is shown only on the first pass where a pop-up is seen; the progress
            ' text then stays at "Please wait..." until the loop ends.
            If blnLoadingPopup And Not blnLoadingPopupAlerted Then
                MsgBox("JavaScript window is being loaded. Please either close the alert when it shows up or wait till it's completed before continuing")
                NProgressBar1.Properties.Text = "Please wait..."
                blnLoadingPopupAlerted = True
            End If

            'Trace code
            Trace.TraceInformation("Waiting for page to load...")

            ' Waits, checking every half second, for as long as the signup button is on the page.
            While TextExists("js SignupButton Button primary rounded", True, StringTable.CachedText86(), Nothing)
                WaitMilliseconds(500)
            End While

            Trace.TraceInformation("Finished waiting.")

            ' A search input or this header marker means the main page is usable, so the wait ends
            ' without checking the error markers.
            If TextExists("searchinput", False, StringTable.CachedText86(), Nothing) Or TextExists("_asc fwm full", False, StringTable.CachedText86(), Nothing) Then
                Exit While
            Else
                ' The markers are tested in order and the first match ends the wait. Each match
                ' leaves a trace message, and several also append the current address to
                ' errors.txt for later diagnosis.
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

            ' EvalScript returns how many elements carry exactly this class list; any count above
            ' zero means a search box is showing, and the wait ends.
            If webView1.EvalScript("document.getElementsByClassName(""u-full-width search-component-container search"").length") > 0 Then
                Trace.TraceInformation("Shows search box.")
                Exit While
            ElseIf webView1.EvalScript("document.getElementsByClassName(""u-full-width search-component-container base RoundedCorners"").length") > 0 Then
                Trace.TraceInformation("Shows search box.")
                Exit While
            ElseIf webView1.EvalScript("document.getElementsByClassName(""u-full-width search-component-container error RoundedCorners"").length") > 0 Then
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
                While Not (TextExists("base NoResults Module", False, StringTable.CachedText86(), Nothing) Or TextExists("searchForm Form search-form", False, StringTable.CachedText86(), Nothing) Or
                               TextExists("PinimageActionButton has-name decoratableActionButton Button repin", False, StringTable.CachedText86(), Nothing))
                    Application.DoEvents()
                    System.Threading.Thread.Sleep(10)
                End While
            End If
        End While

        ' Reached only after a recognised page state ends the wait, so Start cannot be pressed
        ' before the page has settled.
        picBrowser2.Visible = False

        btnStart.Enabled = True

        NProgressBar1.Properties.Text = "Idle...."

        txtLog.Text += "Finished loading." & vbNewLine

    End Sub

    ''' <summary>
    ''' Gets the latest version text from the update server, narrows it with GetStringPart using a
    ''' space and "URL" as markers, and compares it with this build. When an update exists,
    ''' CheckBlocked runs first so that a blocked version forces the update. Any exception is only
    ''' traced, so start-up goes on without an update check.
    ''' </summary>
    Private Sub CheckUpdateAvailable()
        Try
            Dim strLatestVersion As String

            'Check if update is available, and execute if needed.
            Dim ver As New System.Version(Application.ProductVersion)
            strThisVersion = ver.Major & "." & ver.Minor & "." & ver.Build

            strLatestVersion = readHtmlPage("http://www.vendor.example/updates.php", False)
            Trace.TraceInformation("strThisVersion: " & strThisVersion)
            Trace.TraceInformation("strLatestVersion: " & strLatestVersion)

            strLatestVersion = GetStringPart(strLatestVersion, " ", "URL", False)

            ' Versions are compared part by part, so 3.0.10 is older than 3.1.0. If either value is
            ' not a version, no update is assumed.
            Try
                blnUpdateAvailable = New System.Version(strThisVersion) < New System.Version(strLatestVersion)
            Catch ex As Exception
                blnUpdateAvailable = False
            End Try

            Trace.TraceInformation("UPDATE AVAILABLE: " & blnUpdateAvailable)

            ' blnDisabled is True only for a blocked version; the update dialog then becomes
            ' mandatory and the process ends after it.
            If blnUpdateAvailable = True Then
                Dim blnDisabled = CheckBlocked()
                DoCheckForUpdates(True, blnDisabled)
            End If
        Catch ex As Exception
            Trace.TraceInformation("ERROR CHECKING FOR UPDATE!!!!")
        End Try
    End Sub

    ''' <summary>
    ''' Asks the server whether this version is blocked. A reply equal to the version string means
    ''' it is blocked: Cancel ends the process at once, and OK opens a forced update that also ends
    ''' the process after the dialog. Any other reply returns False, so normal update prompting
    ''' follows.
    ''' </summary>
    Private Function CheckBlocked() As Boolean
        Dim o As New System.Version(Application.ProductVersion)
        strBVersion = o.Major & "." & o.Minor & "." & o.Build

        strBServerString = readHtmlPage("http://www.vendor.example/blocked.php?version=" & strBVersion, False)

        Trace.TraceInformation("BLOCK - " & strBVersion & " - " & strBServerString)

        ' The strings must match exactly. For example, the reply "3.2.1" for version 3.2.1 blocks,
        ' while an empty reply or an error text does not.
        If strBServerString = strBVersion Then
            Dim intA = MsgBox("Your current version of Bridedor is severely outdated, press OK to update.", MsgBoxStyle.OkCancel, "Update")
            If intA = vbCancel Then
                End
            Else
                DoCheckForUpdates(True, True)
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Shows the update dialog modally. blnCheckImmediately becomes its prompt-only flag and
    ''' blnDisabled its force flag. Afterwards the process ends if the dialog set blnShutDown, and
    ''' it always ends when blnDisabled was True, whatever the user chose.
    ''' </summary>
    Private Sub DoCheckForUpdates(Optional ByVal blnCheckImmediately As Boolean = False, Optional ByVal blnDisabled As Boolean = False)
        Dim frmU As New frmUpdate
        frmU.blnOnlyShowPrompt = blnCheckImmediately
        frmU.blnForceUpdate = blnDisabled
        frmU.ShowDialog()
        If frmU.blnShutDown Or blnDisabled Then End
    End Sub

    ''' <summary>
    ''' Sets _isRegistered from GetReg and, for an unregistered copy, shows the trial dialog
    ''' modally, so loading waits until the user closes it. The licence information menu item is
    ''' hidden either way.
    ''' </summary>
    Private Sub DoTrialStuff()
        _isRegistered = GetReg()
        Trace.TraceInformation("_isRegistered: " & _isRegistered)
        If _isRegistered = False Then
            Dim frmTrial As New TrialDialog
            frmTrial.ShowDialog()
        End If
        LicenseInformationToolStripMenuItem.Visible = False
    End Sub

    ''' <summary>
    ''' The key is read from settings, or else from the first line of unins000.bak in the program
    ''' data folder, and then saved to settings. The licence server must then answer for this key
    ''' with this computer's ID, Disabled 0 and a numeric ID.
    ''' </summary>
    Private Function GetReg() As Boolean
        Try
            If My.Settings.strLicenceKey = "" Then
                ' The line is trimmed, so a line of only spaces counts as no key.
                If Trim(IO.File.ReadAllLines(strProgramDataFolder & "\unins000.bak")(0)) = "" Then
                    _isRegistered = False
                    Return False
                End If

                My.Settings.strLicenceKey = Trim(IO.File.ReadAllLines(strProgramDataFolder & "\unins000.bak")(0))
                My.Settings.Save()
            End If
        Catch ex As Exception
            _isRegistered = False
            Trace.TraceInformation("GR6 - " & ex.Message)
        End Try

        Dim strServerString As String
        Dim strLicenceKey As String = My.Settings.strLicenceKey
        Dim intCC As Integer = 0

        If strLicenceKey = "" Then
            _isRegistered = False
            Return False
        End If

        ' The computer ID is stored in the shared strComputerID before the server is asked, so it
        ' can be compared with the CPUID field of the reply.
        strComputerID = GetComputerID()

        ' "call failed", "not found" and "timed out" are retried one second apart. The message
        ' appears from the fifth attempt on.
        Do
            strServerString = readHtmlPage("http://www.vendor.example/getregdetails.php?key=" & strLicenceKey, False)

            Trace.TraceInformation("strServerString: " & strServerString)

            intCC += 1

            If strServerString = "call failed" Or strServerString = "not found" Or strServerString = "timed out" Then
                WaitSeconds(1)
                If intCC >= 5 Then
                    MsgBox("Could not connect to the server, please check your connection, firewall or proxy and try again.")
                    _isRegistered = False
                    Me.Close()
                End If
            End If
        Loop While strServerString = "call failed" Or strServerString = "not found" Or strServerString = "timed out"

        ' An empty reply counts as unregistered.
        If strServerString = "" Then
            _isRegistered = False
            Return _isRegistered
        End If

        ' The licence holds only on the computer whose ID the server returned, compared without
        ' regard to case.
        If LCase(GetStringPart(strServerString, "CPUID: ", ",", False)) <> LCase(strComputerID) Then
            _isRegistered = False
            Return _isRegistered
        End If

        ' This is a string comparison, so any text other than exactly "0", such as "00", leaves
        ' the copy unregistered.
        If GetStringPart(strServerString, "Disabled: ", ",", False) <> "0" Then
            _isRegistered = False
            Return _isRegistered
        End If

        ' The last test is IsNumeric on the ID part; any value it accepts as a number, such as
        ' "42", registers the copy.
        _isRegistered = IsNumeric(GetStringPart(strServerString, "ID: ", ",", False))
        Return _isRegistered
    End Function

    ''' <summary>
    ''' Stops the logging agent from showing its own error reports to the user; fatal handling is
    ''' left to Log_MessageAlert.
    ''' </summary>
    Private Sub Log_Initializing(sender As Object, e As Gibraltar.Agent.LogInitializingEventArgs)
        e.Configuration.Listener.ReportErrorsToUser = False
    End Sub

    ''' <summary>
    ''' Lower severity values are more severe, so this test passes Critical and Error messages but
    ''' not Warning. With no debugger attached, settings are saved, an error report is generated and
    ''' the session is ended before KillApp runs, so all of these are written before the exit.
    ''' </summary>
    Private Sub Log_MessageAlert(sender As Object, e As Gibraltar.Agent.LogMessageAlertEventArgs)
        If (Not Debugger.IsAttached) And e.TopSeverity <= Gibraltar.Agent.LogMessageSeverity.Error Then
            SaveSettings()
            GenerateError(False)
            Gibraltar.Agent.Log.EndSession("Application exiting.")
            Call KillApp()
        End If
    End Sub

    ''' <summary>
    ''' Builds one engine with its cache under the program data temp folder, JavaScript and images
    ''' on by default, a fixed desktop Chrome user agent and US English. It then creates the view
    ''' inside picBrowser1 and attaches the event handlers.
    ''' </summary>
    Private Sub CreateBrowser()
        Trace.TraceInformation("Creating Browser")
        browserEngine = Engine.Create("Pinterest Downloader")
        browserEngine.Options.CachePath = strProgramDataFolder + "\temp"

        Dim bo As New BrowserOptions()
        bo.AllowJavaScript = True
        bo.LoadImages = True

        ' The engine and view settings are all assigned before Create binds the view below.
        browserEngine.Options.SetDefaultBrowserOptions(bo)

        webView1 = New EO.WebBrowser.WebView()
        webView1.Engine = browserEngine
        webView1.Engine.Options.CustomUserAgent = "Mozilla/5.0 (Windows NT 6.3; Win64; x64) WebKit/537.36 (KHTML, like Gecko) Chrome/49.0.2596.0 Safari/537.36"
        webView1.AcceptLanguage = "en-US"
        webView1.Engine.Options.UILanguage = "English_United_States"

        ' Reading picBrowser1.Handle creates the box's window if needed; from here on, the view
        ' draws into that window.
        webView1.Create(picBrowser1.Handle)

        ' The handlers are attached after Create. EO.Base.Runtime.Exception is a shared event
        ' rather than one of this view's own, so the handler is attached directly to the runtime
        ' class.
        AddHandler webView1.IsLoadingChanged, New EventHandler(AddressOf WebView1_IsLoadingChanged)
        AddHandler webView1.BeforeNavigate, New EO.WebBrowser.BeforeNavigateHandler(AddressOf WebView1_BeforeNavigate)
        AddHandler webView1.LoadCompleted, New EO.WebBrowser.LoadCompletedEventHandler(AddressOf WebView1_LoadComplete)
        AddHandler webView1.LoadFailed, New EO.WebBrowser.LoadFailedEventHandler(AddressOf WebView1_LoadFailed)
        AddHandler webView1.Closed, New EO.WebBrowser.WebViewClosedEventHandler(AddressOf WebView1_closed)
        AddHandler webView1.CertificateError, New EO.WebBrowser.CertificateErrorHandler(AddressOf WebView1_CertificateError)
        AddHandler webView1.NewWindow, New EO.WebBrowser.NewWindowHandler(AddressOf WebView1_NewWindow)
        AddHandler webView1.BeforeDownload, New EO.WebBrowser.BeforeDownloadHandler(AddressOf WebView1_BeforeDownload)
        AddHandler webView1.DownloadCompleted, New EO.WebBrowser.DownloadEventHandler(AddressOf WebView1_DownloadCompleted)
        AddHandler EO.Base.Runtime.Exception, AddressOf WebView1_RuntimeException

        Trace.TraceInformation("Browser created")
    End Sub

    ''' <summary>
    ''' Traces the runtime error and appends its message to errors.txt. Any failure while logging is
    ''' swallowed, so this handler never throws back into the browser runtime.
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
    ''' Sends every download silently to strGlobal_DownloadPath and records the source address in
    ''' strGlobal_BlobPath.
    ''' </summary>
    Private Sub WebView1_BeforeDownload(sender As Object, e As EO.WebBrowser.BeforeDownloadEventArgs)
        strGlobal_BlobPath = e.Item.Url

        e.FilePath = strGlobal_DownloadPath
        e.ShowDialog = False
    End Sub

    ''' <summary>
    ''' Only sets the flag; the event's details are not used.
    ''' </summary>
    Private Sub WebView1_DownloadCompleted(sender As Object, e As EO.WebBrowser.DownloadEventArgs)
        blnGlobal_DownloadCompleted = True
    End Sub

    Private Sub WebView1_BeforeNavigate(sender As Object, e As EO.WebBrowser.BeforeNavigateEventArgs)
        ' about:blank is used between pages, so it is kept out of the status bar.
        If e.NewUrl = "about:blank" Then Exit Sub
        ToolStripStatusLabel1.Text = "Connecting To: " & e.NewUrl
    End Sub

    Private Sub WebView1_LoadComplete(sender As Object, e As EO.WebBrowser.LoadCompletedEventArgs)
        ' The blank page has no address, so the address box keeps the last real one.
        If webView1.Url <> "" Then txtURL.Text = webView1.Url
    End Sub

    ''' <summary>
    ''' Shows Done once loading stops; the "Connecting To" text is set earlier by
    ''' WebView1_BeforeNavigate.
    ''' </summary>
    Private Sub WebView1_IsLoadingChanged(sender As Object, e As EventArgs)
        If Not webView1.IsLoading Then ToolStripStatusLabel1.Text = "Done"
    End Sub

    ''' <summary>
    ''' Traces the failing address with the engine's message, and also shows that address in the
    ''' status bar.
    ''' </summary>
    Private Sub WebView1_LoadFailed(sender As Object, e As EO.WebBrowser.LoadFailedEventArgs)
        Trace.TraceInformation("Failed to load " & e.Url & ": " & e.ErrorMessage)
        ToolStripStatusLabel1.Text = "Failed to load: " & e.Url
    End Sub

    Private Sub WebView1_closed(sender As Object, e As EO.WebBrowser.WebViewClosedEventArgs)
        Trace.TraceInformation("Browser closed")
    End Sub

    ''' <summary>
    ''' Only traces the address of the certificate error.
    ''' </summary>
    Private Sub WebView1_CertificateError(sender As Object, e As EO.WebBrowser.CertificateErrorEventArgs)
        Trace.TraceInformation("Certificate error: " & e.Url)
    End Sub

    ''' <summary>
    ''' Pages that ask for a new window are opened in this view.
    ''' </summary>
    Private Sub WebView1_NewWindow(sender As Object, e As EO.WebBrowser.NewWindowEventArgs)
        webView1.LoadUrl(e.TargetUrl)
    End Sub

    Private Sub btnNavHome_Click(sender As Object, e As EventArgs) Handles btnNavHome.Click
        webView1.LoadUrl("https://www.pinterest.com/")
    End Sub

    Private Sub btnNavBack_Click(sender As Object, e As EventArgs) Handles btnNavBack.Click
        webView1.GoBack()
    End Sub

    Private Sub btnNavForward_Click(sender As Object, e As EventArgs) Handles btnNavForward.Click
        webView1.GoForward()
    End Sub

    Private Sub btnNavGo_Click(sender As Object, e As EventArgs) Handles btnNavGo.Click
        ' Spaces around the typed address are trimmed before it is loaded.
        webView1.LoadUrl(txtURL.Text.Trim)
    End Sub

    Private Sub btnNavRefresh_Click(sender As Object, e As EventArgs) Handles btnNavRefresh.Click
        webView1.Reload()
    End Sub

    Private Sub btnBrowseFolder_Click(sender As Object, e As EventArgs) Handles btnBrowseFolder.Click
        ' Cancel leaves the current destination folder unchanged.
        If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub

        txtDestinationFolder.Text = FolderBrowserDialog1.SelectedPath
    End Sub

    ''' <summary>
    ''' RestoreSettings fires this handler only when the saved value differs from the current one.
    ''' </summary>
    Private Sub chkDisableBrowserImages_CheckedChanged(sender As Object, e As EventArgs) Handles chkDisableBrowserImages.CheckedChanged
        ' The choice is written to settings straight away, not only when the form closes.
        My.Settings.chkDisableBrowserImages = chkDisableBrowserImages.Checked

        ' A fresh options object replaces the engine defaults, so JavaScript is set again along
        ' with the image choice; only LoadImages follows the checkbox.
        Dim bo As New BrowserOptions()
        bo.AllowJavaScript = True
        bo.LoadImages = Not chkDisableBrowserImages.Checked
        browserEngine.Options.SetDefaultBrowserOptions(bo)

        My.Settings.Save()
    End Sub

    Private Sub txtAnalyzeAmount_Leave(sender As Object, e As EventArgs) Handles txtAnalyzeAmount.Leave
        ' AndAlso stops CDbl from running on text that is not a number. For example, 1500 shows
        ' the warning and 1000 does not.
        If IsNumeric(txtAnalyzeAmount.Text) AndAlso CDbl(txtAnalyzeAmount.Text) > 1000 Then
            MsgBox("Loading a large number of images may cause Pindownload to become unstable, slow down or crash." & vbNewLine & vbNewLine &
                   "If you experience any problems, try a lower number.")
        End If
    End Sub

    ''' <summary>
    ''' For unregistered copies, a number above 5 shows the trial alert and resets the box to 5,
    ''' while text that is not a number resets it to 5 with no message. For example, 12 becomes 5
    ''' after the alert, and 3 is kept.
    ''' </summary>
    Private Sub txtDownloadAmount_Leave(sender As Object, e As EventArgs) Handles txtDownloadAmount.Leave
        If Not _isRegistered Then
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

    Private Sub DownloadSettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DownloadSettingsToolStripMenuItem.Click
        Dim frmSettings As New SettingsForm
        frmSettings.ShowDialog()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Settings are saved and the database connection is closed before KillApp runs last.
    ''' </summary>
    Private Sub frmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        SaveSettings()
        conn.Close()

        KillApp()
    End Sub

    Private Sub CheckForUpdatesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CheckForUpdatesToolStripMenuItem.Click
        DoCheckForUpdates(True, False)
    End Sub

    ''' <summary>
    ''' Saves settings before GenerateError(True), the same order Log_MessageAlert uses when it
    ''' calls GenerateError(False).
    ''' </summary>
    Private Sub GenerateDebugFilesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GenerateDebugFilesToolStripMenuItem.Click
        SaveSettings()

        GenerateError(True)
    End Sub

    Private Sub BuyNowToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BuyNowToolStripMenuItem.Click
        Process.Start("http://www.vendor.example/pricing.html")
    End Sub

    Private Sub ClearCookiesAndTemporaryFilesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClearCookiesAndTemporaryFilesToolStripMenuItem.Click
        ' Empties the browser engine's cache folder.
        If IO.Directory.Exists(browserEngine.Options.CachePath) Then IO.Directory.Delete(browserEngine.Options.CachePath, True)
        ' The folder is recreated empty, so the engine's cache path still exists after clearing.
        IO.Directory.CreateDirectory(browserEngine.Options.CachePath)
    End Sub

End Class
End Namespace
