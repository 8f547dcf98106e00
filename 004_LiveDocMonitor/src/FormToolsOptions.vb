' Edits the monitor's settings in a modal dialog. Execute puts the given configuration in
' FTmpConfiguration, fills the controls through ShowConfiguration, then waits in ShowDialog.
' Accept copies the controls back into FTmpConfiguration through GetCurrentConfiguration before
' setting DialogResult. Cancel writes nothing back. Execute returns True only when the result is
' OK.
Imports CommonUtils
Imports CommonUtils.FileUtils

Public Class FormToolsOptions
    Private Enum TListMode
        lmInsert
        lmModify
    End Enum

    Private FTmpConfiguration As New TConfiguration("Live!Doc Monitor")
    Private FListMode As TListMode = TListMode.lmInsert
    Private FSelectedLiveAreaIndex As Integer = -1

#Region "Configuration I/O"
    Private Sub ShowConfiguration(ByVal aConfiguration As TConfiguration)
        With aConfiguration
            tbLiveDocListFile.Text = .LiveDocListFile
            tbRevisionsFolder.Text = .RevisionsFolder
            tbMyLiveDocumentsFolder.Text = .MyLiveDocsFolder

            ' Only the first entry of LiveAreaList is shown and edited here; any other entries are
            ' not touched by this form.
            tbLiveArea.Text = .LiveAreaList(0)
            ' Passing True also sets the checkbox, so both its state and the text box's enabled
            ' state follow the loaded value.
            DoSetAutoSendFilesOfInterestOption(.AutoSendFilesOfInterest, True)
            tbFilesOfInterest.Text = .FilesOfInterest
            tbFilesToIgnore.Text = .FilesToIgnore
            cbIgnoreSystemFolders.Checked = .IgnoreSystemFolders
        End With
    End Sub

    Private Sub DoSetAutoSendFilesOfInterestOption(ByVal AutoSendFilesOfInterest As Boolean, ByVal SetCheckBox As Boolean)
        tbFilesOfInterest.Enabled = AutoSendFilesOfInterest
        ' This is skipped when called from the checkbox's own CheckedChanged handler, because the
        ' box already holds the value there.
        If SetCheckBox Then cbAutoSendFilesOfInterest.Checked = AutoSendFilesOfInterest
    End Sub

    Private Sub GetCurrentConfiguration(ByRef aConfiguration As TConfiguration)
        With aConfiguration
            .LiveDocListFile = tbLiveDocListFile.Text
            .RevisionsFolder = tbRevisionsFolder.Text
            .MyLiveDocsFolder = tbMyLiveDocumentsFolder.Text

            .LiveAreaList(0) = tbLiveArea.Text
            .AutoSendFilesOfInterest = cbAutoSendFilesOfInterest.Checked
            ' Both pattern lists are saved in lower case, so text typed in mixed case shows up in
            ' lower case the next time the dialog opens.
            .FilesOfInterest = tbFilesOfInterest.Text.ToLower
            .FilesToIgnore = tbFilesToIgnore.Text.ToLower
            .IgnoreSystemFolders = cbIgnoreSystemFolders.Checked
        End With
    End Sub
#End Region

    ''' <summary>
    ''' Setting DialogResult closes the modal form, and that value becomes ShowDialog's return in
    ''' Execute.
    ''' </summary>
    Private Sub DoClose(ByVal Accept As Boolean)
        If Accept Then
            ' get data
            GetCurrentConfiguration(FTmpConfiguration)
            ' and accept
            DialogResult = DialogResult.OK
        Else
            DialogResult = DialogResult.Cancel
        End If
    End Sub

    Public Function Execute(ByRef CurrentConfiguration As CommonUtils.TConfiguration) As Boolean
        ' show current configuration
        FTmpConfiguration = CurrentConfiguration
        ShowConfiguration(FTmpConfiguration)
        ' execute dialog
        Return ShowDialog() = Windows.Forms.DialogResult.OK
    End Function

    Private Sub btnAccept_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAccept.Click
        ' get config and accept
        DoClose(True)
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' cancel!
        DoClose(False)
    End Sub

    Private Sub cbAutoSendFilesOfInterest_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbAutoSendFilesOfInterest.CheckedChanged
        ' enable or disable tbFilesOfInterest control
        DoSetAutoSendFilesOfInterestOption(cbAutoSendFilesOfInterest.Checked, False)
    End Sub

    Private Sub btnLiveAreasExplorer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLiveAreasExplorer.Click
        Dim aFolder As String = tbLiveArea.Text
        ' The text box changes only when the selection call returns True; otherwise the folder
        ' already typed stays.
        If DoSelectAFileOrFolder(TFileType.ftFolder, "Select the folder to monitorize :", aFolder) Then tbLiveArea.Text = aFolder
    End Sub

End Class
