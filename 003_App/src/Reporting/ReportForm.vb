' Loads two parent-linked tables on a background worker and shows each as a tree whose nodes carry
' ledger sums for the picked date range. DoWork runs both queries and passes each table to the UI
' thread through Invoke, where small setters store it in a field. RunWorkerCompleted then maps
' every row onto a record by reflection and hands each list to a tree builder. Each builder links
' nodes by parent number, asks the ledger for a sum per node, and appends a grand-total row. A
' progress form covers each run, and a flag blocks restarts while trees are built.
Imports CommonTools
Imports System.ComponentModel
Namespace Reporting
Class ReportForm
    ''' <summary>
    ''' Progress form shown for the length of a run; it is kept between runs and replaced only when
    ''' it is Nothing or disposed.
    ''' </summary>
    Dim BackgroundWorker1_LoginData As ProgressDialogs.ProgressForm
    ''' <summary>
    ''' Table for TreeListView1, set from DoWork via Invoke; it starts as an empty table so the
    ''' Rows.Count check in RunWorkerCompleted holds before any load.
    ''' </summary>
    Private BackgroundWorker1_shouzhichaxun As System.Data.DataTable = New DataTable
    ''' <summary>
    ''' Table for TreeListView2, filled the same way as the field above.
    ''' </summary>
    Private BackgroundWorker1_xianmu_ts As System.Data.DataTable = New DataTable
    ''' <summary>
    ''' True only while RunWorkerCompleted builds the trees. The worker no longer counts as busy
    ''' then, and the DoEvents calls in the builders can process a button click, so this flag is
    ''' what keeps a second run from starting mid-build.
    ''' </summary>
    Private BackgroundWorker1_building As Boolean = False

    Sub New()
        ' 此调用是设计器所必需的。
        InitializeComponent()

    End Sub
    Private Sub ReportForm_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ''日期选择控件
        Dim pa As Date = Today

        ' The range spans the whole current day, 00:00:00 to 23:59:59; the builders read both
        ' pickers when they compute sums, not the queries.
        Me.DateTimePicker1.Value = New Date(pa.Year, pa.Month, pa.Day, 0, 0, 0)
        Me.DateTimePicker2.Value = New Date(pa.Year, pa.Month, pa.Day, 23, 59, 59)
        ' Reuses the progress form unless it was never created or has been disposed, since a
        ' disposed form cannot be shown again.
        If BackgroundWorker1_LoginData Is Nothing Then
            BackgroundWorker1_LoginData = New ProgressDialogs.ProgressForm()
            BackgroundWorker1_LoginData.Show(Me)
        ElseIf BackgroundWorker1_LoginData.IsDisposed Then
            BackgroundWorker1_LoginData = New ProgressDialogs.ProgressForm()
            BackgroundWorker1_LoginData.Show(Me)
        Else
            BackgroundWorker1_LoginData.Show(Me)
        End If
        ' The builders only add nodes, so the trees are emptied before each run.
        TreeListView1.Nodes.Clear()
        TreeListView2.Nodes.Clear()
        BackgroundWorker1.RunWorkerAsync()

    End Sub
    Private Sub BackgroundWorker1_DoWork(sender As Object, e As DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' Both query expressions are evaluated on the worker thread as Invoke arguments; only the
        ' field assignment runs on the UI thread. A query exception reaches RunWorkerCompleted as
        ' e.Error.
        Me.Invoke(New EventHandler(AddressOf BackgroundWorker1_migong_tu), New Object() {DataAccess2.SqlQueryHelper.GetItemTable("")})
        Me.Invoke(New EventHandler(AddressOf BackgroundWorker1_shoudby), New Object() {App.Data.ProjectRepository.GetProjectTable("")})
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' On failure the progress form is closed and the message shown, leaving both trees empty
        ' because they were cleared before the run.
        If e.Error IsNot Nothing Then
            If BackgroundWorker1_LoginData IsNot Nothing AndAlso Not BackgroundWorker1_LoginData.IsDisposed Then
                BackgroundWorker1_LoginData.ForceClose()
            End If
            MessageBox.Show(Me, e.Error.Message)
            Return
        End If
        BackgroundWorker1_building = True
        ' Finally resets the building flag even if a builder throws, so the button can start a run
        ' again.
        Try
        '统计收支主数据
        If BackgroundWorker1_shouzhichaxun.Rows.Count > 0 Then
            Dim childModels As List(Of ProjectData.ProjectRecord) = New List(Of ProjectData.ProjectRecord)
            Dim rowcount As Integer = BackgroundWorker1_shouzhichaxun.Rows.Count - 1
            ' Each data row becomes one record; childModel.Rows supplies Hashtable entries that
            ' tie columns to properties.
            For index = 0 To rowcount
                Dim childModel As ProjectData.ProjectRecord = New ProjectData.ProjectRecord ''主数据列
                Try
                    ''子数据列
                    For child_index = 0 To BackgroundWorker1_shouzhichaxun.Columns.Count - 1
                        Dim columnName As String = BackgroundWorker1_shouzhichaxun.Columns(child_index).ColumnName ''获取表头
                        Dim m_array As Hashtable() = childModel.Rows.ToArray

                        For Each m_item As Hashtable In m_array
                            ' A column matches an entry when it equals the value under either of
                            ' two keys. The value under qjg(3318) names the property set by
                            ' reflection, and the value under qjg(3326) picks the conversion. Or
                            ' evaluates both lookups every time.
                            If m_item(Localization.ResourceStrings.qjg(3310)).ToString = columnName Or m_item(Localization.ResourceStrings.qjg(3318)).ToString = columnName Then
                                Dim modelType As Type = GetType(ProjectData.ProjectRecord)
                                Dim typeName As String = m_item(Localization.ResourceStrings.qjg(3326)).ToString

                                If typeName = Localization.ResourceStrings.qjg(3334) Then
                                    ' Converts the cell text, e.g. "42" becomes Integer 42; an
                                    ' empty or non-numeric cell throws, which ends mapping for
                                    ' this row at the Catch.
                                    modelType.GetProperty(m_item(Localization.ResourceStrings.qjg(3318)).ToString).SetValue(childModel, CInt(BackgroundWorker1_shouzhichaxun.Rows(index)(columnName).ToString), Nothing)

                                ElseIf typeName = Localization.ResourceStrings.qjg(3342) Then
                                    modelType.GetProperty(m_item(Localization.ResourceStrings.qjg(3318)).ToString).SetValue(childModel, CDec(BackgroundWorker1_shouzhichaxun.Rows(index)(columnName).ToString), Nothing)

                                ElseIf typeName = Localization.ResourceStrings.qjg(3350) Then
                                    ' The cell is parsed, formatted with qjg(1838) and parsed
                                    ' again, so the stored date keeps only what that format keeps.
                                    modelType.GetProperty(m_item(Localization.ResourceStrings.qjg(3318)).ToString).SetValue(childModel, Convert.ToDateTime(Format(Convert.ToDateTime(BackgroundWorker1_shouzhichaxun.Rows(index)(columnName).ToString), Localization.ResourceStrings.qjg(1838))), Nothing)

                                Else
                                    modelType.GetProperty(m_item(Localization.ResourceStrings.qjg(3318)).ToString).SetValue(childModel, BackgroundWorker1_shouzhichaxun.Rows(index)(columnName).ToString, Nothing)

                                End If
                            End If
                        Next
                    Next
                Catch ex As Exception

                End Try

                ' The record is added even when a conversion threw, holding only the properties
                ' set before the failure.
                childModels.Add(childModel)
            Next

            '插入列表
            Me.创建(childModels)
        End If

        ' Expansion waits until the builder has finished moving nodes between parents.
        For Each node As Node In TreeListView1.Nodes
            node.ExpandAll()
        Next

        '统计项目数据
        If BackgroundWorker1_xianmu_ts.Rows.Count > 0 Then
            ' Same row-to-record mapping as above, applied to the second table and its record
            ' type.
            Dim projectModels As List(Of App.Models.ProjectRecord) = New List(Of App.Models.ProjectRecord)
            Dim sqlrowcount As Integer = BackgroundWorker1_xianmu_ts.Rows.Count - 1
            For index = 0 To sqlrowcount
                Dim childModel As App.Models.ProjectRecord = New App.Models.ProjectRecord ''主数据列
                Try
                    ''子数据列
                    For child_index = 0 To BackgroundWorker1_xianmu_ts.Columns.Count - 1
                        Dim columnName As String = BackgroundWorker1_xianmu_ts.Columns(child_index).ColumnName
                        Dim m_array As Hashtable() = childModel.Rows.ToArray

                        For Each m_item As Hashtable In m_array
                            If m_item(Localization.ResourceStrings.qjg(3310)).ToString = columnName Or m_item(Localization.ResourceStrings.qjg(3318)).ToString = columnName Then
                                Dim modelType As Type = GetType(App.Models.ProjectRecord)
                                Dim typeName As String = m_item(Localization.ResourceStrings.qjg(3326)).ToString

                                If typeName = Localization.ResourceStrings.qjg(3334) Then
                                    modelType.GetProperty(m_item(Localization.ResourceStrings.qjg(3318)).ToString).SetValue(childModel, CInt(BackgroundWorker1_xianmu_ts.Rows(index)(columnName).ToString), Nothing)

                                ElseIf typeName = Localization.ResourceStrings.qjg(3342) Then
                                    modelType.GetProperty(m_item(Localization.ResourceStrings.qjg(3318)).ToString).SetValue(childModel, CDec(BackgroundWorker1_xianmu_ts.Rows(index)(columnName).ToString), Nothing)

                                ElseIf typeName = Localization.ResourceStrings.qjg(3350) Then
                                    modelType.GetProperty(m_item(Localization.ResourceStrings.qjg(3318)).ToString).SetValue(childModel, Convert.ToDateTime(Format(Convert.ToDateTime(BackgroundWorker1_xianmu_ts.Rows(index)(columnName).ToString), Localization.ResourceStrings.qjg(1838))), Nothing)

                                Else
                                    modelType.GetProperty(m_item(Localization.ResourceStrings.qjg(3318)).ToString).SetValue(childModel, BackgroundWorker1_xianmu_ts.Rows(index)(columnName).ToString, Nothing)

                                End If
                            End If
                        Next
                    Next
                Catch ex As Exception

                End Try

                projectModels.Add(childModel)
            Next

            '插入列表
            Me.创建_项目(projectModels)
        End If

        For Each node As Node In TreeListView2.Nodes
            node.ExpandAll()
        Next

        ' Closes the progress form on the success path; the error path closes it earlier.
        If BackgroundWorker1_LoginData IsNot Nothing Then
            If Not BackgroundWorker1_LoginData.IsDisposed Then
                BackgroundWorker1_LoginData.ForceClose()
            End If
        End If
        Finally
            BackgroundWorker1_building = False
        End Try
    End Sub
    ''' <summary>
    ''' Has EventHandler's two-parameter shape so Invoke can call it; the table arrives as the first
    ''' argument and the second is unused.
    ''' </summary>
    Private Sub BackgroundWorker1_migong_tu(ByVal [text] As System.Data.DataTable, ByVal e As System.EventArgs)
        BackgroundWorker1_shouzhichaxun = [text]

    End Sub
    Private Sub BackgroundWorker1_shoudby(ByVal [text] As System.Data.DataTable, ByVal e As System.EventArgs)
        BackgroundWorker1_xianmu_ts = [text]

    End Sub

    ''' <summary>
    ''' Builds TreeListView1 in two passes: the first attaches each node to a parent already seen or
    ''' else to the root, and the second moves root nodes under parents that appeared later in the
    ''' list.
    ''' </summary>
    Private Sub 创建(childModels As List(Of ProjectData.ProjectRecord))

        TreeListView1.BeginUpdate()
        ' Maps record ID to node; Add throws on a duplicate ID, which leaves RunWorkerCompleted
        ' through its Finally.
        Dim nodeMap As Dictionary(Of Integer, Node) = New Dictionary(Of Integer, Node)
        For Each childModel In childModels

            Application.DoEvents()

            '统计主数据子数据
            childModel.Remarks = Ledger.LedgerQueries.SumAmountByPeriodWithFilters(Me.DateTimePicker1.Value, Me.DateTimePicker2.Value, Localization.ResourceStrings.qjg(22156), childModel.XiangMuMingCheng).ToString()

            Dim m_node As Node = New Node(childModel.XiangMuMingCheng, childModel.Remarks)
            ' Tag keeps the ID so the second pass can find the record again.
            m_node.Tag = childModel.ID
            ' Parent number 0 means top level; a parent not yet seen also puts the node at the
            ' root for now.
            If childModel.ShangJiBianHao <> 0 Then
                Dim n_node As Node = Nothing
                If nodeMap.TryGetValue(childModel.ShangJiBianHao, n_node) Then
                    n_node.Nodes.Add(m_node)
                Else
                    TreeListView1.Nodes.Add(m_node)
                End If
            Else
                TreeListView1.Nodes.Add(m_node)
            End If
            nodeMap.Add(childModel.ID, m_node)
        Next
        ' ToList snapshots the root so nodes can be removed inside the loop. Example: record 5
        ' with parent 2 arrives before record 2 and lands at the root; here nodeMap holds 2, so 5
        ' moves under it. A parent number absent from the list leaves the node at the root.
        Dim nodes = TreeListView1.Nodes.Cast(Of Node).ToList()
        For Each item In nodes
            Dim id As Integer = item.Tag
            Dim childModel As ProjectData.ProjectRecord = childModels.FirstOrDefault(Function(m) m.ID = id)
            If childModel IsNot Nothing Then
                If childModel.ShangJiBianHao <> 0 Then
                    Dim n_node As Node = Nothing
                    nodeMap.TryGetValue(childModel.ShangJiBianHao, n_node)
                    If n_node IsNot Nothing Then
                        TreeListView1.Nodes.Remove(item)
                        n_node.Nodes.Add(item)
                    End If

                End If
            End If
        Next
        ' The grand total is added after the second pass, so that pass never sees this node, whose
        ' Tag is unset.
        Dim strZonje As String = Ledger.LedgerQueries.GetPeriodTotal(Me.DateTimePicker1.Value, Me.DateTimePicker2.Value, Localization.ResourceStrings.qjg(22156)).ToString()

        Dim n_item As Node = New Node(Localization.ResourceStrings.qjg(15092), strZonje.ToString())
        TreeListView1.Nodes.Add(n_item)
        TreeListView1.EndUpdate()
    End Sub

    ''' <summary>
    ''' Same two-pass build for TreeListView2, keyed by ProjectId, writing Remark and using filter
    ''' qjg(22164).
    ''' </summary>
    Private Sub 创建_项目(childModels As List(Of App.Models.ProjectRecord))

        TreeListView2.BeginUpdate()
        Dim nodeMap As Dictionary(Of Integer, Node) = New Dictionary(Of Integer, Node)
        For Each childModel In childModels

            Application.DoEvents()

            '统计主数据子数据
            childModel.Remark = Ledger.LedgerQueries.SumAmountByPeriodWithFilters(Me.DateTimePicker1.Value, Me.DateTimePicker2.Value, Localization.ResourceStrings.qjg(22164), childModel.XiangMuMingCheng).ToString()

            Dim m_node As Node = New Node(childModel.XiangMuMingCheng, childModel.Remark)
            m_node.Tag = childModel.ProjectId
            If childModel.ShangJiBianHao <> 0 Then
                Dim n_node As Node = Nothing
                If nodeMap.TryGetValue(childModel.ShangJiBianHao, n_node) Then
                    n_node.Nodes.Add(m_node)
                Else
                    TreeListView2.Nodes.Add(m_node)
                End If
            Else
                TreeListView2.Nodes.Add(m_node)
            End If
            nodeMap.Add(childModel.ProjectId, m_node)
        Next
        Dim nodes = TreeListView2.Nodes.Cast(Of Node).ToList()
        For Each item In nodes
            Dim id As Integer = item.Tag
            Dim childModel As App.Models.ProjectRecord = childModels.FirstOrDefault(Function(m) m.ProjectId = id)
            If childModel IsNot Nothing Then
                If childModel.ShangJiBianHao <> 0 Then
                    Dim n_node As Node = Nothing
                    nodeMap.TryGetValue(childModel.ShangJiBianHao, n_node)
                    If n_node IsNot Nothing Then
                        TreeListView2.Nodes.Remove(item)
                        n_node.Nodes.Add(item)
                    End If

                End If
            End If
        Next
        Dim strZonje As String = Ledger.LedgerQueries.GetPeriodTotal(Me.DateTimePicker1.Value, Me.DateTimePicker2.Value, Localization.ResourceStrings.qjg(22164)).ToString()

        Dim n_item As Node = New Node(Localization.ResourceStrings.qjg(15092), strZonje.ToString())
        TreeListView2.Nodes.Add(n_item)
        TreeListView2.EndUpdate()
    End Sub
    Private Sub BsButton1_Click(sender As Object, e As System.EventArgs) Handles BsButton1.Click
        ' RunWorkerAsync throws while a run is in progress, so a click is ignored while the worker
        ' is busy or the trees are still being built.
        If (Not BackgroundWorker1.IsBusy) AndAlso Not BackgroundWorker1_building Then
            ' Clears both trees before the rerun, since the builders append to whatever nodes
            ' exist.
            TreeListView1.Nodes.Clear()
            TreeListView2.Nodes.Clear()
            If BackgroundWorker1_LoginData Is Nothing Then
                BackgroundWorker1_LoginData = New ProgressDialogs.ProgressForm()
                BackgroundWorker1_LoginData.Show(Me)
            ElseIf BackgroundWorker1_LoginData.IsDisposed Then
                BackgroundWorker1_LoginData = New ProgressDialogs.ProgressForm()
                BackgroundWorker1_LoginData.Show(Me)
            Else
                BackgroundWorker1_LoginData.Show(Me)
            End If
            ' DoWork's queries ignore the dates; new picker values take effect when the trees are
            ' rebuilt on completion.
            BackgroundWorker1.RunWorkerAsync()
        End If
    End Sub
End Class
End Namespace
