Imports System.IO
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Reflection
Imports LiveDocList
Imports LiveDocShell
Imports Xunit

''' <summary>
''' The rules behind Live!Doc Shell's actions, through the shell's own code where no dialog opens
''' (the forms are made under Xvfb, never shown modally).
''' </summary>
Public Class ShellTests

    ''' <summary>
    ''' Builds a revision carrying only a date and a size, which is all the plotting tests read.
    ''' </summary>
    Private Shared Function Revision(ByVal RevisionDate As Date, ByVal Size As Long) As TLiveDocRevision
        Return New TLiveDocRevision With {.RevisionDate = RevisionDate, .RevisionSize = Size}
    End Function

    ''' <summary>
    ''' Writes a private instance field by reflection, so FormMain can be given a configuration,
    ''' list and document without running its load path and dialogs. A misspelt name makes GetField
    ''' return Nothing and the call throw.
    ''' </summary>
    Private Shared Sub SetField(ByVal Target As Object, ByVal Name As String, ByVal Value As Object)
        Target.GetType().GetField(Name, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Target, Value)
    End Sub

    <Fact>
    Public Sub EachActionWordGivesItsActionAndAnyOtherOpensTheDocument()
        ' Action words map to action classes. Any word not recognised, such as "-other", falls
        ' back to laOpen, which unlike laFindCopies does not allow lost files.
        Assert.IsType(Of TLiveDocActionProperties)(TLiveDocAction.GetALiveDocAction("-Properties", "livedoc:/a"))
        Assert.IsType(Of TLiveDocActionWhereIs)(TLiveDocAction.GetALiveDocAction("-whereisit", "livedoc:/a"))
        Assert.IsType(Of TLiveDocActionCopyLink)(TLiveDocAction.GetALiveDocAction("-copylink", "livedoc:/a"))
        Dim Find As TLiveDocAction = TLiveDocAction.GetALiveDocAction("-findcopies", "livedoc:/a")
        Assert.Equal(TLiveDocActionType.laFindCopies, Find.ActionType)
        Assert.True(Find.AllowLostFiles)
        Dim Open As TLiveDocAction = TLiveDocAction.GetALiveDocAction("-other", "livedoc:/a")
        Assert.Equal(TLiveDocActionType.laOpen, Open.ActionType)
        Assert.False(Open.AllowLostFiles)
    End Sub

    <Fact>
    Public Sub ALiveFileIsReadBackToItsLink()
        Using Folder As New TempFolder, Main As New FormMain
            Dim Doc As New TLiveDoc
            Doc.Locations.Add(New TLiveDocLocation With {.FilePath = "/docs/plan.txt"})
            ' Writes the .live file for a document whose only location is /docs/plan.txt, at the
            ' path DefaultLIVEFilePath later gives for the same folder.
            Doc.CreateLIVEFile(Folder.PathOf("Links"), True)
            Dim Link As String = ""
            ' The link read back is "livedoc:" followed by the location path.
            Assert.True(Main.DoExtractLinkFromLIVEFile(Doc.DefaultLIVEFilePath(Folder.PathOf("Links")), Link))
            Assert.Equal("livedoc:/docs/plan.txt", Link)
            ' A file that is not XML makes extraction fail. Link held the earlier link, so the
            ' failure is shown to reset the ByRef output to "".
            Assert.False(Main.DoExtractLinkFromLIVEFile(Folder.File("broken.live", "not xml"), Link))
            Assert.Equal("", Link)
        End Using
    End Sub

    ''' <summary>
    ''' "content" and "CONTENT" are both 7 bytes but hash differently, and "other text" has another
    ''' size. Of the three files besides the original, only copy.txt matches both size and hash, and
    ''' the original itself is excluded.
    ''' </summary>
    <Fact>
    Public Sub TheCopiesSearchFindsFilesOfTheSameSizeAndHashButNotTheOriginalAndRegistersTheSelected()
        Using Folder As New TempFolder, Main As New FormMain, Progress As New FormFindCopiesProgress
            Dim Original As String = Folder.File("docs/a.txt", "content")
            Dim Copy As String = Folder.File("docs/copy.txt", "content")
            Folder.File("docs/same size.txt", "CONTENT")
            Folder.File("docs/other.txt", "other text")
            Progress.Setup(Folder.PathOf("docs"), Original, 7, CommonUtils.FileUtils.GetFileMD5Hash(Original))
            ' Execute fills the given list box and also returns the matches, so both must show the
            ' single copy.
            Dim Found As List(Of String) = Progress.Execute(Main.lbFileCopies)
            Assert.Equal({Copy}, Found)
            Assert.Equal({Copy}, Main.lbFileCopies.Items.Cast(Of String))

            Dim List As New TLiveDocList
            List.SendThisFileToLife(Original, Now, False, Folder.PathOf("Revisions"), Folder.PathOf("Links"), False)
            List.SaveToFile(Folder.PathOf("list.xml"))
            ' DoRegisterSelectedCopies saves to this configuration's list file, which is why
            ' reloading list.xml shows the registered copy.
            Dim Configuration As New CommonUtils.TConfiguration("Live!Doc Shell") With {.LiveDocListFile = Folder.PathOf("list.xml")}
            SetField(Main, "Configuration", Configuration)
            SetField(Main, "LiveDocList", List)
            SetField(Main, "FLiveDoc", List.Items(0))
            Main.DoRegisterSelectedCopies(Found)
            Dim Saved As New TLiveDocList
            Saved.LoadFromFile(Folder.PathOf("list.xml"))
            Assert.Equal(Copy, Saved.Items(0).Copies.Single().FilePath)
        End Using
    End Sub

    <Fact>
    Public Sub FindCopiesStartedWithALiveFileRegistersTheSelectedCopyUnderItsDocument()
        ' A Windows Forms timer ticks on the message loop, so it still runs while a modal dialog
        ' is open. Every 200 ms it closes every form except Main, which cancels the folder dialog
        ' opened during load.
        Using Folder As New TempFolder, Main As New FormMain, Closer As New Timer With {.Interval = 200}
            Dim Original As String = Folder.File("docs/a.txt", "content")
            Dim Copy As String = Folder.File("docs/copy.txt", "content")
            ' An ini with only the section header leaves every setting at its default. The list is
            ' therefore saved under the default file name "Live!Doc List.xml".
            Folder.File("Live!Doc.ini", "[Live!Doc]")
            Dim List As New TLiveDocList
            List.SendThisFileToLife(Original, Now, False, Folder.PathOf("Revisions"), Folder.PathOf("Links"), False)
            List.SaveToFile(Folder.PathOf("Live!Doc List.xml"))
            ' The program's command line, as the shell passes it; the folder dialog is cancelled.
            Dim ShellApplication As Object = GetType(FormMain).Assembly.GetType("LiveDocShell.My.MyProject").GetProperty("Application", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
            ' Replaces the program's command line through the internal property of the My
            ' application object, so the load code sees "-findcopies" and the .live file path.
            GetType(ApplicationServices.ConsoleApplicationBase).GetProperty("InternalCommandLine", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(ShellApplication,
                New ObjectModel.ReadOnlyCollection(Of String)({"-findcopies", List.Items(0).DefaultLIVEFilePath(Folder.PathOf("Links"))}))
            AddHandler Closer.Tick, Sub() Application.OpenForms.Cast(Of Form).Where(Function(F) F IsNot Main).ToList().ForEach(Sub(F) F.Close())
            Closer.Start()
            ' Invokes OnLoad directly to run the form's load logic without showing the form.
            GetType(Form).GetMethod("OnLoad", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Main, {EventArgs.Empty})
            Closer.Stop()
            ' The document was chosen from the .live file during load, so the copy is registered
            ' under it and saved to the default list file.
            Main.DoRegisterSelectedCopies(New List(Of String)({Copy}))
            Dim Saved As New TLiveDocList
            Saved.LoadFromFile(Folder.PathOf("Live!Doc List.xml"))
            Assert.Equal(Copy, Saved.Items(0).Copies.Single().FilePath)
        End Using
    End Sub

    <Fact>
    Public Sub ThePlotterKeepsTheLastRevisionOfEachDayAndStartsTheAxisAQuarterAfterTheLastPoint()
        Using Combo As New ComboBox, Calendar As New DateTimePicker, Chart As New Steema.TeeChart.TChart
            Dim Serie As New Steema.TeeChart.Styles.FastLine
            Chart.Series.Add(Serie)
            Dim Plotted As List(Of TLiveDocRevision) = Nothing
            Dim Plotter As New TPlotter(Combo, Calendar, Chart, Serie)
            ' The callback records the revisions it receives and plots the last one, letting the
            ' test see the filtering ShowGraph applies and the axis it sets. 40 is the span in
            ' days passed for this graph type.
            Plotter.AddGraphType("Test", Color.Red, "Size", False, 40,
                Sub(Doc, Revisions)
                    Plotted = Revisions
                    If Revisions.Count > 0 Then Serie.Add(Revisions.Last().RevisionDate, 1)
                End Sub)
            Dim LiveDoc As New TLiveDoc
            LiveDoc.Revisions.AddRange({Revision(#1/1/2020 8:00:00 AM#, 1), Revision(#1/1/2020 6:00:00 PM#, 2),
                                        Revision(#1/2/2020#, 3), Revision(#1/5/2020 9:00:00 AM#, 4), Revision(#1/5/2020 10:00:00 AM#, 5)})
            ' Of the five revisions, 1/1 keeps 6 PM (size 2), 1/2 keeps size 3 and 1/5 keeps 10 AM
            ' (size 5), giving 2, 3, 5.
            Plotter.ShowGraph(0, LiveDoc, True)
            Assert.Equal({2L, 3L, 5L}, Plotted.Select(Function(R) R.RevisionSize))
            Assert.Equal("Test", Combo.Text)
            ' The axis runs from 30 days before the last point to 10 days after it (12/6/2019 10
            ' AM to 1/15/2020 10 AM), a 40-day span, compared to 6 digits.
            Assert.Equal(#1/5/2020 10:00:00 AM#.AddDays(10 - 40).ToOADate(), Chart.Axes.Bottom.Minimum, 6)
            Assert.Equal(40.0, Chart.Axes.Bottom.Maximum - Chart.Axes.Bottom.Minimum, 6)

            ' For an empty document the callback gets an empty list. The series had one point and
            ' now has none, so ShowGraph clears it before calling back.
            Plotter.ShowGraph(0, New TLiveDoc, False)
            Assert.Empty(Plotted)
            Assert.Equal(0, Serie.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ThePropertiesWindowDrawsEachGraphFromTheDocument()
        Using Properties As New FormLiveDocProperties
            Dim LiveDoc As New TLiveDoc
            LiveDoc.Locations.Add(New TLiveDocLocation With {.FilePath = "/a/x.doc", .LocationDate = #3/1/2020#})
            LiveDoc.Locations.Add(New TLiveDocLocation With {.FilePath = "/b/x.doc", .LocationDate = #3/4/2020#})
            LiveDoc.DayStatistics.Accumulate(#3/1/2020#, TStatisticParameter.spTotalRelocations, 1)
            LiveDoc.DayStatistics.Accumulate(#3/4/2020#, TStatisticParameter.spTotalRelocations, 1)
            LiveDoc.DayStatistics.Accumulate(#3/4/2020#, TStatisticParameter.spUsageTimeInMinutes, 45)
            LiveDoc.Revisions.AddRange({Revision(#3/1/2020 9:00:00 AM#, 1000), Revision(#3/2/2020#, 1200), Revision(#3/3/2020#, 0), Revision(#3/4/2020#, 50)})
            ' Setup shows the newest location, "/b/x.doc", as the current one and draws graph 0 at
            ' once.
            Properties.Setup(LiveDoc)
            Assert.Equal("/b/x.doc", Properties.tbCurrentLocation.Text)
            Dim Points As Func(Of Double()) = Function() Properties.GraphSerie.Points.Select(Function(P) P.Y).ToArray()

            ' Graph 0 plots the four raw revision sizes in order.
            Assert.Equal({1000.0, 1200, 0, 50}, Points())
            Properties.cbDocumentInformation.SelectedIndex = 1
            ' Graph 1 gives 0, 20, 100, 50 for sizes 1000, 1200, 0, 50, rounded to 6 places to
            ' absorb floating-point error.
            Assert.Equal({0, 20, 100, 50}, Points().Select(Function(Y) Math.Round(Y, 6)))
            Properties.cbDocumentInformation.SelectedIndex = 2
            ' Graphs 2 and 3 plot the day statistics for 3/1 and 3/4. 3/1 has no usage entry, so
            ' its minutes plot as 0.
            Assert.Equal({1.0, 1}, Points())
            Properties.cbDocumentInformation.SelectedIndex = 3
            Assert.Equal({0.0, 45}, Points())
            Properties.cbDocumentInformation.SelectedIndex = 4
            ' Graph 4 starts at the initial location's date, and its last value is not below the
            ' one before it.
            Assert.Equal(LiveDoc.InitialLocation.LocationDate.ToOADate(), Properties.GraphSerie(0).X)
            Assert.True(Points().Last() >= Points()(Points().Length - 2))
        End Using
    End Sub

End Class
