' Handles entering and looking up expense records on a form. A project is picked from a tree view,
' by click or by a text search over every node, and copied into the project boxes. SaveRecord
' builds a report from the entry controls through ReadTransaction, checks it, inserts it and
' refreshes the total in BsTextBox2. The query button shows a progress form and starts
' _recordWorker. Its DoWork picks one of eight data-access queries from the filter controls and
' hands the table to OnTableLoaded on the UI thread, and the completion handler closes the
' progress form and reports any error.
Namespace App.Billing
    Partial Class MainForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Searches the root nodes in order, each subtree depth-first, and selects the first node
        ''' whose text contains wenjian as a case-sensitive substring. It scrolls that node into
        ''' view and focuses the tree. Example: with roots A and B, a match under A is taken before
        ''' B is searched. If no subtree matches, a dialog shows a resource message with the search
        ''' text appended.
        ''' </summary>
        Private Sub PopulateNodes(ByVal st As TreeView, ByVal wenjian As String)
            For Each da As TreeNode In st.Nodes
                If FindNode(da, wenjian) IsNot Nothing Then
                    st.SelectedNode = FindNode(da, wenjian)
                    st.SelectedNode.EnsureVisible()
                    st.Focus()
                    ' Returning at the first match keeps later roots unsearched and skips the
                    ' dialog below.
                    Return
                End If
            Next
            Dim tip As New CyteRo.MsgBoxTS(Localization.ResourceStrings.GetString(3358), Localization.ResourceStrings.GetString(3370) & wenjian)
            tip.ShowDialog()
        End Sub

        ''' <summary>
        ''' Pre-order recursive search: the node is tested before its children, and children are
        ''' visited in collection order. A parent whose text matches therefore wins over any
        ''' matching descendant. Returns Nothing when neither d nor any descendant matches.
        ''' </summary>
        Private Function FindNode(ByVal d As TreeNode, ByVal wenjian As String) As TreeNode
            If d.Text.Contains(wenjian) Then
                Return d
            End If
            For Each d1 As TreeNode In d.Nodes
                Dim found As TreeNode = FindNode(d1, wenjian)
                If found IsNot Nothing Then
                    Return found
                End If
            Next
            Return Nothing
        End Function

        Private Sub OnTreeAfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
            ' An event without a node changes nothing.
            If e.Node Is Nothing Then
                Return
            End If
            ' A leaf always fills both project boxes. A node with children only does so while
            ' BsCheckBox5 is checked.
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
        ''' Builds a new report from the entry controls and leaves validation to SaveRecord. Both
        ''' dates go through Format with the same resource pattern and back through CDate. The
        ''' stored values keep only what that pattern prints, and parsing them back depends on the
        ''' current culture. LeiXing is always resource string 2650, the same value SaveRecord sums
        ''' by and every query filters on.
        ''' </summary>
        Private Function ReadTransaction() As Expenses.ExpenseReport
            Dim d As Expenses.ExpenseReport
            Dim e As New Expenses.ExpenseReport
            e.TianJiaRiQi = CDate(Format(Now, Localization.ResourceStrings.GetString(1838)))
            e.FaShengRiQi = CDate(Format(DateTimePicker1.Value, Localization.ResourceStrings.GetString(1838)))
            e.XiangMuMingCheng = BsTextBox1.Text
            e.LeiXing = Localization.ResourceStrings.GetString(2650)
            ' TryParse leaves Amount at 0 when BsTextBox4 is empty or not a number. Example: "12x"
            ' gives 0, and SaveRecord then shows its zero-amount message instead of saving.
            Decimal.TryParse(BsTextBox4.Text, e.Amount)
            e.YuanShiJinE = e.Amount
            e.Remark = RichTextBoxEx1.Text
            e.RemarkRtf = RichTextBoxEx1.Rtf
            d = e
            Return d
        End Function

        ''' <summary>
        ''' The button and the Enter key in the amount box both lead to the same save path.
        ''' </summary>
        Private Sub OnSaveClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BsButton1.Click
            SaveRecord()
        End Sub

        Private Sub OnSaveEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles BsTextBox4.BSDownEnter
            SaveRecord()
        End Sub

        ''' <summary>
        ''' Checks run in this order: the daily limit, then project name and amount, then the
        ''' optional confirmation, then the insert. After a successful insert, the total is
        ''' recomputed from the store rather than by adding the new amount.
        ''' </summary>
        Private Sub SaveRecord()
            Dim dd As Expenses.ExpenseReport

            ' Without a verified key, a save is refused once today already holds 5 or more
            ' records.
            If Not Configuration.RegistryConfig.VerifyStoredKey() Then
                ' The start and end of the cast range bound the count of records already stored
                ' for today.
                Dim range As CyteRo.DateRange = CType(CyteRo.BSTools.GetCurrentDayRange(), CyteRo.DateRange)
                If ExpenseTracker.ExpenseDataAccess.CountBetweenDates(range.StartDate, range.EndDate) >= 5 Then
                    ' This value is used only to build the message text, between two resource
                    ' strings. Changing the limit means changing both the comparison above and
                    ' this number.
                    Dim days As Double = 5
                    Dim tip As New CyteRo.MsgBoxTS(Localization.ResourceStrings.GetString(3358), Localization.ResourceStrings.GetString(3388) & days.ToString() & Localization.ResourceStrings.GetString(3416))
                    tip.ShowDialog()
                    Return
                End If
            End If

            dd = New Expenses.ExpenseReport
            dd = ReadTransaction()

            ' A blank or whitespace-only name, or a zero amount, skips the insert, and the ElseIf
            ' branches show exactly one message. The name check comes first, so a record with both
            ' problems reports only the name. A negative amount is not zero and is saved.
            If Trim(dd.XiangMuMingCheng) <> "" And dd.Amount <> 0 Then
                If BsCheckBox2.Checked Then
                    Dim confirm As New CyteRo.MsgBoxGO(Localization.ResourceStrings.GetString(3424), Localization.ResourceStrings.GetString(3436) & dd.Amount.ToString())
                    ' Any result other than OK cancels the save with no message and leaves every
                    ' field as entered.
                    If confirm.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
                        Return
                    End If
                End If

                If ExpenseTracker.ExpenseDataAccess.InsertRecordFromObject(dd) Then
                    ' The total covers all stored records under resource name 2650, including the
                    ' one just inserted.
                    _resultAmount = ExpenseTracker.ExpenseDataAccess.SumAmountByName(Localization.ResourceStrings.GetString(2650))
                    BsTextBox2.Text = _resultAmount.ToString()
                    BsTextBox4.Text = ""
                    RichTextBoxEx1.Text = ""
                    ' With BsCheckBox1 checked the project stays filled for the next entry. Amount
                    ' and note are always cleared after a save.
                    If Not BsCheckBox1.Checked Then
                        BsTextBox1.Text = ""
                        ' Clearing the selection means a later click on the same node raises
                        ' AfterSelect again and refills the project boxes. BsTextBox5 is left as
                        ' it was.
                        TreeView1.SelectedNode = Nothing
                    End If
                    ' The published value is always True and is sent only after a successful
                    ' insert.
                    Messaging.AppContext.MessageHub.Publish(Localization.ResourceStrings.GetString(3454), True)
                    Dim done As New CyteRo.MsgBoxOK(Localization.ResourceStrings.GetString(3462), Localization.ResourceStrings.GetString(3470))
                    done.ShowDialog()
                Else
                    ' A failed insert leaves every entry field unchanged, so the user can save
                    ' again.
                    Dim failed As New CyteRo.MsgBoxErr(Localization.ResourceStrings.GetString(1880), Localization.ResourceStrings.GetString(3484))
                    failed.ShowDialog()
                End If
            ElseIf Trim(dd.XiangMuMingCheng) = "" Then
                Dim tip As New CyteRo.MsgBoxTS(Localization.ResourceStrings.GetString(3358), Localization.ResourceStrings.GetString(3498))
                tip.ShowDialog()
            ElseIf dd.Amount = 0 Then
                Dim tip As New CyteRo.MsgBoxTS(Localization.ResourceStrings.GetString(3358), Localization.ResourceStrings.GetString(3524))
                tip.ShowDialog()
            End If
        End Sub

        Private Sub OnKeepItemClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BsCheckBox1.Click
            ' Each of these three handlers writes its box's Checked value, read in the Click
            ' handler, under the same INI section with its own key. The value is one of two
            ' resource strings, one for checked and one for unchecked.
            CyteRo.BSini.WriteINI(Localization.ResourceStrings.GetString(3222), Localization.ResourceStrings.GetString(3238), CStr(IIf(BsCheckBox1.Checked, Localization.ResourceStrings.GetString(3260), Localization.ResourceStrings.GetString(3546))))
        End Sub

        Private Sub OnConfirmBeforeSaveClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BsCheckBox2.Click
            CyteRo.BSini.WriteINI(Localization.ResourceStrings.GetString(3222), Localization.ResourceStrings.GetString(3266), CStr(IIf(BsCheckBox2.Checked, Localization.ResourceStrings.GetString(3260), Localization.ResourceStrings.GetString(3546))))
        End Sub

        Private Sub OnParentSelectableClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BsCheckBox5.Click
            CyteRo.BSini.WriteINI(Localization.ResourceStrings.GetString(3222), Localization.ResourceStrings.GetString(3288), CStr(IIf(BsCheckBox5.Checked, Localization.ResourceStrings.GetString(3260), Localization.ResourceStrings.GetString(3546))))
        End Sub

        Sub RunBackgroundWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles _recordWorker.DoWork
            ' BsCheckBox3 adds the date range to the query. The text in BsTextBox5 and BsCheckBox4 pick
            ' one of four queries, and the branches cover every combination, so exactly one runs.
            If BsCheckBox3.Checked Then
                If Trim(BsTextBox5.Text) = "" And Not BsCheckBox4.Checked Then
                    ' Each branch runs its query on the worker thread and passes the table through
                    ' Me.Invoke, which waits until OnTableLoaded has run on the UI thread. Every
                    ' query gets resource string 2650 first and 3552 last.
                    Me.Invoke(New EventHandler(AddressOf OnTableLoaded), New Object() {ExpenseTracker.ExpenseDataAccess.QueryRecordsByNameBetweenDates(Localization.ResourceStrings.GetString(2650), DateTimePicker2.Value, DateTimePicker3.Value, Localization.ResourceStrings.GetString(3552))})
                ElseIf Trim(BsTextBox5.Text) <> "" And Not BsCheckBox4.Checked Then
                    Me.Invoke(New EventHandler(AddressOf OnTableLoaded), New Object() {ExpenseTracker.ExpenseDataAccess.QueryRecordsByNameAndDates(Localization.ResourceStrings.GetString(2650), Trim(BsTextBox5.Text), DateTimePicker2.Value, DateTimePicker3.Value, Localization.ResourceStrings.GetString(3552))})
                ElseIf Trim(BsTextBox5.Text) = "" And BsCheckBox4.Checked Then
                    Me.Invoke(New EventHandler(AddressOf OnTableLoaded), New Object() {ExpenseTracker.ExpenseDataAccess.QueryRecordsByNumberBetweenDates(Localization.ResourceStrings.GetString(2650), DateTimePicker2.Value, DateTimePicker3.Value, Localization.ResourceStrings.GetString(3552))})
                ElseIf Trim(BsTextBox5.Text) <> "" And BsCheckBox4.Checked Then
                    Me.Invoke(New EventHandler(AddressOf OnTableLoaded), New Object() {ExpenseTracker.ExpenseDataAccess.QueryRecordsByFullCriteria(Localization.ResourceStrings.GetString(2650), Trim(BsTextBox5.Text), DateTimePicker2.Value, DateTimePicker3.Value, Localization.ResourceStrings.GetString(3552))})
                End If
            Else
                If Trim(BsTextBox5.Text) = "" And Not BsCheckBox4.Checked Then
                    ' Without the date box checked, the same four text and check-box combinations
                    ' pick queries that take no dates.
                    Me.Invoke(New EventHandler(AddressOf OnTableLoaded), New Object() {ExpenseTracker.ExpenseDataAccess.QueryRecordsByKeyword(Localization.ResourceStrings.GetString(2650), Localization.ResourceStrings.GetString(3552))})
                ElseIf Trim(BsTextBox5.Text) <> "" And Not BsCheckBox4.Checked Then
                    Me.Invoke(New EventHandler(AddressOf OnTableLoaded), New Object() {ExpenseTracker.ExpenseDataAccess.QueryRecordsByItemAndName(Localization.ResourceStrings.GetString(2650), Trim(BsTextBox5.Text), Localization.ResourceStrings.GetString(3552))})
                ElseIf Trim(BsTextBox5.Text) = "" And BsCheckBox4.Checked Then
                    Me.Invoke(New EventHandler(AddressOf OnTableLoaded), New Object() {ExpenseTracker.ExpenseDataAccess.QueryRecordsByNumber(Localization.ResourceStrings.GetString(2650), Localization.ResourceStrings.GetString(3552))})
                ElseIf Trim(BsTextBox5.Text) <> "" And BsCheckBox4.Checked Then
                    Me.Invoke(New EventHandler(AddressOf OnTableLoaded), New Object() {ExpenseTracker.ExpenseDataAccess.QueryRecordsByNameAndNumber(Localization.ResourceStrings.GetString(2650), Trim(BsTextBox5.Text), Localization.ResourceStrings.GetString(3552))})
                End If
            End If
        End Sub

        Sub OnWorkCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles _recordWorker.RunWorkerCompleted
            ' The user may have closed the progress form before the work ends, so it is only
            ' closed while it is not disposed.
            If _progressForm IsNot Nothing Then
                If Not _progressForm.IsDisposed Then
                    _progressForm.ForceClose()
                End If
            End If
            ' An exception thrown in RunBackgroundWork, including one from a query, arrives here
            ' as e.Error. It is shown after the progress form is closed. If OnTableLoaded did not
            ' run, the grid keeps its earlier table.
            If e.Error IsNot Nothing Then
                Dim failed As New CyteRo.MsgBoxErr(Localization.ResourceStrings.GetString(1880), e.Error.Message)
                failed.ShowDialog()
            End If
        End Sub

        ''' <summary>
        ''' Runs on the UI thread through Invoke. Its signature matches EventHandler, so the
        ''' DataTable arrives as the sender argument. _detailTable holds only the latest result.
        ''' </summary>
        Private Sub OnTableLoaded(ByVal d As System.Data.DataTable, ByVal e As System.EventArgs)
            _detailTable = d
            BsDataGridView1.BSAddSetData(_detailTable)
        End Sub

        ''' <summary>
        ''' Clicks while the worker is busy are ignored. A new progress form is made when none
        ''' exists or the last one was disposed, for example after the user closed it; otherwise the
        ''' existing one is shown again. It is shown before RunWorkerAsync, so OnWorkCompleted has a
        ''' form to close.
        ''' </summary>
        Private Sub OnQueryClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BsButton3.Click
            If Not _recordWorker.IsBusy Then
                If _progressForm Is Nothing Then
                    _progressForm = New ProgressDialogs.ProgressForm
                    _progressForm.Show(Me)
                ElseIf _progressForm.IsDisposed Then
                    _progressForm = New ProgressDialogs.ProgressForm
                    _progressForm.Show(Me)
                Else
                    _progressForm.Show(Me)
                End If
                _recordWorker.RunWorkerAsync()
            End If
        End Sub

        ''' <summary>
        ''' Copies values of report into row rowIndex. For each grid column, a hashtable in
        ''' report.Records matches when its 3310 or 3318 entry equals the header text. Its 3318
        ''' entry then names an ExpenseReport property, which is read by reflection and written to
        ''' the cell looked up by header. Any exception, such as a missing property, column or
        ''' entry, stops the copy and returns False; cells already written stay changed.
        ''' </summary>
        Private Function UpdateRow(ByVal rowIndex As Integer, ByVal report As Expenses.ExpenseReport) As Boolean
            Try
                For col As Integer = 0 To BsDataGridView1.Columns.Count - 1
                    Dim header As String = CStr(BsDataGridView1.Columns(col).HeaderText)
                    For Each field As Hashtable In report.Records.ToArray()
                        If field(Localization.ResourceStrings.GetString(3310)).ToString() = header Or field(Localization.ResourceStrings.GetString(3318)).ToString() = header Then
                            Dim reportType As Type = GetType(Expenses.ExpenseReport)
                            BsDataGridView1.Rows(rowIndex).Cells(header).Value = reportType.GetProperty(field(Localization.ResourceStrings.GetString(3318)).ToString()).GetValue(report, Nothing)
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
