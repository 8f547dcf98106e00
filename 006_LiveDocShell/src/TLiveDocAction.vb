' Turns a command-line switch plus a Live!Doc link into an action object and runs it against a
' registered document list. GetALiveDocAction maps the switch to one of five subclasses and falls
' back to opening the document. Execute is the common entry point: it resolves the link to a list
' item and turns away invalid links. It also turns away lost documents, unless the subclass allows
' them, and only then calls the subclass's ExecuteAction. Each subclass constructor sets
' ActionType and AllowLostFiles, and Execute later reads AllowLostFiles.
Imports System.IO
Imports LiveDocList
Imports CommonUtils
Public Enum TLiveDocActionType
    ''' <summary>
    ''' The base constructor assigns this value; each subclass constructor then replaces it with its
    ''' own kind.
    ''' </summary>
    laInvalid = -1
    laOpen = 0
    laProperties = 1
    laWhereIs = 2
    laCopyLink = 3
    laFindCopies = 4
End Enum
Public MustInherit Class TLiveDocAction
    Public LiveDocLink As String
    Public ActionType As TLiveDocActionType
    ''' <summary>
    ''' False unless a subclass constructor sets it. The properties and find-copies actions set it
    ''' so that their ExecuteAction also receives lost items.
    ''' </summary>
    Friend AllowLostFiles As Boolean
    Public Sub New(ByVal aLiveDocLink)
        LiveDocLink = aLiveDocLink
        ActionType = TLiveDocActionType.laInvalid
        AllowLostFiles = False
    End Sub
    Public MustOverride Function ExecuteAction(ByVal LiveDocList As TLiveDocList, ByVal LiveDocItem As TLiveDoc) As Boolean
    ''' <summary>
    ''' Both the switch and each case literal are lowered, so "-WhereIsIt" matches the where-is
    ''' case. Any unrecognised switch, including an empty one, opens the document.
    ''' </summary>
    Public Shared Function GetALiveDocAction(ByVal Command As String, ByVal LiveDocLink As String) As TLiveDocAction
        Select Case Command.ToLower
            Case "-properties".ToLower
                Return New TLiveDocActionProperties(LiveDocLink)
            Case "-whereisit".ToLower
                Return New TLiveDocActionWhereIs(LiveDocLink)
            Case "-copylink".ToLower
                Return New TLiveDocActionCopyLink(LiveDocLink)
            Case "-findcopies".ToLower
                Return New TLiveDocActionFindCopies(LiveDocLink)
            Case Else
                Return New TLiveDocActionOpenLink(LiveDocLink)
        End Select
    End Function
    Public Function Execute(ByVal LiveDocList As TLiveDocList) As Boolean
        Dim LiveDocName As String = ""
        ' LiveDocName is handed to LocateItemIndex along with the link, and that variable is what
        ' the lost-document message below displays.
        Dim LiveDocIndex As Integer = LiveDocList.LocateItemIndex(LiveDocLink, LiveDocName)
        ' The range check rejects a negative index as well as an index beyond the list, and both
        ' lead to the invalid-link message.
        If LiveDocIndex >= 0 And LiveDocIndex < LiveDocList.Items.Count Then
            Dim liveDocItem As LiveDocList.TLiveDoc = LiveDocList.Items.Item(LiveDocIndex)
            ' A lost item stops here with a message unless the concrete action opted in through
            ' AllowLostFiles.
            If Not AllowLostFiles And liveDocItem.Lost = True Then
                MsgBox("The live document " & LiveDocName & " seems to be lost and no copies were registered." & ControlChars.CrLf & ControlChars.CrLf & "Please reestart Live!Doc Monitor in order to check the integrity of the document.", MsgBoxStyle.Information, "Live!Doc Shell")
                Return False
            Else
                Return ExecuteAction(LiveDocList, liveDocItem)
            End If
        Else
            MsgBox("This link (" & LiveDocLink & ") seems to be an invalid Live!Doc link. Please update this link before executing any action.", MsgBoxStyle.Information, "Live!Doc Shell")
            Return False
        End If
    End Function
End Class
Public Class TLiveDocActionProperties
    Inherits TLiveDocAction
    Public Sub New(ByVal LiveDocLink As String)
        MyBase.New(LiveDocLink)
        ActionType = TLiveDocActionType.laProperties
        AllowLostFiles = True
    End Sub
    Public Overrides Function ExecuteAction(ByVal LiveDocList As TLiveDocList, ByVal LiveDocItem As TLiveDoc) As Boolean
        Dim frmProperties As New FormLiveDocProperties
        frmProperties.Setup(LiveDocItem)
        frmProperties.Execute()
        Return True
    End Function
