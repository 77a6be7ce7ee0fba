' Sets up a settings form that shows a tree of project records and a running total. On load it
' fills three date pickers with the start and end of today, sets three check boxes from INI
' values, and starts two background workers. LoadWorker reads the project table and the amount
' total off the UI thread. When it completes, each row is turned into a ProjectRecord by
' reflection, the records are built into a parent/child tree, and the progress form is closed.
' Typing a search term and pressing Enter or the find button both lead to SelectNode on the tree.
Imports Newtonsoft.Json
Imports System.ComponentModel
Namespace PaymentRecords
Partial Friend Class BsSettingsForm
    Inherits System.Windows.Forms.Form

    Private Sub OnFormLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim currentDay As DateTime = Today
        ' DateTimePicker1 and DateTimePicker2 get 00:00:00 of the current day, and DateTimePicker3
        ' gets 23:59:59, so the default range covers the whole day.
        Dim startTime As DateTime = New DateTime(currentDay.Year, currentDay.Month, currentDay.Day, 0, 0, 0)
        Dim endTime As DateTime = New DateTime(currentDay.Year, currentDay.Month, currentDay.Day, 23, 59, 59)
        DateTimePicker1.Value = startTime
        DateTimePicker2.Value = startTime
        DateTimePicker3.Value = endTime
        ' A box is checked only when the stored INI value equals the same resource string used for
        ' all three boxes; a missing or different value leaves it unchecked.
        BsCheckBox1.Checked = CBool(IIf(CyteRo.BSini.GetINI(Localization.ResourceStrings.GetString(3222), Localization.ResourceStrings.GetString(14754)) = Localization.ResourceStrings.GetString(3260), True, False))
        BsCheckBox2.Checked = CBool(IIf(CyteRo.BSini.GetINI(Localization.ResourceStrings.GetString(3222), Localization.ResourceStrings.GetString(14776)) = Localization.ResourceStrings.GetString(3260), True, False))
        BsCheckBox5.Checked = CBool(IIf(CyteRo.BSini.GetINI(Localization.ResourceStrings.GetString(3222), Localization.ResourceStrings.GetString(14798)) = Localization.ResourceStrings.GetString(3260), True, False))
        LoadWorker.RunWorkerAsync()
        BackgroundWorker1.RunWorkerAsync()
    End Sub

    Private Sub LoadTotal(sender As Object, e As DoWorkEventArgs) Handles LoadWorker.DoWork
        ' LoadTable runs on the worker thread because the argument array is built before Invoke.
        ' Only the assignment to _gridTable is marshalled to the UI thread, with the table passed
        ' as the EventHandler's sender.
        Me.Invoke(New EventHandler(AddressOf OnDataTableLoaded), New Object() {Persistence.ProjectRepository.LoadTable("")})
        ' _totalAmount is written here and read in OnLoadCompleted, which runs only after this
        ' DoWork handler returns.
        _totalAmount = ExpenseTracker.ExpenseDataAccess.SumAmountByName(Localization.ResourceStrings.GetString(4286))
    End Sub

    Private Sub OnLoadCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles LoadWorker.RunWorkerCompleted
        If _gridTable.Rows.Count > 0 Then
            Dim records As New List(Of Projects.ProjectRecord)
            For i As Integer = 0 To CInt(_gridTable.Rows.Count) - 1
                Dim record As New Projects.ProjectRecord
                ' If a conversion throws, the record is left out.
                Try
                    For j As Integer = 0 To CInt(_gridTable.Columns.Count) - 1
                        Dim columnName As String = _gridTable.Columns(j).ColumnName
                        ' A metadata entry applies when either of its two name keys matches the
                        ' column. The property to set is always named by the second key.
                        For Each field As Hashtable In ProjectData.ProjectRecord.ToHashtableArray(record.Rows)
                            If field(Localization.ResourceStrings.GetString(3310)).ToString() = columnName Or field(Localization.ResourceStrings.GetString(3318)).ToString() = columnName Then
                                Dim recordType As Type = GetType(Projects.ProjectRecord)
                                Dim typeName As String = field(Localization.ResourceStrings.GetString(3326)).ToString()
                                ' The entry's type tag picks the conversion: integer, decimal,
                                ' date (parsed, reformatted and parsed again), or the raw string
                                ' for any other tag.
                                If typeName = Localization.ResourceStrings.GetString(3334) Then
                                    recordType.GetProperty(field(Localization.ResourceStrings.GetString(3318)).ToString()).SetValue(record, CInt(_gridTable.Rows(i)(columnName).ToString()), Nothing)
                                ElseIf typeName = Localization.ResourceStrings.GetString(3342) Then
                                    recordType.GetProperty(field(Localization.ResourceStrings.GetString(3318)).ToString()).SetValue(record, CDec(_gridTable.Rows(i)(columnName).ToString()), Nothing)
                                ElseIf typeName = Localization.ResourceStrings.GetString(3350) Then
                                    recordType.GetProperty(field(Localization.ResourceStrings.GetString(3318)).ToString()).SetValue(record, CDate(Format(CDate(_gridTable.Rows(i)(columnName).ToString()), Localization.ResourceStrings.GetString(1838))), Nothing)
                                Else
                                    recordType.GetProperty(field(Localization.ResourceStrings.GetString(3318)).ToString()).SetValue(record, _gridTable.Rows(i)(columnName).ToString(), Nothing)
                                End If
                            End If
                        Next
                    Next
                Catch ex As Exception
                    Continue For
                End Try
                records.Add(record)
            Next
            BuildTree(records)
        End If
        ' Expansion, the total and closing the progress form happen even when the table has no
        ' rows.
        For Each node As TreeNode In TreeView1.Nodes
            node.ExpandAll()
        Next
        BsTextBox2.Text = _totalAmount.ToString()
        If _progressForm IsNot Nothing Then
            If Not _progressForm.IsDisposed Then
                _progressForm.ForceClose()
            End If
        End If
    End Sub

    Private Sub OnDataTableLoaded(table As DataTable, e As EventArgs)
        _gridTable = table
    End Sub

    Private Sub BuildTree(records As List(Of Projects.ProjectRecord))
        For Each record As Projects.ProjectRecord In records
            ' The node carries the record ID in Tag so that the second pass in BuildTree can find
            ' the record again.
            Dim node As New TreeNode(record.XiangMuMingCheng)
            node.Tag = record.ID
            If record.ShangJiBianHao <> 0 Then
                Dim parentNode As TreeNode = Nothing
                ' A parent can be found only if its record came earlier in the list. Otherwise the
                ' child is placed at the root for now.
                If _nodeIndex.TryGetValue(CInt(record.ShangJiBianHao), parentNode) Then
                    parentNode.Nodes.Add(node)
                Else
                    TreeView1.Nodes.Add(node)
                End If
            Else
                TreeView1.Nodes.Add(node)
            End If
            _nodeIndex.Add(CInt(record.ID), node)
        Next
        ' The second pass works on a copied list of root nodes, because nodes are removed from
        ' TreeView1.Nodes inside the loop. For example, if record 5 has parent 9 but comes before
        ' record 9, the first pass puts 5 at the root and this pass moves it under 9. A parent ID
        ' with no matching record leaves the node at the root.
        For Each node As TreeNode In TreeView1.Nodes.Cast(Of TreeNode)().ToList()
            Dim targetId As Integer = CInt(node.Tag)
            Dim record As Projects.ProjectRecord = records.FirstOrDefault(Function(p) p.ID = targetId)
            If record IsNot Nothing AndAlso record.ShangJiBianHao <> 0 Then
                Dim parentNode As TreeNode = Nothing
                _nodeIndex.TryGetValue(CInt(record.ShangJiBianHao), parentNode)
                If parentNode IsNot Nothing Then
                    TreeView1.Nodes.Remove(node)
                    parentNode.Nodes.Add(node)
                End If
            End If
        Next
    End Sub

    Private Sub TreeViewMouseDown(sender As Object, e As MouseEventArgs) Handles TreeView1.MouseDown
        ' The hit test runs on any mouse button, so a right-click also moves the selection to the
        ' node under the cursor.
        Dim hitInfo As TreeViewHitTestInfo = TreeView1.HitTest(e.X, e.Y)
        If hitInfo.Node IsNot Nothing Then
            TreeView1.SelectedNode = hitInfo.Node
        End If
    End Sub

    Private Sub OnFindClick(sender As Object, e As EventArgs) Handles BsButton2.Click
        ' The search text is trimmed before it is passed to SelectNode. OnFindEnter makes the same
        ' call.
        SelectNode(TreeView1, Trim(BsTextBox3.Text))
    End Sub

    Private Sub OnFindEnter(sender As Object, e As KeyPressEventArgs) Handles BsTextBox3.BSDownEnter
        SelectNode(TreeView1, Trim(BsTextBox3.Text))
    End Sub
End Class
End Namespace
