''' <summary>
''' A span of time from StartDate to EndDate, both inclusive (the queries take it with BETWEEN).
''' </summary>
Public Class DateRange
    Public Property StartDate As Date
    Public Property EndDate As Date

    Public Sub New(ByVal startDate As Date, ByVal endDate As Date)
        Me.StartDate = startDate
        Me.EndDate = endDate
    End Sub
End Class

Public Class BSTools

    ''' <summary>
    ''' Today from 00:00:00 to 23:59:59.
    ''' </summary>
    Public Shared Function GetCurrentDayRange() As DateRange
        Return ToRange(Date.Today, Date.Today.AddDays(1))
    End Function

    ''' <summary>
    ''' The first day of this month, 00:00:00, to its last day, 23:59:59.
    ''' </summary>
    Public Shared Function GetCurrentMonthRange() As DateRange
        Dim first As New Date(Date.Today.Year, Date.Today.Month, 1)
        Return ToRange(first, first.AddMonths(1))
    End Function

    ''' <summary>
    ''' 1 January, 00:00:00, to 31 December, 23:59:59, of this year.
    ''' </summary>
    Public Shared Function GetCurrentYearRange() As DateRange
        Dim first As New Date(Date.Today.Year, 1, 1)
        Return ToRange(first, first.AddYears(1))
    End Function

    ' The range ends one second before the next period starts.
    Private Shared Function ToRange(ByVal first As Date, ByVal nextFirst As Date) As DateRange
        Return New DateRange(first, nextFirst.AddSeconds(-1))
    End Function
End Class
