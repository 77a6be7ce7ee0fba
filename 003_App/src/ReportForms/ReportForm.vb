' Loads two data tables on a BackgroundWorker and turns them into two expandable trees of project
' records, each row carrying an expense sum for the date range set in the two pickers. Form load
' and the BsButton1 click both clear the trees, show a shared progress form and start the worker.
' The worker writes the tables into fields through UI-thread handlers. RunWorkerCompleted then
' maps each row onto a record by reflection, builds the trees through the matching UpdateTreeView1
' overload, and closes the progress form.
Imports System.ComponentModel
Imports System.Reflection
Imports ProgressDialogs
Imports Localization
Imports CommonTools

Namespace ReportForms
Partial Class ReportForm

    ''' <summary>
    ''' Progress form shared by load, click and completion; a closed, disposed form is replaced by a
    ''' new one rather than shown again.
    ''' </summary>
    Private myfrmsj As ProgressForm


    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Written only by _beginscore and _endscore and read by the completed handler; each keeps the
    ''' previous run's table until the worker replaces it.
    ''' </summary>
    Dim dbTaBleA As New DataTable, dbTableB As New DataTable

    ' True while the completed handler builds the trees; DoEvents there can deliver clicks.
    Private isBuilding As Boolean


    Private Sub BsButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BsButton1.Click
        ' IsBusy turns false before RunWorkerCompleted runs, so isBuilding is also needed to block
        ' a second run while the trees are still being built.
        If Not Me.BackgroundWorker1.IsBusy AndAlso Not isBuilding Then
            Me.TreeListView1.Nodes.Clear()
            Me.TreeListView2.Nodes.Clear()

            If myfrmsj Is Nothing Then
                myfrmsj = New ProgressForm()
                myfrmsj.Show(Me)
            ElseIf myfrmsj.IsDisposed() Then
                myfrmsj = New ProgressForm()
                myfrmsj.Show(Me)
            Else
                myfrmsj.Show(Me)
            End If

            BackgroundWorker1.RunWorkerAsync()
        End If
    End Sub

    '用backgroundworker
    Private Sub backgroundworker1_dowork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' Each query runs on the worker thread; Invoke passes its table to the handler as sender
        ' and waits, so both fields are set on the UI thread before RunWorkerCompleted fires.
        Me.Invoke(New EventHandler(AddressOf _beginscore), Persistence.ProjectRepository.LoadTable(""))
        Me.Invoke(New EventHandler(AddressOf _endscore), App.Data2.SqliteDataAccess.GetItemTable(""))
    End Sub
    Private Sub _beginscore(ByVal sender As System.Data.DataTable, ByVal e As System.EventArgs)
        dbTaBleA = sender
    End Sub
    Private Sub backgroundworker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Dim lstNode As List(Of Projects.ProjectRecord)

        ' Reset in Finally, so the early Return on error and any exception while building still
        ' re-enable the button.
        isBuilding = True
        Try
        ' The trees were cleared before the run, so after an error they stay empty and only the
        ' message is shown.
        If e.Error IsNot Nothing Then
            If myfrmsj IsNot Nothing AndAlso Not myfrmsj.IsDisposed() Then
                myfrmsj.ForceClose()
            End If
            System.Windows.Forms.MessageBox.Show(Me, e.Error.Message)
            Return
        End If

        ' With no rows UpdateTreeView1 is not called, so the tree stays empty, with no total row.
        If Me.dbTaBleA.Rows.Count > 0 Then
            lstNode = New List(Of Projects.ProjectRecord)
            For index = 0 To Me.dbTaBleA.Rows.Count - 1
                Dim sr1 As New Projects.ProjectRecord
                Try
                    For colin = 0 To dbTaBleA.Columns.Count - 1
                        Dim colName = dbTaBleA.Columns(colin).ColumnName

                        ' Each Hashtable in the record's Rows describes one property; a column
                        ' matches when its name equals the value under either of two keys, and the
                        ' value under the other type key chooses the conversion.
                        For Each ht As Hashtable In sr1.Rows.ToArray()
                            If ht(ResourceStrings.qjg(3310)).ToString() = colName Or ht(ResourceStrings.qjg(3318)).ToString() = colName Then
                                Dim accType As Type = GetType(Projects.ProjectRecord)
                                Dim typeName As String = ht(ResourceStrings.qjg(3326)).ToString()
                                ' Example: a cell holding "12" whose entry's type value equals
                                ' qjg(3334) is stored through CInt as the integer 12; an unmatched
                                ' type value stores the cell as a string.
                                If typeName = ResourceStrings.qjg(3334) Then
                                    accType.GetProperty(ht(ResourceStrings.qjg(3318)).ToString()).SetValue(sr1, CInt(Me.dbTaBleA.Rows(index)(colName).ToString()), Nothing)
                                ElseIf typeName = ResourceStrings.qjg(3342) Then
                                    accType.GetProperty(ht(ResourceStrings.qjg(3318)).ToString()).SetValue(sr1, CDec(Me.dbTaBleA.Rows(index)(colName).ToString()), Nothing)
                                ElseIf typeName = ResourceStrings.qjg(3350) Then
                                    ' Dates are parsed, formatted with the qjg(1838) pattern and
                                    ' parsed again, so only what that pattern keeps reaches the
                                    ' property.
                                    accType.GetProperty(ht(ResourceStrings.qjg(3318)).ToString()).SetValue(sr1, Convert.ToDateTime(Format(Convert.ToDateTime(Me.dbTaBleA.Rows(index)(colName).ToString()), ResourceStrings.qjg(1838))), Nothing)
                                Else
                                    accType.GetProperty(ht(ResourceStrings.qjg(3318)).ToString()).SetValue(sr1, Me.dbTaBleA.Rows(index)(colName).ToString(), Nothing)
                                End If
                            End If
                        Next
                    Next
                Catch ex As Exception
                End Try

                lstNode.Add(sr1)
            Next
            UpdateTreeView1(lstNode)
        End If

        For Each nodeNow As Node In TreeListView1.Nodes
            nodeNow.ExpandAll()
        Next

        If Me.dbTableB.Rows.Count > 0 Then
            Dim lstNode2 As New List(Of ProjectExport.ProjectRecord)
            For index = 0 To Me.dbTableB.Rows.Count - 1
                Dim sr2 As New ProjectExport.ProjectRecord
                Try
                    For colin = 0 To dbTableB.Columns.Count - 1
                        Dim colName = dbTableB.Columns(colin).ColumnName

                        For Each ht As Hashtable In sr2.Rows.ToArray()
                            If ht(ResourceStrings.qjg(3310)).ToString() = colName Or ht(ResourceStrings.qjg(3318)).ToString() = colName Then
                                Dim accType As Type = GetType(ProjectExport.ProjectRecord)
                                Dim typeName As String = ht(ResourceStrings.qjg(3326)).ToString()
                                If typeName = ResourceStrings.qjg(3334) Then
                                    accType.GetProperty(ht(ResourceStrings.qjg(3318)).ToString()).SetValue(sr2, CInt(Me.dbTableB.Rows(index)(colName).ToString()), Nothing)
                                ElseIf typeName = ResourceStrings.qjg(3342) Then
                                    accType.GetProperty(ht(ResourceStrings.qjg(3318)).ToString()).SetValue(sr2, CDec(Me.dbTableB.Rows(index)(colName).ToString()), Nothing)
                                ElseIf typeName = ResourceStrings.qjg(3350) Then
                                    accType.GetProperty(ht(ResourceStrings.qjg(3318)).ToString()).SetValue(sr2, Convert.ToDateTime(Format(Convert.ToDateTime(Me.dbTableB.Rows(index)(colName).ToString()), ResourceStrings.qjg(1838))), Nothing)
                                Else
                                    accType.GetProperty(ht(ResourceStrings.qjg(3318)).ToString()).SetValue(sr2, Me.dbTableB.Rows(index)(colName).ToString(), Nothing)
                                End If
                            End If
                        Next
                    Next
                Catch ex As Exception
                End Try

                lstNode2.Add(sr2)
            Next
            ' lstNode2 is a list of ProjectExport.ProjectRecord, so overload resolution picks the
            ' second UpdateTreeView1, which fills TreeListView2.
            UpdateTreeView1(lstNode2)
        End If

        For Each nodeNow As Node In TreeListView2.Nodes
            nodeNow.ExpandAll()
        Next

        If myfrmsj Is Nothing = False Then '关闭进度表
            If Not myfrmsj.IsDisposed() Then
                myfrmsj.ForceClose()
            End If
        End If
        Finally
            isBuilding = False
        End Try
    End Sub


    Private Sub _endscore(ByVal sender As System.Data.DataTable, ByVal e As System.EventArgs)
        dbTableB = sender
    End Sub

    ''' <summary>
    ''' Builds TreeListView1 in two passes: the first attaches each record under its parent if that
    ''' parent was already seen, the second moves top-level nodes whose parent appeared later.
    ''' </summary>
    Private Sub UpdateTreeView1(byvv As List(Of Projects.ProjectRecord))
        '暂禁止更新
        TreeListView1.BeginUpdate()
        '如果数据源更新了，则更新treeview1
        Dim tmpBh As New Dictionary(Of Integer, CommonTools.Node)
        For Each lstItem In byvv
            ' Lets the form repaint while each record queries its sum; this is why isBuilding
            ' guards the button.
            System.Windows.Forms.Application.DoEvents()
            ' Remark is overwritten with the sum between the two picker values for this item under
            ' the qjg(4286) filter, so the dates chosen at build time set every figure.
            lstItem.Remark = ExpenseTracker.ExpenseDataAccess.SumAmountBetween(Me.DateTimePicker1.Value, Me.DateTimePicker2.Value, ResourceStrings.qjg(4286), lstItem.XiangMuMingCheng).ToString()

            Dim n1 As New CommonTools.Node(New Object() {lstItem.XiangMuMingCheng, lstItem.Remark})
            ' The ID in Tag lets the second pass find the record again.
            n1.Tag = lstItem.ID
            ' Example: a child with ShangJiBianHao 5 that comes before record 5 goes to the root
            ' for now and is moved in the second pass.
            If lstItem.ShangJiBianHao <> 0 Then
                Dim n2 As Node = Nothing
                If tmpBh.TryGetValue(lstItem.ShangJiBianHao, n2) Then
                    n2.Nodes.Add(n1)
                Else
                    TreeListView1.Nodes.Add(n1)
                End If
            Else
                TreeListView1.Nodes.Add(n1)
            End If
            ' IDs must be unique, since Dictionary.Add throws on a repeated key.
            tmpBh.Add(lstItem.ID, n1)
        Next


        '   再次遍历整个树结构，已达到归类
        For Each nodeNow As Node In TreeListView1.Nodes.Cast(Of Node)().ToList()

            Dim s As Integer = CType(nodeNow.Tag, Int32)
            Dim lstItem = byvv.FirstOrDefault(Function(item) item.ID = s)
            Dim parentNode As Node
            If lstItem Is Nothing = False Then
                ' The integer is converted to Boolean, so any nonzero ShangJiBianHao counts as
                ' having a parent.
                If lstItem.ShangJiBianHao Then
                    parentNode = tmpBh(lstItem.ShangJiBianHao)
                    If Not parentNode Is Nothing Then
                        TreeListView1.Nodes.Remove(nodeNow)
                        ' Moving a node also carries its subtree, because children stay attached
                        ' to it.
                        parentNode.Nodes.Add(nodeNow)
                    End If
                End If
            End If
        Next


        ' The grand total is added after the regrouping loop, which keeps its untagged node out of
        ' the Tag lookup and places it last.
        Dim n1t As String = ExpenseTracker.ExpenseDataAccess.SumAmountByItemBetween(Me.DateTimePicker1.Value, Me.DateTimePicker2.Value, ResourceStrings.qjg(4286)).ToString()

        Dim nt As New CommonTools.Node(New Object() {ResourceStrings.qjg(15092), n1t.ToString()})

        TreeListView1.Nodes.Add(nt)


        TreeListView1.EndUpdate()
    End Sub


    ''' <summary>
    ''' Same two-pass build for ProjectExport records, keyed by RecordId and summed under the
    ''' qjg(2650) filter into TreeListView2.
    ''' </summary>
    Private Sub UpdateTreeView1(byvv As List(Of ProjectExport.ProjectRecord))
        '暂禁止更新
        TreeListView2.BeginUpdate()
        '如果数据源更新了，则更新treeview2
        Dim tmpBh As New Dictionary(Of Integer, CommonTools.Node)
        For Each lstItem In byvv
            System.Windows.Forms.Application.DoEvents()
            lstItem.Remark = ExpenseTracker.ExpenseDataAccess.SumAmountBetween(Me.DateTimePicker1.Value, Me.DateTimePicker2.Value, ResourceStrings.qjg(2650), lstItem.XiangMuMingCheng).ToString()

            Dim n1 As New CommonTools.Node(New Object() {lstItem.XiangMuMingCheng, lstItem.Remark})
            n1.Tag = lstItem.RecordId
            If lstItem.ShangJiBianHao <> 0 Then
                Dim n2 As Node = Nothing
                If tmpBh.TryGetValue(lstItem.ShangJiBianHao, n2) Then
                    n2.Nodes.Add(n1)
                Else
                    TreeListView2.Nodes.Add(n1)
                End If
            Else
                TreeListView2.Nodes.Add(n1)
            End If
            ' RecordId values must be unique for the same reason as ID in the first overload.
            tmpBh.Add(lstItem.RecordId, n1)
        Next


        '   再次遍历整个树结构，已达到归类
        For Each nodeNow As Node In TreeListView2.Nodes.Cast(Of Node)().ToList()

            Dim s As Integer = CType(nodeNow.Tag, Int32)
            Dim lstItem = byvv.FirstOrDefault(Function(item) item.RecordId = s)
            Dim parentNode As Node
            If lstItem Is Nothing = False Then
                ' Any nonzero ShangJiBianHao moves the node, as in the first overload.
                If lstItem.ShangJiBianHao Then
                    parentNode = tmpBh(lstItem.ShangJiBianHao)
                    If Not parentNode Is Nothing Then
                        TreeListView2.Nodes.Remove(nodeNow)
                        parentNode.Nodes.Add(nodeNow)
                    End If
                End If
            End If
        Next


        Dim n1t As String = ExpenseTracker.ExpenseDataAccess.SumAmountByItemBetween(Me.DateTimePicker1.Value, Me.DateTimePicker2.Value, ResourceStrings.qjg(2650)).ToString()

        Dim nt As New CommonTools.Node(New Object() {ResourceStrings.qjg(15092), n1t.ToString()})
        ' The total row goes last and after regrouping, for the same reason as in TreeListView1.
        TreeListView2.Nodes.Add(nt)

        TreeListView2.EndUpdate()
    End Sub


    ''' <summary>
    ''' On form load the pickers cover today from 00:00:00 to 23:59:59, and one run starts at once;
    ''' later runs come from BsButton1 with whatever range the pickers hold then.
    ''' </summary>
    Private Sub 查询(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim dtNow As Date = Date.Today
        ' Example: loading at any time of day sets the range from midnight to 23:59:59 of that
        ' date, because only the date parts of Date.Today are used.
        Dim dateBeg As Date = New DateTime(dtNow.Year, dtNow.Month, dtNow.Day, 0, 0, 0)
        Dim dateEnd As Date = New DateTime(dtNow.Year, dtNow.Month, dtNow.Day, 23, 59, 59)
        Me.DateTimePicker1.Value = dateBeg
        Me.DateTimePicker2.Value = dateEnd

        ' Same create-or-reshow logic as the button, since a form from an earlier run may already
        ' have been closed and disposed.
        If myfrmsj Is Nothing Then
            myfrmsj = New ProgressForm()
            myfrmsj.Show(Me)
        ElseIf myfrmsj.IsDisposed() Then
            myfrmsj = New ProgressForm()
            myfrmsj.Show(Me)
        Else
            myfrmsj.Show(Me)
        End If

        Me.TreeListView1.Nodes.Clear()
        Me.TreeListView2.Nodes.Clear()

        BackgroundWorker1.RunWorkerAsync()
    End Sub
End Class
End Namespace
