Namespace Bookkeeping
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Public PendingRecord As Object
    Public SavedRecord As Object
    Public RecordChanged As Boolean
    Public PendingItem As Object
    Public SavedItem As Object
    Public ItemChanged As Boolean
    Public PendingEntry As Object
    Public SavedEntry As Object
    Public EntryChanged As Boolean
    Public PendingPage As Object
    Public SavedPage As Object
    Public PageChanged As Boolean
    Private _failureCount As Integer = 0
    Public DraftBuffer As Object
    Public SavedDraft As Object
    Public DraftChanged As Boolean
    Public DataSource As Object
    Public CurrentRecord As Object
    Public IsLoaded As Boolean
    Public EditEntry As Object
    Public EditedRecord As Object
    Public ExportFlag As Boolean
    Public PendingChange As Object
    Public ChangedRecord As Object
    Public HasChanges As Boolean
    Public BackupSource As Object
    Public AddedRecord As Object
    Public BackupFlag As Boolean
    Public ReportModel As Object
    Public ReportData As Object
    Public IsReportReady As Boolean
    Private _cachedState As Object

    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusLabel5 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents TabControl1 As CyteRo.BSTabPage.TabControl
    Friend WithEvents HelpMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton6 As System.Windows.Forms.ToolStripButton
    Friend WithEvents UnlockMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SettingsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IncomeItemMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExpenseItemMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IncomeExpenseMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CashIncomeEntryMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CashExpenseEntryMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CashIncomeExpenseRecordMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProjectIncomeExpenseStatsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReceivablePayableEntryMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Separator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ReceivableItemMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PayableItemMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReceivableEntryMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PayableEntryMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReceivablePayableRecordMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProjectReceiptPaymentStatsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents StatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabel6 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabel7 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabel8 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabel9 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabel10 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ContactsMenu As New System.Windows.Forms.ToolStripMenuItem("通讯录")
    Friend WithEvents DatabaseMenu As New System.Windows.Forms.ToolStripMenuItem("数据库设置")

    Public Sub New()
        InitializeComponent()
        SettingsMenu.DropDownItems.AddRange({ContactsMenu, DatabaseMenu})
    End Sub

    Public Sub SaveRecord()
        If Not RecordChanged Then
            PendingRecord = New App.Export.ExportForm()
            SavedRecord = TabControl1.TabPages.Add(PendingRecord)
            RecordChanged = True
        Else
            If SavedRecord.IsDisposed Then
                PendingRecord = New App.Export.ExportForm()
                SavedRecord = TabControl1.TabPages.Add(PendingRecord)
            End If
            TabControl1.TabPages.SetToTabPackShow(SavedRecord)
        End If
    End Sub

    Public Sub SaveItem()
        If Not ItemChanged Then
            PendingItem = New ProjectTree.ProjectTreeForm()
            SavedItem = TabControl1.TabPages.Add(PendingItem)
            ItemChanged = True
        Else
            If SavedItem.IsDisposed Then
                PendingItem = New ProjectTree.ProjectTreeForm()
                SavedItem = TabControl1.TabPages.Add(PendingItem)
            End If
            TabControl1.TabPages.SetToTabPackShow(SavedItem)
        End If
    End Sub

    Public Sub SaveEntry()
        If Not EntryChanged Then
            PendingEntry = New App.Grid.GridForm()
            SavedEntry = TabControl1.TabPages.Add(PendingEntry)
            EntryChanged = True
        Else
            If SavedEntry.IsDisposed Then
                PendingEntry = New App.Grid.GridForm()
                SavedEntry = TabControl1.TabPages.Add(PendingEntry)
            End If
            TabControl1.TabPages.SetToTabPackShow(SavedEntry)
        End If
    End Sub

    Public Sub SavePage()
        If Not PageChanged Then
            PendingPage = New SalesDashboard.DashboardForm()
            SavedPage = TabControl1.TabPages.Add(PendingPage)
            PageChanged = True
        Else
            If CType(SavedPage, CyteRo.BSTabPage.TabPage).IsDisposed Then
                PendingPage = New SalesDashboard.DashboardForm()
                SavedPage = TabControl1.TabPages.Add(PendingPage)
            End If
            TabControl1.TabPages.SetToTabPackShow(CType(SavedPage, CyteRo.BSTabPage.TabPage))
        End If
    End Sub

    Private Sub OnFormLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        SavePage()
        Me.KeyPreview = True
    End Sub

    Private Sub ApplyHeader(text As String, image As Image)
        If image IsNot Nothing Then
            StatusLabel5.Image = image
        Else
            StatusLabel5.Image = Global.Resources.LocalizedResources.就绪
        End If
        If text IsNot String.Empty Then
            If String.Compare(StatusLabel5.Text, text, False) = 0 Then
                Timer1.Start()
                _failureCount = 0
            Else
                Timer1.Stop()
                StatusLabel5.IsLink = False
            End If
            StatusLabel5.Text = text
        Else
            StatusLabel5.Text = ""
        End If
    End Sub

    Private Sub ToggleVisibility(sender As Object, e As EventArgs) Handles Timer1.Tick
        StatusLabel5.IsLink = Not StatusLabel5.IsLink
        _failureCount += 1
        If _failureCount >= 8 And Not StatusLabel5.IsLink Then
            Timer1.Stop()
        End If
    End Sub

    Private Sub OpenIncomeReport(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        TabControl1.TabPages.SelectNextTab()
    End Sub

    Private Sub OpenExpenseReport(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        TabControl1.TabPages.SelectPreviousTab()
    End Sub

    Private Sub OpenIncomeEntry(sender As Object, e As EventArgs) Handles AboutMenu.Click
        Dim form As New App.Launcher.StartupForm()
        form.ShowDialog()
    End Sub

    Private Sub OnSaveEntryClick(sender As Object, e As EventArgs) Handles ContactsMenu.Click
        SaveEntry()
    End Sub

    Private Sub OpenExpenseEntry(sender As Object, e As EventArgs) Handles UnlockMenu.Click
        Dim form As New Payment.PaymentForm()
        form.ShowDialog()
    End Sub

    Public Sub SaveDraft()
        If Not DraftChanged Then
            DraftBuffer = New Projects2.ProjectTreeForm()
            SavedDraft = TabControl1.TabPages.Add(DraftBuffer)
            DraftChanged = True
        Else
            If SavedDraft.IsDisposed Then
                DraftBuffer = New Projects2.ProjectTreeForm()
                SavedDraft = TabControl1.TabPages.Add(DraftBuffer)
            End If
            TabControl1.TabPages.SetToTabPackShow(SavedDraft)
        End If
    End Sub

    Private Sub OpenDatabaseSettings(sender As Object, e As EventArgs) Handles DatabaseMenu.Click
        Call New DatabaseConfig.DatabaseSettingsForm().ShowDialog()
    End Sub

    Private Sub OnSaveDraftClick(sender As Object, e As EventArgs) Handles IncomeItemMenu.Click
        SaveDraft()
    End Sub

    Private Sub OnSaveItemClick(sender As Object, e As EventArgs) Handles ExpenseItemMenu.Click
        SaveItem()
    End Sub

    Private Sub OpenTransferEntry(sender As Object, e As EventArgs) Handles CashIncomeEntryMenu.Click, ToolStripButton4.Click
        Dim form As New LedgerApp.Forms.CategoryForm()
        form.ShowDialog()
    End Sub

End Class
End Namespace
