Imports System.IO

Public Class MainWindowTests
    ' Runs action while a timer answers the modal dialog it opens: the dialog's type is noted, then it is closed.
    Private Shared Function OpenedDialog(action As Action) As Type
        Dim seen As Type = Nothing
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If f.Modal Then
                                       t.Stop()
                                       seen = f.GetType()
                                       f.DialogResult = DialogResult.Cancel
                                       f.Close()
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
        action()
        t.Stop()
        Return seen
    End Function

    Private Shared Sub Pump(until As Func(Of Boolean))
        Dim stopAt = Date.Now.AddSeconds(20)
        While Not until() AndAlso Date.Now < stopAt
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    <Fact>
    Public Sub MainWindow_StartsWithBookkeepingPageAndDashboard()
        Dim main As New TabDemo.TabDemoForm()
        Try
            main.Show()
            Pump(Function() main.SettingsPageAdded)
            Dim page = TryCast(main.SettingsPage, Bookkeeping.MainForm)
            Assert.NotNull(page)
            Assert.True(page.Visible)
            Assert.IsType(Of SalesDashboard.DashboardForm)(page.PendingPage)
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
            Dim tabs As New Dictionary(Of ToolStripMenuItem, Func(Of Object)) From {
                {page.IncomeItemMenu, Function() page.DraftBuffer},
                {page.ExpenseItemMenu, Function() page.PendingItem},
                {page.ReceivableItemMenu, Function() page.EditEntry},
                {page.PayableItemMenu, Function() page.ItemManager},
                {page.ContactsMenu, Function() page.PendingEntry},
                {page.CashIncomeExpenseRecordMenu, Function() page.PendingRecord},
                {page.ProjectIncomeExpenseStatsMenu, Function() page.DataSource},
                {page.ReceivablePayableRecordMenu, Function() page.BackupSource},
                {page.ProjectReceiptPaymentStatsMenu, Function() page.ReportModel}}
            Dim expected As Type() = {GetType(Projects2.ProjectTreeForm), GetType(ProjectTree.ProjectTreeForm), GetType(App.CategoryTree.CategoryTreeForm),
                GetType(ItemManagement.ItemManagerForm), GetType(App.Grid.GridForm), GetType(App.Export.ExportForm), GetType(Reporting.ReportForm),
                GetType(PaymentLedger.PaymentRecordForm), GetType(ReportForms.ReportForm)}
            Dim i = 0
            For Each kv In tabs
                kv.Key.PerformClick()
                Application.DoEvents()
                Assert.IsType(expected(i), kv.Value())
                Assert.True(CType(kv.Value(), Form).Visible)
                i += 1
            Next
            Dim dialogs As New Dictionary(Of ToolStripMenuItem, Type) From {
                {page.CashIncomeEntryMenu, GetType(LedgerApp.Forms.CategoryForm)},
                {page.CashExpenseEntryMenu, GetType(Ledger3.LedgerForm)},
                {page.ReceivableEntryMenu, GetType(PaymentRecords.BsSettingsForm)},
                {page.PayableEntryMenu, GetType(App.Billing.MainForm)},
                {page.AboutMenu, GetType(App.Launcher.StartupForm)},
                {page.UnlockMenu, GetType(Payment.PaymentForm)},
                {page.DatabaseMenu, GetType(DatabaseConfig.DatabaseSettingsForm)}}
            For Each kv In dialogs
                Assert.Equal(kv.Value, OpenedDialog(Sub() kv.Key.PerformClick()))
            Next
        Finally
            page.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub DatabaseSettings_TestButtonCreatesTheDatabaseFile()
        Dim file = Path.Combine(Path.GetTempPath(), "dbsettings-" & Guid.NewGuid().ToString("N") & ".db")
        Using f As New DatabaseConfig.DatabaseSettingsForm()
            f.Show()
            f.txtServer.Text = file
            f.BsCheckBox1.Checked = False
            Assert.Equal(GetType(CyteRo.MsgBoxOK), OpenedDialog(Sub() f.btnTest.PerformClick()))
        End Using
        Assert.True(IO.File.Exists(file))
        IO.File.Delete(file)
    End Sub
End Class
