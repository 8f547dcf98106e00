' Shows where a registered document was first and last located, and plots one of several chosen
' series against date on a TeeChart chart. Setup stores the document, fills the location fields
' and builds a TPlotter around the selector combo, calendar, chart and shared GraphSerie. It then
' registers five graph types, each with its own routine that adds points to GraphSerie, and shows
' the first one. After every chart draw, revision dates are marked as vertical lines, and a left
' double-click reports a revision near the clicked date. Setup must run before Execute, because
' the handlers rely on SelectedLiveDoc and Plotter.
Imports LiveDocList
Imports Steema.TeeChart
Imports Steema.TeeChart.Drawing
Imports Steema.TeeChart.Styles

Public Class FormLiveDocProperties
    Private SelectedLiveDoc As TLiveDoc
    Private Plotter As TPlotter

    ''' <summary>
    ''' Every graph type is registered with VISIBLE_DAYS as its window length; AGEGROUPING_DAYS is
    ''' the step between points in the age graph.
    ''' </summary>
    Const VISIBLE_DAYS = 60
    Const AGEGROUPING_DAYS = 7

#Region " Resto del código "
    Private Sub DoShowLocationsInfo(ByVal LiveDoc As TLiveDoc)
        lblRegistrationDate.Text = LiveDoc.InitialLocation.LocationDate.ToLongDateString
        tbInitialLocation.Text = LiveDoc.InitialLocation.FilePath
        lblCurrentLocationDate.Text = LiveDoc.CurrentLocation(False).LocationDate.ToLongDateString
        tbCurrentLocation.Text = LiveDoc.CurrentLocation(False).FilePath
    End Sub

    ''' <summary>
    ''' Adds one point per revision, keyed on the revision day with the time dropped, so several
    ''' revisions on one day share an x value.
    ''' </summary>
    Private Sub DoShowDocumentSizeGraph(ByVal LiveDoc As TLiveDoc, ByVal Revisions As List(Of TLiveDocRevision))
        For Each aRevision As TLiveDocRevision In Revisions
            GraphSerie.Add(aRevision.RevisionDate.Date, aRevision.RevisionSize)
        Next
    End Sub

    ''' <summary>
    ''' Revisions must hold at least one item, because Revisions(0) is read unconditionally. The
    ''' first point is always 0. Each later point is the absolute change from the previous revision
    ''' as a percentage of it; for example, 200 to 250 bytes gives 50 / 200 * 100 = 25. When the
    ''' previous size is 0, the raw new size is plotted instead, which avoids dividing by zero.
    ''' </summary>
    Private Sub DoShowDocumentChangesGraph(ByVal LiveDoc As TLiveDoc, ByVal Revisions As List(Of TLiveDocRevision))
        Dim prevRevision As TLiveDocRevision
        Dim aRevision As TLiveDocRevision
        Dim deltaValue As Double = 0
        Dim RevIndex As Integer

        GraphSerie.Add(Revisions(0).RevisionDate.Date, 0)
        If Revisions.Count > 1 Then
            For RevIndex = 1 To Revisions.Count - 1
                aRevision = Revisions.Item(RevIndex)
                prevRevision = Revisions.Item(RevIndex - 1)
                If prevRevision.RevisionSize > 0 Then
                    deltaValue = Math.Abs(aRevision.RevisionSize - prevRevision.RevisionSize)
                    deltaValue = deltaValue / prevRevision.RevisionSize * 100
                Else
                    deltaValue = aRevision.RevisionSize
                End If
                GraphSerie.Add(aRevision.RevisionDate.Date, deltaValue)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Plots the usage minutes recorded per statistics day; the revision list is not used.
    ''' </summary>
    Private Sub DoShowWorkingTimeGraph(ByVal LiveDoc As TLiveDoc, ByVal Revisions As List(Of TLiveDocRevision))
        For Each aStat As TLiveDocDayStatistics In LiveDoc.DayStatistics.Items
            GraphSerie.Add(aStat.StatisticsDay, aStat.UsageTimeInMinutes)
        Next
    End Sub

    ''' <summary>
    ''' Locations must not be empty, since item 0 is read before any check. For each visited
    ''' location it plots that day's total relocations and then skips ahead by that count. For
    ''' example, a count of 3 at index 0 plots 3 and moves to index 3. The loop ends at the first
    ''' visited location whose day has zero relocations, or when the index passes the end.
    ''' </summary>
    Private Sub DoShowDocumentRelocationsGraph(ByVal LiveDoc As TLiveDoc, ByVal Revisions As List(Of TLiveDocRevision))
        Dim relocationsValue As Integer
        Dim idxLocations As Integer = 0

        Do
            Dim location As TLiveDocLocation = LiveDoc.Locations.Item(idxLocations)
            relocationsValue = LiveDoc.DayStatistics.StatisticsOf(location.LocationDate).TotalRelocations
            If relocationsValue > 0 Then
                idxLocations += relocationsValue
                GraphSerie.Add(location.LocationDate.Date, relocationsValue)
            End If
        Loop While (relocationsValue > 0) And (idxLocations < LiveDoc.Locations.Count)

    End Sub

    ''' <summary>
    ''' Builds a running total of GetAgeInInterval from the registration date to now. It starts at 0
    ''' and adds a point after each full AGEGROUPING_DAYS step, then a final partial step ending at
    ''' Now. For a document registered 10 days ago, points fall at day 0 (0), day 7 (a) and now (a
    ''' plus the 3-day remainder).
    ''' </summary>
    Private Sub DoShowDocumentAgeGraph(ByVal LiveDoc As TLiveDoc, ByVal Revisions As List(Of TLiveDocRevision))
        Dim startDate As Date = LiveDoc.InitialLocation.LocationDate
        Dim exitDate As Date = Now
        Dim toDate As Date
        Dim accumulated As Integer = 0

        GraphSerie.Add(startDate, accumulated)
        toDate = startDate
        Do While toDate < exitDate
            toDate = startDate.AddDays(AGEGROUPING_DAYS)
            If toDate < exitDate Then
                accumulated += LiveDoc.GetAgeInInterval(startDate, toDate)
                startDate = toDate
                GraphSerie.Add(startDate, accumulated)
            End If
        Loop

        accumulated += LiveDoc.GetAgeInInterval(startDate, exitDate)
        GraphSerie.Add(exitDate, accumulated)
    End Sub


    ''' <summary>
    ''' Resets the left axis first so that a newly shown graph starts from 0 with an automatic
    ''' maximum.
    ''' </summary>
    Private Sub DoSelectGraphType(ByVal idxGraphType As Integer, ByVal SelectItem As Boolean)
        DoResetAxisValues()
        Plotter.ShowGraph(idxGraphType, SelectedLiveDoc, SelectItem)
    End Sub

    Public Sub Setup(ByVal LiveDoc As TLiveDoc)
        SelectedLiveDoc = LiveDoc
        Me.Text = "Properties of Live!Doc document - " & SelectedLiveDoc.InitialLocation.FilePath
        DoShowLocationsInfo(SelectedLiveDoc)
        Plotter = New TPlotter(Me.cbDocumentInformation, Me.dpCalendar, Me.tcGrafica, GraphSerie)
        Plotter.Clear()
        Plotter.AddGraphType("Document size evolution", Color.RoyalBlue, "Size (bytes)", True, VISIBLE_DAYS, New PlotterSub(AddressOf DoShowDocumentSizeGraph))
        Plotter.AddGraphType("Document size changes", Color.Green, "Size change (%)", True, VISIBLE_DAYS, New PlotterSub(AddressOf DoShowDocumentChangesGraph))
        Plotter.AddGraphType("Document relocations", Color.MediumVioletRed, "Total relocations", True, VISIBLE_DAYS, New PlotterSub(AddressOf DoShowDocumentRelocationsGraph))
        Plotter.AddGraphType("Working time", Color.Red, "Working time (mins)", False, VISIBLE_DAYS, New PlotterSub(AddressOf DoShowWorkingTimeGraph))
        Plotter.AddGraphType("Document age", Color.Orange, "Age", False, VISIBLE_DAYS, New PlotterSub(AddressOf DoShowDocumentAgeGraph))

        ' Index 0 is the first registered type, document size evolution.
        DoSelectGraphType(0, True)
    End Sub

    Public Sub DoSetAStartingDate(ByVal aStartingDate As Date, ByVal ShowDate As Boolean)
        Plotter.SetAStartingDate(aStartingDate, ShowDate)
    End Sub

    ''' <summary>
    ''' Picks the first revision, in list order, whose distance in hours from the given date is
    ''' below half the numeric span of the bottom axis. If no revision matches, nothing is shown.
    ''' </summary>
    Public Sub DoGetRevisionInfo(ByVal aRevisionDate As Date)
        Dim wasFound As Boolean = False
        Dim foundRevision As New TLiveDocRevision
        Dim aMargin As Double = tcGrafica.Axes.Bottom.Maximum - tcGrafica.Axes.Bottom.Minimum
        Dim maxDeviation As Double = aMargin / 2
        Dim aDelta As Double


        For Each aRevision As TLiveDocRevision In SelectedLiveDoc.Revisions
            aDelta = Math.Abs(aRevision.RevisionDate.Subtract(aRevisionDate).TotalHours)
            If aDelta < maxDeviation Then
                wasFound = True
                foundRevision = aRevision
                Exit For
            End If
        Next

        If wasFound Then
            MsgBox("Revision date : " & foundRevision.RevisionDate & " - Size : " & foundRevision.RevisionSize)
        End If
    End Sub

    Private Sub DrawVerticalLine(ByVal DrawingArea As Graphics3D, ByVal X As Integer)
        DrawingArea.Pen.DashCap = Drawing2D.DashCap.Triangle
        DrawingArea.Pen.EndCap = Drawing2D.LineCap.DiamondAnchor
        DrawingArea.Pen.Style = Drawing2D.DashStyle.DashDotDot
        DrawingArea.Pen.Transparency = 70
        DrawingArea.Pen.Width = 3
        DrawingArea.Pen.Color = Color.BlueViolet
        DrawingArea.Line(X, DrawingArea.Chart.ChartRect.Top, X, DrawingArea.Chart.ChartRect.Bottom)
    End Sub

    Private Sub DoMarkRevisionsInGraph(ByVal DrawingArea As Graphics3D, ByVal Revisions As List(Of TLiveDocRevision))
        ' The bottom axis holds OLE Automation date numbers, so its limits convert straight back
        ' to dates.
        Dim startDate As Date = Date.FromOADate(tcGrafica.Axes.Bottom.Minimum)
        Dim exitDate As Date = Date.FromOADate(tcGrafica.Axes.Bottom.Maximum)
        Dim graphSize As Integer = DrawingArea.Chart.ChartRect.Width
        Dim aMargin As Double = tcGrafica.Axes.Bottom.Maximum - tcGrafica.Axes.Bottom.Minimum
        Dim dateDelta As Double
        Dim CoordX As Double

        ' Only revisions strictly inside the visible range are marked. X is proportional to the
        ' position within the axis span: for an axis from 100 to 160, a revision at 130 and a
        ' width of 600, the line falls 300 pixels right of ChartRect.Left.
        For Each aLiveDocRevision As TLiveDocRevision In Revisions
            If aLiveDocRevision.RevisionDate > startDate And aLiveDocRevision.RevisionDate < exitDate Then
                dateDelta = aLiveDocRevision.RevisionDate.ToOADate - tcGrafica.Axes.Bottom.Minimum
                CoordX = dateDelta / aMargin
                CoordX *= graphSize
                Dim X As Integer = CInt(DrawingArea.Chart.ChartRect.Left + CoordX)
                DrawVerticalLine(DrawingArea, X)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Pins the left axis minimum at 0 while letting TeeChart choose the maximum.
    ''' </summary>
    Public Sub DoResetAxisValues()
        With tcGrafica.Axes.Left
            .Minimum = 0
            .AutomaticMinimum = False
            .AutomaticMaximum = True
        End With
    End Sub

    Public Sub Execute()
        ShowDialog()
    End Sub

    Private Sub DoClose()
        Me.Close()
    End Sub

