' Main bookkeeping window that opens the program's other screens from menu items and toolbar
' buttons. Some handlers show a new modal dialog on each click. The others call a Public method
' that keeps one tab page per screen in TabControl1, tracked by a flag and a stored page, and
' builds a new page after the old one is disposed. Dispose releases _cachedState before the base
' form cleanup.
Namespace Bookkeeping
    Partial Friend Class MainForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Set by ApplyChanges to the ItemManagerForm it adds as a tab, and replaced whenever that
        ''' tab has to be rebuilt.
        ''' </summary>
        Public ItemManager As Object

        ' The toolbar's art is not in the first commit: blank placeholders.
        Private Function GetCoreItemH() As Image
            ' Each call allocates a new 24x24 bitmap, whose pixels start fully transparent.
            Return New Bitmap(24, 24)
        End Function
        Private Function GetCoreItemC() As Image
            Return New Bitmap(24, 24)
        End Function
        Private Function GetCoreItemR() As Image
            Return New Bitmap(24, 24)
        End Function
        Private Function GetCoreItemQ() As Image
            Return New Bitmap(24, 24)
        End Function
        Private Function GetCoreItemJ() As Image
            Return New Bitmap(24, 24)
        End Function
        Private Function GetCoreItemI() As Image
            Return New Bitmap(24, 24)
        End Function

        ''' <summary>
        ''' The menu item and the toolbar button share this handler. Each click builds a new
        ''' LedgerForm, and ShowDialog blocks here until the user closes it.
        ''' </summary>
        Private Sub ShowEntryDialog(ByVal sender As Object, ByVal e As System.EventArgs) Handles CashExpenseEntryMenu.Click, ToolStripButton5.Click
            Dim form As Ledger3.LedgerForm = New Ledger3.LedgerForm()
            form.ShowDialog()
        End Sub
        ''' <summary>
        ''' The menu click only forwards to SaveRecord.
        ''' </summary>
        Private Sub ResetView(ByVal sender As Object, ByVal e As System.EventArgs) Handles CashIncomeExpenseRecordMenu.Click
            Me.SaveRecord()
        End Sub

        ''' <summary>
        ''' The first call builds a ReportForm, adds it as a tab, keeps the returned page in
        ''' CurrentRecord, sets IsLoaded and returns without calling SetToTabPackShow. Later calls
        ''' reuse that page, so repeated clicks do not add duplicate tabs.
        ''' </summary>
        Public Sub LoadRecord()
            ' The flag is checked first, so CurrentRecord.IsDisposed is read only after this
            ' method has assigned CurrentRecord.
            If Me.IsLoaded = False Then
                Me.DataSource = New Reporting.ReportForm()
                Me.CurrentRecord = Me.TabControl1.TabPages.Add(Me.DataSource)
                Me.IsLoaded = True
                Return
            End If
            ' A disposed page, for example after its tab was closed, cannot be shown again, so a
            ' new form and page replace it.
            If Me.CurrentRecord.IsDisposed Then
                Me.DataSource = New Reporting.ReportForm()
                Me.CurrentRecord = Me.TabControl1.TabPages.Add(Me.DataSource)
            End If
            Me.TabControl1.TabPages.SetToTabPackShow(Me.CurrentRecord)
        End Sub

        Private Sub HandleLoadRecord(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProjectIncomeExpenseStatsMenu.Click
            Me.LoadRecord()
        End Sub

        ''' <summary>
        ''' Uses the LoadRecord pattern with ExportFlag and EditedRecord, but here it hosts a
        ''' CategoryTreeForm.
        ''' </summary>
        Public Sub UpdateEntry()
            If Me.ExportFlag = False Then
                Me.EditEntry = New App.CategoryTree.CategoryTreeForm()
                Me.EditedRecord = Me.TabControl1.TabPages.Add(Me.EditEntry)
                Me.ExportFlag = True
                Return
            End If
            If Me.EditedRecord.IsDisposed Then
                Me.EditEntry = New App.CategoryTree.CategoryTreeForm()
                Me.EditedRecord = Me.TabControl1.TabPages.Add(Me.EditEntry)
            End If
            Me.TabControl1.TabPages.SetToTabPackShow(Me.EditedRecord)
        End Sub

        Private Sub HandleUpdateEntry(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReceivableItemMenu.Click
            Me.UpdateEntry()
        End Sub

        ''' <summary>
        ''' Uses the LoadRecord pattern with HasChanges and ChangedRecord, and stores the hosted
        ''' ItemManagerForm in ItemManager.
        ''' </summary>
        Public Sub ApplyChanges()
            If Me.HasChanges = False Then
                Me.ItemManager = New ItemManagement.ItemManagerForm()
                Me.ChangedRecord = Me.TabControl1.TabPages.Add(Me.ItemManager)
                Me.HasChanges = True
                Return
            End If
            If Me.ChangedRecord.IsDisposed Then
                Me.ItemManager = New ItemManagement.ItemManagerForm()
                Me.ChangedRecord = Me.TabControl1.TabPages.Add(Me.ItemManager)
            End If
            Me.TabControl1.TabPages.SetToTabPackShow(Me.ChangedRecord)
        End Sub

        Private Sub HandleApplyChanges(ByVal sender As Object, ByVal e As System.EventArgs) Handles PayableItemMenu.Click
            Me.ApplyChanges()
        End Sub

        ''' <summary>
        ''' Each click builds a new BsSettingsForm and waits modally until it closes.
        ''' </summary>
        Private Sub ShowReportDialog(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReceivableEntryMenu.Click, ToolStripButton6.Click
            Dim form As PaymentRecords.BsSettingsForm = New PaymentRecords.BsSettingsForm()
            form.ShowDialog()
        End Sub
        ''' <summary>
        ''' Opens App.Billing.MainForm, a different class from this one, as a modal dialog.
        ''' </summary>
        Private Sub ShowOptionsDialog(ByVal sender As Object, ByVal e As System.EventArgs) Handles PayableEntryMenu.Click, ToolStripButton3.Click
            Dim form As App.Billing.MainForm = New App.Billing.MainForm()
            form.ShowDialog()
        End Sub

        ''' <summary>
        ''' Uses the LoadRecord pattern with BackupFlag and AddedRecord to host a PaymentRecordForm.
        ''' </summary>
        Public Sub AddItem()
            If Me.BackupFlag = False Then
                Me.BackupSource = New PaymentLedger.PaymentRecordForm()
                Me.AddedRecord = Me.TabControl1.TabPages.Add(Me.BackupSource)
                Me.BackupFlag = True
                Return
            End If
            If Me.AddedRecord.IsDisposed Then
                Me.BackupSource = New PaymentLedger.PaymentRecordForm()
                Me.AddedRecord = Me.TabControl1.TabPages.Add(Me.BackupSource)
            End If
            Me.TabControl1.TabPages.SetToTabPackShow(Me.AddedRecord)
        End Sub

        Private Sub HandleAddItem(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReceivablePayableRecordMenu.Click
            Me.AddItem()
        End Sub

        ''' <summary>
        ''' Uses the LoadRecord pattern with IsReportReady and ReportData to host a
        ''' ReportForms.ReportForm, which is a different class from the Reporting.ReportForm that
        ''' LoadRecord uses.
        ''' </summary>
        Public Sub RefreshRecords()
            If Me.IsReportReady = False Then
                Me.ReportModel = New ReportForms.ReportForm()
                Me.ReportData = Me.TabControl1.TabPages.Add(Me.ReportModel)
                Me.IsReportReady = True
                Return
            End If
            If Me.ReportData.IsDisposed Then
                Me.ReportModel = New ReportForms.ReportForm()
                Me.ReportData = Me.TabControl1.TabPages.Add(Me.ReportModel)
            End If
            Me.TabControl1.TabPages.SetToTabPackShow(Me.ReportData)
        End Sub

        Private Sub HandleRefreshRecords(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProjectReceiptPaymentStatsMenu.Click
            Me.RefreshRecords()
        End Sub

#Region "在关闭时执行 "
        <DebuggerNonUserCode()>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            Try
                ' _cachedState is released only when disposing is True, so a finalizer call leaves
                ' it alone.
                If disposing AndAlso Me._cachedState IsNot Nothing Then
                    Me._cachedState.Dispose()
                End If
            Finally
                ' Runs in Finally, so the base form is still disposed if _cachedState.Dispose
                ' throws.
                MyBase.Dispose(disposing)
            End Try
        End Sub
#End Region
    End Class
End Namespace
