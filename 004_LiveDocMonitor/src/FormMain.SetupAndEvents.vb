' Runs the form's startup sequence and routes the user's actions and file-system events to the
' list, the watchers and the secondary forms. On load, DoStartLiveDocMonitor checks the trial
' status, loads the configuration and then the live document list, and stops the application if
' either load fails. It then starts the statistics timer, redraws the list, empties the
' pending-file queues and starts the watcher on the first live area. Both the live area watcher
' and the list-file watcher raise their events on the form's thread, so the handlers can touch
' controls directly. The shared state (Configuration, LiveDocList, FamilyList and the two
' pending-file lists) must be loaded before any menu or timer handler runs, and handlers save the
' list after changing it.
Imports IniFileLib
Imports CommonUtils
Imports LiveDocList
Imports System.ComponentModel

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

#Region "Delegates"
    ''' <summary>
    ''' Handler signatures for activity and file events: most take one path (or the live area), and
    ''' the rename handler takes both the old and the new full path.
    ''' </summary>
    Public Delegate Sub OnActivityDelegate(ByVal LiveArea As String)
    Public Delegate Sub OnCreatedDelegate(ByVal FullPath As String)
    Public Delegate Sub OnChangedDelegate(ByVal FullPath As String)
    Public Delegate Sub OnRenamedDelegate(ByVal OldFullPath As String, ByVal FullPath As String)
    Public Delegate Sub OnDeletedDelegate(ByVal FullPath As String)
#End Region
#Region "Declarations"
    ''' <summary>
    ''' Members are numbered 0 to 3 in declaration order, so an Integer carrying a view mode maps to
    ''' them by that order.
    ''' </summary>
    Private Enum TLiveDocListViewMode
        vmLargeIcons
        vmDetails
        vmSmallIcons
        vmList
    End Enum

