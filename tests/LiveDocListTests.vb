Imports System.IO
Imports LiveDocList
Imports Xunit

Public Class LiveDocListTests

    ''' <summary>
    ''' Builds a document with one location dated a day back and, unless told otherwise, the hash
    ''' "H".
    ''' </summary>
    Private Shared Function Doc(ByVal FilePath As String, Optional ByVal Hash As String = "H") As TLiveDoc
        Dim Item As New TLiveDoc With {.FileHash = Hash}
        Item.Locations.Add(New TLiveDocLocation With {.FilePath = FilePath, .LocationDate = Now.AddDays(-1)})
        Return Item
    End Function

    Private Shared Function ListOf(ParamArray Docs As TLiveDoc()) As TLiveDocList
        Dim List As New TLiveDocList
        List.Items.AddRange(Docs)
        Return List
    End Function

    <Fact>
    Public Sub FindItemMatchesIgnoringCaseByPrefixOrFullPathAndByOriginalOrCurrentLocation()
        Dim Moved As TLiveDoc = Doc("/a/Report.doc")
        Moved.Locations.Add(New TLiveDocLocation With {.FilePath = "/b/Report.doc"})
        Dim List As TLiveDocList = ListOf(Doc("/x/one.doc", "A"), Moved)
        ' With the first flag True the search looks at the initial location, so the mixed-case
        ' original path still finds Moved. With it False, only the current location /b/Report.doc
        ' matches, as the next two lines show.
        Assert.Equal(1, List.FindItem("/A/report.DOC", True, True, False))
        Assert.Equal(-1, List.FindItem("/a/Report.doc", False, True, False))
        Assert.Equal(1, List.FindItem("/b/report.doc", False, True, False))
        ' With the second flag False a leading part of the path is enough, so "/b" finds Moved.
        ' With it True the whole path must match.
        Assert.Equal(1, List.FindItem("/b", False, False, False))
        Assert.Equal(-1, List.FindItem("/b", False, True, False))
        Dim FilePath As String = ""
        ' The livedoc: prefix is stripped, and the bare path is handed back through the ByRef
        ' argument.
        Assert.Equal(0, List.LocateItemIndex("livedoc:/x/one.doc", FilePath))
        Assert.Equal("/x/one.doc", FilePath)
        ' The hash lookup ignores case: "h" finds Moved's "H", not the first document's "A".
        Assert.Equal(1, List.FindItemByHash("h"))
    End Sub

    <Fact>
    Public Sub RelocatingAddsALocationOnlyForANewPathOfADocumentNotLost()
        Dim List As TLiveDocList = ListOf(Doc("/a/x.doc"))
        ' The same path in another letter case is no relocation. A new path becomes the current
        ' location and counts one relocation for today.
        Assert.Equal(TLiveDocResult.teLiveDocAlreadyExists, List.Relocating(0, "/A/X.doc"))
        Assert.Equal(TLiveDocResult.teOk, List.Relocating(0, "/b/x.doc"))
        Assert.Equal("/b/x.doc", List.Items(0).CurrentLocation(False).FilePath)
        Assert.Equal(1, List.Items(0).DayStatistics.StatisticsOf(Now).TotalRelocations)
        ' An index past the end gives teLiveDocNotExist here, while Deleting answers such an index
        ' with teWrongLiveDocIndex.
        Assert.Equal(TLiveDocResult.teLiveDocNotExist, List.Relocating(1, "/c/x.doc"))

        ' Deleting only marks the document lost. Its current location then reads empty, unless
        ' CurrentLocation is asked with True for the last known path. A lost document can't be
        ' relocated.
        Assert.Equal(TLiveDocResult.teOk, List.Deleting(0))
        Assert.True(List.Items(0).Lost)
        Assert.Equal("", List.Items(0).CurrentLocation(False).FilePath)
        Assert.Equal("/b/x.doc", List.Items(0).CurrentLocation(True).FilePath)
        Assert.Equal(TLiveDocResult.teLiveDocNotExist, List.Relocating(0, "/c/x.doc"))
        Assert.Equal(TLiveDocResult.teWrongLiveDocIndex, List.Deleting(3))
    End Sub

    <Fact>
    Public Sub CopyingCountsANewCopyOnceAndIsALiveDocCopyFindsIt()
        Dim List As TLiveDocList = ListOf(Doc("/a/x.doc"), Doc("/a/y.doc"))
        Assert.Equal(TLiveDocResult.teOk, List.Copying(1, "/c/y1.doc"))
        Assert.Equal(TLiveDocResult.teOk, List.Copying(1, "/c/y2.doc"))
        ' The third copy repeats the second path in other letter case. It is accepted but neither
        ' stored nor counted again, which leaves two copies and a total of 2.
        Assert.Equal(TLiveDocResult.teOk, List.Copying(1, "/C/Y2.doc"))
        Assert.Equal(2, List.Items(1).Copies.Count)
        Assert.Equal(2.0, List.Items(1).DayStatistics.AccumulatedStatistics(TStatisticParameter.spTotalCopies), 0)
        Assert.Equal(TLiveDocResult.teWrongLiveDocIndex, List.Copying(2, "/c/z.doc"))

        Dim Which As TLiveDoc = Nothing
        Dim Index As Integer
        ' Copies are found ignoring case. A miss resets both ByRef results, to Nothing and -1.
        Assert.True(List.IsALiveDocCopy("/c/Y2.doc", Which, Index))
        Assert.Same(List.Items(1), Which)
        Assert.Equal(1, Index)
        Assert.False(List.IsALiveDocCopy("/c/none.doc", Which, Index))
        Assert.Null(Which)
        Assert.Equal(-1, Index)
    End Sub

    <Fact>
    Public Sub RegisterAHashChangeOverwritesTheLatestRevision()
        Dim Item As TLiveDoc = Doc("/a/x.doc", "OLD")
        Item.Revisions.Add(New TLiveDocRevision With {.RevisionHash = "R1", .RevisionDate = Now})
        Item.Revisions.Add(New TLiveDocRevision With {.RevisionHash = "R2", .RevisionDate = Now})
        Dim List As TLiveDocList = ListOf(Item)
        ' The hash change overwrites the latest revision's hash, R2, instead of appending a
        ' revision, and it sets FileHash as well.
        Assert.Equal(TLiveDocResult.teOk, List.RegisterAHashChange(0, "NEW"))
        Assert.Equal("NEW", Item.FileHash)
        Assert.Equal({"R1", "NEW"}, Item.Revisions.Select(Function(R) R.RevisionHash))
        Assert.Equal(TLiveDocResult.teWrongLiveDocIndex, List.RegisterAHashChange(1, "X"))
    End Sub

    <Fact>
    Public Sub LoadFromFileTrimsToMaxFilesAfterBackingUpTheWholeList()
        Using Folder As New TempFolder
            Dim ListFile As String = Folder.PathOf("list.xml")
            ListOf(Doc("/1"), Doc("/2"), Doc("/3")).SaveToFile(ListFile)
            Dim List As New TLiveDocList
            Dim BackedUp As Boolean
            ' Loading three documents with a maximum of 2 keeps the first two and sets BackedUp.
            ' The untrimmed list goes to "Live!Doc List.xml.backup" in the same folder, whatever
            ' the list file is called.
            Assert.Equal(TLiveDocResult.teOk, List.LoadFromFile(ListFile, BackedUp, 2))
            Assert.True(BackedUp)
            Assert.Equal({"/1", "/2"}, List.Items.Select(Function(D) D.InitialLocation.FilePath))
            Dim Backup As New TLiveDocList
            Backup.LoadFromFile(Folder.PathOf("Live!Doc List.xml.backup"))
            Assert.Equal(3, Backup.Items.Count)

            ' At the limit nothing is trimmed or backed up. A missing file loads as an empty list,
            ' while a file that isn't XML fails with teLiveDocListCanNotBeLoaded.
            Assert.Equal(TLiveDocResult.teOk, List.LoadFromFile(ListFile, BackedUp, 3))
            Assert.False(BackedUp)
            Assert.Equal(TLiveDocResult.teOk, List.LoadFromFile(Folder.PathOf("new.xml")))
            Assert.Empty(List.Items)
            File.WriteAllText(ListFile, "not xml")
            Assert.Equal(TLiveDocResult.teLiveDocListCanNotBeLoaded, List.LoadFromFile(ListFile))
        End Using
    End Sub

    <Fact>
    Public Sub SendThisFileToLifeRefusesTheSameContentUnderAnotherPathAndAssignsTheFolderFamily()
        Using Folder As New TempFolder
            Dim List As New TLiveDocList
            Dim First As String = Folder.File("docs/a.txt", "same")
            ' A file just sent to life has no revisions and belongs to the default family.
            Assert.Equal(TLiveDocResult.teOk, List.SendThisFileToLife(First, Now, False, Folder.PathOf("Revs"), Folder.PathOf("Links"), True))
            Assert.Empty(List.Items(0).Revisions)
            Assert.Equal(TLiveDoc.DEFAULT_FAMILY_NAME, List.Items(0).Family)
            ' The same content under another path is refused as already existing, so a document is
            ' known by its content's hash, not only by its path.
            Assert.Equal(TLiveDocResult.teLiveDocAlreadyExists, List.SendThisFileToLife(Folder.File("other/b.txt", "same"), Now, False, Folder.PathOf("Revs"), Folder.PathOf("Links"), True))

            ' A later file in the same docs folder takes the family of the document already there.
            List.Items(0).Family = "Reports"
            Assert.Equal(TLiveDocResult.teOk, List.SendThisFileToLife(Folder.File("docs/c.txt", "other"), Now, False, Folder.PathOf("Revs"), Folder.PathOf("Links"), True))
            Assert.Equal("Reports", List.Items(1).Family)
            ' The family list holds "Orphan documents" beside "Reports", although both documents
            ' are in Reports.
            Assert.Equal({"Orphan documents", "Reports"}, List.GetFamilyList())
            ' The family's relocation total adds up its two documents' statistics to 2, though
            ' Relocating was never called.
            Assert.Equal(2.0, List.GetFamilyAccumulatedStatistics("Reports", TStatisticParameter.spTotalRelocations), 0)

            ' Untracking removes the document's .live link file from the links folder, and the
            ' second call finds no document for the path.
            Assert.Equal(TLiveDocResult.teOk, List.DontTrackThisFile(First, Folder.PathOf("Links")))
            Assert.False(File.Exists(Folder.PathOf("Links/a.txt.live")))
            Assert.Equal(TLiveDocResult.teLiveDocNotExist, List.DontTrackThisFile(First, Folder.PathOf("Links")))
        End Using
    End Sub

