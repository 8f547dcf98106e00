Imports CommonUtils
Imports LiveDocList
Imports CommonUtils.FileUtils

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' IxLiveDoc is advanced for every item, matched or not, so that it stays equal to the position
    ''' of aLiveDoc in LiveDocList.Items, which is the index DoRegisterARelocation expects.
    ''' </summary>
    Private Sub ReviewRenamedFolder(ByVal FolderPath As String, ByVal NewFolderPath As String)
        ' Revisa si en la carpeta se contenían Live!Docs. Si es así actualiza sus locations
        Dim aLiveDoc As TLiveDoc
        Dim IxLiveDoc As Integer = 0
        Dim OldFullPath As String
        Dim FileName As String

        For Each aLiveDoc In LiveDocList.Items
            If aLiveDoc.IsCurrentlyLocatedAt(FolderPath) Then
                OldFullPath = aLiveDoc.CurrentLocation(False).FilePath
                FileName = My.Computer.FileSystem.GetName(OldFullPath)
                ' Only the file name is carried over to the new folder. For example, with the
                ' folder renamed from C:\A to C:\B, C:\A\x.doc is recorded as C:\B\x.doc, joined
                ' with the system's separator so that later events on it match.
                DoRegisterARelocation(IxLiveDoc, IO.Path.Combine(NewFolderPath, FileName))
            End If

            IxLiveDoc += 1
        Next
    End Sub

    ''' <summary>
    ''' An index outside LiveDocList.Items is ignored, with nothing logged or saved. The same rule
    ''' holds for the other DoRegister routines.
    ''' </summary>
    Private Sub DoRegisterARelocation(ByVal LiveDocIndex As Integer, ByVal NewFullPath As String)
        Dim FileName As String

        If LiveDocIndex >= 0 And LiveDocIndex < LiveDocList.Items.Count Then
            Dim OldFullPath As String

            ' The name is read before Relocating changes the current location, so the log names
            ' the file as it was known.
            OldFullPath = LiveDocList.Items(LiveDocIndex).CurrentLocation(True).FilePath
            FileName = My.Computer.FileSystem.GetName(OldFullPath)
            ' Lost is cleared before Relocating, so a relocation of a lost document also counts as
            ' finding it.
            LiveDocList.Items(LiveDocIndex).Lost = False                        'Si estaba perdido lo releva
            LiveDocList.Relocating(LiveDocIndex, NewFullPath)
            FormLog.DoRegisterLog(FileName + " has been moved to " + NewFullPath)
            ' The list is saved after every single relocation.
            DoSaveLiveDocList()
        End If
    End Sub

    Private Sub ReviewDeletedFolder(ByVal FolderPath As String)
        ' Revisa si en la carpeta se contenían Live!Docs. Si es así actualiza sus locations
        Dim aLiveDoc As TLiveDoc
        Dim IxLiveDoc As Integer = 0

        For Each aLiveDoc In LiveDocList.Items
            If aLiveDoc.IsCurrentlyLocatedAt(FolderPath) Then
                DoRegisterADeletion(IxLiveDoc)
            End If

            IxLiveDoc += 1
        Next
    End Sub

    Private Sub DoRegisterADeletion(ByVal LiveDocIndex As Integer)
        If LiveDocIndex >= 0 And LiveDocIndex < LiveDocList.Items.Count Then
            Dim FileName As String
            Dim OldFullPath As String

            ' The name is read before Deleting, while the current location is still the deleted
            ' path.
            OldFullPath = LiveDocList.Items(LiveDocIndex).CurrentLocation(True).FilePath
            FileName = My.Computer.FileSystem.GetName(OldFullPath)
            LiveDocList.Deleting(LiveDocIndex)
            FormLog.DoRegisterLog(FileName + " has been deleted")
            DoSaveLiveDocList()
        End If
    End Sub

    Private Sub DoRegisterACopyDeletion(ByVal LiveDocIndex As Integer, ByVal CopyItem As TLiveDocLocation)
        If LiveDocIndex >= 0 And LiveDocIndex < LiveDocList.Items.Count Then
            Dim FileName As String

            ' The parent's name is used only for the log message.
            FileName = My.Computer.FileSystem.GetName(LiveDocList.Items(LiveDocIndex).CurrentLocation(True).FilePath)
            LiveDocList.DeletingACopy(LiveDocIndex, CopyItem)
            FormLog.DoRegisterLog(CopyItem.FilePath + ", that is a copy of " + FileName + " has been deleted")
            DoSaveLiveDocList()
        End If
    End Sub

    Private Sub DoRegisterACopy(ByVal CopiedLiveDocIndex As Integer, ByVal FileCopyPath As String)
        Dim FileName As String

        If CopiedLiveDocIndex >= 0 And CopiedLiveDocIndex < LiveDocList.Items.Count Then
            ' A file at the document's own place, such as a recovered one, is the document itself.
            If LiveDocList.Items(CopiedLiveDocIndex).CurrentLocation(True).FilePath.ToLower = FileCopyPath.ToLower Then Return
            FileName = My.Computer.FileSystem.GetName(LiveDocList.Items(CopiedLiveDocIndex).CurrentLocation(True).FilePath)
            LiveDocList.Copying(CopiedLiveDocIndex, FileCopyPath)
            FormLog.DoRegisterLog("A new copy of the file " + FileName + " has been detected in " + FileCopyPath)
            If Configuration.DetailedLog Then DetailedLog.RecordCopyDetected(FileName, FileCopyPath)
            DoSaveLiveDocList()
        End If
    End Sub

    ''' <summary>
    ''' Nothing is logged or saved unless a non-empty hash differs from the document's current hash.
    ''' With SaveTheRevision False, only the stored hash is updated and no revision is stored.
    ''' </summary>
    Private Sub DoRegisterARevision(ByVal LiveDocIndex As Integer, ByVal FilePath As String, ByVal RevisionDate As Date, ByVal SaveTheRevision As Boolean)
        Dim NewHash As String
        Dim CurrentHash As String
        Dim Result As TLiveDocResult
        Dim Msg As String
        Dim RevisionFileName As String

        If LiveDocIndex >= 0 And LiveDocIndex < LiveDocList.Items.Count Then
            With LiveDocList.Items(LiveDocIndex)
                CurrentHash = .FileHash
                NewHash = GetFileMD5Hash(FilePath)
                If NewHash <> "" And NewHash <> .CurrentHash Then
                    RevisionFileName = ""
                    Msg = "A new revision of the file " + FilePath + " has been registered."
                    If SaveTheRevision Then
                        Result = .RegisterARevision(FilePath, RevisionFileName, RevisionDate, Configuration.RevisionsFolder, Configuration.MaxRevisions)
                        If Result = TLiveDocResult.teOk Then
                            FormLog.DoRegisterLog(Msg)
                            If Configuration.DetailedLog Then
                                DetailedLog.RecordNewRevision(FilePath, NewHash)
                            End If
                        End If
                    Else
                        Result = LiveDocList.RegisterAHashChange(LiveDocIndex, NewHash)
                        If Result = TLiveDocResult.teOk Then FormLog.DoRegisterLog(Msg)
                    End If
                    ' The list is saved and the notification shown whatever Result was returned.
                    DoSaveLiveDocList()
                    If Configuration.ShowNotifications Then FormMain_Utils.ShowNotificationBalloon(Msg)
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Returns the index of the first document whose current size and MD5 hash both match the file,
    ''' or -1. The size is compared first, so the file is hashed only for same-size candidates, and
    ''' it is hashed again for each of them.
    ''' </summary>
    Private Function FindALiveDocEqualToAFile(ByVal FilePath As String) As Integer
        ' Devuelve el índice del liveDoc en el LiveDocList, si el archivo corresponde a alguno (o una copia de alguno) de los Live!Docs localizados
        Dim FileSize As Long
        Dim HashFile As String
        Dim i As Integer
        Dim Found As Boolean

        ' FileInfo.Length throws if the file no longer exists. DoManageAFileCreated checks
        ' existence before calling this.
        FileSize = My.Computer.FileSystem.GetFileInfo(FilePath).Length
        i = 0
        Found = False
        Do While i < LiveDocList.Items.Count And Not Found
            Dim aLiveDoc As LiveDocList.TLiveDoc

            aLiveDoc = LiveDocList.Items(i)
            If aLiveDoc.CurrentSize = FileSize Then
                ' Verifica la copia por su hash MD5
                HashFile = GetFileMD5Hash(FilePath)
                If HashFile = aLiveDoc.CurrentHash Then Found = True
            End If
            ' i is left unchanged on a match, so after the loop it is the matching index.
            If Not Found Then i += 1
        Loop
        If Found Then Return i Else Return -1
    End Function

    ''' <summary>
    ''' Checks run in this order: the same content as a known document (a recovery if that document
    ''' is lost, otherwise a copy), then the same path among lost documents, then new files of
    ''' interest. A file that vanished before this handler runs is ignored.
    ''' </summary>
    Private Sub DoManageAFileCreated(ByVal FilePath As String)
        ' Un archivo ha sido creado. Comprueba si es una copia que se detecta en tiempo real
        Dim FoundInCopy As Integer
        Dim FoundInLocation As Integer
        Dim aLiveDoc As LiveDocList.TLiveDoc
        Dim IsLost As Boolean

        If Not My.Computer.FileSystem.FileExists(FilePath) Then Return
        FoundInCopy = FindALiveDocEqualToAFile(FilePath)
        If (FoundInCopy >= 0) And (FoundInCopy < LiveDocList.Items.Count) Then
            aLiveDoc = LiveDocList.Items(FoundInCopy)
            IsLost = aLiveDoc.Lost
            If IsLost Then
                ' El Live!Doc perdido ha sido recuperado
                DoManageARecovery(FoundInCopy, FilePath)
                Return
            Else
                DoRegisterACopy(FoundInCopy, FilePath)
            End If
        Else
            ' No es copia de otro Live!Doc o no ha sido todavía registrada esa copia reciente
            FoundInLocation = LiveDocList.FindItem(FilePath, False, True, True)     ' Se busca también entre los perdidos
            If FoundInLocation >= 0 And FoundInLocation < LiveDocList.Items.Count Then
                aLiveDoc = LiveDocList.Items(FoundInLocation)
                IsLost = aLiveDoc.Lost
                ' A path match with a document that is not lost changes nothing here.
                If IsLost Then DoManageARecovery(FoundInLocation, FilePath)
            Else
                ' Nunca ha existido. Queremos ver si es uno que se envia a la Man. Live!Doc List para que automáticamente empiece su vida
                If FormMain_Utils.ExtensionIsInList(FilePath, Configuration.FilesOfInterest) And FormMain_Utils.IsALocalDrive(FilePath) Then
                    Dim UserAnswer As Boolean = False

                    ' With AutoSendFilesOfInterest set, no question is asked and no confirmation
                    ' is shown. Only the failure message can still appear.
                    If Configuration.AutoSendFilesOfInterest Then
                        UserAnswer = True
                    Else
                        UserAnswer = MsgBox("A new document (" + My.Computer.FileSystem.GetName(FilePath) + ") has been created in your local drive." + vbLf + vbCr + _
                                            "Do you want to follow its life?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Live!Doc Monitor") = MsgBoxResult.Yes
                    End If
                    If UserAnswer Then
                        If LiveDocList.SendThisFileToLife(FilePath, Now, True, Configuration.RevisionsFolder, Configuration.MyLiveDocsFolder, Configuration.AutoAssignFamily) = TLiveDocResult.teOk Then
                            If Not Configuration.AutoSendFilesOfInterest Then MsgBox("File has been sent to My Live! Documents folder and its life will be followed.", MsgBoxStyle.Information, "Live!Doc Monitor")
                            DoSaveLiveDocList()
                        Else
                            MsgBox("The document could not be registered to be followed. Please check the Live!Doc Monitor configuration file.", MsgBoxStyle.Exclamation, "Live!Doc Monitor")
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' A path match is always treated as a new revision. Without a path match, the file is checked
    ''' as a copy by its hash, and an empty NewHash skips that check.
    ''' </summary>
    Private Sub DoManageAFileChanged(ByVal FilePath As String, ByVal NewHash As String)
        ' Un archivo ha sido modificado. Puede ser un Live!Doc o una copia de uno de ellos
        Dim FoundLiveDoc As Integer

        FoundLiveDoc = LiveDocList.FindItem(FilePath, False, True, False)
        If FoundLiveDoc >= 0 Then
            ' El LiveDoc ha sido modificado. Registra una nueva Revisión
            DoRegisterARevision(FoundLiveDoc, FilePath, Now, True)
        Else
            If Configuration.DetailedLog Then DetailedLog.RecordLogLine("    ... Determining if file " + FilePath + " could be a copy of a live doc ...")
            If NewHash <> "" Then
                'Buscar si el nuevo hash corresponde con alguna de las copias
                FoundLiveDoc = LiveDocList.FindItemByHash(NewHash)
                If FoundLiveDoc >= 0 Then
                    ' El LiveDoc ha sido obtenido como copia de este
                    DoRegisterACopy(FoundLiveDoc, FilePath)
                Else
                    If Configuration.DetailedLog Then DetailedLog.RecordLogLine("    ... File " + FilePath + " is not a copy of a live doc")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The kind of NewFilePath decides the handling. A path that is neither a file nor a folder is
    ''' ignored.
    ''' </summary>
    Private Sub DoManageAFileRenamed(ByVal OldFilePath As String, ByVal NewFilePath As String)
        ' Un archivo ha sido renombrado o movido. Puede tratarse de una copia
        Select Case FileType(NewFilePath)
            Case FileUtils.TFileType.ftArchive
                Dim FoundLiveDoc As Integer

                FoundLiveDoc = LiveDocList.FindItem(OldFilePath, False, True, False)
                If FoundLiveDoc >= 0 Then
                    ' El LiveDoc ha sido renombrado
                    DoRegisterARelocation(FoundLiveDoc, NewFilePath)
                Else
                    Dim FoundInCopies As Boolean
                    Dim aLiveDoc As New TLiveDoc
                    Dim CopyIndex As Integer = -1

                    FoundInCopies = LiveDocList.IsALiveDocCopy(OldFilePath, aLiveDoc, CopyIndex)
                    If FoundInCopies Then
                        ' La copia ha sido renombrada o movido. No es menester hacer movimiento alguno en la lista
                        aLiveDoc.RegisterACopyRelocation(CopyIndex, NewFilePath)
                    Else
                        ' Finalmente asumimos que el archivo ha sido renombrado desde otro.
                        ' ... Después de las aventuras de la Office, si se cumplen condiciones, se le agrega copy de otro archivo
                        FoundInCopies = LiveDocList.IsALiveDocCopy(NewFilePath, aLiveDoc, CopyIndex)
                        ' A renamed file that is neither a known document nor a known copy, at
                        ' either path, is checked by location and hash in DoManageTheOfficeTrick.
                        If Not FoundInCopies Then
                            ' No era una copia conocida. Procede con el caso de la Office
                            DoManageTheOfficeTrick(NewFilePath)
                        End If
                    End If
                End If
            Case FileUtils.TFileType.ftFolder
                ReviewRenamedFolder(OldFilePath, NewFilePath)
        End Select
    End Sub

    Private Sub DoSaveLiveDocList()
        ' Actualiza el listado
        LiveDocList.SaveToFile(Configuration.LiveDocListFile)
        If Configuration.PublishAutomaticTagCloud Then
            Dim TagCloud As New TTagCloud
            FormLiveDocTagCloud.DoFillTagCloud(TagCloud, LiveDocList, Configuration.AutomaticTagCloudParameter, Configuration.AutomaticTagCloudTagInfo)
            TagCloud.SaveToHTML(Configuration.AutomaticTagCloudFilePath, 0)
        End If
    End Sub

    ''' <summary>
    ''' The recovery is deferred to the timer rather than done at once. DoManageARecovery stops the
    ''' same timer if the original reappears first.
    ''' </summary>
    Private Sub DoRememberALiveDocToRecover(ByVal aLiveDoc As TLiveDoc)
        FLiveDocToRecoverFromACopy = aLiveDoc
        FTimerToRecoverFromACopy.Enabled = True
    End Sub

    Private Sub DoRequestRecoverFromACopy(ByVal aLiveDoc As TLiveDoc)
        Dim CopyLiveDoc As TLiveDocLocation
        Dim MsgAnswer As MsgBoxResult
        Dim Found As Boolean
        Dim Ix As Integer = 0

        CopyLiveDoc = Nothing
        Found = False
        ' The first copy in Copies that still exists on disk is the one offered. CopyLiveDoc
        ' starts as Nothing so that it has a value when Copies is empty, and it is only used when
        ' Found is True.
        For Each CopyLiveDoc In aLiveDoc.Copies
            If My.Computer.FileSystem.FileExists(CopyLiveDoc.FilePath) Then
                Found = True
                Exit For
            End If
        Next

        If Found Then
            MsgAnswer = MsgBox("The original file has been deleted but a copy already exists in " + CopyLiveDoc.FilePath + ". Do you want to consider that copy as the new original file?", _
                               MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Live!Doc Monitor")
            If MsgAnswer = MsgBoxResult.Yes Then
                Dim LiveDocFileName As String

                LiveDocFileName = My.Computer.FileSystem.GetName(aLiveDoc.CurrentLocation(True).FilePath)
                FormLog.DoRegisterLog(LiveDocFileName + " has been deleted but its copy at " + CopyLiveDoc.FilePath + " is now considered as the original to be followed.")
                ' The list may have been reloaded since the deletion, so the document and its copy
                ' are looked up again by hash and path. The copy first becomes the current
                ' location, and only then is it removed from the copies.
                Ix = LiveDocList.FindItemByHash(aLiveDoc.CurrentHash)
                CopyLiveDoc = LiveDocList.Items(Ix).Copies(LiveDocList.Items(Ix).FindCopy(CopyLiveDoc.FilePath))
                DoRegisterARelocation(Ix, CopyLiveDoc.FilePath)
                DoRegisterACopyDeletion(Ix, CopyLiveDoc)
            End If
        End If
    End Sub

    ''' <summary>
    ''' While FCopyDeletedBySystem is set, every deletion event is ignored here.
    ''' </summary>
    Private Sub DoManageAFileDeleted(ByVal FilePath As String)
        ' Un archivo ha sido eliminado. Comprueba si es de los gestionados o una copia de ellos
        If FCopyDeletedBySystem Then Return
        Dim FoundIndex As Integer

        FoundIndex = LiveDocList.FindItem(FilePath, False, True, False)
        If (FoundIndex >= 0) And (FoundIndex < LiveDocList.Items.Count) Then
            Dim aLiveDoc As TLiveDoc

            aLiveDoc = LiveDocList.Items(FoundIndex)
            ' The document is remembered before its deletion is registered, and only when it has
            ' copies, since only then can a copy stand in as the original.
            If aLiveDoc.Copies.Count > 0 Then DoRememberALiveDocToRecover(aLiveDoc)
            DoRegisterADeletion(FoundIndex)
        Else
            ' No existe ese archivo como tal. Busca a ver si es una copia
            Dim FoundInCopies As Boolean
            Dim aLiveDoc As New TLiveDoc
            Dim Index As Integer = 0

            FoundInCopies = LiveDocList.IsALiveDocCopy(FilePath, aLiveDoc, Index)
            If FoundInCopies Then
                ' Es copia. Localiza el LiveDoc padre
                Dim IxLiveDoc As Integer

                ' The parent is found by the copy's hash. If no document has that hash, the index
                ' is -1 and DoRegisterACopyDeletion does nothing.
                IxLiveDoc = LiveDocList.FindItemByHash(aLiveDoc.CurrentHash)
                DoRegisterACopyDeletion(IxLiveDoc, aLiveDoc.Copies(Index))
            Else
                ' Es una carpeta que contenía LiveDocs
                ReviewDeletedFolder(FilePath)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The relocation comes before the revision so that the revision is read at the recovered path.
    ''' If the content is unchanged, DoRegisterARevision records nothing.
    ''' </summary>
    Private Sub DoManageARecovery(ByVal LiveDocIndex As Integer, ByVal FilePath As String)
        Dim aMsg As String

        aMsg = "The file " + FilePath + " was lost but now it has been recovered."
        DoRegisterARelocation(LiveDocIndex, FilePath)
        FormLog.DoRegisterLog(aMsg)
        DoRegisterARevision(LiveDocIndex, FilePath, Now, True)
        If Configuration.ShowNotifications Then FormMain_Utils.ShowNotificationBalloon(aMsg)
        ' Stopping the timer drops any pending recovery from a copy, because the original itself
        ' has come back.
        FTimerToRecoverFromACopy.Enabled = False
    End Sub

    ''' <summary>
    ''' Only paths that pass IsAFileToConsider and are files are handled. A known path with an
    ''' unchanged hash does nothing.
    ''' </summary>
    Private Sub DoManageTheOfficeTrick(ByVal FilePath As String)
        ' Si este es una copia de un Live!Doc registrado regstrar, si no está en LiveDoc. Si está será
        ' Si FilePath es más reciente, lo considera nueva versión
        Dim FoundInCopy As Integer
        Dim FoundInLocation As Integer
        Dim NewHash As String
        Dim IsLost As Boolean
        Dim WasModified As Boolean

        If FormMain_Utils.IsAFileToConsider(FilePath, Configuration) And FileType(FilePath) = FileUtils.TFileType.ftArchive Then
            ' Es un archivo a tener en cuenta
            NewHash = GetFileMD5Hash(FilePath)
            FoundInLocation = LiveDocList.FindItem(FilePath, False, True, True)     ' Busca también los perdidos
            If (FoundInLocation >= 0) And (FoundInLocation < LiveDocList.Items.Count) Then
                Dim aLiveDoc As TLiveDoc        ' Es la versión original registrada del archivo
                aLiveDoc = LiveDocList.Items(FoundInLocation)
                ' Debe verificarse si coincide o no con el último hash de la revisión
                WasModified = aLiveDoc.FileHash <> NewHash
                If WasModified Then
                    ' Si el hash ha cambiado es porque ha sido renombrado o movido tras una modificación
                    IsLost = aLiveDoc.Lost
                    If IsLost Then
                        ' Si estaba perdido y ha sido recuperado, corrije esa ubicación perdida que no existe y toca reconsiderar como válido
                        If aLiveDoc.CurrentLocation(False).FilePath = "" Then aLiveDoc.Locations.RemoveAt(aLiveDoc.Locations.Count - 1)
                        aLiveDoc.Lost = False
                    End If
                    ' Si ha sido modificado es una nueva revisión
                    DoRegisterARevision(FoundInLocation, FilePath, Now, True)
                    DoSaveLiveDocList()       'Lo graba porque buscará sólo en la lista guardada
                End If
            Else
                ' No es un archivo original llegado a Live!Doc. Verifica si puede ser una copia
                FoundInCopy = LiveDocList.FindItemByHash(NewHash)
                If FoundInCopy >= 0 Then
                    ' Es una copia y actualiza los datos
                    Dim aLiveDoc As TLiveDoc
                    aLiveDoc = LiveDocList.Items(FoundInCopy)
                    If aLiveDoc.Lost And aLiveDoc.Locations.Count > 1 Then
                        ' Si tenía más de una, la primera sería la perdida
                        aLiveDoc.Locations.RemoveAt(aLiveDoc.Locations.Count - 1)
                        aLiveDoc.Lost = False
                    End If
                    DoRegisterACopy(FoundInCopy, FilePath)
                    DoSaveLiveDocList()      'Lo graba porque buscará sólo en la lista guardada
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removals are collected in RevisedFiles and applied in a second loop so that
    ''' FilesInModification is not changed while it is being enumerated. A file that exists but is
    ''' not fully created is left out of RevisedFiles, so it stays pending and is checked again on
    ''' the next pass.
    ''' </summary>
    Private Sub DoReviewModifiedFiles()
        Dim FilePath As String
        Dim RevisedFiles As New List(Of String)

        If Configuration.DetailedLog Then DetailedLog.RecordLogLine("... Reviewing changes in files ... ")
        RevisedFiles.Clear()
        For Each FilePath In FilesInModification                        ' Primero los modificados para ver si es necesario revisar archivos en creación
            If Configuration.DetailedLog Then DetailedLog.RecordLogLine("... Reviewing changes in file " + FilePath)
            If My.Computer.FileSystem.FileExists(FilePath) Then
                If FileIsFullyCreated(FilePath) Then
                    RevisedFiles.Add(FilePath)             ' Añade ya que se ha revisado
                    Dim NewHash As String = GetFileMD5Hash(FilePath)
                    DoManageAFileChanged(FilePath, NewHash)
                End If
            Else
                ' El archivo no existe. Esto es un fenómeno extraño y sucede bajo la posiblidad de todas las combinaciones
                ' del sistema operativo
                RevisedFiles.Add(FilePath)             ' Añade ya que no existe
            End If
        Next

        For Each FilePath In RevisedFiles
            FilesInModification.Remove(FilePath)
        Next
        DoSetPendingFiles(FilesInCreation.Count, FilesInModification.Count)
    End Sub

    Private Sub DoAddNewCreatedFile(ByVal FullPath As String)
        ' Duplicate paths are not added twice.
        If FilesInCreation.IndexOf(FullPath) < 0 Then FilesInCreation.Add(FullPath)
        DoSetPendingFiles(FilesInCreation.Count, FilesInModification.Count)
        ' Si no estaba activo el revisor de archivos en creación lo pasa a activo
        If FilesInCreation.Count = 1 Then FilesCreatedReview.Start()
    End Sub

End Class
