Imports System.IO
Imports Xunit

' Every test folder becomes the current folder, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A fresh folder under the system's temp folder for one test, made the current folder so that
''' the ".\" paths of the code land inside it; removed again on Dispose.
''' </summary>
Public Class TempFolder
    Implements IDisposable

    Public ReadOnly Path As String
    Private ReadOnly FormerFolder As String = Directory.GetCurrentDirectory()

    Public Sub New()
        Path = IO.Path.Combine(IO.Path.GetTempPath(), "livedoc-tests-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path)
        Directory.SetCurrentDirectory(Path)
    End Sub

    Public Function File(ByVal Name As String, ByVal Content As String) As String
        Dim FilePath As String = IO.Path.Combine(Path, Name)
        Directory.CreateDirectory(IO.Path.GetDirectoryName(FilePath))
        IO.File.WriteAllText(FilePath, Content)
        Return FilePath
    End Function

    Public Function PathOf(ByVal Name As String) As String
        Return IO.Path.Combine(Path, Name)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.SetCurrentDirectory(FormerFolder)
        Try
            Directory.Delete(Path, True)
        Catch ex As Exception
        End Try
    End Sub
End Class
