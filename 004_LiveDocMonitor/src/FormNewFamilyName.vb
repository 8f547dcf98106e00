''' <summary>
''' Modal dialog that asks for a family name that is not already in the given list.
''' </summary>
Public Class FormNewFamilyName
    Private FCurrentFamilyList As List(Of String)
    '
    Public Function Execute(ByVal CurrentFamilyList As List(Of String), ByRef NewFamilyName As String) As Boolean
        ' Kept so the Accept handler can check for duplicates.
        FCurrentFamilyList = CurrentFamilyList
        Dim DialogResult As System.Windows.Forms.DialogResult = Me.ShowDialog
        Select Case DialogResult
            Case Windows.Forms.DialogResult.OK
                NewFamilyName = tbFamilyName.Text
                Return True
            Case Windows.Forms.DialogResult.Cancel
                ' A cancelled dialog always hands back an empty name.
                NewFamilyName = ""
                Return False
        End Select
    End Function
    '
    Private Sub btnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccept.Click
        ' After the new family name is typed and accepted make sure it's not already in the list
        If tbFamilyName.Text.Length > 0 Then
            If CommonUtils.GeneralUtils.StringExists(FCurrentFamilyList, tbFamilyName.Text) Then
                MsgBox("That family already exists. If you want to assign that family to your document(s)," & Chr(13) & Chr(10) & _
                      "cancel this dialog and assign it through the contextual menu.", MsgBoxStyle.Exclamation, "Live!Doc Monitor")
                tbFamilyName.SelectAll()
                ' Only this handler sets the result (the button has none of its own, which Mono
                ' would act on before the check), so None keeps the dialog open to fix the name.
                Me.DialogResult = Windows.Forms.DialogResult.None
            Else
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        Else
            MsgBox("Please enter a valid family name", MsgBoxStyle.Exclamation, "Live!Doc Monitor")
            tbFamilyName.SelectAll()
            Me.DialogResult = Windows.Forms.DialogResult.None
        End If
    End Sub
End Class
