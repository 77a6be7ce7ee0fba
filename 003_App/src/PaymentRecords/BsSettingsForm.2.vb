' Code behind a form for entering and listing expense records. A category tree feeds the item
' name: SelectNode searches it, and selecting a node copies its text into the entry and filter
' boxes. Saving goes through RefreshView, which builds a record with BuildRecord, checks it,
' inserts it and refreshes the running total. Querying shows a progress form, starts
' BackgroundWorker1, and binds the grid on the UI thread through OnDataSourceChanged; the progress
' form is closed when the work completes. Checkbox clicks save their states to the INI file.
Namespace PaymentRecords
    Partial Friend Class BsSettingsForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Searches each root's subtree in turn and selects the first match, so earlier roots win.
        ''' String.Contains is ordinal and case-sensitive, and an empty search text matches the
        ''' first root. If nothing matches, the search text is appended to the message shown.
        ''' </summary>
        Private Sub SelectNode(ByVal tree As TreeView, ByVal searchText As String)

            For Each node As TreeNode In tree.Nodes
                If FindNode(node, searchText) IsNot Nothing Then
                    tree.SelectedNode = FindNode(node, searchText)
                    tree.SelectedNode.EnsureVisible()
                    tree.Focus()
                    Return
                End If
            Next

            Dim notFound As New CyteRo.MsgBoxTS(Localization.ResourceStrings.qjg(3358), Localization.ResourceStrings.qjg(3370) & searchText)
            notFound.ShowDialog()
        End Sub

        ''' <summary>
        ''' Depth-first pre-order search that tests the node itself before its children and stops at
        ''' the first hit. Returns Nothing only when no node in this subtree contains the text.
        ''' </summary>
        Private Function FindNode(ByVal node As TreeNode, ByVal searchText As String) As TreeNode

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

        ''' <summary>
        ''' A leaf always fills both the item name (read by BuildRecord) and the filter box (read by
        ''' RunBackgroundWork). A node with children fills them only while BsCheckBox5 is checked.
        ''' </summary>
        Private Sub OnTreeAfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles TreeView1.AfterSelect

            If e.Node Is Nothing Then
                Return
            End If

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

        ''' <summary>
        ''' Both dates are formatted and parsed back with the same resource format string, so each
        ''' keeps only the parts that format holds.
        ''' </summary>
        Private Function BuildRecord() As Expenses.ExpenseReport

            Dim record As New Expenses.ExpenseReport
            record.TianJiaRiQi = CDate(Format(Now, Localization.ResourceStrings.qjg(1838)))
            record.FaShengRiQi = CDate(Format(DateTimePicker1.Value, Localization.ResourceStrings.qjg(1838)))
            record.XiangMuMingCheng = BsTextBox1.Text
            record.LeiXing = Localization.ResourceStrings.qjg(4286)
            ' On a parse failure TryParse sets Amount to 0, which RefreshView reports as a missing
            ' amount. For example, "12.5" gives 12.5 and "abc" gives 0. Parsing follows the
            ' current culture.
            Decimal.TryParse(BsTextBox4.Text, record.Amount)
            record.YuanShiJinE = record.Amount
            record.Remark = RichTextBoxEx1.Text
            record.RemarkRtf = RichTextBoxEx1.Rtf
            Return record
        End Function

        ''' <summary>
        ''' The Save button and the Enter key in the amount box both run the same save routine.
        ''' </summary>
        Private Sub OnSaveClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BsButton1.Click
            RefreshView()
        End Sub

        Private Sub OnSaveEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles BsTextBox4.BSDownEnter
            RefreshView()
        End Sub

        Private Sub RefreshView()

            If Not Configuration.RegistryConfig.VerifyStoredKey() Then
                ' This limit applies only without a verified key. Five or more records already
                ' saved today block the save.
                Dim range As CyteRo.DateRange = CType(CyteRo.BSTools.GetCurrentDayRange(), CyteRo.DateRange)
                ' The count covers the current day's range. With 4 records saved, a fifth is
                ' allowed; with 5 saved, the save stops here before any record is built.
                If ExpenseTracker.ExpenseDataAccess.CountBetweenDates(range.StartDate, range.EndDate) >= 5 Then
                    Dim limitMessage As New CyteRo.MsgBoxTS(Localization.ResourceStrings.qjg(3358), Localization.ResourceStrings.qjg(3388) & CDbl(5).ToString() & Localization.ResourceStrings.qjg(3416))
                    limitMessage.ShowDialog()
                    Return
                End If
            End If

            Dim record As New Expenses.ExpenseReport
            record = BuildRecord()

            ' Both a non-blank name and a non-zero amount are required, so negative amounts pass.
            ' The ElseIf branches test the name first, so when both are missing only the name
            ' message appears.
            If Trim(record.XiangMuMingCheng) <> "" And record.Amount <> 0 Then

                ' The confirmation is asked only when BsCheckBox2 is checked. Any dialog result
                ' other than OK cancels without saving.
                If BsCheckBox2.Checked Then
                    Dim confirm As New CyteRo.MsgBoxGO(Localization.ResourceStrings.qjg(3424), Localization.ResourceStrings.qjg(3436) & record.Amount.ToString())
                    If confirm.ShowDialog() <> DialogResult.OK Then
                        Return
                    End If
                End If

                If ExpenseTracker.ExpenseDataAccess.InsertRecordFromObject(record) Then
                    ' The total is read back from the data store, using the same type string that
                    ' BuildRecord assigns, rather than adding this amount to the old total.
                    _totalAmount = ExpenseTracker.ExpenseDataAccess.SumAmountByName(Localization.ResourceStrings.qjg(4286))
                    BsTextBox2.Text = _totalAmount.ToString()
                    BsTextBox4.Text = ""
                    RichTextBoxEx1.Text = ""
                    ' With BsCheckBox1 checked, the item name and tree selection stay for the next
                    ' entry; otherwise both are cleared.
                    If Not BsCheckBox1.Checked Then
                        BsTextBox1.Text = ""
                        TreeView1.SelectedNode = Nothing
                    End If
                    ' Publishing happens only after a successful insert and before the
                    ' confirmation dialog opens.
                    Messaging.AppContext.MessageHub.Publish(Localization.ResourceStrings.qjg(3454), True)
                    Dim saved As New CyteRo.MsgBoxOK(Localization.ResourceStrings.qjg(3462), Localization.ResourceStrings.qjg(3470))
                    saved.ShowDialog()
                Else
                    Dim failed As New CyteRo.MsgBoxErr(Localization.ResourceStrings.qjg(1880), Localization.ResourceStrings.qjg(3484))
                    failed.ShowDialog()
                End If

            ElseIf Trim(record.XiangMuMingCheng) = "" Then
                Dim noName As New CyteRo.MsgBoxTS(Localization.ResourceStrings.qjg(3358), Localization.ResourceStrings.qjg(3498))
                noName.ShowDialog()

            ElseIf record.Amount = 0 Then
                Dim noAmount As New CyteRo.MsgBoxTS(Localization.ResourceStrings.qjg(3358), Localization.ResourceStrings.qjg(14820))
                noAmount.ShowDialog()
            End If
        End Sub

        Private Sub OnKeepItemClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BsCheckBox1.Click
            ' Each of these click handlers writes its own key in the same INI section, choosing
            ' one of two resource values by the checkbox state.
            CyteRo.BSini.WriteINI(Localization.ResourceStrings.qjg(3222), Localization.ResourceStrings.qjg(14754), CStr(IIf(BsCheckBox1.Checked, Localization.ResourceStrings.qjg(3260), Localization.ResourceStrings.qjg(3546))))
        End Sub

        Private Sub OnConfirmBeforeSaveClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BsCheckBox2.Click
            CyteRo.BSini.WriteINI(Localization.ResourceStrings.qjg(3222), Localization.ResourceStrings.qjg(14776), CStr(IIf(BsCheckBox2.Checked, Localization.ResourceStrings.qjg(3260), Localization.ResourceStrings.qjg(3546))))
        End Sub

        Private Sub OnParentSelectableClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BsCheckBox5.Click
            CyteRo.BSini.WriteINI(Localization.ResourceStrings.qjg(3222), Localization.ResourceStrings.qjg(14798), CStr(IIf(BsCheckBox5.Checked, Localization.ResourceStrings.qjg(3260), Localization.ResourceStrings.qjg(3546))))
        End Sub

        ''' <summary>
        ''' Runs on the worker thread. BsCheckBox3 (date range), a non-blank trimmed BsTextBox5 and
        ''' BsCheckBox4 give eight combinations, and exactly one branch runs for each. Each result
        ''' is passed synchronously to OnDataSourceChanged on the UI thread through Me.Invoke. An
        ''' exception from a query ends the work and reaches OnWorkCompleted as e.Error.
        ''' </summary>
        Private Sub RunBackgroundWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork

            If BsCheckBox3.Checked Then
                If Trim(BsTextBox5.Text) = "" And Not BsCheckBox4.Checked Then
                    Me.Invoke(New EventHandler(AddressOf OnDataSourceChanged), New Object() {ExpenseTracker.ExpenseDataAccess.QueryRecordsByNameBetweenDates(Localization.ResourceStrings.qjg(4286), DateTimePicker2.Value, DateTimePicker3.Value, Localization.ResourceStrings.qjg(3552))})
                ElseIf Trim(BsTextBox5.Text) <> "" And Not BsCheckBox4.Checked Then
                    Me.Invoke(New EventHandler(AddressOf OnDataSourceChanged), New Object() {ExpenseTracker.ExpenseDataAccess.QueryRecordsByNameAndDates(Localization.ResourceStrings.qjg(4286), Trim(BsTextBox5.Text), DateTimePicker2.Value, DateTimePicker3.Value, Localization.ResourceStrings.qjg(3552))})
                ElseIf Trim(BsTextBox5.Text) = "" And BsCheckBox4.Checked Then
                    Me.Invoke(New EventHandler(AddressOf OnDataSourceChanged), New Object() {ExpenseTracker.ExpenseDataAccess.QueryRecordsByNumberBetweenDates(Localization.ResourceStrings.qjg(4286), DateTimePicker2.Value, DateTimePicker3.Value, Localization.ResourceStrings.qjg(3552))})
                ElseIf Trim(BsTextBox5.Text) <> "" And BsCheckBox4.Checked Then
                    Me.Invoke(New EventHandler(AddressOf OnDataSourceChanged), New Object() {ExpenseTracker.ExpenseDataAccess.QueryRecordsByFullCriteria(Localization.ResourceStrings.qjg(4286), Trim(BsTextBox5.Text), DateTimePicker2.Value, DateTimePicker3.Value, Localization.ResourceStrings.qjg(3552))})
                End If
            Else
                If Trim(BsTextBox5.Text) = "" And Not BsCheckBox4.Checked Then
                    Me.Invoke(New EventHandler(AddressOf OnDataSourceChanged), New Object() {ExpenseTracker.ExpenseDataAccess.QueryRecordsByKeyword(Localization.ResourceStrings.qjg(4286), Localization.ResourceStrings.qjg(3552))})
                ElseIf Trim(BsTextBox5.Text) <> "" And Not BsCheckBox4.Checked Then
                    Me.Invoke(New EventHandler(AddressOf OnDataSourceChanged), New Object() {ExpenseTracker.ExpenseDataAccess.QueryRecordsByItemAndName(Localization.ResourceStrings.qjg(4286), Trim(BsTextBox5.Text), Localization.ResourceStrings.qjg(3552))})
                ElseIf Trim(BsTextBox5.Text) = "" And BsCheckBox4.Checked Then
                    Me.Invoke(New EventHandler(AddressOf OnDataSourceChanged), New Object() {ExpenseTracker.ExpenseDataAccess.QueryRecordsByNumber(Localization.ResourceStrings.qjg(4286), Localization.ResourceStrings.qjg(3552))})
                ElseIf Trim(BsTextBox5.Text) <> "" And BsCheckBox4.Checked Then
                    Me.Invoke(New EventHandler(AddressOf OnDataSourceChanged), New Object() {ExpenseTracker.ExpenseDataAccess.QueryRecordsByNameAndNumber(Localization.ResourceStrings.qjg(4286), Trim(BsTextBox5.Text), Localization.ResourceStrings.qjg(3552))})
                End If
            End If
        End Sub

        ''' <summary>
        ''' Runs after both success and failure, so the progress form is closed either way. The
        ''' IsDisposed check avoids calling ForceClose on a form that was already closed.
        ''' </summary>
        Private Sub OnWorkCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
            If _progressForm IsNot Nothing Then
                If Not _progressForm.IsDisposed Then
                    _progressForm.ForceClose()
                End If
            End If
            If e.Error IsNot Nothing Then
                Dim failed As New CyteRo.MsgBoxErr(Localization.ResourceStrings.qjg(1880), e.Error.Message)
                failed.ShowDialog()
            End If
        End Sub

        ''' <summary>
        ''' Receives the queried table as its first argument through the EventHandler built in
        ''' RunBackgroundWork. The table is kept in _dataSource before being bound to the grid.
        ''' </summary>
        Private Sub OnDataSourceChanged(ByVal table As DataTable, ByVal e As EventArgs)
            _dataSource = table

            BsDataGridView1.DataSource = _dataSource
        End Sub

        Private Sub OnQueryClick(ByVal sender As Object, ByVal e As EventArgs) Handles BsButton3.Click
            ' The IsBusy guard ignores clicks while a query is running, since a second
            ' RunWorkerAsync call would throw. The progress form is reused while it is alive and
            ' recreated when it is Nothing or disposed.
            If Not BackgroundWorker1.IsBusy Then
                If _progressForm Is Nothing Then
                    _progressForm = New ProgressDialogs.ProgressForm
                    _progressForm.Show(Me)
                ElseIf _progressForm.IsDisposed Then
                    _progressForm = New ProgressDialogs.ProgressForm
                    _progressForm.Show(Me)
                Else
                    _progressForm.Show(Me)
                End If

                BackgroundWorker1.RunWorkerAsync()
            End If
        End Sub

        ''' <summary>
        ''' For each grid column, a field matches when either of its two hashtable entries equals
        ''' the header text. The cell in that column is then set by reflection to the record
        ''' property named by the second entry. Any exception, such as a property name that
        ''' GetProperty cannot find or a bad row index, returns False. Cells written before the
        ''' failure keep their new values.
        ''' </summary>
        Private Function CheckRecordFields(ByVal rowIndex As Integer, ByVal record As Expenses.ExpenseReport) As Boolean
            Try
                Dim lastColumn As Integer = BsDataGridView1.Columns.Count - 1
                For columnIndex As Integer = 0 To lastColumn
                    Dim header As String = CStr(BsDataGridView1.Columns(columnIndex).HeaderText)
                    For Each field As Hashtable In CType(ProjectData.ProjectRecord.ToHashtableArray(record.Records), Hashtable())
                        If field(Localization.ResourceStrings.qjg(3310)).ToString() = header Or field(Localization.ResourceStrings.qjg(3318)).ToString() = header Then
                            Dim recordType As Type = GetType(Expenses.ExpenseReport)
                            BsDataGridView1.Rows(rowIndex).Cells(header).Value = recordType.GetProperty(field(Localization.ResourceStrings.qjg(3318)).ToString()).GetValue(record, Nothing)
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
