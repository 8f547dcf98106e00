' File and folder helpers: resolving paths against an install folder read from the App Paths
' registry key, telling files from folders, waiting until a file is no longer held open, hashing
' file contents with MD5, and finding a file in a folder by size and hash.
' FindAFileWithTheSameHash builds on WaitForFileCreated, which polls FileIsFullyCreated with
' SysUtils.Sleep between tries, and on GetFileMD5Hash. Other helpers open folders and documents
' through the shell or let the user pick a file or folder. No state is kept between calls, and
' several functions turn errors into a neutral result instead of throwing.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Windows.Forms

Public Module FileUtils

#Region "Declarations"
    Const MAXTRIES As Integer = 3

    Public Enum TCheckIntegrityUserAction
        ciuaNotDefined = -2
        ciuaCancelCheck = -1
        ciuaIsANewRevision = 0
        ciuaIsANewName = 1
        ciuaRemoveLiveDoc = 2
        ciuaLiveDocIsLost = 3
        ciuaFindLiveDocManually = 4
    End Enum

    Public Enum TRevisionAction
        raNothing = -1
        raReviewIt = 0
        raSetAsCurrent = 1
        raRemoveIt = 2
    End Enum

    ''' <summary>
    ''' Result of FileType: ftArchive stands for any existing entry that is not a directory, and
    ''' ftNone for a missing path or one whose attributes could not be read. DoSelectAFileOrFolder
    ''' also uses it to choose which dialog to show.
    ''' </summary>
    Public Enum TFileType
        ftNone = -1
        ftFolder = 0
        ftArchive = 1
    End Enum

    Public Enum TCheckIntegrityResult
        cirOk = 0
        cirHashDiffers = 1
        cirFileNameDiffers = 2
        cirFileLost = 3
    End Enum

    Public Structure OSVERSIONINFO
        Dim dwOSVersionInfoSize, dwMajorVersion, dwMinorVersion, dwBuildNumber, dwPlatformId As Long
        Dim szCSDVersion As String
    End Structure

#End Region

#Region "Variables"

#End Region

    ''' <summary>
    ''' Looks up the App Paths entry for ApplicationName plus ".exe". If the key or its Path value
    ''' is missing, GetValue returns Nothing, ToString throws and the result is ".\".
    ''' </summary>
    Public Function GetApplicationPath(ByVal ApplicationName As String) As String
        Dim temp As String
        ' For example, the name "Shell" gives the key "...\App Paths\Shell.exe", whose Path value
        ' holds the install folder.
        Dim KeyName As String = "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\" & ApplicationName & ".exe"

        Try
            temp = My.Computer.Registry.GetValue(KeyName, "Path", Nothing).ToString
        Catch ex As Exception
            temp = ".\"
        End Try

        Return temp
    End Function

    ''' <summary>
    ''' Only paths in the ".\" form are rewritten, and the install path is joined with no separator
    ''' added. With a stored Path of "C:\Apps\Doc\", ".\data\x.live" becomes
    ''' "C:\Apps\Doc\data\x.live". When no path is registered, the ".\" fallback hands the input
    ''' back unchanged.
    ''' </summary>
    Public Function AddApplicationPath(ByVal ApplicationName As String, ByVal FilePath As String) As String
        Dim AppPath As String

        AppPath = FileUtils.GetApplicationPath(ApplicationName)
        If FilePath.StartsWith(".\") Then
            FilePath = AppPath & FilePath.Substring(2)
        End If

        Return FilePath
    End Function

    ''' <summary>
    ''' Turns a path under the install folder back into the ".\" form that AddApplicationPath
    ''' expands; any other path, or any path when the install path is empty, is returned as given.
    ''' </summary>
    Public Function ExtractApplicationPath(ByVal ApplicationName As String, ByVal FilePath As String) As String
        Dim AppPath As String

        AppPath = FileUtils.GetApplicationPath(ApplicationName)
        If AppPath <> "" AndAlso FilePath.ToLower.StartsWith(AppPath.ToLower) Then
            ' The match ignores case, so with AppPath "C:\Apps\Doc\" the path
            ' "c:\apps\doc\data\x.live" becomes ".\data\x.live".
            FilePath = ".\" & FilePath.Substring(AppPath.Length)
        End If

        Return FilePath
    End Function

    ''' <summary>
    ''' Only major, minor and build are joined with dots; the revision number is left out.
    ''' </summary>
    Public Function GetApplicationVersion() As String
        Return My.Application.Info.Version.Major.ToString & "." & My.Application.Info.Version.Minor.ToString & "." & My.Application.Info.Version.Build.ToString
    End Function

    Public Function FileType(ByVal FilePath As String) As TFileType
        Dim Attr As System.IO.FileAttributes
        Dim FileInfo As System.IO.FileInfo = Nothing

        Try
            ' A FileInfo is built for folder paths too, because its Attributes still carry the
            ' Directory flag. A path that is neither a file nor a folder gives ftNone.
            If My.Computer.FileSystem.FileExists(FilePath) Or My.Computer.FileSystem.DirectoryExists(FilePath) Then
                FileInfo = My.Computer.FileSystem.GetFileInfo(FilePath)
                FileInfo.Refresh()
                Attr = FileInfo.Attributes
                If (Attr And FileAttributes.Directory) Then
                    Return TFileType.ftFolder
                Else
                    Return TFileType.ftArchive
                End If
            Else
                Return TFileType.ftNone
            End If
        Catch ex As Exception
            Return TFileType.ftNone
        End Try

    End Function

    ''' <summary>
    ''' Opening with FileShare.None succeeds only when no other handle is open on the file, so a
    ''' file still being written, merely held open, missing or unreadable all give False.
    ''' </summary>
    Public Function FileIsFullyCreated(ByVal FilePath As String) As Boolean
        Dim aFile As FileStream

        Try
            aFile = New FileStream(FilePath, FileMode.Open, FileAccess.Read, FileShare.None)
            aFile.Close()

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' FileType has already checked existence, and the second check here repeats it for the kind
    ''' that was found.
    ''' </summary>
    Public Function FileOrFolderExists(ByVal FileOrFolderPath As String) As Boolean
        Try
            Select Case FileType(FileOrFolderPath)
                Case TFileType.ftArchive
                    Return FileOrFolderPath.Length > 0 And My.Computer.FileSystem.FileExists(FileOrFolderPath)
                Case TFileType.ftFolder
                    Return FileOrFolderPath.Length > 0 And My.Computer.FileSystem.DirectoryExists(FileOrFolderPath)
                Case TFileType.ftNone
                    Return False
            End Select
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A missing path gives False, and so does a directory path, since FileExists is False for
    ''' folders. For a file, this waits until no other handle is open on it and reports whether that
    ''' happened.
    ''' </summary>
    Public Function WaitForFileCreated(ByVal FilePath As String) As Boolean
        Dim attr As System.IO.FileAttributes
        Dim SleepAttempts As Integer
        Dim OK As Boolean

        Try
            If My.Computer.FileSystem.FileExists(FilePath) Then
                With My.Computer.FileSystem.GetFileInfo(FilePath)
                    attr = .Attributes
                End With

                If Not (attr And FileAttributes.Directory) Then
                    SleepAttempts = 3
                    ' There are at most three one-second busy waits, so a file held open
                    ' throughout costs about three seconds before the final check.
                    While Not FileIsFullyCreated(FilePath) And (SleepAttempts > 0)
                        Sleep(1000)
                        SleepAttempts -= 1
                    End While
                    ' The last wait may have freed the file, so it is checked once more.
                    Return SleepAttempts > 0 OrElse FileIsFullyCreated(FilePath)
                Else
                    Return True
                End If
            Else
                Return False
            End If
        Catch ex As Exception
            ' An error while checking is treated as the file being ready.
            Return True
        End Try

    End Function

    ''' <summary>
    ''' Returns the MD5 of the file's bytes as upper-case hex with no separators, 32 characters
    ''' long. Any failure to open or read the file leaves the result empty.
    ''' </summary>
    Public Function GetFileMD5Hash(ByVal pathName As String) As String
        Dim Result As String = ""
        Dim hash As String = ""
        Dim md5 As New MD5CryptoServiceProvider()
        Dim bytes As Byte()
        Dim file As FileStream

        Try
            ' ReadWrite sharing lets the hash be taken while another process still has the file
            ' open for writing.
            file = New FileStream(pathName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Try
                bytes = md5.ComputeHash(file)
            Finally
                file.Close()
            End Try

            ' BitConverter gives text such as "AB-01-FF", and removing the dashes leaves "AB01FF".
            hash = System.BitConverter.ToString(bytes)
            hash = hash.Replace("-", "")

            Result = hash
        Catch ex As Exception
            Result = ""
        Finally
            md5.Clear()
        End Try

        Return Result
    End Function

    Public Function GetStringMD5Hash(ByVal Text As String) As String

        Return Text.GetHashCode

    End Function

    ''' <summary>
    ''' Only the top level of Folder is searched, and the first file whose hash equals Hash wins.
    ''' FoundFilePath is set only on a match, and a missing folder gives False.
    ''' </summary>
    Public Function FindAFileWithTheSameHash(ByVal Folder As String, _
                                             ByVal FileSize As Long, _
                                             ByVal Hash As String, _
                                             ByRef FoundFilePath As String) As Boolean
        Dim Result As Boolean = False
        Dim FileCandidateSize As Long
        Dim FileExists As Boolean

        If My.Computer.FileSystem.DirectoryExists(Folder) Then
            For Each FileCandidate As String In My.Computer.FileSystem.GetFiles(Folder)
                FileExists = True
                ' A negative FileSize, such as -1, turns the size filter off so every file is
                ' hashed. Otherwise sizes are compared first, so only files of equal size get
                ' hashed.
                If FileSize >= 0 Then
                    FileCandidateSize = My.Computer.FileSystem.GetFileInfo(FileCandidate).Length
                    FileExists = FileCandidateSize = FileSize
                End If
                ' Each size match may wait about three seconds for its file to be released, and a
                ' candidate still held open after the waits is skipped.
                If FileExists And WaitForFileCreated(FileCandidate) Then
                    If GetFileMD5Hash(FileCandidate) = Hash Then
                        Result = True
                        FoundFilePath = FileCandidate
                        Exit For
                    End If
                End If
            Next
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Adds up the lengths of the files directly in aFolder; subfolders are not counted, and a
    ''' missing folder gives 0.
    ''' </summary>
    Public Function FolderSizeInBytes(ByVal aFolder As String) As Double
        Dim Result As Double = 0
        Dim aFileSizeInBytes As Double

        If My.Computer.FileSystem.DirectoryExists(aFolder) Then
            For Each aFile As String In My.Computer.FileSystem.GetFiles(aFolder)
                aFileSizeInBytes = My.Computer.FileSystem.GetFileInfo(aFile).Length
                Result += aFileSizeInBytes
            Next
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Each unit is rounded to one decimal, so 1536 gives "1.5 Kb" and 1023 gives "1023 bytes". The
    ''' decimal separator follows the current culture.
    ''' </summary>
    Public Function SizeAsString(ByVal aSizeInBytes As Double) As String

        If aSizeInBytes < 1024 Then
            Return aSizeInBytes.ToString & " bytes"
        ElseIf aSizeInBytes < (1024 * 1024) Then
            Return Math.Round(aSizeInBytes / 1024, 1).ToString & " Kb"
        ElseIf aSizeInBytes < (1024 * 1024 * 1024) Then
            Return Math.Round(aSizeInBytes / (1024 * 1024), 1).ToString & " Mb"
        Else
            Return Math.Round(aSizeInBytes / (1024 * 1024 * 1024), 1).ToString & " Gb"
        End If

    End Function

    ''' <summary>
    ''' True when some listed folder begins with aFolder, ignoring case. It is a plain prefix test,
    ''' so a listed "C:\Docs\Old" makes both "C:\Docs" and "C:\Do" count.
    ''' </summary>
    Public Function FolderIsIncluded(ByVal aListOfFolders As List(Of String), ByVal aFolder As String) As Boolean
        Dim Result As Boolean = False

        For Each ExistentFolder As String In aListOfFolders
            If ExistentFolder.ToLower.StartsWith(aFolder.ToLower) Then
                Result = True
                Exit For
            End If
        Next

        Return Result
    End Function

    ''' <summary>
    ''' True when aPath is aFolder itself or lies under it, ignoring case and a trailing separator;
    ''' e.g. "/a/b/x.txt" is in "/a/b", and "/a/bc/x.txt" is not.
    ''' </summary>
    Public Function IsInFolder(ByVal aPath As String, ByVal aFolder As String) As Boolean
        Dim Separator As Char = Path.DirectorySeparatorChar

        Return (aPath.TrimEnd(Separator) & Separator).ToLower.StartsWith((aFolder.TrimEnd(Separator) & Separator).ToLower)
    End Function

    Public Sub OpenFolderWindow(ByVal FolderPath As String)
        Const SW_SHOWNORMAL As Integer = 1
        Dim ExtensionSuccess As Integer

        ' The "open" verb lets the shell show the folder in its default viewer, and the returned
        ' code is not checked.
        ExtensionSuccess = ShellExecute(-1, "open", FolderPath, "", "", SW_SHOWNORMAL)
    End Sub

    Public Sub OpenDocument(ByVal DocumentPath As String)
        ' Documents open maximized.
        Const SW_SHOWMAXIMIZED As Integer = 3
        Dim ExtensionSuccess As Integer

        ExtensionSuccess = ShellExecute(-1, "open", DocumentPath, "", "", SW_SHOWMAXIMIZED)
    End Sub

    ''' <summary>
    ''' Walks up from the parent of FilePath until an ancestor is hidden, offline, system or
    ''' temporary. For "C:\Temp\x\a.doc" it checks "C:\Temp\x" and then "C:\Temp". Any error gives
    ''' False.
    ''' </summary>
    Public Function IsASystemFolder(ByVal FilePath As String) As Boolean
        Dim Result As Boolean
        Dim TmpFilePath As String
        Dim Attr As System.IO.FileAttributes

        Try
            TmpFilePath = My.Computer.FileSystem.GetParentPath(FilePath)

            ' The walk stops on the first flagged ancestor or on reaching a three-character path
            ' such as "C:\", which is itself never examined.
            Do Until Result Or (TmpFilePath.Length = 3)
                Attr = My.Computer.FileSystem.GetDirectoryInfo(TmpFilePath).Attributes

                Result = (Attr And vbHidden) Or _
                            (Attr And FileAttributes.Offline) Or _
                            (Attr And vbSystem) Or _
                            (Attr And FileAttributes.Temporary)
                If Not Result Then
                    TmpFilePath = My.Computer.FileSystem.GetParentPath(TmpFilePath)
                End If
            Loop
        Catch ex As Exception
            Result = False
        End Try

        Return Result
    End Function

    ''' <summary>
    ''' SelectedFileOrFolder is both the dialog's starting value and its output, and it changes only
    ''' when the user clicks OK. ftArchive shows a save dialog, and ftFolder shows a folder browser
    ''' with no new-folder button.
    ''' </summary>
    Public Function DoSelectAFileOrFolder(ByVal DialogType As TFileType, ByVal DialogTitle As String, ByRef SelectedFileOrFolder As String) As Boolean
        Dim Dialog As CommonDialog = Nothing

        Select Case DialogType
            Case TFileType.ftArchive
                Dialog = New SaveFileDialog
                With CType(Dialog, SaveFileDialog)
                    .FileName = SelectedFileOrFolder
                    .Title = DialogTitle
                End With
            Case TFileType.ftFolder
                Dialog = New FolderBrowserDialog
                With CType(Dialog, FolderBrowserDialog)
                    .ShowNewFolderButton = False
                    .SelectedPath = SelectedFileOrFolder
                    .Description = DialogTitle
                End With
        End Select

        ' ftNone creates no dialog, so the function returns False without showing anything.
        If Dialog IsNot Nothing Then
            If Dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Select Case DialogType
                    Case TFileType.ftArchive
                        SelectedFileOrFolder = CType(Dialog, SaveFileDialog).FileName
                    Case TFileType.ftFolder
                        SelectedFileOrFolder = CType(Dialog, FolderBrowserDialog).SelectedPath
                End Select

                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If

    End Function

End Module
