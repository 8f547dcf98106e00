''' <summary>
''' Shows the pending files and turns the selected ones into a list of folders to ignore.
''' </summary>
Public Class FormPendingFilesList
    Private FSelectedFilePaths As New List(Of String)
    ''' <summary>
    ''' Execute the modal dialog and returns the list of folders to ignore. If the returned
    ''' list is Nothing the dialog was cancelled and no changes have to be excecuted
    ''' </summary>
    ''' <param name="CaptionPrefix">A prefix to better identify how the list was generated</param>
    ''' <param name="aListOfPendingFilePaths">The list of current pending files</param>
    ''' <returns>The list of folders to ignore</returns>
    ''' <remarks></remarks>
    Public Sub Execute(ByVal CaptionPrefix As String, ByVal aListOfPendingFilePaths As List(Of String), ByRef aListOfFoldersToIgnore As List(Of String))
        Text = CaptionPrefix & " pending files list"
        DoRefreshList(aListOfPendingFilePaths)
        Dim DialogResult As Windows.Forms.DialogResult = Me.ShowDialog
        If DialogResult = Windows.Forms.DialogResult.OK Then
            ' The Close button sets OK, so closing with no selection returns an empty list, not
            ' Nothing. Closing the window any other way returns Nothing.
            aListOfFoldersToIgnore = GetMinimalFoldersList(FSelectedFilePaths)
        Else
            aListOfFoldersToIgnore = Nothing
        End If
    End Sub
    ''' <summary>
    ''' For a folder aFolder, substitute all its children folders with itself
    ''' </summary>
    ''' <param name="aFoldersList"></param>
    ''' <param name="aFolder"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SubstituteDeeperFolders(ByRef aFoldersList As List(Of String), ByVal aFolder As String) As List(Of String)
        Dim _Result As New List(Of String)
        Dim DoSubstitution As Boolean = False
        Dim IsCovered As Boolean = False
        Dim I As Integer = 0
        ' Iterate on all the folders. We want to omit all the deeper ones
        For Each CheckFolder As String In aFoldersList
            ' Removes aFolder itself and every folder under it, ignoring case. For example,
            ' ["C:\A\B", "C:\AB", "C:\X"] with "C:\A" becomes ["C:\AB", "C:\X", "C:\A"].
            If CommonUtils.FileUtils.IsInFolder(CheckFolder, aFolder) Then
                DoSubstitution = True
            Else
                _Result.Add(CheckFolder)
            End If
            ' A folder that already sits under a listed folder is not added. For example, ["C:\A"]
            ' with "C:\A\B" stays ["C:\A"].
            If CommonUtils.FileUtils.IsInFolder(aFolder, CheckFolder) Then IsCovered = True
        Next
        ' Add the ancestor folder if at least one of its children was substituted, or if no listed folder contains it
        If DoSubstitution Or Not IsCovered Then
            ' An equal folder is removed and then added back once, so no duplicates build up.
            _Result.Add(aFolder)
        End If
        Return _Result
    End Function
    ''' <summary>
    ''' Out of a given list of selected file paths, returns the shortest list of folders so that all the files are inside one of the
    ''' folders contained in the resulting list
    ''' </summary>
    ''' <param name="aListOfFilePaths"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetMinimalFoldersList(ByVal aListOfFilePaths As List(Of String)) As List(Of String)
        Dim _Result As New List(Of String)
        _Result.Clear()
        Dim OneFolder As String
        For Each OneFilePath As String In aListOfFilePaths
            OneFolder = ""
            Try
                ' A path whose parent cannot be found is skipped.
                OneFolder = My.Computer.FileSystem.GetParentPath(OneFilePath)               ' Obtain the folder from the file
                If _Result.Count = 0 Then                                                   ' If the list works at its first step ...
                    _Result.Add(OneFolder)                                                  ' ... accept the folder
                Else
                    _Result = SubstituteDeeperFolders(_Result, OneFolder)
                End If
            Catch ex As Exception
            End Try
        Next
        Return _Result
    End Function
    Private Sub DoRefreshList(ByVal aListOfPendingFilePaths As List(Of String))
        lbPendingFiles.Items.Clear()
        For Each Entry As String In aListOfPendingFilePaths
            lbPendingFiles.Items.Add(Entry)
        Next
        ' After a reload nothing is selected, and the Ignore button is disabled.
        DoSelectFiles(Nothing, True)
    End Sub
    Private Sub DoSelectFiles(ByVal aListOfSelectedItems As ListBox.SelectedObjectCollection, ByVal Highlight As Boolean)
        FSelectedFilePaths.Clear()
        ' When Highlight is True the given items are written into the ListBox. The
        ' SelectedIndexChanged handler passes False, so the ListBox selection is only read, never
        ' changed.
        If Highlight Then lbPendingFiles.SelectedItems.Clear()
        If aListOfSelectedItems IsNot Nothing Then
            For Each aSelectedItem As Object In aListOfSelectedItems
                FSelectedFilePaths.Add(CStr(aSelectedItem))
                If Highlight Then lbPendingFiles.SelectedItems.Add(aSelectedItem)
            Next
        End If
        ' The Ignore button is enabled only while at least one file is selected.
        btnIgnoreFolders.Enabled = FSelectedFilePaths.Count > 0
    End Sub
    Private Sub DoClose()
        ' Setting DialogResult closes the modal form.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

#Region " btnClose "
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        DoClose()
    End Sub
#End Region

#Region " lbPendingFiles "
    Private Sub lbPendingFiles_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbPendingFiles.SelectedIndexChanged
        DoSelectFiles(lbPendingFiles.SelectedItems, False)
    End Sub
#End Region

#Region " btnIgnoreFolders "
    Private Sub btnIgnoreFolders_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIgnoreFolders.Click
        DoClose()
    End Sub
#End Region

End Class
