Imports CommonUtils

Public Class FormFindCopiesProgress

  Private FSearchInFolder As String
  Private FOriginalFile As String       ' name of the file whose copies we are looking for
  Private FOriginalSize As Long         ' size of the file we are looking for copies of
  Private FOriginalHash As String       ' hash of the file we are looking for copies of
  Private CancelProcess As Boolean      ' cancels the process if set to true

  ''' <summary>
  ''' Must be called before Execute. It resets the cancel flag and the progress bar from any earlier
  ''' search.
  ''' </summary>
  Public Sub Setup(ByVal SearchInFolder As String, ByVal OriginalFile As String, ByVal OriginalSize As Long, ByVal OriginalHash As String)
    lbFileInFolder.Text = ""
    FSearchInFolder = SearchInFolder
    FOriginalFile = OriginalFile
    FOriginalSize = OriginalSize
    FOriginalHash = OriginalHash
    CancelProcess = False
    pbProgress.Value = 0
  End Sub

  ' returns a list of found copies and adds them to FileCopiesListBox
  Public Function Execute(ByVal FileCopiesListBox As ListBox) As List(Of String)

    Show()    ' needed to repaint the form when modal

    Dim ListOfCopies As New List(Of String)
    lbTitle.Text = "Retrieving list of files ..."
    ' Lets the label repaint before GetFiles blocks while it reads the folder.
    Application.DoEvents()

    ListOfCopies.Clear()
    Dim ComparedFile As String
    ' Only the top level of the folder is searched, not its subfolders.
    Dim FilesInFolder As System.Collections.ObjectModel.ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetFiles(FSearchInFolder, FileIO.SearchOption.SearchTopLevelOnly)
    ' One progress step per file. An empty folder skips the loop and returns an empty list.
    pbProgress.Maximum = FilesInFolder.Count
    For Each ComparedFile In FilesInFolder
      ' resetting form info
      lbTitle.Text = "Comparing file:"
      lbFileInFolder.Text = My.Computer.FileSystem.GetName(ComparedFile)

      ' The original file is excluded by a path compare that ignores case. Files still being
      ' written are skipped.
      If FileUtils.FileIsFullyCreated(ComparedFile) And (Not ComparedFile.ToLower() = FOriginalFile.ToLower) Then
        Dim FileSize As Long = My.Computer.FileSystem.GetFileInfo(ComparedFile).Length
        ' Size is compared first, so the MD5 hash is computed only for files of the same size.
        If FileSize = FOriginalSize Then
          Dim FreshFileHash As String = FileUtils.GetFileMD5Hash(ComparedFile)
          If FreshFileHash = FOriginalHash Then
            ListOfCopies.Add(ComparedFile)
            FileCopiesListBox.Items.Add(ComparedFile)
          End If
        End If
      End If

      ' update the progress bar
      pbProgress.Value += 1
      ' DoEvents lets the Cancel click run. The flag is checked after each file, and copies found
      ' so far are still returned.
      Application.DoEvents()
      If CancelProcess Then
        Exit For
      End If
    Next
    ' close the form to finish
    Hide()

    Return ListOfCopies
  End Function

  Private Sub DoCancelProcess()
    CancelProcess = True
  End Sub

  Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
    DoCancelProcess()
  End Sub

End Class
