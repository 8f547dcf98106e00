Imports Steema.TeeChart
Imports Steema.TeeChart.Styles
Imports LiveDocList

' ----------------------------------------------------------------------------------------------------------------
' Plotters Classes
' ----------------------------------------------------------------------------------------------------------------

Delegate Sub PlotterSub(ByVal LiveDoc As TLiveDoc, ByVal Revisions As List(Of TLiveDocRevision))

''' <summary>
''' One selectable chart kind. VisibleDays is the width of the x axis in days.
''' </summary>
Class TGraphType
  Public Description As String = ""
  Public SerieColor As System.Drawing.Color
  Public SerieTitle As String
  Public VisibleDays As Integer
  Public Stairs As Boolean
  Private Plotter As PlotterSub

  Public Sub New(ByVal aDescription As String, ByVal aSerieColor As System.Drawing.Color, ByVal aSerieTitle As String, _
    ByVal aStairs As Boolean, ByVal aVisibleDays As Integer, ByVal aPlotter As PlotterSub)
    Description = aDescription
    SerieColor = aSerieColor
    SerieTitle = aSerieTitle
    VisibleDays = aVisibleDays
    Stairs = aStairs
    Plotter = aPlotter
  End Sub

  Public Sub FillData(ByVal LiveDoc As TLiveDoc, ByVal Revisions As List(Of TLiveDocRevision))
    ' The delegate adds the points to the series. TPlotter only sets up the chart around it.
    Plotter(LiveDoc, Revisions)
  End Sub

End Class


Class TPlotter

  ''' <summary>
  ''' FGraphTypes and the combo box items are added and cleared together, so a combo index is also
  ''' an index into this list.
  ''' </summary>
  Private FGraphTypes As New List(Of TGraphType)
  Private FCurrentGraphType As TGraphType
  Private FComboBox As ComboBox
  Private FDateTimePicker As DateTimePicker
  Private FGraph As TChart
  Private FGraphSerie As FastLine

  Public Sub New(ByVal aComboBox As ComboBox, ByVal aDateTimePicker As DateTimePicker, ByVal aGraph As TChart, ByVal aGraphSerie As FastLine)
    FComboBox = aComboBox
    FDateTimePicker = aDateTimePicker
    FGraph = aGraph
    FGraphSerie = aGraphSerie
  End Sub

  Public Sub Setup(ByVal idxGraphType As Object)
    ' An index outside the list throws. This must run before SetAStartingDate, which reads
    ' FCurrentGraphType.
    FCurrentGraphType = FGraphTypes.Item(CInt(idxGraphType))
  End Sub
  ' finds the next revision after the last one of the selected day
  ' if it is the last of the day it returns it
  Private Function GetFilteredRevisions(ByVal Revisions As List(Of TLiveDocRevision)) As List(Of TLiveDocRevision)

    Dim Result As New List(Of TLiveDocRevision)
    Result.Clear()

    Dim IdxBaseRev As Integer = 0   ' initial index for revision filtering loop
    Dim IdxRev As Integer   ' gobal index for revision filtering loop

    ' Only neighbouring revisions of the same day are merged, so the list must be in date order.
    ' Example: A (day 1), B (day 1), C (day 2) gives B, C. An empty list gives an empty result.
    While IdxBaseRev < Revisions.Count      ' combine these revisions into those revision which are different dates [loops until all revisions have been filtered]
      Dim BaseRev As TLiveDocRevision = Revisions.Item(IdxBaseRev)    ' selects the current element to start sweeping
      IdxRev = IdxBaseRev + 1               ' set up the index for sweeping through the next elements of the list
      While IdxRev < Revisions.Count
        If Revisions.Item(IdxRev).RevisionDate.Date = BaseRev.RevisionDate.Date Then ' test if the next revision is from the same day than BaseRev
          ' IdxRev.Date is the same than BaseRev.Date so discard it
          IdxRev += 1
          ' checks if only BaseRev is in the list
          If IdxRev = Revisions.Count Then
            Exit While
          End If
        Else
          ' Idx.Date is another day so BaseRev should be processed and the current revsion returned to the list
          Exit While
        End If
      End While
      ' if a revision different to the original is found then the last one is added to the list
      If IdxRev < Revisions.Count Then
        ' IdxRev - 1 is the last revision of the day that BaseRev began.
        Result.Add(Revisions.Item(IdxRev - 1))
      Else    ' the sweep reached the end of the list, so its last revision is the last one of the day
        Result.Add(Revisions.Item(IdxRev - 1))
      End If
      ' IdxRev is always greater than IdxBaseRev, so the outer loop always moves on.
      IdxBaseRev = IdxRev
    End While
    Return Result

  End Function

  Public Sub Clear()
    FGraphTypes.Clear()
    FComboBox.Items.Clear()
  End Sub

  Public Sub AddGraphType(ByVal GraphDescription As String, ByVal SerieColor As System.Drawing.Color, ByVal SerieTitle As String, _
    ByVal Stairs As Boolean, ByVal VisibleDays As Integer, ByVal Plotter As PlotterSub)
    FGraphTypes.Add(New TGraphType(GraphDescription, SerieColor, SerieTitle, Stairs, VisibleDays, Plotter))
    FComboBox.Items.Add(GraphDescription)
  End Sub

  Public Sub SetAStartingDate(ByVal aStartingDate As DateTime, ByVal ShowDate As Boolean)

    ' OADate values count days, so adding VisibleDays to the minimum widens the axis by that many
    ' days.
    FGraph.Axes.Bottom.Minimum = aStartingDate.ToOADate()   ' OADate conversion so the Series (FastLine type) do not complain
    FGraph.Axes.Bottom.Maximum = FGraph.Axes.Bottom.Minimum + FCurrentGraphType.VisibleDays

    If ShowDate Then
      FDateTimePicker.Value = aStartingDate
    End If

  End Sub

  Public Sub ShowGraph(ByVal idxGraphType As Integer, ByVal LiveDoc As TLiveDoc, ByVal SelectItem As Boolean)

    ' Setup comes first because every later step reads FCurrentGraphType.
    Setup(idxGraphType)

    If SelectItem Then
      FComboBox.Text = FCurrentGraphType.Description
    End If

    ' selects only the last revision of every day
    Dim RevisionsToPlot As List(Of TLiveDocRevision) = GetFilteredRevisions(LiveDoc.Revisions)

    ' Plotting of revisions
    ' ---------------------
    FGraphSerie.Clear()
    FGraphSerie.Stairs = FCurrentGraphType.Stairs
    FGraphSerie.Color = FCurrentGraphType.SerieColor
    FGraph.Axes.Left.Title.Text = FCurrentGraphType.SerieTitle

    FCurrentGraphType.FillData(LiveDoc, RevisionsToPlot)

    If FGraphSerie.Count > 0 Then ' check if a serie has been populated
      ' sets up the dates to show from the current date
      Dim NewDate As Double = FCurrentGraphType.VisibleDays * 1 / 4  ' a quarter of the visible days is left after the last revision
      ' This assumes the last point has the largest X. Example: VisibleDays 40 starts the axis 30
      ' days before the last point.
      Dim StartingDate As Double = FGraphSerie(FGraphSerie.Count - 1).X + NewDate - FCurrentGraphType.VisibleDays
      SetAStartingDate(DateTime.FromOADate(StartingDate), True)
    Else  ' if no data is in the list then today as reference
      ' Now includes the time of day, so the axis does not start at midnight.
      SetAStartingDate(Now(), True)
    End If

  End Sub

End Class
