' Shows a dialog that lists a document's live copies, with the last copy at the top, and opens the
' folder of a clicked copy in the shell. Setup must return True before Execute, because the click
' handler reads the document that Setup stores.
Imports LiveDocList

Public Class FormCopies

  Private Const COL_GO As Integer = 2

  Public Declare Auto Function ShellExecute Lib "shell32.dll" (ByVal hWnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer

#Region "Private variables"
  Private FLiveDoc As TLiveDoc
#End Region

#Region "Public functions"
  Public Sub Execute()
    Me.ShowDialog()
  End Sub

  Public Function Setup(ByVal aLiveDoc As TLiveDoc) As Boolean
    If Not aLiveDoc Is Nothing Then
      Me.FLiveDoc = aLiveDoc

      Me.Text = My.Computer.FileSystem.GetName(Me.FLiveDoc.InitialLocation.FilePath) & " live copies"

      Me.dgCopies.Rows.Clear()
      For Each Location As TLiveDocLocation In Me.FLiveDoc.Copies
        ' Inserting each copy at row 0 reverses the list, so the last copy becomes the top row;
        ' with three copies, row 0 holds Copies(2).
        Me.dgCopies.Rows.Insert(0, Location.LocationDate.ToString, Location.FilePath)
      Next

      Return True
    End If

    Return False
  End Function
#End Region

  Private Sub dgCopies_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgCopies.CellContentClick
    ' The header row comes as row -1 and opens nothing.
    If e.ColumnIndex = COL_GO And e.RowIndex >= 0 Then
      Dim FileName As String
      ' Undoes the reversal from Setup: with 3 copies, grid row 0 maps to index 3 - 1 - 0 = 2.
      FileName = Me.FLiveDoc.Copies.Item(Me.FLiveDoc.Copies.Count - 1 - e.RowIndex).FilePath
      If My.Computer.FileSystem.FileExists(FileName) Then
        Dim FileInfo As System.IO.FileInfo = My.Computer.FileSystem.GetFileInfo(FileName)
        Dim OpenFilePath As String = FileInfo.DirectoryName

        Dim hwnd As Integer = CType(Me.Handle, Integer)
        ' Opens the copy's containing folder rather than the file itself.
        ShellExecute(hwnd, "explore", OpenFilePath, "", "", 1)
      Else
        MsgBox("This copy seems to be deleted but not detected", MsgBoxStyle.Exclamation, "TrackIt!")
      End If
    End If
  End Sub
End Class
