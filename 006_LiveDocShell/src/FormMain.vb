' Opens a Live!Doc link passed on the command line, runs the requested action on it, and, for a
' find-copies action, lets the user handle the copies that were found. At load the form stays
' hidden while it reads the configuration and the Live!Doc list. It then classifies the argument
' as a livedoc: link, a .live file or invalid, and resolves it against the list into FLiveDoc.
' Every action except find-copies ends the application straight away. In the find-copies case the
' form is shown so the selected copies can be registered in FLiveDoc and saved, or deleted from
' disk, and either choice exits.
Imports System.IO
Imports CommonUtils
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic.ApplicationServices
Imports LiveDocList

Public Class FormMain

  ''' <summary>
  ''' Set only when the link resolves to an index inside LiveDocList.Items; otherwise it stays
  ''' Nothing, and registering a copy then fails inside the Try and is reported for each file.
  ''' </summary>
  Private FLiveDoc As TLiveDoc

  Private Configuration As New TConfiguration("Live!Doc Shell")
  Private LiveDocList As New TLiveDocList()

  Private Enum TLiveDocLinkType
    ltInvalidLink = -1
    ltLIVEFile = 0
    ltLiveDocLink = 1
  End Enum

  ''' <summary>
  ''' Case-insensitive, and the prefix is tested before the suffix, so "LIVEDOC:report.live" is a
  ''' ltLiveDocLink rather than a ltLIVEFile.
  ''' </summary>
  Private Function LinkType(ByVal Link As String) As TLiveDocLinkType
    If Link.ToLower.StartsWith("livedoc:".ToLower) Then
      Return TLiveDocLinkType.ltLiveDocLink
    ElseIf Link.ToLower.EndsWith(".live".ToLower) Then
      Return TLiveDocLinkType.ltLIVEFile
    Else
      Return TLiveDocLinkType.ltInvalidLink
    End If
  End Function

  ' extracts the Live!Doc link from a .LIVE file
  ' if file does not exist or has not a valid link, then returns False and LiveDocLink = ""
  Public Function DoExtractLinkFromLIVEFile(ByVal LIVEFile As String, ByRef LiveDocLink As String) As Boolean
    Dim LinkInfo As New TLiveDocLinkInfo()
    If LinkInfo.LoadFromFile(LIVEFile) Then
      ' Prefixing the stored location with the scheme makes the result classify as ltLiveDocLink.
      LiveDocLink = "livedoc:" & LinkInfo.LiveDocInitialLocation
      Return True
    Else
      LiveDocLink = ""
      Return False
    End If
  End Function

  ''' <summary>
  ''' Each path becomes a location stamped with its last write time. A file that fails is reported
  ''' and skipped. The list is saved back to the same file FormMain_Load read, and only if at least
  ''' one copy was added.
  ''' </summary>
  Public Sub DoRegisterSelectedCopies(ByVal SelectedFilePaths As List(Of String))
    Dim ChangesDone As Boolean = False
    For Each FilePath As String In SelectedFilePaths
      Try
        Dim LiveDocLocation As New TLiveDocLocation()
        LiveDocLocation.FilePath = FilePath
        LiveDocLocation.LocationDate = My.Computer.FileSystem.GetFileInfo(FilePath).LastWriteTime
        FLiveDoc.Copies.Add(LiveDocLocation)
        ChangesDone = True
      Catch E As Exception
        MsgBox("Copy file " & FilePath & " could not be registered as a copy.", MsgBoxStyle.Exclamation, "Live!Doc Monitor")
      End Try
    Next
    If ChangesDone Then   ' at least one change has been done
      LiveDocList.SaveToFile(Configuration.LiveDocListFile)
    End If
  End Sub

  ''' <summary>
  ''' Deletes the files from disk only, without touching FLiveDoc.Copies or the saved list. Missing
  ''' files are skipped, and a failed delete is silently ignored.
  ''' </summary>
  Private Sub DoRemoveSelectedCopies(ByVal SelectedFilePaths As List(Of String))
    For Each FilePath As String In SelectedFilePaths
      Try
        If My.Computer.FileSystem.FileExists(FilePath) Then
          My.Computer.FileSystem.DeleteFile(FilePath)
        End If
      Catch E As Exception
      End Try
    Next
  End Sub

  ''' <summary>
  ''' Replaces, rather than appends to, the list contents and shows the link in the title bar.
  ''' </summary>
  Public Sub DoShowFileCopies(ByVal LiveDocLink As String, ByVal ListOfCopies As List(Of String), ByVal SomeFilesNotReadable As Boolean)
    Text = "Live!Doc Shell [" & LiveDocLink & "]"
    lbFileCopies.Items.Clear()
    For Each FilePath As String In ListOfCopies
      lbFileCopies.Items.Add(FilePath)
    Next
  End Sub

  Private Sub FormMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ' Hidden from the start, so only the find-copies branch below ever makes the form appear.
    Visible = False
    BringToFront()
    If Configuration.LoadFromFile(Configuration.DefaultConfigurationFile()) Then
      If LiveDocList.LoadFromFile(Configuration.LiveDocListFile, Configuration.MaxLiveDocs) = TLiveDocResult.teOk Then
        ' initialises the main module variables
        Dim LiveDocAction As TLiveDocAction
        Dim LiveDocLink As String
        Dim ALIVEFileResult As String = Nothing

        If My.Application.CommandLineArgs.Count > 0 Then    ' something passed as parameter
          ' With two arguments the first names the action and the second is the link; any other
          ' count treats the first argument as a link to open.
          If My.Application.CommandLineArgs.Count = 2 Then  ' Action = OpenLink * Link passed as parameter
            LiveDocLink = My.Application.CommandLineArgs(1)
            LiveDocAction = TLiveDocAction.GetALiveDocAction(My.Application.CommandLineArgs(0), LiveDocLink)
          Else  ' Link passed is just a link, so Action by default
            LiveDocLink = My.Application.CommandLineArgs(0)
            LiveDocAction = New TLiveDocActionOpenLink(LiveDocLink)
          End If
          ' turns a URLEncoded LiveDocLink into a normal string
          If LiveDocLink.ToLower.StartsWith("livedoc:".ToLower) Then
            LiveDocLink = GeneralUtils.ProcessURLString(LiveDocLink)
            LiveDocAction.LiveDocLink = LiveDocLink
          End If
          Dim CloseAtTheEnd As Boolean = False
          Select Case LinkType(LiveDocLink)
            Case TLiveDocLinkType.ltInvalidLink
              MsgBox(LiveDocLink & " is not a valid Live!Doc link so the document could not be opened", MsgBoxStyle.Information, "Live!Doc Shell")
              CloseAtTheEnd = True
            Case TLiveDocLinkType.ltLiveDocLink
              ' A miss leaves FLiveDoc unchanged, but the action is still executed against the
              ' whole list.
              Dim Index As Integer = LiveDocList.LocateItemIndex(LiveDocLink, ALIVEFileResult)
              If (Index >= 0) And (Index < LiveDocList.Items.Count) Then
                FLiveDoc = LiveDocList.Items(Index)
              End If
              ' An action that returns False closes the application.
              CloseAtTheEnd = Not LiveDocAction.Execute(LiveDocList)
            Case TLiveDocLinkType.ltLIVEFile
              Dim LIVEFile As String = LiveDocLink
              If DoExtractLinkFromLIVEFile(LIVEFile, LiveDocLink) Then
                LiveDocAction.LiveDocLink = LiveDocLink
                Dim Index As Integer = LiveDocList.LocateItemIndex(LiveDocLink, ALIVEFileResult)
                If (Index >= 0) And (Index < LiveDocList.Items.Count) Then FLiveDoc = LiveDocList.Items(Index)
                CloseAtTheEnd = Not LiveDocAction.Execute(LiveDocList)
              Else
                MsgBox("This Live!Doc link (" & LIVEFile & ") seems to be corrupted so the document can not be opened", MsgBoxStyle.Exclamation, "Live!Doc Shell")
                CloseAtTheEnd = True
              End If
          End Select
          If CloseAtTheEnd Then
            Application.Exit()
          Else
            ' Form visibility handling is done here
            Visible = LiveDocAction.ActionType = TLiveDocActionType.laFindCopies
            If LiveDocAction.ActionType = TLiveDocActionType.laFindCopies Then
              Me.WindowState = FormWindowState.Normal
            End If
            If Not (LiveDocAction.ActionType = TLiveDocActionType.laFindCopies) Then
              Application.Exit()
            End If
          End If
        Else    ' no parameters have been passed 
          MsgBox("Live!Doc Link loader was not correctly invoked. Please check the link and try again.", MsgBoxStyle.Information, "Live!Doc Shell")
        End If
      Else
        MsgBox("Live!Doc List could not be loaded from " & Configuration.LiveDocListFile & "." & vbCrLf & "Please check Live!Doc Monitor to ensure that the list is available.", MsgBoxStyle.Information, "Live!Doc Shell")
      End If
    Else
      MsgBox("Configuration file at " & Configuration.DefaultConfigurationFile & " could not be loaded." & vbCrLf &
        "Please check that it is accesible and its content is adequate.", MsgBoxStyle.Exclamation, "Live!Doc Monitor")
    End If
  End Sub

  ' returns list of selected file paths in SelectedFilePaths and return the number of selected items

  Private Function GetSelectedCopies(ByRef SelectedFilePaths As List(Of String)) As Integer

    ' The caller's list is emptied first, so the count returned equals the number of paths added.
    SelectedFilePaths.Clear()

    For Each SelectedItem As Object In lbFileCopies.SelectedItems
      SelectedFilePaths.Add(SelectedItem.ToString)
    Next

    Return lbFileCopies.SelectedItems.Count

  End Function

  Private Sub btnRegisterCopies_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegisterCopies.Click
    Dim SelectedFilePaths As New List(Of String)
    ' With nothing selected no action is taken and the form stays open for another choice.
    If GetSelectedCopies(SelectedFilePaths) > 0 Then
      DoRegisterSelectedCopies(SelectedFilePaths)
      Application.Exit()
    End If
  End Sub

  Private Sub btnRemoveCopies_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveCopies.Click
    Dim SelectedFilePaths As New List(Of String)
    If GetSelectedCopies(SelectedFilePaths) > 0 Then
      DoRemoveSelectedCopies(SelectedFilePaths)
      Application.Exit()
    End If
  End Sub


End Class
