Imports System.IO
Imports System.Reflection
Imports CommonUtils
Imports LicenseControl
Imports LiveDocList
Imports LiveDocMonitor
Imports Xunit

''' <summary>
''' The rules of Live!Doc Monitor's start, through the monitor's own code where no dialog opens.
''' </summary>
Public Class MonitorTests

    ''' <summary>
    ''' Calls a private instance method by name through reflection, so a renamed or overloaded
    ''' method fails only when the test runs. GetMethod throws AmbiguousMatchException on overloads,
    ''' and an exception inside the method arrives wrapped in a TargetInvocationException.
    ''' </summary>
    Private Shared Function Run(ByVal Monitor As FormMain, ByVal Name As String, ParamArray Args As Object()) As Object
        Return GetType(FormMain).GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Monitor, Args)
    End Function

    ''' <summary>
    ''' A monitor whose configuration points at a list in the test folder holding the given files.
    ''' </summary>
    Private Shared Function MonitorOf(ByVal Folder As TempFolder, ParamArray Files As String()) As FormMain
        ' The configuration is set before any file is sent, so revisions and links land in the
        ' test folder, and notifications stay off.
        Dim Monitor As New FormMain
        With Monitor.Configuration
            .LiveDocListFile = Folder.PathOf("Live!Doc List.xml")
            .RevisionsFolder = Folder.PathOf("Revisions")
            .MyLiveDocsFolder = Folder.PathOf("My Live! Documents")
            .ShowNotifications = False
        End With
        For Each FilePath As String In Files
            ' Each document starts with one revision: later tests count 2 after one more and 3
            ' after two more.
            Monitor.LiveDocList.SendThisFileToLife(FilePath, Now.AddMinutes(-1), True, Monitor.Configuration.RevisionsFolder, Monitor.Configuration.MyLiveDocsFolder, False)
        Next
        Return Monitor
    End Function

    <Fact>
    Public Sub TheLicenceIsATrialWhileLiveDocLicIsThereAndCorruptedWithoutIt()
        Using Folder As New TempFolder
            Dim Licence As New TLicenseControl
            Dim MachineID As String = Licence.GetMachineID()
            Dim Days As Integer
            ' Without Live!Doc.lic the status is corrupted. Any file of that name, even one
            ' holding no serial, gives an active trial with 31 days left.
            Assert.Equal(TLicenseStatus.lsCorrupted, Licence.LicenseStatus(MachineID, Days))
            File.WriteAllText(Folder.PathOf("Live!Doc.lic"), "not a serial")
            Assert.Equal(TLicenseStatus.lsTrialActive, Licence.LicenseStatus(MachineID, Days))
            Assert.Equal(31, Days)
            Assert.Equal(5, TLicenseControl.MAX_LIVEDOCS_IN_TRIAL_VER)
            ' The full version's maximum is checked only to be negative.
            Assert.True(TLicenseControl.MAX_LIVEDOCS_IN_FULL_VER < 0)
        End Using
    End Sub

    <Fact>
    Public Sub ATrialListOverTheLimitIsCutToFiveWithItsBackup()
        Using Folder As New TempFolder
            ' Seven documents are saved, two over the trial's 5. Loading with that maximum cuts
            ' them to five and writes the backup beside the list.
            Dim Files As String() = Enumerable.Range(1, 7).Select(Function(I) Folder.File("area/d" & I & ".txt", "doc " & I)).ToArray()
            MonitorOf(Folder, Files).LiveDocList.SaveToFile(Folder.PathOf("Live!Doc List.xml"))
            Dim List As New TLiveDocList
            Dim BackedUp As Boolean
            Assert.Equal(TLiveDocResult.teOk, List.LoadFromFile(Folder.PathOf("Live!Doc List.xml"), BackedUp, TLicenseControl.MAX_LIVEDOCS_IN_TRIAL_VER))
            Assert.True(BackedUp)
            Assert.Equal(5, List.Items.Count)
            Assert.True(File.Exists(Folder.PathOf("Live!Doc List.xml.backup")))
        End Using
    End Sub

    <Fact>
    Public Sub TheIntegrityCheckRecoversALostDocumentThatIsBackAndLeavesAnUnchangedOneAlone()
        Using Folder As New TempFolder
            Dim Back As String = Folder.File("area/back.txt", "back")
            Dim Monitor As FormMain = MonitorOf(Folder, Back, Folder.File("area/same.txt", "same"))
            ' The file stays where it was, so the check finds the lost document at its last path
            ' again, clears Lost and makes that path current. The unchanged document keeps its
            ' single location and revision.
            Monitor.LiveDocList.Deleting(0)
            Run(Monitor, "DoCheckLiveDocsIntegrity")
            Assert.False(Monitor.LiveDocList.Items(0).Lost)
            Assert.Equal(Back, Monitor.LiveDocList.Items(0).CurrentLocation(False).FilePath)
            Assert.Single(Monitor.LiveDocList.Items(1).Locations)
            Assert.Single(Monitor.LiveDocList.Items(1).Revisions)
        End Using
    End Sub

    <Fact>
    Public Sub TheWatchRegistersCopiesFollowsNewFilesOfInterestAndCarriesARenamedFolderAlong()
        Using Folder As New TempFolder
            Dim Monitor As FormMain = MonitorOf(Folder, Folder.File("area/sub/doc.txt", "doc"))
            Monitor.Configuration.FilesOfInterest = ".txt"
            Monitor.Configuration.AutoSendFilesOfInterest = True
            ' With .txt listed and automatic sending on, a created file with the same content as a
            ' document is registered as its copy. One with new content is sent to life as a second
            ' document.
            Run(Monitor, "DoManageAFileCreated", Folder.File("area/copy.txt", "doc"))
            Run(Monitor, "DoManageAFileCreated", Folder.File("area/new.txt", "new"))
            Assert.Equal(Folder.PathOf("area/copy.txt"), Monitor.LiveDocList.Items(0).Copies(0).FilePath)
            Assert.Equal(Folder.PathOf("area/new.txt"), Monitor.LiveDocList.Items(1).CurrentLocation(False).FilePath)
            ' "xt" is only a part of the listed ".txt".
            Run(Monitor, "DoManageAFileCreated", Folder.File("area/notes.xt", "xt"))
            Assert.Equal(2, Monitor.LiveDocList.Items.Count)
            ' A creation event for the document's own path adds no copy.
            Run(Monitor, "DoManageAFileCreated", Folder.PathOf("area/sub/doc.txt"))
            Assert.Single(Monitor.LiveDocList.Items(0).Copies)

            Directory.Move(Folder.PathOf("area/sub"), Folder.PathOf("area/moved"))
            ' Renaming the folder carries the document inside it to the new path.
            Run(Monitor, "DoManageAFileRenamed", Folder.PathOf("area/sub"), Folder.PathOf("area/moved"))
            Dim Moved As String = Folder.PathOf("area/moved/doc.txt")
            Assert.Equal(Moved, Monitor.LiveDocList.Items(0).CurrentLocation(False).FilePath)
            ' Revision files are named to the second.
            Threading.Thread.Sleep(1000)
            File.WriteAllText(Moved, "doc, revised")
            ' A change event with a new hash adds the second revision.
            Run(Monitor, "DoManageAFileChanged", Moved, FileUtils.GetFileMD5Hash(Moved))
            Assert.Equal(2, Monitor.LiveDocList.Items(0).Revisions.Count)
        End Using
    End Sub

    <Fact>
    Public Sub TheStatisticsTickAddsLostTimeToLostDocumentsAndWorkingTimeToDocumentsInUse()
        Using Folder As New TempFolder
            Dim InUse As String = Folder.File("area/inuse.txt", "in use")
            Dim Monitor As FormMain = MonitorOf(Folder, InUse, Folder.File("area/gone.txt", "gone"), Folder.File("area/idle.txt", "idle"))
            Monitor.LiveDocList.Deleting(1)
            ' The lock is held only around the tick. The exclusively opened file counts as in use
            ' and earns 5 minutes of usage, the deleted document earns 5 lost minutes, and the
            ' idle one earns nothing.
            Using Lock As New FileStream(InUse, FileMode.Open, FileAccess.Read, FileShare.None)
                Run(Monitor, "DoUpdateLiveDocStatistics", Now, 5)
            End Using
            With Monitor.LiveDocList
                Assert.Equal(5.0, .Items(0).DayStatistics.AccumulatedStatistics(TStatisticParameter.spUsageTimeInMinutes))
                Assert.Equal(5.0, .Items(1).DayStatistics.AccumulatedStatistics(TStatisticParameter.spLostTimeInMinutes))
                Assert.Equal(0.0, .Items(2).DayStatistics.AccumulatedStatistics(TStatisticParameter.spUsageTimeInMinutes))
            End With
        End Using
    End Sub

    <Fact>
    Public Sub RemovingAllCopiesDeletesTheirFilesOnlyWhenAsked()
        Using Folder As New TempFolder
            Dim Monitor As FormMain = MonitorOf(Folder, Folder.File("area/doc.txt", "doc"))
            Dim Kept As String = Folder.File("area/kept.txt", "doc")
            Dim Deleted As String = Folder.File("area/deleted.txt", "doc")
            Monitor.LiveDocList.Copying(0, Kept)
            ' With False the copy leaves the list but its file stays; with True the file is
            ' deleted as well.
            Assert.True(CBool(Run(Monitor, "RemoveLiveDocCopies", Monitor.LiveDocList.Items(0), False)))
            Assert.True(File.Exists(Kept))
            Monitor.LiveDocList.Copying(0, Deleted)
            Assert.True(CBool(Run(Monitor, "RemoveLiveDocCopies", Monitor.LiveDocList.Items(0), True)))
            Assert.False(File.Exists(Deleted))
            ' The list on disk has no copies, so removing them also saves the list to the
            ' configured file.
            Dim Saved As New TLiveDocList
            Saved.LoadFromFile(Folder.PathOf("Live!Doc List.xml"))
            Assert.Empty(Saved.Items(0).Copies)
        End Using
    End Sub

    <Fact>
    Public Sub TheReleaseNewsOpenByThemselvesOnlyOnTheFirstExecution()
        Using Folder As New TempFolder, News As New TReleaseNewsManager
            News.Setup("Live!Doc Monitor")
            ' Without ReleaseNews.ini it isn't a first execution. With FirstExecution = 1 it is,
            ' once, and the next call says no, so reading the flag resets it.
            Assert.False(News.IsFirstExecution())
            File.WriteAllText(Folder.PathOf("ReleaseNews.ini"), "[ReleaseNews]" & vbLf & "FirstExecution = 1" & vbLf)
            Assert.True(News.IsFirstExecution())
            Assert.False(News.IsFirstExecution())
        End Using
    End Sub

    <Fact>
    Public Sub ARevisionMadeByTheStartCheckIsNeitherACopyNorAPendingFile()
        Using Folder As New TempFolder
            Dim Changed As String = Folder.File("area/changed.txt", "first")
            Dim Monitor As FormMain = MonitorOf(Folder, Changed)
            ' The form gets its window before the answer is carried out. The DoEvents loop below
            ' then runs the message queue and any watcher events for two seconds before anything
            ' is counted.
            Run(Monitor, "CreateHandle")
            File.WriteAllText(Changed, "second")
            File.SetLastWriteTime(Changed, Now.AddHours(1))
            ' The arguments give index 0, its path, no new path, a hash difference and an answer
            ' already chosen, so no dialog opens.
            Dim Args As Object() = {0, Changed, "", FileUtils.TCheckIntegrityResult.cirHashDiffers, FileUtils.TCheckIntegrityUserAction.ciuaIsANewRevision}
            Assert.True(CBool(Run(Monitor, "DoRequestUserAction", Args)))
            Dim Until As Date = Now.AddSeconds(2)
            Do While Now < Until
                Windows.Forms.Application.DoEvents()
            Loop
            ' The new revision is registered. The revision file it writes is neither taken for a
            ' copy nor left in the private lists of files being created or modified.
            Assert.Equal(2, Monitor.LiveDocList.Items(0).Revisions.Count)
            Assert.Empty(Monitor.LiveDocList.Items(0).Copies)
            For Each Pending As String In {"FilesInCreation", "FilesInModification"}
                Assert.Empty(CType(GetType(FormMain).GetField(Pending, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Monitor), List(Of String)))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub TheLiveAreaWatcherHandlesEachEventOnceHoweverOftenItStartsAndRefusesAMissingArea()
        ' The monitor leaves the temp folder alone, so this live area lies outside it.
        Dim Area As String = Path.Combine("/var/tmp", "livedoc-tests-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Area)
        Try
            Using Folder As New TempFolder
                Dim Monitor As FormMain = MonitorOf(Folder)
                ' Replacing the private DetailedLog field makes the monitor write to a log in the
                ' test folder.
                Dim Log As New TDetailedLog(Folder.PathOf("DetailedLog.txt"))
                Log.Initialize()
                GetType(FormMain).GetField("DetailedLog", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Monitor, Log)
                Monitor.Configuration.DetailedLog = True
                Run(Monitor, "CreateHandle")
                ' A missing folder is refused, while the same area started twice is accepted both
                ' times.
                Assert.False(CBool(Run(Monitor, "DoStartSingleLiveAreaMonitor", Folder.PathOf("missing"))))
                For Start As Integer = 1 To 2
                    Assert.True(CBool(Run(Monitor, "DoStartSingleLiveAreaMonitor", Area)))
                Next
                File.WriteAllText(Path.Combine(Area, "new.dat"), "new")
                Dim Until As Date = Now.AddSeconds(2)
                Do While Now < Until
                    Windows.Forms.Application.DoEvents()
                Loop
                ' The watcher is stopped before Log.Finish, so no late event writes to a finished
                ' log.
                Monitor.MainFSWatcher.EnableRaisingEvents = False
                Log.Finish()
                ' One file write yields exactly one "New file created at" line, so the second
                ' start doesn't double the handling.
                Assert.Single(File.ReadAllLines(Folder.PathOf("DetailedLog.txt")).Where(Function(Line) Line.Contains("New file created at")))
            End Using
        Finally
            Directory.Delete(Area, True)
        End Try
    End Sub

    <Fact>
    Public Sub ClosingTheIntegrityDialogFromItsTitleBarAndAnsweringNoKeepsItOpen()
        Using Dialog As New CheckIntegrityUserActionForm
            Dialog.Setup("/area/doc.txt", "", FileUtils.TCheckIntegrityResult.cirHashDiffers)
            Dim StillOpen As Boolean = False
            ' Execute shows the dialog modally, so both timers tick inside its message loop.
            ' Closer closes the dialog as its title bar would, which brings up a form titled
            ' Live!Doc Monitor, and Answer then finds that form and answers No.
            Dim Answer As New Windows.Forms.Timer With {.Interval = 200}
            AddHandler Answer.Tick, Sub()
                                        For Each Shown As Windows.Forms.Form In Windows.Forms.Application.OpenForms
                                            If Shown IsNot Dialog AndAlso Shown.Visible AndAlso Shown.Text = "Live!Doc Monitor" Then
                                                Answer.Stop()
                                                Shown.DialogResult = Windows.Forms.DialogResult.No
                                                Exit For
                                            End If
                                        Next
                                    End Sub
            Dim Closer As New Windows.Forms.Timer With {.Interval = 200}
            AddHandler Closer.Tick, Sub()
                                        Closer.Stop()
                                        Answer.Start()
                                        Dialog.Close()
                                        ' This is read once Close returns, after the No answer,
                                        ' and the dialog must still be visible. The Accept click
                                        ' then ends it with a new revision.
                                        StillOpen = Dialog.Visible
                                        Dialog.btnAccept.PerformClick()
                                    End Sub
            Closer.Start()
            Dim DoTheSame As Boolean
            Assert.Equal(FileUtils.TCheckIntegrityUserAction.ciuaIsANewRevision, Dialog.Execute(DoTheSame))
            Assert.True(StillOpen)
        End Using
    End Sub

    <Fact>
    Public Sub OnExitOnlyDocumentsWithDailyCleaningKeepJustTheirLatestRevisions()
        Using Folder As New TempFolder
            Dim Monitor As FormMain = MonitorOf(Folder, Folder.File("area/cleaned.txt", "c"), Folder.File("area/kept.txt", "k"))
            For Each Doc As TLiveDoc In Monitor.LiveDocList.Items
                For Hour As Integer = 1 To 2
                    ' Two revisions an hour apart are added to each document's initial one, giving
                    ' three.
                    Doc.RegisterARevision(Doc.CurrentLocation(False).FilePath, "", Now.AddHours(Hour), Monitor.Configuration.RevisionsFolder, -1)
                Next
            Next
            Dim Cleaned As TLiveDoc = Monitor.LiveDocList.Items(0)
            Dim Latest As String = Cleaned.LastRevision.FilePath
            Dim Older As String = Cleaned.Revisions(0).FilePath
            ' Only the first document has daily cleaning enabled. The second only gets a Max of 1,
            ' which on its own changes nothing.
            Cleaned.RevisionOptions.DailyRevisionsCleaning.Enabled = True
            Monitor.LiveDocList.Items(1).RevisionOptions.DailyRevisionsCleaning.Max = 1
            ' DoExit cleans and saves the list. The first document keeps only its latest revision
            ' and loses its older revision's file, while the second keeps all three.
            Run(Monitor, "DoExit")
            Dim Saved As New TLiveDocList
            Saved.LoadFromFile(Folder.PathOf("Live!Doc List.xml"))
            Assert.Equal({Latest}, Saved.Items(0).Revisions.Select(Function(R) R.FilePath))
            Assert.False(File.Exists(Older))
            Assert.True(File.Exists(Latest))
            Assert.Equal(3, Saved.Items(1).Revisions.Count)
        End Using
    End Sub

    <Fact>
    Public Sub TheCombinedRevisionOptionsDifferOnlyWhenTwoSelectedDocumentsDifferAndAreNotTheirOwn()
        Using Folder As New TempFolder
            Dim Monitor As FormMain = MonitorOf(Folder, Folder.File("area/a.txt", "a"), Folder.File("area/b.txt", "b"), Folder.File("area/c.txt", "c"))
            For Each Doc As TLiveDoc In Monitor.LiveDocList.Items.Take(2)
                Doc.RevisionOptions.RevisionsCount.Limit = True
                Doc.RevisionOptions.RevisionsCount.Max = 2
            Next
            With Monitor.LiveDocList.Items(2).RevisionOptions.RevisionsFolder
                .Limit = True
                .MaxSize = 10
                .SizeUnits = TLiveDocRevisionOptions.TSizeUnits.rfsuKbytes
            End With
            Monitor.Configuration.LiveAreaList.Add(Folder.PathOf("area"))
            ' The view is filled from the live area, and each row's Tag holds the document's index
            ' in the list.
            Run(Monitor, "DoRefreshList", False)
            ' The view keeps a selection only once it has its window.
            GetType(Windows.Forms.Control).GetMethod("CreateHandle", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Monitor.lvLiveDocuments, Nothing)
            ' Args(0) is the view's live SelectedItems collection, so it follows each new
            ' selection. The second parameter is ByRef, and reflection writes its result back into
            ' Args(1).
            Dim Args As Object() = {Monitor.lvLiveDocuments.SelectedItems, False}
            Dim Combine As Func(Of Integer(), TLiveDocRevisionOptions) =
                Function(Selected)
                    For Each Item As Windows.Forms.ListViewItem In Monitor.lvLiveDocuments.Items
                        Item.Selected = Selected.Contains(CInt(Item.Tag))
                    Next
                    Return CType(Run(Monitor, "GetCombinedRevisionOptions", Args), TLiveDocRevisionOptions)
                End Function
            ' One document, or two with the same options, gives no difference. Documents 0 and 2
            ' differ, and their combination has both limits on.
            Combine({0})
            Assert.False(CBool(Args(1)))
            Combine({0, 1})
            Assert.False(CBool(Args(1)))
            Dim Combined As TLiveDocRevisionOptions = Combine({0, 2})
            Assert.True(CBool(Args(1)))
            Assert.True(Combined.RevisionsCount.Limit And Combined.RevisionsFolder.Limit)
            ' Changing the combination leaves both documents untouched, so it is a separate
            ' object.
            Combined.RevisionsFolder.Limit = False
            Assert.True(Monitor.LiveDocList.Items(2).RevisionOptions.RevisionsFolder.Limit)
            Assert.False(Monitor.LiveDocList.Items(0).RevisionOptions.RevisionsFolder.Limit)
        End Using
    End Sub

    <Fact>
    Public Sub TheRevisionOptionsDialogShowsAStoredFolderSizeBelowItsMinimumAtTheMinimum()
        Using Dialog As New FormRevisionOptions
            Dim Options As New TLiveDocRevisionOptions
            With Options.RevisionsFolder
                .Limit = True
                .MinSizeInBytes = 100
                .MaxSize = 2
            End With
            GetType(FormRevisionOptions).GetMethod("ShowRevisionOptions", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Dialog, {Options})
            ' The stored size, 2, lies below the minimum of 100, and the dialog shows 100.
            ' NumericUpDown throws when given a value below its Minimum.
            Assert.Equal(100D, Dialog.nudMaxRevisionsFolderSize.Value)
        End Using
    End Sub

    <Fact>
    Public Sub ARememberedAnswerIsCarriedOutWithoutAskingAndCancelStopsTheCheck()
        Using Folder As New TempFolder
            Dim Changed As String = Folder.File("area/changed.txt", "first")
            Dim Moved As String = Folder.File("area/moved.txt", "moved")
            Dim Gone As String = Folder.File("area/gone.txt", "gone")
            Dim Monitor As FormMain = MonitorOf(Folder, Changed, Moved, Gone)
            File.WriteAllText(Changed, "second")
            File.SetLastWriteTime(Changed, Now.AddHours(1))
            File.Move(Moved, Folder.PathOf("area/renamed.txt"))

            Dim Args As Object() = {0, Changed, "", FileUtils.TCheckIntegrityResult.cirHashDiffers, FileUtils.TCheckIntegrityUserAction.ciuaIsANewRevision}
            ' Each call already carries the user's answer, so it is carried out without a dialog.
            ' A new revision makes the file's current hash the document's, a new name makes the
            ' renamed path current, and a lost answer marks the document lost.
            Assert.True(CBool(Run(Monitor, "DoRequestUserAction", Args)))
            Assert.Equal(2, Monitor.LiveDocList.Items(0).Revisions.Count)
            Assert.Equal(FileUtils.GetFileMD5Hash(Changed), Monitor.LiveDocList.Items(0).CurrentHash())

            Args = {1, Moved, Folder.PathOf("area/renamed.txt"), FileUtils.TCheckIntegrityResult.cirFileNameDiffers, FileUtils.TCheckIntegrityUserAction.ciuaIsANewName}
            Assert.True(CBool(Run(Monitor, "DoRequestUserAction", Args)))
            Assert.Equal(Folder.PathOf("area/renamed.txt"), Monitor.LiveDocList.Items(1).CurrentLocation(False).FilePath)

            Args = {2, Gone, "", FileUtils.TCheckIntegrityResult.cirFileLost, FileUtils.TCheckIntegrityUserAction.ciuaLiveDocIsLost}
            Assert.True(CBool(Run(Monitor, "DoRequestUserAction", Args)))
            Assert.True(Monitor.LiveDocList.Items(2).Lost)

            Args = {2, Gone, "", FileUtils.TCheckIntegrityResult.cirFileLost, FileUtils.TCheckIntegrityUserAction.ciuaRemoveLiveDoc}
            ' The remove answer for document 2 still returns True, while cancel returns False to
            ' stop the check.
            Assert.True(CBool(Run(Monitor, "DoRequestUserAction", Args)))
            Args = {0, Changed, "", FileUtils.TCheckIntegrityResult.cirHashDiffers, FileUtils.TCheckIntegrityUserAction.ciuaCancelCheck}
            Assert.False(CBool(Run(Monitor, "DoRequestUserAction", Args)))

            Dim Saved As New TLiveDocList
            Saved.LoadFromFile(Folder.PathOf("Live!Doc List.xml"))
            ' The saved list still holds the third document, marked lost.
            Assert.True(Saved.Items(2).Lost)
        End Using
    End Sub

End Class

Public Class MonitorJobTests

    ''' <summary>
    ''' Looks the method up on the object's own type, so any form can be driven.
    ''' </summary>
    Private Shared Function Run(ByVal Target As Object, ByVal Name As String, ParamArray Args As Object()) As Object
        Return Target.GetType().GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Target, Args)
    End Function

    <Fact>
    Public Sub SavingTheListPublishesTheAutomaticTagCloudByTheStoredStatistic()
        Using Folder As New TempFolder
            Dim Monitor As New FormMain
            With Monitor.Configuration
                .LiveDocListFile = Folder.PathOf("list.xml")
                .PublishAutomaticTagCloud = True
                .AutomaticTagCloudFilePath = Folder.PathOf("cloud.html")
                .AutomaticTagCloudTagInfo = TTagCloud.TTaggedInformation.tiLiveDocuments
                .AutomaticTagCloudParameter = TStatisticParameter.spTotalRevisions
            End With
            For Each Name As String In {"busy.txt", "quiet.txt"}
                Monitor.LiveDocList.SendThisFileToLife(Folder.File(Name, Name), Now, False, Folder.PathOf("Revs"), Folder.PathOf("Links"), False)
            Next
            Monitor.LiveDocList.Items(0).DayStatistics.Accumulate(Now, TStatisticParameter.spTotalRevisions, 9)
            Monitor.LiveDocList.Items(1).DayStatistics.Accumulate(Now, TStatisticParameter.spTotalRevisions, 1)
            ' With publishing on, saving the list also writes the tag cloud of documents by their
            ' total revisions. The busy document's tag links to livedoc: followed by its path.
            Run(Monitor, "DoSaveLiveDocList")
            Assert.True(File.Exists(Folder.PathOf("list.xml")))
            Dim Html As String = File.ReadAllText(Folder.PathOf("cloud.html"))
            Assert.Contains(">busy.txt</a>", Html)
            Assert.Contains("livedoc:" & Folder.PathOf("busy.txt"), Html)

            Monitor.Configuration.PublishAutomaticTagCloud = False
            File.Delete(Folder.PathOf("cloud.html"))
            ' With publishing off, saving writes no cloud.
            Run(Monitor, "DoSaveLiveDocList")
            Assert.False(File.Exists(Folder.PathOf("cloud.html")))
        End Using
    End Sub

    <Fact>
    Public Sub TheCopiesWindowOpensNothingForItsHeaderRow()
        Using Copies As New FormCopies
            Dim Doc As New TLiveDoc
            Doc.Locations.Add(New TLiveDocLocation With {.FilePath = "/area/doc.txt"})
            Doc.Copies.Add(New TLiveDocLocation With {.FilePath = "/area/copy.txt"})
            Assert.True(Copies.Setup(Doc))
            ' Row -1 is the header row, so the click handler must return without opening anything
            ' or throwing.
            Run(Copies, "dgCopies_CellContentClick", Copies.dgCopies, New Windows.Forms.DataGridViewCellEventArgs(2, -1))
        End Using
    End Sub

    <Fact>
    Public Sub AListSavedByAnotherProgramIsReloadedIntoTheView()
        Using Folder As New TempFolder
            Dim Monitor As FormMain = LiveDocMonitor.My.MyProject.Forms.FormMain
            Monitor.Configuration.LiveDocListFile = ".\Live!Doc List.xml"
            Monitor.Configuration.LiveAreaList.Add(Folder.PathOf("area"))
            Dim SentTo As New TLiveDocList
            SentTo.SendThisFileToLife(Folder.File("area/sent.txt", "sent"), Now, False, Folder.PathOf("Revisions"), Folder.PathOf("Links"), False)
            SentTo.SaveToFile(Folder.PathOf("Live!Doc List.xml"))
            ' The handler is called directly with a Changed event for the list file in the test
            ' folder. The monitor reloads the list saved by another TLiveDocList and shows its
            ' file name in the view.
            Run(Monitor, "LiveDocList_FSWatcher_Changed", Nothing, New FileSystemEventArgs(WatcherChangeTypes.Changed, Folder.Path, "Live!Doc List.xml"))
            Assert.Single(Monitor.LiveDocList.Items)
            Assert.Equal("sent.txt", Monitor.lvLiveDocuments.Items(0).Text)
        End Using
    End Sub

    <Fact>
    Public Sub IgnoringFoldersKeepsTheMinimalFoldersAndDropsThePendingFilesUnderThem()
        Using Pending As New FormPendingFilesList, Monitor As New FormMain
            ' Each file path is reduced to its folder, and folders under another listed one are
            ' dropped. /a/b goes under /a and /c/d under /c, but /e/fg stays beside /e/f, since fg
            ' is not a folder under f.
            Dim Folders As List(Of String) = CType(Run(Pending, "GetMinimalFoldersList", New List(Of String) From {"/a/b/x.txt", "/a/y.txt", "/c/z.txt", "/c/d/w.txt", "/e/fg/v.txt", "/e/f/u.txt"}), List(Of String))
            Assert.Equal({"/a", "/c", "/e/f", "/e/fg"}, Folders.OrderBy(Function(F) F))
            ' With /e/fg removed its pending file stays. The list is cleaned in place, folder by
            ' folder and ignoring case, so /A/Y.TXT goes with /a, while /e/f leaves /e/fg/v.txt
            ' alone.
            Folders.Remove("/e/fg")
            Dim Files As New List(Of String) From {"/a/b/x.txt", "/keep/k.txt", "/c/z.txt", "/A/Y.TXT", "/e/fg/v.txt"}
            For Each Folder As String In Folders
                Run(Monitor, "DoCleanUpPendingFiles", Files, Folder, "")
            Next
            Assert.Equal({"/keep/k.txt", "/e/fg/v.txt"}, Files)
        End Using
    End Sub

End Class
