Namespace Bookkeeping
    Partial Friend Class MainForm
        Inherits System.Windows.Forms.Form

        Public ItemManager As Object

        Private Sub ShowEntryDialog(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim form As Ledger3.LedgerForm = New Ledger3.LedgerForm()
            Me.ShowFormDialog(form)
        End Sub
        Private Sub ResetView(ByVal sender As Object, ByVal e As System.EventArgs)
            Me.SaveRecord()
        End Sub

        Public Sub LoadRecord()
            ' The flag is set only on first creation and never cleared, so later calls fall
            ' through to the disposed check and reuse the same tab.
            If Me.IsLoaded = False Then
                Me.DataSource = New Reporting.ReportForm()
                Me.CurrentRecord = Me.AddTabPage(Me.GetTabPages(Me.GetTabControl(Me)), Me.DataSource)
                Me.IsLoaded = True
                Return
            End If
            ' A closed tab leaves a disposed control behind; a new form and tab are created in its
            ' place, and the flag stays True.
            If Me.IsControlDisposed(Me.CurrentRecord) Then
                Me.DataSource = New Reporting.ReportForm()
                Me.CurrentRecord = Me.AddTabPage(Me.GetTabPages(Me.GetTabControl(Me)), Me.DataSource)
            End If
            ' Reached both for a live existing tab and for one just recreated. The first-time path
            ' returns early and never calls ShowTabPage.
            Me.ShowTabPage(Me.GetTabPages(Me.GetTabControl(Me)), Me.CurrentRecord)
        End Sub

        Private Sub HandleLoadRecord(ByVal sender As Object, ByVal e As System.EventArgs)
            Me.LoadRecord()
        End Sub

        ''' <summary>
        ''' Same open-or-reuse rule as LoadRecord, for the category tree tab.
        ''' </summary>
        Public Sub UpdateEntry()
            If Me.ExportFlag = False Then
                Me.EditEntry = New App.CategoryTree.CategoryTreeForm()
                Me.EditedRecord = Me.AddTabPage(Me.GetTabPages(Me.GetTabControl(Me)), Me.EditEntry)
                Me.ExportFlag = True
                Return
            End If
            If Me.IsControlDisposed(Me.EditedRecord) Then
                Me.EditEntry = New App.CategoryTree.CategoryTreeForm()
                Me.EditedRecord = Me.AddTabPage(Me.GetTabPages(Me.GetTabControl(Me)), Me.EditEntry)
            End If
            Me.ShowTabPage(Me.GetTabPages(Me.GetTabControl(Me)), Me.EditedRecord)
        End Sub

        Private Sub HandleUpdateEntry(ByVal sender As Object, ByVal e As System.EventArgs)
            Me.UpdateEntry()
        End Sub

        ''' <summary>
        ''' Same open-or-reuse rule as LoadRecord, for the item manager tab.
        ''' </summary>
        Public Sub ApplyChanges()
            If Me.HasChanges = False Then
                Me.ItemManager = New ItemManagement.ItemManagerForm()
                Me.ChangedRecord = Me.AddTabPage(Me.GetTabPages(Me.GetTabControl(Me)), Me.ItemManager)
                Me.HasChanges = True
                Return
            End If
            If Me.IsControlDisposed(Me.ChangedRecord) Then
                Me.ItemManager = New ItemManagement.ItemManagerForm()
                Me.ChangedRecord = Me.AddTabPage(Me.GetTabPages(Me.GetTabControl(Me)), Me.ItemManager)
            End If
            Me.ShowTabPage(Me.GetTabPages(Me.GetTabControl(Me)), Me.ChangedRecord)
        End Sub

        Private Sub HandleApplyChanges(ByVal sender As Object, ByVal e As System.EventArgs)
            Me.ApplyChanges()
        End Sub

        Private Sub ShowReportDialog(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim form As PaymentRecords.BsSettingsForm = New PaymentRecords.BsSettingsForm()
            Me.ShowFormDialog(form)
        End Sub
        Private Sub ShowOptionsDialog(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim form As App.Billing.MainForm = New App.Billing.MainForm()
            Me.ShowFormDialog(form)
        End Sub

        ''' <summary>
        ''' Same open-or-reuse rule as LoadRecord, for the payment record tab.
        ''' </summary>
        Public Sub AddItem()
            If Me.BackupFlag = False Then
                Me.BackupSource = New PaymentLedger.PaymentRecordForm()
                Me.AddedRecord = Me.AddTabPage(Me.GetTabPages(Me.GetTabControl(Me)), Me.BackupSource)
                Me.BackupFlag = True
                Return
            End If
            If Me.IsControlDisposed(Me.AddedRecord) Then
                Me.BackupSource = New PaymentLedger.PaymentRecordForm()
                Me.AddedRecord = Me.AddTabPage(Me.GetTabPages(Me.GetTabControl(Me)), Me.BackupSource)
            End If
            Me.ShowTabPage(Me.GetTabPages(Me.GetTabControl(Me)), Me.AddedRecord)
        End Sub

        Private Sub HandleAddItem(ByVal sender As Object, ByVal e As System.EventArgs)
            Me.AddItem()
        End Sub

        ''' <summary>
        ''' Same open-or-reuse rule as LoadRecord, for the ReportForms report tab.
        ''' </summary>
        Public Sub RefreshRecords()
            If Me.IsReportReady = False Then
                Me.ReportModel = New ReportForms.ReportForm()
                Me.ReportData = Me.AddTabPage(Me.GetTabPages(Me.GetTabControl(Me)), Me.ReportModel)
                Me.IsReportReady = True
                Return
            End If
            If Me.IsControlDisposed(Me.ReportData) Then
                Me.ReportModel = New ReportForms.ReportForm()
                Me.ReportData = Me.AddTabPage(Me.GetTabPages(Me.GetTabControl(Me)), Me.ReportModel)
            End If
            Me.ShowTabPage(Me.GetTabPages(Me.GetTabControl(Me)), Me.ReportData)
        End Sub

        Private Sub HandleRefreshRecords(ByVal sender As Object, ByVal e As System.EventArgs)
            Me.RefreshRecords()
        End Sub

#Region "在关闭时执行 "
        <DebuggerNonUserCode()>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            Try
                ' The cached state is released only on explicit disposal, not from the finalizer
                ' path, and only if it was ever set.
                If disposing AndAlso Me._cachedState IsNot Nothing Then
                    Me.DisposeObject(Me._cachedState)
                End If
            Finally
                ' Runs in Finally so the form's own disposal still happens even if disposing the
                ' cached state throws.
                Me.DisposeForm(Me, disposing)
            End Try
        End Sub
#End Region
    End Class
End Namespace
