Imports Nevron.UI.WinForm.Controls

Namespace Bridedor
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.bwGeneral = New System.ComponentModel.BackgroundWorker()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GenerateDebugFilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LicenseInformationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BuyNowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.bwPauseMainThread = New System.ComponentModel.BackgroundWorker()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.NTabControl1 = New Nevron.UI.WinForm.Controls.NTabControl()
        Me.NTabPage1 = New Nevron.UI.WinForm.Controls.NTabPage()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtSearch = New Nevron.UI.WinForm.Controls.NTextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtAnalyzeAmount = New Nevron.UI.WinForm.Controls.NTextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.NProgressBar1 = New Nevron.UI.WinForm.Controls.NProgressBar()
        Me.btnStart = New Nevron.UI.WinForm.Controls.NButton()
        Me.btnBrowseFolder = New Nevron.UI.WinForm.Controls.NButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDestinationFolder = New Nevron.UI.WinForm.Controls.NTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtDownloadAmount = New Nevron.UI.WinForm.Controls.NTextBox()
        Me.cboSavedFilename = New Nevron.UI.WinForm.Controls.NComboBox()
        Me.cboSortResultsBy = New Nevron.UI.WinForm.Controls.NComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.NTabPage2 = New Nevron.UI.WinForm.Controls.NTabPage()
        Me.txtLog = New Nevron.UI.WinForm.Controls.NTextBox()
        Me.NTabPage3 = New Nevron.UI.WinForm.Controls.NTabPage()
        Me.pnlNav = New System.Windows.Forms.Panel()
        Me.btnNavRefresh = New Nevron.UI.WinForm.Controls.NButton()
        Me.btnNavGo = New Nevron.UI.WinForm.Controls.NButton()
        Me.btnNavForward = New Nevron.UI.WinForm.Controls.NButton()
        Me.btnNavBack = New Nevron.UI.WinForm.Controls.NButton()
        Me.btnNavHome = New Nevron.UI.WinForm.Controls.NButton()
        Me.txtURL = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.webBrowser1 = New Gecko.GeckoWebBrowser()
        Me.chkDisableBrowserImages = New Nevron.UI.WinForm.Controls.NCheckBox()
        Me.sBar = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.CheckForUpdatesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1.SuspendLayout()
        Me.NTabControl1.SuspendLayout()
        Me.NTabPage1.SuspendLayout()
        Me.NTabPage2.SuspendLayout()
        Me.NTabPage3.SuspendLayout()
        Me.pnlNav.SuspendLayout()
        Me.sBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OptionsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(7, 2, 0, 2)
        Me.MenuStrip1.Size = New System.Drawing.Size(540, 24)
        Me.MenuStrip1.TabIndex = 207
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ExitToolStripMenuItem})
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.OptionsToolStripMenuItem.Text = "Options"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(149, 6)
        Me.ToolStripMenuItem1.Visible = False
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(92, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CheckForUpdatesToolStripMenuItem, Me.GenerateDebugFilesToolStripMenuItem, Me.LicenseInformationToolStripMenuItem, Me.BuyNowToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'GenerateDebugFilesToolStripMenuItem
        '
        Me.GenerateDebugFilesToolStripMenuItem.Name = "GenerateDebugFilesToolStripMenuItem"
        Me.GenerateDebugFilesToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.GenerateDebugFilesToolStripMenuItem.Text = "Report error..."
        '
        'LicenseInformationToolStripMenuItem
        '
        Me.LicenseInformationToolStripMenuItem.Name = "LicenseInformationToolStripMenuItem"
        Me.LicenseInformationToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.LicenseInformationToolStripMenuItem.Text = "License information..."
        Me.LicenseInformationToolStripMenuItem.Visible = False
        '
        'BuyNowToolStripMenuItem
        '
        Me.BuyNowToolStripMenuItem.Name = "BuyNowToolStripMenuItem"
        Me.BuyNowToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.BuyNowToolStripMenuItem.Text = "Buy now"
        Me.BuyNowToolStripMenuItem.Visible = False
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
        Me.NTabControl1.Controls.Add(Me.NTabPage3)
        Me.NTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NTabControl1.HasArrows = False
        Me.NTabControl1.Location = New System.Drawing.Point(0, 24)
        Me.NTabControl1.Name = "NTabControl1"
        Me.NTabControl1.Padding = New System.Windows.Forms.Padding(4, 29, 4, 4)
        Me.NTabControl1.Palette.Control = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.NTabControl1.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.Classic2007
        Me.NTabControl1.Selectable = True
        Me.NTabControl1.SelectedIndex = 0
        Me.NTabControl1.ShowFocusRect = False
        Me.NTabControl1.Size = New System.Drawing.Size(540, 521)
        Me.NTabControl1.TabIndex = 227
        '
        'NTabPage1
        '
        Me.NTabPage1.Controls.Add(Me.Label4)
        Me.NTabPage1.Controls.Add(Me.txtSearch)
        Me.NTabPage1.Controls.Add(Me.Label6)
        Me.NTabPage1.Controls.Add(Me.txtAnalyzeAmount)
        Me.NTabPage1.Controls.Add(Me.Label5)
        Me.NTabPage1.Controls.Add(Me.NProgressBar1)
        Me.NTabPage1.Controls.Add(Me.btnStart)
        Me.NTabPage1.Controls.Add(Me.btnBrowseFolder)
        Me.NTabPage1.Controls.Add(Me.Label2)
        Me.NTabPage1.Controls.Add(Me.txtDestinationFolder)
        Me.NTabPage1.Controls.Add(Me.Label3)
        Me.NTabPage1.Controls.Add(Me.Label1)
        Me.NTabPage1.Controls.Add(Me.txtDownloadAmount)
        Me.NTabPage1.Controls.Add(Me.cboSavedFilename)
        Me.NTabPage1.Controls.Add(Me.cboSortResultsBy)
        Me.NTabPage1.Controls.Add(Me.Label9)
        Me.NTabPage1.Location = New System.Drawing.Point(4, 29)
        Me.NTabPage1.Name = "NTabPage1"
        Me.NTabPage1.Size = New System.Drawing.Size(532, 488)
        Me.NTabPage1.TabIndex = 1
        Me.NTabPage1.Text = "    Settings    "
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(269, 132)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(94, 16)
        Me.Label4.TabIndex = 232
        Me.Label4.Text = "search results."
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSearch
        '
        Me.txtSearch.Location = New System.Drawing.Point(203, 44)
        Me.txtSearch.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.Office2007Black
        Me.txtSearch.PaletteInheritance = Nevron.UI.WinForm.Controls.PaletteInheritance.Inherit
        Me.txtSearch.Size = New System.Drawing.Size(284, 20)
        Me.txtSearch.TabIndex = 231
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(23, 46)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(54, 16)
        Me.Label6.TabIndex = 230
        Me.Label6.Text = "Search:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtAnalyzeAmount
        '
        Me.txtAnalyzeAmount.Location = New System.Drawing.Point(203, 130)
        Me.txtAnalyzeAmount.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtAnalyzeAmount.Name = "txtAnalyzeAmount"
        Me.txtAnalyzeAmount.Palette.Control = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.txtAnalyzeAmount.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.Office2007Black
        Me.txtAnalyzeAmount.PaletteInheritance = Nevron.UI.WinForm.Controls.PaletteInheritance.Inherit
        Me.txtAnalyzeAmount.Size = New System.Drawing.Size(38, 20)
        Me.txtAnalyzeAmount.TabIndex = 228
        Me.txtAnalyzeAmount.Text = "500"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(22, 132)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(151, 16)
        Me.Label5.TabIndex = 229
        Me.Label5.Text = "Analyze and sort the first"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NProgressBar1
        '
        Me.NProgressBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NProgressBar1.Location = New System.Drawing.Point(23, 440)
        Me.NProgressBar1.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.NProgressBar1.Name = "NProgressBar1"
        Me.NProgressBar1.Palette.Control = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.NProgressBar1.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.Classic2007
        Me.NProgressBar1.Properties.SegmentStep = 25
        Me.NProgressBar1.Properties.ShowText = True
        Me.NProgressBar1.Properties.Style = Nevron.UI.WinForm.Controls.ProgressBarStyle.Segmented
        Me.NProgressBar1.Properties.Text = "Initializing..."
        Me.NProgressBar1.Size = New System.Drawing.Size(486, 37)
        Me.NProgressBar1.TabIndex = 227
        Me.NProgressBar1.Text = "Initializing..."
        '
        'btnStart
        '
        Me.btnStart.ButtonProperties.ShowFocusRect = False
        Me.btnStart.Location = New System.Drawing.Point(172, 333)
        Me.btnStart.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Palette.Control = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.btnStart.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.Classic2007
        Me.btnStart.Size = New System.Drawing.Size(188, 78)
        Me.btnStart.TabIndex = 203
        Me.btnStart.Text = "START"
        Me.btnStart.UseVisualStyleBackColor = False
        '
        'btnBrowseFolder
        '
        Me.btnBrowseFolder.ButtonProperties.ShowFocusRect = False
        Me.btnBrowseFolder.ButtonProperties.WrapText = True
        Me.btnBrowseFolder.Location = New System.Drawing.Point(463, 216)
        Me.btnBrowseFolder.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.btnBrowseFolder.Name = "btnBrowseFolder"
        Me.btnBrowseFolder.Palette.Control = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.btnBrowseFolder.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.Classic2007
        Me.btnBrowseFolder.Size = New System.Drawing.Size(24, 20)
        Me.btnBrowseFolder.TabIndex = 211
        Me.btnBrowseFolder.Text = "..."
        Me.btnBrowseFolder.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(23, 89)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(95, 16)
        Me.Label2.TabIndex = 212
        Me.Label2.Text = "Sort results by:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDestinationFolder
        '
        Me.txtDestinationFolder.Location = New System.Drawing.Point(203, 216)
        Me.txtDestinationFolder.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.txtDestinationFolder.Name = "txtDestinationFolder"
        Me.txtDestinationFolder.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.Office2007Black
        Me.txtDestinationFolder.PaletteInheritance = Nevron.UI.WinForm.Controls.PaletteInheritance.Inherit
        Me.txtDestinationFolder.Size = New System.Drawing.Size(254, 20)
        Me.txtDestinationFolder.TabIndex = 210
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(23, 261)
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
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(23, 218)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(115, 16)
        Me.Label1.TabIndex = 209
        Me.Label1.Text = "Destination folder:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDownloadAmount
        '
        Me.txtDownloadAmount.Location = New System.Drawing.Point(203, 173)
        Me.txtDownloadAmount.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtDownloadAmount.Name = "txtDownloadAmount"
        Me.txtDownloadAmount.Palette.Control = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.txtDownloadAmount.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.Office2007Black
        Me.txtDownloadAmount.PaletteInheritance = Nevron.UI.WinForm.Controls.PaletteInheritance.Inherit
        Me.txtDownloadAmount.Size = New System.Drawing.Size(38, 20)
        Me.txtDownloadAmount.TabIndex = 204
        Me.txtDownloadAmount.Text = "5"
        '
        'cboSavedFilename
        '
        Me.cboSavedFilename.Items.AddRange(New Object() {New Nevron.UI.WinForm.Controls.NListBoxItem("Rank after sorting", -1, False, 0, New System.Drawing.Size(0, 0)), New Nevron.UI.WinForm.Controls.NListBoxItem("Pin ID", -1, False, 0, New System.Drawing.Size(0, 0)), New Nevron.UI.WinForm.Controls.NListBoxItem("Pin caption", -1, False, 0, New System.Drawing.Size(0, 0))})
        Me.cboSavedFilename.ListProperties.ColumnOnLeft = False
        Me.cboSavedFilename.Location = New System.Drawing.Point(203, 259)
        Me.cboSavedFilename.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.cboSavedFilename.Name = "cboSavedFilename"
        Me.cboSavedFilename.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.Office2007Black
        Me.cboSavedFilename.PaletteInheritance = Nevron.UI.WinForm.Controls.PaletteInheritance.Inherit
        Me.cboSavedFilename.Size = New System.Drawing.Size(193, 20)
        Me.cboSavedFilename.TabIndex = 218
        Me.cboSavedFilename.Text = "NComboBox1"
        '
        'cboSortResultsBy
        '
        Me.cboSortResultsBy.Items.AddRange(New Object() {New Nevron.UI.WinForm.Controls.NListBoxItem("Likes", -1, False, 0, New System.Drawing.Size(0, 0)), New Nevron.UI.WinForm.Controls.NListBoxItem("Repins", -1, False, 0, New System.Drawing.Size(0, 0))})
        Me.cboSortResultsBy.ListProperties.ColumnOnLeft = False
        Me.cboSortResultsBy.Location = New System.Drawing.Point(203, 87)
        Me.cboSortResultsBy.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.cboSortResultsBy.Name = "cboSortResultsBy"
        Me.cboSortResultsBy.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.Office2007Black
        Me.cboSortResultsBy.PaletteInheritance = Nevron.UI.WinForm.Controls.PaletteInheritance.Inherit
        Me.cboSortResultsBy.Size = New System.Drawing.Size(141, 20)
        Me.cboSortResultsBy.TabIndex = 219
        Me.cboSortResultsBy.Text = "NComboBox2"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(23, 175)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(150, 16)
        Me.Label9.TabIndex = 206
        Me.Label9.Text = "Download only the best:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NTabPage2
        '
        Me.NTabPage2.Controls.Add(Me.txtLog)
        Me.NTabPage2.Location = New System.Drawing.Point(4, 29)
        Me.NTabPage2.Name = "NTabPage2"
        Me.NTabPage2.Size = New System.Drawing.Size(532, 488)
        Me.NTabPage2.TabIndex = 2
        Me.NTabPage2.Text = "        Log        "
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
        Me.txtLog.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.Office2007Black
        Me.txtLog.PaletteInheritance = Nevron.UI.WinForm.Controls.PaletteInheritance.Inherit
        Me.txtLog.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtLog.Size = New System.Drawing.Size(524, 481)
        Me.txtLog.TabIndex = 0
        Me.txtLog.WordWrap = False
        '
        'NTabPage3
        '
        Me.NTabPage3.Controls.Add(Me.pnlNav)
        Me.NTabPage3.Controls.Add(Me.Label7)
        Me.NTabPage3.Controls.Add(Me.webBrowser1)
        Me.NTabPage3.Controls.Add(Me.chkDisableBrowserImages)
        Me.NTabPage3.Controls.Add(Me.sBar)
        Me.NTabPage3.Location = New System.Drawing.Point(4, 29)
        Me.NTabPage3.Name = "NTabPage3"
        Me.NTabPage3.Size = New System.Drawing.Size(532, 488)
        Me.NTabPage3.TabIndex = 3
        Me.NTabPage3.Text = "     Browser     "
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
        Me.pnlNav.Location = New System.Drawing.Point(81, 193)
        Me.pnlNav.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlNav.Name = "pnlNav"
        Me.pnlNav.Size = New System.Drawing.Size(532, 44)
        Me.pnlNav.TabIndex = 203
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
        Me.btnNavRefresh.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.Classic2007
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
        Me.btnNavGo.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.Classic2007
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
        Me.btnNavForward.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.Classic2007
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
        Me.btnNavBack.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.Classic2007
        Me.btnNavBack.Size = New System.Drawing.Size(32, 32)
        Me.btnNavBack.TabIndex = 1
        Me.btnNavBack.UseVisualStyleBackColor = False
        '
        'btnNavHome
        '
        Me.btnNavHome.ButtonProperties.ImageSize = New System.Drawing.Size(42, 42)
        Me.btnNavHome.ButtonProperties.ShowFocusRect = False
        Me.btnNavHome.ButtonProperties.TooltipInfo.CaptionText = "Home"
        Me.btnNavHome.ButtonProperties.TooltipInfo.InitialDelay = 300
        Me.btnNavHome.Image = CType(resources.GetObject("btnNavHome.Image"), System.Drawing.Image)
        Me.btnNavHome.Location = New System.Drawing.Point(10, 4)
        Me.btnNavHome.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnNavHome.Name = "btnNavHome"
        Me.btnNavHome.Palette.Control = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.btnNavHome.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.Classic2007
        Me.btnNavHome.Size = New System.Drawing.Size(32, 32)
        Me.btnNavHome.TabIndex = 0
        Me.btnNavHome.UseVisualStyleBackColor = False
        '
        'txtURL
        '
        Me.txtURL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtURL.BackColor = System.Drawing.SystemColors.Window
        Me.txtURL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtURL.Location = New System.Drawing.Point(162, 9)
        Me.txtURL.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtURL.Name = "txtURL"
        Me.txtURL.Size = New System.Drawing.Size(323, 22)
        Me.txtURL.TabIndex = 3
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(7, 14)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(497, 38)
        Me.Label7.TabIndex = 224
        Me.Label7.Text = "Bridedor uses the browser below to search for and download Pinterest images." &
    " Do not interrupt the browser while it is busy."
        '
        'webBrowser1
        '
        Me.webBrowser1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.webBrowser1.Location = New System.Drawing.Point(0, 89)
        Me.webBrowser1.Name = "webBrowser1"
        Me.webBrowser1.Size = New System.Drawing.Size(532, 372)
        Me.webBrowser1.TabIndex = 204
        Me.webBrowser1.UseHttpActivityObserver = False
        '
        'chkDisableBrowserImages
        '
        Me.chkDisableBrowserImages.ButtonProperties.BorderOffset = 2
        Me.chkDisableBrowserImages.ButtonProperties.ShowFocusRect = False
        Me.chkDisableBrowserImages.ButtonProperties.WrapText = True
        Me.chkDisableBrowserImages.Location = New System.Drawing.Point(10, 55)
        Me.chkDisableBrowserImages.Name = "chkDisableBrowserImages"
        Me.chkDisableBrowserImages.Palette.Control = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.chkDisableBrowserImages.Palette.Scheme = Nevron.UI.WinForm.Controls.ColorScheme.Office2007Black
        Me.chkDisableBrowserImages.PaletteInheritance = Nevron.UI.WinForm.Controls.PaletteInheritance.Inherit
        Me.chkDisableBrowserImages.Size = New System.Drawing.Size(331, 28)
        Me.chkDisableBrowserImages.TabIndex = 223
        Me.chkDisableBrowserImages.Text = "Disable browser images (improves performance)"
        '
        'sBar
        '
        Me.sBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripProgressBar1})
        Me.sBar.Location = New System.Drawing.Point(0, 461)
        Me.sBar.Name = "sBar"
        Me.sBar.Padding = New System.Windows.Forms.Padding(1, 0, 16, 0)
        Me.sBar.ShowItemToolTips = True
        Me.sBar.Size = New System.Drawing.Size(532, 27)
        Me.sBar.TabIndex = 201
        Me.sBar.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.AutoSize = False
        Me.ToolStripStatusLabel1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(338, 22)
        Me.ToolStripStatusLabel1.Spring = True
        Me.ToolStripStatusLabel1.Text = "Loading..."
        Me.ToolStripStatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripProgressBar1.AutoSize = False
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(175, 21)
        '
        'CheckForUpdatesToolStripMenuItem
        '
        Me.CheckForUpdatesToolStripMenuItem.Name = "CheckForUpdatesToolStripMenuItem"
        Me.CheckForUpdatesToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.CheckForUpdatesToolStripMenuItem.Text = "Check for updates..."
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(540, 545)
        Me.Controls.Add(Me.NTabControl1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Bridedor"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.NTabControl1.ResumeLayout(False)
        Me.NTabPage1.ResumeLayout(False)
        Me.NTabPage1.PerformLayout()
        Me.NTabPage2.ResumeLayout(False)
        Me.NTabPage3.ResumeLayout(False)
        Me.NTabPage3.PerformLayout()
        Me.pnlNav.ResumeLayout(False)
        Me.pnlNav.PerformLayout()
        Me.sBar.ResumeLayout(False)
        Me.sBar.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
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
    Friend WithEvents cboSortResultsBy As Nevron.UI.WinForm.Controls.NComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents NTabPage2 As Nevron.UI.WinForm.Controls.NTabPage
    Friend WithEvents txtLog As Nevron.UI.WinForm.Controls.NTextBox
    Friend WithEvents NTabPage3 As Nevron.UI.WinForm.Controls.NTabPage
    Friend WithEvents webBrowser1 As Gecko.GeckoWebBrowser
    Friend WithEvents sBar As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents pnlNav As System.Windows.Forms.Panel
    Friend WithEvents btnNavRefresh As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents btnNavGo As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents btnNavForward As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents btnNavBack As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents btnNavHome As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents txtURL As System.Windows.Forms.TextBox
    Friend WithEvents txtSearch As Nevron.UI.WinForm.Controls.NTextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkDisableBrowserImages As Nevron.UI.WinForm.Controls.NCheckBox
    Friend WithEvents GenerateDebugFilesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents BuyNowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckForUpdatesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
End Namespace
