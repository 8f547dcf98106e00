' Keeps per-day usage counters for documents and adds up the statistics over all days.
' TLiveDocDayStatistics holds the counters for one day and returns any one of them by
' TStatisticParameter. TDayStatistics wraps a list that the caller supplies. It finds a day's
' record by comparing dates without their time of day, and Accumulate either adds to an existing
' record in place or appends a new one. AccumulatedStatistics then adds one counter across every
' record in the list.
Imports CommonUtils

Public Class TLiveDocDayStatistics

#Region "Private"

#End Region


#Region "Public"

    Public StatisticsDay As Date
    Public TotalRelocations As Integer = 0
    Public TotalRevisions As Integer = 0
    Public TotalCopies As Integer = 0
    Public LostTimeInMinutes As Integer = 0 'Recomended calculation is: TotalTimeEplased - UsageTimeInMinutes
    Public UsageTimeInMinutes As Integer = 0


    ''' <summary>
    ''' Returns 0 for any parameter value not listed, so callers cannot tell an unknown parameter
    ''' from a counter that is zero.
    ''' </summary>
    Public Function StatisticsOfParameter(ByVal aStatisticParameter As TStatisticParameter) As Integer
        Select Case aStatisticParameter
            Case TStatisticParameter.spTotalRelocations
                StatisticsOfParameter = TotalRelocations
            Case TStatisticParameter.spTotalRevisions
                StatisticsOfParameter = TotalRevisions
            Case TStatisticParameter.spTotalCopies
                StatisticsOfParameter = TotalCopies
            Case TStatisticParameter.spLostTimeInMinutes
                StatisticsOfParameter = LostTimeInMinutes
            Case TStatisticParameter.spUsageTimeInMinutes
                StatisticsOfParameter = UsageTimeInMinutes
            Case Else
                StatisticsOfParameter = 0
        End Select
    End Function

#End Region

#Region "Constructor"
#End Region

End Class

Public Class TDayStatistics

#Region "Private"

    Private FDayStatistics As List(Of TLiveDocDayStatistics)

#End Region

#Region "Public"

    Public Sub New(ByVal aListOfDayStatistics As List(Of TLiveDocDayStatistics))
        MyBase.New()

        ' Keeps the caller's list object itself, so records added by Accumulate also appear in
        ' that list.
        FDayStatistics = aListOfDayStatistics
    End Sub

    Public ReadOnly Property Items() As List(Of TLiveDocDayStatistics)
        Get
            Items = FDayStatistics
        End Get
    End Property

    ''' <summary>
    ''' Returns the first matching record. DayStatistics is changed only on a match; otherwise it
    ''' keeps what the caller passed in. TimeSpan.Days truncates toward zero, so any difference
    ''' under 24 hours counts as the same day.
    ''' </summary>
    Public Function StatisticsOf(ByVal aDay As Date, ByRef DayStatistics As TLiveDocDayStatistics) As Boolean
        Dim DayOfStatistics As TLiveDocDayStatistics = New TLiveDocDayStatistics

        StatisticsOf = False

        SysUtils.RemoveTimeOfDate(aDay)
        For Each DayOfStatistics In FDayStatistics
            Dim aDayOfStatistics As Date = DayOfStatistics.StatisticsDay
            SysUtils.RemoveTimeOfDate(aDayOfStatistics)
            If Math.Abs(aDayOfStatistics.Subtract(aDay).Days) < 1 Then
                DayStatistics = DayOfStatistics
                StatisticsOf = True
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' Uses its own return variable as the ByRef target. On a match it returns the stored record
    ''' itself, so changing it changes the list. With no match it returns a new detached record for
    ''' aDay that is not added to the list.
    ''' </summary>
    Public Function StatisticsOf(ByVal aDay As Date) As TLiveDocDayStatistics
        StatisticsOf = New TLiveDocDayStatistics

        StatisticsOf.StatisticsDay = aDay
        StatisticsOf(aDay, StatisticsOf)
    End Function

    ''' <summary>
    ''' Returns the counter's new total. Example: for a day not yet in the list, adding 3 to
    ''' spTotalCopies appends a record with TotalCopies 3 and returns 3. A second call adding 2 then
    ''' changes that same record and returns 5.
    ''' </summary>
    Public Function Accumulate(ByVal aDay As Date, ByVal aStatisticParameter As TStatisticParameter, ByVal AccumulationQty As Integer) As Integer
        Dim DayOfStatistics As TLiveDocDayStatistics = New TLiveDocDayStatistics
        Dim StatisticsDayPresent As Boolean = False

        SysUtils.RemoveTimeOfDate(aDay)
        DayOfStatistics.StatisticsDay = aDay

        StatisticsDayPresent = StatisticsOf(aDay, DayOfStatistics)

        Accumulate = 0

        Select Case aStatisticParameter
            Case TStatisticParameter.spTotalRelocations
                DayOfStatistics.TotalRelocations = DayOfStatistics.TotalRelocations + AccumulationQty
                Accumulate = DayOfStatistics.TotalRelocations
            Case TStatisticParameter.spTotalRevisions
                DayOfStatistics.TotalRevisions = DayOfStatistics.TotalRevisions + AccumulationQty
                Accumulate = DayOfStatistics.TotalRevisions
            Case TStatisticParameter.spTotalCopies
                DayOfStatistics.TotalCopies = DayOfStatistics.TotalCopies + AccumulationQty
                Accumulate = DayOfStatistics.TotalCopies
            Case TStatisticParameter.spLostTimeInMinutes
                DayOfStatistics.LostTimeInMinutes = DayOfStatistics.LostTimeInMinutes + AccumulationQty
                Accumulate = DayOfStatistics.LostTimeInMinutes
            Case TStatisticParameter.spUsageTimeInMinutes
                DayOfStatistics.UsageTimeInMinutes = DayOfStatistics.UsageTimeInMinutes + AccumulationQty
                Accumulate = DayOfStatistics.UsageTimeInMinutes
        End Select

        ' The new record is appended even when the parameter matched no case; in that case it has
        ' all counters at zero and the function returns 0.
        If Not StatisticsDayPresent Then
            FDayStatistics.Add(DayOfStatistics)
        End If
    End Function

    ''' <summary>
    ''' Adds the chosen counter across all stored days as an Integer, then returns the sum as a
    ''' Double. An empty list gives 0.
    ''' </summary>
    Public Function AccumulatedStatistics(ByVal aStatisticParameter As TStatisticParameter) As Double
        Dim Accumulated As Integer
        Dim ADayOfStatistics As New TLiveDocDayStatistics

        Accumulated = 0

        For Each ADayOfStatistics In FDayStatistics
            Accumulated += ADayOfStatistics.StatisticsOfParameter(aStatisticParameter)
        Next

        AccumulatedStatistics = Accumulated
    End Function

#End Region

End Class
