' Asks the user what to do when an integrity check finds a tracked document missing, changed in
' content, or renamed, and returns the chosen action. Setup must run before Execute: it fills in
' the message, then enables and preselects the options that fit the result. Execute shows the
' dialog modally and maps the checked option to an action, or returns a cancel-check action for
' any result other than OK. The button handlers and FormClosing share FClosedByAccepting and
' FCancelling, so each close shows the confirmation prompt at most once.
Imports CommonUtils.FileUtils
Public Class CheckIntegrityUserActionForm
	Private FFilePath As String
	''' <summary>
	''' Set only by DoExecuteAction; when True, FormClosing lets the close go ahead without asking.
	''' </summary>
	Private FClosedByAccepting As Boolean = False
    ''' <summary>
    ''' Set only after the user confirms cancellation; FormClosing reads it to decide whether the
    ''' close may proceed.
    ''' </summary>
    Private FCancelling As Boolean = False

    ''' <summary>
    ''' Only the file name of aNewFilePath is used, in the rename message. A result outside the
    ''' three cases leaves the label and options in their designer state.
    ''' </summary>
    Public Sub Setup(ByVal aFilePath As String, ByVal aNewFilePath As String, ByVal aCheckIntegrityResult As TCheckIntegrityResult)
        FFilePath = aFilePath

        ' For example, "C:\Docs\a.doc" gives ParentPath "C:\Docs" and LivedocName "a.doc".
        Dim ParentPath As String = My.Computer.FileSystem.GetParentPath(FFilePath)
        Dim LivedocName As String = My.Computer.FileSystem.GetName(FFilePath)
        Dim NewName As String = My.Computer.FileSystem.GetName(aNewFilePath)

        Select Case aCheckIntegrityResult
            Case TCheckIntegrityResult.cirFileLost

                lblMessage.Text = "Live document '" & LivedocName & "' has dissapeared from its last location (" & ParentPath & ") while Live!Doc Monitor was not running."
                rbIsANewRevision.Enabled = False
                rbIsANewName.Enabled = False
                rbRemoveLiveDoc.Enabled = True
                rbLiveDocIsLost.Enabled = True
                rbFindLiveDocManually.Enabled = True

                ' For a lost file, the new revision and new name options stay disabled, and
                ' finding the file manually is preselected.
                rbFindLiveDocManually.Checked = True

            Case TCheckIntegrityResult.cirHashDiffers
                lblMessage.Text = "The content of the live document '" & LivedocName & "' seems to be changed while Live!Doc Monitor was not running."
                rbIsANewRevision.Enabled = True
                rbIsANewName.Enabled = False
                rbRemoveLiveDoc.Enabled = True
                rbLiveDocIsLost.Enabled = False
                rbFindLiveDocManually.Enabled = True

                ' For a content change, the "lost" and "new name" options are disabled, and new
                ' revision is preselected.
                rbIsANewRevision.Checked = True
            Case TCheckIntegrityResult.cirFileNameDiffers

                lblMessage.Text = "The name of the live document '" & LivedocName & "' seems to be changed by '" & NewName & "' while Live!Doc Monitor was not running."
                rbIsANewRevision.Enabled = False
                rbIsANewName.Enabled = True
                rbRemoveLiveDoc.Enabled = True
                rbLiveDocIsLost.Enabled = True
                rbFindLiveDocManually.Enabled = True

                rbIsANewName.Checked = True
        End Select
    End Sub

	''' <summary>
	''' DoTheSame is written only on OK, so after a cancel it keeps the caller's value. The option
	''' buttons are checked in a fixed order.
	''' </summary>
	Public Function Execute(ByRef DoTheSame As Boolean) As TCheckIntegrityUserAction
		Dim Res As DialogResult = ShowDialog()
        If Res = Windows.Forms.DialogResult.OK Then
            DoTheSame = cbDoTheSame.Checked
            If rbIsANewRevision.Checked Then Return TCheckIntegrityUserAction.ciuaIsANewRevision
            If rbIsANewName.Checked Then Return TCheckIntegrityUserAction.ciuaIsANewName
            If rbRemoveLiveDoc.Checked Then Return TCheckIntegrityUserAction.ciuaRemoveLiveDoc
            If rbLiveDocIsLost.Checked Then Return TCheckIntegrityUserAction.ciuaLiveDocIsLost
			If rbFindLiveDocManually.Checked Then Return TCheckIntegrityUserAction.ciuaFindLiveDocManually
            ' Reached only if no option button is checked.
            Return TCheckIntegrityUserAction.ciuaNotDefined
		Else
			' Any dialog result other than OK ends here, including a confirmed close from the
			' title bar.
			Return TCheckIntegrityUserAction.ciuaCancelCheck
		End If
	End Function


    Private Sub DoExecuteAction()
		' Set before DialogResult, because assigning DialogResult closes the modal dialog and
		' FormClosing reads this flag.
		FClosedByAccepting = True
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

	Private Sub DoCancelIntegrityCheck()
		' Answering No leaves DialogResult unset and FCancelling False, so the dialog stays open.
		If MsgBox("Are you sure you want to cancel the rest of the integrity check?", MsgBoxStyle.YesNo, "Live!Doc Monitor") = MsgBoxResult.Yes Then
			FCancelling = True
			Me.DialogResult = Windows.Forms.DialogResult.Cancel
		End If
	End Sub

    Private Sub btnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccept.Click
        DoExecuteAction()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
		DoCancelIntegrityCheck()
    End Sub

	''' <summary>
	''' Closing from the title bar sets neither flag, so it still goes through the cancel
	''' confirmation, and answering No keeps the dialog open; closes from Accept or a confirmed
	''' Cancel are skipped here so the prompt is not shown twice.
	''' </summary>
	Private Sub CheckIntegrityUserActionForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		If Not FClosedByAccepting And Not FCancelling Then
			DoCancelIntegrityCheck()
			' Yes sets FCancelling, so e.Cancel is False and the form closes with Cancel; No
			' leaves FCancelling False, so e.Cancel is True.
			e.Cancel = Not FCancelling
		End If
	End Sub

End Class