End Class

Public Class LiveDocTests

    <Fact>
    Public Sub CurrentHashAndSizeComeFromTheLatestRevisionAfterTheInitialDate()
        Dim Item As New TLiveDoc With {.FileHash = "F", .FileSize = 1}
        Item.Locations.Add(New TLiveDocLocation With {.FilePath = "/a", .LocationDate = #1/10/2020#})
        Item.Revisions.Add(New TLiveDocRevision With {.RevisionHash = "OLD", .RevisionSize = 5, .RevisionDate = #1/1/2020#})
        ' The only revision predates the initial location's date of 10 January, so the document's
        ' own hash still counts.
        Assert.Equal("F", Item.CurrentHash())
        Item.Revisions.Add(New TLiveDocRevision With {.RevisionHash = "LATE", .RevisionSize = 9, .RevisionDate = #3/1/2020#})
        Item.Revisions.Add(New TLiveDocRevision With {.RevisionHash = "MID", .RevisionSize = 7, .RevisionDate = #2/1/2020#})
        ' LATE wins by its date, 1 March, though MID was added after it, so the latest revision is
        ' chosen by date, not by list order.
        Assert.Equal("LATE", Item.CurrentHash())
        Assert.Equal(9L, Item.CurrentSize())
    End Sub

    <Fact>
    Public Sub RegisterARevisionKeepsTheCountLimitAndTheFolderSizeLimit()
        Using Folder As New TempFolder
            Dim Source As String = Folder.File("doc.txt", "0123456789")
            Dim Item As New TLiveDoc With {.FileHash = "HASH"}
            Item.Locations.Add(New TLiveDocLocation With {.FilePath = Source, .LocationDate = Now})
            Item.RevisionOptions.RevisionsCount.Limit = True
            Item.RevisionOptions.RevisionsCount.Max = 5
            Dim Revs As String = Folder.PathOf("Revs")
            Dim RevisionFile As String = ""
            For I As Integer = 1 To 3
                ' Each call passes 2 as the last argument, and the count stays at 2 despite the
                ' options' Max of 5. The oldest revision's file goes with it, leaving two files,
                ' and RevisionFile comes back holding the newest revision's path.
                Assert.Equal(TLiveDocResult.teOk, Item.RegisterARevision(Source, RevisionFile, #1/1/2020#.AddSeconds(I), Revs, 2))
            Next
            Assert.Equal(2, Item.Revisions.Count)
            Assert.Equal(2, Directory.GetFiles(Item.RevisionsFolder(Revs)).Length)
            Assert.Equal(RevisionFile, Item.LastRevision.FilePath)

            ' Registering again in the same second adds nothing.
            Assert.Equal(TLiveDocResult.teOk, Item.RegisterARevision(Source, RevisionFile, #1/1/2020#.AddSeconds(3), Revs, 2))
            Assert.Equal(2, Item.Revisions.Count)

            Item.RevisionOptions.RevisionsCount.Limit = False
            Item.RevisionOptions.RevisionsFolder.Limit = True
            Item.RevisionOptions.RevisionsFolder.MaxSize = 25
            ' Here the folder limit applies instead. Each revision copies the 10-byte file, so a
            ' third would reach 30, above 25; the oldest goes, and 20 bytes remain.
            Assert.Equal(TLiveDocResult.teOk, Item.RegisterARevision(Source, RevisionFile, #1/1/2020#.AddSeconds(4), Revs, -1))
            Assert.Equal(2, Item.Revisions.Count)
            Assert.Equal(20.0, CommonUtils.FileUtils.FolderSizeInBytes(Item.RevisionsFolder(Revs)), 0)
        End Using
    End Sub

    <Fact>
    Public Sub RemoveAndBackToARevision()
        Using Folder As New TempFolder
            Dim Source As String = Folder.File("doc.txt", "first")
            Dim Item As New TLiveDoc With {.FileHash = "HASH"}
            Item.Locations.Add(New TLiveDocLocation With {.FilePath = Source, .LocationDate = Now})
            Dim RevisionFile As String = ""
            Item.RegisterARevision(Source, RevisionFile, #1/1/2020#, Folder.PathOf("Revs"), -1)
            File.WriteAllText(Source, "changed")
            ' Going back copies the revision's content over the document's file.
            Assert.Equal(TLiveDocResult.teOk, Item.BackToARevision(0))
            Assert.Equal("first", File.ReadAllText(Source))
            Assert.Equal(TLiveDocResult.teWrongLiveDocIndex, Item.BackToARevision(1))

            ' With both flags True, neither the revision nor its file is left, and a second
            ' removal finds no index 0.
            Assert.Equal(TLiveDocResult.teOk, Item.RemoveARevision(0, True, True))
            Assert.Empty(Item.Revisions)
            Assert.False(File.Exists(RevisionFile))
            Assert.Equal(TLiveDocResult.teWrongLiveDocIndex, Item.RemoveARevision(0, True, True))

            Item.RegisterARevision(Source, RevisionFile, #1/2/2020#, Folder.PathOf("Revs"), -1)
            File.Delete(RevisionFile)
            ' With its file gone, the revision can't be restored, and the result is
            ' teLiveDocNotExist rather than an index error.
            Assert.Equal(TLiveDocResult.teLiveDocNotExist, Item.BackToARevision(0))
        End Using
    End Sub

    <Fact>
    Public Sub CreateLIVEFileWritesTheInitialLocationThatTheLinkInfoReadsBack()
        Using Folder As New TempFolder
            Dim Item As New TLiveDoc
            ' Without a location there is nothing to link, so no file is made.
            Assert.False(Item.CreateLIVEFile(Folder.PathOf("Links"), True))
            Item.Locations.Add(New TLiveDocLocation With {.FilePath = "/docs/plan.txt"})
            Item.Locations.Add(New TLiveDocLocation With {.FilePath = "/moved/plan.txt"})
            Assert.True(Item.CreateLIVEFile(Folder.PathOf("Links"), True))
            ' A second call with False as the last argument returns False once the file exists.
            Assert.False(Item.CreateLIVEFile(Folder.PathOf("Links"), False))
            Dim LinkInfo As New TLiveDocLinkInfo
            Assert.True(LinkInfo.LoadFromFile(Item.DefaultLIVEFilePath(Folder.PathOf("Links"))))
            ' The link file carries the initial location, not the moved one, and LiveLink prefixes
            ' that same path with livedoc:.
            Assert.Equal("/docs/plan.txt", LinkInfo.LiveDocInitialLocation)
            Assert.Equal("livedoc:/docs/plan.txt", Item.LiveLink())
            Assert.True(Item.RemoveLIVEFile(Folder.PathOf("Links")))
            ' A file that isn't a valid link gives False rather than an exception.
            Assert.False(LinkInfo.LoadFromFile(Folder.File("bad.live", "<x>")))
        End Using
    End Sub

    <Fact>
    Public Sub DayStatisticsAccumulatePerDay()
        Dim Days As New List(Of TLiveDocDayStatistics)
        Dim Statistics As New TDayStatistics(Days)
        ' Accumulate returns the running total for that day: 2, then 5 at 11 PM the same day. 2
        ' May opens a second entry, and the total over both days is 9.
        Assert.Equal(2, Statistics.Accumulate(#5/1/2020 9:00:00 AM#, TStatisticParameter.spUsageTimeInMinutes, 2))
        Assert.Equal(5, Statistics.Accumulate(#5/1/2020 11:00:00 PM#, TStatisticParameter.spUsageTimeInMinutes, 3))
        Statistics.Accumulate(#5/2/2020#, TStatisticParameter.spUsageTimeInMinutes, 4)
        Assert.Equal(2, Days.Count)
        Assert.Equal(9.0, Statistics.AccumulatedStatistics(TStatisticParameter.spUsageTimeInMinutes), 0)
        ' Asking for a day with no entry returns zeros without adding one, as the unchanged count
        ' of 2 shows.
        Assert.Equal(0, Statistics.StatisticsOf(#6/1/2020#).UsageTimeInMinutes)
        Assert.Equal(2, Days.Count)
        Assert.Equal(0.0, Statistics.AccumulatedStatistics(TStatisticParameter.spTotalCopies), 0)
    End Sub

End Class
