' Loads ledger balances and expense totals for the current year, month and day and for the
' previous day, then shows them on four statistical cards and on status labels of another form.
' Loading the form, a matching message from the application message hub, or the refresh menu item
' each start BackgroundWorker1. Its DoWork handler fills the private fields off the UI thread, and
' RunWorkerCompleted then formats those fields onto the controls on the UI thread. The fields are
' the only hand-off between the two handlers. Four buttons open other forms as modal dialogs.
Imports Localization

Namespace SalesDashboard
Partial Friend Class DashboardForm

    ''' <summary>
    ''' Starts as an empty record and is replaced by the worker on every run; only its
    ''' CurrentBalance is displayed.
    ''' </summary>
    Private currentRecord As App.Accounting.LedgerRecord = New App.Accounting.LedgerRecord()
    Private yearRange As CyteRo.DateRange
    Private monthRange As CyteRo.DateRange
    Private dayRange As CyteRo.DateRange
    ''' <summary>
    ''' For each period, fields ending in 1 use one argument string and fields ending in 2 use
    ''' another, so the same column means the same thing across year, month, today and yesterday.
    ''' All stay zero until a run completes.
    ''' </summary>
    Private yearBalance1 As Decimal = 0
    Private yearBalance2 As Decimal = 0
    Private yearExpense1 As Decimal = 0
    Private yearExpense2 As Decimal = 0
    Private monthBalance1 As Decimal = 0
    Private monthBalance2 As Decimal = 0
    Private monthExpense1 As Decimal = 0
    Private monthExpense2 As Decimal = 0
    Private todayBalance1 As Decimal = 0
    Private todayBalance2 As Decimal = 0
    Private todayExpense1 As Decimal = 0
    Private todayExpense2 As Decimal = 0
    Private yesterdayBalance1 As Decimal = 0
    Private yesterdayBalance2 As Decimal = 0
    Private yesterdayExpense1 As Decimal = 0
    Private yesterdayExpense2 As Decimal = 0

    Private Sub DashboardForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Registers OnReport so a message from the hub can restart the calculation; because
        ' FormClosing cancels user closes, this instance and its subscription stay alive.
        Messaging.AppContext.MessageHub.Subscribe(New Messaging.LogWriter.ReportCallback(AddressOf OnReport))
        ' RunWorkerAsync throws InvalidOperationException while the worker is running, so this
        ' check is required; a request that arrives during a run is dropped rather than queued.
        If Not BackgroundWorker1.IsBusy Then
            BackgroundWorker1.RunWorkerAsync()
        End If
    End Sub

    Private Sub DashboardForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Closing by the user is cancelled, so this instance stays alive and keeps its report callback
        ' and worker.
        If e.CloseReason = System.Windows.Forms.CloseReason.UserClosing Then
            ' Other close reasons, such as application shutdown, are left to proceed.
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Only a message equal to one specific resource string triggers a refresh; the flag argument
    ''' is not used.
    ''' </summary>
    Private Sub OnReport(ByVal message As String, ByVal flag As Boolean)
        If message = ResourceStrings.qjg(3454) Then
            If Not BackgroundWorker1.IsBusy Then
                BackgroundWorker1.RunWorkerAsync()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The dialog is disposed by Using once ShowDialog returns; the dashboard is not recalculated
    ''' afterwards.
    ''' </summary>
    Private Sub BsRoundButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BsRoundButton1.Click
        Using frm As New LedgerApp.Forms.CategoryForm()
            frm.ShowDialog()
        End Using
    End Sub

    Private Sub BsRoundButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BsRoundButton2.Click
        Using frm As New Ledger3.LedgerForm()
            frm.ShowDialog()
        End Using
    End Sub

    Private Sub BsRoundButton3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BsRoundButton3.Click
        Using frm As New PaymentRecords.BsSettingsForm()
            frm.ShowDialog()
        End Using
    End Sub

    Private Sub BsRoundButton4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BsRoundButton4.Click
        Using frm As New App.Billing.MainForm()
            frm.ShowDialog()
        End Using
    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' The ranges are taken again on every run, so a refresh after the date changes moves all
        ' periods forward.
        yearRange = CyteRo.BSTools.GetCurrentYearRange()
        monthRange = CyteRo.BSTools.GetCurrentMonthRange()
        dayRange = CyteRo.BSTools.GetCurrentDayRange()
        currentRecord = Ledger.LedgerQueries.BuildRecordFromReader()
        ' Each period makes two balance queries and two expense sums with the same pair of
        ' argument strings, in the same order for year, month, today and yesterday.
        yearBalance1 = Ledger.LedgerQueries.GetPeriodBalance(yearRange.StartDate, yearRange.EndDate, ResourceStrings.qjg(22156))
        yearBalance2 = Ledger.LedgerQueries.GetPeriodBalance(yearRange.StartDate, yearRange.EndDate, ResourceStrings.qjg(22164))
        yearExpense1 = ExpenseTracker.ExpenseDataAccess.SumAmountByItemBetween(yearRange.StartDate, yearRange.EndDate, ResourceStrings.qjg(4286))
        yearExpense2 = ExpenseTracker.ExpenseDataAccess.SumAmountByItemBetween(yearRange.StartDate, yearRange.EndDate, ResourceStrings.qjg(2650))
        monthBalance1 = Ledger.LedgerQueries.GetPeriodBalance(monthRange.StartDate, monthRange.EndDate, ResourceStrings.qjg(22156))
        monthBalance2 = Ledger.LedgerQueries.GetPeriodBalance(monthRange.StartDate, monthRange.EndDate, ResourceStrings.qjg(22164))
        monthExpense1 = ExpenseTracker.ExpenseDataAccess.SumAmountByItemBetween(monthRange.StartDate, monthRange.EndDate, ResourceStrings.qjg(4286))
        monthExpense2 = ExpenseTracker.ExpenseDataAccess.SumAmountByItemBetween(monthRange.StartDate, monthRange.EndDate, ResourceStrings.qjg(2650))
        todayBalance1 = Ledger.LedgerQueries.GetPeriodBalance(dayRange.StartDate, dayRange.EndDate, ResourceStrings.qjg(22156))
        todayBalance2 = Ledger.LedgerQueries.GetPeriodBalance(dayRange.StartDate, dayRange.EndDate, ResourceStrings.qjg(22164))
        todayExpense1 = ExpenseTracker.ExpenseDataAccess.SumAmountByItemBetween(dayRange.StartDate, dayRange.EndDate, ResourceStrings.qjg(4286))
        todayExpense2 = ExpenseTracker.ExpenseDataAccess.SumAmountByItemBetween(dayRange.StartDate, dayRange.EndDate, ResourceStrings.qjg(2650))
        ' Yesterday is today's range shifted back one day at both ends; for example, a range
        ' starting at midnight on the 10th gives one starting at midnight on the 9th.
        yesterdayBalance1 = Ledger.LedgerQueries.GetPeriodBalance(dayRange.StartDate.AddDays(-1), dayRange.EndDate.AddDays(-1), ResourceStrings.qjg(22156))
        yesterdayBalance2 = Ledger.LedgerQueries.GetPeriodBalance(dayRange.StartDate.AddDays(-1), dayRange.EndDate.AddDays(-1), ResourceStrings.qjg(22164))
        yesterdayExpense1 = ExpenseTracker.ExpenseDataAccess.SumAmountByItemBetween(dayRange.StartDate.AddDays(-1), dayRange.EndDate.AddDays(-1), ResourceStrings.qjg(4286))
        yesterdayExpense2 = ExpenseTracker.ExpenseDataAccess.SumAmountByItemBetween(dayRange.StartDate.AddDays(-1), dayRange.EndDate.AddDays(-1), ResourceStrings.qjg(2650))
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' If DoWork threw, only the message is shown and no control is updated, so the displays
        ' keep the values of the last successful run. Fields assigned before the exception already
        ' hold new values, however.
        If e.Error IsNot Nothing Then
            System.Windows.Forms.MessageBox.Show(e.Error.Message)
            Return
        End If
        ' The current balance and the year totals go to labels on the default TabDemoForm
        ' instance's SettingsPage, not to this form; every value uses the same format string.
        My.Forms.TabDemoForm.SettingsPage.StatusLabel1.Text = currentRecord.CurrentBalance.ToString(ResourceStrings.qjg(38868))
        My.Forms.TabDemoForm.SettingsPage.StatusLabel3.Text = yearBalance1.ToString(ResourceStrings.qjg(38868))
        My.Forms.TabDemoForm.SettingsPage.StatusLabel6.Text = yearBalance2.ToString(ResourceStrings.qjg(38868))
        My.Forms.TabDemoForm.SettingsPage.StatusLabel8.Text = yearExpense1.ToString(ResourceStrings.qjg(38868))
        My.Forms.TabDemoForm.SettingsPage.StatusLabel10.Text = yearExpense2.ToString(ResourceStrings.qjg(38868))

        ' Each card shows the month total on top, today's value in BSTextBottomValue, yesterday's
        ' in BSTextBottomValuetop1, and the percentage change with a suffix string in
        ' BSTextBottomValuetop2.
        BsStatisticalCard1.BSTextTopStrNumber = monthBalance1.ToString(ResourceStrings.qjg(38868))
        BsStatisticalCard2.BSTextTopStrNumber = monthBalance2.ToString(ResourceStrings.qjg(38868))
        BsStatisticalCard3.BSTextTopStrNumber = monthExpense1.ToString(ResourceStrings.qjg(38868))
        BsStatisticalCard4.BSTextTopStrNumber = monthExpense2.ToString(ResourceStrings.qjg(38868))

        BsStatisticalCard1.BSTextBottomValue = todayBalance1.ToString(ResourceStrings.qjg(38868))
        BsStatisticalCard2.BSTextBottomValue = todayBalance2.ToString(ResourceStrings.qjg(38868))
        BsStatisticalCard3.BSTextBottomValue = todayExpense1.ToString(ResourceStrings.qjg(38868))
        BsStatisticalCard4.BSTextBottomValue = todayExpense2.ToString(ResourceStrings.qjg(38868))

        BsStatisticalCard1.BSTextBottomValuetop1 = yesterdayBalance1.ToString(ResourceStrings.qjg(38868))
        BsStatisticalCard2.BSTextBottomValuetop1 = yesterdayBalance2.ToString(ResourceStrings.qjg(38868))
        BsStatisticalCard3.BSTextBottomValuetop1 = yesterdayExpense1.ToString(ResourceStrings.qjg(38868))
        BsStatisticalCard4.BSTextBottomValuetop1 = yesterdayExpense2.ToString(ResourceStrings.qjg(38868))

        ' Both branches write the same percentage text; only BSjiantoufanxiang differs, being True
        ' when today is equal to or above yesterday. Because the percentage is never negative,
        ' this flag alone carries the direction.
        If todayBalance1 >= yesterdayBalance1 Then
            BsStatisticalCard1.BSjiantoufanxiang = True
            BsStatisticalCard1.BSTextBottomValuetop2 = CalculateChangePercent(todayBalance1, yesterdayBalance1).ToString() & ResourceStrings.qjg(6468)
        Else
            BsStatisticalCard1.BSjiantoufanxiang = False
            BsStatisticalCard1.BSTextBottomValuetop2 = CalculateChangePercent(todayBalance1, yesterdayBalance1).ToString() & ResourceStrings.qjg(6468)
        End If

        If todayBalance2 >= yesterdayBalance2 Then
            BsStatisticalCard2.BSjiantoufanxiang = True
            BsStatisticalCard2.BSTextBottomValuetop2 = CalculateChangePercent(todayBalance2, yesterdayBalance2).ToString() & ResourceStrings.qjg(6468)
        Else
            BsStatisticalCard2.BSjiantoufanxiang = False
            BsStatisticalCard2.BSTextBottomValuetop2 = CalculateChangePercent(todayBalance2, yesterdayBalance2).ToString() & ResourceStrings.qjg(6468)
        End If

        If todayExpense1 >= yesterdayExpense1 Then
            BsStatisticalCard3.BSjiantoufanxiang = True
            BsStatisticalCard3.BSTextBottomValuetop2 = CalculateChangePercent(todayExpense1, yesterdayExpense1).ToString() & ResourceStrings.qjg(6468)
        Else
            BsStatisticalCard3.BSjiantoufanxiang = False
            BsStatisticalCard3.BSTextBottomValuetop2 = CalculateChangePercent(todayExpense1, yesterdayExpense1).ToString() & ResourceStrings.qjg(6468)
        End If

        If todayExpense2 >= yesterdayExpense2 Then
            BsStatisticalCard4.BSjiantoufanxiang = True
            BsStatisticalCard4.BSTextBottomValuetop2 = CalculateChangePercent(todayExpense2, yesterdayExpense2).ToString() & ResourceStrings.qjg(6468)
        Else
            BsStatisticalCard4.BSjiantoufanxiang = False
            BsStatisticalCard4.BSTextBottomValuetop2 = CalculateChangePercent(todayExpense2, yesterdayExpense2).ToString() & ResourceStrings.qjg(6468)
        End If
    End Sub

    ''' <summary>
    ''' Returns the size of the change from previous to current as a percentage of previous. For
    ''' example, 150 against 120 gives (30 / 120) * 100 = 25, and 90 against 120 gives -25, which is
    ''' returned as 25.
    ''' </summary>
    Private Function CalculateChangePercent(ByVal current As Decimal, ByVal previous As Decimal) As Decimal
        Dim result As Decimal
        ' A zero previous value returns 0 instead of dividing, which would throw
        ' DivideByZeroException for Decimal; a rise from 0 to 80 therefore shows 0 with the flag
        ' set True.
        If previous = 0 Then
            result = 0
        Else
            result = (current - previous) / previous * 100
        End If
        ' The sign is dropped here, so callers must take the direction from their own comparison.
        If result < 0 Then
            result = result * -1
        End If
        Return result
    End Function

    ''' <summary>
    ''' Uses the same IsBusy guard as loading, so clicking during a run does nothing.
    ''' </summary>
    Private Sub 刷新ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 刷新ToolStripMenuItem.Click
        If Not BackgroundWorker1.IsBusy Then
            BackgroundWorker1.RunWorkerAsync()
        End If
    End Sub

End Class
End Namespace
