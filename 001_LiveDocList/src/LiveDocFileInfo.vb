' Keeps one tracked document's record: its location history, revisions, copies and per-day
' statistics, plus a small link record saved as XML. Locations and Revisions are appended over
' time, so item 0 is the oldest and pruning removes from the front. Registering a revision copies
' the file into a per-document folder named by FileHash, adds an entry, counts it in the day's
' statistics and then runs CleanUpExceededRevisions, which trims first by count and then by folder
' size. CreateLIVEFile writes a TLiveDocLinkInfo holding the initial path to a ".live" file named
' after the document's first file name.
Imports CommonUtils.FileUtils
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization

Public Class TLiveDoc
    ''' <summary>
    ''' Family reads as the default name until a caller assigns another one.
    ''' </summary>
    Private FFamily As String = DEFAULT_FAMILY_NAME

    Public Const DEFAULT_FAMILY_NAME As String = "Orphan documents"

    ''' <summary>
    ''' Besides being the fallback for CurrentHash, this value names the revision subfolder in
    ''' RevisionsFolder, so changing it points later revisions at a different folder while stored
    ''' revision paths keep the old one.
    ''' </summary>
    Public FileHash As String = ""
    ''' <summary>
    ''' Fallback for CurrentSize when no revision is dated after the initial location.
    ''' </summary>
    Public FileSize As Long = 0
    Public Lost As Boolean = False
    Public Owner As String = ""
    ''' <summary>
    ''' Item 0 is the initial location and the last item is the current one; Name, LiveLink,
    ''' DefaultLIVEFilePath and Age all read item 0.
    ''' </summary>
    Public Locations As New List(Of TLiveDocLocation)
    Private FRevisionsOptions As New TLiveDocRevisionOptions
    Public Revisions As New List(Of TLiveDocRevision)
    ''' <summary>
    ''' Entries are matched by path ignoring case in FindCopy and RegisterACopyRelocation.
    ''' </summary>
    Public Copies As List(Of TLiveDocLocation) = New List(Of TLiveDocLocation)
    Public Statistics As New List(Of TLiveDocDayStatistics)
    ''' <summary>
    ''' Built from the Statistics list when the object is created; DayStatistics exposes it to
    ''' RegisterARevision and GetAgeInInterval.
    ''' </summary>
    Private FDayStatistics As New TDayStatistics(Statistics)

    Public ReadOnly Property Name() As String
        Get
            ' Without any location the name is empty instead of an error.
            If Locations.Count > 0 Then
                Name = My.Computer.FileSystem.GetName(InitialLocation.FilePath)
            Else
                Name = ""
            End If
        End Get
    End Property

    Public Property Family() As String
        Get
            Family = FFamily
        End Get
        Set(ByVal Value As String)
            FFamily = Value
        End Set
    End Property

    ''' <summary>
    ''' Starts from FileHash and keeps the hash of the latest revision dated after the initial
    ''' location. Because Loc rises as matches are found, list order does not matter: with revisions
    ''' dated two days (hash A) and one day (hash B) after the initial date, A wins. On equal dates
    ''' the earlier entry is kept.
    ''' </summary>
    Public Function CurrentHash() As String
        Dim Loc As DateTime = Me.InitialLocation.LocationDate
        Dim Rev As TLiveDocRevision

        CurrentHash = Me.FileHash
        For Each Rev In Me.Revisions
            If Rev.RevisionDate > Loc Then
                CurrentHash = Rev.RevisionHash
                Loc = Rev.RevisionDate
            End If
        Next
    End Function

    ''' <summary>
    ''' Same rule as CurrentHash, applied to sizes, so the two always come from the same revision.
    ''' </summary>
    Public Function CurrentSize() As Long
        Dim Loc As DateTime = Me.InitialLocation.LocationDate
        Dim Rev As TLiveDocRevision

        CurrentSize = Me.FileSize
        For Each Rev In Me.Revisions
            If Rev.RevisionDate > Loc Then
                CurrentSize = Rev.RevisionSize
                Loc = Rev.RevisionDate
            End If
        Next
    End Function

    ''' <summary>
    ''' Returns the last location, or, when BeforeLost is set and the document is Lost, the one
    ''' before it. With three locations that gives index 1; with a single location it still returns
    ''' index 0. With no locations it returns a new object that is not added to the list.
    ''' </summary>
    Public Function CurrentLocation(ByVal BeforeLost As Boolean) As TLiveDocLocation
        Dim LocIndex As Integer
       
        If Me.Locations.Count > 0 Then
            If BeforeLost And Me.Lost Then
                If Me.Locations.Count > 1 Then
                    LocIndex = Me.Locations.Count - 2
                Else
                    LocIndex = Me.Locations.Count - 1
                End If
            Else
                LocIndex = Me.Locations.Count - 1
            End If
            CurrentLocation = Me.Locations.Item(LocIndex)
        Else
            CurrentLocation = New TLiveDocLocation
        End If
    End Function

    ''' <summary>
    ''' On an empty list the returned object is not stored, so changes made to it are lost.
    ''' </summary>
    Public Function InitialLocation() As TLiveDocLocation
        If Me.Locations.Count > 0 Then
            InitialLocation = Me.Locations.Item(0)
        Else
            InitialLocation = New TLiveDocLocation
        End If
    End Function

    Public Function IsCurrentlyLocatedAt(ByVal FolderPath As String) As Boolean
        ' A lost document is treated as located nowhere, whatever its last recorded path.
        If Me.Lost Then
            Return False
        Else
            ' The current path must lie in FolderPath or under it, ignoring case, so a sibling
            ' folder whose name starts with the same text does not match.
            IsCurrentlyLocatedAt = CommonUtils.FileUtils.IsInFolder(Me.CurrentLocation(False).FilePath, FolderPath)
        End If
    End Function

    Public Function LiveLink() As String
        ' The link carries the initial path, not the current one, so it stays the same after
        ' relocations.
        LiveLink = "livedoc:" + Me.InitialLocation.FilePath
    End Function

    Public Function DefaultLIVEFilePath(ByVal MyLiveDocsFolder As String) As String
        Dim LiveDocName As String
        ' This requires at least one location, or Item(0) throws. CreateLIVEFile and
        ' RemoveLIVEFile check the count first.
        Dim LiveDocPath As String = Me.Locations.Item(0).FilePath

        LiveDocName = My.Computer.FileSystem.GetName(LiveDocPath)
        ' For a folder C:\Links and a first path D:\Docs\report.doc this yields
        ' C:\Links\report.doc.live; two documents with the same file name map to the same .live
        ' path.
        DefaultLIVEFilePath = MyLiveDocsFolder + "\" + LiveDocName + ".live"

    End Function

    ''' <summary>
    ''' Returns False when there is no location, or when the .live file exists and overwriting is
    ''' off; otherwise it returns the result of SaveToFile.
    ''' </summary>
    Public Function CreateLIVEFile(ByVal MyLiveDocsFolder As String, ByVal OverwriteIfExists As Boolean) As Boolean
        If Me.Locations.Count > 0 Then
            If My.Computer.FileSystem.DirectoryExists(MyLiveDocsFolder) Then
                Dim LinkInfo As New TLiveDocLinkInfo
                Dim LIVEFilePath As String = DefaultLIVEFilePath(MyLiveDocsFolder)

                LinkInfo.LiveDocInitialLocation = Me.InitialLocation.FilePath

                If My.Computer.FileSystem.FileExists(LIVEFilePath) Then
                    If OverwriteIfExists Then
                        My.Computer.FileSystem.DeleteFile(LIVEFilePath)
                    Else
                        Return False
                    End If
                End If
                Return LinkInfo.SaveToFile(LIVEFilePath)
            Else
                ' After the folder is created, the recursive call takes the existing-folder
                ' branch, so it recurses one level.
                My.Computer.FileSystem.CreateDirectory(MyLiveDocsFolder)
                CreateLIVEFile = CreateLIVEFile(MyLiveDocsFolder, OverwriteIfExists)
            End If
        Else
            Return False
        End If
    End Function


    Public Function RemoveLIVEFile(ByVal MyLiveDocsFolder As String) As Boolean
        ' Guarding the count keeps DefaultLIVEFilePath from throwing on a document with no
        ' locations.
        Dim LIVEFilePath As String = If(Me.Locations.Count > 0, DefaultLIVEFilePath(MyLiveDocsFolder), "")

        If My.Computer.FileSystem.FileExists(LIVEFilePath) Then
            Try
                My.Computer.FileSystem.DeleteFile(LIVEFilePath)
                Return True
            Catch ex As Exception
                Return False
            End Try
        Else
            Return False
        End If
    End Function

    Public Function RevisionsFolder(ByVal LiveDocRevisionsFolder As String) As String
        ' Each document's revisions live in a subfolder of the base folder named by FileHash.
        RevisionsFolder = LiveDocRevisionsFolder + "\" + Me.FileHash
    End Function

    ''' <summary>
    ''' Revisions are appended, so this is the newest added entry; Nothing when there are none.
    ''' </summary>
    Public ReadOnly Property LastRevision() As TLiveDocRevision
        Get
            If Me.Revisions.Count > 0 Then
                Return Me.Revisions.Item(Me.Revisions.Count - 1)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Removes the oldest revisions until the freed bytes cover the excess over MaxSizeInBytes. Any
    ''' failed deletion, or running out of revisions first, ends in teLiveDocNotExist.
    ''' </summary>
    Private Function LimitRevisionsFolderSize(ByVal RevisionsFolder As String) As TLiveDocResult
        Dim FolderSizeInBytes As Double
        Dim DeltaBytes As Double
        Dim DeletedBytes As Double
        Dim RevisionFilePath As String
        Dim RevisionFileSizeInBytes As Long
        Dim aResult As TLiveDocResult = TLiveDocResult.teOk

        With Me.RevisionOptions.RevisionsFolder
            If .Limit Then
                FolderSizeInBytes = CommonUtils.FileUtils.FolderSizeInBytes(RevisionsFolder)
                If FolderSizeInBytes > .MaxSizeInBytes Then
                    DeltaBytes = FolderSizeInBytes - .MaxSizeInBytes
                    DeletedBytes = 0
                    ' Stops once enough bytes are freed, on the first failure, or when the list is
                    ' empty.
                    Do While DeletedBytes < DeltaBytes And aResult = TLiveDocResult.teOk And Me.Revisions.Count > 0
                        RevisionFilePath = Me.Revisions.Item(0).FilePath
                        If My.Computer.FileSystem.FileExists(RevisionFilePath) Then
                            ' The size has to be read before deletion, since the file is gone
                            ' afterwards.
                            RevisionFileSizeInBytes = My.Computer.FileSystem.GetFileInfo(RevisionFilePath).Length
                            If Me.RemoveARevision(0, True, True) = TLiveDocResult.teOk Then
                                DeletedBytes = DeletedBytes + RevisionFileSizeInBytes
                            Else
                                aResult = TLiveDocResult.teLiveDocNotExist
                            End If
                        Else
                            ' A revision whose file is already missing only loses its list entry;
                            ' it frees no bytes, and a teOk result lets the loop continue.
                            aResult = Me.RemoveARevision(0, True, False)
                        End If
                    Loop
                    ' Success needs at least the excess freed. For example, with 120 MB against a
                    ' 100 MB limit, removing files of 8, 7 and 6 MB frees 21 MB against an excess
                    ' of 20 MB.
                    If DeletedBytes >= DeltaBytes Then
                        aResult = TLiveDocResult.teOk
                    Else
                        aResult = TLiveDocResult.teLiveDocNotExist
                    End If
                End If
            End If
        End With
        LimitRevisionsFolderSize = aResult
    End Function

    ''' <summary>
    ''' A negative DefaultMaxRevisions means only the option's Max applies; otherwise the smaller of
    ''' the two does. With 12 revisions, Max 10 and DefaultMaxRevisions 8, the limit is 8 and the 4
    ''' oldest are removed. Size pruning runs afterwards, and only when count pruning ended in teOk.
    ''' </summary>
    Public Function CleanUpExceededRevisions(ByVal BaseRevisionsFolder As String, ByVal DefaultMaxRevisions As Integer) As TLiveDocResult
        Dim aRevisionsFolder As String = RevisionsFolder(BaseRevisionsFolder)
        CleanUpExceededRevisions = TLiveDocResult.teOk
        If Me.RevisionOptions.RevisionsCount.Limit Then
            Dim MaxRevisions As Integer = 0

            If DefaultMaxRevisions < 0 Then
                MaxRevisions = Me.RevisionOptions.RevisionsCount.Max
            Else
                MaxRevisions = Math.Min(DefaultMaxRevisions, Me.RevisionOptions.RevisionsCount.Max)
            End If
            If (Me.Revisions.Count > MaxRevisions) Then
                Dim ExceededRevisionsCount As Integer = Me.Revisions.Count - MaxRevisions
                Do While ExceededRevisionsCount > 0 And CleanUpExceededRevisions = TLiveDocResult.teOk
                    CleanUpExceededRevisions = Me.RemoveARevision(0, True, True)
                    ' A revision whose file could not be deleted still counts as removed, because
                    ' its list entry is already gone, so pruning goes on.
                    If CleanUpExceededRevisions = TLiveDocResult.teOk Or CleanUpExceededRevisions = TLiveDocResult.teLiveDocNotExist Then
                        CleanUpExceededRevisions = TLiveDocResult.teOk
                        ExceededRevisionsCount = ExceededRevisionsCount - 1
                    End If
                Loop
            End If
        End If
        If Me.RevisionOptions.RevisionsFolder.Limit Then
            If CleanUpExceededRevisions = TLiveDocResult.teOk Then
                CleanUpExceededRevisions = LimitRevisionsFolderSize(aRevisionsFolder)
            End If
        End If
    End Function

    Public Function RegisterARevision(ByVal FilePath As String, ByRef RevisionFilePath As String, ByVal aRevisionDate As DateTime, ByVal BaseRevisionsFolder As String, ByVal MaxRevisions As Integer) As TLiveDocResult
        Dim aLiveDocRevision As New TLiveDocRevision
        Dim aRevisionsFolder As String = RevisionsFolder(BaseRevisionsFolder)

        Try
            If Not My.Computer.FileSystem.DirectoryExists(aRevisionsFolder) Then
                My.Computer.FileSystem.CreateDirectory(aRevisionsFolder)
            End If
            ' The name is the revision date as day, month, four-digit year, underscore and 24-hour
            ' time to the second, then an underscore and the source file name; two registrations
            ' in the same second share a name.
            RevisionFilePath = aRevisionsFolder + "\" + Format(aRevisionDate, "ddMMyyyy_HHmmss") + "_" + My.Computer.FileSystem.GetName(FilePath)
            ' When that name already exists, no entry is added; only revisions with exactly this
            ' date get their hash refreshed from the source file.
            If My.Computer.FileSystem.FileExists(RevisionFilePath) Then
                Dim rev As TLiveDocRevision

                For Each rev In Me.Revisions
                    If rev.RevisionDate = aRevisionDate Then
                        rev.RevisionHash = CommonUtils.FileUtils.GetFileMD5Hash(FilePath)
                    End If
                Next
            Else
                My.Computer.FileSystem.CopyFile(FilePath, RevisionFilePath)
                ' Resets attributes such as read-only that the copy may carry from the source, so
                ' RemoveARevision can later delete the file.
                SetAttr(RevisionFilePath, FileAttribute.Normal)
                With aLiveDocRevision
                    .RevisionDate = aRevisionDate
                    ' Hash and size come from the source file at the moment of copying.
                    .RevisionHash = CommonUtils.FileUtils.GetFileMD5Hash(FilePath)
                    .RevisionSize = (New FileInfo(FilePath)).Length
                    .FilePath = RevisionFilePath
                End With
                Me.Revisions.Add(aLiveDocRevision)
                Me.DayStatistics.Accumulate(aRevisionDate, TStatisticParameter.spTotalRevisions, 1)
                ' The new entry is counted first, so a tight limit may prune it again right away.
                RegisterARevision = CleanUpExceededRevisions(BaseRevisionsFolder, MaxRevisions)
            End If
        Catch
            ' Any exception from folder creation, copying, hashing or pruning ends here; an entry
            ' that was already added stays in the list.
            RegisterARevision = TLiveDocResult.teRevisionCanNotBeRegistered
        End Try
    End Function

    Public Function BackToARevision(ByVal aRevisionIndex As Integer) As TLiveDocResult
        'Copies the revision file into the current location
        If (aRevisionIndex >= 0 And aRevisionIndex < Me.Revisions.Count) Then
            Dim aRevision As TLiveDocRevision = Me.Revisions.Item(aRevisionIndex)

            If My.Computer.FileSystem.FileExists(aRevision.FilePath) Then
                Try
                    ' The target is CurrentLocation(True), so for a lost document the revision is
                    ' written to the location before the last; an existing file is overwritten.
                    My.Computer.FileSystem.CopyFile(aRevision.FilePath, Me.CurrentLocation(True).FilePath, True)
                    BackToARevision = TLiveDocResult.teOk
                Catch ex As Exception
                    BackToARevision = TLiveDocResult.teRevisionCanNotBeRegistered
                End Try
            Else
                BackToARevision = TLiveDocResult.teLiveDocNotExist
            End If
        Else
            BackToARevision = TLiveDocResult.teWrongLiveDocIndex
        End If
    End Function

    ''' <summary>
    ''' The list entry is removed before the file is deleted, so a failed deletion returns
    ''' teLiveDocNotExist with the entry already gone. The stored path goes through
    ''' AddApplicationPath before deletion.
    ''' </summary>
    Public Function RemoveARevision(ByVal RevisionItemIndex As Integer, ByVal RemoveTheRevisionItem As Boolean, ByVal RemoveTheRevisionFile As Boolean) As TLiveDocResult
        Dim RevisionFilePath As String

        If (RevisionItemIndex >= 0 And RevisionItemIndex < Me.Revisions.Count) Then
            RevisionFilePath = Me.Revisions.Item(RevisionItemIndex).FilePath
            If RemoveTheRevisionItem Then
                Me.Revisions.RemoveAt(RevisionItemIndex)
            End If
            If RemoveTheRevisionFile Then
                RevisionFilePath = AddApplicationPath("Live!Doc Monitor", RevisionFilePath)
                Try
                    My.Computer.FileSystem.DeleteFile(RevisionFilePath)
                Catch ex As Exception
                    Return TLiveDocResult.teLiveDocNotExist
                End Try
            End If
            Return TLiveDocResult.teOk
        Else
            Return TLiveDocResult.teWrongLiveDocIndex
        End If
    End Function

    Public Property RevisionOptions() As TLiveDocRevisionOptions
        Get
            Return Me.FRevisionsOptions
        End Get
        Set(ByVal Value As TLiveDocRevisionOptions)
            Me.FRevisionsOptions = Value
        End Set
    End Property

    ''' <summary>
    ''' Linear search comparing lower-cased paths; returns the first matching index, or -1.
    ''' </summary>
    Public Function FindCopy(ByVal FindCopyPath As String) As Integer
        Dim index As Integer = 0
        Dim found As Boolean = False
        Do While index < Me.Copies.Count And Not found
            found = Me.Copies.Item(index).FilePath.ToLower = FindCopyPath.ToLower
            If Not found Then
                index = index + 1
            End If
        Loop
        If found Then
            Return index
        Else
            Return -1
        End If
    End Function

    ''' <summary>
    ''' The entry is removed from Copies in every valid case. The file is deleted only if it exists
    ''' and FileIsFullyCreated reports true; otherwise the result is teLiveDocNotExist even though
    ''' the entry is gone.
    ''' </summary>
    Public Function RegisterACopyRemoved(ByVal CopyItemIndex As Integer, ByVal RemoveTheCopyFile As Boolean) As TLiveDocResult
        Dim CopyFilePath As String

        If (CopyItemIndex >= 0 And CopyItemIndex < Me.Copies.Count) Then
            CopyFilePath = Me.Copies.Item(CopyItemIndex).FilePath
            Me.Copies.RemoveAt(CopyItemIndex)
            If RemoveTheCopyFile Then
                If My.Computer.FileSystem.FileExists(CopyFilePath) And FileIsFullyCreated(CopyFilePath) Then
                    My.Computer.FileSystem.DeleteFile(CopyFilePath)
                    Return TLiveDocResult.teOk
                Else
                    Return TLiveDocResult.teLiveDocNotExist
                End If
            Else
                Return TLiveDocResult.teOk
            End If
        Else
            Return TLiveDocResult.teWrongLiveDocIndex
        End If
    End Function

    Public Function RegisterACopyRelocation(ByVal CopyItemIndex As Integer, ByVal NewCopyPath As String) As TLiveDocResult

        If (CopyItemIndex >= 0 And CopyItemIndex < Me.Copies.Count) Then
            ' A new path equal to the current one ignoring case is rejected with
            ' teLiveDocAlreadyExists and nothing changes.
            If Me.Copies.Item(CopyItemIndex).FilePath.ToLower <> NewCopyPath.ToLower Then
                Me.Copies.Item(CopyItemIndex).FilePath = NewCopyPath
                Return TLiveDocResult.teOk
            Else
                Return TLiveDocResult.teLiveDocAlreadyExists
            End If
        Else
            Return TLiveDocResult.teWrongLiveDocIndex
        End If
    End Function

    Public ReadOnly Property DayStatistics() As TDayStatistics
        Get
            Return FDayStatistics
        End Get
    End Property

    ''' <summary>
    ''' Walks day by day from InitialDate and runs at least once, even when EndDate is not later. A
    ''' day without relocations or revisions adds 1. An active day subtracts the number of whole
    ''' days elapsed since InitialDate, and each day with stored statistics subtracts its usage
    ''' minutes as hours. Over a 3-day interval where only the middle day has one revision and no
    ''' usage: +1, then −1, then +1, giving 1. Results below 1 are returned as 1.
    ''' </summary>
    Public Function GetAgeInInterval(ByVal InitialDate As DateTime, ByVal EndDate As DateTime) As Integer
        Dim IntervalLifeInHours As Integer = 0
        Dim IntervalLifeInDays As Integer
        Dim CurrentLifeDay As DateTime
        Dim Relocations, Revisions As Integer

        IntervalLifeInDays = EndDate.Subtract(InitialDate).Days

        CurrentLifeDay = InitialDate
        Do
            Relocations = Me.DayStatistics.StatisticsOf(CurrentLifeDay).TotalRelocations
            Revisions = Me.DayStatistics.StatisticsOf(CurrentLifeDay).TotalRevisions
            If (Relocations + Revisions) = 0 Then
                IntervalLifeInHours = IntervalLifeInHours + 1
            End If
            If Relocations > 0 Or Revisions > 0 Then
                IntervalLifeInHours = IntervalLifeInHours - (IntervalLifeInDays - EndDate.Subtract(CurrentLifeDay).Days)
            End If
            Dim ThisDateStatistics As New TLiveDocDayStatistics
            If Me.DayStatistics.StatisticsOf(CurrentLifeDay, ThisDateStatistics) Then
                ' Minutes divided by 60 give fractional hours; the sum is rounded back to Integer
                ' on assignment.
                IntervalLifeInHours = IntervalLifeInHours - (ThisDateStatistics.UsageTimeInMinutes / 60)
            End If
            CurrentLifeDay = CurrentLifeDay.AddDays(1)
        Loop While CurrentLifeDay < EndDate
        If IntervalLifeInHours < 1 Then
            Return 1
        Else
            Return IntervalLifeInHours
        End If
    End Function

    Public Function Age() As Integer
        ' Measured from the initial location's date up to the current time.
        Age = Me.GetAgeInInterval(Me.InitialLocation.LocationDate, Now)
    End Function

End Class

''' <summary>
''' Holds only the document's initial path, stored in a .live file as an XML-serialized string.
''' </summary>
Public Class TLiveDocLinkInfo
    Public LiveDocInitialLocation As String

    Public Function LoadFromFile(ByVal LIVEFile As String) As Boolean
        Dim LinkInfoSerializer As XmlSerializer = New XmlSerializer(GetType(String))
        ' OpenOrCreate creates an empty file when none exists, so a missing .live file is left
        ' behind with length zero and the method returns False.
        Dim XMLfs As FileStream = New FileStream(LIVEFile, FileMode.OpenOrCreate)
        Dim XMLfi As FileInfo = New FileInfo(LIVEFile)
        Dim XMLSettings As New XmlReaderSettings

        ' With DTDs prohibited and no resolver, the reader will not process document type
        ' definitions or fetch external resources.
        XMLSettings.DtdProcessing = DtdProcessing.Prohibit
        XMLSettings.XmlResolver = Nothing

        ' Cleared first so any False result leaves the path empty.
        Me.LiveDocInitialLocation = ""
        If XMLfi.Length > 0 Then
            Try
                Me.LiveDocInitialLocation = LinkInfoSerializer.Deserialize(XmlReader.Create(XMLfs, XMLSettings))
            Catch ex As Exception
                XMLfs.Close()
                LoadFromFile = False
                Return LoadFromFile
            End Try
            XMLfs.Close()
            LoadFromFile = True
            Return LoadFromFile
        Else
            XMLfs.Close()
            Return False
        End If
    End Function

    Public Function SaveToFile(ByVal LIVEFile As String) As Boolean
        Dim TargetInfo As XmlSerializer = New XmlSerializer(GetType(String))
        ' FileMode.Create truncates an existing file, so a failed Serialize can leave an empty or
        ' partial file behind.
        Dim XMLfs As FileStream = New FileStream(LIVEFile, FileMode.Create)

        'Serializes the property.
        Try
            TargetInfo.Serialize(XMLfs, Me.LiveDocInitialLocation)
        Catch ex As Exception
            XMLfs.Close()
            SaveToFile = False
            Return SaveToFile
        End Try
        XMLfs.Close()
        SaveToFile = True
    End Function
    
End Class
