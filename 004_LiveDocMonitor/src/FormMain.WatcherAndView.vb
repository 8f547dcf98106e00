' Watches the file system for the main form, queues created and changed files until they can be
' handled, and keeps the Live!Doc list view and its toolbar menus in step with the in-memory
' LiveDocList. The four MainFSWatcher handlers blink the matching area LED, then route each path
' through OnCreated, OnChanged, OnDeleted or OnRenamed. Those routines filter paths with
' FormMain_Utils.IsAFileToConsider. Created paths collect in FilesInCreation and changed paths in
' FilesInModification, and two timers drain those lists and restart themselves while entries
' remain. List view items carry their position in LiveDocList.Items in Tag, and the selection,
' refresh and removal routines rely on that link.
Imports System.IO
Imports CommonUtils


Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Drains FilesInCreation on each tick. A fully written file goes to DoManageAFileCreated, a
    ''' file that has vanished is dropped, and a file still being written stays queued for the next
    ''' tick. An existing folder is dropped, and the files directly inside it are queued in its
    ''' place. Any other kind of entry is simply discarded. Stopping the timer first keeps ticks
    ''' from firing while the list is being processed.
    ''' </summary>
    Private Sub FilesCreatedReview_Tick(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs) Handles FilesCreatedReview.Tick
        ' Paths to take out of FilesInCreation are collected here and removed only after the For
        ' Each ends, because changing a List(Of T) while enumerating it throws.
        Dim FilesProcessed As New List(Of String)
        ' Files found inside created folders are gathered here and queued after the scan, for the
        ' same reason: adding them during the loop would change FilesInCreation under the
        ' enumerator.
        Dim SubFilesProcessed As New List(Of String)

        FilesCreatedReview.Stop()

        ' Process the files that keep in the list after the created event ...
        FilesProcessed.Clear()
        ' Each path is classified by FileUtils.FileType; only the archive and folder cases keep a
        ' path in the queue.
        For Each FileOrFolder As String In FilesInCreation
            Select Case FileUtils.FileType(FileOrFolder)
                Case FileUtils.TFileType.ftArchive
                    If My.Computer.FileSystem.FileExists(FileOrFolder) Then
                        ' treating a file
                        If (FileUtils.FileIsFullyCreated(FileOrFolder)) Then
                            ' The path is marked as processed before DoManageAFileCreated runs, so
                            ' it leaves the queue even if handling it queues further work.
                            FilesProcessed.Add(FileOrFolder)
                            DoManageAFileCreated(FileOrFolder)
                        End If
                    Else
                        ' remove vanished file
                        FilesProcessed.Add(FileOrFolder)
                    End If
                Case FileUtils.TFileType.ftFolder
                    If My.Computer.FileSystem.DirectoryExists(FileOrFolder) Then
                        ' This is a folder that still exists. Maybe something has been added to it
                        ' after the created event
                        For Each SFileOrFolder As String In My.Computer.FileSystem.GetFiles(FileOrFolder)
                            ' GetFiles with no search option returns only the folder's direct
                            ' files; subfolders are not walked here.
                            SubFilesProcessed.Add(SFileOrFolder)
                        Next
                        FilesProcessed.Add(FileOrFolder)
                    End If
                Case Else
                    FilesProcessed.Add(FileOrFolder)
            End Select
        Next
        ' Remove processed items
        For Each FileOrFolder As String In FilesProcessed
            FilesInCreation.Remove(FileOrFolder)
        Next
        ' Add processed sub-files
        For Each FileOrFolder As String In SubFilesProcessed
            DoAddNewCreatedFile(FileOrFolder)
        Next

        ' The progress bars and counters are refreshed after every pass, so the UI shows what is
        ' still pending.
        DoSetPendingFiles(FilesInCreation.Count, FilesInModification.Count)
        ' The timer restarts only while work remains; OnCreated paths go through
        ' DoAddNewCreatedFile, which is left to bring the timer back when the queue refills.
        If FilesInCreation.Count > 0 Then
            FilesCreatedReview.Start()
        End If
    End Sub

    Private Sub FilesModifiedReview_Tick(ByVal sender As System.Object, _
                                         ByVal e As System.EventArgs) Handles FilesModifiedReview.Tick
        ' Same stop, work, restart pattern as the creation timer; the review itself is delegated
        ' to DoReviewModifiedFiles.
        FilesModifiedReview.Stop()
        DoReviewModifiedFiles()
        ' When the list empties the timer stays off until OnChanged adds a first entry again.
        If FilesInModification.Count > 0 Then FilesModifiedReview.Start()
    End Sub

    ''' <summary>
    ''' Adjusts both progress bars so their Maximum follows the pending counts, then shows the
    ''' counts. Example: with Maximum 100 and 150 pending, the maximum doubles to 200. If pending
    ''' later falls to 60, that is below 200/3 and 200 is over 100, so the maximum halves back to
    ''' 100. The floor of 100 is never halved.
    ''' </summary>
    Private Sub DoSetPendingFiles(ByVal CreationPendingFiles As Integer, ByVal ModificationPendingFiles As Integer)
        ' Doubles or halves the progress bar range as needed
        If CreationPendingFiles > pbCreatedFiles.Maximum Then
            ' Only one doubling happens per call, so the range grows stepwise over successive
            ' calls.
            pbCreatedFiles.Maximum = CInt(pbCreatedFiles.Maximum * 2)
        End If
        ' The divisions here use floating point division, so a Maximum of 200 compares against
        ' 66.67 rather than a truncated 66.
        If CreationPendingFiles < pbCreatedFiles.Maximum / 3 And pbCreatedFiles.Maximum > 100 Then
            pbCreatedFiles.Maximum = CInt(pbCreatedFiles.Maximum / 2)
        End If
        If ModificationPendingFiles > pbModifiedFiles.Maximum Then
            pbModifiedFiles.Maximum = CInt(pbModifiedFiles.Maximum * 2)
        End If
        If ModificationPendingFiles < pbModifiedFiles.Maximum / 3 And pbModifiedFiles.Maximum > 100 Then
            pbModifiedFiles.Maximum = CInt(pbModifiedFiles.Maximum / 2)
        End If

        ' Set current progress
        pbCreatedFiles.Value = CreationPendingFiles
        pbModifiedFiles.Value = ModificationPendingFiles

        ' Set statistics counter values
        lblCreatedFiles.Text = CreationPendingFiles.ToString
        lblModifiedFiles.Text = ModificationPendingFiles.ToString
    End Sub

    ''' <summary>
    ''' Public entry for a created path. When detailed logging is on, the file's MD5 hash is
    ''' computed at once for the log; otherwise no hash is taken.
    ''' </summary>
    Public Sub OnCreated(ByVal FullPath As String)
        If FormMain_Utils.IsAFileToConsider(FullPath, Configuration) Then
            If Configuration.DetailedLog Then DetailedLog.RecordFileCreated(FullPath, FileUtils.GetFileMD5Hash(FullPath))
            DoAddNewCreatedFile(FullPath)
        End If
    End Sub

    Private Sub OnRenamed(ByVal OldFullPath As String, ByVal FullPath As String)
        ' Both the old and new name must pass the filter; a rename into or out of the considered
        ' set is ignored here.
        If FormMain_Utils.IsAFileToConsider(OldFullPath, Configuration) And FormMain_Utils.IsAFileToConsider(FullPath, Configuration) Then
            If Configuration.DetailedLog Then DetailedLog.RecordFileRenamed(OldFullPath, FullPath)
            DoManageAFileRenamed(OldFullPath, FullPath)
        End If
    End Sub

    ''' <summary>
    ''' Files only: a changed path is moved to the end of FilesInModification, so it appears there
    ''' once no matter how many change events arrive.
    ''' </summary>
    Private Sub OnChanged(ByVal FullPath As String)
        If FormMain_Utils.IsAFileToConsider(FullPath, Configuration) Then
            Select Case FileUtils.FileType(FullPath)
                Case FileUtils.TFileType.ftArchive
                    If Configuration.DetailedLog Then DetailedLog.RecordFileChanged(FullPath, FileUtils.GetFileMD5Hash(FullPath))

                    ' Treating files only. Don't care if folders are changed.
                    If FilesInModification.IndexOf(FullPath) >= 0 Then
                        FilesInModification.Remove(FullPath)
                    End If
                    FilesInModification.Add(FullPath)
                    DoSetPendingFiles(FilesInCreation.Count, FilesInModification.Count)
                    ' The timer is started only on the transition from an empty list to one entry;
                    ' while the list is non-empty the tick handler restarts itself.
                    If FilesInModification.Count = 1 Then
                        If Configuration.DetailedLog Then DetailedLog.RecordLogLine("Enabling FilesModifiedReview timer ...")
                        FilesModifiedReview.Start()
                    End If
                Case Else
                    ' nothing to do
            End Select
        End If
    End Sub

    ''' <summary>
    ''' A path that passes the filter is treated as a deleted tracked document. Otherwise the path
    ''' is checked against every registered copy of every Live!Doc, which lets a user's deletion of
    ''' a copy, or of a folder holding copies, be registered.
    ''' </summary>
    Public Sub OnDeleted(ByVal FullPath As String)
        Dim LiveDocIndices As List(Of Integer)
        Dim LiveDoc As LiveDocList.TLiveDoc
        Dim LiveDocIndex, CopyIndex As Integer
        Dim CopySubIndex As Integer
        Dim DeletionDelay As Integer
        Dim CopyLocation As LiveDocList.TLiveDocLocation

        If FormMain_Utils.IsAFileToConsider(FullPath, Configuration) Then
            If Configuration.DetailedLog Then DetailedLog.RecordFileDeleted(FullPath)
            DoManageAFileDeleted(FullPath)
        Else
            ' Manage a copy deletion by the user
            LiveDocIndices = New List(Of Integer)
            For LiveDocIndex = 0 To LiveDocList.Items.Count - 1
                ' The matching copy positions are collected per Live!Doc, so the list is reset for
                ' each document.
                LiveDocIndices.Clear()
                LiveDoc = LiveDocList.Items(LiveDocIndex)
                For CopyIndex = 0 To LiveDoc.Copies.Count - 1
                    CopyLocation = LiveDoc.Copies(CopyIndex)
                    ' A deleted folder matches every copy in it or under it, so one event can
                    ' register several copy deletions. The comparison ignores case.
                    If IsInFolder(CopyLocation.FilePath, FullPath) Then
                        LiveDocIndices.Add(CopyIndex)
                    End If
                Next
                ' Matching positions are ascending. The offset subtracts one for each earlier
                ' registration, which keeps them valid when each registration removes its copy
                ' from LiveDoc.Copies. Example: matches at 1 and 3 pass Copies(1), then Copies(2).
                DeletionDelay = 0
                For Each CopySubIndex In LiveDocIndices
                    DoRegisterACopyDeletion(LiveDocIndex, LiveDoc.Copies(CopySubIndex - DeletionDelay))
                    DeletionDelay += 1
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Finds the status-strip LED whose Name equals the area path. Its Tag holds an index into
    ''' LiveAreaLeds, and that LED blinks once. Zero or several name matches leave every LED
    ''' untouched.
    ''' </summary>
    Private Sub OnActivity(ByVal LiveArea As String)
        Dim LedItems() As ToolStripItem

        LedItems = tsLiveAreaLeds.Items.Find(LiveArea, False)
        If LedItems.Length = 1 Then
            With LiveAreaLeds(CType(LedItems(0).Tag, Integer))
                .Blink(1)
            End With
        End If
    End Sub

    ''' <summary>
    ''' Each watcher event first signals activity for the watcher's root path, not the event path,
    ''' then dispatches on the full path of the item.
    ''' </summary>
    Private Sub MainFSWatcher_Changed(ByVal sender As System.Object, ByVal e As System.IO.FileSystemEventArgs) Handles MainFSWatcher.Changed
        OnActivity(MainFSWatcher.Path)
        OnChanged(e.FullPath)
    End Sub

    Private Sub MainFSWatcher_Created(ByVal sender As System.Object, ByVal e As System.IO.FileSystemEventArgs) Handles MainFSWatcher.Created
        OnActivity(MainFSWatcher.Path)
        OnCreated(e.FullPath)
    End Sub

    Private Sub MainFSWatcher_Deleted(ByVal sender As System.Object, ByVal e As System.IO.FileSystemEventArgs) Handles MainFSWatcher.Deleted
        OnActivity(MainFSWatcher.Path)
        OnDeleted(e.FullPath)
    End Sub

    ''' <summary>
    ''' Renames carry both names, so OnRenamed can apply its filter to each side.
    ''' </summary>
    Private Sub MainFSWatcher_Renamed(ByVal sender As System.Object, ByVal e As System.IO.RenamedEventArgs) Handles MainFSWatcher.Renamed
        OnActivity(MainFSWatcher.Path)
        OnRenamed(e.OldFullPath, e.FullPath)
    End Sub

    ''' <summary>
    ''' Stores window position, size and the current width of every list view column, in column
    ''' order, into the configuration passed by reference. The width list is cleared first so old
    ''' entries do not pile up.
    ''' </summary>
    Private Sub DoSaveGUIAppearance(ByRef aConfiguration As CommonUtils.TConfiguration)
        Dim ColumnHeader As ColumnHeader

        ' FormMainAppearance saving
        With aConfiguration.GUIAppearance.FormMainAppearance
            .WindowPosition = Me.Location
            .WindowSize = Me.Size
            .ColumnsWidth.Clear()
            For Each ColumnHeader In lvLiveDocuments.Columns
                .ColumnsWidth.Add(ColumnHeader.Width)
            Next
        End With
    End Sub

    ''' <summary>
    ''' Reapplies a saved layout: position and size come from the X and Y parts of the stored
    ''' values. The saved widths are matched to columns by position, so their order must match the
    ''' column order used when saving.
    ''' </summary>
    Private Sub DoRecoverGUIAppearance(ByVal aGUIAppearance As CommonUtils.TGUIAppearance)
        Dim ColumnWidth As Integer
        Dim ColumnIndex As Integer

        ' FormMainAppearance recovering
        With aGUIAppearance.FormMainAppearance
            Me.Left = .WindowPosition.X
            Me.Top = .WindowPosition.Y
            Me.Width = .WindowSize.X
            Me.Height = .WindowSize.Y
            ColumnIndex = 0
            For Each ColumnWidth In .ColumnsWidth
                lvLiveDocuments.Columns(ColumnIndex).Width = ColumnWidth
                ColumnIndex += 1
            Next
        End With
    End Sub

    ''' <summary>
    ''' Creates an enabled or disabled menu item with an integer Tag and a click handler. It inserts
    ''' it at index 0, so items added by successive calls appear in reverse call order: adding A
    ''' then B shows B above A.
    ''' </summary>
    Private Sub AddDropDownMenuOption(ByVal DropDownButton As ToolStripSplitButton, _
                                      ByVal OptionTitle As String, _
                                      ByVal OptionTag As Integer, _
                                      ByVal OptionIsEnabled As Boolean, _
                                      ByVal ActionCallback As EventHandler)
        ' General purpose subroutine
        Dim DropDownMenuItem As ToolStripMenuItem

        DropDownMenuItem = New ToolStripMenuItem(OptionTitle)
        With DropDownMenuItem
            .Tag = OptionTag
            .Enabled = OptionIsEnabled
            AddHandler .Click, ActionCallback
        End With
        DropDownButton.DropDownItems.Insert(0, DropDownMenuItem)
    End Sub

    ''' <summary>
    ''' Returns the list view group whose header equals the family name, ignoring case, and creates
    ''' one named after the family when none matches. The flag is set when an existing group is
    ''' found, despite its name. Example: an existing group "Reports" is reused for family
    ''' "reports".
    ''' </summary>
    Private Function GetFamilyGroup(ByVal aFamily As String) As ListViewGroup
        Dim Group As ListViewGroup
        Dim NewFamilyGroup As Boolean

        Group = Nothing
        NewFamilyGroup = False
        For Each Group In lvLiveDocuments.Groups
            If Group.Header.ToLower = aFamily.ToLower Then
                NewFamilyGroup = True
                Exit For
            End If
        Next
        If Not NewFamilyGroup Then
            Group = lvLiveDocuments.Groups.Add(aFamily, aFamily)
        End If
        GetFamilyGroup = Group
    End Function

    ''' <summary>
    ''' Returns an image index for a file extension, caching icons by extension key in both image
    ''' lists. A cached key returns its small-list index. Otherwise the small and large icons are
    ''' fetched through RegistryUtils. The result is -1 when either icon is missing, and callers
    ''' then fall back to a generic icon.
    ''' </summary>
    Private Function GetExtensionIconIndex(ByVal DocExtension As String) As Integer
        Dim ImageIndex As Integer
        Dim Icon As Icon

        ImageIndex = ilLiveDocSmallIcons.Images.IndexOfKey(DocExtension)
        If ImageIndex < 0 Then
            Icon = RegistryUtils.GetIcon(DocExtension, RegistryUtils.TIconSize.isSmall)
            If Not Icon Is Nothing Then
                ' Add the found icon to the image lists
                ilLiveDocSmallIcons.Images.Add(DocExtension, Icon)
                ' Also look for the same icon in its large version ...
                Icon = RegistryUtils.GetIcon(DocExtension, RegistryUtils.TIconSize.isLarge)
                If Not Icon Is Nothing Then
                    ilLiveDocLargeIcons.Images.Add(DocExtension, Icon)
                    ' The new entry was appended last to each list, so with both lists holding the
                    ' same sequence of keys this position addresses the same extension in either.
                    GetExtensionIconIndex = ilLiveDocLargeIcons.Images.Count - 1
                Else
                    ' The small icon is taken out again, so both lists keep the same keys.
                    ilLiveDocSmallIcons.Images.RemoveByKey(DocExtension)
                    GetExtensionIconIndex = -1
                End If
            Else
                GetExtensionIconIndex = -1
            End If
        Else
            GetExtensionIconIndex = ImageIndex
        End If
    End Function

    ''' <summary>
    ''' Adds one row for a Live!Doc. Its Tag is aLiveDocIndex, which GetSelectedLiveDoc later uses
    ''' to find the document again. Sub-items are added in a fixed order: date, location, location
    ''' count, copy count, revisions with folder size, age, usage time. That order must stay in line
    ''' with the list view columns.
    ''' </summary>
    Private Sub AddNewLiveDocIcon(ByVal aListView As ListView, _
                                    ByVal aLiveDoc As LiveDocList.TLiveDoc, _
                                    ByVal aLiveDocIndex As Integer, _
                                    ByVal LiveAreaList As List(Of String))
        Dim DocNameHeader As String
        Dim ListViewItem As ListViewItem
        Dim DocLiveArea As String
        Dim DocExtension As String
        Dim ItemExtensionIconIndex As Integer
        Dim RevisionsSubItem As System.Windows.Forms.ListViewItem.ListViewSubItem

        DocNameHeader = My.Computer.FileSystem.GetName(aLiveDoc.InitialLocation.FilePath)
        With aListView
            ListViewItem = .Items.Add(DocNameHeader)
            ListViewItem.Tag = aLiveDocIndex
            ListViewItem.Group = GetFamilyGroup(aLiveDoc.Family)
            ' Turning off the item style for sub-items lets the revisions cell take its own colour
            ' below.
            ListViewItem.UseItemStyleForSubItems = False
            If aLiveDoc.Lost Then
                ListViewItem.ImageIndex = LIVEDOCLOST_ICONINDEX
                ListViewItem.ToolTipText = "<< Live!Doc lost >>"
            Else
                ' Look for small icons and use them
                If FileUtils.FileIsFullyCreated(aLiveDoc.CurrentLocation(False).FilePath) Then
                    DocExtension = My.Computer.FileSystem.GetFileInfo(aLiveDoc.CurrentLocation(True).FilePath).Extension
                    ItemExtensionIconIndex = GetExtensionIconIndex(DocExtension)
                    If ItemExtensionIconIndex < 0 Then
                        ListViewItem.ImageIndex = LIVEDOC_ICONINDEX
                    Else
                        ListViewItem.ImageIndex = ItemExtensionIconIndex
                    End If
                Else
                    ListViewItem.ImageIndex = LIVEDOCINUSE_ICONINDEX
                End If
                ListViewItem.ToolTipText = aLiveDoc.CurrentLocation(False).FilePath
            End If
            With ListViewItem.SubItems
                .Add(aLiveDoc.CurrentLocation(False).LocationDate.ToString)
                If aLiveDoc.Lost Then
                    .Add("<< Live!Doc lost >>")
                Else
                    .Add(aLiveDoc.CurrentLocation(False).FilePath)
                End If
                .Add(aLiveDoc.Locations.Count.ToString)
                .Add(aLiveDoc.Copies.Count.ToString)
                ' The revisions cell shows the count plus the readable total size of the
                ' document's revisions folder, e.g. "4 (1.2 MB)" in whatever format
                ' GetReadableSize produces.
                RevisionsSubItem = .Add(aLiveDoc.Revisions.Count.ToString & " (" & _
                          CommonUtils.GeneralUtils.GetReadableSize(CommonUtils.FileUtils.FolderSizeInBytes(aLiveDoc.RevisionsFolder(Configuration.RevisionsFolder))) & ")")
                With aLiveDoc.RevisionOptions
                    ' Blue marks a document with any revision limit or daily cleaning turned on.
                    If (.RevisionsCount.Limit Or .RevisionsFolder.Limit Or .DailyRevisionsCleaning.Enabled) Then
                        RevisionsSubItem.ForeColor = Color.Blue
                    End If
                End With
                .Add(aLiveDoc.Age.ToString)
                .Add(CommonUtils.GeneralUtils.GetReadableTime(aLiveDoc.DayStatistics.AccumulatedStatistics(Global.LiveDocList.TStatisticParameter.spUsageTimeInMinutes)))
            End With
            ' Determine whether a document remains in its Live!Doc Work area 
            ' or it is elsewhere in the file system
            DocLiveArea = aLiveDoc.CurrentLocation(True).FilePath
            Dim IsInLiveArea As Boolean = False
            ' Compares case-insensitively against the first live area only. Example: area
            ' "C:\Live" and document "c:\live\a.doc" count as in the area. An empty path never
            ' does.
            IsInLiveArea = (DocLiveArea.Length > 0) And (DocLiveArea.ToLower.StartsWith(LiveAreaList(0).ToLower))

            ' Lost documents, documents outside the live area and documents with an ignored
            ' extension are drawn in dark gray; all others are black.
            If aLiveDoc.Lost Or Not IsInLiveArea Or FormMain_Utils.ExtensionIsInList(DocLiveArea, Configuration.FilesToIgnore) Then
                ListViewItem.ForeColor = Drawing.Color.DarkGray
            Else
                ListViewItem.ForeColor = Drawing.Color.Black
            End If
        End With
    End Sub

    ''' <summary>
    ''' Disables all toolbar buttons, wipes the captions back to their defaults
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DisableToolButtons()
        btnHistory.Text = "&History"
        btnHistory.Enabled = False
        btnCopies.Text = "&Copies"
        btnCopies.Enabled = False
        btnRevisions.Text = "&Revisions"
        btnRevisions.Enabled = False
        ' The graphs menu entry is disabled along with the three buttons, and only their captions
        ' are reset; their drop-down items stay as they are.
        ShowLifeEvolutionGraphsToolStripMenuItem.Enabled = False
    End Sub

    ''' <summary>
    ''' Returns the first selected item in the list
    ''' </summary>
    ''' <param name="aListView">the ListView with the selection</param>
    ''' <returns>Returns the first selected item in the list or nothing</returns>
    ''' <remarks></remarks>
    Private Function GetSelectedItem(ByVal aListView As ListView) As ListViewItem
        If aListView.SelectedIndices.Count > 0 Then
            Return aListView.SelectedItems(0)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Returns the Live!Doc object pointed by the first selected item or nothing.
    ''' </summary>
    ''' <returns>Returns the Live!Doc object pointed by the first selected item or nothing.</returns>
    ''' <remarks></remarks>
    Private Function GetSelectedLiveDoc() As LiveDocList.TLiveDoc
        ' Tag is an Object, so these comparisons are late bound. The range check returns Nothing
        ' instead of failing when the tag points past the current list, for example after
        ' documents were removed.
        If Not CurrentlySelectedItem Is Nothing Then
            If CurrentlySelectedItem.Tag >= 0 And CurrentlySelectedItem.Tag < LiveDocList.Items.Count Then
                GetSelectedLiveDoc = LiveDocList.Items(CurrentlySelectedItem.Tag)
            Else
                GetSelectedLiveDoc = Nothing
            End If
        Else
            GetSelectedLiveDoc = Nothing
        End If
    End Function

    ''' <summary>
    ''' Rebuilds a split button's drop-down while keeping its first FixedOptions items and, when
    ''' there are any, the one item right after them. Example: 2 fixed, 1 after them and 3 old
    ''' options make 6 items. Options becomes 5, and index 3 is removed three times, leaving 3. With
    ''' no fixed items every existing item is removed from the top.
    ''' </summary>
    Private Sub RefreshButtonOptions(ByVal aButton As ToolStripSplitButton, _
                                     ByVal FixedOptions As Integer, _
                                     ByVal aOptionsList As List(Of String), _
                                     ByVal ActionCallback As EventHandler, _
                                     Optional ByVal NoItemsMessage As String = "")
        ' Refresh toolstripsplit buttons losing FixedOptions items ...
        Dim Options As Integer
        Dim index As Integer
        Dim OptionText As String
        Dim OptionIndex As Integer
        Dim OptionToolStripItem As ToolStripItem

        Options = aButton.DropDownItems.Count
        If FixedOptions > 0 Then Options -= 1
        For index = 1 To Options - FixedOptions
            If FixedOptions = 0 Then
                aButton.DropDownItems.RemoveAt(0)
            Else
                aButton.DropDownItems.RemoveAt(FixedOptions + 1)
            End If
        Next

        OptionIndex = 0
        For Each OptionText In aOptionsList
            ' New options are appended after the kept items. Each Tag is the option's position in
            ' aOptionsList, starting at 0, so a click handler can map it back to the source list.
            OptionToolStripItem = aButton.DropDownItems.Add(OptionText)
            OptionToolStripItem.Tag = OptionIndex
            If (aOptionsList.Count > 0) And (ActionCallback IsNot Nothing) Then
                AddHandler OptionToolStripItem.Click, ActionCallback
            End If
            OptionIndex += 1
        Next
        ' When the list is empty and a message is given, a disabled placeholder is shown. It is
        ' not one of the kept items, so the next refresh removes it like any old option.
        If NoItemsMessage.Length > 0 And aOptionsList.Count = 0 Then
            OptionToolStripItem = aButton.DropDownItems.Add(NoItemsMessage)
            OptionToolStripItem.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the copies button: the caption shows a count only when copies exist, the button is
    ''' always enabled, and each copy path is listed with no click handler.
    ''' </summary>
    Private Sub RefreshCopies(ByVal aLiveDoc As LiveDocList.TLiveDoc)
        Dim CopyList As List(Of String)
        Dim Copy As LiveDocList.TLiveDocLocation

        ' Menu automatic hiding is disabled ... so
        ' Show number of copies
        If aLiveDoc.Copies.Count > 0 Then
            btnCopies.Text = "&Copies (" & aLiveDoc.Copies.Count.ToString & ")"
        Else
            btnCopies.Text = "&Copies"
        End If
        ' Show location history options
        btnCopies.Enabled = True
        ' Let the dropdown button just show the copies
        CopyList = New List(Of String)
        CopyList.Clear()
        For Each Copy In aLiveDoc.Copies
            CopyList.Add(Copy.FilePath)
        Next
        RefreshButtonOptions(btnCopies, COPIES_FIXED_MENUOPTIONS, CopyList, Nothing, "<< No copies are registered >>")
    End Sub

    ''' <summary>
    ''' Refreshes the history button: the caption shows a count only for more than one location, and
    ''' the button is enabled only when at least one location exists. A location with an empty path
    ''' is listed as lost.
    ''' </summary>
    Private Sub RefreshHistory(ByVal aLiveDoc As LiveDocList.TLiveDoc)
        Dim HistoryList As List(Of String)
        Dim Location As LiveDocList.TLiveDocLocation
        Dim HistoryItemName As String

        ' Hide the dropdown button and show the number of locations
        If aLiveDoc.Locations.Count > 1 Then
            btnHistory.Text = "&History (" & aLiveDoc.Locations.Count.ToString & ")"
        Else
            btnHistory.Text = "&History"
        End If
        ' Show location history options
        btnHistory.Enabled = aLiveDoc.Locations.Count > 0
        ' Let the dropdown button just show the locations
        HistoryList = New List(Of String)
        HistoryList.Clear()
        For Each Location In aLiveDoc.Locations
            HistoryItemName = Location.LocationDate.ToString & " - "
            If Location.FilePath.Length = 0 Then
                HistoryItemName &= "<< Live!Doc lost >>"
            Else
                HistoryItemName &= Location.FilePath
            End If
            HistoryList.Add(HistoryItemName)
        Next
        RefreshButtonOptions(btnHistory, HISTORY_FIXED_MENUOPTIONS, HistoryList, Nothing, "<< No locations are registered >>")
    End Sub

    ''' <summary>
    ''' Refreshes the revisions button. It lists each revision as date and readable size, and wires
    ''' every entry to RevisionMenuItem_Click, which gets the revision position through the item's
    ''' Tag.
    ''' </summary>
    Private Sub RefreshRevisions(ByVal aLiveDoc As LiveDocList.TLiveDoc)
        Dim Revision As LiveDocList.TLiveDocRevision
        Dim RevisionList As List(Of String)
        Dim LastRevisionMenuItem As ToolStripItem

        ' Hide the dropdown button and show the number of revisions
        If aLiveDoc.Revisions.Count > 1 Then
            btnRevisions.Text = "&Revisions (" & aLiveDoc.Revisions.Count.ToString & ")"
        Else
            btnRevisions.Text = "&Revisions"
        End If
        btnRevisions.Enabled = True
        ' Let the dropdown button just show the revisions
        RevisionList = New List(Of String)
        RevisionList.Clear()
        For Each Revision In aLiveDoc.Revisions
            RevisionList.Add(Revision.RevisionDate.ToString & " - " & CommonUtils.GeneralUtils.GetReadableSize(Revision.RevisionSize) & " ...")
        Next
        RefreshButtonOptions(btnRevisions, REVISIONS_FIXED_MENUOPTIONS, RevisionList, AddressOf RevisionMenuItem_Click, "<< No revisions are registered >>")
        ' Set last revision sub-item as Bold
        If RevisionList.Count > 0 Then
            ' The last drop-down item is the last entry of aLiveDoc.Revisions, since options are
            ' appended in list order; that entry is shown in bold.
            LastRevisionMenuItem = btnRevisions.DropDownItems(btnRevisions.DropDownItems.Count - 1)
            LastRevisionMenuItem.Font = New Drawing.Font(LastRevisionMenuItem.Font, FontStyle.Bold)
        End If
    End Sub

    ''' <summary>
    ''' Removes the Live!Docs at the given positions, deleting their revisions and their LIVE file,
    ''' then saves the list once at the end. A failed revision cleanup only shows a warning, and the
    ''' document is still removed.
    ''' </summary>
    Private Sub RemoveLiveDocsList(ByVal LiveDocIndexList As List(Of Integer))
        Dim LiveDocIndex As Integer
        Dim DeletionDelay As Integer
        Dim LiveDoc As LiveDocList.TLiveDoc

        DeletionDelay = 0
        For Each LiveDocIndex In LiveDocIndexList
            ' The positions must be ascending and free of duplicates. Each removal shifts later
            ' entries down by one, so the offset compensates. Example: [2, 5] removes the item at
            ' 2, then the one now at 4. List view Tags still hold the old positions until the view
            ' is rebuilt.
            LiveDoc = LiveDocList.Items(LiveDocIndex - DeletionDelay)
            If Not DoRemoveAllRevisions(LiveDoc) Then
                MsgBox("Revisions folder could not be completely deleted.", _
                       MsgBoxStyle.Exclamation, _
                       "Live!Doc Monitor")
            End If
            LiveDoc.RemoveLIVEFile(Configuration.MyLiveDocsFolder)
            LiveDocList.Items.Remove(LiveDoc)
            DeletionDelay += 1
        Next
        DoSaveLiveDocList()
    End Sub

    ''' <summary>
    ''' Removes all copies associated to the aLiveDoc document
    ''' </summary>
    ''' <param name="aLiveDoc">The owner Live!Doc</param>
    ''' <param name="RemoveCopiesOnDisk">Defines whether the copy files must be removed from the disk.</param>
    ''' <returns>Returns False if not all copies have been deleted. Copies cannot be completely deleted because
    ''' they are protected or the disk is not ready for write.</returns>
    ''' <remarks></remarks>
    Private Function RemoveLiveDocCopies(ByVal aLiveDoc As LiveDocList.TLiveDoc, _
                                         ByVal RemoveCopiesOnDisk As Boolean) As Boolean
        Dim CopyArray As List(Of Integer)
        Dim CopyLocation As LiveDocList.TLiveDocLocation
        Dim FileRemoved As Boolean
        Dim CopyIndex As Integer
        Dim CopyDeletionDelay As Integer

        CopyArray = New List(Of Integer)
        CopyArray.Clear()
        RemoveLiveDocCopies = True
        ' Build up the list of indices to remove
        CopyIndex = 0
        ' The flag stays True only while this loop deletes copy files and is reset right after it,
        ' so code reading it can tell that these deletions come from this method.
        FCopyDeletedBySystem = True
        For Each CopyLocation In aLiveDoc.Copies
            ' Without disk removal, every copy is only dropped from the list. With disk removal, a
            ' copy stays listed only when deleting its file throws. A copy whose file is already
            ' gone is dropped after an information message.
            If RemoveCopiesOnDisk Then
                If My.Computer.FileSystem.FileExists(CopyLocation.FilePath) Then
                    FileRemoved = True
                    Try
                        My.Computer.FileSystem.DeleteFile(CopyLocation.FilePath)
                    Catch ex As Exception
                        MsgBox("The copy file " & CopyLocation.FilePath & " could not be removed." & vbCrLf & _
                               "Please check whether the file is currently locked or protected." _
                               , MsgBoxStyle.Exclamation, "Live!Doc Monitor")
                        FileRemoved = False
                        RemoveLiveDocCopies = False
                    End Try
                    If FileRemoved Then
                        ' registers the index for further removal from the copies list
                        CopyArray.Add(CopyIndex)
                    End If
                Else
                    MsgBox("The copy file " & CopyLocation.FilePath & " does not exist yet." & vbCrLf & _
                           "It will be removed from the copies list.", MsgBoxStyle.Information, "Live!Doc Monitor")
                    CopyArray.Add(CopyIndex)
                End If
            Else
                CopyArray.Add(CopyIndex)
            End If
            CopyIndex += 1
        Next
        FCopyDeletedBySystem = False
        ' Remove the registered copies from the list
        CopyDeletionDelay = 0
        ' CopyArray is built in ascending order, so subtracting the count of earlier removals
        ' keeps each RemoveAt on the intended entry.
        For Each CopyIndex In CopyArray
            ' Remove the removed Copy location
            aLiveDoc.Copies.RemoveAt(CopyIndex - CopyDeletionDelay)
            CopyDeletionDelay += 1
        Next
        ' The list is saved only when at least one copy was removed; the return value stays True
        ' unless a file deletion threw.
        If CopyDeletionDelay > 0 Then
            DoSaveLiveDocList()
        End If
    End Function

    ''' <summary>
    ''' Maps the configured view mode onto the ListView view; a value outside the four cases leaves
    ''' the view unchanged.
    ''' </summary>
    Private Sub DoChangeLiveDocListViewMode(ByVal aListViewMode As TLiveDocListViewMode)
        Select Case aListViewMode
            Case TLiveDocListViewMode.vmLargeIcons
                lvLiveDocuments.View = View.LargeIcon
            Case TLiveDocListViewMode.vmDetails
                lvLiveDocuments.View = View.Details
            Case TLiveDocListViewMode.vmSmallIcons
                lvLiveDocuments.View = View.SmallIcon
            Case TLiveDocListViewMode.vmList
                lvLiveDocuments.View = View.List
        End Select

    End Sub

    ''' <summary>
    ''' Returns False when no Live!Doc is registered, showing a getting-started balloon first if
    ''' notifications are enabled; returns True otherwise.
    ''' </summary>
    Private Function DoCheckIfAnyLiveDoc() As Boolean
        If LiveDocList.Items.Count = 0 Then
            If Configuration.ShowNotifications Then FormMain_Utils.ShowNotificationBalloon("Live!Doc Monitor is now running. To follow the life of a document, right-click on it within the Shell Explorer and select Send to - My Live! Documents. Double-click this icon to view details on your live documents.")
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Checks every Live!Doc against the disk. There are three outcomes: the file exists but its
    ''' hash differs from the stored one, the file is gone but a file with the same hash and last
    ''' revision size sits in its folder, or nothing is found. Each outcome is handed to
    ''' DoRequestUserAction with its own remembered preference. A file that is present but still
    ''' being written is skipped.
    ''' </summary>
    Private Sub DoCheckLiveDocsIntegrity()
        Dim LoopFlag As Boolean
        Dim OldPreference(3) As FileUtils.TCheckIntegrityUserAction
        Dim index As Integer
        Dim LiveDocIndex As Integer

        For index = 0 To 2
            OldPreference(index) = FileUtils.TCheckIntegrityUserAction.ciuaNotDefined
        Next

        ' Removals chosen by the user are only queued during the scan and carried out after it, so
        ' LiveDocIndex keeps pointing at the right documents while the loop runs.
        LiveDocIndexToDelete.Clear()

        LoopFlag = False
        LiveDocIndex = 0
        ' A False result from DoRequestUserAction sets LoopFlag, and the remaining documents are
        ' then not checked; queued removals are still applied.
        While Not LoopFlag And LiveDocIndex < LiveDocList.Items.Count
            Dim LiveDoc As LiveDocList.TLiveDoc
            Dim LiveDocHash As String
            Dim LiveDocCurrentLocation As String
            LiveDoc = LiveDocList.Items(LiveDocIndex)
            LiveDocCurrentLocation = LiveDoc.CurrentLocation(True).FilePath
            ' asuming that hash keeps the same value ...
            LiveDocHash = LiveDoc.CurrentHash
            If My.Computer.FileSystem.FileExists(LiveDocCurrentLocation) Then
                If FileUtils.FileIsFullyCreated(LiveDocCurrentLocation) Then
                    ' Live area status analysis
                    Dim LiveAreaHash As String
                    LiveAreaHash = FileUtils.GetFileMD5Hash(LiveDocCurrentLocation)
                    If LiveAreaHash <> LiveDocHash Then
                        ' Live!Doc composition has changed outside Bkmon's notice ...
                        LoopFlag = (Not DoRequestUserAction(LiveDocIndex, LiveDocCurrentLocation, "", FileUtils.TCheckIntegrityResult.cirHashDiffers, OldPreference(0)))
                    Else
                        ' Live!Doc seems unaltered with respect to last registered revision;
                        If LiveDoc.Lost Then
                            ' Document it's back!
                            DoManageARecovery(LiveDocIndex, LiveDocCurrentLocation)
                        End If
                    End If
                End If
            Else
                Dim NewHashFileLocation As String = ""
                Dim LastRevisionSize As Long
                Dim LiveDocParentFolder As String
                ' Hash and last revision size are considered constant
                LastRevisionSize = LiveDoc.LastRevision.RevisionSize
                ' We look for a file that matches both hash and revision size
                LiveDocParentFolder = My.Computer.FileSystem.GetParentPath(LiveDocCurrentLocation)
                ' Only the parent folder of the last known location is searched, matching both the
                ' last revision size and the stored hash.
                If FileUtils.FindAFileWithTheSameHash(LiveDocParentFolder, LastRevisionSize, LiveDocHash, NewHashFileLocation) Then
                    LoopFlag = Not DoRequestUserAction(LiveDocIndex, LiveDocCurrentLocation, NewHashFileLocation, FileUtils.TCheckIntegrityResult.cirFileNameDiffers, OldPreference(1))
                Else

                    LoopFlag = Not DoRequestUserAction(LiveDocIndex, LiveDocCurrentLocation, "", FileUtils.TCheckIntegrityResult.cirFileLost, OldPreference(2))
                End If
            End If
            LiveDocIndex += 1
        End While
        ' Queued indices were added in ascending scan order, which RemoveLiveDocsList needs for
        ' its offset arithmetic.
        RemoveLiveDocsList(LiveDocIndexToDelete)
    End Sub

    Private Sub DoCopyLiveDocLink(ByVal aLiveDoc As LiveDocList.TLiveDoc)
        If aLiveDoc IsNot Nothing Then
            FormMain_Utils.CopyLiveDocLinkToClipboard(GetSelectedLiveDoc)
            MsgBox("Live!Doc link (" & aLiveDoc.LiveLink & ") has been copied into the clipboard. You can paste it to create a permanent link to the document.", MsgBoxStyle.Information, "Live!Doc Monitor")
        Else
            MsgBox("Please select a Live!Doc before trying to copy its link to the clipboard", MsgBoxStyle.Exclamation, "Live!Doc Monitor")
        End If
    End Sub

    ''' <summary>
    ''' Carries out the action chosen for a Live!Doc during the integrity check and returns True to
    ''' let the check continue. An out-of-range index or an unlisted action returns the Boolean
    ''' default False, which the caller treats as a request to stop.
    ''' </summary>
    Private Function DoExecuteUserAction(ByVal LiveDocIndex As Integer, _
                                         ByVal FilePath As String, _
                                         ByVal NewFilePath As String, _
                                         ByVal UserAction As FileUtils.TCheckIntegrityUserAction) As Boolean
        If (LiveDocIndex >= 0 And LiveDocIndex < LiveDocList.Items.Count) Then
            Select Case UserAction
                Case FileUtils.TCheckIntegrityUserAction.ciuaIsANewRevision
                    ' Registering a revision of the file
                    Dim RevisionDate As DateTime
                    ' The revision is dated by the file's last write time rather than the time of
                    ' the check.
                    RevisionDate = My.Computer.FileSystem.GetFileInfo(FilePath).LastWriteTime
                    DoRegisterARevision(LiveDocIndex, FilePath, RevisionDate, True)
                    ' A new revision of a document marked lost also brings it back through
                    ' DoManageARecovery.
                    If LiveDocList.Items(LiveDocIndex).Lost Then DoManageARecovery(LiveDocIndex, FilePath)
                    Return True
                Case FileUtils.TCheckIntegrityUserAction.ciuaIsANewName
                    ' Registering a relocation / move of the file
                    DoRegisterARelocation(LiveDocIndex, NewFilePath)
                    Return True
                Case FileUtils.TCheckIntegrityUserAction.ciuaRemoveLiveDoc
                    ' Removing the Live!Doc waiting until the full list is revised.
                    LiveDocIndexToDelete.Add(LiveDocIndex)
                    Return True
                Case FileUtils.TCheckIntegrityUserAction.ciuaLiveDocIsLost
                    ' Registering the Live!Doc as lost
                    DoRegisterADeletion(LiveDocIndex)
                    Return True
                Case FileUtils.TCheckIntegrityUserAction.ciuaFindLiveDocManually
                    ' Handles search for the live doc through the file system
                    Return DoFindLiveDocManually(LiveDocIndex)
                Case Else
            End Select
        End If
    End Function

    ''' <summary>
    ''' Trims every Live!Doc to the configured maximum revisions. All documents are processed even
    ''' after a failure, and the result becomes teLiveDocNotExist if any of them does not report
    ''' teOk. The list is saved whatever the outcome.
    ''' </summary>
    Private Function DoCleanUpRevisions() As Global.LiveDocList.TLiveDocResult
        Dim LiveDoc As LiveDocList.TLiveDoc

        DoCleanUpRevisions = Global.LiveDocList.TLiveDocResult.teOk
        For Each LiveDoc In LiveDocList.Items
            If Not (LiveDoc.CleanUpExceededRevisions(Configuration.RevisionsFolder, Configuration.MaxRevisions) = Global.LiveDocList.TLiveDocResult.teOk) Then
                DoCleanUpRevisions = Global.LiveDocList.TLiveDocResult.teLiveDocNotExist
            End If
        Next
        DoSaveLiveDocList()
    End Function


End Class
