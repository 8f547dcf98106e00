' String and formatting helpers: case-insensitive list lookup, joining a list with commas,
' cleaning up livedoc: links handed over by a browser, and turning counts of minutes or bytes into
' short readable text. The functions are independent and keep no state.
Imports System.Windows.Forms

Public Module GeneralUtils

    Private Const BYTES_IN_1KB As Integer = 1024
    Private Const BYTES_IN_1MB As Integer = 1024 * BYTES_IN_1KB
    Private Const BYTES_IN_1GB As Integer = 1024 * BYTES_IN_1MB

#Region "Declarations"

    ''' <summary>
    ''' Both sides are lowered before comparing, so "Report.DOC" matches "report.doc"; an empty list
    ''' gives False.
    ''' </summary>
    Public Function StringExists(ByVal AListOfStrings As List(Of String), ByVal aString As String) As Boolean
        Dim Result As Boolean = False

        For Each ExistentString As String In AListOfStrings
            If ExistentString.ToLower = aString.ToLower Then
                Result = True
                Exit For
            End If
        Next

        Return Result
    End Function

    ''' <summary>
    ''' For example, {"a", "b", "c"} gives "a, b, c".
    ''' </summary>
    Public Function GetElementsSeparatedByCommas(ByVal aListOfElements As List(Of String)) As String
        Dim Result As String = ""

        For Each aElement As String In aListOfElements
            If Result.Length > 0 Then
                Result &= ", "
            End If
            Result &= aElement
        Next

        Return Result
    End Function

    Public Function ProcessURLString(ByVal URLString As String) As String
        Dim Result As String = URLString

        ' For example, livedoc:%22C:\My%20Doc.live%22 decodes to livedoc:"C:\My Doc.live" and ends
        ' as livedoc:C:\My Doc.live.
        If Result.ToLower.StartsWith("livedoc:".ToLower) Then
            'Firefox surronds the link with unwanted codes.
            Result = Result.Replace("%20", " ")
            Result = Result.Replace("%22", """")
            ' Only one quote right after the scheme and one at the very end are removed, and the
            ' scheme keeps the case it had in the input.
            If Result.Substring("livedoc:".Length).StartsWith("""") Then
                Result = Result.Substring(0, "livedoc:".Length) & Result.Substring("livedoc:".Length + 1)
            End If
            If Result.EndsWith("""") Then
                Result = Result.Substring(0, Result.Length - 1)
            End If
        End If

        Return Result
    End Function

    ''' <summary>
    ''' For 1500 minutes: 25 whole hours, so Days = 1 and Hours = 1, then Minutes = 1500 - 1500 = 0,
    ''' giving "1d 1h " and, after trimming whitespace, "1d 1h".
    ''' </summary>
    Public Function GetReadableTime(ByVal TimeInMinutes As Integer) As String
        Dim WorkingTime As Integer
        Dim Days, Hours, Minutes As Integer
        Dim Result As String

        WorkingTime = TimeInMinutes \ 60
        Days = WorkingTime \ 24
        WorkingTime -= Days * 24
        Hours = WorkingTime
        Minutes = TimeInMinutes - (Days * 24 * 60 + Hours * 60)

        Result = ""
        If Days > 0 Then Result = Days.ToString & "d "
        If Days > 0 Or Hours > 0 Then Result &= Hours.ToString & "h "
        If Minutes > 0 Then Result &= Minutes.ToString & "m"

        Return Result.TrimEnd(New Char() {})
    End Function

    ''' <summary>
    ''' Kb is rounded to one decimal, Mb and Gb to two. For example, 1536 gives "1.5 Kb" and 3145728
    ''' gives "3 Mb". As an Integer, the input stays under 2 GB.
    ''' </summary>
    Public Function GetReadableSize(ByVal SizeInBytes As Integer) As String
        Dim Result As String

        If SizeInBytes < BYTES_IN_1KB Then
            Result = SizeInBytes.ToString & " bytes"
        ElseIf SizeInBytes < BYTES_IN_1MB Then
            Dim Value As Double = Math.Round(SizeInBytes / BYTES_IN_1KB, 1)
            Result = Value.ToString & " Kb"
        ElseIf SizeInBytes < BYTES_IN_1GB Then
            Dim Value As Double = Math.Round(SizeInBytes / BYTES_IN_1MB, 2)
            Result = Value.ToString & " Mb"
        Else
            Result = Math.Round(SizeInBytes / BYTES_IN_1GB, 2).ToString & " Gb"
        End If

        Return Result
    End Function

#End Region

End Module
