Imports System.ComponentModel

Partial Class FormMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.MainFSWatcher = New System.IO.FileSystemWatcher
        Me.FilesCreatedReview = New System.Windows.Forms.Timer(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.FilesModifiedReview = New System.Windows.Forms.Timer(Me.components)
        Me.NotifyIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.NotifyIconMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mDetails = New System.Windows.Forms.ToolStripMenuItem
        Me.mExit = New System.Windows.Forms.ToolStripMenuItem
        Me.lblLiveArea = New System.Windows.Forms.Label
        Me.LiveDocList_FSWatcher = New System.IO.FileSystemWatcher
        Me.StatisticsUpdateTimer = New System.Windows.Forms.Timer(Me.components)
        Me.lvLiveDocuments = New System.Windows.Forms.ListView
        Me.chLiveDocName = New System.Windows.Forms.ColumnHeader
        Me.chLastLocationDate = New System.Windows.Forms.ColumnHeader
        Me.chLastLocation = New System.Windows.Forms.ColumnHeader
        Me.chRelocationsCount = New System.Windows.Forms.ColumnHeader
        Me.chCopiesCount = New System.Windows.Forms.ColumnHeader
        Me.chRevisionsCount = New System.Windows.Forms.ColumnHeader
        Me.chAge = New System.Windows.Forms.ColumnHeader
        Me.chWorkingTime = New System.Windows.Forms.ColumnHeader
        Me.cmLiveDocContextualMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiOpenCurrentLocationFolder = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiFindCopiesNow = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiRevisionsOptions = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiShowLifeEvolutionGraphs = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiAssignFamily = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiRemove = New System.Windows.Forms.ToolStripMenuItem
        Me.ilLiveDocLargeIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.ilLiveDocSmallIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.tsListViewMode = New System.Windows.Forms.ToolStrip
        Me.btnHistory = New System.Windows.Forms.ToolStripSplitButton
        Me.OpenCurrentLocationFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyLiveDocLinkToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.btnCopies = New System.Windows.Forms.ToolStripSplitButton
        Me.FindCopiesNowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RemoveAllCopiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.btnRevisions = New System.Windows.Forms.ToolStripSplitButton
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.btnStatistics = New System.Windows.Forms.ToolStripSplitButton
        Me.ShowLifeEvolutionGraphsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GenerateNumericalReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TagCloudToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.sbViews = New System.Windows.Forms.ToolStripSplitButton
        Me.LargeIconsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DetailsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SmallIconsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.menuMain = New System.Windows.Forms.MenuStrip
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.tsToolsOptions = New System.Windows.Forms.ToolStripMenuItem
        Me.tsToolsDetailedLog = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.IndexToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.tsLiveAreaLeds = New System.Windows.Forms.ToolStrip
        Me.lblActivity = New System.Windows.Forms.Label
        Me.FTimerToRecoverFromACopy = New System.Windows.Forms.Timer(Me.components)
        Me.pbCreatedFiles = New System.Windows.Forms.ProgressBar
        Me.lblCreatedFiles = New System.Windows.Forms.Label
        Me.pbModifiedFiles = New System.Windows.Forms.ProgressBar
        Me.lblModifiedFiles = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.ReleaseNewsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        CType(Me.MainFSWatcher, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NotifyIconMenu.SuspendLayout()
        CType(Me.LiveDocList_FSWatcher, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmLiveDocContextualMenu.SuspendLayout()
        Me.tsListViewMode.SuspendLayout()
        Me.menuMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainFSWatcher
        '
        Me.MainFSWatcher.IncludeSubdirectories = True
        Me.MainFSWatcher.Path = "."
        Me.MainFSWatcher.SynchronizingObject = Me
        '
        'FilesCreatedReview
        '
        Me.FilesCreatedReview.Interval = 1000
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 39)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(189, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "These are the current live documents :"
        '
        'FilesModifiedReview
        '
        Me.FilesModifiedReview.Interval = 1000
        '
        'NotifyIcon
        '
        Me.NotifyIcon.ContextMenuStrip = Me.NotifyIconMenu
        Me.NotifyIcon.Icon = CType(resources.GetObject("NotifyIcon.Icon"), System.Drawing.Icon)
        Me.NotifyIcon.Text = "TrackIt! Service"
        '
        'NotifyIconMenu
        '
        Me.NotifyIconMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mDetails, Me.mExit})
        Me.NotifyIconMenu.Name = "NotifyIconMenu"
        Me.NotifyIconMenu.Size = New System.Drawing.Size(125, 48)
        '
        'mDetails
        '
        Me.mDetails.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.mDetails.Name = "mDetails"
        Me.mDetails.Size = New System.Drawing.Size(124, 22)
        Me.mDetails.Text = "&Details"
        '
        'mExit
        '
        Me.mExit.Name = "mExit"
        Me.mExit.Size = New System.Drawing.Size(124, 22)
        Me.mExit.Text = "&Exit"
        '
        'lblLiveArea
        '
        Me.lblLiveArea.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLiveArea.Location = New System.Drawing.Point(325, 39)
        Me.lblLiveArea.Name = "lblLiveArea"
        Me.lblLiveArea.Size = New System.Drawing.Size(450, 13)
        Me.lblLiveArea.TabIndex = 12
        Me.lblLiveArea.Text = "Live area:"
        Me.lblLiveArea.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LiveDocList_FSWatcher
        '
        Me.LiveDocList_FSWatcher.EnableRaisingEvents = True
        Me.LiveDocList_FSWatcher.IncludeSubdirectories = True
        Me.LiveDocList_FSWatcher.Path = "."
        Me.LiveDocList_FSWatcher.SynchronizingObject = Me
        '
        'StatisticsUpdateTimer
        '
        Me.StatisticsUpdateTimer.Interval = 1
        '
        'lvLiveDocuments
        '
        Me.lvLiveDocuments.Activation = System.Windows.Forms.ItemActivation.TwoClick
        Me.lvLiveDocuments.AllowDrop = True
        Me.lvLiveDocuments.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvLiveDocuments.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chLiveDocName, Me.chLastLocationDate, Me.chLastLocation, Me.chRelocationsCount, Me.chCopiesCount, Me.chRevisionsCount, Me.chAge, Me.chWorkingTime})
        Me.lvLiveDocuments.ContextMenuStrip = Me.cmLiveDocContextualMenu
        Me.lvLiveDocuments.FullRowSelect = True
        Me.lvLiveDocuments.HideSelection = False
        Me.lvLiveDocuments.LargeImageList = Me.ilLiveDocLargeIcons
        Me.lvLiveDocuments.Location = New System.Drawing.Point(15, 55)
        Me.lvLiveDocuments.Name = "lvLiveDocuments"
        Me.lvLiveDocuments.Size = New System.Drawing.Size(760, 276)
        Me.lvLiveDocuments.SmallImageList = Me.ilLiveDocSmallIcons
        Me.lvLiveDocuments.TabIndex = 14
        Me.lvLiveDocuments.UseCompatibleStateImageBehavior = False
        Me.lvLiveDocuments.View = System.Windows.Forms.View.Details
        '
        'chLiveDocName
        '
        Me.chLiveDocName.Text = "Live!Doc name"
        Me.chLiveDocName.Width = 216
        '
        'chLastLocationDate
        '
        Me.chLastLocationDate.Text = "Last location date"
        Me.chLastLocationDate.Width = 120
        '
        'chLastLocation
        '
        Me.chLastLocation.Text = "Located in"
        Me.chLastLocation.Width = 100
        '
        'chRelocationsCount
        '
        Me.chRelocationsCount.Text = "Relocations"
        Me.chRelocationsCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.chRelocationsCount.Width = 75
        '
        'chCopiesCount
        '
        Me.chCopiesCount.Text = "Copies"
        Me.chCopiesCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.chCopiesCount.Width = 50
        '
        'chRevisionsCount
        '
        Me.chRevisionsCount.Text = "Revisions"
        Me.chRevisionsCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.chRevisionsCount.Width = 65
        '
        'chAge
        '
        Me.chAge.Text = "Age"
        Me.chAge.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.chAge.Width = 40
        '
        'chWorkingTime
        '
        Me.chWorkingTime.Text = "Working time"
        Me.chWorkingTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.chWorkingTime.Width = 80
        '
        'cmLiveDocContextualMenu
        '
        Me.cmLiveDocContextualMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiOpenCurrentLocationFolder, Me.tsmiFindCopiesNow, Me.tsmiRevisionsOptions, Me.tsmiShowLifeEvolutionGraphs, Me.ToolStripSeparator7, Me.tsmiAssignFamily, Me.ToolStripSeparator6, Me.tsmiRemove})
        Me.cmLiveDocContextualMenu.Name = "cmLiveDocContextualMenu"
        Me.cmLiveDocContextualMenu.ShowImageMargin = False
        Me.cmLiveDocContextualMenu.Size = New System.Drawing.Size(211, 148)
        '
        'tsmiOpenCurrentLocationFolder
        '
        Me.tsmiOpenCurrentLocationFolder.Name = "tsmiOpenCurrentLocationFolder"
        Me.tsmiOpenCurrentLocationFolder.Size = New System.Drawing.Size(210, 22)
        Me.tsmiOpenCurrentLocationFolder.Text = "&Open current location folder ..."
        '
        'tsmiFindCopiesNow
        '
        Me.tsmiFindCopiesNow.Name = "tsmiFindCopiesNow"
        Me.tsmiFindCopiesNow.Size = New System.Drawing.Size(210, 22)
        Me.tsmiFindCopiesNow.Text = "&Find copies now ..."
        '
        'tsmiRevisionsOptions
        '
        Me.tsmiRevisionsOptions.Name = "tsmiRevisionsOptions"
        Me.tsmiRevisionsOptions.Size = New System.Drawing.Size(210, 22)
        Me.tsmiRevisionsOptions.Text = "Re&visions options ..."
        '
        'tsmiShowLifeEvolutionGraphs
        '
        Me.tsmiShowLifeEvolutionGraphs.Name = "tsmiShowLifeEvolutionGraphs"
        Me.tsmiShowLifeEvolutionGraphs.Size = New System.Drawing.Size(210, 22)
        Me.tsmiShowLifeEvolutionGraphs.Text = "&Show life evolution graphs ..."
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(207, 6)
        '
        'tsmiAssignFamily
        '
        Me.tsmiAssignFamily.Name = "tsmiAssignFamily"
        Me.tsmiAssignFamily.Size = New System.Drawing.Size(210, 22)
        Me.tsmiAssignFamily.Text = "&Assign family"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(207, 6)
        '
        'tsmiRemove
        '
        Me.tsmiRemove.Name = "tsmiRemove"
        Me.tsmiRemove.Size = New System.Drawing.Size(210, 22)
        Me.tsmiRemove.Text = "&Remove ..."
        '
        'ilLiveDocLargeIcons
        '
        Me.ilLiveDocLargeIcons.ImageStream = CType(resources.GetObject("ilLiveDocLargeIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilLiveDocLargeIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.ilLiveDocLargeIcons.Images.SetKeyName(0, "Icono128.gif")
        Me.ilLiveDocLargeIcons.Images.SetKeyName(1, "Icono128_Lost.gif")
        Me.ilLiveDocLargeIcons.Images.SetKeyName(2, "Icono128_InUse.gif")
        '
        'ilLiveDocSmallIcons
        '
        Me.ilLiveDocSmallIcons.ImageStream = CType(resources.GetObject("ilLiveDocSmallIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilLiveDocSmallIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.ilLiveDocSmallIcons.Images.SetKeyName(0, "Icono32.gif")
        Me.ilLiveDocSmallIcons.Images.SetKeyName(1, "Icono32_Lost.gif")
        Me.ilLiveDocSmallIcons.Images.SetKeyName(2, "Icono32_InUse.gif")
        '
        'tsListViewMode
        '
        Me.tsListViewMode.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnHistory, Me.btnCopies, Me.btnRevisions, Me.ToolStripSeparator2, Me.btnStatistics, Me.ToolStripSeparator1, Me.sbViews})
        Me.tsListViewMode.Location = New System.Drawing.Point(0, 24)
        Me.tsListViewMode.Name = "tsListViewMode"
        Me.tsListViewMode.Size = New System.Drawing.Size(787, 30)
        Me.tsListViewMode.TabIndex = 15
        Me.tsListViewMode.Text = "ToolStrip1"
        '
        'btnHistory
        '
        Me.btnHistory.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenCurrentLocationFolderToolStripMenuItem, Me.CopyLiveDocLinkToolStripMenuItem, Me.ToolStripSeparator4})
        Me.btnHistory.Image = CType(resources.GetObject("btnHistory.Image"), System.Drawing.Image)
        Me.btnHistory.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHistory.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnHistory.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnHistory.Name = "btnHistory"
        Me.btnHistory.Size = New System.Drawing.Size(81, 27)
        Me.btnHistory.Text = "&History"
        Me.btnHistory.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHistory.ToolTipText = "Shows live document locations history"
        '
        'OpenCurrentLocationFolderToolStripMenuItem
        '
        Me.OpenCurrentLocationFolderToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OpenCurrentLocationFolderToolStripMenuItem.Name = "OpenCurrentLocationFolderToolStripMenuItem"
        Me.OpenCurrentLocationFolderToolStripMenuItem.Size = New System.Drawing.Size(255, 22)
        Me.OpenCurrentLocationFolderToolStripMenuItem.Text = "&Open current location folder ..."
        '
        'CopyLiveDocLinkToolStripMenuItem
        '
        Me.CopyLiveDocLinkToolStripMenuItem.Name = "CopyLiveDocLinkToolStripMenuItem"
        Me.CopyLiveDocLinkToolStripMenuItem.Size = New System.Drawing.Size(255, 22)
        Me.CopyLiveDocLinkToolStripMenuItem.Text = "&Copy Live!Doc link ..."
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(252, 6)
        '
        'btnCopies
        '
        Me.btnCopies.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FindCopiesNowToolStripMenuItem, Me.RemoveAllCopiesToolStripMenuItem, Me.ToolStripSeparator3})
        Me.btnCopies.Image = CType(resources.GetObject("btnCopies.Image"), System.Drawing.Image)
        Me.btnCopies.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCopies.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnCopies.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCopies.Name = "btnCopies"
        Me.btnCopies.Size = New System.Drawing.Size(77, 27)
        Me.btnCopies.Text = "&Copies"
        Me.btnCopies.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCopies.ToolTipText = "Access to the registered live document copies"
        '
        'FindCopiesNowToolStripMenuItem
        '
        Me.FindCopiesNowToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FindCopiesNowToolStripMenuItem.Name = "FindCopiesNowToolStripMenuItem"
        Me.FindCopiesNowToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.FindCopiesNowToolStripMenuItem.Text = "&Find copies now ..."
        '
        'RemoveAllCopiesToolStripMenuItem
        '
        Me.RemoveAllCopiesToolStripMenuItem.Name = "RemoveAllCopiesToolStripMenuItem"
        Me.RemoveAllCopiesToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.RemoveAllCopiesToolStripMenuItem.Text = "&Remove all copies ..."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(182, 6)
        '
        'btnRevisions
        '
        Me.btnRevisions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OptionsToolStripMenuItem, Me.ToolStripSeparator5})
        Me.btnRevisions.Image = CType(resources.GetObject("btnRevisions.Image"), System.Drawing.Image)
        Me.btnRevisions.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRevisions.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnRevisions.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnRevisions.Name = "btnRevisions"
        Me.btnRevisions.Size = New System.Drawing.Size(85, 27)
        Me.btnRevisions.Text = "&Revisions"
        Me.btnRevisions.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRevisions.ToolTipText = "Access to all the live document revisions"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(137, 22)
        Me.OptionsToolStripMenuItem.Tag = "-1"
        Me.OptionsToolStripMenuItem.Text = "&Options ..."
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(134, 6)
        Me.ToolStripSeparator5.Visible = False
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 30)
        '
        'btnStatistics
        '
        Me.btnStatistics.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowLifeEvolutionGraphsToolStripMenuItem, Me.GenerateNumericalReportToolStripMenuItem, Me.TagCloudToolStripMenuItem})
        Me.btnStatistics.Image = CType(resources.GetObject("btnStatistics.Image"), System.Drawing.Image)
        Me.btnStatistics.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStatistics.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnStatistics.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnStatistics.Name = "btnStatistics"
        Me.btnStatistics.Size = New System.Drawing.Size(92, 27)
        Me.btnStatistics.Text = "&Statistics"
        Me.btnStatistics.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStatistics.ToolTipText = "Show live document statistics"
        '
        'ShowLifeEvolutionGraphsToolStripMenuItem
        '
        Me.ShowLifeEvolutionGraphsToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShowLifeEvolutionGraphsToolStripMenuItem.Name = "ShowLifeEvolutionGraphsToolStripMenuItem"
        Me.ShowLifeEvolutionGraphsToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.ShowLifeEvolutionGraphsToolStripMenuItem.Text = "&Show life evolution graphs ..."
        '
        'GenerateNumericalReportToolStripMenuItem
        '
        Me.GenerateNumericalReportToolStripMenuItem.Enabled = False
        Me.GenerateNumericalReportToolStripMenuItem.Name = "GenerateNumericalReportToolStripMenuItem"
        Me.GenerateNumericalReportToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.GenerateNumericalReportToolStripMenuItem.Text = "&Generate numerical report ..."
        Me.GenerateNumericalReportToolStripMenuItem.Visible = False
        '
        'TagCloudToolStripMenuItem
        '
        Me.TagCloudToolStripMenuItem.Name = "TagCloudToolStripMenuItem"
        Me.TagCloudToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.TagCloudToolStripMenuItem.Text = "&Tag cloud ..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 30)
        '
        'sbViews
        '
        Me.sbViews.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LargeIconsToolStripMenuItem, Me.DetailsToolStripMenuItem, Me.SmallIconsToolStripMenuItem, Me.ListToolStripMenuItem})
        Me.sbViews.Image = CType(resources.GetObject("sbViews.Image"), System.Drawing.Image)
        Me.sbViews.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.sbViews.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.sbViews.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.sbViews.Name = "sbViews"
        Me.sbViews.Size = New System.Drawing.Size(73, 27)
        Me.sbViews.Text = "&Views"
        Me.sbViews.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.sbViews.ToolTipText = "Change live documents list view mode"
        '
        'LargeIconsToolStripMenuItem
        '
        Me.LargeIconsToolStripMenuItem.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.LargeIconsToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.LargeIconsToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.LargeIconsToolStripMenuItem.Name = "LargeIconsToolStripMenuItem"
        Me.LargeIconsToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.LargeIconsToolStripMenuItem.Tag = "0"
        Me.LargeIconsToolStripMenuItem.Text = "&Large icons"
        Me.LargeIconsToolStripMenuItem.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'DetailsToolStripMenuItem
        '
        Me.DetailsToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.DetailsToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.DetailsToolStripMenuItem.Name = "DetailsToolStripMenuItem"
        Me.DetailsToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.DetailsToolStripMenuItem.Tag = "1"
        Me.DetailsToolStripMenuItem.Text = "&Details"
        Me.DetailsToolStripMenuItem.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'SmallIconsToolStripMenuItem
        '
        Me.SmallIconsToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.SmallIconsToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.SmallIconsToolStripMenuItem.Name = "SmallIconsToolStripMenuItem"
        Me.SmallIconsToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.SmallIconsToolStripMenuItem.Tag = "2"
        Me.SmallIconsToolStripMenuItem.Text = "&Small icons"
        Me.SmallIconsToolStripMenuItem.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'ListToolStripMenuItem
        '
        Me.ListToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ListToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ListToolStripMenuItem.Name = "ListToolStripMenuItem"
        Me.ListToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.ListToolStripMenuItem.Tag = "3"
        Me.ListToolStripMenuItem.Text = "L&ist"
        Me.ListToolStripMenuItem.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'menuMain
        '
        Me.menuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.menuMain.Location = New System.Drawing.Point(0, 0)
        Me.menuMain.Name = "menuMain"
        Me.menuMain.Size = New System.Drawing.Size(787, 24)
        Me.menuMain.TabIndex = 16
        Me.menuMain.Text = "MenuStrip1"
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsToolsOptions, Me.tsToolsDetailedLog})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.ToolsToolStripMenuItem.Text = "&Tools"
        '
        'tsToolsOptions
        '
        Me.tsToolsOptions.Image = My.Resources.Resources.ToolsOptions
        Me.tsToolsOptions.ImageTransparentColor = System.Drawing.Color.Lime
        Me.tsToolsOptions.Name = "tsToolsOptions"
        Me.tsToolsOptions.Size = New System.Drawing.Size(156, 22)
        Me.tsToolsOptions.Text = "&Options ..."
        '
        'tsToolsDetailedLog
        '
        Me.tsToolsDetailedLog.Image = My.Resources.Resources.ToolsDetailedLog
        Me.tsToolsDetailedLog.ImageTransparentColor = System.Drawing.Color.Lime
        Me.tsToolsDetailedLog.Name = "tsToolsDetailedLog"
        Me.tsToolsDetailedLog.Size = New System.Drawing.Size(156, 22)
        Me.tsToolsDetailedLog.Text = "&Detailed log ..."
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.IndexToolStripMenuItem, Me.ReleaseNewsToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(40, 20)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'IndexToolStripMenuItem
        '
        Me.IndexToolStripMenuItem.Image = My.Resources.Resources.HelpIndex
        Me.IndexToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.IndexToolStripMenuItem.Name = "IndexToolStripMenuItem"
        Me.IndexToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F1), System.Windows.Forms.Keys)
        Me.IndexToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.IndexToolStripMenuItem.Text = "&Index ..."
        '
        'tsLiveAreaLeds
        '
        Me.tsLiveAreaLeds.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tsLiveAreaLeds.Dock = System.Windows.Forms.DockStyle.None
        Me.tsLiveAreaLeds.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsLiveAreaLeds.Location = New System.Drawing.Point(62, 338)
        Me.tsLiveAreaLeds.Name = "tsLiveAreaLeds"
        Me.tsLiveAreaLeds.Size = New System.Drawing.Size(102, 25)
        Me.tsLiveAreaLeds.TabIndex = 17
        Me.tsLiveAreaLeds.Text = "ToolStrip1"
        '
        'lblActivity
        '
        Me.lblActivity.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblActivity.AutoSize = True
        Me.lblActivity.Location = New System.Drawing.Point(12, 342)
        Me.lblActivity.Name = "lblActivity"
        Me.lblActivity.Size = New System.Drawing.Size(47, 13)
        Me.lblActivity.TabIndex = 18
        Me.lblActivity.Text = "Activity :"
        '
        'FTimerToRecoverFromACopy
        '
        Me.FTimerToRecoverFromACopy.Interval = 5000
        '
        'pbCreatedFiles
        '
        Me.pbCreatedFiles.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbCreatedFiles.Location = New System.Drawing.Point(630, 336)
        Me.pbCreatedFiles.Name = "pbCreatedFiles"
        Me.pbCreatedFiles.Size = New System.Drawing.Size(100, 14)
        Me.pbCreatedFiles.TabIndex = 19
        '
        'lblCreatedFiles
        '
        Me.lblCreatedFiles.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCreatedFiles.AutoSize = True
        Me.lblCreatedFiles.Location = New System.Drawing.Point(736, 336)
        Me.lblCreatedFiles.Name = "lblCreatedFiles"
        Me.lblCreatedFiles.Size = New System.Drawing.Size(39, 13)
        Me.lblCreatedFiles.TabIndex = 20
        Me.lblCreatedFiles.Text = "Label2"
        '
        'pbModifiedFiles
        '
        Me.pbModifiedFiles.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbModifiedFiles.Location = New System.Drawing.Point(630, 354)
        Me.pbModifiedFiles.Name = "pbModifiedFiles"
        Me.pbModifiedFiles.Size = New System.Drawing.Size(100, 14)
        Me.pbModifiedFiles.TabIndex = 21
        '
        'lblModifiedFiles
        '
        Me.lblModifiedFiles.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblModifiedFiles.AutoSize = True
        Me.lblModifiedFiles.Location = New System.Drawing.Point(736, 355)
        Me.lblModifiedFiles.Name = "lblModifiedFiles"
        Me.lblModifiedFiles.Size = New System.Drawing.Size(39, 13)
        Me.lblModifiedFiles.TabIndex = 22
        Me.lblModifiedFiles.Text = "Label2"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(512, 336)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(112, 13)
        Me.Label2.TabIndex = 23
        Me.Label2.Text = "Created pending files :"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(509, 354)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(115, 13)
        Me.Label3.TabIndex = 24
        Me.Label3.Text = "Modified pending files :"
        '
        'ReleaseNewsToolStripMenuItem
        '
        Me.ReleaseNewsToolStripMenuItem.Name = "ReleaseNewsToolStripMenuItem"
        Me.ReleaseNewsToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.ReleaseNewsToolStripMenuItem.Text = "&Release news ..."
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(787, 372)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblModifiedFiles)
        Me.Controls.Add(Me.pbModifiedFiles)
        Me.Controls.Add(Me.lblCreatedFiles)
        Me.Controls.Add(Me.pbCreatedFiles)
        Me.Controls.Add(Me.lblActivity)
        Me.Controls.Add(Me.tsLiveAreaLeds)
        Me.Controls.Add(Me.tsListViewMode)
        Me.Controls.Add(Me.menuMain)
        Me.Controls.Add(Me.lvLiveDocuments)
        Me.Controls.Add(Me.lblLiveArea)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.menuMain
        Me.Name = "FormMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        CType(Me.MainFSWatcher, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NotifyIconMenu.ResumeLayout(False)
        CType(Me.LiveDocList_FSWatcher, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmLiveDocContextualMenu.ResumeLayout(False)
        Me.tsListViewMode.ResumeLayout(False)
        Me.tsListViewMode.PerformLayout()
        Me.menuMain.ResumeLayout(False)
        Me.menuMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
