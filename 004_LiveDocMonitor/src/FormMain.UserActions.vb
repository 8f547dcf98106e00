' Handles the main window's user commands for monitored live documents: opening documents and
' revisions, recovering lost documents, removing documents, copies and revisions, editing revision
' options, checking the license, and shutting down. Recovery starts in
' DoStartLostDocRecoveryAssistant, which passes the user's choice to the replace, relocate, remove
' or open-folder routines; the replace paths all end in DoReplaceLiveDocWithAFile. Throughout, a
' ListViewItem's Tag is treated as the item's index in LiveDocList.Items, so the list view must be
' rebuilt with DoRefreshList whenever that list changes order or size. Changes to documents are
' persisted through DoSaveLiveDocList, and configuration is saved once on exit.
Imports CommonUtils
Imports LiveDocList
Imports LicenseControl
Imports LiveDocShell

Partial Public Class FormMain
    Inherits Form

#Region "Clean up procedures when the program has to be closed"

    ''' <summary>
    ''' Runs the shutdown steps in order: per-document daily cleaning, then the global revision
    ''' clean-up, then closing the detailed log, then saving the configuration, and only then
    ''' closing the form.
    ''' </summary>
    Private Sub DoExit()

        ' Documents with daily cleaning keep only their latest revisions, the oldest going first
        For Each LiveDoc As TLiveDoc In LiveDocList.Items
            With LiveDoc.RevisionOptions.DailyRevisionsCleaning
                ' The condition is checked again on every pass, so a document with Max 5 and 8
                ' revisions loses its revision at index 0 three times and stops at 5. A disabled
                ' setting removes nothing.
                Do While .Enabled And LiveDoc.Revisions.Count > .Max
                    LiveDoc.RemoveARevision(0, True, True)
                Loop
            End With
        Next
        ' Clean up all the revision folders
        DoCleanUpRevisions()

        ' Terminates the detailed log if active
        If Configuration.DetailedLog Then
            DetailedLog.Finish()
        End If

        ' Save the current GUI appearance in order to restore it in the next running.
        DoSaveGUIAppearance(Configuration)
        ' The GUI appearance is stored into Configuration first so that it is included in this
        ' save.
        Configuration.SaveToFile(Configuration.DefaultConfigurationFile)

        ' No more checks will be done before closing
        Me.FReallyClose = True
        ' Close is called only after FReallyClose is set, so the closing path skips its usual
        ' checks.
        Me.Close()

    End Sub

#End Region

    ''' <summary>
    ''' Passes the document's LiveLink to the shell extension with the "-findcopies" switch. A
    ''' nothing document does nothing, and a False result from ExecuteShellExtension is reported as
    ''' a missing installation.
    ''' </summary>
    Private Sub DoFindCopies(ByVal LiveDoc As TLiveDoc)

        If LiveDoc IsNot Nothing Then

            If Not SysUtils.ExecuteShellExtension(LiveDoc.LiveLink, "-findcopies") Then
                MsgBox("Live!Doc Shell Extensions are not correctly installed in this computer so " + ControlChars.NewLine + _
                       "this option is not available. Please install Live!Doc Shell Extensions and " + ControlChars.NewLine + _
                       "try again.", MsgBoxStyle.Exclamation, "Live!Doc Monitor")
            End If

        End If

    End Sub

    ''' <summary>
    ''' Shows an open-file dialog that starts in the parent folder of FilePath. NewFilePath is
    ''' written only when the user confirms, and the return value tells whether a file was chosen.
    ''' </summary>
    Private Function DoAskForAFilePath(ByVal FilePath As String, ByRef NewFilePath As String) As Boolean

        Dim OpenFileDialog As New OpenFileDialog
        Dim FolderPath As String

        FolderPath = My.Computer.FileSystem.GetParentPath(FilePath)
        With OpenFileDialog
            .Title = "Locate the live document"
            .InitialDirectory = FolderPath
            If .ShowDialog = DialogResult.OK Then
                NewFilePath = .FileName
                Return True
            Else
                Return False
            End If
        End With

    End Function

    ''' <summary>
    ''' Lets the user point to the new location of the document at LiveDocIndex. An index outside
    ''' LiveDocList.Items returns False with no dialog. The loop asks again whenever the chosen file
    ''' is still being written or locked, and exits only when the user cancels (False) or when a
    ''' usable file is accepted (True).
    ''' </summary>
    Private Function DoFindLiveDocManually( _
      ByVal LiveDocIndex As Integer) As Boolean

        Dim NewFilePath As String
        Dim CurrentLiveDocHash As String
        Dim NewFileHash As String
        Dim FileLastWriteTime As DateTime
        Dim IsReplacing As Boolean

        If (LiveDocIndex >= 0) And (LiveDocIndex < Me.LiveDocList.Items.Count) Then

            Dim LiveDoc As TLiveDoc
            Dim FilePath As String

            LiveDoc = Me.LiveDocList.Items(LiveDocIndex)

            ' The dialog opens in the folder of the document's last known location.
            FilePath = LiveDoc.CurrentLocation(True).FilePath
            NewFilePath = ""
            IsReplacing = True
            Do While IsReplacing
                If DoAskForAFilePath(FilePath, NewFilePath) Then
                    ' A file that is not fully created cannot be hashed reliably, so it is
                    ' rejected and the user is asked again.
                    If FileUtils.FileIsFullyCreated(NewFilePath) Then

                        ' The new file location and name are registered
                        DoRegisterARelocation(LiveDocIndex, NewFilePath)

                        ' The relocation is registered before the content check, so the new path
                        ' is recorded even when the contents match. Only a different MD5 hash also
                        ' registers the file as a new revision, dated by its LastWriteTime.
                        NewFileHash = FileUtils.GetFileMD5Hash(NewFilePath)
                        CurrentLiveDocHash = LiveDoc.CurrentHash
                        If NewFileHash <> CurrentLiveDocHash Then

                            ' Different files with the same name and the same location
                            ' Ask for an action to the user even if the file has the same LastWriteTime date
                            ' because he replaced the old live document with a new one with the same name
                            ' to the same location, I have to adjust the revision folder and
                            FileLastWriteTime = My.Computer.FileSystem.GetFileInfo(NewFilePath).LastWriteTime

                            ' Register the new LiveDoc in the Revisions, Copies, Tag Cloud databases,...
                            DoRegisterARevision(LiveDocIndex, NewFilePath, FileLastWriteTime, True)

                        End If
                        IsReplacing = False
                        Return True
                    Else
                        ' The file could be already present but currently being used so it could not be compared
                        ' with the lost live document.
                        MsgBox("The selected file is currently in use so it could not be compared to the " + ControlChars.NewLine + _
                               "lost live document. Please close the application that uses it and try again", MsgBoxStyle.Information, "Live!Doc Monitor")
                    End If
                Else
                    IsReplacing = False
                    Return False
                End If
            Loop

        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Looks up the document's list index by its current hash and delegates to the index overload.
    ''' Any index outside the list makes that overload return False without showing the dialog.
    ''' </summary>
    Private Function DoFindLiveDocManually( _
      ByVal aLiveDoc As TLiveDoc) As Boolean

        Dim LiveDocListIndex As Integer

        LiveDocListIndex = Me.LiveDocList.FindItemByHash(aLiveDoc.CurrentHash)

        Return DoFindLiveDocManually(LiveDocListIndex)

    End Function

    ''' <summary>
    ''' Opens the parent folder of the document's last known location. When WarnIfLost is set, a
    ''' lost document first gets an informational message, because the folder may no longer hold it.
    ''' </summary>
    Private Sub DoOpenCurrentLocationFolder(ByVal LiveDoc As TLiveDoc, ByVal WarnIfLost As Boolean)

        If LiveDoc IsNot Nothing Then

            If LiveDoc.Lost And WarnIfLost Then
                MsgBox("That live document is currently lost so I will open the folder in which it was last located.", MsgBoxStyle.Information, "Live!Doc Monitor")
            End If

            Dim CurrentLocation As String
            Dim FolderPath As String

            CurrentLocation = LiveDoc.CurrentLocation(True).FilePath
            FolderPath = My.Computer.FileSystem.GetParentPath(CurrentLocation)
            FileUtils.OpenFolderWindow(FolderPath)

        End If

    End Sub

    ''' <summary>
    ''' Restores a lost document by copying ReplacingFile to its last known path. ReplacingFileType
    ''' only changes the wording of the messages. An existing file at that path is overwritten only
    ''' after the user confirms. A locked file there stops the operation with no copy.
    ''' </summary>
    Private Sub DoReplaceLiveDocWithAFile(ByVal aLiveDoc As TLiveDoc, ByVal ReplacingFile As String, ByVal ReplacingFileType As String)

        Dim CurrentLocation As String
        Dim ReplaceFile As Boolean
        Dim CopiedLiveDocIndex As Integer

        ReplaceFile = True

        ' The document is lost, so its place is the location it had before the loss.
        CurrentLocation = aLiveDoc.CurrentLocation(True).FilePath

        ' When no file exists at the target path, ReplaceFile stays True and the copy goes ahead
        ' without a question.
        If My.Computer.FileSystem.FileExists(CurrentLocation) Then
            If FileUtils.FileIsFullyCreated(CurrentLocation) Then
                ReplaceFile = MsgBox("A file is currently located at " + CurrentLocation + "." + ControlChars.NewLine + _
                                     "Do you really want to replace it with the " + ReplacingFileType + " of the live document?", _
                                     MsgBoxStyle.YesNo, "Live!Doc Monitor") = MsgBoxResult.Yes
            Else
                MsgBox("A file is currently located at " + CurrentLocation + " and it is currently in use." + ControlChars.NewLine + _
                       "Close the application which is locking it before trying to replace it.", MsgBoxStyle.Exclamation, "Live!Doc Monitor")
                ReplaceFile = False
            End If
        End If

        If ReplaceFile Then

            If My.Computer.FileSystem.FileExists(ReplacingFile) Then
                Try
                    ' The copy is made with overwrite set to True, because the user has already
                    ' agreed to replace any existing file.
                    My.Computer.FileSystem.CopyFile(ReplacingFile, CurrentLocation, True)

                    ' The live document is not visible anymore.
                    ' It has to be removed from the list of the lost ones but it will be monitored again to the list
                    CopiedLiveDocIndex = Me.LiveDocList.FindItemByHash(aLiveDoc.CurrentHash)
                    ' The list index is looked up by the document's stored hash, not the copied
                    ' file's. Any exception from the copy or from this recovery step goes to the
                    ' Catch branch and is reported as a failed copy.
                    DoManageARecovery(CopiedLiveDocIndex, CurrentLocation)

                    MsgBox("Lost live document was successfully recovered. Its " + ReplacingFileType + " is currently " + ControlChars.NewLine + _
                           "available at " + CurrentLocation, MsgBoxStyle.Information, "Live!Doc Monitor")
                Catch ex As Exception
                    MsgBox("A problem occurred trying to copy the " + ReplacingFileType + " file (" + ex.Message + ")." + ControlChars.NewLine + _
                           "The lost document could not be recovered.", MsgBoxStyle.Exclamation, "Live!Doc Monitor")
                End Try
            Else
                MsgBox("The " + ReplacingFileType + " file (" + ReplacingFile + ") has disappeared." + ControlChars.NewLine + _
                       "The lost document could not be recovered.", MsgBoxStyle.Exclamation, "Live!Doc Monitor")
            End If

        End If

    End Sub

    ''' <summary>
    ''' The revision at Count - 1 is taken as the latest one, the same order in which DoExit removes
    ''' index 0 as the oldest. With 3 revisions, the file of Revisions(2) is copied back. A document
    ''' with no revisions only gets a message.
    ''' </summary>
    Private Sub DoReplaceLiveDocWithItsLastRevision(ByVal aLiveDoc As TLiveDoc)

        Dim LastRevisionIndex As Integer
        Dim LastRevisionPath As String

        LastRevisionIndex = aLiveDoc.Revisions.Count
        If LastRevisionIndex > 0 Then

            LastRevisionPath = aLiveDoc.Revisions(LastRevisionIndex - 1).FilePath
            DoReplaceLiveDocWithAFile(aLiveDoc, LastRevisionPath, "last revision")

        Else
            MsgBox("The document has not any registered revision. The action could not be executed.", MsgBoxStyle.Exclamation, "Live!Doc Monitor")
        End If

    End Sub

    ''' <summary>
    ''' Returns the selection dialog's result; aCopyToReplace receives the chosen copy's path
    ''' through ByRef.
    ''' </summary>
    Private Function DoSelectACopyToReplace(ByVal aCopiesList As List(Of TLiveDocLocation), ByRef aCopyToReplace As String) As Boolean

        Dim FormSelectCopyToReplace As New FormSelectCopyToReplace
        Return FormSelectCopyToReplace.Execute(aCopiesList, aCopyToReplace)

    End Function

    ''' <summary>
    ''' Lets the user pick one of the registered copies and restores the lost document from it.
    ''' Cancelling the picker does nothing, and a document with no copies only gets a message.
    ''' </summary>
    Private Sub DoReplaceLiveDocWithACopy(ByVal aLiveDoc As TLiveDoc)

        Dim CopiesCount As Integer
        Dim SelectedCopy As String

        CopiesCount = aLiveDoc.Copies.Count
        If CopiesCount > 0 Then
            SelectedCopy = ""
            If DoSelectACopyToReplace(aLiveDoc.Copies, SelectedCopy) Then
                DoReplaceLiveDocWithAFile(aLiveDoc, SelectedCopy, "selected copy")
            End If
        Else
            MsgBox("The document has not any registered copy. The action could not be executed.", MsgBoxStyle.Exclamation, "Live!Doc Monitor")
        End If

    End Sub

    ''' <summary>
    ''' Shows the recovery assistant and carries out the chosen option. Each option maps to exactly
    ''' one routine in this file.
    ''' </summary>
    Private Sub DoStartLostDocRecoveryAssistant(ByVal aLiveDoc As TLiveDoc)

        Dim FormLostDocRecovery As New FormLostDocRecovery
        Dim RecoveryOption As FormLostDocRecovery.TLostDocRecoveryOption

        RecoveryOption = FormLostDocRecovery.Execute(aLiveDoc)
        Select Case RecoveryOption
            Case FormLostDocRecovery.TLostDocRecoveryOption.ldroRecoverFromLastRevision
                DoReplaceLiveDocWithItsLastRevision(aLiveDoc)

            Case FormLostDocRecovery.TLostDocRecoveryOption.ldroRecoverFromCopy
                DoReplaceLiveDocWithACopy(aLiveDoc)

            Case FormLostDocRecovery.TLostDocRecoveryOption.ldroFindLiveDocManually
                DoFindLiveDocManually(aLiveDoc)

            Case FormLostDocRecovery.TLostDocRecoveryOption.ldroRemoveLiveDoc
                DoRemoveALiveDoc(aLiveDoc)

            Case FormLostDocRecovery.TLostDocRecoveryOption.ldroOpenFolderItWasLocated
                ' No extra warning is shown here, because the user reached this point from the
                ' lost-document assistant.
                DoOpenCurrentLocationFolder(aLiveDoc, False)

            Case FormLostDocRecovery.TLostDocRecoveryOption.ldroLiveDocIsLost
                ' Nothing to do: he wants to try again to recover the live document next time
        End Select

    End Sub

    ''' <summary>
    ''' A lost document opens the recovery assistant instead of a file. Any other document opens at
    ''' CurrentLocation(False), while the lost-document paths in this file use
    ''' CurrentLocation(True).
    ''' </summary>
    Private Sub DoOpenLiveDoc(ByVal aLiveDoc As TLiveDoc)

        If aLiveDoc IsNot Nothing Then

            If aLiveDoc.Lost Then
                DoStartLostDocRecoveryAssistant(aLiveDoc)
            Else
                FileUtils.OpenDocument(aLiveDoc.CurrentLocation(False).FilePath)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Opens or manages the revision at aRevisionIndex; an index outside Revisions does nothing.
    ''' Only older revisions offer review, restore or remove through FormRevisionAction. The latest
    ''' revision (index Count - 1) is simply opened. A revision whose file is gone can be dropped
    ''' from the list.
    ''' </summary>
    Private Sub DoOpenLiveDocRevision(ByVal aLiveDoc As TLiveDoc, ByVal aRevisionIndex As Integer)

        If aLiveDoc IsNot Nothing Then
            If (aRevisionIndex >= 0) And (aRevisionIndex < aLiveDoc.Revisions.Count) Then

                Dim aRevision As LiveDocList.TLiveDocRevision

                aRevision = aLiveDoc.Revisions(aRevisionIndex)

                If My.Computer.FileSystem.FileExists(aRevision.FilePath) Then

                    ' Revision file exists. I open it.
                    If aRevisionIndex < aLiveDoc.Revisions.Count - 1 Then
                        ' This revision is not the most recent one such as the selected live document
                        Dim FormRevisionAction As New FormRevisionAction
                        FormRevisionAction.Setup(aRevision.RevisionDate)
                        Select Case FormRevisionAction.Execute
                            Case FileUtils.TRevisionAction.raReviewIt
                                FileUtils.OpenDocument(aRevision.FilePath)

                            Case FileUtils.TRevisionAction.raSetAsCurrent
                                ' Each result of BackToARevision gets its own message; results
                                ' that are not listed show nothing.
                                Select Case aLiveDoc.BackToARevision(aRevisionIndex)
                                    Case TLiveDocResult.teOk
                                        MsgBox("The selected revision has become the current live document.", MsgBoxStyle.Information, "Live!Doc Monitor")
                                    Case TLiveDocResult.teWrongLiveDocIndex
                                        MsgBox("The selected revisions seems to be removed from the list so it could not be set as the current document.", MsgBoxStyle.Exclamation, "Live!Doc Monitor")
                                    Case TLiveDocResult.teRevisionCanNotBeRegistered
                                        MsgBox("The current document seems to be currently in use." + ControlChars.NewLine + _
                                               "Please close it before trying to set the revision as the current document.", MsgBoxStyle.Exclamation, "Live!Doc Monitor")
                                End Select

                            Case FileUtils.TRevisionAction.raRemoveIt
                                ' The list is saved only on teOk, so a failed removal leaves the
                                ' stored list as it was.
                                Select Case aLiveDoc.RemoveARevision(aRevisionIndex, True, True)
                                    Case TLiveDocResult.teOk
                                        MsgBox("The selected revision has been successfully removed.", MsgBoxStyle.Information, "Live!Doc Monitor")
                                        Me.DoSaveLiveDocList()
                                    Case TLiveDocResult.teWrongLiveDocIndex
                                        MsgBox("The selected revisions seems to be yet removed.", MsgBoxStyle.Exclamation, "Live!Doc Monitor")
                                    Case TLiveDocResult.teLiveDocNotExist
                                        MsgBox("The revision file seems to be currently in use." + ControlChars.NewLine + _
                                               "Please close it before trying to remove it.", MsgBoxStyle.Exclamation, "Live!Doc Monitor")
                                End Select
                        End Select

                    Else
                        ' This revision is the most recent one such as the selected live document
                        FileUtils.OpenDocument(aRevision.FilePath)
                    End If

                Else
                    If MsgBox("The revision file at " + aRevision.FilePath + " has been removed so it could not be opened." + ControlChars.NewLine + _
                              "Do you want to remove it from the list?", MsgBoxStyle.YesNo, "Live!Doc Monitor") = MsgBoxResult.Yes Then
                        ' The third argument here is False, while the other RemoveARevision calls
                        ' in this file pass True. The list is saved only when removal reports
                        ' teOk.
                        If aLiveDoc.RemoveARevision(aRevisionIndex, True, False) = TLiveDocResult.teOk Then
                            Me.DoSaveLiveDocList()
                        End If
                    End If
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the list view from LiveDocList.Items and refreshes FFamilyList. With SelectPrevious
    ''' set, the old selection is found again in the new items.
    ''' </summary>
    Private Sub DoRefreshList(ByVal SelectPrevious As Boolean)

        Dim CurrentItem As ListViewItem
        Dim aLiveDoc As LiveDocList.TLiveDoc
        Dim CurrentMonitoredLiveDoc As Integer

        If SelectPrevious Then
            ' The old ListViewItem is kept before Clear. Only its Tag is used later, to find the
            ' matching item in the rebuilt list.
            CurrentItem = Me.CurrentlySelectedItem
        Else
            CurrentItem = Nothing
        End If

        Me.lvLiveDocuments.Items.Clear()
        ' The counter runs 0, 1, 2, … over LiveDocList.Items. It therefore matches each document's
        ' position, which the rest of this file reads back from Tag.
        CurrentMonitoredLiveDoc = 0
        For Each aLiveDoc In Me.LiveDocList.Items
            AddNewLiveDocIcon(lvLiveDocuments, aLiveDoc, CurrentMonitoredLiveDoc, Me.Configuration.LiveAreaList)
            CurrentMonitoredLiveDoc += 1
        Next

        Me.FFamilyList = Me.LiveDocList.GetFamilyList
        If SelectPrevious And (Not CurrentItem Is Nothing) Then
            ' Highlight = True only marks the rebuilt item as selected; it does not reassign
            ' CurrentlySelectedItem.
            Me.DoSelectALiveDocIcon(CurrentItem, True)
        End If

    End Sub

    ''' <summary>
    ''' Deletes the whole folder Configuration.RevisionsFolder\&lt;FileHash&gt; with all its
    ''' contents and logs the document's file name. Any exception returns False without a log entry,
    ''' and a nothing document also returns False.
    ''' </summary>
    Private Function DoRemoveAllRevisions(ByVal LiveDoc As TLiveDoc) As Boolean

        If LiveDoc IsNot Nothing Then

            Dim RevisionsFolder As String
            Dim LiveDocName As String

            RevisionsFolder = Configuration.RevisionsFolder + "\" + LiveDoc.FileHash
            LiveDocName = My.Computer.FileSystem.GetName(LiveDoc.CurrentLocation(True).FilePath)
            Try
                My.Computer.FileSystem.DeleteDirectory(RevisionsFolder, FileIO.DeleteDirectoryOption.DeleteAllContents)
                FormLog.DoRegisterLog("All revisions of the file " + LiveDocName + " have been removed")
                Return True
            Catch ex As Exception
                Return False
            End Try

        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Finds the document's index by its current hash and passes it as a one-element list to
    ''' RemoveLiveDocsList. A hash that is not found, or an index outside the list, removes nothing.
    ''' </summary>
    Private Sub DoRemoveALiveDoc(ByVal aLiveDoc As TLiveDoc)
        Dim LiveDocIndex As Integer
        If aLiveDoc IsNot Nothing Then
            LiveDocIndex = Me.LiveDocList.FindItemByHash(aLiveDoc.CurrentHash)
            If (LiveDocIndex >= 0) And (LiveDocIndex < Me.LiveDocList.Items.Count) Then
                Dim LiveDocsToRemove As List(Of Integer)
                LiveDocsToRemove = New List(Of Integer)
                LiveDocsToRemove.Add(LiveDocIndex)
                Me.RemoveLiveDocsList(LiveDocsToRemove)
            End If
        End If
    End Sub

    ''' <summary>
    ''' After one confirmation, removes every selected document. The removal also covers the
    ''' revisions stored for it, as the question text states.
    ''' </summary>
    Private Sub DoRemoveSelectedLiveDocs(ByVal SelectedItems As ListView.SelectedListViewItemCollection)

        Dim LiveDocsIndexToRemove As List(Of Integer)
        Dim SelectedItem As ListViewItem

        If MsgBox("Do you really want to remove these documents from the list of live documents and their stored revisions definitely?", MsgBoxStyle.YesNo, "Live!Doc Monitor") = MsgBoxResult.Yes Then

            LiveDocsIndexToRemove = New List(Of Integer)
            LiveDocsIndexToRemove.Clear()
            ' The Tag indices are copied into a separate list first. SelectedItems reflects the
            ' live selection, which is cleared on the next step.
            For Each SelectedItem In SelectedItems
                LiveDocsIndexToRemove.Add(SelectedItem.Tag)
            Next

            ' When the live docs are removed, the selected icons change
            Me.DoSelectALiveDocIcon(-1, False)

            Me.RemoveLiveDocsList(LiveDocsIndexToRemove)

        End If

    End Sub

    ''' <summary>
    ''' Merges the options of all selected documents into one set for the dialog. Counts take the
    ''' highest Max, Limit and Enabled flags are true if any document has them, and the folder
    ''' size and its units are taken from the document with the largest MaxSizeInBytes. For example,
    ''' revision maxima of 10 and 25 give 25.
    ''' </summary>
    Private Function GetCombinedRevisionOptions( _
      ByVal SelectedItems As ListView.SelectedListViewItemCollection,
      ByRef RevisionsOptionsAreDifferent As Boolean) As TLiveDocRevisionOptions

        ' Starts from a new options object, so each maximum is taken against that object's initial
        ' values. If no selected index is valid, that object is returned unchanged.
        Dim RevisionsOptions As New TLiveDocRevisionOptions
        Dim SelectedItem As ListViewItem
        Dim SelectedIndex As Integer
        Dim aLiveDoc As TLiveDoc
        Dim LiveDocRevisionOptions As TLiveDocRevisionOptions

        RevisionsOptionsAreDifferent = False
        For Each SelectedItem In SelectedItems

            SelectedIndex = SelectedItem.Tag
            ' Tags outside LiveDocList.Items are skipped and do not affect any combined value.
            If (SelectedIndex >= 0) And (SelectedIndex < Me.LiveDocList.Items.Count) Then

                aLiveDoc = Me.LiveDocList.Items(SelectedIndex)

                ' The first selected document's options. If another selected document's options
                ' differ from them, the selected documents do not share the same options.
                If LiveDocRevisionOptions Is Nothing Then LiveDocRevisionOptions = aLiveDoc.RevisionOptions
                With RevisionsOptions
                    .RevisionsCount.Max = Math.Max(.RevisionsCount.Max, aLiveDoc.RevisionOptions.RevisionsCount.Max)
                    If aLiveDoc.RevisionOptions.RevisionsCount.Limit Then
                        .RevisionsCount.Limit = True
                    End If
                    If .RevisionsFolder.MaxSizeInBytes < aLiveDoc.RevisionOptions.RevisionsFolder.MaxSizeInBytes Then
                        ' If different folder options are applied for each live document the maximum size option is chosen.
                        ' Its values are copied, so the dialog never edits a document's own options.
                        .RevisionsFolder.MaxSize = aLiveDoc.RevisionOptions.RevisionsFolder.MaxSize
                        .RevisionsFolder.SizeUnits = aLiveDoc.RevisionOptions.RevisionsFolder.SizeUnits
                    End If
                    If aLiveDoc.RevisionOptions.RevisionsFolder.Limit Then
                        .RevisionsFolder.Limit = True
                    End If
                    .DailyRevisionsCleaning.Max = Math.Max(.DailyRevisionsCleaning.Max, aLiveDoc.RevisionOptions.DailyRevisionsCleaning.Max)
                    If aLiveDoc.RevisionOptions.DailyRevisionsCleaning.Enabled Then
                        .DailyRevisionsCleaning.Enabled = True
                    End If
                End With

                ' Any selected document whose options compare as different from the first one's
                ' sets the flag. The flag is never reset within the loop.
                If aLiveDoc.RevisionOptions <> LiveDocRevisionOptions Then
                    RevisionsOptionsAreDifferent = True
                End If

                If aLiveDoc.Revisions.Count > 0 Then
                    ' MinSizeInBytes becomes the largest last-revision size among the selected
                    ' documents. For example, last revisions of 2 MB and 5 MB give 5 MB. Documents
                    ' without revisions do not count.
                    RevisionsOptions.RevisionsFolder.MinSizeInBytes = Math.Max(RevisionsOptions.RevisionsFolder.MinSizeInBytes, aLiveDoc.LastRevision.RevisionSize)
                End If

            End If

        Next

        Return RevisionsOptions

    End Function

    ''' <summary>
    ''' Assigns the one RevisionsOptions value to every selected document whose Tag is a valid
    ''' index. The list is then saved once, even if no index was valid.
    ''' </summary>
    Private Sub DoApplyRevisionOptionsConfiguration( _
      ByVal RevisionsOptions As TLiveDocRevisionOptions,
      ByVal SelectedItems As ListView.SelectedListViewItemCollection)

        Dim SelectedItem As ListViewItem
        Dim SelectedIndex As Integer
        Dim aLiveDoc As TLiveDoc

        For Each SelectedItem In SelectedItems

            SelectedIndex = SelectedItem.Tag
            If (SelectedIndex >= 0) And (SelectedIndex < Me.LiveDocList.Items.Count) Then

                aLiveDoc = Me.LiveDocList.Items(SelectedIndex)

                ' Set the monitored live doc revision configuration
                aLiveDoc.RevisionOptions = RevisionsOptions

            End If

        Next

        Me.DoSaveLiveDocList()

    End Sub

    ''' <summary>
    ''' Combines the options of the selected documents, asks before overwriting options that differ,
    ''' and shows FormRevisionOptions. If the dialog confirms, the result is applied to all selected
    ''' documents. A limit that was just switched on can optionally be enforced at once.
    ''' </summary>
    Private Sub DoEditRevisionsOptions(ByVal SelectedItems As ListView.SelectedListViewItemCollection)

        Dim RevisionsOptions As TLiveDocRevisionOptions
        Dim ApplyNewOptions As Boolean
        Dim DifferentCurrentRevisionsOptions As Boolean
        Dim LiveDocName As String
        Dim aSelectedLiveDoc As TLiveDoc
        Dim FormRevisionOptions As FormRevisionOptions
        Dim NewRevisionsOptions As TLiveDocRevisionOptions
        Dim CountWasLimited As Boolean
        Dim SizeWasLimited As Boolean
        Dim Answer As MsgBoxResult
        Dim LiveDocResult As LiveDocList.TLiveDocResult

        ' Combine the revision options of all the selected live documents
        ' Get the maximum revision number, the maximum folder size and the maximum and minimum time interval
        ' to clean up the revisions folder
        RevisionsOptions = Me.GetCombinedRevisionOptions(SelectedItems, DifferentCurrentRevisionsOptions)

        ' Show a warning message if the revision options are not the same because the changes will be applied 
        ' to all the live documents
        ApplyNewOptions = True
        If DifferentCurrentRevisionsOptions Then
            ApplyNewOptions = MsgBox("Selected live documents have different revisions options. " + ControlChars.NewLine + _
                                     "Do you really want to set the same revisions options for all the documents?", _
                                     MsgBoxStyle.YesNo, "Live!Doc Monitor") = MsgBoxResult.Yes
        End If

        If ApplyNewOptions Then

            ' Show the revisions configuration dialog box
            LiveDocName = ""
            aSelectedLiveDoc = Nothing
            ' Only a single selection passes its document to the dialog; with several selected,
            ' Setup receives Nothing.
            If SelectedItems.Count = 1 Then
                aSelectedLiveDoc = Me.GetSelectedLiveDoc
                If aSelectedLiveDoc IsNot Nothing Then
                    LiveDocName = aSelectedLiveDoc.Name
                End If
            End If

            FormRevisionOptions = New FormRevisionOptions
            NewRevisionsOptions = RevisionsOptions
            FormRevisionOptions.Setup(Me.Configuration, aSelectedLiveDoc)
            ' The limit flags are captured before the dialog runs, so that the check afterwards
            ' can tell whether a limit went from off to on.
            CountWasLimited = RevisionsOptions.RevisionsCount.Limit
            SizeWasLimited = RevisionsOptions.RevisionsFolder.Limit
            If FormRevisionOptions.Execute(NewRevisionsOptions) Then
                Me.DoApplyRevisionOptionsConfiguration(NewRevisionsOptions, SelectedItems)

                ' If the folder size was not previously limited and now it is
                ' Check if there is any revisions folder which exceed the max size
                If (Not CountWasLimited And RevisionsOptions.RevisionsCount.Limit) _
                  Or (Not SizeWasLimited And RevisionsOptions.RevisionsFolder.Limit) Then
                    Answer = MsgBox("Do you really want to apply revisions folder limits now?", MsgBoxStyle.YesNo, "Live!Doc Monitor")
                    If Answer = MsgBoxResult.Yes Then
                        ' teOk is the only result treated as a successful clean-up.
                        LiveDocResult = Me.DoCleanUpRevisions()
                        If LiveDocResult = TLiveDocResult.teOk Then
                            MsgBox("Revisions folders were successfully cleaned up", MsgBoxStyle.Information, "Live!Doc Monitor")
                        Else
                            MsgBox("Revisions folders were not successfully cleaned up. " + ControlChars.NewLine + _
                                   "Maybe some revisions files were not yet available or were currently in use.", MsgBoxStyle.Exclamation, "Live!Doc Monitor")
                        End If
                        ' Refresh the information of the selected live doc which is showed in the detailed info, revisions and copies list views
                        Me.DoRefreshList(True)
                    End If
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Asks whether the copy files should be deleted from disk as well. Yes deletes them, No only
    ''' drops their registration, and Cancel does nothing. The success message appears only when
    ''' RemoveLiveDocCopies returns True.
    ''' </summary>
    Private Sub DoRemoveAllCopies(ByVal aLiveDoc As TLiveDoc)

        Dim DeleteFile As Boolean
        Dim Answer As MsgBoxResult

        If aLiveDoc IsNot Nothing Then
            If aLiveDoc.Copies.Count > 0 Then

                Answer = MsgBox("Do you want to remove also the copy files of " + aLiveDoc.Name + " on disk?", MsgBoxStyle.YesNoCancel, "Live!Doc Monitor")
                If Answer <> MsgBoxResult.Cancel Then
                    DeleteFile = (Answer = MsgBoxResult.Yes)
                    If Me.RemoveLiveDocCopies(aLiveDoc, DeleteFile) Then
                        MsgBox("All the registered copies of " + aLiveDoc.Name + " were successfully removed.", MsgBoxStyle.Information, "Live!Doc Monitor")
                    End If
                End If

            Else
                MsgBox("This Live!Doc has no registered copies.", MsgBoxStyle.Information, "Live!Doc Monitor")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Checks the license for this machine's ID and sets MaxLiveDocs to the number of documents
    ''' allowed. True means the program may run. Trial expired and corrupted licenses give 0 and
    ''' False. A status not listed below returns False and leaves MaxLiveDocs as it came in.
    ''' </summary>
    Private Function DoReportTrialStatus(ByRef MaxLiveDocs As Integer) As Boolean

        Dim aLicenseControl As TLicenseControl
        Dim MachineID As String
        Dim DaysBeforeExpiring As Integer
        Dim LicenseStatus As TLicenseStatus

        aLicenseControl = New TLicenseControl
        MachineID = aLicenseControl.GetMachineID
        ' DaysBeforeExpiring is passed to LicenseStatus and then shown in the near-expiry message.
        LicenseStatus = aLicenseControl.LicenseStatus(MachineID, DaysBeforeExpiring)

        Select Case LicenseStatus

            Case TLicenseStatus.lsLicensed
                ' The license is valid
                MaxLiveDocs = TLicenseControl.MAX_LIVEDOCS_IN_FULL_VER
                Return True

            Case TLicenseStatus.lsTrialActive
                MsgBox("This trial version is limited to " + TLicenseControl.MAX_LIVEDOCS_IN_TRIAL_VER.ToString + " live documents." + ControlChars.NewLine + ControlChars.NewLine + _
                       "In order to register your copy and get a notification for each new release, please send your machine ID (" + MachineID + ") to support@vendor.example", _
                       MsgBoxStyle.Information, "Live!Doc Monitor")
                MaxLiveDocs = TLicenseControl.MAX_LIVEDOCS_IN_TRIAL_VER
                Return True

            Case TLicenseStatus.lsTrialNearToExpire

                MsgBox("Your license will expire in " + DaysBeforeExpiring.ToString + " days." + ControlChars.NewLine + _
                       "Please contact your supplier to get the full version of Live!Doc Monitor now.", _
                       MsgBoxStyle.Information, "Live!Doc Monitor")
                ' A trial near expiry still receives the full-version document limit, unlike an
                ' active trial.
                MaxLiveDocs = TLicenseControl.MAX_LIVEDOCS_IN_FULL_VER
                Return True

            Case TLicenseStatus.lsTrialExpired

                MsgBox("Your license has expired so Live!Doc Monitor can not be started." + ControlChars.NewLine + _
                       "Please contact to support@vendor.example to get the full version of Live!Doc Monitor now.", _
                       MsgBoxStyle.Exclamation, "Live!Doc Monitor")
                MaxLiveDocs = 0
                Return False

            Case TLicenseStatus.lsCorrupted

                MsgBox("Your license seems to be corrupted so Live!Doc Monitor can not be started." + ControlChars.NewLine + _
                       "In order to fix this issue, please send your machine ID (" + MachineID + ") to support@vendor.example", _
                       MsgBoxStyle.Critical, "Live!Doc Monitor")
                MaxLiveDocs = 0
                Return False

        End Select

    End Function

    ''' <summary>
    ''' Decides what to do with a file whose integrity check returned CheckIntegrityResult, then
    ''' performs that action. The result is False when the user cancels or no action is defined.
    ''' Otherwise it is DoExecuteUserAction's result. For example, choosing an action with the
    ''' answer registered stores it in DoThisAction, and every later call with that variable skips
    ''' the dialog.
    ''' </summary>
    Private Function DoRequestUserAction( _
      ByVal LiveDocIndex As Integer, _
      ByVal FilePath As String, _
      ByVal NewFilePath As String, _
      ByVal CheckIntegrityResult As FileUtils.TCheckIntegrityResult, _
      ByRef DoThisAction As FileUtils.TCheckIntegrityUserAction) As Boolean

        Dim CheckIntegrityUserActionForm As CheckIntegrityUserActionForm
        Dim RequiredAction As FileUtils.TCheckIntegrityUserAction
        Dim IsUserAnswerRegistered As Boolean

        RequiredAction = Nothing
        ' ciuaNotDefined in DoThisAction means no answer has been remembered yet, so the dialog
        ' is shown. Once the user registers an answer, DoThisAction keeps it through ByRef and
        ' later calls reuse it without asking.
        If DoThisAction = FileUtils.TCheckIntegrityUserAction.ciuaNotDefined Then

            ' Ask the first time
            CheckIntegrityUserActionForm = New CheckIntegrityUserActionForm
            With CheckIntegrityUserActionForm
                .Setup(FilePath, NewFilePath, CheckIntegrityResult)
                RequiredAction = .Execute(IsUserAnswerRegistered)
            End With

            ' An answer that is not registered applies to this file only and leaves DoThisAction
            ' as ciuaNotDefined, so the next file asks again.
            If IsUserAnswerRegistered Then
                DoThisAction = RequiredAction
            End If

            If RequiredAction = FileUtils.TCheckIntegrityUserAction.ciuaCancelCheck Then
                Return False
            End If

        Else
            RequiredAction = DoThisAction
        End If

        ' The action runs only when it is neither ciuaCancelCheck nor ciuaNotDefined; AndAlso keeps
        ' DoExecuteUserAction from being called otherwise.
        Return (RequiredAction <> FileUtils.TCheckIntegrityUserAction.ciuaCancelCheck) _
            And (RequiredAction <> FileUtils.TCheckIntegrityUserAction.ciuaNotDefined) _
            AndAlso DoExecuteUserAction(LiveDocIndex, FilePath, NewFilePath, RequiredAction)

    End Function

    ''' <summary>
    ''' Opens the properties dialog for one document; a nothing document shows nothing.
    ''' </summary>
    Private Sub DoShowLiveDocEvolutionGraphs(ByVal aLiveDoc As TLiveDoc)

        Dim aFormLiveDocProperties As FormLiveDocProperties

        If aLiveDoc IsNot Nothing Then

            aFormLiveDocProperties = New FormLiveDocProperties
            aFormLiveDocProperties.Setup(aLiveDoc)
            aFormLiveDocProperties.Execute()

        End If

    End Sub

    Private Sub DoShowLiveDocTagCloud()

        Dim aFormLiveDocTagCloud As New FormLiveDocTagCloud

        ' The tag cloud dialog receives the whole document list and the configuration, not just
        ' the selection.
        aFormLiveDocTagCloud.Execute(Me.LiveDocList, Me.Configuration)

    End Sub

    ''' <summary>
    ''' Works in two modes. Highlight = True only marks the list view item that has the same Tag.
    ''' Highlight = False makes the item current and refreshes the history, copies and revisions
    ''' panels for its document, or disables the tool buttons when its Tag is out of range. A
    ''' Nothing item clears the current selection.
    ''' </summary>
    Private Sub DoSelectALiveDocIcon(ByVal LiveDocItem As ListViewItem, ByVal Highlight As Boolean)

        Dim SelectedItemIndex As Integer
        Dim aLiveDoc As TLiveDoc

        If LiveDocItem IsNot Nothing Then
            If Highlight Then
                ' The item is found by Tag because the item passed in may belong to a list view
                ' that has since been rebuilt.
                SelectedItemIndex = FindItemInList(lvLiveDocuments, LiveDocItem.Tag)
                If (SelectedItemIndex >= 0) And (SelectedItemIndex < lvLiveDocuments.Items.Count) Then
                    lvLiveDocuments.Items(SelectedItemIndex).Selected = True
                End If
            Else
                Me.CurrentlySelectedItem = LiveDocItem
                SelectedItemIndex = LiveDocItem.Tag
                If (SelectedItemIndex >= 0) And (SelectedItemIndex < Me.LiveDocList.Items.Count) Then
                    aLiveDoc = Me.LiveDocList.Items(SelectedItemIndex)

                    RefreshHistory(aLiveDoc)
                    RefreshCopies(aLiveDoc)
                    RefreshRevisions(aLiveDoc)

                    Me.ShowLifeEvolutionGraphsToolStripMenuItem.Enabled = True

                Else
                    DisableToolButtons()
                End If
            End If

        Else

            If Me.CurrentlySelectedItem IsNot Nothing Then
                ' The index is checked against the current list view, since the stored item may
                ' come from before a rebuild.
                If (Me.CurrentlySelectedItem.Index >= 0) And (Me.CurrentlySelectedItem.Index < lvLiveDocuments.Items.Count) Then
                    lvLiveDocuments.Items(Me.CurrentlySelectedItem.Index).Selected = False
                End If
            End If

            If Me.CurrentlySelectedItem IsNot Nothing Then

                Me.CurrentlySelectedItem.Selected = False
                Me.CurrentlySelectedItem = Nothing
                DisableToolButtons()

            End If

        End If

    End Sub

    ''' <summary>
    ''' Selects by list view position. Any index outside the list, such as the -1 passed on removal,
    ''' clears the selection. The CType to ListViewItem makes a bare Nothing call the item overload
    ''' rather than this Integer one.
    ''' </summary>
    Private Sub DoSelectALiveDocIcon(ByRef LiveDocItemIndex As Integer, ByVal Highlight As Boolean)

        If LiveDocItemIndex >= 0 And LiveDocItemIndex < Me.lvLiveDocuments.Items.Count Then
            Me.DoSelectALiveDocIcon(Me.lvLiveDocuments.Items(LiveDocItemIndex), Highlight)
        Else
            Me.DoSelectALiveDocIcon(CType(Nothing, ListViewItem), False)
        End If

    End Sub

End Class
