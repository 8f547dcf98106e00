''' <summary>
''' Keeps an operations log in a grid, where each registered entry becomes a row of the current
''' local short date and time followed by its details.
''' </summary>
Public Class FormLog
    Private LiveDocIndex As Integer
    Private Const COL_VIEW As Integer = 2

    Public Sub Setup()
        dgLog.Rows.Clear()
        Me.Text = "Operations log"
    End Sub

    Public Sub Execute()
        'Execute the form as showdialog
        Me.ShowDialog()
    End Sub

    Public Sub DoRegisterLog(ByVal Details As String)
        Dim lDateTime As Date
        lDateTime = Now
        dgLog.Rows.Add(lDateTime.ToShortDateString & " " & lDateTime.ToShortTimeString, Details)
    End Sub


End Class
