''' <summary>
''' Keeps an in-memory list of tracked documents and saves and loads it as XML, returning
''' TLiveDocResult codes for the expected failures instead of throwing. Callers find a document's
''' list index with FindItem, which matches the original or current path by full path or prefix and
''' ignores case, or with FindItemByHash. They then pass that index to Relocating, Deleting,
''' Copying, DeletingACopy or RegisterAHashChange, and each of these checks the index range first.
''' DontTrackThisFile removes entries and LoadFromFile replaces or trims the list, so any index held
''' from before those calls must be found again. SendThisFileToLife adds a file only when neither
''' its current path nor its MD5 hash is already tracked.
''' </summary>
Public Enum TLiveDocResult
    teOk = 0
    teLiveDocCanNotBeHashed = -1
    teLiveDocAlreadyExists = -2
    teLiveDocNotExist = -3
    teLiveDocListCanNotBeLoaded = -4
    teLiveDocListCanNotBeSaved = -5
    teWrongLiveDocIndex = -6
    teRevisionCanNotBeRegistered = -7
End Enum
Public Enum TStatisticParameter
    spTotalRelocations = 0
    spTotalRevisions = 1
    spTotalCopies = 2
    spLostTimeInMinutes = 3
    spUsageTimeInMinutes = 4
End Enum

