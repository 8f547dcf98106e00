' Fills a dialog grid with a document's location history, newest entry on top, and shows it
' modally once Setup has accepted a non-null document.
Option Explicit On
Option Strict On

Imports LiveDocList

Public Class FormHistory

#Region "Public functions"
  Public Sub Execute()
    Me.ShowDialog()
  End Sub
#End Region

#Region "Private functions"
  Private Sub DoShowLocationsList(ByVal LiveDoc As TLiveDoc)
    Me.dgHistory.Rows.Clear()
    For Each Location As TLiveDocLocation In LiveDoc.Locations
      ' Empty paths are overwritten on the location object itself, not just in the grid.
      If Location.FilePath = "" Then
        Location.FilePath = "<< Live!Doc lost >>"
      End If
      Me.dgHistory.Rows.Insert(0, Location.LocationDate.ToString, Location.FilePath)
    Next
  End Sub

  Public Function Setup(ByVal LiveDoc As TLiveDoc) As Boolean
    If Not LiveDoc Is Nothing Then
      Me.Text = My.Computer.FileSystem.GetName(LiveDoc.InitialLocation.FilePath) & " locations history"

      DoShowLocationsList(LiveDoc)

      Return True
    End If

    Return False
  End Function
#End Region

End Class