End Class
Public Class TLiveDocActionWhereIs
    Inherits TLiveDocAction
    Public Sub New(ByVal LiveDocLink As String)
        MyBase.New(LiveDocLink)
        ActionType = TLiveDocActionType.laWhereIs
    End Sub
    Public Overrides Function ExecuteAction(ByVal LiveDocList As TLiveDocList, ByVal LiveDocItem As TLiveDoc) As Boolean
        If Not LiveDocItem.Lost Then
            ' The folder opened is the parent of the current location, not of the location where
            ' the document was first registered.
            Dim FolderPath As String = My.Computer.FileSystem.GetParentPath(LiveDocItem.CurrentLocation(False).FilePath)
            ' The stored location can point at a folder that no longer exists, so existence is
            ' checked before opening a window.
            If My.Computer.FileSystem.DirectoryExists(FolderPath) Then
                FileUtils.OpenFolderWindow(FolderPath)
                Return True
            Else
                MsgBox("The folder in which the document was located (" & FolderPath & ")" & ControlChars.CrLf & "is not currently available.", MsgBoxStyle.Exclamation, "Live!Doc Monitor")
                Return False
            End If
        Else
            MsgBox("The live document " & LiveDocItem.InitialLocation.FilePath & " seems to be lost and no copies were registered. The file is not available", MsgBoxStyle.Information, "Live!Doc Shell")
            Return False
        End If
    End Function
End Class
Public Class TLiveDocActionCopyLink
    Inherits TLiveDocAction
    Public Sub New(ByVal LiveDocLink As String)
        MyBase.New(LiveDocLink)
        ActionType = TLiveDocActionType.laCopyLink
    End Sub
    Public Overrides Function ExecuteAction(ByVal LiveDocList As TLiveDocList, ByVal LiveDocItem As TLiveDoc) As Boolean
        ' The copied link is rebuilt from the initial registration path and overwrites the field.
        ' For example, C:\Docs\a.txt becomes "LiveDoc:C:\Docs\a.txt", whatever form the incoming
        ' link had.
        LiveDocLink = "LiveDoc:" + LiveDocItem.InitialLocation.FilePath
        My.Computer.Clipboard.SetText(LiveDocLink)
        MsgBox("Live!Doc Link (" & LiveDocLink & ") has been copied into the clipboard. You can paste it to create a always available link to the file.", MsgBoxStyle.Information, "Live!Doc Shell")
        Return True
    End Function
End Class
Public Class TLiveDocActionFindCopies
    Inherits TLiveDocAction
    Public Sub New(ByVal LiveDocLink As String)
        MyBase.New(LiveDocLink)
        MyBase.ActionType = TLiveDocActionType.laFindCopies
        MyBase.AllowLostFiles = True
    End Sub
    ''' <summary>
    ''' The progress form runs the search, fills the given ListBox and returns the paths it found.
    ''' It is disposed once results are back, and an empty result gives a message and False.
    ''' </summary>
    Private Function DoStartCopiesSearching(ByVal SearchInFolder As String, ByVal OriginalFile As String, ByVal OriginalSize As Long, ByVal OriginalHash As String, ByVal ListBox As System.Windows.Forms.ListBox) As Boolean
        Dim frmProgress As New FormFindCopiesProgress()
        Dim FoundFiles As New List(Of String)
        frmProgress.Setup(SearchInFolder, OriginalFile, OriginalSize, OriginalHash)
        FoundFiles = frmProgress.Execute(ListBox)
        frmProgress.Dispose()
        If FoundFiles.Count = 0 Then
            MsgBox("No copies have been detected inside the folder " & SearchInFolder & ".", MsgBoxStyle.Information, "Live!Doc Shell")
            Return False
        Else
            Return True
        End If
    End Function

    Public Overrides Function ExecuteAction(ByVal LiveDocList As LiveDocList.TLiveDocList, ByVal LiveDocItem As LiveDocList.TLiveDoc) As Boolean
        Dim liveDocTitle As String = LiveDocLink.Substring(Len("livedoc:"))
        Dim openDialog As New FolderBrowserDialog()
        Dim openFileName As String = LiveDocItem.InitialLocation.FilePath

        openDialog.ShowNewFolderButton = False
        ' Removing the file-name length leaves the containing folder with its trailing separator.
        ' For example, "C:\Docs\a.txt" minus the 5 characters of "a.txt" gives "C:\Docs\".
        openDialog.SelectedPath = openFileName.Remove(Len(openFileName) - Len(My.Computer.FileSystem.GetName(openFileName)))
        openDialog.Description = "Select the folder in which copies will be searched :"
        If openDialog.ShowDialog() = DialogResult.OK Then
            ' The current size and hash, not the initial ones, are passed to the search as the
            ' reference values.
            Dim openFileSize As Long = LiveDocItem.CurrentSize
            Dim openFileHash As String = LiveDocItem.CurrentHash
            ' Results are written into the main form's copies list box, and the return value
            ' reports whether any copy was found.
            Return DoStartCopiesSearching(openDialog.SelectedPath, openFileName, openFileSize, openFileHash, FormMain.lbFileCopies)
        End If
        ' Cancelling the folder dialog ends the action with False and no message.
        Return False
    End Function
End Class
Public Class TLiveDocActionOpenLink
    Inherits TLiveDocAction
    Public Sub New(ByVal LiveDocLink As String)
        MyBase.New(LiveDocLink)
        ActionType = TLiveDocActionType.laOpen
    End Sub
    Public Overrides Function ExecuteAction(ByVal LiveDocList As TLiveDocList, ByVal LiveDocItem As TLiveDoc) As Boolean
        ' Lost items are already stopped in Execute because this action keeps AllowLostFiles
        ' False. So the silent False branch is reached only when ExecuteAction is called directly.
        If LiveDocItem.Lost = False Then
            FileUtils.OpenDocument(LiveDocItem.CurrentLocation(False).FilePath)
            Return True
        Else
            Return False
        End If
    End Function
End Class
