' Lets the user pick one document copy from a modal list. Execute fills the list, storing in each
' item's Tag whether its file exists, preselects the first entry and shows the dialog. Each
' selection change enables Accept only for a copy whose file exists. Closing routes through
' DoClose, whose dialog result Execute reads.
Imports LiveDocList

Public Class FormSelectCopyToReplace
    Dim FClosingByUser As Boolean = False

    Private Sub DoRefreshCopiesList(ByVal aCopiesList As List(Of TLiveDocLocation))

        Me.lvAvailableCopies.Items.Clear()
        Dim LDCopy As TLiveDocLocation
        Dim LDCopyPath As String
        Dim ItemColor As Color
        For Each LDCopy In aCopiesList
            LDCopyPath = LDCopy.FilePath
            Dim CopyItem As New ListViewItem
            CopyItem = Me.lvAvailableCopies.Items.Add(LDCopyPath)
            CopyItem.SubItems.Add(LDCopyPath)
            ' Existence is checked only here, so a file that appears or vanishes while the dialog
            ' is open keeps its first state.
            If My.Computer.FileSystem.FileExists(LDCopyPath) Then
                CopyItem.Tag = True
                ItemColor = Color.Black
            Else
                CopyItem.Tag = False
                ItemColor = Color.LightGray
            End If
            CopyItem.ForeColor = ItemColor
            CopyItem.Selected = False
        Next
    End Sub

  ''' <summary>
  ''' True only after OK with an item selected; an empty list skips the dialog and the function ends
  ''' without Return, giving False.
  ''' </summary>
  Public Function Execute(ByVal aCopiesList As List(Of TLiveDocLocation), ByRef SelectedCopy As String) As Boolean
    DoRefreshCopiesList(aCopiesList)
    If aCopiesList.Count > 0 Then
      DoSelectACopy(0, True)
      If ShowDialog() = Windows.Forms.DialogResult.OK Then
        If lvAvailableCopies.SelectedIndices.Count > 0 Then
          Dim ACopyIndex As Integer
          ACopyIndex = lvAvailableCopies.SelectedIndices(0)
          SelectedCopy = lvAvailableCopies.Items(ACopyIndex).Text
          Return True
        Else
          Return False
        End If
      Else
        Return False
      End If
    Else
      DoSelectACopy(-1, False)
    End If
  End Function

    Private Sub DoSelectACopy(ByVal aCopyIndex As Integer, ByVal Highlight As Boolean)
        Dim ACopyExists As Boolean
        ' With two copies whose second file is missing, index 1 reads Tag False and disables
        ' Accept, as does -1.
        If aCopyIndex >= 0 And aCopyIndex < Me.lvAvailableCopies.Items.Count Then
            ACopyExists = CBool(Me.lvAvailableCopies.Items(aCopyIndex).Tag)
            If Highlight Then
                Me.lvAvailableCopies.Items(aCopyIndex).Selected = True
            End If
        Else
            ACopyExists = False
        End If
        Me.btnAccept.Enabled = ACopyExists
    End Sub

    Private Sub DoClose(ByVal Accepting As Boolean)
        FClosingByUser = True
        If Accepting Then
            ' Setting DialogResult on a modal form closes it and becomes ShowDialog's return
            ' value.
            Me.DialogResult = DialogResult.OK
        Else
            Me.DialogResult = DialogResult.Cancel
        End If
    End Sub

    Private Sub btnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccept.Click
        DoClose(True)
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DoClose(False)
    End Sub

    Private Sub FormSelectCopyToReplace_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Covers closing by the window's close box, which sets Cancel.
        If Not FClosingByUser Then
            DoClose(False)
        End If
    End Sub

    Private Sub lvAvailableCopies_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvAvailableCopies.SelectedIndexChanged
        If lvAvailableCopies.SelectedIndices.Count > 0 Then
            ' The user's click already selected the item, so only Accept's state is refreshed.
            DoSelectACopy(lvAvailableCopies.SelectedIndices(0), False)
        Else
            DoSelectACopy(-1, False)
        End If
    End Sub
End Class
