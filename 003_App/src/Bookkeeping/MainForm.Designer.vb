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

    Friend WithEvents MainMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents MainToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents SubtitleLabel As System.Windows.Forms.Label
    Friend WithEvents NewRecordButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveRecordButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolbarSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MainStatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusMessageLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer
    Friend WithEvents LoadWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents PageTabs As CyteRo.BSTabPage.TabControl
    Friend WithEvents HelpMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ExportButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents UnlockButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents UnlockLimitMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SettingsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IncomeItemMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExpenseItemMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CashManagementMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CashIncomeMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CashExpenseMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CashRecordMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ItemStatsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReceivableMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReceivableSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ReceivableItemMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PayableItemMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReceivableEntryMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PayableEntryMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReceivablePaymentMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PaymentStatsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RefreshButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents StatusLabelOne As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabelTwo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabelThree As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabelFour As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabelSix As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabelSeven As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabelEight As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabelNine As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabelTen As System.Windows.Forms.ToolStripStatusLabel

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub SaveRecord()
        If Not RecordChanged Then
            PendingRecord = New App.Export.ExportForm()
            SavedRecord = AddTabPage(GetTabPages(GetTabControl(Me)), PendingRecord)
            RecordChanged = True
        Else
            If IsControlDisposed(SavedRecord) Then
                PendingRecord = New App.Export.ExportForm()
                SavedRecord = AddTabPage(GetTabPages(GetTabControl(Me)), PendingRecord)
            End If
            ShowTabPage(GetTabPages(GetTabControl(Me)), SavedRecord)
        End If
    End Sub

    Public Sub SaveItem()
        If Not ItemChanged Then
            PendingItem = New ProjectTree.ProjectTreeForm()
            SavedItem = AddTabPage(GetTabPages(GetTabControl(Me)), PendingItem)
            ItemChanged = True
        Else
            If IsControlDisposed(SavedItem) Then
                PendingItem = New ProjectTree.ProjectTreeForm()
                SavedItem = AddTabPage(GetTabPages(GetTabControl(Me)), PendingItem)
            End If
            ShowTabPage(GetTabPages(GetTabControl(Me)), SavedItem)
        End If
    End Sub

    Public Sub SaveEntry()
        If Not EntryChanged Then
            PendingEntry = New App.Grid.GridForm()
            SavedEntry = AddTabPage(GetTabPages(GetTabControl(Me)), PendingEntry)
            EntryChanged = True
        Else
            If IsControlDisposed(SavedEntry) Then
                PendingEntry = New App.Grid.GridForm()
                SavedEntry = AddTabPage(GetTabPages(GetTabControl(Me)), PendingEntry)
            End If
            ShowTabPage(GetTabPages(GetTabControl(Me)), SavedEntry)
        End If
    End Sub

    Public Sub SavePage()
        If Not PageChanged Then
            PendingPage = New SalesDashboard.DashboardForm()
            SavedPage = AddTabPage(GetTabPages(GetTabControl(Me)), PendingPage)
            PageChanged = True
        Else
            If IsControlDisposed(CType(SavedPage, CyteRo.BSTabPage.TabPage)) Then
                PendingPage = New SalesDashboard.DashboardForm()
                SavedPage = AddTabPage(GetTabPages(GetTabControl(Me)), PendingPage)
            End If
            ShowTabPage(GetTabPages(GetTabControl(Me)), CType(SavedPage, CyteRo.BSTabPage.TabPage))
        End If
    End Sub

    Private Sub OnFormLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        SavePage()
        SetKeyPreview(Me, True)
    End Sub

    Private Sub ApplyHeader(text As String, image As Image)
        If image IsNot Nothing Then
            SetItemImage(GetStatusLabel5(Me), image)
        Else
            SetItemImage(GetStatusLabel5(Me), GetReadyStatus())
        End If
        If text IsNot String.Empty Then
            If CompareStrings(GetItemText(GetStatusLabel5(Me)), text, False) = 0 Then
                StartTimer(GetHostForm(Me))
                _failureCount = 0
            Else
                StopTimer(GetHostForm(Me))
                SetLabelIsLink(GetStatusLabel5(Me), False)
            End If
            SetItemText(GetStatusLabel5(Me), text)
        Else
            SetItemText(GetStatusLabel5(Me), "")
        End If
    End Sub

    Private Sub ToggleVisibility(sender As Object, e As EventArgs)
        SetLabelIsLink(GetStatusLabel5(Me), Not GetLabelIsLink(GetStatusLabel5(Me)))
        _failureCount += 1
        If _failureCount >= 8 And Not GetLabelIsLink(GetStatusLabel5(Me)) Then
            StopTimer(GetHostForm(Me))
        End If
    End Sub

    Private Sub OpenIncomeReport(sender As Object, e As EventArgs)
        SelectNextTab(GetTabPages(GetTabControl(Me)))
    End Sub

    Private Sub OpenExpenseReport(sender As Object, e As EventArgs)
        SelectPreviousTab(GetTabPages(GetTabControl(Me)))
    End Sub

    Private Sub OpenIncomeEntry(sender As Object, e As EventArgs)
        Dim form As New App.Launcher.StartupForm()
        ShowFormDialog(form)
    End Sub

    Private Sub OnSaveEntryClick(sender As Object, e As EventArgs)
        SaveEntry()
    End Sub

    Private Sub OpenExpenseEntry(sender As Object, e As EventArgs)
        Dim form As New Payment.PaymentForm()
        ShowFormDialog(form)
    End Sub

    Public Sub SaveDraft()
        If Not DraftChanged Then
            DraftBuffer = New Projects2.ProjectTreeForm()
            SavedDraft = AddTabPage(GetTabPages(GetTabControl(Me)), DraftBuffer)
            DraftChanged = True
        Else
            If IsControlDisposed(SavedDraft) Then
                DraftBuffer = New Projects2.ProjectTreeForm()
                SavedDraft = AddTabPage(GetTabPages(GetTabControl(Me)), DraftBuffer)
            End If
            ShowTabPage(GetTabPages(GetTabControl(Me)), SavedDraft)
        End If
    End Sub

    Private Sub OnSaveDraftClick(sender As Object, e As EventArgs)
        SaveDraft()
    End Sub

    Private Sub OnSaveItemClick(sender As Object, e As EventArgs)
        SaveItem()
    End Sub

    Private Sub OpenTransferEntry(sender As Object, e As EventArgs)
        Dim form As New LedgerApp.Forms.CategoryForm()
        ShowFormDialog(form)
    End Sub

End Class
End Namespace
