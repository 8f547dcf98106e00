' Shows a modal tag cloud of live documents or document families in a browser control, weighted by
' one chosen usage statistic, and lets the user save it as HTML or set up its automatic
' publication. Execute stores the list and configuration and then sets the radio buttons and combo
' box, and their change handlers rebuild the cloud. The two selection fields are shared state:
' rebuilds, the default save name and the publish settings all read them. FTagCloud keeps the
' shown tags so that saving writes the same cloud.
Imports LiveDocList
Imports CommonUtils

Public Class FormLiveDocTagCloud
    Private FLiveDocList As TLiveDocList
    Private FConfiguration As TConfiguration
    Private FTagCloud As New TTagCloud
    Private FSaveAsDialog As New SaveFileDialog
    ''' <summary>
    ''' These defaults match the selections Execute makes, so the fields hold valid values before
    ''' any handler runs.
    ''' </summary>
    Private FStatisticParameter As TStatisticParameter = TStatisticParameter.spUsageTimeInMinutes
    Private FTaggedInformation As TTagCloud.TTaggedInformation = TTagCloud.TTaggedInformation.tiLiveDocuments
    Const DEFAULT_TAGCLOUD_FILENAME As String = "TagCloud"

    ''' <summary>
    ''' Gives the short label used in the default save file name. For example, spTotalCopies becomes
    ''' "Copies", and any value not listed becomes "Unknown".
    ''' </summary>
    Private Function StatisticParameterName(ByVal aStatisticParameter As TStatisticParameter) As String
        Dim Result As String
        Select Case aStatisticParameter
            Case TStatisticParameter.spLostTimeInMinutes
                Result = "LostTime"
            Case TStatisticParameter.spTotalCopies
                Result = "Copies"
            Case TStatisticParameter.spTotalRelocations
                Result = "Relocations"
            Case TStatisticParameter.spTotalRevisions
                Result = "Revisions"
            Case TStatisticParameter.spUsageTimeInMinutes
                Result = "UsageTime"
            Case Else
                Result = "Unknown"
        End Select
        Return Result
    End Function

    ''' <summary>
    ''' Adds a tag for each live document or family, weighted by the statistic. The monitor also
    ''' uses it to publish the automatic tag cloud.
    ''' </summary>
    Friend Shared Sub DoFillTagCloud(ByVal aTagCloud As TTagCloud, ByVal aLiveDocList As TLiveDocList, ByVal aStatisticParameter As TStatisticParameter, ByVal aTaggedInformation As TTagCloud.TTaggedInformation)
        ' Tags are appended to whatever aTagCloud already holds, so callers must clear it first. A
        ' value other than these two cases adds nothing.
        Select Case aTaggedInformation
            Case TTagCloud.TTaggedInformation.tiLiveDocuments
                'Include all LiveDocs in Tag cloud
                For Each lLiveDoc As TLiveDoc In aLiveDocList.Items
                    ' Each document's weight is its accumulated day statistic for the chosen
                    ' parameter, and its tag links to the document's live link.
                    aTagCloud.Tags.Add(New TTagItem(lLiveDoc.Name, lLiveDoc.LiveLink, lLiveDoc.DayStatistics.AccumulatedStatistics(aStatisticParameter)))
                Next
            Case TTagCloud.TTaggedInformation.tiFamilies
                'Include all families in Tag cloud
                For Each lFamilyName As String In aLiveDocList.GetFamilyList
                    ' Families have no link of their own, so their tags point to "#". Their weight
                    ' is the family total returned by the list.
                    aTagCloud.Tags.Add(New TTagItem(lFamilyName, "#", aLiveDocList.GetFamilyAccumulatedStatistics(lFamilyName, aStatisticParameter)))
                Next
        End Select
    End Sub

    Private Sub DoShowHTMLTagCloud(ByVal aStatisticParameter As TStatisticParameter, ByVal aTaggedInformation As TTagCloud.TTaggedInformation)
        'Create tag cloud
        FTagCloud.Clear()
        DoFillTagCloud(FTagCloud, FLiveDocList, aStatisticParameter, aTaggedInformation)
        'Show Tag cloud in navigation control
        FTagCloud.Show(wbLiveDocTagCloud, 0)
    End Sub

    ''' <summary>
    ''' With SelectItem True, this only moves the combo box. Its SelectedIndexChanged handler then
    ''' calls back with False to rebuild the cloud, so the combo box items must be in the same order
    ''' as the enum values.
    ''' </summary>
    Private Sub DoSelectAStatisticParameter(ByVal aStatisticParameter As TStatisticParameter, ByVal SelectItem As Boolean)
        FStatisticParameter = aStatisticParameter
        If SelectItem Then
            'Select itme in combobox
            cbDocumentInformation.SelectedIndex = aStatisticParameter
        Else
            'Update c=Tag cloud according to the selected statistic parameter
            DoShowHTMLTagCloud(aStatisticParameter, FTaggedInformation)
        End If
    End Sub

    ''' <summary>
    ''' With SelectItem True, this sets the radio buttons. Their CheckedChanged handlers then call
    ''' back with False, and only the button that became checked triggers a rebuild.
    ''' </summary>
    Private Sub DoSelectTaggedInformation(ByVal aTaggedInformation As TTagCloud.TTaggedInformation, ByVal SelectItem As Boolean)
        FTaggedInformation = aTaggedInformation
        If SelectItem Then
            'Select itme in combobox
            rbLiveDocuments.Checked = (aTaggedInformation = TTagCloud.TTaggedInformation.tiLiveDocuments)
            rbFamilies.Checked = (aTaggedInformation = TTagCloud.TTaggedInformation.tiFamilies)
        Else
            'Update c=Tag cloud according to the selected statistic parameter
            DoShowHTMLTagCloud(FStatisticParameter, aTaggedInformation)
        End If
    End Sub

    ''' <summary>
    ''' The tagged information is chosen before the statistic, so FTaggedInformation is already set
    ''' when the combo box change rebuilds the cloud with it.
    ''' </summary>
    Public Sub Execute(ByVal aLiveDocList As TLiveDocList, ByRef aConfiguration As TConfiguration)
        FLiveDocList = aLiveDocList
        FConfiguration = aConfiguration
        'Show all LiveDocs
        DoSelectTaggedInformation(TTagCloud.TTaggedInformation.tiLiveDocuments, True)
        'Show the default statistic parameter
        DoSelectAStatisticParameter(TStatisticParameter.spUsageTimeInMinutes, True)
        Me.ShowDialog()
    End Sub

    Private Sub DoSaveAs()
        Dim lSaveAsDialog As SaveFileDialog = FSaveAsDialog
        lSaveAsDialog.DefaultExt = "html"
        lSaveAsDialog.AddExtension = True
        lSaveAsDialog.Filter = "HTML file (*." + lSaveAsDialog.DefaultExt + ")|*." + lSaveAsDialog.DefaultExt
        lSaveAsDialog.InitialDirectory = FileUtils.GetApplicationPath("Live!Doc Monitor")
        ' The proposed name is built from the current statistic. For example, spTotalRevisions
        ' gives "TagCloud_Revisions.html".
        lSaveAsDialog.FileName = DEFAULT_TAGCLOUD_FILENAME + "_" + StatisticParameterName(FStatisticParameter) + "." + lSaveAsDialog.DefaultExt
        If lSaveAsDialog.ShowDialog = DialogResult.OK Then
            ' Saves the cloud held in FTagCloud, which is the one currently shown.
            If FTagCloud.SaveToHTML(lSaveAsDialog.FileName, 0) Then
                MsgBox("Tag cloud HTML file was successfully saved in " + lSaveAsDialog.FileName, MsgBoxStyle.Information, "Live!Doc Monitor")
            Else
                MsgBox("Tag cloud HTML file could not be saved in " + lSaveAsDialog.FileName + "." + vbCrLf + "Please select a different folder or file name and try again.", MsgBoxStyle.Exclamation, "Live!Doc Monitor")
                ' On failure the dialog opens again, with the default name proposed again. This
                ' repeats until a save succeeds or the user cancels.
                DoSaveAs()
            End If
        End If
    End Sub

    Private Sub DoPublishTagCloud()
        Dim lFormPublishTagCloud As New FormPublishTagCloud
        ' The setting from before the dialog is kept, so a switch from enabled to disabled can be
        ' told apart from one that was already off.
        Dim lPublishAutomaticTagCloud As Boolean
        'Get current configuration 
        lPublishAutomaticTagCloud = FConfiguration.PublishAutomaticTagCloud
        'Execute form publish tag cloud
        If lFormPublishTagCloud.Execute(FConfiguration) Then
            ' The dialog has already written the user's choice into FConfiguration, so this reads
            ' the new value.
            If FConfiguration.PublishAutomaticTagCloud Then
                'tag cloud publication has be enabled. 
                MsgBox("Selected tag cloud will be automatically published in the file " + FConfiguration.AutomaticTagCloudFilePath, MsgBoxStyle.Information, "Live!Doc Monitor")
            Else
                'If tag cloud automatic publication was disabled then we don't need to say nothing
                If lPublishAutomaticTagCloud Then
                    MsgBox("Automatic publication of tag cloud has been disabled.", MsgBoxStyle.Information, "Live!Doc Monitor")
                End If
            End If
            ' Once the dialog is accepted, the selection on screen becomes the one used for
            ' automatic publication, whether publishing was turned on or off.
            With FConfiguration
                'Update automatic publication information
                .AutomaticTagCloudTagInfo = FTaggedInformation
                .AutomaticTagCloudParameter = FStatisticParameter
            End With
        End If
    End Sub

    ''' <summary>
    ''' Runs from both the Close button and FormClosing. Setting DialogResult ends the modal
    ''' ShowDialog started in Execute.
    ''' </summary>
    Private Sub DoClose()
        FTagCloud.Clear()
        Me.wbLiveDocTagCloud.Dispose()
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        DoClose()
    End Sub

    Private Sub FormLiveDocTagCloud_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        DoClose()
    End Sub

    Private Sub btnSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAs.Click
        DoSaveAs()
    End Sub

    Private Sub rbLiveDocuments_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbLiveDocuments.CheckedChanged
        If rbLiveDocuments.Checked Then
            DoSelectTaggedInformation(TTagCloud.TTaggedInformation.tiLiveDocuments, False)
        End If
    End Sub

    Private Sub rbFamilies_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbFamilies.CheckedChanged
        If rbFamilies.Checked Then
            DoSelectTaggedInformation(TTagCloud.TTaggedInformation.tiFamilies, False)
        End If

    End Sub

    ''' <summary>
    ''' The combo box index is cast straight to the enum, so index n selects the statistic whose
    ''' value is n.
    ''' </summary>
    Private Sub cbDocumentInformation_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDocumentInformation.SelectedIndexChanged
        'Update the information shown by the Tag coud process
        DoSelectAStatisticParameter(CType(cbDocumentInformation.SelectedIndex, TStatisticParameter), False)
    End Sub

    ''' <summary>
    ''' Publish settings are only updated when the publish dialog's Execute returns True.
    ''' </summary>
    Private Sub btnPublish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPublish.Click
        DoPublishTagCloud()
    End Sub

End Class
