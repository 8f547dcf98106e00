''' <summary>
''' Lists a tracked document's saved revisions and opens a chosen one in the application registered
''' for its file type. Setup must succeed before Execute: it stores the document, titles the form
''' from the initial file name and fills the grid. Execute shows the form modally, and clicks in the
''' view column map the grid row back to a revision's file.
''' </summary>
Public Class FormRevisions

#Region " API declarations "

    Public Declare Auto Function ShellExecute Lib "shell32.dll" (ByVal hWnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer

#End Region

#Region " Private declarations "

    ''' <summary>
    ''' Set only by Setup; the click handler reads it without a null check.
    ''' </summary>
    Private FLiveDoc As LiveDocList.TLiveDoc

#End Region

#Region " Private constants "

    Private Const COL_VIEW As Integer = 2

#End Region

#Region " Public methods "

    Public Sub Execute()
        ShowDialog()
    End Sub

    Public Function Setup(ByVal LiveDoc As LiveDocList.TLiveDoc) As Boolean
        If LiveDoc Is Nothing Then
            Return False
        End If

        FLiveDoc = LiveDoc
        Me.Text = My.Computer.FileSystem.GetName(LiveDoc.InitialLocation.FilePath) & " revisions"
        dgRevisions.Rows.Clear()
        For Each Revision As LiveDocList.TLiveDocRevision In LiveDoc.Revisions
            ' Inserting each revision at row 0 puts the last listed revision at the top.
            dgRevisions.Rows.Insert(0, Revision.RevisionDate.ToString, Revision.RevisionHash)
        Next

        Return True
    End Function

#End Region

#Region " Command Button events handling "

    Private Sub dgRevisions_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgRevisions.CellContentClick
        Dim ViewFile As String

        ' Header clicks give RowIndex -1 and are skipped; with three revisions, row 0 maps to item
        ' 2.
        If e.ColumnIndex = COL_VIEW AndAlso e.RowIndex >= 0 Then
            ' Rows are listed newest first, in reverse order of the revisions list
            ViewFile = FLiveDoc.Revisions.Item(FLiveDoc.Revisions.Count - 1 - e.RowIndex).FilePath
            ViewFile = CommonUtils.FileUtils.AddApplicationPath("Live!Doc Monitor", ViewFile)
            If My.Computer.FileSystem.FileExists(ViewFile) Then
                ' The "open" verb launches the file with its associated program.
                ShellExecute(CInt(Me.Handle), "open", ViewFile, "", "", vbNormalFocus)
            Else
                MsgBox("This revision seems to be deleted but not detected", vbExclamation, "TrackIt!")
            End If
        End If
    End Sub

#End Region

End Class
