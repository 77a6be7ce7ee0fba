' Loads project rows on a background worker and turns each row into a ProjectRecord by matching
' column names against the record's field descriptors. It then builds a parent/child tree in
' TreeListView1, keyed by ID and ShangJiBianHao. DoWork hands the fetched table to the UI thread
' through Invoke, so dtNew is set before RunWorkerCompleted reads it. Menu and toolbar handlers
' add, edit, delete and reorder nodes, asking SqlQueryHelper for records and sort-order changes.
' Refresh clears the tree and runs the worker again.
Namespace Projects2
Friend Class ProjectTreeForm
    ''' <summary>
    ''' Closed at the end of the completed handler, but only when it exists and is not disposed.
    ''' </summary>
    Private progressForm As ProgressDialogs.ProgressForm
    '读取数据
    Private dtNew As DataTable = New DataTable

    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

    End Sub

    Private Sub ProjectTreeForm_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' Loading starts on the worker so the form can appear before the query finishes.
        BackgroundWorker1.RunWorkerAsync()
    End Sub

    Private Sub doWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' GetItemTable runs on the worker thread, and Invoke blocks until SetTable has stored the
        ' result on the UI thread. If GetItemTable throws, the exception reaches
        ' RunWorkerCompleted as e.Error, and dtNew keeps its previous contents.
        Me.Invoke(New EventHandler(AddressOf SetTable), New Object() {DataAccess2.SqlQueryHelper.GetItemTable("")})
    End Sub

    ''' <summary>
    ''' The signature matches EventHandler so Invoke can pass the table in the sender slot.
    ''' </summary>
    Private Sub SetTable(ByVal dt As DataTable, ByVal e As System.EventArgs)
        Me.dtNew = dt
    End Sub

    Private Sub SetData(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        '读取全部
        If e.Error Is Nothing AndAlso dtNew.Rows.Count > 0 Then
            Dim tls As New List(Of ProjectData.ProjectRecord)
            ' Each row becomes one record. Every column is compared with every field descriptor,
            ' so a column that matches no descriptor is ignored.
            For i = 0 To dtNew.Rows.Count - 1
                Dim ql As New ProjectData.ProjectRecord
                Try
                    For j = 0 To dtNew.Columns.Count - 1
                        Dim filedName As String = dtNew.Columns.Item(j).ColumnName
                        Dim fields As Hashtable() = ql.Rows.ToArray()
                        For Each field As Hashtable In fields
                            ' A descriptor matches when either its ColumnName or its PropertyName
                            ' equals the column name. Its DataType then picks the conversion
                            ' below.
                            If field("ColumnName").ToString() = filedName Or field("PropertyName").ToString() = filedName Then
                                Dim t As Type = GetType(ProjectData.ProjectRecord)
                                Dim fieldType As String = field("DataType").ToString()
                                Select Case fieldType
                                    Case "Integer"
                                        ' A DBNull is skipped here and the property keeps its
                                        ' default. A value that fails CInt, CDec or ToDateTime exits
                                        ' the column loop for this row, and the record is left
                                        ' out.
                                        If Not IsDBNull(dtNew.Rows.Item(i).Item(filedName)) Then t.GetProperty(field("PropertyName").ToString()).SetValue(ql, CInt(dtNew.Rows.Item(i).Item(filedName).ToString()), Nothing)
                                    Case "Decimal"
                                        If Not IsDBNull(dtNew.Rows.Item(i).Item(filedName)) Then t.GetProperty(field("PropertyName").ToString()).SetValue(ql, CDec(dtNew.Rows.Item(i).Item(filedName).ToString()), Nothing)
                                    Case "Date"
                                        ' The value is formatted to yyyy-MM-dd and parsed again,
                                        ' which drops the time of day. For example, 15:30 on a
                                        ' given day is stored as midnight of that day.
                                        If Not IsDBNull(dtNew.Rows.Item(i).Item(filedName)) Then t.GetProperty(field("PropertyName").ToString()).SetValue(ql, Convert.ToDateTime(Format(Convert.ToDateTime(dtNew.Rows.Item(i).Item(filedName).ToString()), "yyyy-MM-dd")), Nothing)
                                    Case Else
                                        ' Any other type is stored as text. A DBNull here becomes
                                        ' an empty string, because DBNull.ToString returns
                                        ' String.Empty.
                                        t.GetProperty(field("PropertyName").ToString()).SetValue(ql, dtNew.Rows.Item(i).Item(filedName).ToString(), Nothing)
                                End Select
                            End If
                        Next
                    Next
                Catch ex As System.Exception
                    Continue For
                End Try
                tls.Add(ql)
            Next
            ' Only rows that converted without an exception reach the tree.
            Call SetData(tls)
        End If
        ' Runs even after an error or an empty result, so it expands whatever nodes are present.
        For Each nd As CommonTools.Node In TreeListView1.Nodes
            nd.ExpandAll()
        Next
        If progressForm IsNot Nothing AndAlso Not progressForm.IsDisposed Then
            progressForm.ForceClose()
        End If
        If e.Error IsNot Nothing Then
            Dim err As New CyteRo.MsgBoxErr("错误", e.Error.Message)
            err.ShowDialog()
        End If
    End Sub

    '显示数据
    Private Sub SetData(ByVal list As List(Of ProjectData.ProjectRecord))
        ' The first pass attaches a node under its parent only if the parent's ID appeared earlier
        ' in the list. Otherwise the node goes to the root.
        TreeListView1.BeginUpdate()
        Dim dic As New Dictionary(Of Integer, CommonTools.Node)
        '按类型分类
        For Each ql As ProjectData.ProjectRecord In list
            Dim nd As New CommonTools.Node(New Object() {ql.XiangMuMingCheng, ql.Remarks})
            nd.Tag = ql.ID
            If ql.ShangJiBianHao <> 0 Then
                Dim topNode As CommonTools.Node = Nothing
                If dic.TryGetValue(CInt(ql.ShangJiBianHao), topNode) Then
                    topNode.Nodes.Add(nd)
                Else
                    TreeListView1.Nodes.Add(nd)
                End If
            Else
                TreeListView1.Nodes.Add(nd)
            End If
            ' IDs must be unique, because Dictionary.Add throws on a duplicate key.
            dic.Add(CInt(ql.ID), nd)
        Next
        '调整层次
        For Each nd As CommonTools.Node In TreeListView1.Nodes.Cast(Of CommonTools.Node).ToList  '只有第一层
            Dim id As Integer = CInt(nd.Tag)
            Dim ql = list.FirstOrDefault(Function(t1) t1.ID = id)
            If ql IsNot Nothing AndAlso ql.ShangJiBianHao <> 0 Then
                Dim topNode As CommonTools.Node = Nothing
                dic.TryGetValue(CInt(ql.ShangJiBianHao), topNode)
                If topNode IsNot Nothing Then
                    TreeListView1.Nodes.Remove(nd)
                    topNode.Nodes.Add(nd)
                End If
            End If
        Next
        TreeListView1.EndUpdate()
    End Sub

    '添加
    Private Sub add(sender As Object, e As EventArgs) Handles 添加AToolStripMenuItem.Click, ToolStripButton1.Click
        Dim ql As ProjectData.ProjectRecord = New ProjectData.ProjectRecord
        If TreeListView1.FocusedNode IsNot Nothing Then
            Dim top As CommonTools.Node = TreeListView1.FocusedNode  '上一级节点
            ' The focused node's Tag, which holds an ID, becomes the new record's parent number.
            ql.ShangJiBianHao = CInt(top.Tag.ToString())
        End If
        Dim dlg As New ProjectManagement2.ProjectEditForm(ql, False)
        If dlg.ShowDialog = DialogResult.OK Then
            Dim nd As New CommonTools.Node(New Object() {ql.XiangMuMingCheng, ql.Remarks})
            nd.Tag = ql.ID
            TreeListView1.BeginUpdate()
            ' A record whose parent number is 0 goes to the root even when a node is focused.
            If TreeListView1.FocusedNode IsNot Nothing And ql.ShangJiBianHao <> 0 Then
                TreeListView1.FocusedNode.Nodes.Add(nd)
                TreeListView1.FocusedNode.Expand()
            Else
                TreeListView1.Nodes.Add(nd)
            End If
            TreeListView1.EndUpdate()
            Dim msg As New CyteRo.MsgBoxOK("提示", "添加成功")
            msg.ShowDialog()
        End If
    End Sub
    '修改
    Private Sub modify(sender As Object, e As EventArgs) Handles 修改EToolStripMenuItem.Click, ToolStripButton2.Click
        Dim nd As CommonTools.Node = TreeListView1.FocusedNode
        If nd IsNot Nothing AndAlso nd.Owner IsNot Nothing Then
            Dim ql As ProjectData.ProjectRecord = New ProjectData.ProjectRecord
            ' The record is reloaded by the node's Tag instead of being rebuilt from the row text.
            ' The ID > 0 check stops the edit when nothing was loaded.
            ql = CType(DataAccess2.SqlQueryHelper.LoadItemById(CInt(nd.Tag.ToString())), ProjectData.ProjectRecord)  '取到对像
            If ql.ID > 0 Then
                Dim dlg As New ProjectEditing2.ProjectEditForm(ql, False)
                If dlg.ShowDialog = DialogResult.OK Then
                    TreeListView1.BeginUpdate()
                    ' Only the two displayed columns, name and remarks, are refreshed on the node.
                    nd.SetData(New Object() {ql.XiangMuMingCheng, ql.Remarks})
                    TreeListView1.EndUpdate()
                    Dim msg As New CyteRo.MsgBoxOK("提示", "修改成功")
                    msg.ShowDialog()
                End If
            End If
        End If
    End Sub
    '删除
    Private Sub del(sender As Object, e As EventArgs) Handles 删除DToolStripMenuItem.Click, ToolStripButton3.Click
        Dim nd As CommonTools.Node = TreeListView1.FocusedNode
        If nd IsNot Nothing AndAlso nd.Owner IsNot Nothing Then
            ' A node with child items is refused before any confirmation is shown.
            If DataAccess2.SqlQueryHelper.HasChildItems(CInt(nd.Tag.ToString())) Then
                Dim err As New CyteRo.MsgBoxErr("错误", "该项目下还有子项目，不能删除")
                err.ShowDialog()
                Return
            End If
            ' The node's first column, the project name, is quoted in the prompt.
            Dim idx = nd(0).ToString()
            Dim rep As New CyteRo.MsgBoxGO("确认啊", "确定要删除"" " & idx & " ""吗?")
            If rep.ShowDialog = DialogResult.OK Then
                nd.Collapse()
                ' The neighbour in direction 1 is chosen first, then the one in direction -1, so
                ' focus lands near the removed node.
                Dim nd0 = CommonTools.NodeCollection.GetNextNode(nd, 1)
                If nd0 Is Nothing Then
                    nd0 = CommonTools.NodeCollection.GetNextNode(nd, -1)
                End If
                ' The tree changes only when IdExists returns True for this ID.
                If DataAccess2.SqlQueryHelper.IdExists(CInt(nd.Tag.ToString())) Then
                    TreeListView1.BeginUpdate()
                    nd.Owner.Remove(nd)
                    TreeListView1.FocusedNode = nd0
                    TreeListView1.EndUpdate()
                    Dim msg As New CyteRo.MsgBoxOK("提示", "删除成功")
                    msg.ShowDialog()
                End If
            Else
                Return
            End If
        End If
    End Sub
    '上移一层
    Private Sub add11(sender As Object, e As EventArgs) Handles 上移ToolStripMenuItem.Click, ToolStripButton4.Click
        Try
            Dim nd As CommonTools.Node = TreeListView1.FocusedNode
            If nd IsNot Nothing AndAlso nd.Owner IsNot Nothing Then
                Dim b As CommonTools.Node = nd.PrevSibling
                If b IsNot Nothing Then
                    TreeListView1.BeginUpdate()
                    Try
                    Dim ql0 As ProjectData.ProjectRecord = New ProjectData.ProjectRecord
                    Dim ql As ProjectData.ProjectRecord = New ProjectData.ProjectRecord
                    ' Both records are loaded before either SortSlotTaken call, so each call
                    ' receives the other record's original SortOrder. For example, with nd at 4
                    ' and b at 3, nd is passed 3 and b is passed 4.
                    ql0 = CType(DataAccess2.SqlQueryHelper.LoadItemById(CInt(nd.Tag.ToString())), ProjectData.ProjectRecord)  '取到对像
                    ql = CType(DataAccess2.SqlQueryHelper.LoadItemById(CInt(b.Tag.ToString())), ProjectData.ProjectRecord)  '取到对像
                    DataAccess2.SqlQueryHelper.SortSlotTaken(ql0.ID, ql.SortOrder)
                    DataAccess2.SqlQueryHelper.SortSlotTaken(ql.ID, ql0.SortOrder)
                    ' The database calls run first. If one throws, the tree is left unchanged and
                    ' the outer Catch reports the error.
                    b.Owner.Remove(b)
                    ' b is re-inserted after nd, so nd now comes first among its siblings.
                    nd.Owner.InsertAfter(b, nd)
                    Finally
                        ' Finally pairs EndUpdate with BeginUpdate even when an exception escapes.
                        TreeListView1.EndUpdate()
                    End Try
                End If
            End If
        Catch ex As System.Exception
            Dim err As New CyteRo.MsgBoxErr("错误", ex.Message)
            err.ShowDialog()
        End Try
    End Sub
    '下移一层
    Private Sub add122(sender As Object, e As EventArgs) Handles 下移ToolStripMenuItem.Click, ToolStripButton5.Click
        Try
            Dim nd As CommonTools.Node = TreeListView1.FocusedNode
            If nd IsNot Nothing AndAlso nd.Owner IsNot Nothing Then
                Dim b As CommonTools.Node = nd.NextSibling
                If b IsNot Nothing Then
                    TreeListView1.BeginUpdate()
                    Try
                    Dim ql0 As ProjectData.ProjectRecord = New ProjectData.ProjectRecord
                    Dim ql As ProjectData.ProjectRecord = New ProjectData.ProjectRecord
                    ql0 = CType(DataAccess2.SqlQueryHelper.LoadItemById(CInt(nd.Tag.ToString())), ProjectData.ProjectRecord)  '取到对像
                    ql = CType(DataAccess2.SqlQueryHelper.LoadItemById(CInt(b.Tag.ToString())), ProjectData.ProjectRecord)  '取到对像
                    ' Same swap as moving up, with the next sibling in place of the previous one.
                    DataAccess2.SqlQueryHelper.SortSlotTaken(ql0.ID, ql.SortOrder)
                    DataAccess2.SqlQueryHelper.SortSlotTaken(ql.ID, ql0.SortOrder)
                    nd.Owner.Remove(nd)
                    ' nd is re-inserted after b, so b now comes first.
                    b.Owner.InsertAfter(nd, b)
                    Finally
                        TreeListView1.EndUpdate()
                    End Try
                End If
            End If
        Catch ex As System.Exception
            Dim err As New CyteRo.MsgBoxErr("错误", ex.Message)
            err.ShowDialog()
        End Try
    End Sub
    '全部展开
    Private Sub expandAll(sender As Object, e As EventArgs) Handles ToolStripButton6.Click
        For Each nd As CommonTools.Node In TreeListView1.Nodes
            nd.ExpandAll()
        Next
    End Sub
    '全部折叠
    Private Sub collapseAll(sender As Object, e As EventArgs) Handles ToolStripButton7.Click
        For Each nd As CommonTools.Node In TreeListView1.Nodes
            ' ExpandAll exists on nodes, but collapsing is done level by level through
            ' collapseNodes.
            nd.Collapse()
            If nd.Nodes.Count > 0 Then
                collapseNodes(CType(nd.Nodes, CommonTools.NodeCollection))
            End If
        Next
    End Sub
    ''' <summary>
    ''' Collapses each node and then recurses depth-first into its children.
    ''' </summary>
    Private Sub collapseNodes(ByVal nodes As CommonTools.NodeCollection)
        For Each nd As CommonTools.Node In nodes
            nd.Collapse()
            If nd.Nodes.Count > 0 Then
                collapseNodes(CType(nd.Nodes, CommonTools.NodeCollection))
            End If
        Next
    End Sub
    '刷新
    Private Sub add121(sender As Object, e As EventArgs) Handles ToolStripButton8.Click
        ' The tree is cleared before reloading, because the completed handler only adds nodes.
        TreeListView1.Nodes.Clear()
        ' If a load is already running, no new one starts, and that load's completion fills the
        ' cleared tree.
        If BackgroundWorker1.IsBusy <> True Then
            BackgroundWorker1.RunWorkerAsync()
        End If
    End Sub
End Class

End Namespace