#End Region
#Region "Live document launching"
    ''' <summary>
    ''' Tries each path in turn and keeps going after a failure, counting only the files whose
    ''' result is teOk; the list is saved once at the end, and only when at least one file
    ''' succeeded.
    ''' </summary>
    Private Sub DoSendFilesToLife(ByVal FilePathsList As String())
        Dim LiveDocsSent As Integer = 0
        For Each FilePath As String In FilePathsList
            ' The same timestamp source, revisions folder, user folder and family setting are used
            ' for every file in the batch, so one drop gives consistent entries.
            Select Case LiveDocList.SendThisFileToLife(FilePath, Now, True, Configuration.RevisionsFolder,
                                                       Configuration.MyLiveDocsFolder, Configuration.AutoAssignFamily)
                Case TLiveDocResult.teLiveDocAlreadyExists
                    MsgBox(FilePath & " is yet a live! document so it will not be considered again.",
                           MsgBoxStyle.Information, "Live!Doc Monitor")
                    Continue For
                Case TLiveDocResult.teLiveDocCanNotBeHashed
                    MsgBox(FilePath & " seems to be currently in use so it can not be sent to life." & vbNewLine &
                            "Please close the application that is using it and try again.",
                            MsgBoxStyle.Exclamation, "Live!Doc Monitor")
                    Continue For
                Case TLiveDocResult.teOk
                    'Ok, no error
                Case Else
                    Continue For
            End Select
            LiveDocsSent += 1
            FormLog.DoRegisterLog(FilePath & " document has been sent to life.")
        Next
        If LiveDocsSent > 0 Then
            ' Example: three files dropped, one already live, gives two sent; 2 differs from 3, so
            ' the "rest" message is shown rather than the "all" one.
            If LiveDocsSent = FilePathsList.Length Then
                MsgBox("All the documents have been sent to life!", MsgBoxStyle.Information, "Live!Doc Monitor")
            Else
                MsgBox("The rest of the documents have been sent to life!", MsgBoxStyle.Information, "Live!Doc Monitor")
            End If
            DoSaveLiveDocList()
        Else
            MsgBox("Any document could be sent to life!", MsgBoxStyle.Exclamation, "Live!Doc Monitor")
        End If
    End Sub
#End Region
#Region "Frames"
    ''' <summary>
    ''' Each detail form is shown only when its Setup accepts the document at that index; the index
    ''' must be valid for LiveDocList.Items, and an out-of-range value throws.
    ''' </summary>
    Private Sub DoShowLiveDocCopies(ByVal LiveDocIndex As Integer)
        If FormCopies.Setup(LiveDocList.Items(LiveDocIndex)) Then
            FormCopies.Execute()
        End If
    End Sub
    Private Sub DoShowLiveDocHistory(ByVal LiveDocIndex As Integer)
        If FormHistory.Setup(LiveDocList.Items(LiveDocIndex)) Then
            FormHistory.Execute()
        End If
    End Sub
    Private Sub DoShowLiveDocRevisions(ByVal LiveDocIndex As Integer)
        If FormRevisions.Setup(LiveDocList.Items(LiveDocIndex)) Then
            FormRevisions.Execute()
        End If
    End Sub
    Private Sub DoShowLog()
        FormLog.Execute()
    End Sub
    ''' <summary>
    ''' The dialog fills ChosenFilePathsList with folders to drop; each one is treated as a folder
    ''' by DoCleanUpPendingFiles, and an empty extension list means no extension test.
    ''' </summary>
    Private Sub DoShowPendingFiles(ByVal CaptionPrefix As String, ByVal aPendingFilePathsList As List(Of String))
        Dim PendingFileForm As New FormPendingFilesList
        Dim ChosenFilePathsList As List(Of String) = New List(Of String)
        PendingFileForm.Execute(CaptionPrefix, aPendingFilePathsList, ChosenFilePathsList)
        ' The pending files under the folders to ignore are dropped and the counters redrawn.
        If ChosenFilePathsList IsNot Nothing Then
            For Each FolderToIgnore As String In ChosenFilePathsList
                DoCleanUpPendingFiles(aPendingFilePathsList, FolderToIgnore, "")
            Next
            ' Both counters are redrawn from the shared lists, because the list passed in is one
            ' of those two lists and was changed in place.
            DoSetPendingFiles(FilesInCreation.Count, FilesInModification.Count)
        End If
    End Sub
    ''' <summary>
    ''' Hiding only hides the window; the tray icon is made visible on both paths, so the user can
    ''' always bring the window back from there.
    ''' </summary>
    Private Sub DoShowMainForm(ByVal ShowForm As Boolean)
        Me.Visible = ShowForm
        If ShowForm Then
            ' Restoring the state first brings back a window the user had minimised before it was
            ' hidden.
            WindowState = FormWindowState.Normal
            Me.BringToFront()
        End If
        NotifyIcon.Visible = True
    End Sub
#End Region
#Region "Activity management"
    ''' <summary>
    ''' Rebuilds the LED strip from scratch, clearing both the toolstrip items and the LiveAreaLeds
    ''' list so they stay in step.
    ''' </summary>
    Private Sub DoCreateLiveAreaLeds(ByVal aLiveAreaList As List(Of String))
        tsLiveAreaLeds.Items.Clear()
        LiveAreaLeds.Clear()
        ' The last constructor argument is True for every area but the last: with three areas, the
        ' counter gives 1<3, 2<3 and then 3<3, which is False.
        Dim SeparatorVisible As Integer = 1
        For Each aLiveArea As String In aLiveAreaList
            Dim Led As TActivityLed = New TActivityLed(tsLiveAreaLeds, aLiveArea, Color.LawnGreen, 100, SeparatorVisible < aLiveAreaList.Count)
            LiveAreaLeds.Add(Led)
            SeparatorVisible += 1
        Next
    End Sub
    ''' <summary>
    ''' Applies a fixed watch profile: every file in the area and its subfolders, reporting names,
    ''' sizes and write times, with events raised on the parent form's thread.
    ''' </summary>
    Private Sub SetupFSWatcher(ByRef aFSWatcher As System.IO.FileSystemWatcher, ByVal LiveArea As String, ByVal aParentForm As Form,
                               ByVal OnChanged_Handler As System.IO.FileSystemEventHandler, ByVal OnRenamed_Handler As System.IO.RenamedEventHandler,
                               ByVal OnCreated_Handler As System.IO.FileSystemEventHandler, ByVal OnDeleted_Handler As System.IO.FileSystemEventHandler)
        aFSWatcher.Path = LiveArea
        aFSWatcher.Filter = "*.*"
        aFSWatcher.IncludeSubdirectories = True
        aFSWatcher.NotifyFilter = System.IO.NotifyFilters.FileName Or System.IO.NotifyFilters.DirectoryName Or
                                  System.IO.NotifyFilters.Size Or System.IO.NotifyFilters.LastWrite
        ' 65536 bytes is well above the default buffer, so bursts of changes in a large tree are
        ' less likely to overflow the watcher's queue.
        aFSWatcher.InternalBufferSize = 65536
        aFSWatcher.SynchronizingObject = aParentForm
        ' Removed first, so neither the Handles clauses nor an earlier setup leave a second
        ' subscription and every event is handled once.
        RemoveHandler aFSWatcher.Changed, OnChanged_Handler
        RemoveHandler aFSWatcher.Renamed, OnRenamed_Handler
        RemoveHandler aFSWatcher.Created, OnCreated_Handler
        RemoveHandler aFSWatcher.Deleted, OnDeleted_Handler
        AddHandler aFSWatcher.Changed, OnChanged_Handler
        AddHandler aFSWatcher.Renamed, OnRenamed_Handler
        AddHandler aFSWatcher.Created, OnCreated_Handler
        AddHandler aFSWatcher.Deleted, OnDeleted_Handler
    End Sub
    ''' <summary>
    ''' Only the one area given is watched, and the LED strip is rebuilt to hold just that area.
    ''' </summary>
    Private Function DoStartSingleLiveAreaMonitor(ByVal aLiveArea As String) As Boolean
        Dim LiveAreaList As List(Of String) = New List(Of String)
        LiveAreaList.Add(aLiveArea)
        DoCreateLiveAreaLeds(LiveAreaList)
        ' A live area that is missing or unreachable makes the watcher refuse its path, and the
        ' result is False.
        Try
            SetupFSWatcher(MainFSWatcher, aLiveArea, Me, AddressOf MainFSWatcher_Changed, AddressOf MainFSWatcher_Renamed, AddressOf MainFSWatcher_Created, AddressOf MainFSWatcher_Deleted)
            MainFSWatcher.EnableRaisingEvents = True
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region
#Region "Setup"
    ''' <summary>
    ''' The caption carries the version, a trial note when MaxLiveDocs is zero or more (for 10 it
    ''' reads "limited to 10 live documents") and the comma-separated live areas; a negative
    ''' MaxLiveDocs adds no trial note.
    ''' </summary>
    Private Sub DoSetMainFormCaption(ByVal aConfiguration As TConfiguration)
        Me.Text = "Live!Doc Monitor v" + FileUtils.GetApplicationVersion
        If aConfiguration.MaxLiveDocs >= 0 Then
            Me.Text += " (Trial version limited to " + aConfiguration.MaxLiveDocs.ToString + " live documents)"
        End If
        Me.Text += " [" + GetElementsSeparatedByCommas(aConfiguration.LiveAreaList) + "]"
    End Sub
    ''' <summary>
    ''' Only the first live area is monitored, even when the configuration lists several; the user
    ''' is warned both when that area cannot be watched and when none is defined.
    ''' </summary>
    Private Sub DoSetLiveArea(ByVal aConfiguration As TConfiguration)
        If aConfiguration.LiveAreaList.Count > 0 Then
            If Not DoStartSingleLiveAreaMonitor(aConfiguration.LiveAreaList(0)) Then
                MsgBox("Live area monitor in " + aConfiguration.LiveAreaList(0) + " could not be started so document changes will not be followed." + vbNewLine +
                       "Please check whether the live area is correctly defined and accesible from this computer.",
                       MsgBoxStyle.Exclamation, "Live!Doc Monitor")
            End If
        Else
            MsgBox("No live areas were defined for Live!Doc Monitor so document changes will not be followed." + vbNewLine +
                   "Please check the configuration file at " + aConfiguration.DefaultConfigurationFile + ".",
                   MsgBoxStyle.Exclamation, "Live!Doc Monitor")
        End If
    End Sub

    ''' <summary>
    ''' Each failed stage stops every later stage and calls Application.Exit, but the window is
    ''' hidden at the end on every path, so the form starts in the tray rather than on screen.
    ''' </summary>
    Private Sub DoStartLiveDocMonitor()
        Dim Success As Boolean
        Dim LiveDocsCouldBeLimited As Boolean
        If DoReportTrialStatus(Configuration.MaxLiveDocs) Then
            NotifyIcon.Text = "Live!Doc Monitor"
            'Configuration
            If Configuration.LoadFromFile(Configuration.DefaultConfigurationFile) Then
                DoSetMainFormCaption(Configuration)
                DoRecoverGUIAppearance(Configuration.GUIAppearance)
                If Configuration.DetailedLog Then
                    DetailedLog = New TDetailedLog(DETAILEDLOGFILENAME)
                    Success = DetailedLog.Initialize
                    If Not Success Then
                        MsgBox("The log file could not be created at " + DETAILEDLOGFILENAME + "." + vbNewLine +
                               "The detailed log will not be recorded.", MsgBoxStyle.Exclamation,
                               "Live!Doc Monitor")
                        ' Turning the flag off in memory stops later code from writing to a log
                        ' that failed to start.
                        Configuration.DetailedLog = False
                    End If
                End If
                'Live!Doc List
                If LiveDocList.LoadFromFile(Configuration.LiveDocListFile, LiveDocsCouldBeLimited, Configuration.MaxLiveDocs) = TLiveDocResult.teOk Then
                    If LiveDocsCouldBeLimited Then
                        MsgBox("Your Live!Doc file has been limited to " & Configuration.MaxLiveDocs & " live documents." & vbNewLine &
                               "A backup of your previous file has been generated in the Live!Doc Monitor application's folder.", _
                               MsgBoxStyle.Exclamation, Nothing)
                    End If
                    If DoCheckIfAnyLiveDoc() Then DoCheckLiveDocsIntegrity()
                    'GUI Setup
                    If Configuration.StatisticsTime > 0 Then
                        StatisticsUpdateTimer.Enabled = True
                        StatisticsUpdateTimer.Interval = Configuration.StatisticsTime * 60 * 1000
                        DoUpdateLiveDocStatistics(Now, Configuration.StatisticsTime)
                    Else
                        StatisticsUpdateTimer.Enabled = False
                    End If
                    DoRefreshList(False)
                    ' Selects the first document when the list has any, and otherwise clears the
                    ' selection with index -1.
                    If LiveDocList.Items.Count > 0 Then
                        DoSelectALiveDocIcon(0, True)
                    Else
                        DoSelectALiveDocIcon(-1, False)
                    End If
                    ' Both pending-file queues and their review timers are reset before the
                    ' watcher starts, so no entries carry over from an earlier start.
                    FilesInCreation.Clear()
                    FilesCreatedReview.Stop()
                    FilesInModification.Clear()
                    FilesModifiedReview.Stop()
                    DoSetPendingFiles(0, 0)
                    DoSetLiveArea(Configuration)
                    LiveDocList_FSWatcher.EnableRaisingEvents = True
                    ' The list-file watcher looks at the list file's folder, with a filter that
                    ' matches only the list file's name, so it reports changes made to the list
                    ' from outside.
                    LiveDocList_FSWatcher.Path = My.Computer.FileSystem.GetFileInfo(Configuration.LiveDocListFile).DirectoryName
                    LiveDocList_FSWatcher.Filter = My.Computer.FileSystem.GetName(Configuration.LiveDocListFile)
                    FormLog.Setup()
                    FormLog.DoRegisterLog("Live!Doc Monitor is now running")
                    DoShowReleaseNews(True)
                Else
                    MsgBox("Live!Doc list file at " + Configuration.LiveDocListFile + " could not be loaded." + vbNewLine +
                           "Please check that it is accesible and its content is adequate.", MsgBoxStyle.Exclamation,
                           "Live!Doc Monitor")
                    Application.Exit()
                End If
            Else
                MsgBox("Configuration file at " + Configuration.DefaultConfigurationFile + " could not be loaded." + vbNewLine +
                       "Please check that it is accesible and its content is adequate.", MsgBoxStyle.Exclamation,
                       "Live!Doc Monitor")
                Application.Exit()
            End If
        Else
            Application.Exit()
        End If
        DoShowMainForm(False)
    End Sub
#End Region
#Region "Statistics"
    ''' <summary>
    ''' Adds the given number of minutes to today's statistics of each document: to lost time when
    ''' the document is lost, or else to usage time when FileIsFullyCreated returns False for its
    ''' current file; in any other case nothing is added.
    ''' </summary>
    Private Sub DoUpdateLiveDocStatistics(ByVal aDay As DateTime, ByVal StatisticsTimeInMinutes As Integer)
        For Each LiveDoc As TLiveDoc In LiveDocList.Items
            If LiveDoc.Lost Then
                LiveDoc.DayStatistics.Accumulate(aDay, TStatisticParameter.spLostTimeInMinutes, StatisticsTimeInMinutes)
            ElseIf Not FileIsFullyCreated(LiveDoc.CurrentLocation(False).FilePath) Then
                LiveDoc.DayStatistics.Accumulate(aDay, TStatisticParameter.spUsageTimeInMinutes, StatisticsTimeInMinutes)
            End If
        Next
    End Sub
#End Region
#Region "Contextual menu"
    ''' <summary>
    ''' The family submenu is rebuilt each time the menu opens, so it always matches the current
    ''' FamilyList. Single-item actions are enabled only for exactly one selection, and bulk actions
    ''' for one or more.
    ''' </summary>
    Private Sub DoShowLiveDocContextualMenu(ByVal SelectedItems As ListView.SelectedListViewItemCollection)
        Dim aToolStripMenuItem, FamilyItem As ToolStripMenuItem
        Dim FamilyName As String
        Dim NewToolStripItemArray As List(Of ToolStripItem) = New List(Of ToolStripItem)
        Dim NewToolStripItemCollection As ToolStripItemCollection
        Dim FamilyIndex As Integer = 0

        tsmiRemove.Enabled = SelectedItems.Count > 0
        tsmiAssignFamily.Enabled = SelectedItems.Count > 0
        tsmiOpenCurrentLocationFolder.Enabled = SelectedItems.Count = 1
        tsmiFindCopiesNow.Enabled = SelectedItems.Count = 1
        tsmiRevisionsOptions.Enabled = SelectedItems.Count > 0
        tsmiShowLifeEvolutionGraphs.Enabled = SelectedItems.Count = 1

        For Each FamilyName In FFamilyList
            aToolStripMenuItem = New ToolStripMenuItem(FamilyName, Nothing, AddressOf cmLiveDocContextualMenu_FamilyAssigned)
            ' The Tag holds the family's position in FamilyList, which DoAssignAFamily uses to
            ' look the name up again.
            aToolStripMenuItem.Tag = FamilyIndex
            NewToolStripItemArray.Add(aToolStripMenuItem)
            FamilyIndex += 1
        Next
        FamilyItem = New ToolStripMenuItem(NEW_FAMILY_OPTION_TEXT, Nothing, AddressOf cmLiveDocContextualMenu_FamilyAssigned)
        ' This special tag is how the click handler tells the "new family" entry apart from the
        ' indexed family entries.
        FamilyItem.Tag = NEW_FAMILY_OPTION_TAG
        NewToolStripItemArray.Add(FamilyItem)
        NewToolStripItemCollection = tsmiAssignFamily.DropDownItems
        NewToolStripItemCollection.Clear()
        NewToolStripItemCollection.AddRange(NewToolStripItemArray.ToArray())
    End Sub
    ''' <summary>
    ''' Each list item's Tag is an index into LiveDocList.Items; an item whose index is out of range
    ''' is skipped. The list is saved once, after all the assignments.
    ''' </summary>
    Private Sub AssignFamilyToDocs(ByVal SelectedItems As ListView.SelectedListViewItemCollection, ByVal aFamily As String)
        Dim ListViewItem As ListViewItem
        Dim LiveDoc As TLiveDoc
        For Each ListViewItem In SelectedItems
            If ListViewItem.Tag >= 0 And ListViewItem.Tag < LiveDocList.Items.Count Then
                LiveDoc = LiveDocList.Items(CInt(ListViewItem.Tag))
                LiveDoc.Family = aFamily
            End If
        Next
        DoSaveLiveDocList()
    End Sub
    ''' <summary>
    ''' An index outside FamilyList is ignored, and the assignment happens only when the user
    ''' answers Yes.
    ''' </summary>
    Private Sub DoAssignAFamily(ByVal SelectedItems As ListView.SelectedListViewItemCollection, ByVal idxFamily As Integer)
        Dim aFamily As String
        Dim ReallyAssign As MsgBoxResult
        If idxFamily >= 0 And idxFamily < FFamilyList.Count Then
            aFamily = FFamilyList.Item(idxFamily)
            ReallyAssign = MsgBox("Do you really want to assign the selected documents to the family '" + aFamily + "'?", MsgBoxStyle.YesNo, "Live!Doc Monitor")
            If ReallyAssign = MsgBoxResult.Yes Then AssignFamilyToDocs(SelectedItems, aFamily)
        End If
    End Sub
#End Region
#Region "Pending files list"
    ''' <summary>
    ''' Removes, in place, every path that lies inside the given folder (compared without regard to
    ''' case) or whose extension is in FilesToIgnore.
    ''' </summary>
    Private Sub DoCleanUpPendingFiles(ByVal FilePathList As List(Of String), ByVal LiveArea As String, ByVal FilesToIgnore As String)
        Dim idxFile As Integer
        Dim FileToRemoveIndexes As List(Of Integer) = New List(Of Integer)
        FileToRemoveIndexes.Clear()
        For idxFile = 0 To FilePathList.Count - 1
            Dim FilePath As String = FilePathList(idxFile)
            ' The folder test ignores case, so a path counts as inside the live area whatever
            ' casing the watcher or the configuration used.
            If IsInFolder(FilePath, LiveArea) Or ExtensionIsInList(FilePath, FilesToIgnore) Then
                FileToRemoveIndexes.Add(idxFile)
            End If
        Next
        ' The indexes are collected in ascending order, and each removal shifts the later ones
        ' down by one, which the offset makes up for. Example: indexes 1, 3 and 4 are removed at
        ' 1, then at 3-1=2, then at 4-2=2.
        Dim Offset As Integer = 0
        For Each idxFile In FileToRemoveIndexes
            FilePathList.RemoveAt(idxFile - Offset)
            Offset += 1
        Next
    End Sub
#End Region
#Region "Configuration edition"
    ''' <summary>
    ''' Runs only if the options dialog was confirmed. It saves the new settings, then applies them
    ''' in order: caption, watcher, integrity check and list redraw, and finally it filters both
    ''' pending queues and redraws their counters.
    ''' </summary>
    Private Sub DoEditConfiguration(ByRef CurrentConfiguration As TConfiguration)
        Dim ToolsOptionsForm As FormToolsOptions = New FormToolsOptions
        If ToolsOptionsForm.Execute(CurrentConfiguration) Then
            Configuration.SaveToFile(Configuration.DefaultConfigurationFile)
            DoSetMainFormCaption(Configuration)
            DoSetLiveArea(Configuration)
            DoCheckLiveDocsIntegrity()
            DoRefreshList(True)
            DoCleanUpPendingFiles(FilesInCreation, Configuration.LiveAreaList(0), Configuration.FilesToIgnore)
            DoCleanUpPendingFiles(FilesInModification, Configuration.LiveAreaList(0), Configuration.FilesToIgnore)
            DoSetPendingFiles(FilesInCreation.Count, FilesInModification.Count)
        End If
    End Sub
