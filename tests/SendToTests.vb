Imports System.IO
Imports System.Drawing
Imports CommonUtils
Imports LiveDocList
Imports Xunit

''' <summary>
''' The SendTo job as Live!Doc SendTo joins it: the configuration read from Live!Doc.ini, the list
''' loaded, each file sent to life with the configured folders, the list saved.
''' </summary>
Public Class SendToTests

    ''' <summary>
    ''' Builds a one-section Live!Doc.ini whose list file, revisions folder and links folder all
    ''' point inside the temporary folder, so nothing outside it is touched. Area becomes
    ''' LiveArea_1, and the returned path is passed straight to TConfiguration.LoadFromFile.
    ''' </summary>
    Private Shared Function WriteIni(ByVal Folder As TempFolder, ByVal Area As String) As String
        Return Folder.File("Live!Doc.ini",
            "[Live!Doc]" & vbLf &
            "LiveDocList = " & Folder.PathOf("Live!Doc List.xml") & vbLf &
            "RevisionsFolder = " & Folder.PathOf("Revisions") & vbLf &
            "MyLiveDocsFolder = " & Folder.PathOf("My Live! Documents") & vbLf &
            "LiveArea_1 = " & Area & vbLf)
    End Function

    ''' <summary>
    ''' Runs the SendTo sequence against a configuration: load the list, send each file, save once
    ''' at the end. Results are collected per file rather than asserted here, so callers can expect
    ''' teOk on a first send and teLiveDocAlreadyExists on a resend. On the first call the list file
    ''' does not exist yet, and loading it is still expected to return teOk.
    ''' </summary>
    Private Shared Function Send(ByVal Configuration As TConfiguration, ByVal Files As IEnumerable(Of String)) As List(Of TLiveDocResult)
        Dim List As New TLiveDocList
        Dim Results As New List(Of TLiveDocResult)
        Assert.Equal(TLiveDocResult.teOk, List.LoadFromFile(Configuration.LiveDocListFile, -1))
        For Each FilePath As String In Files
            ' Each file gets the current time and True, plus the configured revisions folder,
            ' links folder and AutoAssignFamily. A failing file adds its result code and the loop
            ' carries on.
            Results.Add(List.SendThisFileToLife(FilePath, Now, True, Configuration.RevisionsFolder, Configuration.MyLiveDocsFolder, Configuration.AutoAssignFamily))
        Next
        Assert.Equal(TLiveDocResult.teOk, List.SaveToFile(Configuration.LiveDocListFile))
        Return Results
    End Function

    ''' <summary>
    ''' Two files sit at the root of the live area and three in a subfolder. The subfolder itself is
    ''' never sent; its files are listed and added, giving 2 + 3 = 5 documents.
    ''' </summary>
    <Fact>
    Public Sub SendingTwoFilesAndAFolderListsFiveDocumentsOnceEach()
        Using Folder As New TempFolder
            Dim Area As String = Folder.PathOf("Area")
            Dim Files As New List(Of String) From {Folder.File("Area/a.txt", "one"), Folder.File("Area/b.txt", "two")}
            For I As Integer = 1 To 3
                Folder.File("Area/folder/f" & I & ".txt", "folder " & I)
            Next
            Dim Configuration As New TConfiguration("Live!Doc SendTo")
            ' LoadFromFile returns True for a readable ini, and the single LiveArea_1 key becomes
            ' entry 0 of LiveAreaList.
            Assert.True(Configuration.LoadFromFile(WriteIni(Folder, Area)))
            Assert.Equal(Area, Configuration.LiveAreaList(0))
            Files.AddRange(My.Computer.FileSystem.GetFiles(Path.Combine(Area, "folder")))
            ' FileType reports ftFolder for the directory and ftArchive for a plain file, which is
            ' the distinction a SendTo caller relies on to expand folders.
            Assert.Equal(CommonUtils.FileUtils.TFileType.ftFolder, CommonUtils.FileUtils.FileType(Path.Combine(Area, "folder")))
            Assert.Equal(CommonUtils.FileUtils.TFileType.ftArchive, CommonUtils.FileUtils.FileType(Files(0)))

            Assert.All(Send(Configuration, Files), Sub(R) Assert.Equal(TLiveDocResult.teOk, R))

            ' A fresh list read from disk proves the five documents were saved, not just held in
            ' memory.
            Dim Saved As New TLiveDocList
            Saved.LoadFromFile(Configuration.LiveDocListFile)
            Assert.Equal(5, Saved.Items.Count)
            ' Each sent document leaves exactly one .live file in MyLiveDocsFolder.
            Assert.Equal(5, Directory.GetFiles(Configuration.MyLiveDocsFolder, "*.live").Length)
            For Each Doc As TLiveDoc In Saved.Items
                ' A first send stores exactly one revision, and its file must exist on disk.
                Assert.Single(Doc.Revisions)
                Assert.True(File.Exists(Doc.Revisions(0).FilePath))
            Next

            ' Skip(2) resends only the three folder files. Each is refused as
            ' teLiveDocAlreadyExists, and the saved count stays at 5, so duplicates are never
            ' added.
            Dim Again As List(Of TLiveDocResult) = Send(Configuration, Files.Skip(2))
            Assert.All(Again, Sub(R) Assert.Equal(TLiveDocResult.teLiveDocAlreadyExists, R))
            Saved.LoadFromFile(Configuration.LiveDocListFile)
            Assert.Equal(5, Saved.Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub AFileThatCanNotBeReadIsNotSent()
        Using Folder As New TempFolder
            Dim List As New TLiveDocList
            ' A path that does not exist cannot be hashed, so the send stops with
            ' teLiveDocCanNotBeHashed and no document is added to the list.
            Assert.Equal(TLiveDocResult.teLiveDocCanNotBeHashed, List.SendThisFileToLife(Folder.PathOf("missing.txt"), Now, True, Folder.PathOf("Revisions"), Folder.PathOf("Links"), False))
            Assert.Empty(List.Items)
        End Using
    End Sub

End Class

Public Class ConfigurationTests

    ''' <summary>
    ''' Sets a non-default value for every configuration key, including window position, size and
    ''' column widths, saves, then loads into a new object. Every value must come back unchanged.
    ''' </summary>
    <Fact>
    Public Sub SavedConfigurationLoadsBackEveryKeyOfBothSections()
        Using Folder As New TempFolder
            Dim Saved As New TConfiguration("Live!Doc Monitor")
            With Saved
                .LiveDocListFile = Folder.PathOf("list.xml")
                .RevisionsFolder = Folder.PathOf("Revs")
                .MyLiveDocsFolder = Folder.PathOf("Links")
                .MaxRevisions = 7
                .DetailedLog = True
                .AutoAssignFamily = True
                .StatisticsTime = 3
                .LiveAreaList.AddRange({"/one", "/two"})
                .FilesOfInterest = ".doc .txt"
                .FilesToIgnore = ".tmp"
                .AutoSendFilesOfInterest = True
                .IgnoreSystemFolders = False
                .ShowNotifications = False
                .PublishAutomaticTagCloud = False
                .AutomaticTagCloudFilePath = Folder.PathOf("cloud.html")
                .AutomaticTagCloudTagInfo = 1
                .AutomaticTagCloudParameter = 4
                .GUIAppearance.FormMainAppearance.WindowPosition = New Point(10, 20)
                .GUIAppearance.FormMainAppearance.WindowSize = New Point(640, 480)
                .GUIAppearance.FormMainAppearance.ColumnsWidth.AddRange({100, 50, 75})
            End With
            Dim IniPath As String = Folder.PathOf("Live!Doc.ini")
            Assert.True(Saved.SaveToFile(IniPath))

            Dim Loaded As New TConfiguration("Live!Doc Monitor")
            Assert.True(Loaded.LoadFromFile(IniPath))
            With Loaded
                Assert.Equal(Saved.LiveDocListFile, .LiveDocListFile)
                Assert.Equal(Saved.RevisionsFolder, .RevisionsFolder)
                Assert.Equal(Saved.MyLiveDocsFolder, .MyLiveDocsFolder)
                Assert.Equal(7, .MaxRevisions)
                ' And/Or here are non-short-circuit Boolean operators, so one assertion checks
                ' three flags at once, though a failure will not say which flag was wrong.
                Assert.True(.DetailedLog And .AutoAssignFamily And .AutoSendFilesOfInterest)
                Assert.False(.IgnoreSystemFolders Or .ShowNotifications Or .PublishAutomaticTagCloud)
                Assert.Equal(3, .StatisticsTime)
                Assert.Equal({"/one", "/two"}, .LiveAreaList)
                Assert.Equal(".doc .txt", .FilesOfInterest)
                Assert.Equal(".tmp", .FilesToIgnore)
                Assert.Equal(Saved.AutomaticTagCloudFilePath, .AutomaticTagCloudFilePath)
                Assert.Equal(1, .AutomaticTagCloudTagInfo)
                Assert.Equal(4, .AutomaticTagCloudParameter)
                Assert.Equal(New Point(10, 20), .GUIAppearance.FormMainAppearance.WindowPosition)
                Assert.Equal(New Point(640, 480), .GUIAppearance.FormMainAppearance.WindowSize)
                Assert.Equal({100, 50, 75}, .GUIAppearance.FormMainAppearance.ColumnsWidth)
            End With

            ' A second load replaces the lists instead of adding to them.
            Assert.True(Loaded.LoadFromFile(IniPath))
            ' Two live areas and three column widths, the same counts as saved, mean the earlier
            ' contents were cleared first.
            Assert.Equal(2, Loaded.LiveAreaList.Count)
            Assert.Equal(3, Loaded.GUIAppearance.FormMainAppearance.ColumnsWidth.Count)
        End Using
    End Sub

    ''' <summary>
    ''' Each bad or missing key leaves its default. "many" is not a number, so MaxRevisions stays 5.
    ''' "yes" does not make ShowNotifications true. The absent IgnoreSystemFolders key stays True.
    ''' </summary>
    <Fact>
    Public Sub LoadingKeepsDefaultsForMissingOrBadKeysAndStopsAtAGapInTheLiveAreas()
        Using Folder As New TempFolder
            Dim IniPath As String = Folder.File("Live!Doc.ini",
                "[Live!Doc]" & vbLf & "MaxRevisions = many" & vbLf & "ShowNotifications = yes" & vbLf &
                "FilesOfInterest =  .DOC .Txt " & vbLf & "LiveArea_1 = /a" & vbLf & "LiveArea_3 = /c" & vbLf)
            Dim Configuration As New TConfiguration("Live!Doc Monitor")
            Assert.True(Configuration.LoadFromFile(IniPath))
            Assert.Equal(5, Configuration.MaxRevisions)
            Assert.False(Configuration.ShowNotifications)
            Assert.True(Configuration.IgnoreSystemFolders)
            ' The value "  .DOC .Txt " comes back trimmed and lower-cased as ".doc .txt".
            Assert.Equal(".doc .txt", Configuration.FilesOfInterest)
            ' LiveArea_2 is missing, so reading stops after LiveArea_1 and LiveArea_3 is never
            ' read.
            Assert.Equal({"/a"}, Configuration.LiveAreaList)
            ' No LiveDocList key is given, so the list file keeps its default name.
            Assert.EndsWith("Live!Doc List.xml", Configuration.LiveDocListFile)

            ' A missing ini makes LoadFromFile return False instead of throwing.
            Assert.False(New TConfiguration("x").LoadFromFile(Folder.PathOf("none.ini")))
        End Using
    End Sub

End Class
