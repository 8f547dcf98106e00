''' <summary>
''' Helpers used by FormMain for tray notices, list lookups and deciding which changed files are
''' tracked.
''' </summary>
Module FormMain_Utils
    Friend Const BALLOON_TIME As Integer = 2000

#Region " OO functions to support ShowNotificationBalloon "
    Declare Auto Function ShellExecute Lib "shell32.dll" Alias "ShellExecute" (ByVal hWnd As Int32, _
      ByVal lpOperation As String, _
      ByVal lpFile As String, _
      ByVal lpParameters As String, _
      ByVal lpDirectory As String, _
      ByVal nShowCmd As Int32) _
      As Int32
#End Region

#Region " Public FormMain functions "
    ''' <summary>
    ''' Show a notification balloon when performing a long running operation on the main system tray icon
    ''' </summary>
    ''' <param name="Message"></param>
    ''' <remarks></remarks>
    Public Sub ShowNotificationBalloon(ByVal Message As String)
        ' Nothing is shown while the tray icon is hidden. The timeout is BALLOON_TIME
        ' milliseconds, which is 2000, or 2 seconds.
        If FormMain.NotifyIcon.Visible Then FormMain.NotifyIcon.ShowBalloonTip(BALLOON_TIME, "Live!Doc Monitor", Message, ToolTipIcon.Info)
    End Sub
    ''' <summary>
    ''' Returns the item index in aListView of the file specified by aTag (-1, aTag if the file is not currently in aListView)
    ''' </summary>
    ''' <param name="aListView"></param>
    ''' <param name="aTag"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function FindItemInList(ByVal aListView As ListView, ByVal aTag As Integer) As Integer
        Dim _Result As Integer = -1                                                      ' Default all the way
        ' Returns the first matching item, so when two items share a Tag the later one is never
        ' found.
        For Each lItem As ListViewItem In aListView.Items
            If lItem.Tag = aTag Then
                _Result = lItem.Index
                Exit For
            End If
        Next
        Return _Result
    End Function
    ''' <summary>
    ''' Returns True if the given file path is that of the LiveDoc List
    ''' </summary>
    ''' <param name="FilePath"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function IsTheLiveDocListFile(ByVal FilePath As String) As Boolean
        ' Whole-path comparison that ignores case: "C:\Docs\List.xml" equals "c:\docs\list.XML".
        ' Both paths are made full first, as the configured one may be relative (".\").
        Return (My.Computer.FileSystem.GetFileInfo(FilePath).FullName.ToLower = My.Computer.FileSystem.GetFileInfo(FormMain.Configuration.LiveDocListFile).FullName.ToLower)
    End Function
    ''' <summary>
    ''' Returns True if the given file path is that of the Detailed Log file
    ''' </summary>
    ''' <param name="FilePath"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function IsTheDetailedLogFile(ByVal FilePath As String) As Boolean
        Return (FilePath.ToLower = FormMain.DETAILEDLOGFILENAME.ToLower)
    End Function
    ''' <summary>
    ''' Returns True if the file specified completes the criteria to be tracked
    ''' </summary>
    ''' <param name="FilePath"></param>
    ''' <param name="aConfiguration"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function IsAFileToConsider(ByVal FilePath As String, ByVal aConfiguration As CommonUtils.TConfiguration) As Boolean
        Dim RevisionsFolder As String
        Dim MyLiveDocsFolder As String
        Dim _Result As Boolean = True
        ' Len returns 0 for Nothing, so both a null and an empty path are rejected here. Each
        ' later check runs only while _Result is still True, and the name index on the next line
        ' depends on this guard.
        _Result = (_Result And (Len(FilePath) > 0))                                              ' Invalid path string
        If _Result Then _Result = (_Result And (Not IsTheLiveDocListFile(FilePath)))             ' Is not the LiveDoc List file
        If _Result Then _Result = (_Result And (Not IsTheDetailedLogFile(FilePath)))             ' Is not the detailed log file
        ' A file name that starts with "~" is treated as a temporary file.
        If _Result Then _Result = (_Result And (My.Computer.FileSystem.GetName(FilePath)(0) <> "~"c))            ' Not a temporary file
        RevisionsFolder = aConfiguration.RevisionsFolder
        ' Plain prefix test that ignores case: any path that begins with this folder's text is
        ' excluded.
        If _Result Then _Result = (_Result And (Not FilePath.ToLower.StartsWith(RevisionsFolder.ToLower)))     ' Not the revisions folder
        MyLiveDocsFolder = aConfiguration.MyLiveDocsFolder
        If _Result Then _Result = (_Result And (Not FilePath.ToLower.StartsWith(MyLiveDocsFolder.ToLower)))     ' Not in my Live!Docs folder
        If _Result Then _Result = (_Result And (Not FilePath.ToLower.StartsWith(My.Computer.FileSystem.SpecialDirectories.Temp.ToLower)))     ' Not in temp folder
        ' These substring tests match anywhere in the path, not only at the root of a drive.
        If _Result Then _Result = (_Result And (Not FilePath.ToLower.Contains("\recycler")))      ' Not in recycler folder
        If _Result Then _Result = (_Result And (Not FilePath.ToLower.Contains("\system volume information")))     ' Not in system volume info folder
        If _Result Then _Result = (_Result And (Not FilePath.ToLower.Contains("\windows\prefetch")))              ' Not in windows/prefetch folder
        If _Result Then _Result = (_Result And (Not CommonUtils.FileUtils.IsASystemFolder(FilePath)))       ' Is not a system folder in general
        ' The ignore-list check comes last. It is the only check here that may touch the disk,
        ' through FileExists in GetFileExtension.
        If _Result Then _Result = (_Result And (Not ExtensionIsInList(FilePath, aConfiguration.FilesToIgnore)))     ' Is not in the Ignore list 
        Return _Result
    End Function
    ''' <summary>
    ''' Return the file extension for the given file
    ''' </summary>
    ''' <param name="FilePath"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function GetFileExtension(ByVal FilePath As String) As String
        ' Returns the extension without the leading dot, or "" when there is none.
        Dim _Result As String = ""
        ' An existing file gives a lowercase extension, so "report.DOCX" gives "docx". A path that
        ' does not exist keeps its case and gives "DOCX".
        If My.Computer.FileSystem.FileExists(FilePath) Then
            ' If FileInfo throws, the result stays "".
            Try
                Dim aFileInfo As New IO.FileInfo(FilePath)
                _Result = aFileInfo.Extension.ToLower
                If _Result.StartsWith(".") Then _Result = _Result.Remove(0, 1)
            Catch ex As Exception                                                               ' Something weird happened; anyway, it should be taken as it is
            End Try
        Else
            Dim I As Integer = (FilePath.Length - 1)
            ' The scan stops at a folder separator, so a dot in a folder name is not taken.
            While (I >= 0) AndAlso (FilePath.Chars(I) <> ".") AndAlso (FilePath.Chars(I) <> "\"c) AndAlso (FilePath.Chars(I) <> "/"c)
                I -= 1
            End While
            ' A path with no dot, or one that ends in a dot such as "notes.", gives "".
            If (I >= 0) AndAlso (FilePath.Chars(I) = ".") AndAlso (I < (FilePath.Length - 1)) Then
                _Result = FilePath.Substring(I + 1)
            End If
        End If
        Return _Result
    End Function
    ''' <summary>
    ''' Return True if the file specified has an extension in ExtensionsList
    ''' </summary>
    ''' <param name="FilePath"></param>
    ''' <param name="ExtensionsList"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function ExtensionIsInList(ByVal FilePath As String, ByVal ExtensionsList As String) As Boolean
        ' An empty list returns False without calling GetFileExtension, so the disk is not
        ' touched.
        If ExtensionsList.Length > 0 Then
            Dim sExtension As String
            Try
                sExtension = GetFileExtension(FilePath)
                ' An empty extension never counts as listed. Any error is treated as not listed.
                ' Each listed entry, with or without its dot, must equal the whole extension.
                Return (sExtension.Length > 0) And ExtensionsList.Split(" "c, ","c, ";"c).Any(Function(Entry) Entry.TrimStart("."c) = sExtension)
            Catch ex As Exception
                Return False
            End Try
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Returns True if FilePath seems to be on a local (Fixed) drive
    ''' </summary>
    ''' <param name="FilePath">String or String() containing the path to check</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function IsALocalDrive(ByVal FilePath As Object) As Boolean
        Dim _Result As Boolean = False
        ' Takes the root of the path, so "C:\Docs\a.doc" gives "C:\" (and "/home/a.doc" gives "/"),
        ' which has the same form as DriveInfo.Name.
        Dim sDrive As String = IO.Path.GetPathRoot(CStr(FilePath))               ' Take the drive part
        For Each aDrive As System.IO.DriveInfo In My.Computer.FileSystem.Drives
            ' Only fixed drives qualify, so removable, network and optical drives return False.
            If (aDrive.DriveType = IO.DriveType.Fixed) And (aDrive.Name.ToLower = sDrive.ToLower) Then
                _Result = True
                Exit For
            End If
        Next
        Return _Result
    End Function
    ''' <summary>
    ''' Copy the LiveLink for the given LiveDoc into the clipboard
    ''' </summary>
    ''' <param name="LiveDoc"></param>
    ''' <remarks></remarks>
    Friend Sub CopyLiveDocLinkToClipboard(ByVal LiveDoc As LiveDocList.TLiveDoc)
        ' A Nothing LiveDoc leaves the clipboard unchanged.
        If LiveDoc IsNot Nothing Then
            My.Computer.Clipboard.SetText(LiveDoc.LiveLink)
        End If
    End Sub
#End Region

End Module
