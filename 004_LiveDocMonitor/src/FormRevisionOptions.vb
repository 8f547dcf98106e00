' Modal dialog for editing revision options. Execute puts the caller's options in
' FTmpRevisionsOptions, shows them through the three Do methods, and returns True only when the
' dialog is accepted. While the dialog is open, each change event of the option controls calls the
' same Do methods with VisualUpdate set to False, so the working options follow the controls
' without the controls being written again. FSettingUp is raised whenever the code itself changes
' the folder-size controls, which stops their handlers from feeding half-set values back in. Setup
' supplies a title suffix and the folder that the Open button shows.
Option Explicit On
Option Strict On
Imports LiveDocList
Imports CommonUtils

Public Class FormRevisionOptions
    Private Enum TRevisionsOptionsCheckError
        roceNone
        roceNullMaxRevisionsCount
        roceNullMaxRevisionsSize
    End Enum

    ''' <summary>
    ''' Working options that the Do methods write to and that the control handlers keep in step with
    ''' the controls.
    ''' </summary>
    Private FTmpRevisionsOptions As New TLiveDocRevisionOptions
    Private FInitialRevisionOptions As New TLiveDocRevisionOptions
    ''' <summary>
    ''' Stays empty unless Setup gets a LiveDoc, and DoOpenRevisionsFolder does nothing while it is
    ''' empty.
    ''' </summary>
    Private FRevisionsFolder As String = ""
    Private FLicenseMaxRevisions As Integer
    ''' <summary>
    ''' True while the code is changing the folder-size controls, so that their change handlers skip
    ''' their work.
    ''' </summary>
    Private FSettingUp As Boolean = False

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Function CheckNewRevisionsOptions(ByVal NewRevisionsOptions As TLiveDocRevisionOptions,
                                              ByVal CheckError As TRevisionsOptionsCheckError) As Boolean
        CheckError = TRevisionsOptionsCheckError.roceNone
        Return True
    End Function

    ''' <summary>
    ''' Converts a byte count into the chosen unit using binary multiples. For example, 1536 bytes
    ''' in Kbytes gives 1.5 and 5242880 bytes in Mbytes gives 5. An unknown unit gives 0.
    ''' </summary>
    Private Function GetSizeInUnits(ByVal aSizeInBytes As Double, _
                                    ByVal SizeUnits As TLiveDocRevisionOptions.TSizeUnits) As Double
        Select Case SizeUnits
            Case TLiveDocRevisionOptions.TSizeUnits.rfsuBytes
                Return aSizeInBytes
            Case TLiveDocRevisionOptions.TSizeUnits.rfsuKbytes
                Return (aSizeInBytes / 1024)
            Case TLiveDocRevisionOptions.TSizeUnits.rfsuMbytes
                Return (aSizeInBytes / 1048576)
            Case TLiveDocRevisionOptions.TSizeUnits.rfsuGbytes
                Return (aSizeInBytes / 1073741824)
            Case Else
                Return (0)
        End Select
    End Function

    ''' <summary>
    ''' Spin-box step for each unit, so one click moves about the same small amount. For example, 10
    ''' KB or 0.1 MB.
    ''' </summary>
    Private Function GetIncrementScaleForUnits(ByVal SizeUnit As TLiveDocRevisionOptions.TSizeUnits) As Double
        Select Case SizeUnit
            Case TLiveDocRevisionOptions.TSizeUnits.rfsuBytes
                Return 100
            Case TLiveDocRevisionOptions.TSizeUnits.rfsuKbytes
                Return 10
            Case TLiveDocRevisionOptions.TSizeUnits.rfsuMbytes
                Return 0.1
            Case TLiveDocRevisionOptions.TSizeUnits.rfsuGbytes
                Return 0.01
            Case Else
                Return 1
        End Select
    End Function

    ''' <summary>
    ''' Decimal places shown for each unit; they match the step, so a step of 0.01 GB stays visible.
    ''' The caller converts the result with CInt.
    ''' </summary>
    Private Function GetDecimalPlacesForUnits(ByVal SizeUnit As TLiveDocRevisionOptions.TSizeUnits) As Double
        Select Case SizeUnit
            Case TLiveDocRevisionOptions.TSizeUnits.rfsuBytes
                Return 0
            Case TLiveDocRevisionOptions.TSizeUnits.rfsuKbytes
                Return 1
            Case TLiveDocRevisionOptions.TSizeUnits.rfsuMbytes
                Return 2
            Case TLiveDocRevisionOptions.TSizeUnits.rfsuGbytes
                Return 2
            Case Else
                Return 0
        End Select
    End Function


    ''' <summary>
    ''' Fills every control from the given options. Each Do method is called with VisualUpdate True,
    ''' so it sets the working options and the controls together.
    ''' </summary>
    Private Sub ShowRevisionOptions(ByVal aRevisionOptions As TLiveDocRevisionOptions)
        With aRevisionOptions
            DoLimitMaxRevisionsCount(.RevisionsCount.Limit, .RevisionsCount.Max, True) ' this will show it too
            DoLimitRevisionsFolderSize(.RevisionsFolder.Limit, .RevisionsFolder.MinSizeInBytes, _
                                       .RevisionsFolder.MaxSize, .RevisionsFolder.SizeUnits, True)
            DoKeepLatestRevisions(.DailyRevisionsCleaning.Enabled, .DailyRevisionsCleaning.Max, True)
        End With
    End Sub

    ''' <summary>
    ''' Each call appends the LiveDoc name to the caption again. With no LiveDoc, the folder stays
    ''' unset and the Open button is disabled.
    ''' </summary>
    Public Sub Setup(ByVal aConfiguration As TConfiguration, ByVal aSelectedLiveDoc As TLiveDoc)
        If Not (aSelectedLiveDoc Is Nothing) Then
            If aSelectedLiveDoc.Name <> "" Then
                Me.Text += " (" & aSelectedLiveDoc.Name & ")"
            End If
            FRevisionsFolder = aSelectedLiveDoc.RevisionsFolder(aConfiguration.RevisionsFolder)
        End If
        btnOpenRevisionsFolder.Enabled = Not (aSelectedLiveDoc Is Nothing)
    End Sub

    Public Function Execute(ByRef CurrentRevisionOptions As TLiveDocRevisionOptions) As Boolean
        Dim CheckError As TRevisionsOptionsCheckError
        ' The working field now holds the caller's options, which ShowRevisionOptions then puts
        ' into the controls.
        FTmpRevisionsOptions = CurrentRevisionOptions
        ShowRevisionOptions(FTmpRevisionsOptions)
        ' ShowDialog returns the DialogResult that DoClose sets from the Accept or Cancel button.
        If (Me.ShowDialog() = DialogResult.OK) Then
            If (CheckNewRevisionsOptions(FTmpRevisionsOptions, CheckError)) Then
                Return True
            Else
                Select Case CheckError
                    Case TRevisionsOptionsCheckError.roceNone
                    Case TRevisionsOptionsCheckError.roceNullMaxRevisionsCount
                    Case TRevisionsOptionsCheckError.roceNullMaxRevisionsSize
                End Select

                ' A rejected set of options makes Execute run again. That reloads the controls
                ' from CurrentRevisionOptions and shows the dialog again.
                Return Execute(CurrentRevisionOptions)
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' The options are written before the controls. Setting the check box fires its handler, which
    ''' stores the spin box's old value as Max; setting the spin box afterwards fires ValueChanged,
    ''' which stores MaxRevisions again. If the spin box already holds that value, Max was already
    ''' correct.
    ''' </summary>
    Private Sub DoLimitMaxRevisionsCount(ByVal Limit As Boolean, ByVal MaxRevisions As Integer, _
                                         ByVal VisualUpdate As Boolean)
        With FTmpRevisionsOptions.RevisionsCount
            .Limit = Limit
            .Max = MaxRevisions
        End With
        If VisualUpdate Then
            cbLimitMaxRevisionsCount.Checked = Limit
            nudMaxRevisionsCount.Value = CDec(MaxRevisions)
        End If
    End Sub

    ''' <summary>
    ''' Only MaxSize, Limit and SizeUnits are stored; the minimum comes in as bytes and is used only
    ''' to bound the spin box.
    ''' </summary>
    Private Sub DoLimitRevisionsFolderSize(ByVal Limit As Boolean, ByVal MinRevisionsFolderSizeInBytes As Double, _
                                           ByVal MaxRevisionsFolderSize As Double, _
                                           ByVal SizeUnits As TLiveDocRevisionOptions.TSizeUnits, _
                                           ByVal VisualUpdate As Boolean)
        With FTmpRevisionsOptions.RevisionsFolder
            .Limit = Limit
            .MaxSize = MaxRevisionsFolderSize
            .SizeUnits = SizeUnits
        End With
        ' Every change to the spin box below would otherwise fire
        ' nudMaxRevisionsFolderSize_ValueChanged and call this method again mid-update.
        FSettingUp = True
        ' The lower bound is set only while limiting is on. The value is raised first, so with a
        ' 5242880-byte minimum in Mbytes, a shown 2 becomes 5 and then Minimum becomes 5.
        If Limit Then
            With nudMaxRevisionsFolderSize
                Dim MinSize As Double = GetSizeInUnits(MinRevisionsFolderSizeInBytes, SizeUnits)
                If CDbl(.Value) < MinSize Then .Value = CDec(MinSize)
                .Minimum = CDec(MinSize)
            End With
        End If
        ' Step and decimals follow the unit whether or not limiting is on, so switching units
        ' reshapes the spin box straight away.
        nudMaxRevisionsFolderSize.Increment = CDec(GetIncrementScaleForUnits(SizeUnits))
        nudMaxRevisionsFolderSize.DecimalPlaces = CInt(GetDecimalPlacesForUnits(SizeUnits))
        FSettingUp = False
        ' Only the first display from ShowRevisionOptions takes this path; handlers pass False
        ' because the controls already show the values.
        If VisualUpdate Then
            FSettingUp = True
            cbLimitMaxRevisionsFolderSize.Checked = Limit
            ' A stored size outside the spin box range is shown at the nearest end of it.
            nudMaxRevisionsFolderSize.Value = Math.Max(nudMaxRevisionsFolderSize.Minimum, Math.Min(nudMaxRevisionsFolderSize.Maximum, CDec(MaxRevisionsFolderSize)))
            ' The combo box index is the unit's enum value, so the list order must match
            ' TSizeUnits.
            cbRevisionsFolderSizeUnits.SelectedIndex = CInt(SizeUnits)
            FSettingUp = False
        End If
    End Sub

    Private Sub DoKeepLatestRevisions(ByVal Enabled As Boolean, ByVal MaxRevisions As Integer, _
                                       ByVal VisualUpdate As Boolean)
        With FTmpRevisionsOptions.DailyRevisionsCleaning
            .Enabled = Enabled
            .Max = MaxRevisions
        End With
        If VisualUpdate Then
            cbDailyCleaningEnabled.Checked = Enabled
            nudDailyMaxRevisions.Value = CDec(MaxRevisions)
        End If
    End Sub

    ''' <summary>
    ''' Opens the folder found by Setup.
    ''' </summary>
    Private Sub DoOpenRevisionsFolder()
        If FRevisionsFolder <> "" Then
            FileUtils.OpenFolderWindow(FRevisionsFolder)
        End If
    End Sub

    ''' <summary>
    ''' Setting DialogResult is what Execute reads after ShowDialog returns.
    ''' </summary>
    Private Sub DoClose(ByVal Accepting As Boolean)
        If Accepting Then
            Me.DialogResult = DialogResult.OK
        Else
            Me.DialogResult = DialogResult.Cancel
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Count handlers need no FSettingUp guard, because DoLimitMaxRevisionsCount changes no
    ''' controls when VisualUpdate is False.
    ''' </summary>
    Private Sub cbLimitMaxRevisionsCount_CheckedChanged(ByVal sender As System.Object, _
                                                        ByVal e As System.EventArgs) _
                                                        Handles cbLimitMaxRevisionsCount.CheckedChanged
        DoLimitMaxRevisionsCount(cbLimitMaxRevisionsCount.Checked, _
            CInt(nudMaxRevisionsCount.Value), False)
    End Sub

    Private Sub nudMaxRevisionsCount_ValueChanged(ByVal sender As System.Object, _
                                                  ByVal e As System.EventArgs) _
                                                  Handles nudMaxRevisionsCount.ValueChanged
        DoLimitMaxRevisionsCount(cbLimitMaxRevisionsCount.Checked, _
                                 CInt(nudMaxRevisionsCount.Value), False)

    End Sub

    ''' <summary>
    ''' The three folder-size handlers rebuild all settings from the current controls, plus the
    ''' stored minimum in bytes.
    ''' </summary>
    Private Sub cbLimitMaxRevisionsFolderSize_CheckedChanged(ByVal sender As System.Object, _
                                                             ByVal e As System.EventArgs) _
                                                             Handles cbLimitMaxRevisionsFolderSize.CheckedChanged
        If Not FSettingUp Then
            DoLimitRevisionsFolderSize(cbLimitMaxRevisionsFolderSize.Checked, _
                FTmpRevisionsOptions.RevisionsFolder.MinSizeInBytes, _
                CDbl(nudMaxRevisionsFolderSize.Value), _
                CType(cbRevisionsFolderSizeUnits.SelectedIndex, TLiveDocRevisionOptions.TSizeUnits), False)
        End If
    End Sub

    Private Sub nudMaxRevisionsFolderSize_ValueChanged(ByVal sender As System.Object, _
                                                       ByVal e As System.EventArgs) _
                                                       Handles nudMaxRevisionsFolderSize.ValueChanged
        If Not FSettingUp Then
            DoLimitRevisionsFolderSize(cbLimitMaxRevisionsFolderSize.Checked, _
                FTmpRevisionsOptions.RevisionsFolder.MinSizeInBytes, _
                CDbl(nudMaxRevisionsFolderSize.Value), _
                CType(cbRevisionsFolderSizeUnits.SelectedIndex, TLiveDocRevisionOptions.TSizeUnits), False)
        End If
    End Sub

    ''' <summary>
    ''' The number in the spin box is kept and read in the new unit, while the minimum is converted
    ''' again. For example, 5 MB becomes 5 KB and is then raised to the minimum if it is below it.
    ''' </summary>
    Private Sub cbRevisionsFolderSizeUnits_SelectedIndexChanged(ByVal sender As System.Object, _
                                                                ByVal e As System.EventArgs) _
                                                                Handles cbRevisionsFolderSizeUnits.SelectedIndexChanged
        If Not FSettingUp Then
            DoLimitRevisionsFolderSize(cbLimitMaxRevisionsFolderSize.Checked, _
                FTmpRevisionsOptions.RevisionsFolder.MinSizeInBytes, _
                CDbl(nudMaxRevisionsFolderSize.Value), _
                CType(cbRevisionsFolderSizeUnits.SelectedIndex, TLiveDocRevisionOptions.TSizeUnits), False)
        End If

    End Sub

    ''' <summary>
    ''' Like the count handlers, the daily-cleaning handlers only update the working options.
    ''' </summary>
    Private Sub cbDailyCleaningEnabled_CheckedChanged(ByVal sender As System.Object, _
                                                      ByVal e As System.EventArgs) _
                                                      Handles cbDailyCleaningEnabled.CheckedChanged
        DoKeepLatestRevisions(cbDailyCleaningEnabled.Checked, CInt(nudDailyMaxRevisions.Value), False)
    End Sub

    Private Sub nudDailyMaxRevisions_ValueChanged(ByVal sender As System.Object, _
                                                  ByVal e As System.EventArgs) _
                                                  Handles nudDailyMaxRevisions.ValueChanged
        DoKeepLatestRevisions(cbDailyCleaningEnabled.Checked, CInt(nudDailyMaxRevisions.Value), False)

    End Sub

    Private Sub btnOpenRevisionsFolder_Click(ByVal sender As System.Object, _
                                             ByVal e As System.EventArgs) Handles btnOpenRevisionsFolder.Click
        DoOpenRevisionsFolder()
    End Sub

    Private Sub btnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccept.Click
        DoClose(True)
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DoClose(False)
    End Sub

End Class
