Option Explicit On

Imports System.IO

''' <summary>
''' Members without explicit values take 0 and 1, so lsTrialActive is 0 and lsTrialNearToExpire is
''' 1.
''' </summary>
Public Enum TLicenseStatus
    lsTrialActive
    lsTrialNearToExpire
    lsTrialExpired = -1
    lsLicensed = 2
    lsCorrupted = 3
End Enum

Public Class TLicenseControl
    Private Const TRIAL_DAYS As Integer = 30
    Private Const NEAR_TO_EXPIRE As Integer = 5
    Private Const DEFAULT_VOLUME_LABEL As String = "VolumeLabel"
    Public Const MAX_LIVEDOCS_IN_TRIAL_VER As Integer = CommonUtils.CommonConstants.MAXLIVEDOCSINTRIAL
    ' A negative limit is read as no limit.
    Public Const MAX_LIVEDOCS_IN_FULL_VER As Integer = -1


    Public Function GetInstallationDate(ByRef InstallationDate As Date) As Boolean
        ' The license file also acts as the trial clock: its creation time is taken as the
        ' installation date.
        Dim LicensePath As String = CommonUtils.FileUtils.AddApplicationPath("Live!Doc Monitor", ".\Live!Doc.lic")
        If My.Computer.FileSystem.FileExists(LicensePath) Then
            Dim dtmInstallationDate As Date
            Dim info As System.IO.FileInfo = My.Computer.FileSystem.GetFileInfo(LicensePath)
            dtmInstallationDate = info.CreationTime
            ' A creation time later than the current clock returns False, the same result as a
            ' missing file.
            If Now < dtmInstallationDate Then
                'ApplicationClockHasBeenAltered
                Return False
            Else
                InstallationDate = dtmInstallationDate
                Return True
            End If
        Else
            Return False
        End If
    End Function


    Public Function GetMachineID() As String
        Dim VolumeLabel As String = ""
        Dim sRes As String = ""
        Dim det As DriveInfo
        ' Only the first fixed drive in enumeration order supplies the label. An empty label, or
        ' no fixed drive at all, falls back to DEFAULT_VOLUME_LABEL.
        For Each det In My.Computer.FileSystem.Drives
            If det.DriveType = DriveType.Fixed Then
                VolumeLabel = det.VolumeLabel
                Exit For
            End If
        Next
        If VolumeLabel = "" Then
            VolumeLabel = DEFAULT_VOLUME_LABEL
        End If
        sRes = CommonUtils.FileUtils.GetStringMD5Hash(VolumeLabel)
        ' Only a single leading minus sign is dropped from the hash string.
        If sRes.StartsWith("-") Then
            sRes = sRes.Remove(0, 1)
        End If
        Return sRes
    End Function


    Public Function GetSerialNo(ByVal MachineID As String) As String
        Dim sRes As String = ""
        ' The serial is the same hash applied to the machine ID, so it is a hash of the hashed
        ' volume label.
        sRes = CommonUtils.FileUtils.GetStringMD5Hash(MachineID)
        Return sRes
    End Function


    ''' <summary>
    ''' With no As clause the result is typed Object, which is why the caller wraps it in CBool. The
    ''' comparison ignores letter case.
    ''' </summary>
    Public Function IsValidSerialNumber(ByVal MachineID As String, ByVal SerialNo As String)
        Dim sCheckNo As String = GetSerialNo(MachineID)
        Return sCheckNo.ToLower() = SerialNo.ToLower()
    End Function


    Public Function LicenseStatus(ByVal MachineID As String) As TLicenseStatus
        Dim LicensePath As String = CommonUtils.FileUtils.AddApplicationPath("Live!Doc Monitor", ".\Live!Doc.lic")
        If My.Computer.FileSystem.FileExists(LicensePath) Then
            ' The whole file text is compared with the expected serial, so any extra characters in
            ' the file give lsCorrupted.
            Dim SerialNo As String = My.Computer.FileSystem.ReadAllText(LicensePath)
            If CBool(IsValidSerialNumber(MachineID, SerialNo)) Then
                Return TLicenseStatus.lsLicensed
            Else
                Return TLicenseStatus.lsCorrupted
            End If
        Else
            ' A missing file counts as an active trial here, whereas the DaysToExpire overload
            ' returns lsCorrupted when it gets no date.
            Return TLicenseStatus.lsTrialActive
        End If
    End Function

    ''' <summary>
    ''' Licensed when the stored serial is valid for the machine, otherwise the trial status by the
    ''' installation date.
    ''' </summary>
    Public Function LicenseStatus(ByVal MachineID As String, ByRef DaysToExpire As Integer) As TLicenseStatus
        DaysToExpire = -1
        ' Any result other than lsLicensed, including lsCorrupted, falls through to the date-based
        ' trial check.
        If LicenseStatus(MachineID) = TLicenseStatus.lsLicensed Then Return TLicenseStatus.lsLicensed
        Return LicenseStatus(DaysToExpire)
    End Function

    Public Function LicenseStatus(ByRef DaysToExpire As Integer) As TLicenseStatus
        DaysToExpire = -1
        Dim InstallationDate As Date
        If GetInstallationDate(InstallationDate) Then
            ' CInt rounds the elapsed days to the nearest whole number, for example 25.6 days
            ' gives 26.
            Dim dayPassed As Integer = CInt((Now - InstallationDate).TotalDays())
            If dayPassed > TRIAL_DAYS Then
                Return TLicenseStatus.lsTrialExpired
            Else
                ' The +1 counts the current day. For example, 26 days passed gives 30 - 26 + 1 =
                ' 5, which reaches NEAR_TO_EXPIRE. 31 days passed expires the trial and leaves
                ' DaysToExpire at -1.
                DaysToExpire = TRIAL_DAYS - dayPassed + 1
                If DaysToExpire <= NEAR_TO_EXPIRE Then
                    Return TLicenseStatus.lsTrialNearToExpire
                Else
                    Return TLicenseStatus.lsTrialActive
                End If
            End If
        Else
            Return TLicenseStatus.lsCorrupted
        End If
    End Function
End Class
