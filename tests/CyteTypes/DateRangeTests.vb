Imports CyteRo

''' <summary>
''' Checks that the BSTools ranges for today, this month and this year start at midnight of their
''' first day and end at 23:59:59 of their last, so each end is inclusive to the second.
''' </summary>
Public Class DateRangeTests
    <Fact>
    Public Sub CurrentDayRange_RunsFromMidnightToTheLastSecondOfToday()
        Dim range As DateRange = BSTools.GetCurrentDayRange()
        Assert.Equal(Date.Today, range.StartDate)
        ' For example, today 00:00 plus one day minus one second is today 23:59:59.
        Assert.Equal(Date.Today.AddDays(1).AddSeconds(-1), range.EndDate)
    End Sub

    <Fact>
    Public Sub CurrentMonthAndYearRanges_EndOnTheirLastDay()
        Dim month As DateRange = BSTools.GetCurrentMonthRange()
        Assert.Equal(New Date(Date.Today.Year, Date.Today.Month, 1), month.StartDate)
        Assert.Equal(New Date(Date.Today.Year, Date.Today.Month, Date.DaysInMonth(Date.Today.Year, Date.Today.Month), 23, 59, 59), month.EndDate)
        Dim year As DateRange = BSTools.GetCurrentYearRange()
        Assert.Equal(New Date(Date.Today.Year, 1, 1), year.StartDate)
        Assert.Equal(New Date(Date.Today.Year, 12, 31, 23, 59, 59), year.EndDate)
    End Sub
End Class
