'Live!Doc SendTo: main form

Option Strict Off
Option Explicit On

Imports System.IO
Imports LiveDocList

''' <summary>
''' Sends the files or folders given on the command line into the Live!Doc list, all within the
''' form's Load handler, then closes the form without ever showing it. The configuration is loaded
''' first, because it supplies the list file path and the folders passed to each send; the list is
''' then loaded from that path. Each argument goes through SendAFileToLife, which updates
''' LiveDocList in memory. The list is written back to disk only if no argument failed, so a single
''' failure discards the in-memory changes of earlier successes in the same run.
''' </summary>
Public Class FormMain

    'Properties

    Public LiveDocList As New TLiveDocList
    ''' <summary>
    ''' The configuration is read from its default file in FormMain_Load before any send, and
    ''' SendAFileToLife depends on its RevisionsFolder, MyLiveDocsFolder and AutoAssignFamily
    ''' values.
    ''' </summary>
    Private Configuration As New CommonUtils.TConfiguration("Live!Doc SendTo")

    ''' <summary>
    ''' A folder argument with more files than this (11 or more) needs a Yes from the user before
    ''' any of its files are sent.
    ''' </summary>
    Const MAXFILESINFOLDER = 10

    'Methods

    Private Function SendAFileToLife(ByVal FilePath As String) As TLiveDocResult

        ' Uses the current time and the configured folders, and returns the list's result code
        ' unchanged so that each caller can choose its own messages.
        SendAFileToLife = Me.LiveDocList.SendThisFileToLife(FilePath, Now, True, _
                                                            Configuration.RevisionsFolder, Configuration.MyLiveDocsFolder, _
                                                            Configuration.AutoAssignFamily)

    End Function

    Private Sub FormMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim FileToSend As String
        Dim Result As Boolean
        Dim ChangesInsideLA As Boolean
        Dim NumFiles As Integer

        Dim FileList As System.Collections.ObjectModel.ReadOnlyCollection(Of String)
        Dim FileName As String
        Dim SendFileName As Boolean

        ' Result is checked before every argument and every folder file, so after the first
        ' failure the remaining items are skipped, and the list is not saved at the end.
        Result = True
        ' Starts true and can only switch to false, when a directly passed file lies outside the
        ' first live area; files found inside folder arguments are never checked.
        ChangesInsideLA = True
        Me.Visible = False

        ' If the configuration or the list cannot be loaded, one message is shown and nothing is
        ' sent or saved.
        If Not Configuration.LoadFromFile(Configuration.DefaultConfigurationFile()) Then

            MsgBox("The Live!Doc configuration file could not be read so the document(s) have not been sent to life.", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "Live!Doc SendTo")

        Else

            ' The -1 argument is passed to the list loader exactly as shown.
            If Me.LiveDocList.LoadFromFile(Configuration.LiveDocListFile, -1) <> TLiveDocResult.teOk Then

                MsgBox("The Live!Doc list file could not be read so the document(s) have not been sent to life.", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "Live!Doc SendTo")

            Else

                If My.Application.CommandLineArgs.Count > 0 Then

                    NumFiles = 0

                    Me.Visible = False

                    For Each FileToSend In My.Application.CommandLineArgs

                        If Result Then

                            Select Case CommonUtils.FileUtils.FileType(FileToSend)

                                Case CommonUtils.FileUtils.TFileType.ftArchive

                                    ' A directly passed file stops the run on any result other
                                    ' than teOk, including an already listed file, and no
                                    ' specific message is shown.
                                    Result = (SendAFileToLife(FileToSend) = TLiveDocResult.teOk)
                                    If Result Then NumFiles += 1
                                    If ChangesInsideLA Then
                                        ' The check is a case-insensitive prefix match against
                                        ' LiveAreaList(0) only. For example, with a live area of
                                        ' "C:\Live", "c:\live\a.doc" matches, but "D:\a.doc" does
                                        ' not.
                                        ChangesInsideLA = FileToSend.ToLower.StartsWith(Me.Configuration.LiveAreaList(0).ToLower)
                                    End If

                                Case CommonUtils.FileUtils.TFileType.ftFolder

                                    SendFileName = True
                                    ' Only the folder's top level is read, and the count below
                                    ' includes every file returned, not only those that later pass
                                    ' the archive check.
                                    FileList = My.Computer.FileSystem.GetFiles(FileToSend, FileIO.SearchOption.SearchTopLevelOnly, "*.*")
                                    If FileList.Count > MAXFILESINFOLDER Then
                                        ' Declining skips the whole folder but leaves Result true,
                                        ' so the run still saves and reports success.
                                        If MsgBox("More than " & MAXFILESINFOLDER & " documents will be sent to life. " & _
                                                  "Are you sure you want to send all these documents?", MsgBoxStyle.YesNo, "Live!Doc SendTo") _
                                                  <> MsgBoxResult.Yes Then SendFileName = False
                                    End If

                                    If SendFileName Then
                                        For Each FileName In FileList

                                            ' Entries that are not archives are skipped silently
                                            ' and do not change Result.
                                            If Result And CommonUtils.FileUtils.FileType(FileName) = CommonUtils.FileUtils.TFileType.ftArchive Then

                                                Select Case SendAFileToLife(FileName)

                                                    Case TLiveDocResult.teOk

                                                        Result = True

                                                    ' Inside a folder, an already listed document is
                                                    ' reported but treated as success, unlike a directly
                                                    ' passed file. It is also counted in NumFiles.
                                                    Case TLiveDocResult.teLiveDocAlreadyExists

                                                        MsgBox("The document '" & FileName & "' is already in the Live!Doc List.", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "Live!Doc SendTo")

                                                        Result = True

                                                    Case TLiveDocResult.teLiveDocCanNotBeHashed

                                                        MsgBox("The document '" & FileName & "' seems to be in use so its content can not be read. " & vbNewLine & _
                                                               "Please release the document before send it to life.", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "Live!Doc SendTo")

                                                        Result = False

                                                    Case TLiveDocResult.teRevisionCanNotBeRegistered

                                                        MsgBox("The first revision of the document '" & FileName & "' could not be generated.", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "Live!Doc SendTo")

                                                        Result = False

                                                    Case Else

                                                        Result = False

                                                End Select

                                                If Result Then NumFiles += 1

                                            End If

                                        Next
                                    End If

                                ' Any argument that is neither an archive nor a folder fails the
                                ' whole run.
                                Case Else

                                    Result = False

                            End Select

                        End If

                    Next

                    If Not ChangesInsideLA Then
                        ' The wording depends on the number of arguments, not on the number of
                        ' files, so a single folder argument gets the singular message.
                        If My.Application.CommandLineArgs.Count = 1 Then
                            MsgBox("Changes on the selected file will not be detected as it is not inside the currently defined live area (" & Me.Configuration.LiveAreaList(0) & "). ", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "Live!Doc SendTo")
                        Else
                            MsgBox("Changes on some of the selected files will not be detected as they are not inside the currently defined live area (" & Me.Configuration.LiveAreaList(0) & "). ", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "Live!Doc SendTo")
                        End If
                    End If

                    If Result Then

                        If Me.LiveDocList.SaveToFile(Configuration.LiveDocListFile) <> TLiveDocResult.teOk Then

                            MsgBox("The Live!Doc list file could not be saved so the document(s)' life will not be followed.", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "Live!Doc SendTo")

                        Else

                            ' Any count other than 1, including 0 when a folder was declined or
                            ' held no archives, gets the plural message.
                            If NumFiles = 1 Then

                                MsgBox("File has been sent to My Live! Documents folder.", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "Live!Doc SendTo")

                            Else

                                MsgBox("Files have been sent to My Live! Documents folder.", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "Live!Doc SendTo")

                            End If

                        End If

                    Else

                        ' The singular or plural wording again follows the argument count,
                        ' whichever item caused the failure.
                        If My.Application.CommandLineArgs.Count = 1 Then
                            MsgBox("Selected file could not be sent to My Live! Documents folder. " & vbNewLine & _
                                   "Please check whether the document is still alive or it is currently in use.", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "Live!Doc SendTo")
                        Else
                            MsgBox("Selected files could not be sent to My Live! Documents folder. " & vbNewLine & _
                                   "Please check whether some of the documents are still alive or currently in use.", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "Live!Doc SendTo")
                        End If

                    End If

                End If

            End If

        End If

        ' Reached on every path, so the program ends after the Load handler finishes its work.
        Me.Close()

    End Sub

End Class
