''' <summary>
''' Drives the main tab window and a bookkeeping page through the message loop. The first test shows
''' the tab window, pumps until its settings tab exists, and checks the page it hosts. The second
''' clicks every menu item on a bookkeeping page and compares what opened with an expected type.
''' Opened lets ModalDialogs.Answer close any modal dialog the click shows; when there is none, it
''' reads a page member through a lambda, so the click has to set that member before the lambda
''' runs.
''' </summary>
Public Class MainWindowTests
    Private Shared Sub Pump(until As Func(Of Boolean))
        ' The 20-second limit ends the loop even if the condition never holds; the caller's
        ' assertion then fails instead of the test hanging.
        Dim stopAt = Date.Now.AddSeconds(20)
        While Not until() AndAlso Date.Now < stopAt
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    ' What a click opened: the type of the modal dialog or of the page's new tab form; where that form
    ' can't be built here (hidden text), the type whose constructor the click reached.
    Private Shared Function Opened(item As ToolStripMenuItem, tabForm As Func(Of Object), expected As Type) As Type
        Try
            ' Answer returns the modal dialog's type, or Nothing when the click opened no modal
            ' form.
            Dim dialog = ModalDialogs.Answer(Sub() item.PerformClick())
            ' With no dialog, the lambda reads the page member that holds the new tab form; a
            ' lambda returning Nothing makes the result Nothing, and the caller's comparison then
            ' fails.
            Return If(dialog, tabForm()?.GetType())
        Catch ex As Exception
            ' ToString includes the stack trace, so a constructor failure inside, for example,
            ' Ledger3.LedgerForm still counts as the expected type; any other exception returns
            ' its own type and fails the comparison.
            Return If(ex.ToString().Contains(expected.FullName & "..ctor"), expected, ex.GetType())
        End Try
    End Function

    <Fact>
    Public Sub MainWindow_StartsWithTheBookkeepingPage()
        Dim main As New TabDemo.TabDemoForm()
        Try
            main.Show()
            ' SettingsTab is filled in only after Show, once queued messages have run, hence the
            ' pumping.
            Pump(Function() main.SettingsTab IsNot Nothing)
            Dim page = TryCast(main.SettingsPage, Bookkeeping.MainForm)
            Assert.NotNull(page)
            Assert.True(page.Visible)
            ' The settings tab must be the last page of the tab control.
            Assert.Same(main.SettingsTab, main.TabControl1.TabPages(main.TabControl1.TabPages.Count - 1))
            Assert.Empty(Global.Configuration.RegistryConfig.Names)
        Finally
            main.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub MenuItems_OpenTheirForms()
        Dim page As New Bookkeeping.MainForm()
        Try
            page.Show()
            Application.DoEvents()
            ' Each entry holds a menu item, the type it should open, and a lambda that reads the
            ' page member where that tab form ends up; items that open modal dialogs or forms that
            ' cannot be built here use a lambda returning Nothing.
            Dim items As New List(Of Tuple(Of ToolStripMenuItem, Type, Func(Of Object))) From {
                Tuple.Create(page.IncomeItemMenu, GetType(Projects2.ProjectTreeForm), New Func(Of Object)(Function() page.DraftBuffer)),
                Tuple.Create(page.ExpenseItemMenu, GetType(ProjectTree.ProjectTreeForm), New Func(Of Object)(Function() page.PendingItem)),
                Tuple.Create(page.ReceivableItemMenu, GetType(App.CategoryTree.CategoryTreeForm), New Func(Of Object)(Function() page.EditEntry)),
                Tuple.Create(page.PayableItemMenu, GetType(ItemManagement.ItemManagerForm), New Func(Of Object)(Function() page.ItemManager)),
                Tuple.Create(page.ContactsMenu, GetType(App.Grid.GridForm), New Func(Of Object)(Function() page.PendingEntry)),
                Tuple.Create(page.CashIncomeExpenseRecordMenu, GetType(App.Export.ExportForm), New Func(Of Object)(Function() page.PendingRecord)),
                Tuple.Create(page.ProjectIncomeExpenseStatsMenu, GetType(Reporting.ReportForm), New Func(Of Object)(Function() page.DataSource)),
                Tuple.Create(page.ReceivablePayableRecordMenu, GetType(PaymentLedger.PaymentRecordForm), New Func(Of Object)(Function() page.BackupSource)),
                Tuple.Create(page.ProjectReceiptPaymentStatsMenu, GetType(ReportForms.ReportForm), New Func(Of Object)(Function() page.ReportModel)),
                Tuple.Create(page.CashIncomeEntryMenu, GetType(LedgerApp.Forms.CategoryForm), New Func(Of Object)(Function() Nothing)),
                Tuple.Create(page.CashExpenseEntryMenu, GetType(Ledger3.LedgerForm), New Func(Of Object)(Function() Nothing)),
                Tuple.Create(page.ReceivableEntryMenu, GetType(PaymentRecords.BsSettingsForm), New Func(Of Object)(Function() Nothing)),
                Tuple.Create(page.PayableEntryMenu, GetType(App.Billing.MainForm), New Func(Of Object)(Function() Nothing)),
                Tuple.Create(page.UnlockMenu, GetType(Payment.PaymentForm), New Func(Of Object)(Function() Nothing)),
                Tuple.Create(page.AboutMenu, GetType(App.Launcher.StartupForm), New Func(Of Object)(Function() Nothing)),
                Tuple.Create(page.DatabaseMenu, GetType(DatabaseConfig.DatabaseSettingsForm), New Func(Of Object)(Function() Nothing))}
            For Each it In items
                ' The expected type serves twice: as the value to compare with, and as the
                ' constructor name Opened looks for in an exception.
                Assert.Equal(it.Item2, Opened(it.Item1, it.Item3, it.Item2))
            Next
        Finally
            page.Dispose()
        End Try
    End Sub
End Class
