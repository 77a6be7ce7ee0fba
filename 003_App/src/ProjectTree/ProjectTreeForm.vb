' Shows the project hierarchy in TreeListView1 and lets the user add, edit, delete and reorder
' entries. On load and on refresh, BackgroundWorker1 fetches the project table from
' ProjectRepository and hands it to the UI thread. The completion handler turns each row into a
' ProjectRecord by reflection, and RefreshTreeListViewData nests the records by ShangJiBianHao.
' Each node's Tag holds its record's ProjectId. The edit, delete and move handlers convert that
' Tag back to an integer for their ProjectRepository calls before changing the tree. DoWork fills
' _TreeListViewDatatable, and only the completion handler reads it.
Imports CommonTools
Imports CyteRo
Imports App.Models
Imports App.Data
Imports App.Forms
Imports ProjectForms
Imports ProgressDialogs
Imports Localization
Namespace ProjectTree
Partial Friend Class ProjectTreeForm

    Private _ProgressForm As ProgressForm
    ''' <summary>
    ''' Holds the last table fetched by DoWork. It starts empty, so a first load that fails before
    ''' the table arrives has zero rows and builds nothing.
    ''' </summary>
    Private _TreeListViewDatatable As New DataTable

    Sub New()
        ' 此调用是设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
    End Sub


    Private Sub Form1_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Starts the fetch off the UI thread; the tree is filled later in RunWorkerCompleted.
        BackgroundWorker1.RunWorkerAsync()
    End Sub

    ''' <summary>
    '''  后台加载类别数据
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' The table is fetched on the worker thread but stored through Invoke, so the field is
        ' written on the UI thread. Control.Invoke passes a single argument to an EventHandler as
        ' its sender, which is why GetTreeListViewDatatable takes the table as sender. An
        ' exception here reaches the completion handler as e.Error.
        Me.Invoke(New EventHandler(AddressOf GetTreeListViewDatatable), ProjectRepository.GetProjectTable(""))
    End Sub

    ''' <summary>
    ''' 与后台数据交互
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As System.Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' A failed fetch or an empty table skips building, so the tree keeps whatever nodes it
        ' already had.
        If e.Error Is Nothing AndAlso _TreeListViewDatatable.Rows.Count > 0 Then
            Dim ll As New List(Of ProjectRecord)
            For SRow As Integer = 0 To _TreeListViewDatatable.Rows.Count - 1
                Dim llp As New ProjectRecord
                ' A conversion error stops filling this record, and the record is left out.
                Try
                    For k As Integer = 0 To _TreeListViewDatatable.Columns.Count - 1
                        Dim lr As String = _TreeListViewDatatable.Columns(k).ColumnName
                        ' Each Hashtable in the record's Rows describes one property. A column
                        ' fills that property when its name matches either of the two name entries
                        ' of the map. The property set is always the one named by the second
                        ' entry.
                        For Each map As Hashtable In llp.Rows.ToArray()
                            If map(ResourceStrings.GetString(3310)).ToString() = lr Or map(ResourceStrings.GetString(3318)).ToString() = lr Then
                                Dim sinftyp As Type = GetType(ProjectRecord)
                                Dim typeName As String = map(ResourceStrings.GetString(3326)).ToString()
                                ' The type entry picks the conversion: CInt, CDec, a date, or the
                                ' raw cell text for anything else. Every cell is read through
                                ' ToString first.
                                If typeName = ResourceStrings.GetString(3334) Then
                                    sinftyp.GetProperty(map(ResourceStrings.GetString(3318)).ToString()).SetValue(llp, CInt(_TreeListViewDatatable.Rows(SRow)(lr).ToString()), Nothing)
                                ElseIf typeName = ResourceStrings.GetString(3342) Then
                                    sinftyp.GetProperty(map(ResourceStrings.GetString(3318)).ToString()).SetValue(llp, CDec(_TreeListViewDatatable.Rows(SRow)(lr).ToString()), Nothing)
                                ElseIf typeName = ResourceStrings.GetString(3350) Then
                                    ' The date is parsed, formatted with a format string from
                                    ' ResourceStrings, and parsed again, so the stored value keeps
                                    ' only the parts that format prints.
                                    sinftyp.GetProperty(map(ResourceStrings.GetString(3318)).ToString()).SetValue(llp, Convert.ToDateTime(Format(Convert.ToDateTime(_TreeListViewDatatable.Rows(SRow)(lr).ToString()), ResourceStrings.GetString(1838))), Nothing)
                                Else
                                    sinftyp.GetProperty(map(ResourceStrings.GetString(3318)).ToString()).SetValue(llp, _TreeListViewDatatable.Rows(SRow)(lr).ToString(), Nothing)
                                End If
                            End If
                        Next
                    Next
                Catch ex As Exception
                    Continue For
                End Try
                ll.Add(llp)
            Next
            ' Records arrive in table row order, and that order decides sibling order in the tree.
            RefreshTreeListViewData(ll)
        End If
        ' Every root is expanded fully after each load, including when building was skipped.
        For Each n As Node In TreeListView1.Nodes
            n.ExpandAll()
        Next
        If _ProgressForm IsNot Nothing Then
            If Not _ProgressForm.IsDisposed Then
                _ProgressForm.ForceClose()
            End If
        End If
        ' The error is shown only after the progress form has been closed, so the message is not
        ' hidden behind it.
        If e.Error IsNot Nothing Then
            Dim err As New MsgBoxErr(ResourceStrings.GetString(1880), e.Error.Message)
            err.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' 获取DataTable
    ''' </summary>
    Private Sub GetTreeListViewDatatable(sender As System.Data.DataTable, e As System.EventArgs)
        ' Runs on the UI thread through Invoke. It replaces the field rather than merging, so each
        ' build works from one table.
        _TreeListViewDatatable = sender
    End Sub


    ''' <summary>
    ''' 刷新项目分类treelistview数据
    ''' </summary>
    Private Sub RefreshTreeListViewData(ll As List(Of ProjectRecord))
        TreeListView1.BeginUpdate()
        ' dic maps each ProjectId to its node so that a later record can find the node matching
        ' its ShangJiBianHao. A duplicate ProjectId makes Dictionary.Add throw.
        Dim dic As New Dictionary(Of Integer, Node)
        For Each m As ProjectRecord In ll
            Dim ns As New Node(New Object() {m.XiangMuMingCheng, m.Remark})
            ns.Tag = m.ProjectId
            ' A ShangJiBianHao of 0 makes a root. A nonzero value not yet in dic also makes a root
            ' for now, and the second pass below moves that node.
            If m.ShangJiBianHao <> 0 Then
                Dim cg As Node = Nothing
                If dic.TryGetValue(CInt(m.ShangJiBianHao), cg) Then
                    cg.Nodes.Add(ns)
                Else
                    TreeListView1.Nodes.Add(ns)
                End If
            Else
                TreeListView1.Nodes.Add(ns)
            End If
            dic.Add(CInt(m.ProjectId), ns)
        Next
        ' This second pass moves roots whose ShangJiBianHao record appeared later in the list.
        ' Example: rows A(ProjectId 5, ShangJiBianHao 0), B(7, 9), C(9, 5). The first pass makes A
        ' and B roots and puts C under A; here B finds 9 in dic and moves beneath C. The loop runs
        ' over a ToList copy because it removes from TreeListView1.Nodes.
        For Each p As Node In TreeListView1.Nodes.Cast(Of Node).ToList
            Dim tagId As Integer = CInt(p.Tag)
            Dim firstm = ll.FirstOrDefault(Function(s) s.ProjectId = tagId)
            If firstm IsNot Nothing AndAlso firstm.ShangJiBianHao <> 0 Then
                Dim n As Node = Nothing
                dic.TryGetValue(CInt(firstm.ShangJiBianHao), n)
                If n IsNot Nothing Then
                    TreeListView1.Nodes.Remove(p)
                    n.Nodes.Add(p)
                End If
            End If
        Next
        TreeListView1.EndUpdate()
    End Sub

    ''' <summary>
    ''' 添加
    ''' </summary>
    Private Sub 添加AToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 添加AToolStripMenuItem.Click, ToolStripButton1.Click
        ' The new record takes the focused node's ProjectId as its ShangJiBianHao, so it is
        ' created under the focused entry. With no focus, that field keeps its default.
        Dim m As New ProjectRecord
        If TreeListView1.FocusedNode IsNot Nothing Then
            Dim oldnode As Node = DirectCast(TreeListView1.FocusedNode, Node)
            m.ShangJiBianHao = CInt(oldnode.Tag.ToString())
        End If
        Dim mg As New ProjectEditForm(m, False)
        ' The node is built from m only after OK, so it shows whatever the edit dialog left in m,
        ' including the ProjectId stored as Tag.
        If mg.ShowDialog() = DialogResult.OK Then
            Dim newitem As New Node(New Object() {m.XiangMuMingCheng, m.Remark})
            newitem.Tag = m.ProjectId
            TreeListView1.BeginUpdate()
            ' The node goes under the focused node only when ShangJiBianHao is nonzero; otherwise
            ' it becomes a root.
            If TreeListView1.FocusedNode IsNot Nothing And m.ShangJiBianHao <> 0 Then
                TreeListView1.FocusedNode.Nodes.Add(newitem)
                TreeListView1.FocusedNode.Expand()
            Else
                TreeListView1.Nodes.Add(newitem)
            End If
            TreeListView1.EndUpdate()
            Dim mb As New MsgBoxOK(ResourceStrings.GetString(3462), ResourceStrings.GetString(28716))
            mb.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' 修改
    ''' </summary>
    Private Sub 修改EToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 修改EToolStripMenuItem.Click, ToolStripButton2.Click
        Dim sn As Node = DirectCast(TreeListView1.FocusedNode, Node)
        If sn IsNot Nothing AndAlso sn.Owner IsNot Nothing Then
            Dim r As New ProjectRecord
            ' The record is reloaded from the repository. A ProjectId that is not positive is
            ' treated as not found, and no dialog opens.
            r = ProjectRepository.LoadProjectDetail(CInt(sn.Tag.ToString()))
            If r.ProjectId > 0 Then
                Dim frm As New ProjectItemForm(r, False)
                If frm.ShowDialog() = DialogResult.OK Then
                    TreeListView1.BeginUpdate()
                    ' Only the two visible cells change, and the node keeps its place even if the
                    ' dialog changed other fields.
                    sn.SetData(New Object() {r.XiangMuMingCheng, r.Remark})
                    TreeListView1.EndUpdate()
                    Dim mb As New MsgBoxOK(ResourceStrings.GetString(3462), ResourceStrings.GetString(3756))
                    mb.ShowDialog()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' 删除
    ''' </summary>
    Private Sub 删除DToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 删除DToolStripMenuItem.Click, ToolStripButton3.Click
        Dim sn As Node = DirectCast(TreeListView1.FocusedNode, Node)
        If sn IsNot Nothing AndAlso sn.Owner IsNot Nothing Then
            ' Entries that the repository reports as having children cannot be deleted here; an
            ' error message is shown instead.
            If ProjectRepository.ProjectHasChildren(CInt(sn.Tag.ToString())) Then
                Dim mbb As New MsgBoxErr(ResourceStrings.GetString(1880), ResourceStrings.GetString(28730))
                mbb.ShowDialog()
            Else
                Dim mb As MsgBoxGO = New MsgBoxGO(ResourceStrings.GetString(3424), ResourceStrings.GetString(28758) & sn(0).ToString() & ResourceStrings.GetString(28772))
                If mb.ShowDialog() = DialogResult.OK Then
                    sn.Collapse()
                    ' The neighbour to focus is chosen before the node is removed. GetNextNode is
                    ' tried with 1, then with -1 when the first call returns nothing.
                    Dim nextnode As Node = CType(NodeCollection.GetNextNode(sn, 1), Node)
                    If nextnode Is Nothing Then
                        nextnode = CType(NodeCollection.GetNextNode(sn, -1), Node)
                    End If
                    ' The tree changes only when DeleteProject returns True; otherwise the node
                    ' stays and no message is shown.
                    If ProjectRepository.DeleteProject(CInt(sn.Tag.ToString())) Then
                        TreeListView1.BeginUpdate()
                        sn.Owner.Remove(sn)
                        TreeListView1.FocusedNode = nextnode
                        TreeListView1.EndUpdate()
                        Dim mbok As New MsgBoxOK(ResourceStrings.GetString(3462), ResourceStrings.GetString(28778))
                        mbok.ShowDialog()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' 上移
    ''' </summary>
    Private Sub 上移ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 上移ToolStripMenuItem.Click, ToolStripButton4.Click
        Try
            Dim sn As Node = DirectCast(TreeListView1.FocusedNode, Node)
            If sn IsNot Nothing AndAlso sn.Owner IsNot Nothing Then
                Dim pn As Node = CType(sn.PrevSibling, Node)
                Dim p As Boolean = pn IsNot Nothing
                If p Then
                    TreeListView1.BeginUpdate()
                    Try
                    Dim lm As New ProjectRecord
                    Dim nm As New ProjectRecord
                    ' Both records are loaded before either write, so the second MoveProject still
                    ' uses the original SortOrder. Example: sn at 4 and pn at 3 end with sn at 3
                    ' and pn at 4, which matches the node swap below.
                    lm = ProjectRepository.LoadProjectDetail(CInt(sn.Tag.ToString()))
                    nm = ProjectRepository.LoadProjectDetail(CInt(pn.Tag.ToString()))
                    ProjectRepository.MoveProject(lm.ProjectId, nm.SortOrder)
                    ProjectRepository.MoveProject(nm.ProjectId, lm.SortOrder)
                    ' Reinserting pn after sn in the same owner swaps their display order and
                    ' carries each subtree along.
                    pn.Owner.Remove(pn)
                    sn.Owner.InsertAfter(pn, sn)
                    Finally
                        ' EndUpdate runs even when a repository call throws; the outer Catch then
                        ' shows the message.
                        TreeListView1.EndUpdate()
                    End Try
                End If
            End If
        Catch ex As Exception
            Dim err As New MsgBoxErr(ResourceStrings.GetString(1880), ex.Message)
            err.ShowDialog()
        End Try
    End Sub

    ''' <summary>
    ''' 下移
    ''' </summary>
    Private Sub 下移ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 下移ToolStripMenuItem.Click, ToolStripButton5.Click
        Try
            Dim sn As Node = DirectCast(TreeListView1.FocusedNode, Node)
            If sn IsNot Nothing AndAlso sn.Owner IsNot Nothing Then
                Dim pn As Node = CType(sn.NextSibling, Node)
                Dim p As Boolean = pn IsNot Nothing
                If p Then
                    TreeListView1.BeginUpdate()
                    Try
                    Dim lm As New ProjectRecord
                    Dim nm As New ProjectRecord
                    ' Same SortOrder swap as moving up, but with the next sibling; here sn is
                    ' reinserted after pn.
                    lm = ProjectRepository.LoadProjectDetail(CInt(sn.Tag.ToString()))
                    nm = ProjectRepository.LoadProjectDetail(CInt(pn.Tag.ToString()))
                    ProjectRepository.MoveProject(lm.ProjectId, nm.SortOrder)
                    ProjectRepository.MoveProject(nm.ProjectId, lm.SortOrder)
                    sn.Owner.Remove(sn)
                    pn.Owner.InsertAfter(sn, pn)
                    Finally
                        ' EndUpdate runs even on failure, and the outer Catch reports the error.
                        TreeListView1.EndUpdate()
                    End Try
                End If
            End If
        Catch ex As Exception
            Dim err As New MsgBoxErr(ResourceStrings.GetString(1880), ex.Message)
            err.ShowDialog()
        End Try
    End Sub

    ''' <summary>
    ''' 全部展开
    ''' </summary>
    Private Sub ToolStripButton6_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton6.Click
        ' Expands every level under each root, the same as after a load.
        For Each n As Node In TreeListView1.Nodes
            n.ExpandAll()
        Next
    End Sub

    ''' <summary>
    ''' 全部折叠
    ''' </summary>
    Private Sub ToolStripButton7_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton7.Click
        For Each n As Node In TreeListView1.Nodes
            n.Collapse()
            ' Collapses every descendant as well, so a node expanded later shows its children
            ' closed.
            If n.Nodes.Count > 0 Then
                CollapseNodes(n.Nodes)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Recurses through every level below the given collection.
    ''' </summary>
    Private Sub CollapseNodes(nodes As NodeCollection)
        For Each n As Node In nodes
            n.Collapse()
            If n.Nodes.Count > 0 Then
                CollapseNodes(n.Nodes)
            End If
        Next
    End Sub

    ''' <summary>
    ''' 刷新
    ''' </summary>
    Private Sub ToolStripButton8_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton8.Click
        ' Clears the tree first. When a load is still running no new one starts, and that run's
        ' completion refills the tree.
        TreeListView1.Nodes.Clear()
        If Not BackgroundWorker1.IsBusy Then
            BackgroundWorker1.RunWorkerAsync()
        End If
    End Sub

End Class
End Namespace
