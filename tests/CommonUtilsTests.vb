Imports System.IO
Imports CommonUtils
Imports Xunit

Public Class CommonUtilsTests

    ''' <summary>
    ''' A livedoc: link loses its %22 quotes and has %20 decoded, while an http link comes back
    ''' untouched. Times are given in minutes, so 90 gives 1h 30m, 1440 gives 1d 0h, and 0 gives an
    ''' empty string.
    ''' </summary>
    <Fact>
    Public Sub GeneralUtilsTurnLinksTimesAndSizesIntoText()
        Assert.Equal("livedoc:/a b/c.doc", GeneralUtils.ProcessURLString("livedoc:%22/a%20b/c.doc%22"))
        Assert.Equal("http://x%20y", GeneralUtils.ProcessURLString("http://x%20y"))
        Assert.Equal("1h 30m", GeneralUtils.GetReadableTime(90))
        Assert.Equal("1d 0h", GeneralUtils.GetReadableTime(1440))
        Assert.Equal("", GeneralUtils.GetReadableTime(0))
        ' 1023 stays in bytes, 1572864 is 1.5 × 1048576 and 1536 is 1.5 × 1024. The expected texts
        ' build 1.5 with ToString, so the decimal separator follows the current culture.
        Assert.Equal("1023 bytes", GeneralUtils.GetReadableSize(1023))
        Assert.Equal((1.5).ToString & " Mb", GeneralUtils.GetReadableSize(1572864))
        ' The empty first element is left out of the joined text, and StringExists matches
        ' regardless of letter case.
        Assert.Equal("a, b", GeneralUtils.GetElementsSeparatedByCommas(New List(Of String) From {"", "a", "b"}))
        Assert.True(GeneralUtils.StringExists(New List(Of String) From {"Alpha"}, "ALPHA"))
        Assert.Equal((1.5).ToString & " Kb", FileUtils.SizeAsString(1536))
    End Sub

    <Fact>
    Public Sub FileUtilsTellFilesFromFoldersAndFindAFileByItsHash()
        Using Folder As New TempFolder
            Dim Target As String = Folder.File("dir/b.txt", "bbb")
            Folder.File("dir/a.txt", "aaa")
            ' b.txt counts as ftArchive, a folder as ftFolder and a missing path as ftNone.
            Assert.Equal(FileUtils.TFileType.ftArchive, FileUtils.FileType(Target))
            Assert.Equal(FileUtils.TFileType.ftFolder, FileUtils.FileType(Folder.PathOf("dir")))
            Assert.Equal(FileUtils.TFileType.ftNone, FileUtils.FileType(Folder.PathOf("none")))
            Assert.False(FileUtils.FileOrFolderExists(Folder.PathOf("none")))

            Dim Hash As String = FileUtils.GetFileMD5Hash(Target)
            Assert.Equal("08F8E0260C64418510CEFB2B06EEE5CD", Hash)
            ' A missing file gives an empty hash rather than an exception.
            Assert.Equal("", FileUtils.GetFileMD5Hash(Folder.PathOf("none")))
            Dim Found As String = ""
            ' With 3 the search under dir finds b.txt among its two files. With 4 it finds nothing
            ' although the hash matches, so that number must also agree with the file.
            Assert.True(FileUtils.FindAFileWithTheSameHash(Folder.PathOf("dir"), 3, Hash, Found))
            Assert.Equal(Target, Found)
            Assert.False(FileUtils.FindAFileWithTheSameHash(Folder.PathOf("dir"), 4, Hash, Found))
            ' Two files of three characters each give 6 bytes.
            Assert.Equal(6.0, FileUtils.FolderSizeInBytes(Folder.PathOf("dir")), 0)
            ' "/doc" counts as included in "/Docs/A", so the match ignores case and needs only a
            ' leading part of the path.
            Assert.True(FileUtils.FolderIsIncluded(New List(Of String) From {"/Docs/A"}, "/doc"))
        End Using
    End Sub

    <Fact>
    Public Sub ApplicationPathsStayBesideTheProgram()
        ' For this program the application path is ".\". A path that already starts with it, or an
        ' absolute one, is returned as given, without a second prefix.
        Assert.Equal(".\", FileUtils.GetApplicationPath("Live!Doc Monitor"))
        Assert.Equal(".\Live!Doc.lic", FileUtils.AddApplicationPath("Live!Doc Monitor", ".\Live!Doc.lic"))
        Assert.Equal("/abs/x", FileUtils.AddApplicationPath("Live!Doc Monitor", "/abs/x"))
        Assert.Equal(".\Revisions", FileUtils.ExtractApplicationPath("Live!Doc Monitor", ".\Revisions"))

        ' An install path registered for the program, empty or in another letter case.
        Dim Name As String = "LiveDocTests" & Guid.NewGuid().ToString("N")
        ' A fresh name under App Paths keeps the test apart from any entry another program has
        ' registered.
        Dim Key As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\" & Name & ".exe"
        Try
            ' The Path value is rewritten on each pass. With an empty Path the given path comes
            ' back unchanged. With "/Opt/LiveDoc/" the path "/opt/livedoc/Revisions" matches it
            ' ignoring case, and the matched part is replaced by ".\".
            For Each AppPath As String In {"", "/Opt/LiveDoc/"}
                Using AppPaths As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(Key)
                    AppPaths.SetValue("Path", AppPath)
                End Using
                Assert.Equal(If(AppPath = "", "/opt/livedoc/Revisions", ".\Revisions"), FileUtils.ExtractApplicationPath(Name, "/opt/livedoc/Revisions"))
            Next
        Finally
            ' This runs even when an assertion fails, and False keeps DeleteSubKeyTree from
            ' throwing if the key was never made.
            Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree(Key, False)
        End Try
    End Sub

    ''' <summary>
    ''' Sizes are rescaled so that the largest, 50, becomes 100. Tiny, at or under the minimum size
    ''' of 10 passed to SaveToHTML, ends at 0 and is left out of the page. The ampersand in a
    ''' caption is HTML-encoded.
    ''' </summary>
    <Fact>
    Public Sub TagCloudHidesTagsAtOrBelowMinSizeAndEncodesTheRest()
        Using Folder As New TempFolder
            Dim Cloud As New TTagCloud
            Cloud.Tags.Add(New TTagItem("Big & bold", "livedoc:/a", 50))
            Cloud.Tags.Add(New TTagItem("Middle", "livedoc:/b", 30))
            Cloud.Tags.Add(New TTagItem("Tiny", "livedoc:/c", 1))
            Dim HtmlFile As String = Folder.PathOf("cloud.html")
            Assert.True(Cloud.SaveToHTML(HtmlFile, 10))
            Dim Html As String = File.ReadAllText(HtmlFile)
            Assert.StartsWith("<HTML>", Html)
            Assert.Contains(">Big &amp; bold</a>", Html)
            Assert.Contains("font-size:xx-large", Html)
            Assert.Contains(">Middle</a>", Html)
            Assert.DoesNotContain("Tiny", Html)
            Assert.Equal(100, Cloud.Tags(0).Size)
            Assert.Equal(0, Cloud.Tags(2).Size)
            ' An unwritable path makes SaveToHTML return False instead of throwing.
            Assert.False(Cloud.SaveToHTML(Folder.PathOf("no\such\folder.html"), 10))
        End Using
    End Sub

End Class
