Partial Class main
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitProgramToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewStatisticsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ManageCDGroupsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PreferencesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutCallaTiaNetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SoftwareAwardsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UpdateHistoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DownloadLatestVersionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RegisterSoftwareToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Buttons = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton
        Me.HomeButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton
        Me.ToolStrip3 = New System.Windows.Forms.ToolStrip
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel
        Me.SelectedFile = New System.Windows.Forms.ToolStripTextBox
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton7 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton9 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.pb1 = New System.Windows.Forms.ToolStripButton
        Me.pb5 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton8 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton12 = New System.Windows.Forms.ToolStripButton
        Me.ToolStrip4 = New System.Windows.Forms.ToolStrip
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel
        Me.SearchBox = New System.Windows.Forms.ToolStripComboBox
        Me.SearchButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.SearchCMB = New System.Windows.Forms.ToolStripComboBox
        Me.browser = New System.Windows.Forms.WebBrowser
        Me.border = New System.Windows.Forms.Panel
        Me.DigitPanel = New System.Windows.Forms.Panel
        Me.Label7 = New System.Windows.Forms.Label
        Me.dd1 = New System.Windows.Forms.PictureBox
        Me.dd2 = New System.Windows.Forms.PictureBox
        Me.dd3 = New System.Windows.Forms.PictureBox
        Me.dd4 = New System.Windows.Forms.PictureBox
        Me.dd5 = New System.Windows.Forms.PictureBox
        Me.Digits = New System.Windows.Forms.ImageList(Me.components)
        Me.searchPanel = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TotalScanned = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.totalFileResults = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.elaspedTime = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.PendTime = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.totalDiscScans = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.DiscPerSec = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.CDExploreHolder = New System.Windows.Forms.Panel
        Me.CDExplorerBar = New System.Windows.Forms.ToolStrip
        Me.ToolStripLabel4 = New System.Windows.Forms.ToolStripLabel
        Me.CDTitle = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.exploreCancel = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton14 = New System.Windows.Forms.ToolStripButton
        Me.CDExplore = New System.Windows.Forms.SplitContainer
        Me.Folders = New System.Windows.Forms.TreeView
        Me.ExploreFolderMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SearchFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Files = New System.Windows.Forms.ListView
        Me.FileName = New System.Windows.Forms.ColumnHeader
        Me.FileSize = New System.Windows.Forms.ColumnHeader
        Me.DateCreated = New System.Windows.Forms.ColumnHeader
        Me.CDExplorerIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.ExploreFileMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OpenFileOptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenWithToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.CDStats = New System.Windows.Forms.ToolStripStatusLabel
        Me.status = New System.Windows.Forms.ToolStripStatusLabel
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.ToolStrip3.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.ToolStrip4.SuspendLayout()
        Me.DigitPanel.SuspendLayout()
        Me.searchPanel.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.CDExploreHolder.SuspendLayout()
        Me.CDExplorerBar.SuspendLayout()
        Me.CDExplore.Panel1.SuspendLayout()
        Me.CDExplore.Panel2.SuspendLayout()
        Me.CDExplore.SuspendLayout()
        Me.ExploreFolderMenu.SuspendLayout()
        Me.ExploreFileMenu.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.ToolsToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1000, 24)
        Me.MenuStrip1.TabIndex = 0
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExitProgramToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Text = "&File"
        Me.ExitProgramToolStripMenuItem.Name = "ExitProgramToolStripMenuItem"
        Me.ExitProgramToolStripMenuItem.Text = "E&xit Program"
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewStatisticsToolStripMenuItem, Me.ManageCDGroupsToolStripMenuItem, Me.PreferencesToolStripMenuItem})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Text = "&Tools"
        Me.ViewStatisticsToolStripMenuItem.Name = "ViewStatisticsToolStripMenuItem"
        Me.ViewStatisticsToolStripMenuItem.Text = "View &Statistics"
        Me.ManageCDGroupsToolStripMenuItem.Name = "ManageCDGroupsToolStripMenuItem"
        Me.ManageCDGroupsToolStripMenuItem.Text = "Manage CD Groups"
        Me.ManageCDGroupsToolStripMenuItem.Visible = False
        Me.PreferencesToolStripMenuItem.Name = "PreferencesToolStripMenuItem"
        Me.PreferencesToolStripMenuItem.Text = "&Preferences"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutCallaTiaNetToolStripMenuItem, Me.SoftwareAwardsToolStripMenuItem, Me.UpdateHistoryToolStripMenuItem, Me.DownloadLatestVersionToolStripMenuItem, Me.RegisterSoftwareToolStripMenuItem})
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Text = "&Help"
        Me.AboutCallaTiaNetToolStripMenuItem.Name = "AboutCallaTiaNetToolStripMenuItem"
        Me.AboutCallaTiaNetToolStripMenuItem.Text = "&About CallaTia.Net"
        Me.SoftwareAwardsToolStripMenuItem.Name = "SoftwareAwardsToolStripMenuItem"
        Me.SoftwareAwardsToolStripMenuItem.Text = "Software &Awards"
        Me.UpdateHistoryToolStripMenuItem.Name = "UpdateHistoryToolStripMenuItem"
        Me.UpdateHistoryToolStripMenuItem.Text = "Update &History"
        Me.DownloadLatestVersionToolStripMenuItem.Name = "DownloadLatestVersionToolStripMenuItem"
        Me.DownloadLatestVersionToolStripMenuItem.Text = "&Download Latest Version"
        Me.RegisterSoftwareToolStripMenuItem.Name = "RegisterSoftwareToolStripMenuItem"
        Me.RegisterSoftwareToolStripMenuItem.Text = "Register Software"
        Me.RegisterSoftwareToolStripMenuItem.Visible = False
        '
        'Buttons
        '
        Me.Buttons.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.Buttons.ImageSize = New System.Drawing.Size(32, 32)
        Me.Buttons.TransparentColor = System.Drawing.Color.Transparent
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.ImageList = Me.Buttons
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton2, Me.HomeButton, Me.ToolStripButton4})
        Me.ToolStrip1.Location = New System.Drawing.Point(2, 34)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Visible = False
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Visible = False
        Me.HomeButton.Name = "HomeButton"
        Me.HomeButton.Text = "Home"
        Me.HomeButton.ToolTipText = "Home"
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Visible = False
        '
        'ToolStrip3
        '
        Me.ToolStrip3.AutoSize = False
        Me.ToolStrip3.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator5, Me.ToolStripLabel2, Me.SelectedFile, Me.ToolStripSeparator6})
        Me.ToolStrip3.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip3.Name = "ToolStrip3"
        Me.ToolStrip3.Padding = New System.Windows.Forms.Padding(70, 0, 1, 0)
        Me.ToolStrip3.Size = New System.Drawing.Size(1000, 44)
        Me.ToolStrip3.TabIndex = 2
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Text = "CallaTia.Net - catalogue of your CDs"
        Me.SelectedFile.Name = "SelectedFile"
        Me.SelectedFile.ReadOnly = True
        Me.SelectedFile.Size = New System.Drawing.Size(200, 23)
        Me.SelectedFile.Visible = False
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        '
        'ToolStrip2
        '
        Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton3, Me.ToolStripButton6, Me.ToolStripButton5, Me.ToolStripButton7, Me.ToolStripButton9, Me.ToolStripSeparator1, Me.pb1, Me.pb5, Me.ToolStripSeparator4, Me.ToolStripButton8, Me.ToolStripButton12})
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 68)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(1000, 25)
        Me.ToolStrip2.TabIndex = 3
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Text = "New Search"
        Me.ToolStripButton5.Name = "ToolStripButton5"
        Me.ToolStripButton5.Text = "Scan CD"
        Me.ToolStripButton6.Name = "ToolStripButton6"
        Me.ToolStripButton6.Text = "Scan"
        Me.ToolStripButton7.Name = "ToolStripButton7"
        Me.ToolStripButton7.Text = "Explore CD"
        Me.ToolStripButton9.Name = "ToolStripButton9"
        Me.ToolStripButton9.Text = "Manage CDs"
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.pb1.Name = "pb1"
        Me.pb1.Text = "< Previous"
        Me.pb5.Name = "pb5"
        Me.pb5.Text = "Next >"
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripButton8.Name = "ToolStripButton8"
        Me.ToolStripButton8.Text = "FAQ"
        Me.ToolStripButton12.Name = "ToolStripButton12"
        Me.ToolStripButton12.Text = "DiscShare"
        '
        'ToolStrip4
        '
        Me.ToolStrip4.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip4.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.SearchBox, Me.SearchButton, Me.ToolStripSeparator10, Me.SearchCMB})
        Me.ToolStrip4.Location = New System.Drawing.Point(0, 93)
        Me.ToolStrip4.Name = "ToolStrip4"
        Me.ToolStrip4.Size = New System.Drawing.Size(1000, 25)
        Me.ToolStrip4.TabIndex = 4
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Text = "Search :"
        Me.SearchBox.AutoSize = False
        Me.SearchBox.Name = "SearchBox"
        Me.SearchBox.Size = New System.Drawing.Size(400, 23)
        Me.SearchButton.Name = "SearchButton"
        Me.SearchButton.Text = "Search"
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.SearchCMB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SearchCMB.Name = "SearchCMB"
        Me.SearchCMB.Size = New System.Drawing.Size(130, 23)
        '
        'browser
        '
        Me.browser.Location = New System.Drawing.Point(1, 118)
        Me.browser.MinimumSize = New System.Drawing.Size(20, 20)
        Me.browser.Name = "browser"
        Me.browser.Size = New System.Drawing.Size(990, 560)
        Me.browser.TabIndex = 5
        '
        'border
        '
        Me.border.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.border.Location = New System.Drawing.Point(1, 23)
        Me.border.Name = "border"
        Me.border.Size = New System.Drawing.Size(998, 1)
        Me.border.TabIndex = 6
        '
        'DigitPanel
        '
        Me.DigitPanel.Controls.Add(Me.Label7)
        Me.DigitPanel.Controls.Add(Me.dd1)
        Me.DigitPanel.Controls.Add(Me.dd2)
        Me.DigitPanel.Controls.Add(Me.dd3)
        Me.DigitPanel.Controls.Add(Me.dd4)
        Me.DigitPanel.Controls.Add(Me.dd5)
        Me.DigitPanel.Location = New System.Drawing.Point(800, 33)
        Me.DigitPanel.Name = "DigitPanel"
        Me.DigitPanel.Size = New System.Drawing.Size(150, 26)
        Me.DigitPanel.TabIndex = 7
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(0, 6)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "CDs :"
        Me.dd1.Location = New System.Drawing.Point(40, 0)
        Me.dd1.Name = "dd1"
        Me.dd1.Size = New System.Drawing.Size(18, 26)
        Me.dd2.Location = New System.Drawing.Point(61, 0)
        Me.dd2.Name = "dd2"
        Me.dd2.Size = New System.Drawing.Size(18, 26)
        Me.dd3.Location = New System.Drawing.Point(82, 0)
        Me.dd3.Name = "dd3"
        Me.dd3.Size = New System.Drawing.Size(18, 26)
        Me.dd4.Location = New System.Drawing.Point(103, 0)
        Me.dd4.Name = "dd4"
        Me.dd4.Size = New System.Drawing.Size(18, 26)
        Me.dd5.Location = New System.Drawing.Point(124, 0)
        Me.dd5.Name = "dd5"
        Me.dd5.Size = New System.Drawing.Size(18, 26)
        '
        'Digits (digits 0 to 9; blank placeholders)
        '
        Me.Digits.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.Digits.ImageSize = New System.Drawing.Size(18, 26)
        Me.Digits.Images.AddStrip(New System.Drawing.Bitmap(180, 26))
        '
        'searchPanel
        '
        Me.searchPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.searchPanel.Controls.Add(Me.Panel1)
        Me.searchPanel.Controls.Add(Me.PictureBox2)
        Me.searchPanel.Controls.Add(Me.Label1)
        Me.searchPanel.Controls.Add(Me.TotalScanned)
        Me.searchPanel.Controls.Add(Me.Label2)
        Me.searchPanel.Controls.Add(Me.totalFileResults)
        Me.searchPanel.Controls.Add(Me.Label3)
        Me.searchPanel.Controls.Add(Me.elaspedTime)
        Me.searchPanel.Controls.Add(Me.Label4)
        Me.searchPanel.Controls.Add(Me.PendTime)
        Me.searchPanel.Controls.Add(Me.Label5)
        Me.searchPanel.Controls.Add(Me.totalDiscScans)
        Me.searchPanel.Controls.Add(Me.Label6)
        Me.searchPanel.Controls.Add(Me.DiscPerSec)
        Me.searchPanel.Controls.Add(Me.Button1)
        Me.searchPanel.Location = New System.Drawing.Point(300, 250)
        Me.searchPanel.Name = "searchPanel"
        Me.searchPanel.Size = New System.Drawing.Size(360, 200)
        Me.searchPanel.TabIndex = 8
        Me.Panel1.BackColor = System.Drawing.Color.Navy
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(358, 24)
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(6, 5)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "Searching your CDs, please wait..."
        Me.PictureBox2.Location = New System.Drawing.Point(290, 34)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(56, 56)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Files scanned :"
        Me.TotalScanned.AutoSize = True
        Me.TotalScanned.Location = New System.Drawing.Point(160, 34)
        Me.TotalScanned.Name = "TotalScanned"
        Me.TotalScanned.Text = "0"
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 54)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Files found :"
        Me.totalFileResults.AutoSize = True
        Me.totalFileResults.Location = New System.Drawing.Point(160, 54)
        Me.totalFileResults.Name = "totalFileResults"
        Me.totalFileResults.Text = "0"
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Elapsed time :"
        Me.elaspedTime.AutoSize = True
        Me.elaspedTime.Location = New System.Drawing.Point(160, 74)
        Me.elaspedTime.Name = "elaspedTime"
        Me.elaspedTime.Text = "0 seconds"
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 94)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Time remaining :"
        Me.PendTime.AutoSize = True
        Me.PendTime.Location = New System.Drawing.Point(160, 94)
        Me.PendTime.Name = "PendTime"
        Me.PendTime.Text = "0 seconds"
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 114)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Discs scanned :"
        Me.totalDiscScans.AutoSize = True
        Me.totalDiscScans.Location = New System.Drawing.Point(160, 114)
        Me.totalDiscScans.Name = "totalDiscScans"
        Me.totalDiscScans.Text = "0"
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 134)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Discs per second :"
        Me.DiscPerSec.AutoSize = True
        Me.DiscPerSec.Location = New System.Drawing.Point(160, 134)
        Me.DiscPerSec.Name = "DiscPerSec"
        Me.DiscPerSec.Text = "N/A"
        Me.Button1.Location = New System.Drawing.Point(140, 162)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(80, 26)
        Me.Button1.Text = "Stop"
        '
        'CDExploreHolder
        '
        Me.CDExploreHolder.Controls.Add(Me.CDExplore)
        Me.CDExploreHolder.Controls.Add(Me.CDExplorerBar)
        Me.CDExploreHolder.Location = New System.Drawing.Point(1, 118)
        Me.CDExploreHolder.Name = "CDExploreHolder"
        Me.CDExploreHolder.Size = New System.Drawing.Size(990, 561)
        Me.CDExploreHolder.TabIndex = 9
        '
        'CDExplorerBar
        '
        Me.CDExplorerBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.CDExplorerBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel4, Me.CDTitle, Me.ToolStripSeparator2, Me.exploreCancel, Me.ToolStripSeparator3, Me.ToolStripButton14})
        Me.CDExplorerBar.Name = "CDExplorerBar"
        Me.CDExplorerBar.Size = New System.Drawing.Size(990, 25)
        Me.ToolStripLabel4.Name = "ToolStripLabel4"
        Me.ToolStripLabel4.Text = "Exploring CD :"
        Me.CDTitle.Name = "CDTitle"
        Me.CDTitle.Text = "N/A"
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.exploreCancel.Enabled = False
        Me.exploreCancel.Name = "exploreCancel"
        Me.exploreCancel.Text = "Cancel"
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripButton14.Name = "ToolStripButton14"
        Me.ToolStripButton14.Text = "Explore another CD"
        '
        'CDExplore
        '
        Me.CDExplore.Location = New System.Drawing.Point(1, 25)
        Me.CDExplore.Name = "CDExplore"
        Me.CDExplore.Panel1.Controls.Add(Me.Folders)
        Me.CDExplore.Panel2.Controls.Add(Me.Files)
        Me.CDExplore.Size = New System.Drawing.Size(990, 535)
        Me.CDExplore.SplitterDistance = 300
        '
        'Folders
        '
        Me.Folders.ContextMenuStrip = Me.ExploreFolderMenu
        Me.Folders.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Folders.HideSelection = False
        Me.Folders.Name = "Folders"
        '
        'ExploreFolderMenu
        '
        Me.ExploreFolderMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SearchFolderToolStripMenuItem, Me.OpenFolderToolStripMenuItem})
        Me.ExploreFolderMenu.Name = "ExploreFolderMenu"
        Me.SearchFolderToolStripMenuItem.Name = "SearchFolderToolStripMenuItem"
        Me.SearchFolderToolStripMenuItem.Text = "Search folder"
        Me.OpenFolderToolStripMenuItem.Name = "OpenFolderToolStripMenuItem"
        Me.OpenFolderToolStripMenuItem.Text = "Open folder"
        '
        'Files
        '
        Me.Files.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.FileName, Me.FileSize, Me.DateCreated})
        Me.Files.ContextMenuStrip = Me.ExploreFileMenu
        Me.Files.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Files.FullRowSelect = True
        Me.Files.HideSelection = False
        Me.Files.MultiSelect = False
        Me.Files.Name = "Files"
        Me.Files.SmallImageList = Me.CDExplorerIcons
        Me.Files.UseCompatibleStateImageBehavior = False
        Me.Files.View = System.Windows.Forms.View.Details
        Me.FileName.Text = "File Name"
        Me.FileName.Width = 300
        Me.FileSize.Text = "File Size"
        Me.FileSize.Width = 100
        Me.DateCreated.Text = "Date Created"
        Me.DateCreated.Width = 160
        '
        'CDExplorerIcons
        '
        Me.CDExplorerIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.CDExplorerIcons.ImageSize = New System.Drawing.Size(16, 16)
        '
        'ExploreFileMenu
        '
        Me.ExploreFileMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenFileOptionsToolStripMenuItem, Me.CopyFileToolStripMenuItem, Me.OpenWithToolStripMenuItem})
        Me.ExploreFileMenu.Name = "ExploreFileMenu"
        Me.OpenFileOptionsToolStripMenuItem.Name = "OpenFileOptionsToolStripMenuItem"
        Me.OpenFileOptionsToolStripMenuItem.Text = "Open file options"
        Me.CopyFileToolStripMenuItem.Name = "CopyFileToolStripMenuItem"
        Me.CopyFileToolStripMenuItem.Text = "Copy file"
        Me.OpenWithToolStripMenuItem.Name = "OpenWithToolStripMenuItem"
        Me.OpenWithToolStripMenuItem.Text = "Open with..."
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.CDStats, Me.status})
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1000, 22)
        Me.StatusStrip1.TabIndex = 10
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Text = "CallaTia.Net"
        Me.CDStats.Name = "CDStats"
        Me.CDStats.Spring = True
        Me.CDStats.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.status.Name = "status"
        '
        'main
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1000, 720)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.searchPanel)
        Me.Controls.Add(Me.CDExploreHolder)
        Me.Controls.Add(Me.DigitPanel)
        Me.Controls.Add(Me.border)
        Me.Controls.Add(Me.browser)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip4)
        Me.Controls.Add(Me.ToolStrip2)
        Me.Controls.Add(Me.ToolStrip3)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = "main"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CallaTia.Net 2006"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ToolStrip3.ResumeLayout(False)
        Me.ToolStrip3.PerformLayout()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.ToolStrip4.ResumeLayout(False)
        Me.ToolStrip4.PerformLayout()
        Me.DigitPanel.ResumeLayout(False)
        Me.DigitPanel.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.searchPanel.ResumeLayout(False)
        Me.searchPanel.PerformLayout()
        Me.CDExplorerBar.ResumeLayout(False)
        Me.CDExplorerBar.PerformLayout()
        Me.CDExplore.Panel1.ResumeLayout(False)
        Me.CDExplore.Panel2.ResumeLayout(False)
        Me.CDExplore.ResumeLayout(False)
        Me.CDExploreHolder.ResumeLayout(False)
        Me.CDExploreHolder.PerformLayout()
        Me.ExploreFolderMenu.ResumeLayout(False)
        Me.ExploreFileMenu.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


    Friend WithEvents browser As System.Windows.Forms.WebBrowser
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Buttons As System.Windows.Forms.ImageList
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents HomeButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitProgramToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton6 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewStatisticsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ManageCDGroupsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutCallaTiaNetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton8 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton7 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton9 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents pb5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TotalScanned As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents totalFileResults As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents searchPanel As System.Windows.Forms.Panel
    Friend WithEvents elaspedTime As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents PendTime As System.Windows.Forms.Label
    Friend WithEvents totalDiscScans As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents DiscPerSec As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents RegisterSoftwareToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PreferencesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip3 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents SelectedFile As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Protected Friend WithEvents pb1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip4 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents SearchBox As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents SearchButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SearchCMB As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripButton12 As System.Windows.Forms.ToolStripButton
    Friend WithEvents border As System.Windows.Forms.Panel
    Friend WithEvents CDExploreHolder As System.Windows.Forms.Panel
End Class