Public Class TLiveDocList
    ''' <summary>
    ''' List positions act as handles for the index-based methods. LoadFromFile assigns a new list
    ''' object here, so references to the old list held elsewhere stop seeing changes.
    ''' </summary>
    Public Items As List(Of TLiveDoc) = New List(Of TLiveDoc)
    Private Const LIVEDOCLIST_BACKUP_FILE As String = ".\Live!Doc List.xml.backup"

    Public Function LocateItemIndex(ByVal LiveDocLink As String, ByRef LiveDocFile As String) As Integer
        ' Drops the first eight characters, the length of "livedoc:", so "livedoc:C:\a.doc" yields
        ' "C:\a.doc". That path is returned through LiveDocFile and matched exactly against
        ' original paths. A link shorter than eight characters makes Substring throw.
        LiveDocFile = LiveDocLink.Substring(Len("livedoc:"))
        Return FindItem(LiveDocFile, True, True, False)

    End Function

    ''' <summary>
    ''' Linear scan where the first match wins and both sides are lowercased. A full-path match
    ''' needs equality, while a prefix match only needs StartsWith, which GetFamilyName uses to find
    ''' any document under a folder. BeforeLost is passed unchanged to CurrentLocation.
    ''' </summary>
    Public Function FindItem(ByVal FoundFilePath As String, ByVal FindByOriginalPath As Boolean, ByVal FindFullPath As Boolean, ByVal BeforeLost As Boolean) As Integer
        Dim I As Integer = 0
        Dim Found As Boolean = False
        Do While I < Items.Count And Not Found
            If FindByOriginalPath Then
                If FindFullPath Then
                    Found = (Items.Item(I).InitialLocation.FilePath.ToLower = FoundFilePath.ToLower)
                Else
                    Found = (Items.Item(I).InitialLocation.FilePath.ToLower.StartsWith(FoundFilePath.ToLower))
                End If
            Else
                If FindFullPath Then
                    Found = (Items.Item(I).CurrentLocation(BeforeLost).FilePath.ToLower = FoundFilePath.ToLower)
                Else
                    Found = (Items.Item(I).CurrentLocation(BeforeLost).FilePath.ToLower.StartsWith(FoundFilePath.ToLower))
                End If
            End If
            If Not Found Then I += 1
        Loop
        If Found Then Return I
        Return -1
    End Function

    Public Function FindItemByHash(ByVal FoundHash As String) As Integer
        Dim I As Integer = 0
        Dim Found As Boolean = False
        Do While I < Items.Count And Not Found
            ' Both hashes are uppercased, so hex strings in either case compare equal.
            Found = (Items.Item(I).CurrentHash().ToUpper = FoundHash.ToUpper)
            If Not Found Then I += 1
        Loop
        If Found Then Return I
        Return -1
    End Function

    Public Function LoadFromFile(ByVal LiveDocFile As String, ByRef LiveDocFileBackedUp As Boolean, Optional ByVal MaxFiles As Integer = -1) As TLiveDocResult
        Dim LiveDocXml As New System.Xml.Serialization.XmlSerializer(GetType(List(Of TLiveDoc)))
        ' Opening the stream happens outside the Try, so an I/O failure here propagates as an
        ' exception rather than a result code. OpenOrCreate creates a missing file, which then has
        ' length zero and loads as an empty list with teOk.
        Dim XMLFromLog As System.IO.FileStream = New System.IO.FileStream(LiveDocFile, System.IO.FileMode.OpenOrCreate)
        Dim LocationData As System.IO.FileInfo = New System.IO.FileInfo(LiveDocFile)
        Dim Ok As Boolean
        LoadFromFile = TLiveDocResult.teOk
        LiveDocFileBackedUp = False
        Items.Clear()
        If LocationData.Length > 0 Then
            Ok = True
            Try
                ' If Deserialize throws, Items keeps the empty list from Clear and the result is
                ' teLiveDocListCanNotBeLoaded.
                Items = LiveDocXml.Deserialize(XMLFromLog)
            Catch ex As Exception
                LoadFromFile = TLiveDocResult.teLiveDocListCanNotBeLoaded
                Ok = False
            End Try
            If Ok Then LoadFromFile = TLiveDocResult.teOk
        Else
            LoadFromFile = TLiveDocResult.teOk
        End If
        XMLFromLog.Close()
        ' A MaxFiles of -1 disables trimming. For example, 120 loaded items with MaxFiles 100
        ' write all 120 to the backup, then keep indices 0 to 99. A MaxFiles of 0 backs up
        ' everything and leaves the list empty.
        If MaxFiles >= 0 And Items.Count > MaxFiles Then
            Dim XmlFileBackup As String = CommonUtils.FileUtils.AddApplicationPath("Live!Doc Monitor", LIVEDOCLIST_BACKUP_FILE)
            ' Only one backup is kept, and any previous one is deleted first.
            If My.Computer.FileSystem.FileExists(XmlFileBackup) Then
                My.Computer.FileSystem.DeleteFile(XmlFileBackup)
            End If
            ' The flag is set before the save, and the save's result code is not examined, so the
            ' flag signals that trimming took place.
            LiveDocFileBackedUp = True
            SaveToFile(XmlFileBackup)
            ' Keeps the first MaxFiles entries. New documents are appended at the end, so the
            ' earliest registered ones remain.
            Items.RemoveRange(MaxFiles, Items.Count - MaxFiles)
        End If
    End Function
    Public Function LoadFromFile(ByVal LiveDocFile As String, Optional ByVal MaxFiles As Integer = -1) As TLiveDocResult
        Dim xLiveDocFileBackedUp As Boolean
        ' Convenience overload that discards the backup flag.
        Return LoadFromFile(LiveDocFile, xLiveDocFileBackedUp, MaxFiles)
    End Function
    Public Function SaveToFile(ByVal LiveDocFile As String) As TLiveDocResult
        Dim LiveDocXml As New System.Xml.Serialization.XmlSerializer(GetType(List(Of TLiveDoc)))
        ' FileMode.Create truncates an existing file when it is opened, so the old contents are
        ' gone before serialization starts, even if serialization then fails.
        Dim XMLFromList As System.IO.FileStream = New System.IO.FileStream(LiveDocFile, System.IO.FileMode.Create)
        Dim Ok As Boolean = True
        SaveToFile = TLiveDocResult.teOk
        Try
            LiveDocXml.Serialize(XMLFromList, Items)
        Catch ex As Exception
            SaveToFile = TLiveDocResult.teLiveDocListCanNotBeSaved
            Ok = False
        End Try
        XMLFromList.Close()
        If Ok Then SaveToFile = TLiveDocResult.teOk
    End Function

    Private Function GetFamilyName(ByVal FilePath As String) As String
        Dim ParentPath As String = My.Computer.FileSystem.GetParentPath(FilePath)
        ' Prefix search over current locations with BeforeLost True. The first document found
        ' anywhere under the parent folder supplies the family, and DEFAULT_FAMILY_NAME is used
        ' when none is found.
        Dim I As Integer = FindItem(ParentPath, False, False, True)
        GetFamilyName = TLiveDoc.DEFAULT_FAMILY_NAME
        If I >= 0 Then GetFamilyName = Items(I).Family

    End Function


    Public Function GetFamilyList() As List(Of String)
        Dim OutputList As New List(Of String)
        OutputList.Clear()
        ' The default family is always the first entry, so the list is never empty.
        OutputList.Add(TLiveDoc.DEFAULT_FAMILY_NAME)
        For Each LiveDoc As TLiveDoc In Items
            ' Only Family is lowercased before comparing with DEFAULT_FAMILY_NAME. StringExists is
            ' used to skip families already added.
            If (LiveDoc.Family.ToLower <> TLiveDoc.DEFAULT_FAMILY_NAME) And (Not CommonUtils.GeneralUtils.StringExists(OutputList, LiveDoc.Family)) Then
                OutputList.Add(LiveDoc.Family)
            End If
        Next
        GetFamilyList = OutputList

    End Function

    Public Function GetFamilyAccumulatedStatistics(ByVal aFamily As String, ByVal aStatisticParameter As TStatisticParameter) As Double
        GetFamilyAccumulatedStatistics = 0.0
        For Each aDoc As TLiveDoc In Items
            ' Family names must match exactly, including case. A family with no documents sums to
            ' 0.0.
            If aDoc.Family = aFamily Then
                GetFamilyAccumulatedStatistics += aDoc.DayStatistics.AccumulatedStatistics(aStatisticParameter)
            End If
        Next

    End Function

    Public Function SendThisFileToLife(ByVal FilePath As String, ByVal RegisterDate As Date, ByVal CreateFirstRevision As Boolean, ByVal RevisionsFolder As String, ByVal MyLiveDocDocsFolder As String, ByVal AutoAssignFamily As Boolean) As TLiveDocResult
        Dim NewItem As TLiveDoc = New TLiveDoc
        Dim filename As String
        Dim NewLocation As TLiveDocLocation = New TLiveDocLocation
        ' A file that is not fully created gets teLiveDocCanNotBeHashed, the same code as a failed
        ' hash, so callers cannot tell the two apart.
        If CommonUtils.FileUtils.FileIsFullyCreated(FilePath) Then
            NewLocation.FilePath = FilePath
            NewLocation.LocationDate = RegisterDate
            With NewItem
                .FileHash = CommonUtils.FileUtils.GetFileMD5Hash(FilePath)
                ' An empty hash means hashing failed. The item is then left unpopulated and never
                ' added.
                If .FileHash <> "" Then
                    .Locations.Clear()
                    .Copies.Clear()
                    .Revisions.Clear()
                    .Owner = My.User.Name
                    .Locations.Add(NewLocation)
                    .Lost = False
                    .FileSize = My.Computer.FileSystem.GetFileInfo(FilePath).Length
                    ' Every new entry starts with one relocation counted at RegisterDate, matching
                    ' the single initial location.
                    .DayStatistics.Accumulate(RegisterDate, TStatisticParameter.spTotalRelocations, 1)
                End If
            End With

            If NewItem.FileHash <> "" Then
                ' A duplicate is rejected if either its current path or its content hash matches
                ' an existing entry. For example, a copy moved to a new path with unchanged
                ' content still counts as existing.
                If (FindItem(FilePath, False, True, True) < 0) And (FindItemByHash(NewItem.FileHash) < 0) Then
                    If AutoAssignFamily Then
                        NewItem.Family = GetFamilyName(FilePath)
                    Else
                        NewItem.Family = TLiveDoc.DEFAULT_FAMILY_NAME
                    End If
                    ' The item is added before CreateLIVEFile and RegisterARevision, so it stays
                    ' in the list whatever those calls do.
                    Items.Add(NewItem)
                    NewItem.CreateLIVEFile(MyLiveDocDocsFolder, True)
                    If CreateFirstRevision Then
                        filename = ""
                        ' Items.Count - 1 is the item just appended. The revision's result code
                        ' becomes the method's result.
                        Return Items.Item(Items.Count - 1).RegisterARevision(FilePath, filename, Now, RevisionsFolder, 1)
                    End If
                    Return TLiveDocResult.teOk
                End If
                Return TLiveDocResult.teLiveDocAlreadyExists
            End If
            Return TLiveDocResult.teLiveDocCanNotBeHashed
        End If
        Return TLiveDocResult.teLiveDocCanNotBeHashed
    End Function

    Public Function DontTrackThisFile(ByVal FilePath As String, ByVal MyLiveDocDocsFolder As String) As TLiveDocResult
        ' Matches the original path only, so a document that has since moved is found by where it
        ' was first registered.
        Dim I As Integer = FindItem(FilePath, True, True, False)
        If (I >= 0) And (I < Items.Count) Then
            Dim AffectedLiveDoc As TLiveDoc = Items.Item(I)
            Dim LiveDocName As String
            Dim LiveDocFile As String
            Items.RemoveAt(I)
            LiveDocName = My.Computer.FileSystem.GetName(AffectedLiveDoc.InitialLocation.FilePath)
            ' The .live file is named after the original file name. For example, "C:\A\report.doc"
            ' maps to "report.doc.live" inside MyLiveDocDocsFolder.
            LiveDocFile = MyLiveDocDocsFolder + "\" + LiveDocName + ".live"
            If My.Computer.FileSystem.FileExists(LiveDocFile) Then
                My.Computer.FileSystem.DeleteFile(LiveDocFile)
            End If
            Return TLiveDocResult.teOk
        Else
            Return TLiveDocResult.teLiveDocNotExist
        End If
    End Function

    Public Function Relocating(ByVal ItemIndex As Integer, ByVal NewFilePath As String) As TLiveDocResult
        Dim NewLocation As TLiveDocLocation
        ' An out-of-range index returns teLiveDocNotExist, not teWrongLiveDocIndex as in the other
        ' index methods.
        If (ItemIndex >= 0) And (ItemIndex < Items.Count) Then
            With Items.Item(ItemIndex)
                ' Lost documents are not moved and fall through to teLiveDocNotExist.
                If Not .Lost Then
                    ' Moving to the current path, ignoring case, adds nothing and returns
                    ' teLiveDocAlreadyExists.
                    If .CurrentLocation(False).FilePath.ToLower <> NewFilePath.ToLower Then
                        NewLocation = New TLiveDocLocation
                        NewLocation.FilePath = NewFilePath
                        NewLocation.LocationDate = Now
                        .Locations.Add(NewLocation)
                        .DayStatistics.Accumulate(NewLocation.LocationDate, TStatisticParameter.spTotalRelocations, 1)
                        Return TLiveDocResult.teOk
                    End If
                    Return TLiveDocResult.teLiveDocAlreadyExists
                End If
            End With
            Return TLiveDocResult.teLiveDocNotExist
        Else
            Return TLiveDocResult.teLiveDocNotExist
        End If
    End Function

    Public Function Deleting(ByVal ItemIndex As Integer) As TLiveDocResult
        If (ItemIndex >= 0) And (ItemIndex < Items.Count) Then
            ' Relocating must run before Lost is set, because it ignores lost items. This order
            ' records an empty-path location and counts one relocation. If the item is already
            ' lost, nothing is recorded and Lost stays True.
            Relocating(ItemIndex, "")
            Items.Item(ItemIndex).Lost = True
            Return TLiveDocResult.teOk
        End If
        Return TLiveDocResult.teWrongLiveDocIndex
    End Function

    Public Function DeletingACopy(ByVal ItemIndex As Integer, ByVal CopyItem As TLiveDocLocation) As TLiveDocResult
        If (ItemIndex >= 0) And (ItemIndex < Items.Count) Then
            ' List.Remove drops the first element equal to CopyItem. If there is none, nothing
            ' changes and teOk is still returned.
            Items.Item(ItemIndex).Copies.Remove(CopyItem)
            Return TLiveDocResult.teOk
        End If
        Return TLiveDocResult.teWrongLiveDocIndex
    End Function

    Public Function Copying(ByVal CopiedItemIndex As Integer, ByVal NewFilePath As String) As TLiveDocResult
        If (CopiedItemIndex >= 0) And (CopiedItemIndex < Items.Count) Then
            With Items.Item(CopiedItemIndex)
                Dim idxCopy As Integer = .FindCopy(NewFilePath)
                Dim NewCopy As TLiveDocLocation
                ' When FindCopy finds the path, only its date is refreshed and spTotalCopies is
                ' not counted again. Only new copy paths increase the statistic.
                If idxCopy >= 0 Then
                    NewCopy = .Copies.Item(idxCopy)
                    NewCopy.LocationDate = Now
                Else
                    NewCopy = New TLiveDocLocation
                    With NewCopy
                        .FilePath = NewFilePath
                        .LocationDate = Now
                    End With
                    .Copies.Add(NewCopy)
                    .DayStatistics.Accumulate(NewCopy.LocationDate, TStatisticParameter.spTotalCopies, 1)
                End If
            End With
            Return TLiveDocResult.teOk

        Else
            Return TLiveDocResult.teWrongLiveDocIndex
        End If
    End Function

    Public Function IsALiveDocCopy(ByVal FilePath As String, ByRef WhichLiveDoc As TLiveDoc, ByRef idxCopy As Integer) As Boolean
        WhichLiveDoc = Nothing
        IsALiveDocCopy = False
        For Each LiveDoc As TLiveDoc In Items
            ' idxCopy is the position within the matching document's own Copies list, reset for
            ' each document. Paths are compared in lowercase.
            idxCopy = 0
            For Each Copy As TLiveDocLocation In LiveDoc.Copies
                If Copy.FilePath.ToLower = FilePath.ToLower Then
                    WhichLiveDoc = LiveDoc
                    Return True
                End If
                idxCopy += 1
            Next
        Next
        If Not IsALiveDocCopy Then
            ' When no copy matches, WhichLiveDoc stays Nothing and idxCopy is -1.
            idxCopy = -1
        End If
    End Function

    Public Function RegisterAHashChange(ByVal ItemIndex As Integer, ByVal NewHash As String) As TLiveDocResult
        If (ItemIndex >= 0) And (ItemIndex < Items.Count) Then
            With Items.Item(ItemIndex)
                .FileHash = NewHash
                ' With revisions present, the latest one takes the new hash and is re-stamped with
                ' Now. Without revisions, only FileHash changes.
                If .Revisions.Count > 0 Then
                    Dim I As Integer = .Revisions.Count - 1
                    .Revisions(I).RevisionDate = Now
                    .Revisions(I).RevisionHash = NewHash
                End If
            End With
            Return TLiveDocResult.teOk
        Else
            Return TLiveDocResult.teWrongLiveDocIndex
        End If
    End Function

End Class
