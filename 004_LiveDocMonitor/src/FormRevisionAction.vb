Imports CommonUtils
Public Class FormRevisionAction
    ''' <summary>
    ''' Resets the choice to Review so a reused form never starts on Remove or Set as current.
    ''' </summary>
    Public Sub Setup(ByVal aRevisionDate As Date)
        lblRevisionDate.Text = aRevisionDate.ToString
        rbReviewIt.Checked = True
    End Sub

    ''' <summary>
    ''' Anything other than OK, including a frame close, returns raNothing. So does OK with no
    ''' option checked.
    ''' </summary>
    Public Function Execute() As FileUtils.TRevisionAction
        If ShowDialog() = Windows.Forms.DialogResult.OK Then
            If rbReviewIt.Checked Then
                Return FileUtils.TRevisionAction.raReviewIt
            ElseIf rbSetAsCurrent.Checked Then
                Return FileUtils.TRevisionAction.raSetAsCurrent
            ElseIf rbRemove.Checked Then
                Return FileUtils.TRevisionAction.raRemoveIt
            Else
                Return FileUtils.TRevisionAction.raNothing
            End If
        Else
            Return FileUtils.TRevisionAction.raNothing
        End If
    End Function

    Public Sub DoCancel()
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Public Sub DoAccept()
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccept.Click
        DoAccept()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DoCancel()
    End Sub

    ''' <summary>
    ''' A close from the window frame counts as Cancel. Mono reports the close after Accept as a
    ''' user's close too, so an accepted choice is kept.
    ''' </summary>
    Private Sub FormRevisionAction_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If e.CloseReason = CloseReason.UserClosing And DialogResult <> Windows.Forms.DialogResult.OK Then DoCancel()
    End Sub
End Class