#End Region
#Region "Help system"
    Private Sub DoShowOnlineHelp()
        Dim OnlineHelpURL As String
        OnlineHelpURL = FileUtils.AddApplicationPath("Live!Doc Monitor", "http://www.product-site.example")
        FileUtils.OpenDocument(OnlineHelpURL)
    End Sub
    ''' <summary>
    ''' At startup (True) the news appears only on the first execution; from the menu (False) it is
    ''' always shown.
    ''' </summary>
    Private Sub DoShowReleaseNews(ByVal CheckIfFirstExecution As Boolean)
        Dim ReleaseNewsMgr As TReleaseNewsManager
        ReleaseNewsMgr = New TReleaseNewsManager
        ReleaseNewsMgr.Setup("Live!Doc Monitor")
        ' Shows the main news file when this is the first execution or when no first-run check was
        ' asked for.
        If ReleaseNewsMgr.IsFirstExecution Or (Not CheckIfFirstExecution) Then ReleaseNewsMgr.Execute(RELEASE_NEWS_MAIN_FILE)
        ReleaseNewsMgr = Nothing
    End Sub
#End Region
#Region "Events"
    Private Sub FormMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DoStartLiveDocMonitor()
    End Sub

    ''' <summary>
    ''' A close started by the user only hides the window to the tray, unless FReallyClose is set;
    ''' closes for other reasons, such as a system shutdown, go ahead.
    ''' </summary>
    Private Sub FormMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing AndAlso Not FReallyClose Then
            e.Cancel = True
            DoShowMainForm(False)
        End If
    End Sub
    Private Sub lvLiveDocuments_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles lvLiveDocuments.ItemSelectionChanged
        If e.IsSelected Then
            ' A deselection passes Nothing, so the selected icon is cleared rather than left
            ' showing the previous item.
            DoSelectALiveDocIcon(e.Item, False)
        Else
            DoSelectALiveDocIcon(CType(Nothing, ListViewItem), False)
        End If
    End Sub
    Private Sub lvLiveDocuments_ItemActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvLiveDocuments.ItemActivate
        DoOpenLiveDoc(GetSelectedLiveDoc)
    End Sub
    Private Sub lvLiveDocuments_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lvLiveDocuments.DragDrop
        Dim FilesDropped As String() = e.Data.GetData(DataFormats.FileDrop)
        ' Runs only on file drops, because DragEnter allows Copy just for FileDrop data.
        If FilesDropped.Length > 0 Then DoSendFilesToLife(FilesDropped)
    End Sub
    Private Sub lvLiveDocuments_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lvLiveDocuments.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub
    Private Sub sbViews_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles sbViews.DropDownItemClicked
        ' The clicked item's Tag is converted to an Integer and passed on as the view mode.
        DoChangeLiveDocListViewMode(CInt(e.ClickedItem.Tag))
    End Sub
    Private Sub NotifyIcon_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon.MouseDoubleClick
        DoShowMainForm(True)
    End Sub
    Private Sub NotifyIcon_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon.MouseClick
        ' Only a left click restores the window, which leaves the right button free for the tray
        ' menu.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            DoShowMainForm(True)
        End If
    End Sub
    Private Sub mExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mExit.Click
        ' The user must confirm before exiting, because changes made after exit are not tracked.
        If MsgBox("Changes to live documents will not be registered so that they could be lost definitely. " + vbLf + vbCr +
                  "Do you really want to exit from Live!Doc Monitor?", MsgBoxStyle.Question + MsgBoxStyle.YesNo,
                  "Live!Doc Monitor") = MsgBoxResult.Yes Then
            DoExit()
        End If
    End Sub

    Private Sub mDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mDetails.Click
        DoShowMainForm(True)
    End Sub
    ''' <summary>
    ''' Reloads the list only when the changed file is the list file and WaitForFileCreated returns
    ''' True, and then redraws it.
    ''' </summary>
    Private Sub LiveDocList_FSWatcher_Changed(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles LiveDocList_FSWatcher.Changed
        If IsTheLiveDocListFile(e.FullPath) Then
            If WaitForFileCreated(e.FullPath) Then
                LiveDocList.LoadFromFile(Configuration.LiveDocListFile, Configuration.MaxLiveDocs)
                DoRefreshList(True)
            End If
        End If
    End Sub
    Private Sub StatisticsUpdateTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles StatisticsUpdateTimer.Tick
        ' The statistics are saved on every tick, so a crash loses at most one interval of accrued
        ' time.
        DoUpdateLiveDocStatistics(Now, Configuration.StatisticsTime)
        DoSaveLiveDocList()
    End Sub
    Private Sub btnHistory_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHistory.ButtonClick
        DoOpenCurrentLocationFolder(GetSelectedLiveDoc, True)
    End Sub
    Private Sub OpenCurrentLocationFolderToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OpenCurrentLocationFolderToolStripMenuItem.Click
        DoOpenCurrentLocationFolder(GetSelectedLiveDoc, True)
    End Sub
    Private Sub tsmiOpenCurrentLocationFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiOpenCurrentLocationFolder.Click
        DoOpenCurrentLocationFolder(GetSelectedLiveDoc, True)
    End Sub
    Private Sub CopyLiveDocLinkToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CopyLiveDocLinkToolStripMenuItem.Click
        DoCopyLiveDocLink(GetSelectedLiveDoc)
    End Sub
    Private Sub btnCopies_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCopies.ButtonClick
        DoFindCopies(GetSelectedLiveDoc)
    End Sub
    Private Sub FindCopiesNowToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FindCopiesNowToolStripMenuItem.Click
        DoFindCopies(GetSelectedLiveDoc)
    End Sub
    Private Sub tsmiFindCopiesNow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiFindCopiesNow.Click
        DoFindCopies(GetSelectedLiveDoc)
    End Sub
    Private Sub RemoveAllCopiesToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RemoveAllCopiesToolStripMenuItem.Click
        DoRemoveAllCopies(GetSelectedLiveDoc)
    End Sub
    Private Sub btnRevisions_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRevisions.ButtonClick
        DoEditRevisionsOptions(lvLiveDocuments.SelectedItems)
    End Sub
    Private Sub tsmiRevisionsOptions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiRevisionsOptions.Click
        DoEditRevisionsOptions(lvLiveDocuments.SelectedItems)
    End Sub
    Private Sub RevisionMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The menu item's Tag holds the revision index, and a negative tag opens nothing.
        Dim RevisionIndex As Integer = CInt(CType(sender, ToolStripMenuItem).Tag)
        If RevisionIndex >= 0 Then DoOpenLiveDocRevision(GetSelectedLiveDoc, RevisionIndex)
    End Sub
    Private Sub btnStatistics_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStatistics.ButtonClick
        ' With nothing selected the button shows the tag cloud for all documents; with a selection
        ' it shows that document's graphs.
        If GetSelectedLiveDoc() Is Nothing Then
            DoShowLiveDocTagCloud()
        Else
            DoShowLiveDocEvolutionGraphs(GetSelectedLiveDoc())
        End If
    End Sub
    Private Sub ShowLifeEvolutionGraphsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowLifeEvolutionGraphsToolStripMenuItem.Click
        DoShowLiveDocEvolutionGraphs(GetSelectedLiveDoc)
    End Sub
    Private Sub tsmiShowLifeEvolutionGraphs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiShowLifeEvolutionGraphs.Click
        DoShowLiveDocEvolutionGraphs(GetSelectedLiveDoc)
    End Sub
    Private Sub TagCloudToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TagCloudToolStripMenuItem.Click
        DoShowLiveDocTagCloud()
    End Sub
    Private Sub GenerateNumericalReportToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GenerateNumericalReportToolStripMenuItem.Click

    End Sub
    Private Sub cmLiveDocContextualMenu_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmLiveDocContextualMenu.Opening
        DoShowLiveDocContextualMenu(lvLiveDocuments.SelectedItems)
    End Sub
    Private Sub cmLiveDocContextualMenu_FamilyAssigned(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim FamilyIndex As Integer = CInt(CType(sender, ToolStripMenuItem).Tag)
        ' The new-family entry asks for a name, checked against FamilyList, and assigns it without
        ' a further Yes/No prompt; an existing family goes through DoAssignAFamily, which asks for
        ' confirmation.
        If FamilyIndex = NEW_FAMILY_OPTION_TAG Then
            Dim FamilyNameForm As FormNewFamilyName = New FormNewFamilyName
            Dim NewFamilyName As String = ""
            Dim ReadyFamilyName As Boolean = FamilyNameForm.Execute(FFamilyList, NewFamilyName)
            If ReadyFamilyName Then AssignFamilyToDocs(lvLiveDocuments.SelectedItems, NewFamilyName)
        Else
            DoAssignAFamily(lvLiveDocuments.SelectedItems, FamilyIndex)
        End If
    End Sub

    Private Sub tbNewFamily_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox(CType(sender, ToolStripTextBox).Text)
    End Sub
    Private Sub RemoveToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiRemove.Click
        ' The removal runs only when at least one item is selected.
        If lvLiveDocuments.SelectedIndices.Count > 0 Then DoRemoveSelectedLiveDocs(lvLiveDocuments.SelectedItems)
    End Sub
    Private Sub tsToolsOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsToolsOptions.Click
        DoEditConfiguration(Configuration)
    End Sub

    Private Sub tsToolsDetailedLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsToolsDetailedLog.Click
        DoShowLog()
    End Sub

    Private Sub OptionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsToolStripMenuItem.Click
        ' Runs only when at least one document is selected, unlike the toolbar button and the
        ' context-menu item, which pass the selection without checking it.
        If lvLiveDocuments.SelectedIndices.Count > 0 Then DoEditRevisionsOptions(lvLiveDocuments.SelectedItems)
    End Sub
    Private Sub IndexToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IndexToolStripMenuItem.Click
        DoShowOnlineHelp()
    End Sub
    Private Sub ReleaseNewsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReleaseNewsToolStripMenuItem.Click
        DoShowReleaseNews(False)
    End Sub
    ''' <summary>
    ''' The timer disables itself before making the request, so each time it is armed it fires once.
    ''' </summary>
    Private Sub FTimerToRecoverFromACopy_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles FTimerToRecoverFromACopy.Tick
        FTimerToRecoverFromACopy.Enabled = False
        DoRequestRecoverFromACopy(FLiveDocToRecoverFromACopy)
    End Sub

    Private Sub pbCreatedFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbCreatedFiles.Click
        ' The caption prefix names the queue, and the list is passed by reference, so the dialog's
        ' removals change the live queue.
        DoShowPendingFiles("Created", FilesInCreation)
    End Sub

    Private Sub pbModifiedFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbModifiedFiles.Click
        DoShowPendingFiles("Modified", FilesInModification)
    End Sub
#End Region
End Class
