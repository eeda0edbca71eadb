Namespace App.Licensing
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.bwGeneral = New System.ComponentModel.BackgroundWorker()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DownloadSettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckForUpdatesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GenerateDebugFilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LicenseInformationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BuyNowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClearCookiesAndTemporaryFilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.bwPauseMainThread = New System.ComponentModel.BackgroundWorker()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.NTabControl1 = New Nevron.UI.WinForm.Controls.NTabControl()
        Me.NTabPage1 = New Nevron.UI.WinForm.Controls.NTabPage()
        Me.chkSortResultsByRepins = New Nevron.UI.WinForm.Controls.NCheckBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.chkSkipVideos = New Nevron.UI.WinForm.Controls.NCheckBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.chkSkipPreviouslyDownloaded = New Nevron.UI.WinForm.Controls.NCheckBox()
        Me.btnProblems = New Nevron.UI.WinForm.Controls.NButton()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.chkSortByRepins = New Nevron.UI.WinForm.Controls.NCheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.picBrowser2 = New System.Windows.Forms.PictureBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.chkDisableBrowserImages = New Nevron.UI.WinForm.Controls.NCheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.pnlNav = New System.Windows.Forms.Panel()
        Me.btnNavRefresh = New Nevron.UI.WinForm.Controls.NButton()
        Me.btnNavGo = New Nevron.UI.WinForm.Controls.NButton()
        Me.btnNavForward = New Nevron.UI.WinForm.Controls.NButton()
        Me.btnNavBack = New Nevron.UI.WinForm.Controls.NButton()
        Me.btnNavHome = New Nevron.UI.WinForm.Controls.NButton()
        Me.txtURL = New System.Windows.Forms.TextBox()
        Me.picBrowser1 = New System.Windows.Forms.PictureBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtSourceURLContains = New Nevron.UI.WinForm.Controls.NTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtBoardURL = New Nevron.UI.WinForm.Controls.NTextBox()
        Me.lblSearchOrBoard = New System.Windows.Forms.Label()
        Me.cboSource = New Nevron.UI.WinForm.Controls.NComboBox()
        Me.txtSearch = New Nevron.UI.WinForm.Controls.NTextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtAnalyzeAmount = New Nevron.UI.WinForm.Controls.NTextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.NProgressBar1 = New Nevron.UI.WinForm.Controls.NProgressBar()
        Me.btnStart = New Nevron.UI.WinForm.Controls.NButton()
        Me.btnBrowseFolder = New Nevron.UI.WinForm.Controls.NButton()
        Me.txtDestinationFolder = New Nevron.UI.WinForm.Controls.NTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtDownloadAmount = New Nevron.UI.WinForm.Controls.NTextBox()
        Me.cboSavedFilename = New Nevron.UI.WinForm.Controls.NComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.NTabPage2 = New Nevron.UI.WinForm.Controls.NTabPage()
        Me.txtLog = New Nevron.UI.WinForm.Controls.NTextBox()
        Me.tmrCheckHang = New System.Windows.Forms.Timer(Me.components)
        Me.MenuStrip1.SuspendLayout()
        Me.NTabControl1.SuspendLayout()
        Me.NTabPage1.SuspendLayout()
        CType(Me.picBrowser2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.pnlNav.SuspendLayout()
        CType(Me.picBrowser1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NTabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OptionsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(7, 2, 0, 2)
        Me.MenuStrip1.Size = New System.Drawing.Size(1296, 24)
        Me.MenuStrip1.TabIndex = 207
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DownloadSettingsToolStripMenuItem, Me.ToolStripMenuItem1, Me.ExitToolStripMenuItem})
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.OptionsToolStripMenuItem.Text = "Options"
        '
        'DownloadSettingsToolStripMenuItem
        '
        Me.DownloadSettingsToolStripMenuItem.Name = "DownloadSettingsToolStripMenuItem"
        Me.DownloadSettingsToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.DownloadSettingsToolStripMenuItem.Text = "Download Settings"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(178, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CheckForUpdatesToolStripMenuItem, Me.GenerateDebugFilesToolStripMenuItem, Me.LicenseInformationToolStripMenuItem, Me.BuyNowToolStripMenuItem, Me.ClearCookiesAndTemporaryFilesToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Tools"
        '
        'CheckForUpdatesToolStripMenuItem
        '
        Me.CheckForUpdatesToolStripMenuItem.Name = "CheckForUpdatesToolStripMenuItem"
        Me.CheckForUpdatesToolStripMenuItem.Size = New System.Drawing.Size(249, 22)
        Me.CheckForUpdatesToolStripMenuItem.Text = "Check For Updates"
        '
        'GenerateDebugFilesToolStripMenuItem
        '
        Me.GenerateDebugFilesToolStripMenuItem.Name = "GenerateDebugFilesToolStripMenuItem"
        Me.GenerateDebugFilesToolStripMenuItem.Size = New System.Drawing.Size(249, 22)
        Me.GenerateDebugFilesToolStripMenuItem.Text = "Generate Debug Files"
        '
        'LicenseInformationToolStripMenuItem
        '
        Me.LicenseInformationToolStripMenuItem.Name = "LicenseInformationToolStripMenuItem"
        Me.LicenseInformationToolStripMenuItem.Size = New System.Drawing.Size(249, 22)
        Me.LicenseInformationToolStripMenuItem.Text = "License Information"
        Me.LicenseInformationToolStripMenuItem.Visible = False
        '
        'BuyNowToolStripMenuItem
        '
        Me.BuyNowToolStripMenuItem.Name = "BuyNowToolStripMenuItem"
        Me.BuyNowToolStripMenuItem.Size = New System.Drawing.Size(249, 22)
        Me.BuyNowToolStripMenuItem.Text = "Buy Now"
        Me.BuyNowToolStripMenuItem.Visible = False
        '
        'ClearCookiesAndTemporaryFilesToolStripMenuItem
        '
        Me.ClearCookiesAndTemporaryFilesToolStripMenuItem.Name = "ClearCookiesAndTemporaryFilesToolStripMenuItem"
        Me.ClearCookiesAndTemporaryFilesToolStripMenuItem.Size = New System.Drawing.Size(249, 22)
        Me.ClearCookiesAndTemporaryFilesToolStripMenuItem.Text = "Clear Cookies And Temporary Files"
        '
        'bwPauseMainThread
        '
        Me.bwPauseMainThread.WorkerReportsProgress = True
        Me.bwPauseMainThread.WorkerSupportsCancellation = True
        '
        'NTabControl1
        '
        Me.NTabControl1.Controls.Add(Me.NTabPage1)
        Me.NTabControl1.Controls.Add(Me.NTabPage2)
        Me.NTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NTabControl1.HasArrows = False
        Me.NTabControl1.Location = New System.Drawing.Point(0, 24)
        Me.NTabControl1.Name = "NTabControl1"
        Me.NTabControl1.Padding = New System.Windows.Forms.Padding(4, 29, 4, 4)
        Me.NTabControl1.Palette.Control = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.NTabControl1.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.WindowsVista
        Me.NTabControl1.Selectable = True
        Me.NTabControl1.SelectedIndex = 0
        Me.NTabControl1.ShowFocusRect = False
        Me.NTabControl1.Size = New System.Drawing.Size(1296, 648)
        Me.NTabControl1.TabIndex = 227
        '
        'NTabPage1
        '
        Me.NTabPage1.Controls.Add(Me.chkSortResultsByRepins)
        Me.NTabPage1.Controls.Add(Me.Label13)
        Me.NTabPage1.Controls.Add(Me.chkSkipVideos)
        Me.NTabPage1.Controls.Add(Me.Label12)
        Me.NTabPage1.Controls.Add(Me.chkSkipPreviouslyDownloaded)
        Me.NTabPage1.Controls.Add(Me.btnProblems)
        Me.NTabPage1.Controls.Add(Me.Label11)
        Me.NTabPage1.Controls.Add(Me.chkSortByRepins)
        Me.NTabPage1.Controls.Add(Me.Label2)
        Me.NTabPage1.Controls.Add(Me.picBrowser2)
        Me.NTabPage1.Controls.Add(Me.StatusStrip1)
        Me.NTabPage1.Controls.Add(Me.Label10)
        Me.NTabPage1.Controls.Add(Me.chkDisableBrowserImages)
        Me.NTabPage1.Controls.Add(Me.Label7)
        Me.NTabPage1.Controls.Add(Me.pnlNav)
        Me.NTabPage1.Controls.Add(Me.picBrowser1)
        Me.NTabPage1.Controls.Add(Me.Label8)
        Me.NTabPage1.Controls.Add(Me.txtSourceURLContains)
        Me.NTabPage1.Controls.Add(Me.Label4)
        Me.NTabPage1.Controls.Add(Me.txtBoardURL)
        Me.NTabPage1.Controls.Add(Me.lblSearchOrBoard)
        Me.NTabPage1.Controls.Add(Me.cboSource)
        Me.NTabPage1.Controls.Add(Me.txtSearch)
        Me.NTabPage1.Controls.Add(Me.Label6)
        Me.NTabPage1.Controls.Add(Me.txtAnalyzeAmount)
        Me.NTabPage1.Controls.Add(Me.Label5)
        Me.NTabPage1.Controls.Add(Me.NProgressBar1)
        Me.NTabPage1.Controls.Add(Me.btnStart)
        Me.NTabPage1.Controls.Add(Me.btnBrowseFolder)
        Me.NTabPage1.Controls.Add(Me.txtDestinationFolder)
        Me.NTabPage1.Controls.Add(Me.Label3)
        Me.NTabPage1.Controls.Add(Me.Label1)
        Me.NTabPage1.Controls.Add(Me.txtDownloadAmount)
        Me.NTabPage1.Controls.Add(Me.cboSavedFilename)
        Me.NTabPage1.Controls.Add(Me.Label9)
        Me.NTabPage1.Location = New System.Drawing.Point(4, 29)
        Me.NTabPage1.Name = "NTabPage1"
        Me.NTabPage1.Size = New System.Drawing.Size(1288, 615)
        Me.NTabPage1.TabIndex = 1
        Me.NTabPage1.Text = "General"
        '
        'chkSortResultsByRepins
        '
        Me.chkSortResultsByRepins.ButtonProperties.BorderOffset = 2
        Me.chkSortResultsByRepins.ButtonProperties.ShowFocusRect = False
        Me.chkSortResultsByRepins.ButtonProperties.WrapText = True
        Me.chkSortResultsByRepins.Location = New System.Drawing.Point(209, 99)
        Me.chkSortResultsByRepins.Name = "chkSortResultsByRepins"
        Me.chkSortResultsByRepins.Palette.Control = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.chkSortResultsByRepins.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.Silver
        Me.chkSortResultsByRepins.PaletteInheritance = Nevron.UI.WinForm.Controls.PaletteInheritance.Copy
        Me.chkSortResultsByRepins.Size = New System.Drawing.Size(49, 28)
        Me.chkSortResultsByRepins.TabIndex = 271
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(23, 321)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(132, 16)
        Me.Label13.TabIndex = 270
        Me.Label13.Text = "Skip image and gifs:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkSkipVideos
        '
        Me.chkSkipVideos.ButtonProperties.BorderOffset = 2
        Me.chkSkipVideos.ButtonProperties.ShowFocusRect = False
        Me.chkSkipVideos.ButtonProperties.WrapText = True
        Me.chkSkipVideos.Location = New System.Drawing.Point(208, 315)
        Me.chkSkipVideos.Name = "chkSkipVideos"
        Me.chkSkipVideos.Palette.Control = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.chkSkipVideos.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.Silver
        Me.chkSkipVideos.PaletteInheritance = Nevron.UI.WinForm.Controls.PaletteInheritance.Copy
        Me.chkSkipVideos.Size = New System.Drawing.Size(49, 28)
        Me.chkSkipVideos.TabIndex = 269
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(23, 357)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(181, 16)
        Me.Label12.TabIndex = 268
        Me.Label12.Text = "Skip previously downloaded:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkSkipPreviouslyDownloaded
        '
        Me.chkSkipPreviouslyDownloaded.ButtonProperties.BorderOffset = 2
        Me.chkSkipPreviouslyDownloaded.ButtonProperties.ShowFocusRect = False
        Me.chkSkipPreviouslyDownloaded.ButtonProperties.WrapText = True
        Me.chkSkipPreviouslyDownloaded.Location = New System.Drawing.Point(208, 351)
        Me.chkSkipPreviouslyDownloaded.Name = "chkSkipPreviouslyDownloaded"
        Me.chkSkipPreviouslyDownloaded.Palette.Control = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.chkSkipPreviouslyDownloaded.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.Silver
        Me.chkSkipPreviouslyDownloaded.PaletteInheritance = Nevron.UI.WinForm.Controls.PaletteInheritance.Copy
        Me.chkSkipPreviouslyDownloaded.Size = New System.Drawing.Size(49, 28)
        Me.chkSkipPreviouslyDownloaded.TabIndex = 267
        '
        'btnProblems
        '
        Me.btnProblems.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnProblems.ButtonProperties.BorderOffset = 0
        Me.btnProblems.ButtonProperties.ImageSize = New System.Drawing.Size(60, 60)
        Me.btnProblems.ButtonProperties.ShowFocusRect = False
        Me.btnProblems.ButtonProperties.TooltipInfo.CaptionText = "Having Problems?"
        Me.btnProblems.ButtonProperties.TooltipInfo.InitialDelay = 300
        Me.btnProblems.ButtonProperties.WrapText = True
        Me.btnProblems.Location = New System.Drawing.Point(1164, 1)
        Me.btnProblems.Name = "btnProblems"
        Me.btnProblems.Palette.Control = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.btnProblems.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.WindowsVista
        Me.btnProblems.Size = New System.Drawing.Size(123, 39)
        Me.btnProblems.TabIndex = 266
        Me.btnProblems.Text = "HTML5 Video Suggestions"
        Me.btnProblems.UseVisualStyleBackColor = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(23, 105)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(135, 16)
        Me.Label11.TabIndex = 264
        Me.Label11.Text = "Sort results by repins:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkSortByRepins
        '
        Me.chkSortByRepins.ButtonProperties.BorderOffset = 2
        Me.chkSortByRepins.ButtonProperties.ShowFocusRect = False
        Me.chkSortByRepins.ButtonProperties.WrapText = True
        Me.chkSortByRepins.Location = New System.Drawing.Point(838, 233)
        Me.chkSortByRepins.Name = "chkSortByRepins"
        Me.chkSortByRepins.Palette.Control = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.chkSortByRepins.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.Silver
        Me.chkSortByRepins.PaletteInheritance = Nevron.UI.WinForm.Controls.PaletteInheritance.Copy
        Me.chkSortByRepins.Size = New System.Drawing.Size(281, 28)
        Me.chkSortByRepins.TabIndex = 263
        Me.chkSortByRepins.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(658, 239)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(159, 16)
        Me.Label2.TabIndex = 212
        Me.Label2.Text = "Repins at time of download:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label2.Visible = False
        '
        'picBrowser2
        '
        Me.picBrowser2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picBrowser2.Location = New System.Drawing.Point(656, 393)
        Me.picBrowser2.Name = "picBrowser2"
        Me.picBrowser2.Size = New System.Drawing.Size(160, 92)
        Me.picBrowser2.TabIndex = 262
        Me.picBrowser2.TabStop = False
        Me.picBrowser2.Visible = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Visible
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 593)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 16, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(1288, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 261
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(70, 17)
        Me.ToolStripStatusLabel1.Text = "Downloader"
        '
        'Label10
        '
        Me.Label10.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.Location = New System.Drawing.Point(521, 19)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(634, 19)
        Me.Label10.TabIndex = 260
        Me.Label10.Text = "✓ PLAY → PAUSE the video. This will take a screenshot. ✓ ON THUMBNAIL PAUSE → Th" &
    "is will maximize the video. THEN press BACK 2 times. Click other buttons only whe" &
    "n you know what you're doing."
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkDisableBrowserImages
        '
        Me.chkDisableBrowserImages.ButtonProperties.BorderOffset = 2
        Me.chkDisableBrowserImages.ButtonProperties.ShowFocusRect = False
        Me.chkDisableBrowserImages.ButtonProperties.WrapText = True
        Me.chkDisableBrowserImages.Location = New System.Drawing.Point(760, 169)
        Me.chkDisableBrowserImages.Name = "chkDisableBrowserImages"
        Me.chkDisableBrowserImages.Palette.Control = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.chkDisableBrowserImages.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.Silver
        Me.chkDisableBrowserImages.PaletteInheritance = Nevron.UI.WinForm.Controls.PaletteInheritance.Copy
        Me.chkDisableBrowserImages.Size = New System.Drawing.Size(331, 28)
        Me.chkDisableBrowserImages.TabIndex = 258
        Me.chkDisableBrowserImages.Text = "Disable browser images (large speed increase)"
        Me.chkDisableBrowserImages.Visible = False
        '
        'Label7
        '
        Me.Label7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.Location = New System.Drawing.Point(521, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(634, 22)
        Me.Label7.TabIndex = 259
        Me.Label7.Text = "✓ PLAY button is the last one on the right side → PAUSE the video. This will take" &
    " a screenshot. ✓ THEN press BACK 2 times. ✓ PROCEED TO GENERAL TAB."
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlNav
        '
        Me.pnlNav.BackColor = System.Drawing.Color.Transparent
        Me.pnlNav.Controls.Add(Me.btnNavRefresh)
        Me.pnlNav.Controls.Add(Me.btnNavGo)
        Me.pnlNav.Controls.Add(Me.btnNavForward)
        Me.pnlNav.Controls.Add(Me.btnNavBack)
        Me.pnlNav.Controls.Add(Me.btnNavHome)
        Me.pnlNav.Controls.Add(Me.txtURL)
        Me.pnlNav.Location = New System.Drawing.Point(575, 59)
        Me.pnlNav.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlNav.Name = "pnlNav"
        Me.pnlNav.Size = New System.Drawing.Size(532, 44)
        Me.pnlNav.TabIndex = 257
        Me.pnlNav.Visible = False
        '
        'btnNavRefresh
        '
        Me.btnNavRefresh.ButtonProperties.BorderOffset = 0
        Me.btnNavRefresh.ButtonProperties.ImageSize = New System.Drawing.Size(42, 42)
        Me.btnNavRefresh.ButtonProperties.ShowFocusRect = False
        Me.btnNavRefresh.ButtonProperties.TooltipInfo.CaptionText = "Refresh"
        Me.btnNavRefresh.ButtonProperties.TooltipInfo.InitialDelay = 300
        Me.btnNavRefresh.Image = CType(resources.GetObject("btnNavRefresh.Image"), System.Drawing.Image)
        Me.btnNavRefresh.Location = New System.Drawing.Point(124, 4)
        Me.btnNavRefresh.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnNavRefresh.Name = "btnNavRefresh"
        Me.btnNavRefresh.Palette.Control = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.btnNavRefresh.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.WindowsVista
        Me.btnNavRefresh.Size = New System.Drawing.Size(32, 32)
        Me.btnNavRefresh.TabIndex = 8
        Me.btnNavRefresh.UseVisualStyleBackColor = False
        '
        'btnNavGo
        '
        Me.btnNavGo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNavGo.ButtonProperties.ImageSize = New System.Drawing.Size(42, 42)
        Me.btnNavGo.ButtonProperties.ShowFocusRect = False
        Me.btnNavGo.ButtonProperties.TooltipInfo.CaptionText = "Go"
        Me.btnNavGo.ButtonProperties.TooltipInfo.InitialDelay = 300
        Me.btnNavGo.Image = CType(resources.GetObject("btnNavGo.Image"), System.Drawing.Image)
        Me.btnNavGo.Location = New System.Drawing.Point(491, 4)
        Me.btnNavGo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnNavGo.Name = "btnNavGo"
        Me.btnNavGo.Palette.Control = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.btnNavGo.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.WindowsVista
        Me.btnNavGo.Size = New System.Drawing.Size(32, 32)
        Me.btnNavGo.TabIndex = 4
        Me.btnNavGo.UseVisualStyleBackColor = False
        '
        'btnNavForward
        '
        Me.btnNavForward.ButtonProperties.ImageSize = New System.Drawing.Size(42, 42)
        Me.btnNavForward.ButtonProperties.ShowFocusRect = False
        Me.btnNavForward.ButtonProperties.TooltipInfo.CaptionText = "Forward"
        Me.btnNavForward.ButtonProperties.TooltipInfo.InitialDelay = 300
        Me.btnNavForward.Image = CType(resources.GetObject("btnNavForward.Image"), System.Drawing.Image)
        Me.btnNavForward.Location = New System.Drawing.Point(86, 4)
        Me.btnNavForward.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnNavForward.Name = "btnNavForward"
        Me.btnNavForward.Palette.Control = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.btnNavForward.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.WindowsVista
        Me.btnNavForward.Size = New System.Drawing.Size(32, 32)
        Me.btnNavForward.TabIndex = 2
        Me.btnNavForward.UseVisualStyleBackColor = False
        '
        'btnNavBack
        '
        Me.btnNavBack.ButtonProperties.ImageSize = New System.Drawing.Size(42, 42)
        Me.btnNavBack.ButtonProperties.ShowFocusRect = False
        Me.btnNavBack.ButtonProperties.TooltipInfo.CaptionText = "Back"
        Me.btnNavBack.ButtonProperties.TooltipInfo.InitialDelay = 300
        Me.btnNavBack.Image = CType(resources.GetObject("btnNavBack.Image"), System.Drawing.Image)
        Me.btnNavBack.Location = New System.Drawing.Point(48, 4)
        Me.btnNavBack.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnNavBack.Name = "btnNavBack"
        Me.btnNavBack.Palette.Control = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.btnNavBack.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.WindowsVista
        Me.btnNavBack.Size = New System.Drawing.Size(32, 32)
        Me.btnNavBack.TabIndex = 1
        Me.btnNavBack.UseVisualStyleBackColor = False
        '
        'btnNavHome
        '
        Me.btnNavHome.ButtonProperties.ImageSize = New System.Drawing.Size(42, 42)
        Me.btnNavHome.ButtonProperties.ShowFocusRect = False
        Me.btnNavHome.ButtonProperties.TooltipInfo.CaptionText = "Home (main url)"
        Me.btnNavHome.ButtonProperties.TooltipInfo.InitialDelay = 300
        Me.btnNavHome.Image = CType(resources.GetObject("btnNavHome.Image"), System.Drawing.Image)
        Me.btnNavHome.Location = New System.Drawing.Point(10, 4)
        Me.btnNavHome.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnNavHome.Name = "btnNavHome"
        Me.btnNavHome.Palette.Control = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.btnNavHome.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.WindowsVista
        Me.btnNavHome.Size = New System.Drawing.Size(32, 32)
        Me.btnNavHome.TabIndex = 0
        Me.btnNavHome.UseVisualStyleBackColor = False
        '
        'txtURL
        '
        Me.txtURL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtURL.BackColor = System.Drawing.SystemColors.Window
        Me.txtURL.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtURL.Location = New System.Drawing.Point(162, 9)
        Me.txtURL.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtURL.Name = "txtURL"
        Me.txtURL.Size = New System.Drawing.Size(323, 22)
        Me.txtURL.TabIndex = 3
        '
        'picBrowser1
        '
        Me.picBrowser1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picBrowser1.Location = New System.Drawing.Point(517, 44)
        Me.picBrowser1.Name = "picBrowser1"
        Me.picBrowser1.Size = New System.Drawing.Size(775, 547)
        Me.picBrowser1.TabIndex = 256
        Me.picBrowser1.TabStop = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(355, 213)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(61, 16)
        Me.Label8.TabIndex = 238
        Me.Label8.Text = "contains:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSourceURLContains
        '
        Me.txtSourceURLContains.Location = New System.Drawing.Point(209, 211)
        Me.txtSourceURLContains.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtSourceURLContains.Name = "txtSourceURLContains"
        Me.txtSourceURLContains.Palette.Control = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.txtSourceURLContains.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.Silver
        Me.txtSourceURLContains.PaletteInheritance = Nevron.UI.WinForm.Controls.PaletteInheritance.Copy
        Me.txtSourceURLContains.Size = New System.Drawing.Size(141, 20)
        Me.txtSourceURLContains.TabIndex = 236
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(23, 213)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(137, 16)
        Me.Label4.TabIndex = 237
        Me.Label4.Text = "Source url (optional):"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBoardURL
        '
        Me.txtBoardURL.Location = New System.Drawing.Point(499, 67)
        Me.txtBoardURL.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.txtBoardURL.Name = "txtBoardURL"
        Me.txtBoardURL.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.Silver
        Me.txtBoardURL.PaletteInheritance = Nevron.UI.WinForm.Controls.PaletteInheritance.Copy
        Me.txtBoardURL.Size = New System.Drawing.Size(284, 20)
        Me.txtBoardURL.TabIndex = 235
        Me.txtBoardURL.Visible = False
        '
        'lblSearchOrBoard
        '
        Me.lblSearchOrBoard.AutoSize = True
        Me.lblSearchOrBoard.BackColor = System.Drawing.Color.Transparent
        Me.lblSearchOrBoard.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSearchOrBoard.Location = New System.Drawing.Point(23, 69)
        Me.lblSearchOrBoard.Name = "lblSearchOrBoard"
        Me.lblSearchOrBoard.Size = New System.Drawing.Size(54, 16)
        Me.lblSearchOrBoard.TabIndex = 234
        Me.lblSearchOrBoard.Text = "Search:"
        Me.lblSearchOrBoard.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboSource
        '
        Me.cboSource.Items.AddRange(New Object() {New Nevron.UI.WinForm.Controls.NListBoxItem("Pinterest", -1, False, 0, New System.Drawing.Size(0, 0)), New Nevron.UI.WinForm.Controls.NListBoxItem("Tumblr", -1, False, 0, New System.Drawing.Size(0, 0))})
        Me.cboSource.ListProperties.ColumnOnLeft = False
        Me.cboSource.Location = New System.Drawing.Point(209, 31)
        Me.cboSource.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.cboSource.Name = "cboSource"
        Me.cboSource.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.Silver
        Me.cboSource.PaletteInheritance = Nevron.UI.WinForm.Controls.PaletteInheritance.Copy
        Me.cboSource.Size = New System.Drawing.Size(141, 20)
        Me.cboSource.TabIndex = 233
        '
        'txtSearch
        '
        Me.txtSearch.Location = New System.Drawing.Point(209, 67)
        Me.txtSearch.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.Silver
        Me.txtSearch.PaletteInheritance = Nevron.UI.WinForm.Controls.PaletteInheritance.Copy
        Me.txtSearch.Size = New System.Drawing.Size(284, 20)
        Me.txtSearch.TabIndex = 231
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(23, 33)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(54, 16)
        Me.Label6.TabIndex = 230
        Me.Label6.Text = "Source:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtAnalyzeAmount
        '
        Me.txtAnalyzeAmount.Location = New System.Drawing.Point(209, 139)
        Me.txtAnalyzeAmount.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtAnalyzeAmount.Name = "txtAnalyzeAmount"
        Me.txtAnalyzeAmount.Palette.Control = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.txtAnalyzeAmount.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.Silver
        Me.txtAnalyzeAmount.PaletteInheritance = Nevron.UI.WinForm.Controls.PaletteInheritance.Copy
        Me.txtAnalyzeAmount.Size = New System.Drawing.Size(38, 20)
        Me.txtAnalyzeAmount.TabIndex = 228
        Me.txtAnalyzeAmount.Text = "1500"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(22, 141)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(151, 16)
        Me.Label5.TabIndex = 229
        Me.Label5.Text = "Scan items at least (rec: 20):"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NProgressBar1
        '
        Me.NProgressBar1.Location = New System.Drawing.Point(31, 518)
        Me.NProgressBar1.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.NProgressBar1.Name = "NProgressBar1"
        Me.NProgressBar1.Palette.Control = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.NProgressBar1.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.WindowsVista
        Me.NProgressBar1.Properties.SegmentStep = 25
        Me.NProgressBar1.Properties.ShowText = True
        Me.NProgressBar1.Properties.Style = Nevron.UI.WinForm.Controls.ProgressBarStyle.Continuous
        Me.NProgressBar1.Properties.Text = "Downloader"
        Me.NProgressBar1.Size = New System.Drawing.Size(453, 37)
        Me.NProgressBar1.TabIndex = 227
        Me.NProgressBar1.Text = "Downloader"
        '
        'btnStart
        '
        Me.btnStart.ButtonProperties.ShowFocusRect = False
        Me.btnStart.Enabled = False
        Me.btnStart.Location = New System.Drawing.Point(165, 410)
        Me.btnStart.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Palette.Control = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.btnStart.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.WindowsVista
        Me.btnStart.Size = New System.Drawing.Size(188, 78)
        Me.btnStart.TabIndex = 203
        Me.btnStart.Text = "Start Downloading"
        Me.btnStart.UseVisualStyleBackColor = False
        '
        'btnBrowseFolder
        '
        Me.btnBrowseFolder.ButtonProperties.ShowFocusRect = False
        Me.btnBrowseFolder.ButtonProperties.WrapText = True
        Me.btnBrowseFolder.Location = New System.Drawing.Point(468, 247)
        Me.btnBrowseFolder.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.btnBrowseFolder.Name = "btnBrowseFolder"
        Me.btnBrowseFolder.Palette.Control = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.btnBrowseFolder.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.WindowsVista
        Me.btnBrowseFolder.Size = New System.Drawing.Size(24, 20)
        Me.btnBrowseFolder.TabIndex = 211
        Me.btnBrowseFolder.Text = "..."
        Me.btnBrowseFolder.UseVisualStyleBackColor = False
        '
        'txtDestinationFolder
        '
        Me.txtDestinationFolder.Location = New System.Drawing.Point(208, 247)
        Me.txtDestinationFolder.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.txtDestinationFolder.Name = "txtDestinationFolder"
        Me.txtDestinationFolder.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.Silver
        Me.txtDestinationFolder.PaletteInheritance = Nevron.UI.WinForm.Controls.PaletteInheritance.Copy
        Me.txtDestinationFolder.Size = New System.Drawing.Size(254, 20)
        Me.txtDestinationFolder.TabIndex = 210
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(23, 285)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(105, 16)
        Me.Label3.TabIndex = 215
        Me.Label3.Text = "Saved filename:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(22, 249)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(115, 16)
        Me.Label1.TabIndex = 209
        Me.Label1.Text = "Destination folder:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDownloadAmount
        '
        Me.txtDownloadAmount.Location = New System.Drawing.Point(209, 175)
        Me.txtDownloadAmount.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtDownloadAmount.Name = "txtDownloadAmount"
        Me.txtDownloadAmount.Palette.Control = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.txtDownloadAmount.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.Silver
        Me.txtDownloadAmount.PaletteInheritance = Nevron.UI.WinForm.Controls.PaletteInheritance.Copy
        Me.txtDownloadAmount.Size = New System.Drawing.Size(38, 20)
        Me.txtDownloadAmount.TabIndex = 204
        Me.txtDownloadAmount.Text = "20"
        '
        'cboSavedFilename
        '
        Me.cboSavedFilename.Items.AddRange(New Object() {New Nevron.UI.WinForm.Controls.NListBoxItem("Item numbers only (1,2,3...)", -1, False, 0, New System.Drawing.Size(0, 0)), New Nevron.UI.WinForm.Controls.NListBoxItem("DATE + NUMBER, podcast style (20160524-0001)", -1, False, 0, New System.Drawing.Size(0, 0)), New Nevron.UI.WinForm.Controls.NListBoxItem("DATE + TITLE, title style (20160524-title)", -1, False, 0, New System.Drawing.Size(0, 0)), New Nevron.UI.WinForm.Controls.NListBoxItem("DATE + NUMBER + TITLE (default)", -1, False, 0, New System.Drawing.Size(0, 0))})
        Me.cboSavedFilename.ListProperties.ColumnOnLeft = False
        Me.cboSavedFilename.Location = New System.Drawing.Point(209, 283)
        Me.cboSavedFilename.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.cboSavedFilename.Name = "cboSavedFilename"
        Me.cboSavedFilename.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.Silver
        Me.cboSavedFilename.PaletteInheritance = Nevron.UI.WinForm.Controls.PaletteInheritance.Copy
        Me.cboSavedFilename.Size = New System.Drawing.Size(193, 20)
        Me.cboSavedFilename.TabIndex = 218
        Me.cboSavedFilename.Text = "20160524-0001"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(23, 177)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(150, 16)
        Me.Label9.TabIndex = 206
        Me.Label9.Text = "Download at least (rec: 20):"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NTabPage2
        '
        Me.NTabPage2.Controls.Add(Me.txtLog)
        Me.NTabPage2.Location = New System.Drawing.Point(4, 29)
        Me.NTabPage2.Name = "NTabPage2"
        Me.NTabPage2.Size = New System.Drawing.Size(1288, 615)
        Me.NTabPage2.TabIndex = 2
        Me.NTabPage2.Text = "Log"
        '
        'txtLog
        '
        Me.txtLog.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLog.Location = New System.Drawing.Point(4, 4)
        Me.txtLog.Multiline = True
        Me.txtLog.Name = "txtLog"
        Me.txtLog.Palette.Control = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.txtLog.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.Silver
        Me.txtLog.PaletteInheritance = Nevron.UI.WinForm.Controls.PaletteInheritance.Copy
        Me.txtLog.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtLog.Size = New System.Drawing.Size(1280, 608)
        Me.txtLog.TabIndex = 0
        Me.txtLog.WordWrap = False
        '
        'tmrCheckHang
        '
        Me.tmrCheckHang.Interval = 10000
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1296, 672)
        Me.Controls.Add(Me.NTabControl1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("PT Sans", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Bridedor 3.1"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.NTabControl1.ResumeLayout(False)
        Me.NTabPage1.ResumeLayout(False)
        Me.NTabPage1.PerformLayout()
        CType(Me.picBrowser2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.pnlNav.ResumeLayout(False)
        Me.pnlNav.PerformLayout()
        CType(Me.picBrowser1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NTabPage2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
