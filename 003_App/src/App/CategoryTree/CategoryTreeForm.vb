' Shows the project records as a two-column tree and lets the user add, edit, delete, reorder,
' expand, collapse and reload them. Loading runs on BackgroundWorker1: the repository table is
' fetched off the UI thread and handed back through Invoke. The completion handler then maps each
' row to a ProjectRecord by reflection, and BSTreeListView1 builds the nodes. Each node's Tag
' holds its record's ID, which the edit, delete and move handlers parse back to reach the
' repository. A record whose ShangJiBianHao equals another record's ID is shown beneath that
' record, and zero places it at the top level.
Imports CyteRo
Imports CommonTools
Imports Localization
Imports Persistence
Imports Projects

Namespace App.CategoryTree
Partial Class CategoryTreeForm
    Private progressForm As ProgressDialogs.ProgressForm
    ''' <summary>
    ''' Written by SetDataTable on the UI thread and read by the completion handler. After a failed
    ''' load it still holds the previous table, but the handler ignores it then because e.Error is
    ''' set.
    ''' </summary>
    Private dt As DataTable = New DataTable
    Sub New()

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

    End Sub

    Private Sub CategoryTreeForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        BackgroundWorker1.RunWorkerAsync()
    End Sub

    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' LoadTable runs here on the worker thread, and only the assignment is marshalled through
        ' Invoke, so dt is written on the UI thread. An exception from LoadTable reaches the
        ' completion handler as e.Error.
        Invoke(New EventHandler(AddressOf SetDataTable), New Object() {ProjectRepository.LoadTable("")})

    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Dim reload As Boolean
        Dim prm As List(Of ProjectRecord)
        ' The tree is rebuilt only when the load succeeded and returned rows. An empty table
        ' leaves the current nodes in place, so after the refresh button has cleared them the tree
        ' stays empty.
        reload = e.Error Is Nothing AndAlso dt.Rows.Count > 0
        If reload Then
            prm = New List(Of ProjectRecord)
            For j As Integer = 0 To dt.Rows.Count - 1
                Dim y = New ProjectRecord
                ' A conversion failure stops filling this record at that column, and the record is
                ' left out.
                Try
                    For i As Integer = 0 To dt.Columns.Count - 1
                        Dim fi As String = dt.Columns(i).ColumnName
                        ' y.Rows is a list of Hashtables, one per mapped field, and every entry is
                        ' checked against the current column.
                        Dim rmk() As Hashtable = y.Rows.ToArray
                        Dim bl As Boolean = False
                        Dim t As Type = GetType(ProjectRecord)
                        Dim controname As String

                        Dim k As Integer = 0
                        Do While k <= rmk.Length - 1
                            Dim ro = rmk(k)
                            ' An entry matches when either of its two name values equals the
                            ' column name. The second of those values is the property name set on
                            ' y, so one column can feed several properties.
                            bl = ro(ResourceStrings.qjg(3310)).ToString = fi Or ro(ResourceStrings.qjg(3318)).ToString = fi
                            If bl Then
                                controname = ro(ResourceStrings.qjg(3326)).ToString
                                ' The value under the third key picks the conversion: CInt, CDec,
                                ' a date that is parsed, reformatted with a resource pattern and
                                ' parsed again, or the plain string otherwise. For dates, only
                                ' what that pattern prints survives.
                                If controname = ResourceStrings.qjg(3334) Then
                                    t.GetProperty(ro(ResourceStrings.qjg(3318)).ToString).SetValue(y, CInt(dt.Rows(j).Item(fi).ToString), Nothing)
                                ElseIf controname = ResourceStrings.qjg(3342) Then
                                    t.GetProperty(ro(ResourceStrings.qjg(3318)).ToString).SetValue(y, CDec(dt.Rows(j).Item(fi).ToString), Nothing)
                                ElseIf controname = ResourceStrings.qjg(3350) Then
                                    t.GetProperty(ro(ResourceStrings.qjg(3318)).ToString).SetValue(y, Convert.ToDateTime(Format(Convert.ToDateTime(dt.Rows(j).Item(fi).ToString), ResourceStrings.qjg(1838))), Nothing)
                                Else
                                    t.GetProperty(ro(ResourceStrings.qjg(3318)).ToString).SetValue(y, dt.Rows(j).Item(fi).ToString, Nothing)
                                End If
                            End If
                            k += 1
                        Loop
                    Next
                    prm.Add(y)
                Catch ex As Exception

                End Try
            Next
            BSTreeListView1(prm)

        End If

        ' This runs after a failed load as well, so the nodes already in the tree are expanded
        ' again.
        For Each n As Node In TreeListView1.Nodes
            n.ExpandAll()
        Next

        If progressForm IsNot Nothing Then
            If Not progressForm.IsDisposed Then
                progressForm.ForceClose()
            End If
        End If

        ' When the load failed, the error is shown after the progress form is closed, and the tree
        ' keeps its previous nodes.
        If e.Error IsNot Nothing Then
            Dim err = New MsgBoxErr(ResourceStrings.qjg(1880), e.Error.Message)
            err.ShowDialog()
        End If

    End Sub

    ''' <summary>
    ''' The parameters match EventHandler so that Invoke can call it through that delegate, and the
    ''' table arrives as the sender argument.
    ''' </summary>
    Private Sub SetDataTable(dt As DataTable, e As EventArgs)
        Me.dt = dt
    End Sub

    Private Sub BSTreeListView1(prm As List(Of ProjectRecord))
        TreeListView1.BeginUpdate()
        ' Maps each record ID to its node so later records can find their parent. A duplicate ID
        ' makes Add throw.
        Dim hash = New Dictionary(Of Integer, Node)
        For Each Y As ProjectRecord In prm

            Dim n = New Node(New Object() {Y.XiangMuMingCheng, Y.Remark})
            n.Tag = Y.ID
            ' A record whose parent was added earlier goes under that parent. One whose parent
            ' comes later in the list, or is missing, is placed at the top level for now.
            If Y.ShangJiBianHao <> 0 Then
                Dim pn As Node = Nothing
                If hash.TryGetValue(CInt(Y.ShangJiBianHao), pn) Then
                    pn.Nodes.Add(n)
                Else
                    TreeListView1.Nodes.Add(n)

                End If
            Else
                TreeListView1.Nodes.Add(n)

            End If
            hash.Add(CInt(Y.ID), n)
        Next

        ' Second pass over top-level nodes that were placed too early. For the records [ID 5 with
        ' ShangJiBianHao 7, ID 7 with 0], node 5 lands at the top level first and is moved under
        ' node 7 here. ToList takes a snapshot because the loop removes from the collection it
        ' walks, and only top-level nodes are revisited.
        For Each n In TreeListView1.Nodes.Cast(Of Node).ToList
            Dim id As Integer = CInt(n.Tag)
            Dim y As ProjectRecord = prm.FirstOrDefault(Function(i) i.ID = id)
            If y IsNot Nothing AndAlso y.ShangJiBianHao <> 0 Then
                Dim pn As Node = Nothing
                hash.TryGetValue(CInt(y.ShangJiBianHao), pn)
                If pn IsNot Nothing Then

                    TreeListView1.Nodes.Remove(n)
                    pn.Nodes.Add(n)
                End If
            End If

        Next
        TreeListView1.EndUpdate()
    End Sub

    Private Sub 添加AToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 添加AToolStripMenuItem.Click, ToolStripButton1.Click
        Dim y As New ProjectRecord
        If TreeListView1.FocusedNode IsNot Nothing Then
            Dim n As Node = TreeListView1.FocusedNode
            ' The new record takes the focused node's ID as its ShangJiBianHao, so it becomes a
            ' child of that node. With nothing focused, it keeps the ProjectRecord default.
            y.ShangJiBianHao = CInt(n.Tag.ToString)
        End If

        Dim frm = New ProjectEditor.ProjectEditForm(y, False)
        If frm.ShowDialog() = DialogResult.OK Then
            ' y is read after the dialog returns OK, so the editor is expected to fill it in
            ' place, including the ID used for the Tag.
            Dim n2 = New Node(New Object() {y.XiangMuMingCheng, y.Remark})
            n2.Tag = y.ID
            TreeListView1.BeginUpdate()
            ' A focused node whose Tag is 0 gives ShangJiBianHao 0, so in that case the new node
            ' goes to the top level instead.
            If TreeListView1.FocusedNode IsNot Nothing And y.ShangJiBianHao <> 0 Then
                TreeListView1.FocusedNode.Nodes.Add(n2)
                TreeListView1.FocusedNode.Expand()
            Else
                TreeListView1.Nodes.Add(n2)

            End If
            TreeListView1.EndUpdate()

            Dim msg = New MsgBoxOK(ResourceStrings.qjg(3462), ResourceStrings.qjg(28716))
            msg.ShowDialog()

        End If

    End Sub

    Private Sub 修改EToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 修改EToolStripMenuItem.Click, ToolStripButton2.Click
        Dim n As Node = TreeListView1.FocusedNode
        If n IsNot Nothing AndAlso n.Owner IsNot Nothing Then
            Dim y As New ProjectRecord
            ' The record is reloaded from the repository by the Tag ID rather than rebuilt from
            ' the node's columns. The editor opens only when the ID found is positive.
            y = ProjectRepository.LoadEntityById(CInt(n.Tag.ToString))

            If y.ID > 0 Then
                Dim frm = New ProjectUi.ProjectEditForm(y, False)
                If frm.ShowDialog() = DialogResult.OK Then

                    TreeListView1.BeginUpdate()
                    ' Only the two displayed columns are refreshed, and the node keeps its
                    ' position.
                    n.SetData(New Object() {y.XiangMuMingCheng, y.Remark})
                    TreeListView1.EndUpdate()

                    Dim msg = New MsgBoxOK(ResourceStrings.qjg(3462), ResourceStrings.qjg(3756))
                    msg.ShowDialog()

                End If
            End If


        End If
    End Sub

    Private Sub 删除DToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 删除DToolStripMenuItem.Click, ToolStripButton3.Click
        Dim n As Node = TreeListView1.FocusedNode


        If n Is Nothing OrElse n.Owner Is Nothing Then Exit Sub

        ' Deletion is refused when HasRecordsById reports records for this ID, before the user is
        ' asked to confirm.
        If ProjectRepository.HasRecordsById(CInt(n.Tag.ToString)) Then
            Dim err = New MsgBoxErr(ResourceStrings.qjg(1880), ResourceStrings.qjg(28730))
            err.ShowDialog()
            Exit Sub
        End If

        ' The prompt places the node's first column between two resource strings.
        Dim ask = New MsgBoxGO(ResourceStrings.qjg(3424), ResourceStrings.qjg(28758) & n(0).ToString & ResourceStrings.qjg(28772))
        If ask.ShowDialog() = DialogResult.OK Then
            n.Collapse()
            ' The node to focus afterwards is chosen before removal: the next node, or the
            ' previous one when none follows.
            Dim nextNode As Node = NodeCollection.GetNextNode(n, 1)
            If nextNode Is Nothing Then
                nextNode = NodeCollection.GetNextNode(n, -1)
            End If
            ' The node leaves the tree only when DeleteById returns True; otherwise the tree is
            ' unchanged.
            If ProjectRepository.DeleteById(CInt(n.Tag.ToString)) Then
                TreeListView1.BeginUpdate()
                n.Owner.Remove(n)
                TreeListView1.FocusedNode = nextNode
                TreeListView1.EndUpdate()

                Dim msg = New MsgBoxOK(ResourceStrings.qjg(3462), ResourceStrings.qjg(28778))
                msg.ShowDialog()
            End If
        End If

    End Sub

    Private Sub 上移ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 上移ToolStripMenuItem.Click, ToolStripButton4.Click
        Try
            Dim n As Node = TreeListView1.FocusedNode

            If n IsNot Nothing AndAlso n.Owner IsNot Nothing Then
                Dim n2 As Node = n.PrevSibling

                If n2 IsNot Nothing Then
                    TreeListView1.BeginUpdate()
                    Try
                    Dim y As New ProjectRecord
                    Dim y2 As New ProjectRecord
                    y = ProjectRepository.LoadEntityById(CInt(n.Tag.ToString))
                    y2 = ProjectRepository.LoadEntityById(CInt(n2.Tag.ToString))
                    ' The two records swap SortOrder values in the repository, and then the nodes
                    ' swap places by removing n2 and reinserting it after n. The repository calls
                    ' come before the node move, so an exception raised by them leaves the tree as
                    ' it was and is shown by the outer Catch. EndUpdate runs either way.
                    ProjectRepository.UpdateParentAndSortOrder(y.ID, y2.SortOrder)
                    ProjectRepository.UpdateParentAndSortOrder(y2.ID, y.SortOrder)
                    n2.Owner.Remove(n2)
                    n.Owner.InsertAfter(n2, n)
                    Finally
                        TreeListView1.EndUpdate()
                    End Try
                End If
            End If
        Catch ex As Exception
            Dim err = New MsgBoxErr(ResourceStrings.qjg(1880), ex.Message)
            err.ShowDialog()
        End Try
    End Sub

    Private Sub 下移ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 下移ToolStripMenuItem.Click, ToolStripButton5.Click
        Try
            Dim n As Node = TreeListView1.FocusedNode

            If n IsNot Nothing AndAlso n.Owner IsNot Nothing Then
                Dim n2 As Node = n.NextSibling

                If n2 IsNot Nothing Then
                    TreeListView1.BeginUpdate()
                    Try
                    Dim y As New ProjectRecord
                    Dim y2 As New ProjectRecord
                    y = ProjectRepository.LoadEntityById(CInt(n.Tag.ToString))
                    y2 = ProjectRepository.LoadEntityById(CInt(n2.Tag.ToString))
                    ' This mirrors the move up: after the SortOrder swap, n is removed and
                    ' reinserted after its next sibling n2.
                    ProjectRepository.UpdateParentAndSortOrder(y.ID, y2.SortOrder)
                    ProjectRepository.UpdateParentAndSortOrder(y2.ID, y.SortOrder)
                    n.Owner.Remove(n)
                    n2.Owner.InsertAfter(n, n2)
                    Finally
                        TreeListView1.EndUpdate()
                    End Try
                End If
            End If
        Catch ex As Exception
            Dim err = New MsgBoxErr(ResourceStrings.qjg(1880), ex.Message)
            err.ShowDialog()
        End Try
    End Sub

    Private Sub ToolStripButton6_Click(sender As Object, e As EventArgs) Handles ToolStripButton6.Click
        ' Expands every top-level node together with all of its descendants.
        For Each n As Node In TreeListView1.Nodes
            n.ExpandAll()
        Next
    End Sub

    Private Sub ToolStripButton7_Click(sender As Object, e As EventArgs) Handles ToolStripButton7.Click
        ' Collapse is applied at each level in turn, and CollapseNodes walks the descendants depth
        ' first.
        For Each n As Node In TreeListView1.Nodes
            n.Collapse()
            If n.Nodes.Count > 0 Then
                CollapseNodes(n.Nodes)
            End If
        Next
    End Sub

    Private Sub CollapseNodes(nodes As NodeCollection)
        For Each n As Node In nodes
            n.Collapse()
            If n.Nodes.Count > 0 Then
                CollapseNodes(n.Nodes)
            End If
        Next
    End Sub

    Private Sub ToolStripButton8_Click(sender As Object, e As EventArgs) Handles ToolStripButton8.Click
        ' The nodes are cleared before reloading. If the worker is still busy, no new load starts,
        ' and the completion of the running load refills the tree.
        TreeListView1.Nodes.Clear()
        If Not BackgroundWorker1.IsBusy Then
            BackgroundWorker1.RunWorkerAsync()
        End If
    End Sub

End Class
End Namespace
