Namespace App.Billing
    Partial Class MainForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Checks each root in turn and selects the first node whose text contains the search text.
        ''' When no node matches, a message is shown with the search text appended.
        ''' </summary>
        Private Sub PopulateNodes(ByVal st As TreeView, ByVal wenjian As String)
            For Each da As TreeNode In st.Nodes
                If FindNode(da, wenjian) IsNot Nothing Then
                    st.SelectedNode = FindNode(da, wenjian)
                    ShowTreeNode(st.SelectedNode)
                    st.Focus()
                    Return
                End If
            Next
            Dim tip As New CyteRo.MsgBoxTS(cf.ResourceStrings.GetString(3358), cf.ResourceStrings.GetString(3370) & wenjian)
            tip.ShowDialog()
        End Sub

        ''' <summary>
        ''' Depth-first, parent before children. A parent whose text matches is returned even when a
        ''' child would also match.
        ''' </summary>
        Private Function FindNode(ByVal d As TreeNode, ByVal wenjian As String) As TreeNode
            If TextContains(d.Text, wenjian) Then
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

        Private Sub OnTreeAfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)
            If e.Node Is Nothing Then
                Return
            End If
            ' A leaf always fills both project boxes. A node with children only does so while
            ' CheckBox5 is checked.
            If e.Node.Nodes.Count > 0 Then
                If CheckBox5.Checked Then
                    TextBox1.Text = e.Node.Text
                    TextBox5.Text = e.Node.Text
                End If
            Else
                TextBox1.Text = e.Node.Text
                TextBox5.Text = e.Node.Text
            End If
        End Sub

        Private Function ReadTransaction() As Expenses.ExpenseReport
            Dim d As Expenses.ExpenseReport
            Dim e As New Expenses.ExpenseReport
            ' Both dates go through the same format string and back through CDate, so they keep
            ' only what that format writes out.
            e.AddDate = CDate(Format(Now, cf.ResourceStrings.GetString(1838)))
            e.OccurDate = CDate(Format(DateTimePicker1.Value, cf.ResourceStrings.GetString(1838)))
            e.ProjectName = TextBox1.Text
            e.RecordType = cf.ResourceStrings.GetString(2650)
            ' If the text does not parse, TryParse leaves Amount at 0, so SaveRecord rejects it as
            ' a zero amount.
            Decimal.TryParse(TextBox4.Text, e.Amount)
            e.OriginalAmount = e.Amount
            e.Remark = RichTextBox1.Text
            e.RemarkRtf = RichTextBox1.Rtf
            d = e
            Return d
        End Function

        Private Sub OnValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            SaveRecord()
        End Sub

        Private Sub OnKeyPressed2(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
            SaveRecord()
        End Sub

        Private Sub SaveRecord()
            Dim dd As Expenses.ExpenseReport

            ' When CheckStartupFlag returns False, saving is blocked once the range from
            ' GetTodayRange spans 5 or more days.
            If Not CheckStartupFlag() Then
                Dim range As CyteRo.DateRange = CType(GetTodayRange(), CyteRo.DateRange)
                If GetDayDifference(GetRangeStart(range), GetRangeEnd(range)) >= 5 Then
                    Dim days As Double = 5
                    Dim tip As New CyteRo.MsgBoxTS(cf.ResourceStrings.GetString(3358), cf.ResourceStrings.GetString(3388) & days.ToString() & cf.ResourceStrings.GetString(3416))
                    tip.ShowDialog()
                    Return
                End If
            End If

            dd = New Expenses.ExpenseReport
            dd = ReadTransaction()

            ' An empty project name is reported before a zero amount. When both are missing, only
            ' the project message shows.
            If Trim(dd.ProjectName) <> "" And dd.Amount <> 0 Then
                If CheckBox2.Checked Then
                    Dim confirm As New CyteRo.MsgBoxGO(cf.ResourceStrings.GetString(3424), cf.ResourceStrings.GetString(3436) & dd.Amount.ToString())
                    ' A cancelled confirmation returns before any field is cleared, so the entry
                    ' can be edited and saved again.
                    If confirm.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
                        Return
                    End If
                End If

                If IsNumericValue(dd) Then
                    _resultAmount = ConvertToDecimal(cf.ResourceStrings.GetString(2650))
                    TextBox2.Text = _resultAmount.ToString()
                    TextBox4.Text = ""
                    RichTextBox1.Text = ""
                    ' With CheckBox1 checked the project stays filled for the next entry. Amount
                    ' and note are always cleared after a save.
                    If Not CheckBox1.Checked Then
                        TextBox1.Text = ""
                        TreeView1.SelectedNode = Nothing
                    End If
                    AppendMessage(bf.AppContext.mtl, cf.ResourceStrings.GetString(3454), True)
                    Dim done As New CyteRo.MsgBoxOK(cf.ResourceStrings.GetString(3462), cf.ResourceStrings.GetString(3470))
                    done.ShowDialog()
                Else
                    Dim failed As New CyteRo.MsgBoxErr(cf.ResourceStrings.GetString(1880), cf.ResourceStrings.GetString(3484))
                    failed.ShowDialog()
                End If
            ElseIf Trim(dd.ProjectName) = "" Then
                Dim tip As New CyteRo.MsgBoxTS(cf.ResourceStrings.GetString(3358), cf.ResourceStrings.GetString(3498))
                tip.ShowDialog()
            ElseIf dd.Amount = 0 Then
                Dim tip As New CyteRo.MsgBoxTS(cf.ResourceStrings.GetString(3358), cf.ResourceStrings.GetString(3524))
                tip.ShowDialog()
            End If
        End Sub

        Private Sub PrintDateSummary(ByVal sender As Object, ByVal e As System.EventArgs)
            ' The three handlers each store one checkbox under its own key in the same ini
            ' section. Each writes one of two fixed strings for checked and unchecked.
            WriteIniValue(cf.ResourceStrings.GetString(3222), cf.ResourceStrings.GetString(3238), CStr(IIf(CheckBox1.Checked, cf.ResourceStrings.GetString(3260), cf.ResourceStrings.GetString(3546))))
        End Sub

        Private Sub PrintRangeSummary(ByVal sender As Object, ByVal e As System.EventArgs)
            WriteIniValue(cf.ResourceStrings.GetString(3222), cf.ResourceStrings.GetString(3266), CStr(IIf(CheckBox2.Checked, cf.ResourceStrings.GetString(3260), cf.ResourceStrings.GetString(3546))))
        End Sub

        Private Sub PrintTotalSummary(ByVal sender As Object, ByVal e As System.EventArgs)
            WriteIniValue(cf.ResourceStrings.GetString(3222), cf.ResourceStrings.GetString(3288), CStr(IIf(CheckBox5.Checked, cf.ResourceStrings.GetString(3260), cf.ResourceStrings.GetString(3546))))
        End Sub

        Sub RunBackgroundWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
            ' CheckBox3 adds the date range to the query. The text in TextBox5 and CheckBox4 pick
            ' one of four queries, and the branches cover every combination, so exactly one runs.
            If CheckBox3.Checked Then
                If Trim(TextBox5.Text) = "" And Not CheckBox4.Checked Then
                    ' Me.Invoke runs OnTableLoaded on the UI thread, which the grid binding
                    ' requires.
                    Me.Invoke(New EventHandler(AddressOf OnTableLoaded), New Object() {ExpenseTracker.ExpenseDataAccess.QueryRecordsByNameBetweenDates(cf.ResourceStrings.GetString(2650), DateTimePicker1.Value, DateTimePicker2.Value, cf.ResourceStrings.GetString(3552))})
                ElseIf Trim(TextBox5.Text) <> "" And Not CheckBox4.Checked Then
                    ' CDate throws when TextBox5 holds text that is not a date. BackgroundWorker
                    ' then passes the exception to RunWorkerCompleted.
                    Me.Invoke(New EventHandler(AddressOf OnTableLoaded), New Object() {ExpenseTracker.ExpenseDataAccess.QueryRecordsByNameAndDates(cf.ResourceStrings.GetString(2650), CStr(DateTimePicker1.Value), DateTimePicker2.Value, CDate(Trim(TextBox5.Text)), cf.ResourceStrings.GetString(3552))})
                ElseIf Trim(TextBox5.Text) = "" And CheckBox4.Checked Then
                    Me.Invoke(New EventHandler(AddressOf OnTableLoaded), New Object() {ExpenseTracker.ExpenseDataAccess.QueryRecordsByNumberBetweenDates(cf.ResourceStrings.GetString(2650), DateTimePicker1.Value, DateTimePicker2.Value, cf.ResourceStrings.GetString(3552))})
                ElseIf Trim(TextBox5.Text) <> "" And CheckBox4.Checked Then
                    Me.Invoke(New EventHandler(AddressOf OnTableLoaded), New Object() {ExpenseTracker.ExpenseDataAccess.QueryRecordsByFullCriteria(cf.ResourceStrings.GetString(2650), CStr(DateTimePicker1.Value), DateTimePicker2.Value, CDate(Trim(TextBox5.Text)), cf.ResourceStrings.GetString(3552))})
                End If
            Else
                If Trim(TextBox5.Text) = "" And Not CheckBox4.Checked Then
                    Me.Invoke(New EventHandler(AddressOf OnTableLoaded), New Object() {ExpenseTracker.ExpenseDataAccess.QueryRecordsByKeyword(cf.ResourceStrings.GetString(2650), cf.ResourceStrings.GetString(3552))})
                ElseIf Trim(TextBox5.Text) <> "" And Not CheckBox4.Checked Then
                    Me.Invoke(New EventHandler(AddressOf OnTableLoaded), New Object() {ExpenseTracker.ExpenseDataAccess.QueryRecordsByItemAndName(cf.ResourceStrings.GetString(2650), Trim(TextBox5.Text), cf.ResourceStrings.GetString(3552))})
                ElseIf Trim(TextBox5.Text) = "" And CheckBox4.Checked Then
                    Me.Invoke(New EventHandler(AddressOf OnTableLoaded), New Object() {ExpenseTracker.ExpenseDataAccess.QueryRecordsByNumber(cf.ResourceStrings.GetString(2650), cf.ResourceStrings.GetString(3552))})
                ElseIf Trim(TextBox5.Text) <> "" And CheckBox4.Checked Then
                    Me.Invoke(New EventHandler(AddressOf OnTableLoaded), New Object() {ExpenseTracker.ExpenseDataAccess.QueryRecordsByNameAndNumber(cf.ResourceStrings.GetString(2650), Trim(TextBox5.Text), cf.ResourceStrings.GetString(3552))})
                End If
            End If
        End Sub

        Sub OnWorkCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
            ' The user may have closed the progress form before the work ends, so it is only
            ' refreshed while it is not disposed.
            If _currentSelection IsNot Nothing Then
                If Not _currentSelection.IsDisposed Then
                    RefreshView(_currentSelection)
                End If
            End If
        End Sub

        Private Sub OnTableLoaded(ByVal d As System.Data.DataTable, ByVal e As System.EventArgs)
            _detailTable = d
            BindGridData(BsDataGridView1, _detailTable)
        End Sub

        Private Sub OnFormLoad(ByVal sender As Object, ByVal e As System.EventArgs)
            ' RunWorkerAsync throws InvalidOperationException while the worker is busy. The
            ' progress form is reused unless it was never made or has been disposed.
            If Not LazyHelper.IsBusy Then
                If _currentSelection Is Nothing Then
                    _currentSelection = New ProgressDialogs.ProgressForm
                    _currentSelection.Show(Me)
                ElseIf _currentSelection.IsDisposed Then
                    _currentSelection = New ProgressDialogs.ProgressForm
                    _currentSelection.Show(Me)
                Else
                    _currentSelection.Show(Me)
                End If
                LazyHelper.RunWorkerAsync()
            End If
        End Sub

        Private Function CheckFieldValues(ByVal rowIndex As Integer, ByVal report As Expenses.ExpenseReport) As Boolean
            Try
                ' The header text is also used as the cell key, so it must match the column name.
                ' A field matches by either of its two keys, but the value is always read from the
                ' property named by the second key.
                For col As Integer = 0 To BsDataGridView1.Columns.Count - 1
                    Dim header As String = CStr(GetColumnHeader(BsDataGridView1.Columns(col)))
                    For Each field As Hashtable In CType(report.Records, Hashtable())
                        If field(cf.ResourceStrings.GetString(3310)).ToString() = header Or field(cf.ResourceStrings.GetString(3318)).ToString() = header Then
                            Dim reportType As Type = GetType(Expenses.ExpenseReport)
                            BsDataGridView1.Rows(rowIndex).Cells(header).Value = reportType.GetProperty(field(cf.ResourceStrings.GetString(3318)).ToString()).GetValue(report, Nothing)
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
