Namespace PaymentRecords
    Partial Friend Class BsSettingsForm
        Inherits System.Windows.Forms.Form

        Private Sub SelectNode(ByVal tree As TreeView, ByVal searchText As String)

            ' Roots are tried in order, and FindNode searches depth-first with the parent before
            ' its children. The first match anywhere wins. The not-found message shows only when
            ' no subtree matches.
            For Each node As TreeNode In tree.Nodes
                If FindNode(node, searchText) IsNot Nothing Then
                    tree.SelectedNode = FindNode(node, searchText)
                    tree.SelectedNode.EnsureVisible()
                    tree.Focus()
                    Return
                End If
            Next

            Dim notFound As New CyteRo.MsgBoxTS(cf.ResourceStrings.qjg(3358), cf.ResourceStrings.qjg(3370) & searchText)
            notFound.ShowDialog()
        End Sub

        Private Function FindNode(ByVal node As TreeNode, ByVal searchText As String) As TreeNode

            ' String.Contains is ordinal and case-sensitive. An empty search text matches the
            ' first node visited.
            If node.Text.Contains(searchText) Then
                Return node
            End If

            For Each child As TreeNode In node.Nodes
                Dim found As TreeNode = FindNode(child, searchText)
                If found IsNot Nothing Then
                    Return found
                End If
            Next

            Return Nothing
        End Function

        Private Sub OnTreeAfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs)

            If e.Node Is Nothing Then
                Return
            End If

            ' A leaf always fills both name boxes. A parent node does so only when BsCheckBox5 is
            ' checked.
            If e.Node.Nodes.Count > 0 Then
                If BsCheckBox5.Checked Then
                    BsTextBox1.Text = e.Node.Text
                    BsTextBox5.Text = e.Node.Text
                End If
            Else
                BsTextBox1.Text = e.Node.Text
                BsTextBox5.Text = e.Node.Text
            End If
        End Sub

        Private Function BuildRecord() As Expenses.ExpenseReport

            Dim record As New Expenses.ExpenseReport
            ' Formatting with the resource pattern and parsing back with CDate keeps only the date
            ' parts that pattern contains.
            record.AddDate = CDate(Format(Now, cf.ResourceStrings.qjg(1838)))
            record.OccurDate = CDate(Format(DateTimePicker1.Value, cf.ResourceStrings.qjg(1838)))
            record.ProjectName = BsTextBox1.Text
            record.Type = cf.ResourceStrings.qjg(4286)
            ' If parsing fails, Amount stays 0, and RefreshView reports that as a missing amount.
            Decimal.TryParse(BsTextBox4.Text, record.Amount)
            record.OriginalAmount = record.Amount
            record.Remark = RichTextBoxEx1.Text
            record.RemarkRtf = RichTextBoxEx1.Rtf
            Return record
        End Function

        Private Sub OnRefreshClick(ByVal sender As Object, ByVal e As System.EventArgs)
            RefreshView()
        End Sub

        Private Sub OnRefreshKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
            RefreshView()
        End Sub

        Private Sub RefreshView()

            If Not IsServiceOk() Then
                ' This limit applies only when IsServiceOk returns False. A range of 5 days or
                ' more from GetCurrentDayRange blocks the save.
                Dim range As CyteRo.DateRange = CType(GetCurrentDayRange(), CyteRo.DateRange)
                If CountDaysBetween(GetRangeStart(range), GetRangeEnd(range)) >= 5 Then
                    Dim limitMessage As New CyteRo.MsgBoxTS(cf.ResourceStrings.qjg(3358), cf.ResourceStrings.qjg(3388) & CDbl(5).ToString() & cf.ResourceStrings.qjg(3416))
                    limitMessage.ShowDialog()
                    Return
                End If
            End If

            Dim record As New Expenses.ExpenseReport
            record = BuildRecord()

            ' A blank name is checked before a zero amount, so a record missing both shows only
            ' the name message. An unparsable amount arrives here as 0.
            If Trim(record.ProjectName) <> "" And record.Amount <> 0 Then

                If BsCheckBox2.Checked Then
                    Dim confirm As New CyteRo.MsgBoxGO(cf.ResourceStrings.qjg(3424), cf.ResourceStrings.qjg(3436) & record.Amount.ToString())
                    If confirm.ShowDialog() <> DialogResult.OK Then
                        Return
                    End If
                End If

                If IsNumericValue(record) Then
                    _totalAmount = ToDecimalAmount(cf.ResourceStrings.qjg(4286))
                    BsTextBox2.Text = _totalAmount.ToString()
                    BsTextBox4.Text = ""
                    RichTextBoxEx1.Text = ""
                    ' BsCheckBox1 keeps the item name and tree selection for the next entry.
                    ' Amount and remark are always cleared.
                    If Not BsCheckBox1.Checked Then
                        BsTextBox1.Text = ""
                        NavigationTree.SelectedNode = Nothing
                    End If
                    WriteMessage(bf.AppContext.mtl, cf.ResourceStrings.qjg(3454), True)
                    Dim saved As New CyteRo.MsgBoxOK(cf.ResourceStrings.qjg(3462), cf.ResourceStrings.qjg(3470))
                    saved.ShowDialog()
                Else
                    Dim failed As New CyteRo.MsgBoxErr(cf.ResourceStrings.qjg(1880), cf.ResourceStrings.qjg(3484))
                    failed.ShowDialog()
                End If

            ElseIf Trim(record.ProjectName) = "" Then
                Dim noName As New CyteRo.MsgBoxTS(cf.ResourceStrings.qjg(3358), cf.ResourceStrings.qjg(3498))
                noName.ShowDialog()

            ElseIf record.Amount = 0 Then
                Dim noAmount As New CyteRo.MsgBoxTS(cf.ResourceStrings.qjg(3358), cf.ResourceStrings.qjg(14820))
                noAmount.ShowDialog()
            End If
        End Sub

        ''' <summary>
        ''' Each option checkbox stores one of two resource values under the same section, each
        ''' under its own key.
        ''' </summary>
        Private Sub OnFirstSummaryClick(ByVal sender As Object, ByVal e As System.EventArgs)
            WriteIniValue(cf.ResourceStrings.qjg(3222), cf.ResourceStrings.qjg(14754), CStr(IIf(BsCheckBox1.Checked, cf.ResourceStrings.qjg(3260), cf.ResourceStrings.qjg(3546))))
        End Sub

        Private Sub OnSecondSummaryClick(ByVal sender As Object, ByVal e As System.EventArgs)
            WriteIniValue(cf.ResourceStrings.qjg(3222), cf.ResourceStrings.qjg(14776), CStr(IIf(BsCheckBox2.Checked, cf.ResourceStrings.qjg(3260), cf.ResourceStrings.qjg(3546))))
        End Sub

        Private Sub OnThirdSummaryClick(ByVal sender As Object, ByVal e As System.EventArgs)
            WriteIniValue(cf.ResourceStrings.qjg(3222), cf.ResourceStrings.qjg(14798), CStr(IIf(BsCheckBox5.Checked, cf.ResourceStrings.qjg(3260), cf.ResourceStrings.qjg(3546))))
        End Sub

        ''' <summary>
        ''' Runs on the worker thread. Each query runs here before Invoke, and Invoke then hands its
        ''' result to the matching handler on the UI thread. The four branches cover every
        ''' combination of blank BsTextBox5 and BsCheckBox4, so exactly one query runs.
        ''' </summary>
        Private Sub RunBackgroundWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)

            If BsCheckBox3.Checked Then
                If Trim(BsTextBox5.Text) = "" And Not BsCheckBox4.Checked Then
                    Me.Invoke(New EventHandler(AddressOf OnTableRowChanging), New Object() {ExpenseTracker.ExpenseDataAccess.QueryRecordsByNameBetweenDates(cf.ResourceStrings.qjg(4286), DateTimePicker1.Value, SecondDatePicker.Value, cf.ResourceStrings.qjg(3552))})
                ElseIf Trim(BsTextBox5.Text) <> "" And Not BsCheckBox4.Checked Then
                    ' In this branch BsTextBox5 must convert with CDate. If it doesn't, the
                    ' exception ends DoWork and reaches OnWorkCompleted as e.Error.
                    Me.Invoke(New EventHandler(AddressOf OnTableRowDeleted), New Object() {ExpenseTracker.ExpenseDataAccess.QueryRecordsByNameAndDates(cf.ResourceStrings.qjg(4286), ToDateString(DateTimePicker1.Value), SecondDatePicker.Value, CDate(Trim(BsTextBox5.Text)), cf.ResourceStrings.qjg(3552))})
                ElseIf Trim(BsTextBox5.Text) = "" And BsCheckBox4.Checked Then
                    Me.Invoke(New EventHandler(AddressOf OnTableRowDeleting), New Object() {ExpenseTracker.ExpenseDataAccess.QueryRecordsByNumberBetweenDates(cf.ResourceStrings.qjg(4286), DateTimePicker1.Value, SecondDatePicker.Value, cf.ResourceStrings.qjg(3552))})
                ElseIf Trim(BsTextBox5.Text) <> "" And BsCheckBox4.Checked Then
                    Me.Invoke(New EventHandler(AddressOf OnTableColumnChanged), New Object() {ExpenseTracker.ExpenseDataAccess.QueryRecordsByFullCriteria(cf.ResourceStrings.qjg(4286), ToDateString(DateTimePicker1.Value), SecondDatePicker.Value, CDate(Trim(BsTextBox5.Text)), cf.ResourceStrings.qjg(3552))})
                End If
            Else
                If Trim(BsTextBox5.Text) = "" And Not BsCheckBox4.Checked Then
                    Me.Invoke(New EventHandler(AddressOf OnTableColumnChanging), New Object() {ExpenseTracker.ExpenseDataAccess.QueryRecordsByKeyword(cf.ResourceStrings.qjg(4286), cf.ResourceStrings.qjg(3552))})
                ElseIf Trim(BsTextBox5.Text) <> "" And Not BsCheckBox4.Checked Then
                    Me.Invoke(New EventHandler(AddressOf OnTableInitialized), New Object() {ExpenseTracker.ExpenseDataAccess.QueryRecordsByItemAndName(cf.ResourceStrings.qjg(4286), Trim(BsTextBox5.Text), cf.ResourceStrings.qjg(3552))})
                ElseIf Trim(BsTextBox5.Text) = "" And BsCheckBox4.Checked Then
                    Me.Invoke(New EventHandler(AddressOf OnTableClearing), New Object() {ExpenseTracker.ExpenseDataAccess.QueryRecordsByNumber(cf.ResourceStrings.qjg(4286), cf.ResourceStrings.qjg(3552))})
                ElseIf Trim(BsTextBox5.Text) <> "" And BsCheckBox4.Checked Then
                    Me.Invoke(New EventHandler(AddressOf OnTableCleared), New Object() {ExpenseTracker.ExpenseDataAccess.QueryRecordsByNameAndNumber(cf.ResourceStrings.qjg(4286), Trim(BsTextBox5.Text), cf.ResourceStrings.qjg(3552))})
                End If
            End If
        End Sub

        Private Sub OnWorkCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
            ' The progress form may have been closed and disposed while the query ran.
            If _currentSelection IsNot Nothing Then
                If Not _currentSelection.IsDisposed Then
                    _currentSelection.Refresh()
                End If
            End If
        End Sub

        Private Sub OnDataSourceChanged(ByVal table As DataTable, ByVal e As EventArgs)
            ' The table is kept in _dataSource as well as bound to the grid.
            _dataSource = table

            ResultsGrid.DataSource = _dataSource
        End Sub

        Private Sub StartWorker(ByVal sender As Object, ByVal e As EventArgs)
            ' A click while the worker is busy is ignored. The progress form is reused unless it
            ' was never made or has already been disposed by closing.
            If Not BackgroundWorker1.IsBusy Then
                If _currentSelection Is Nothing Then
                    _currentSelection = New ProgressDialogs.ProgressForm
                    _currentSelection.Show(Me)
                ElseIf _currentSelection.IsDisposed Then
                    _currentSelection = New ProgressDialogs.ProgressForm
                    _currentSelection.Show(Me)
                Else
                    _currentSelection.Show(Me)
                End If

                BackgroundWorker1.RunWorkerAsync()
            End If
        End Sub

        Private Function CheckRecordFields(ByVal rowIndex As Integer, ByVal record As Expenses.ExpenseReport) As Boolean
            Try
                Dim lastColumn As Integer = ResultsGrid.Columns.Count - 1
                For columnIndex As Integer = 0 To lastColumn
                    Dim header As String = CStr(ResultsGrid.Columns(columnIndex).HeaderText)
                    For Each field As Hashtable In CType(ToHashtableArray(record.Records), Hashtable())
                        ' A field matches on either key, but the value is always read from the
                        ' property named by key 3318.
                        If field(cf.ResourceStrings.qjg(3310)).ToString() = header Or field(cf.ResourceStrings.qjg(3318)).ToString() = header Then
                            Dim recordType As Type = GetType(Expenses.ExpenseReport)
                            ' Cells are looked up by header text, so each column's name must equal
                            ' its header. A missing property makes GetProperty return Nothing,
                            ' which throws.
                            ResultsGrid.Rows(rowIndex).Cells(header).Value = recordType.GetProperty(field(cf.ResourceStrings.qjg(3318)).ToString()).GetValue(record, Nothing)
                        End If
                    Next
                Next
            Catch ex As Exception
                Return False
            End Try
            Return True
        End Function

    End Class
End Namespace