#End Region

#Region "Event handlers"

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        DoClose()
    End Sub

    Private Sub cbDocumentInformation_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDocumentInformation.SelectedIndexChanged
        DoSelectGraphType(cbDocumentInformation.SelectedIndex, False)
    End Sub

    ''' <summary>
    ''' Undoing a zoom redraws the currently selected graph, which restores its axes.
    ''' </summary>
    Private Sub tcGrafica_UndoneZoom(ByVal sender As Object, ByVal e As System.EventArgs) Handles tcGrafica.UndoneZoom
        DoSelectGraphType(cbDocumentInformation.SelectedIndex, False)
    End Sub

    Private Sub btnSetStartingDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetStartingDate.Click
        DoSetAStartingDate(dpCalendar.Value, False)
    End Sub

    Private Sub tcGrafica_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tcGrafica.MouseDoubleClick
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' XScreenToValue returns an OLE date number for the clicked pixel, which is turned
            ' into a Date before the revision lookup.
            DoGetRevisionInfo(Date.FromOADate(Me.GraphSerie.XScreenToValue(e.X)))
        End If
    End Sub

    Private Sub tcGrafica_AfterDraw(ByVal sender As Object, ByVal g As Steema.TeeChart.Drawing.Graphics3D) Handles tcGrafica.AfterDraw
        ' Runs after every redraw, so the revision markers follow zooms and changes of graph.
        DoMarkRevisionsInGraph(g, SelectedLiveDoc.Revisions)
    End Sub

#End Region

End Class
