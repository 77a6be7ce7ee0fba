' Shows a tree of project records and lets the user add, edit, delete and reorder them. On load
' and on refresh, a background worker fetches the item table and hands it to the UI thread through
' FillData, which stores it in ds. The completion handler then maps each row onto a ProjectRecord
' by reflection, and LoadRows builds the tree from each record's ShangJiBianHao link. Each node's
' Tag holds its RecordId, which the toolbar and menu handlers use to reload, delete or reorder the
' database rows before they change the tree. Reordering swaps SortOrder values between sibling
' records and undoes the first write if the second fails.
Imports App.Data2
Imports CyteRo
Imports CommonTools
Imports Localization
Imports ProgressDialogs
Imports ProjectExport

Namespace ItemManagement
    Partial Class ItemManagerForm
        ''' <summary>
        ''' Closed at the end of every load when it is set and not yet disposed.
        ''' </summary>
        Dim progressDialog As ProgressForm
        ''' <summary>
        ''' Latest item table. FillData writes it on the UI thread during DoWork, and
        ''' DataLoadCompleted reads it. It keeps its old rows until a new table replaces it.
        ''' </summary>
        Dim ds As New DataTable

        Sub New()

            ' 此调用是必需的。
            InitializeComponent()

            ' 在 InitializeComponent() 调用之后添加任何初始化。
        End Sub


        ''' <summary>
        ''' Starts the first load as soon as the form loads; the tree fills in when the worker
        ''' completes.
        ''' </summary>
        Private Sub ItemManagerForm_Load(sender As Object, e As System.EventArgs) Handles Me.Load
            BackgroundWorker1.RunWorkerAsync()
        End Sub

        Sub LoadData(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
            ' The query runs on the worker thread, but Invoke runs FillData on the UI thread and
            ' waits for it to return, so ds is set before RunWorkerCompleted fires. The table
            ' travels in the argument array and arrives as FillData's first parameter.
            Me.Invoke(New EventHandler(AddressOf FillData), New Object() {SqliteDataAccess.GetItemTable("")})
        End Sub

        Private Sub DataLoadCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
            ' Rows are mapped only when the load succeeded and returned at least one row.
            ' Expanding the tree, closing the dialog and reporting the error below run in every
            ' case.
            If e.Error Is Nothing AndAlso ds.Rows.Count > 0 Then
                Dim items As New List(Of ProjectRecord)
                For i As Integer = 0 To ds.Rows.Count - 1
                    Dim item As New ProjectRecord
                    ' If a conversion throws, the row is left out.
                    Try
                        For j As Integer = 0 To ds.Columns.Count - 1
                            Dim columnName As String = ds.Columns(j).ColumnName
                            ' Each Hashtable in item.Rows describes one property. A column matches
                            ' if it equals either of the two name entries, and its value goes into
                            ' the property named by the second entry.
                            For Each map As Hashtable In item.Rows.ToArray()
                                If map(ResourceStrings.qjg(3310)).ToString() = columnName Or map(ResourceStrings.qjg(3318)).ToString() = columnName Then
                                    Dim recordType As Type = GetType(ProjectRecord)
                                    ' The third entry picks the conversion: integer, decimal,
                                    ' date, or a plain string for anything else.
                                    Dim typeName As String = map(ResourceStrings.qjg(3326)).ToString()
                                    If typeName = ResourceStrings.qjg(3334) Then
                                        recordType.GetProperty(map(ResourceStrings.qjg(3318)).ToString()).SetValue(item, CInt(ds.Rows(i)(columnName).ToString()), Nothing)
                                    ElseIf typeName = ResourceStrings.qjg(3342) Then
                                        recordType.GetProperty(map(ResourceStrings.qjg(3318)).ToString()).SetValue(item, CDec(ds.Rows(i)(columnName).ToString()), Nothing)
                                    ElseIf typeName = ResourceStrings.qjg(3350) Then
                                        ' The date is parsed, formatted with a fixed pattern and
                                        ' parsed again, so the stored value keeps only what that
                                        ' pattern keeps.
                                        recordType.GetProperty(map(ResourceStrings.qjg(3318)).ToString()).SetValue(item, Convert.ToDateTime(Format(Convert.ToDateTime(ds.Rows(i)(columnName).ToString()), ResourceStrings.qjg(1838))), Nothing)
                                    Else
                                        recordType.GetProperty(map(ResourceStrings.qjg(3318)).ToString()).SetValue(item, ds.Rows(i)(columnName).ToString(), Nothing)
                                    End If
                                End If
                            Next
                        Next
                        ' Reached only if every matching column converted. A row with no matching
                        ' columns is still added, with default property values.
                        items.Add(item)
                    Catch ex As Exception
                    End Try
                Next
                ' Records reach LoadRows in table row order, which decides the first-pass parent
                ' lookup there.
                LoadRows(items)
            End If
            ' Expands every level after each load, including a load that failed or found no rows.
            For Each node As Node In TreeListView1.Nodes
                node.ExpandAll()
            Next
            If progressDialog IsNot Nothing AndAlso Not progressDialog.IsDisposed Then
                progressDialog.ForceClose()
            End If
            If e.Error IsNot Nothing Then
                Dim err As New MsgBoxErr(ResourceStrings.qjg(1880), e.Error.Message)
                err.ShowDialog()
            End If
        End Sub

        ''' <summary>
        ''' Runs on the UI thread through Invoke from LoadData.
        ''' </summary>
        Sub FillData(ds As DataTable, e As EventArgs)
            Me.ds = ds
        End Sub

        ''' <summary>
        ''' Builds the tree in two passes. The first pass attaches a node to its parent only if the
        ''' parent's record came earlier in the list; otherwise the node goes to the top level.
        ''' Records whose ShangJiBianHao is 0 are roots.
        ''' </summary>
        Sub LoadRows(nodes As List(Of ProjectRecord))
            TreeListView1.BeginUpdate()
            Dim nodeMap As New Dictionary(Of Integer, Node)
            For Each node In nodes
                Dim v As New Node(New Object() {node.XiangMuMingCheng, node.Remark})
                v.Tag = node.RecordId
                If node.ShangJiBianHao <> 0 Then
                    Dim parent As Node = Nothing
                    If nodeMap.TryGetValue(CInt(node.ShangJiBianHao), parent) Then
                        parent.Nodes.Add(v)
                    Else
                        TreeListView1.Nodes.Add(v)
                    End If
                Else
                    TreeListView1.Nodes.Add(v)
                End If
                ' Dictionary.Add throws if two records share a RecordId.
                nodeMap.Add(CInt(node.RecordId), v)
            Next
            ' The second pass moves top-level nodes under parents that came later. Example: record
            ' 5 has ShangJiBianHao 7 and comes before record 7, which has ShangJiBianHao 0. The
            ' first pass leaves both at the top, and this pass moves 5 under 7. The ToList copy
            ' lets the loop remove nodes from the collection it walks.
            For Each child As Node In TreeListView1.Nodes.Cast(Of Node)().ToList()
                Dim id As Integer = CInt(child.Tag)
                Dim record As ProjectRecord = nodes.FirstOrDefault(Function(x) x.RecordId = id)
                If record IsNot Nothing AndAlso record.ShangJiBianHao <> 0 Then
                    ' A parent id that is not in nodeMap leaves the node at the top level.
                    Dim parent As Node = Nothing
                    nodeMap.TryGetValue(CInt(record.ShangJiBianHao), parent)
                    If parent IsNot Nothing Then
                        TreeListView1.Nodes.Remove(child)
                        parent.Nodes.Add(child)
                    End If
                End If
            Next
            TreeListView1.EndUpdate()
        End Sub

        Private Sub AddNewItemClick(sender As Object, e As EventArgs) Handles ToolStripButton1.Click, 添加AToolStripMenuItem.Click
            Dim item As New ProjectRecord
            ' The new record becomes a child of the focused node by taking that node's Tag as its
            ' ShangJiBianHao. With no focus it stays at 0, a root.
            Dim flag = TreeListView1.FocusedNode IsNot Nothing
            If flag Then
                Dim tmp As Node = TreeListView1.FocusedNode
                item.ShangJiBianHao = CInt(tmp.Tag.ToString())
            End If
            Dim frm As New ProjectManagement.ProjectEditForm(item, False)
            If frm.ShowDialog() = DialogResult.OK Then
                ' The node is built from item after the dialog closes, so it shows the values the
                ' dialog left in the record, and its Tag is the record's RecordId.
                Dim v As New Node(New Object() {item.XiangMuMingCheng, item.Remark})
                v.Tag = item.RecordId
                TreeListView1.BeginUpdate()
                ' A child goes under the focused node, which is expanded so the child shows;
                ' otherwise the node goes to the top level.
                If TreeListView1.FocusedNode IsNot Nothing And item.ShangJiBianHao <> 0 Then
                    TreeListView1.FocusedNode.Nodes.Add(v)
                    TreeListView1.FocusedNode.Expand()
                Else
                    TreeListView1.Nodes.Add(v)
                End If
                TreeListView1.EndUpdate()
                Dim msg As New MsgBoxOK(ResourceStrings.qjg(3462), ResourceStrings.qjg(28716))
                msg.ShowDialog()
            End If
        End Sub

        Private Sub EditItemClick(sender As Object, e As EventArgs) Handles ToolStripButton2.Click, 修改EToolStripMenuItem.Click
            Dim tmp As Node = TreeListView1.FocusedNode
            If tmp IsNot Nothing AndAlso tmp.Owner IsNot Nothing Then
                Dim item As New ProjectRecord
                ' The record is reloaded from the database by the node's Tag rather than taken
                ' from the tree. A RecordId of 0 or less is treated as not found, and no dialog
                ' opens.
                item = SqliteDataAccess.CreateProjectFromMap(CInt(tmp.Tag.ToString()))
                If item.RecordId > 0 Then
                    Dim frm As New ProjectEditing.ProjectEditForm(item, False)
                    If frm.ShowDialog() = DialogResult.OK Then
                        TreeListView1.BeginUpdate()
                        ' Only the two displayed columns are refreshed; the node stays where it is
                        ' in the tree.
                        tmp.SetData(New Object() {item.XiangMuMingCheng, item.Remark})
                        TreeListView1.EndUpdate()
                        Dim msg As New MsgBoxOK(ResourceStrings.qjg(3462), ResourceStrings.qjg(3756))
                        msg.ShowDialog()
                    End If
                End If
            End If
        End Sub

        Private Sub DeleteItemClick(sender As Object, e As EventArgs) Handles ToolStripButton3.Click, 删除DToolStripMenuItem.Click
            Dim tmp As Node = TreeListView1.FocusedNode
            If tmp IsNot Nothing AndAlso tmp.Owner IsNot Nothing Then
                ' Deletion is refused with an error when HasRecord returns True for this id.
                If SqliteDataAccess.HasRecord(CInt(tmp.Tag.ToString())) Then
                    Dim err As New MsgBoxErr(ResourceStrings.qjg(1880), ResourceStrings.qjg(28730))
                    err.ShowDialog()
                    Return
                End If
                ' The confirmation text places the node's first column between two resource
                ' strings.
                Dim ask As New MsgBoxGO(ResourceStrings.qjg(3424), ResourceStrings.qjg(28758) & tmp(0).ToString() & ResourceStrings.qjg(28772))
                If ask.ShowDialog() = DialogResult.OK Then
                    tmp.Collapse()
                    ' The focus target is found before removal: the next node, or the previous one
                    ' if there is no next. It may stay Nothing.
                    Dim nextNode As Node = NodeCollection.GetNextNode(tmp, 1)
                    If nextNode Is Nothing Then
                        nextNode = NodeCollection.GetNextNode(tmp, -1)
                    End If
                    ' The tree is changed only if the database delete reports success.
                    If SqliteDataAccess.DeleteById(CInt(tmp.Tag.ToString())) Then
                        TreeListView1.BeginUpdate()
                        tmp.Owner.Remove(tmp)
                        TreeListView1.FocusedNode = nextNode
                        TreeListView1.EndUpdate()
                        Dim msg As New MsgBoxOK(ResourceStrings.qjg(3462), ResourceStrings.qjg(28778))
                        msg.ShowDialog()
                    End If
                End If
            End If
        End Sub

        Private Sub MoveUpClick(sender As Object, e As EventArgs) Handles ToolStripButton4.Click, 上移ToolStripMenuItem.Click
            Try
                Dim tmp As Node = TreeListView1.FocusedNode
                If tmp IsNot Nothing AndAlso tmp.Owner IsNot Nothing Then
                    Dim prev As Node = tmp.PrevSibling
                    If prev IsNot Nothing Then
                        TreeListView1.BeginUpdate()
                        Try
                        Dim current As New ProjectRecord
                        Dim other As New ProjectRecord
                        current = SqliteDataAccess.CreateProjectFromMap(CInt(tmp.Tag.ToString()))
                        other = SqliteDataAccess.CreateProjectFromMap(CInt(prev.Tag.ToString()))
                        ' UpdateParentLink is called with one record's id and the other record's
                        ' SortOrder, so the two calls swap the values. Example: if tmp has
                        ' SortOrder 4 and prev has 3, tmp gets 3 and prev gets 4.
                        SqliteDataAccess.UpdateParentLink(current.RecordId, other.SortOrder)
                        Try
                            SqliteDataAccess.UpdateParentLink(other.RecordId, current.SortOrder)
                        Catch
                            SqliteDataAccess.UpdateParentLink(current.RecordId, current.SortOrder)
                            Throw
                        End Try
                        ' Moving prev to just after tmp mirrors the swapped order in the tree.
                        prev.Owner.Remove(prev)
                        tmp.Owner.InsertAfter(prev, tmp)
                        Finally
                            ' EndUpdate runs even when a write throws, so the tree is not left in
                            ' update mode.
                            TreeListView1.EndUpdate()
                        End Try
                    End If
                End If
            Catch ex As Exception
                Dim err As New MsgBoxErr(ResourceStrings.qjg(1880), ex.Message)
                err.ShowDialog()
            End Try
        End Sub

        Private Sub MoveDownClick(sender As Object, e As EventArgs) Handles ToolStripButton5.Click, 下移ToolStripMenuItem.Click
            Try
                Dim tmp As Node = TreeListView1.FocusedNode
                If tmp IsNot Nothing AndAlso tmp.Owner IsNot Nothing Then
                    Dim nextNode As Node = tmp.NextSibling
                    If nextNode IsNot Nothing Then
                        TreeListView1.BeginUpdate()
                        Try
                        Dim current As New ProjectRecord
                        Dim other As New ProjectRecord
                        current = SqliteDataAccess.CreateProjectFromMap(CInt(tmp.Tag.ToString()))
                        other = SqliteDataAccess.CreateProjectFromMap(CInt(nextNode.Tag.ToString()))
                        ' Same swap as MoveUpClick but with the next sibling; tmp then moves to
                        ' just after it.
                        SqliteDataAccess.UpdateParentLink(current.RecordId, other.SortOrder)
                        Try
                            SqliteDataAccess.UpdateParentLink(other.RecordId, current.SortOrder)
                        Catch
                            SqliteDataAccess.UpdateParentLink(current.RecordId, current.SortOrder)
                            Throw
                        End Try
                        tmp.Owner.Remove(tmp)
                        nextNode.Owner.InsertAfter(tmp, nextNode)
                        Finally
                            TreeListView1.EndUpdate()
                        End Try
                    End If
                End If
            Catch ex As Exception
                Dim err As New MsgBoxErr(ResourceStrings.qjg(1880), ex.Message)
                err.ShowDialog()
            End Try
        End Sub

        Private Sub ExpandAllClick(sender As Object, e As EventArgs) Handles ToolStripButton6.Click
            For Each node As Node In TreeListView1.Nodes
                node.ExpandAll()
            Next
        End Sub

        ''' <summary>
        ''' Collapses every top-level node and, through CollapseNodes, each node below it.
        ''' </summary>
        Private Sub CollapseAllClick(sender As Object, e As EventArgs) Handles ToolStripButton7.Click
            For Each node As Node In TreeListView1.Nodes
                node.Collapse()
                If node.Nodes.Count > 0 Then
                    CollapseNodes(node.Nodes)
                End If
            Next
        End Sub

        ''' <summary>
        ''' The recursion goes as deep as the tree.
        ''' </summary>
        Private Sub CollapseNodes(nodes As NodeCollection)
            For Each node As Node In nodes
                node.Collapse()
                If node.Nodes.Count > 0 Then
                    CollapseNodes(node.Nodes)
                End If
            Next
        End Sub

        Private Sub RefreshClick(sender As Object, e As EventArgs) Handles ToolStripButton8.Click
            ' The tree is cleared right away. If a load is still running, no new one starts, and
            ' the running load refills the tree when it completes.
            TreeListView1.Nodes.Clear()
            If Not BackgroundWorker1.IsBusy Then
                BackgroundWorker1.RunWorkerAsync()
            End If
        End Sub
    End Class
End Namespace
