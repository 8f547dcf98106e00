' Edits the tag cloud publishing settings of a configuration (a publish flag and a file path) in a
' modal dialog. Execute copies the values into the controls and shows the dialog. It writes them
' back to the configuration only when the dialog closes with OK. The check box keeps the path box
' enabled only while publishing is on. A flag tells apart closes made by the Accept and Cancel
' buttons from any other close, which is turned into Cancel.
Imports CommonUtils
Public Class FormPublishTagCloud
    ''' <summary>
    ''' Reset by Execute on each showing, so a flag left from an earlier showing cannot let a frame
    ''' close keep a stale result.
    ''' </summary>
    Dim FUserIsClosing As Boolean
    Public Function Execute(ByRef aConfiguration As CommonUtils.TConfiguration) As Boolean
        FUserIsClosing = False
        With aConfiguration
            tbAutomaticTagCloudFilePath.Text = aConfiguration.AutomaticTagCloudFilePath
            ' Passing True sets the check box too, which raises CheckedChanged; that handler
            ' passes False, so the box is not set again.
            DoSetPublishAutomaticTagCloud(aConfiguration.PublishAutomaticTagCloud, True)
        End With
        If ShowDialog() = Windows.Forms.DialogResult.OK Then
            With aConfiguration
                .PublishAutomaticTagCloud = cbPublishAutomaticTagCloud.Checked
                .AutomaticTagCloudFilePath = tbAutomaticTagCloudFilePath.Text
            End With
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub DoSetPublishAutomaticTagCloud(ByVal PublishAutomaticTagCloud As Boolean, ByVal SetCheckBox As Boolean)
        tbAutomaticTagCloudFilePath.Enabled = PublishAutomaticTagCloud
        If SetCheckBox Then cbPublishAutomaticTagCloud.Checked = PublishAutomaticTagCloud
    End Sub

    Private Sub DoClose(ByVal DlgResult As System.Windows.Forms.DialogResult, ByVal UserIsClosing As Boolean)
        FUserIsClosing = UserIsClosing
        DialogResult = DlgResult
    End Sub

    Private Sub cbPublishAutomaticTagCloud_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPublishAutomaticTagCloud.CheckedChanged
        DoSetPublishAutomaticTagCloud(cbPublishAutomaticTagCloud.Checked, False)
    End Sub

    Private Sub btnTagCloudExplorer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTagCloudExplorer.Click
        Dim xSelectedFile As String = tbAutomaticTagCloudFilePath.Text
        ' The current path goes in as the starting value, and the box changes only when the
        ' selection call returns True.
        If FileUtils.DoSelectAFileOrFolder(FileUtils.TFileType.ftArchive, "Select the automatic tag cloud file :", xSelectedFile) Then
            tbAutomaticTagCloudFilePath.Text = xSelectedFile
        End If
    End Sub

    Private Sub btnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccept.Click
        DoClose(Windows.Forms.DialogResult.OK, True)
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DoClose(Windows.Forms.DialogResult.Cancel, True)
    End Sub

    Private Sub FormPublishTagCloud_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A frame close is set to Cancel, so Execute returns False and leaves the configuration
        ' unchanged.
        If Not FUserIsClosing Then DoClose(Windows.Forms.DialogResult.Cancel, False)
    End Sub
End Class
