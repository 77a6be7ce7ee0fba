' Loads the form's data in the background and shows it as a tree of project records, with a search
' over that tree. On load the date pickers are set to span today, three check boxes are restored
' from INI settings and two background workers are started. The load worker passes the item table
' to the UI thread and sums an amount; its completion handler maps each row onto a ProjectRecord
' by reflection, builds and expands the tree, shows the sum and closes the progress form.
' Mouse-down on the tree selects the node under the cursor, and the find button and Enter key run
' the same search.
Imports App.Data2
Imports ProjectExport
Imports Localization

Namespace App.Billing
Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents BsButton6 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents BsButton5 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents BsButton4 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents BsButton3 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents BsCheckBox4 As CyteRo.BRARORIA.CustomCheckBox.BSCheckBox
    Friend WithEvents BsCheckBox3 As CyteRo.BRARORIA.CustomCheckBox.BSCheckBox
    Friend WithEvents BsTextBox5 As CyteRo.BRARORIA.CustomTextBox.BSTextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker3 As System.Windows.Forms.DateTimePicker
    Friend WithEvents BsCheckBox5 As CyteRo.BRARORIA.CustomCheckBox.BSCheckBox

    Private Sub OnFormLoad(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Dim today As DateTime = DateTime.Now
        Dim dayStart As DateTime = New DateTime(today.Year, today.Month, today.Day, 0, 0, 0)
        ' End of day is 23:59:59, so a range from dayStart to dayEnd covers all of today to the
        ' second.
        Dim dayEnd As DateTime = New DateTime(today.Year, today.Month, today.Day, 23, 59, 59)
        DateTimePicker1.Value = dayStart
        DateTimePicker2.Value = dayStart
        DateTimePicker3.Value = dayEnd
        ' A box is checked only when its INI value equals the qjg(3260) string exactly; any other
        ' value leaves it unchecked.
        BsCheckBox1.Checked = CBool(IIf(CyteRo.BSini.GetINI(ResourceStrings.qjg(3222), ResourceStrings.qjg(3238)) = ResourceStrings.qjg(3260), True, False))
        BsCheckBox2.Checked = CBool(IIf(CyteRo.BSini.GetINI(ResourceStrings.qjg(3222), ResourceStrings.qjg(3266)) = ResourceStrings.qjg(3260), True, False))
        BsCheckBox5.Checked = CBool(IIf(CyteRo.BSini.GetINI(ResourceStrings.qjg(3222), ResourceStrings.qjg(3288)) = ResourceStrings.qjg(3260), True, False))
        ' Both workers run at the same time; the tree is filled only when _loadWorker completes.
        _loadWorker.RunWorkerAsync()
        _recordWorker.RunWorkerAsync()
    End Sub

    Private Sub LoadDataAsync(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles _loadWorker.DoWork
        ' Invoke runs StoreSourceTable on the UI thread and waits for it, so _sourceTable is set
        ' before this worker goes on.
        Me.Invoke(New EventHandler(AddressOf StoreSourceTable), New Object() {SqliteDataAccess.GetItemTable("")})
        ' Read in OnLoadCompleted, which runs only after this handler returns, so the value is
        ' ready there.
        _resultAmount = ExpenseTracker.ExpenseDataAccess.SumAmountByName(ResourceStrings.qjg(2650))
    End Sub

    Private Sub OnLoadCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles _loadWorker.RunWorkerCompleted
        Dim hasRows As Boolean = _sourceTable.Rows.Count > 0
        If hasRows Then
            Dim records As List(Of ProjectRecord) = New List(Of ProjectRecord)()
            Dim lastRow As Integer = _sourceTable.Rows.Count - 1
            For rowIndex As Integer = 0 To lastRow
                Dim record As ProjectRecord = New ProjectRecord()
                ' A failed parse skips the row's remaining columns, and the partly filled record
                ' is not added.
                Try
                    For columnIndex As Integer = 0 To _sourceTable.Columns.Count - 1
                        Dim columnName As String = CStr(_sourceTable.Columns(columnIndex).ColumnName)
                        ' A column matches a field map when either of two map entries equals the
                        ' column name. The property named by the second entry is then set, using
                        ' the parser picked by the map's type entry.
                        Dim fieldMaps As Hashtable() = record.Rows.ToArray()
                        For Each fieldMap As Hashtable In fieldMaps
                            Dim matches As Boolean = fieldMap(ResourceStrings.qjg(3310)).ToString() = columnName Or fieldMap(ResourceStrings.qjg(3318)).ToString() = columnName
                            If matches Then
                                Dim recordType As Type = GetType(ProjectRecord)
                                Dim typeName As String = fieldMap(ResourceStrings.qjg(3326)).ToString()
                                If typeName = ResourceStrings.qjg(3334) Then
                                    ' For example, a cell "abc" makes Integer.Parse throw
                                    ' FormatException, so the catch below drops the whole row.
                                    recordType.GetProperty(fieldMap(ResourceStrings.qjg(3318)).ToString()).SetValue(record, Integer.Parse(_sourceTable.Rows(rowIndex)(columnName).ToString()), Nothing)
                                ElseIf typeName = ResourceStrings.qjg(3342) Then
                                    recordType.GetProperty(fieldMap(ResourceStrings.qjg(3318)).ToString()).SetValue(record, Decimal.Parse(_sourceTable.Rows(rowIndex)(columnName).ToString()), Nothing)
                                ElseIf typeName = ResourceStrings.qjg(3350) Then
                                    ' The value is parsed, formatted with the qjg(1838) pattern
                                    ' and parsed again, so any part of the value the pattern
                                    ' leaves out is dropped.
                                    recordType.GetProperty(fieldMap(ResourceStrings.qjg(3318)).ToString()).SetValue(record, DateTime.Parse(Format(DateTime.Parse(_sourceTable.Rows(rowIndex)(columnName).ToString()), ResourceStrings.qjg(1838))), Nothing)
                                Else
                                    ' Any type tag other than the three above stores the cell's
                                    ' text unchanged.
                                    recordType.GetProperty(fieldMap(ResourceStrings.qjg(3318)).ToString()).SetValue(record, _sourceTable.Rows(rowIndex)(columnName).ToString(), Nothing)
                                End If
                            End If
                        Next
                    Next
                Catch ex As Exception
                    Continue For
                End Try
                records.Add(record)
            Next
            BuildTreeNodes(records)
        End If

        ' Expanding every root expands the whole tree. This also runs when the table had no rows.
        For Each node As TreeNode In TreeView1.Nodes
            node.ExpandAll()
        Next
        BsTextBox2.Text = _resultAmount.ToString()
        If _progressForm IsNot Nothing Then
            ' A disposed selection is skipped because closing it would fail.
            If Not _progressForm.IsDisposed Then
                _progressForm.ForceClose()
            End If
        End If
    End Sub

    Private Sub StoreSourceTable(table As System.Data.DataTable, e As System.EventArgs)
        _sourceTable = table
    End Sub

    ''' <summary>
    ''' Builds the tree in two passes. Pass one adds each record under its parent if that parent's
    ''' node is already in _nodeMap, otherwise at the root. Pass two moves those root nodes under
    ''' parents that were added later.
    ''' </summary>
    Private Sub BuildTreeNodes(records As List(Of ProjectRecord))
        For Each record As ProjectRecord In records
            Dim node As TreeNode = New TreeNode(record.XiangMuMingCheng)
            node.Tag = record.RecordId
            If record.ShangJiBianHao <> 0L Then
                Dim parentNode As TreeNode = Nothing
                If _nodeMap.TryGetValue(CInt(record.ShangJiBianHao), parentNode) Then
                    parentNode.Nodes.Add(node)
                Else
                    TreeView1.Nodes.Add(node)
                End If
            Else
                TreeView1.Nodes.Add(node)
            End If
            ' Each node is registered after it is placed, so only records that come later can find
            ' it as a parent in pass one.
            _nodeMap.Add(CInt(record.RecordId), node)
        Next

        ' Iterates over a copy of the root list, because nodes are removed from TreeView1.Nodes
        ' inside the loop. For example, if record 5 has ShangJiBianHao 8 and comes before record
        ' 8, pass one leaves 5 at the root and this loop moves it under 8's node.
        For Each node As TreeNode In TreeView1.Nodes.Cast(Of TreeNode)().ToList()
            Dim targetId As Integer = CInt(node.Tag)
            Dim match As ProjectRecord = records.FirstOrDefault(Function(item) item.RecordId = targetId)
            If match IsNot Nothing AndAlso match.ShangJiBianHao <> 0L Then
                Dim parentNode As TreeNode = Nothing
                _nodeMap.TryGetValue(CInt(match.ShangJiBianHao), parentNode)
                If parentNode IsNot Nothing Then
                    TreeView1.Nodes.Remove(node)
                    ' The moved node takes its child nodes with it.
                    parentNode.Nodes.Add(node)
                End If
            End If
        Next
    End Sub

    Private Sub OnTreeMouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseDown
        ' A plain TreeView does not change its selection on a right-click, so the node under the
        ' cursor is selected here for any mouse button.
        Dim hitInfo As TreeViewHitTestInfo = TreeView1.HitTest(e.X, e.Y)
        Dim hasNode As Boolean = hitInfo.Node IsNot Nothing
        If hasNode Then
            TreeView1.SelectedNode = hitInfo.Node
        End If
    End Sub

    Private Sub OnFindClick(sender As Object, e As System.EventArgs) Handles BsButton2.Click
        ' The button and the Enter key both search with trimmed text, so spaces around the term
        ' are ignored.
        PopulateNodes(TreeView1, Trim(BsTextBox3.Text))
    End Sub

    Private Sub OnFindEnter(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles BsTextBox3.BSDownEnter
        PopulateNodes(TreeView1, Trim(BsTextBox3.Text))
    End Sub
End Class
End Namespace
