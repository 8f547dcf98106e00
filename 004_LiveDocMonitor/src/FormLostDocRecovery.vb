' Shows a modal dialog asking how to handle a lost live document and returns the chosen option.
' Execute only shows it for a non-null document whose Lost flag is set. Setup first disables the
' copy and revision options when the document has none. After OK, the checked option button is
' mapped to an enum value.
Imports LiveDocList

Public Class FormLostDocRecovery
    ''' <summary>
    ''' The two negative values mean no option was chosen: the user cancelled, or the dialog was
    ''' never shown.
    ''' </summary>
    Enum TLostDocRecoveryOption
        ldroNotDefined = -2
        ldroCancel = -1
        ldroLiveDocIsLost = 0
        ldroRecoverFromLastRevision = 1
        ldroRecoverFromCopy = 3
        ldroFindLiveDocManually = 4
        ldroRemoveLiveDoc = 5
        ldroOpenFolderItWasLocated = 6
    End Enum

    Private FClosedByUser As Boolean = True
    Private FLiveDoc As TLiveDoc

    Private Sub Setup(ByVal aLiveDoc As TLiveDoc)
        'Enable or disable recovery options
        rbRecoverFromCopy.Enabled = (aLiveDoc.Copies.Count > 0)
        ' Disabling these buttons keeps the user from picking a recovery source that has no
        ' entries.
        rbRecoverFromLastRevision.Enabled = (aLiveDoc.Revisions.Count > 0)
    End Sub

    Private Function GetSelectedRecoveryOption() As TLostDocRecoveryOption
        If rbLiveDocIsLost.Checked Then
            Return TLostDocRecoveryOption.ldroLiveDocIsLost
        ElseIf rbRecoverFromLastRevision.Checked Then
            Return TLostDocRecoveryOption.ldroRecoverFromLastRevision
        ElseIf rbRecoverFromCopy.Checked Then
            Return TLostDocRecoveryOption.ldroRecoverFromCopy
        ElseIf rbFindLiveDocManually.Checked Then
            Return TLostDocRecoveryOption.ldroFindLiveDocManually
        ElseIf rbRemoveLiveDoc.Checked Then
            Return TLostDocRecoveryOption.ldroRemoveLiveDoc
        ElseIf rbOpenFolderItWasLocated.Checked Then
            Return TLostDocRecoveryOption.ldroOpenFolderItWasLocated
        Else
            ' Reached when no option button is checked, so pressing OK without a choice yields
            ' ldroNotDefined.
            Return TLostDocRecoveryOption.ldroNotDefined
        End If
    End Function

    Public Function Execute(ByVal aLiveDoc As TLiveDoc) As TLostDocRecoveryOption
        'Execute the form as showdialog
        If (aLiveDoc IsNot Nothing) AndAlso aLiveDoc.Lost Then
            FLiveDoc = aLiveDoc
            Setup(aLiveDoc)
            If Me.ShowDialog = Windows.Forms.DialogResult.OK Then
                Return GetSelectedRecoveryOption()
            Else
                Return TLostDocRecoveryOption.ldroCancel
            End If
        End If
        ' A null document, or one not flagged Lost, skips the dialog and returns ldroNotDefined
        ' rather than ldroCancel.
        Return TLostDocRecoveryOption.ldroNotDefined
    End Function

    Private Sub DoClose(ByVal AcceptOption As Boolean)
        FClosedByUser = True
        If AcceptOption Then
            ' Setting DialogResult on a modal form closes it, and ShowDialog in Execute then
            ' returns this value.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    Private Sub btnAccept_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAccept.Click
        DoClose(True)
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DoClose(False)
    End Sub

    Private Sub FormLostDocRecovery_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        'Form will also be closed if the user presses ALt+F4
        If Not FClosedByUser Then
            DoClose(False)
        End If
    End Sub

End Class
