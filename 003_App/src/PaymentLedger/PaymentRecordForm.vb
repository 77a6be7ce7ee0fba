' Lists expense records for a date range in a grid, lets the user narrow them by up to three text
' criteria, and opens, deletes or exports rows. Queries run on one of two background workers:
' BackgroundWorker1 fetches everything between the two date pickers, and BackgroundWorker2 also
' applies a criteria list. Both hand their DataTable to pllongdate on the UI thread. The shared fk
' progress form is shown when a search starts from BsButton1 and is closed by whichever worker
' finishes. Row actions rebuild an ExpenseReport from the grid's cells by matching column headers
' against the report's Records descriptors, then reload it by Id.
Namespace PaymentLedger
Friend Class PaymentRecordForm

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub 财务记录_Load(sender As Object, e As EventArgs) Handles Me.Load

        Dim jt As Date = Today
        ' Today already carries a midnight time, so ksrq equals jt, and jsrq is the last whole
        ' second of that day. For example, the range becomes 00:00:00 to 23:59:59 on the same
        ' date, and the first query uses it.
        Dim ksrq As Date = New Date(jt.Year, jt.Month, jt.Day, 0, 0, 0)
        Dim jsrq As Date = New Date(jt.Year, jt.Month, jt.Day, 23, 59, 59)

        Me.DateTimePicker1.Value = ksrq
        Me.DateTimePicker2.Value = jsrq

        ' The first load runs without the progress form, so fk is still Nothing when
        ' RunWorkerCompleted fires and nothing is closed.
        Me.BackgroundWorker1.RunWorkerAsync()

    End Sub

    '查询数据
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork

        ' Runs off the UI thread, so the query result is passed through Invoke and pllongdate
        ' binds it on the UI thread. Control.Invoke passes a single argument to an EventHandler as
        ' its sender, which is how the DataTable reaches pllongdate's dt parameter.
        Me.Invoke(New EventHandler(AddressOf pllongdate), ExpenseTracker.ExpenseDataAccess.QueryRecordsBetweenDates(Me.DateTimePicker1.Value, Me.DateTimePicker2.Value, ""))

    End Sub


    ''' <summary>
    ''' Holds the last table bound to the grid; each query replaces it rather than merging rows.
    ''' </summary>
    Private dtt As New DataTable

    ''' <summary>
    ''' Shared by both workers, so a criteria search and the full date-range search are displayed
    ''' the same way.
    ''' </summary>
    Private Sub pllongdate(ByVal dt As DataTable, ByVal e As EventArgs)
        dtt = dt
        '添加到控件
        Me.BsDataGridView1.BSAddSetData(dtt)

    End Sub

    ''' <summary>
    ''' One progress form is shared by both searches. It is recreated after disposal and closed by
    ''' either worker's completion handler.
    ''' </summary>
    Dim fk As ProgressDialogs.ProgressForm
    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted

        Dim zxb As Boolean

        ' zxb is True only when a form exists and has not been disposed, so ForceClose is never
        ' called on a disposed form.
        If fk Is Nothing Then
            zxb = False
        Else
            zxb = Not fk.IsDisposed
        End If

        If zxb Then fk.ForceClose()

        ' An exception thrown in DoWork, including one from the query, arrives here as e.Error and
        ' is shown after the progress form is closed.
        If e.Error IsNot Nothing Then
            Dim msgErr As New CyteRo.MsgBoxErr(Localization.ResourceStrings.qjg(1880), e.Error.Message)
            msgErr.ShowDialog()
        End If

    End Sub

    ''' <summary>
    ''' Closes the form and reports errors the same way as BackgroundWorker1's handler, for the
    ''' criteria search.
    ''' </summary>
    Private Sub BackgroundWorker2_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker2.RunWorkerCompleted

        Dim zxb As Boolean

        If fk Is Nothing Then
            zxb = False
        Else
            zxb = Not fk.IsDisposed
        End If

        If zxb Then fk.ForceClose()

        If e.Error IsNot Nothing Then
            Dim msgErr As New CyteRo.MsgBoxErr(Localization.ResourceStrings.qjg(1880), e.Error.Message)
            msgErr.ShowDialog()
        End If

    End Sub

    Private Sub BackgroundWorker2_DoWork(ByVal d As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork

        ' The check box chooses between the Like variant and the exact-match variant of the
        ' criteria query. Both take the criteria list from e.Argument and the same date range.
        If Me.BsCheckBox1.Checked Then

            Me.Invoke(New EventHandler(AddressOf pllongdate), ExpenseTracker.ExpenseDataAccess.QueryRecordsByCriteriaLike(e.Argument, Me.DateTimePicker1.Value, Me.DateTimePicker2.Value, ""))

        Else

            Me.Invoke(New EventHandler(AddressOf pllongdate), ExpenseTracker.ExpenseDataAccess.QueryRecordsByCriteria(e.Argument, Me.DateTimePicker1.Value, Me.DateTimePicker2.Value, ""))

        End If

    End Sub


    ''' <summary>
    ''' Clears only the three criteria inputs; the date pickers keep their range.
    ''' </summary>
    Private Sub BsButton2_Click(sender As Object, e As EventArgs) Handles BsButton2.Click

        Me.BsTextBox4.Text = ""
        Me.ComboBox1.Text = ""
        Me.BsTextBox9.Text = ""

    End Sub

    Private Sub BsButton1_Click(sender As Object, e As EventArgs) Handles BsButton1.Click
        '查询

        Dim tj As New List(Of Pairing.StringPair)

        ' Each non-empty input adds one key/value pair, with the key taken from the resource
        ' table. An empty field contributes no criterion.
        If Me.BsTextBox4.Text <> "" Then
            tj.Add(New Pairing.StringPair(Localization.ResourceStrings.qjg(4414), Me.BsTextBox4.Text))
        End If

        ' A combo box text equal to qjg(4278) is treated like an empty selection and adds no
        ' criterion.
        If Me.ComboBox1.Text <> "" And Me.ComboBox1.Text <> Localization.ResourceStrings.qjg(4278) Then
            tj.Add(New Pairing.StringPair(Localization.ResourceStrings.qjg(4450), Me.ComboBox1.Text))
        End If

        If Me.BsTextBox9.Text <> "" Then
            tj.Add(New Pairing.StringPair(Localization.ResourceStrings.qjg(4468), Me.BsTextBox9.Text))
        End If

        ' With at least one pair the criteria worker runs; with none the search falls back to the
        ' plain date-range query. Checking both IsBusy flags keeps at most one query running, so a
        ' click during a search does nothing.
        If tj.Count > 0 Then

            If Not Me.BackgroundWorker2.IsBusy And Not Me.BackgroundWorker1.IsBusy Then

                Me.BackgroundWorker2.RunWorkerAsync(tj)

                ' Reuses the progress form while it is still alive and otherwise creates a new
                ' one, since a disposed form cannot be shown again.
                If fk Is Nothing Then
                    fk = New ProgressDialogs.ProgressForm
                    fk.Show(Me)
                Else
                    If fk.IsDisposed Then
                        fk = New ProgressDialogs.ProgressForm
                        fk.Show(Me)
                    Else
                        fk.Show(Me)
                    End If
                End If

            End If

        Else

            If Not Me.BackgroundWorker1.IsBusy And Not Me.BackgroundWorker2.IsBusy Then

                Me.BackgroundWorker1.RunWorkerAsync()

                If fk Is Nothing Then
                    fk = New ProgressDialogs.ProgressForm
                    fk.Show(Me)
                Else
                    If fk.IsDisposed Then
                        fk = New ProgressDialogs.ProgressForm
                        fk.Show(Me)
                    Else
                        fk.Show(Me)
                    End If
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Copies the record's property values into row rowIndex. For each column, every Records
    ''' descriptor whose qjg(3310) or qjg(3318) entry equals the header names a property, which is
    ''' read by reflection. Any exception stops the copy and returns False, leaving cells already
    ''' written in place.
    ''' </summary>
    Private Function WriteRecordToRow(ByVal rowIndex As Integer, ByVal record As Expenses.ExpenseReport) As Boolean

        Try

            For i As Integer = 0 To Me.BsDataGridView1.Columns.Count - 1

                Dim headerText As String = Me.BsDataGridView1.Columns(i).HeaderText

                For Each ht As Hashtable In record.Records.ToArray()

                    If ht(Localization.ResourceStrings.qjg(3310)).ToString() = headerText Or ht(Localization.ResourceStrings.qjg(3318)).ToString() = headerText Then

                        Dim tp As Type = GetType(Expenses.ExpenseReport)
                        Me.BsDataGridView1.Rows(rowIndex).Cells(headerText).Value = tp.GetProperty(ht(Localization.ResourceStrings.qjg(3318)).ToString()).GetValue(record, Nothing)

                    End If

                Next

            Next

        Catch ex As Exception
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Works in the opposite direction to WriteRecordToRow. It starts from a fresh ExpenseReport
    ''' and fills each property whose descriptor matches a column header, converting the cell value
    ''' according to the descriptor's qjg(3326) entry. On an exception the partly filled report is
    ''' still returned.
    ''' </summary>
    Private Function ReadRecordFromRow(ByVal rowIndex As Integer) As Expenses.ExpenseReport

        Dim sj As New Expenses.ExpenseReport

        Try

            For i As Integer = 0 To Me.BsDataGridView1.Columns.Count - 1

                Dim headerText As String = Me.BsDataGridView1.Columns(i).HeaderText

                For Each ht As Hashtable In sj.Records.ToArray()

                    If ht(Localization.ResourceStrings.qjg(3310)).ToString() = headerText Or ht(Localization.ResourceStrings.qjg(3318)).ToString() = headerText Then

                        Dim tp As Type = GetType(Expenses.ExpenseReport)

                        ' The type entry picks the conversion: CInt, CDec, a date, or the raw cell
                        ' value. For example, a cell holding "12" in the CInt branch sets the
                        ' property to the integer 12.
                        Select Case ht(Localization.ResourceStrings.qjg(3326)).ToString()
                            Case Localization.ResourceStrings.qjg(3334)
                                tp.GetProperty(ht(Localization.ResourceStrings.qjg(3318)).ToString()).SetValue(sj, CInt(Me.BsDataGridView1.Rows(rowIndex).Cells(headerText).Value), Nothing)
                            Case Localization.ResourceStrings.qjg(3342)
                                tp.GetProperty(ht(Localization.ResourceStrings.qjg(3318)).ToString()).SetValue(sj, CDec(Me.BsDataGridView1.Rows(rowIndex).Cells(headerText).Value), Nothing)
                            Case Localization.ResourceStrings.qjg(3350)
                                ' The date is parsed, formatted with the pattern qjg(1838) and
                                ' parsed again, so any part of the value the pattern leaves out is
                                ' dropped before the property is set.
                                tp.GetProperty(ht(Localization.ResourceStrings.qjg(3318)).ToString()).SetValue(sj, Convert.ToDateTime(Format(Convert.ToDateTime(Me.BsDataGridView1.Rows(rowIndex).Cells(headerText).Value), Localization.ResourceStrings.qjg(1838))), Nothing)
                            Case Else
                                tp.GetProperty(ht(Localization.ResourceStrings.qjg(3318)).ToString()).SetValue(sj, Me.BsDataGridView1.Rows(rowIndex).Cells(headerText).Value, Nothing)
                        End Select

                    End If

                Next

            Next

        Catch ex As Exception
            Return sj
        End Try

        Return sj

    End Function

    ''' <summary>
    ''' Bound to both the menu item and BsButton6. Only the Id is taken from the grid; the full
    ''' record is reloaded by FindRecordByIdReflective, and the form opens only when the loaded Id
    ''' is positive. Any exception, for instance when there is no current cell, ends the handler
    ''' without a message.
    ''' </summary>
    Private Sub 查看ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 查看ToolStripMenuItem.Click, BsButton6.Click

        Try

            Dim sj As New Expenses.ExpenseReport
            sj = ReadRecordFromRow(Me.BsDataGridView1.CurrentCell.RowIndex)
            sj = ExpenseTracker.ExpenseDataAccess.FindRecordByIdReflective(sj.Id)

            If sj.Id > 0 Then

                Dim frm As New ExpenseEntryForms.ExpenseEntryForm(sj, False)
                frm.ShowDialog()

            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Uses the same lookup as 查看 but opens the record in DataGridViewerForm instead of the entry
    ''' form.
    ''' </summary>
    Private Sub 收付款记录ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 收付款记录ToolStripMenuItem.Click

        Try

            Dim sj As New Expenses.ExpenseReport
            sj = ReadRecordFromRow(Me.BsDataGridView1.CurrentCell.RowIndex)
            sj = ExpenseTracker.ExpenseDataAccess.FindRecordByIdReflective(sj.Id)

            If sj.Id > 0 Then

                Dim frm As New DataGridForms.DataGridViewerForm(sj, False)
                frm.ShowDialog()

            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the current row's record after confirmation. The grid row is removed only when
    ''' DeleteRecord reports success; otherwise the row stays and an error is shown.
    ''' </summary>
    Private Sub 删除ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 删除ToolStripMenuItem.Click, BsButton3.Click

        Try

            Dim sj As New Expenses.ExpenseReport
            sj = ReadRecordFromRow(Me.BsDataGridView1.CurrentCell.RowIndex)

            If sj.Id > 0 Then

                Dim msg As New CyteRo.MsgBoxGO("警告", Localization.ResourceStrings.qjg(4484))

                Dim cto As Boolean
                cto = (msg.ShowDialog() = Windows.Forms.DialogResult.OK)

                If cto Then

                    If ExpenseTracker.ExpenseDataAccess.DeleteRecord(sj.Id) Then

                        Me.BsDataGridView1.Rows.RemoveAt(Me.BsDataGridView1.CurrentCell.RowIndex)

                        Dim msgOk As New CyteRo.MsgBoxOK("提示", Localization.ResourceStrings.qjg(3732))
                        msgOk.ShowDialog()

                    Else

                        Dim msgErr As New CyteRo.MsgBoxErr(Localization.ResourceStrings.qjg(1880), Localization.ResourceStrings.qjg(3744))
                        msgErr.ShowDialog()

                    End If

                End If

            End If

        Catch ex As Exception
        End Try

    End Sub

    Private Sub 全选ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 全选ToolStripMenuItem.Click

        Me.BsDataGridView1.BSAllSelect()

    End Sub

    Private Sub 反选ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 反选ToolStripMenuItem.Click

        Me.BsDataGridView1.BSReverseSelect()

    End Sub

    ''' <summary>
    ''' Receives an ID and row index i from the grid and deletes that record. BSDeleteIDOK is called
    ''' back with the same pair only on success; no callback is made when DeleteRecord returns
    ''' False.
    ''' </summary>
    Private Sub BsDataGridView1_BSDeleteID(ByVal ID As Long, ByVal i As Integer) Handles BsDataGridView1.BSDeleteID

        Dim cto As Boolean
        cto = ExpenseTracker.ExpenseDataAccess.DeleteRecord(ID)

        If cto Then
            Me.BsDataGridView1.BSDeleteIDOK(ID, i)
        End If

    End Sub

    Private Sub BsDataGridView1_BSDeleteOK() Handles BsDataGridView1.BSDeleteOK

        Dim msg As New CyteRo.MsgBoxOK("提示", "刪除成功！")
        msg.ShowDialog()

    End Sub

    ''' <summary>
    ''' Deletes several rows. After confirmation the grid's BSDelete is called, and the per-ID
    ''' deletion and the final message are handled by the BSDeleteID and BSDeleteOK handlers when
    ''' the grid raises those events.
    ''' </summary>
    Private Sub 删除选中项ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 删除选中项ToolStripMenuItem.Click

        '删除

        Dim msg As New CyteRo.MsgBoxGO("警告", "你确定要刪除这些项目吗，此操作不可恢复？")

        Dim cto As Boolean

        cto = (msg.ShowDialog() = Windows.Forms.DialogResult.OK)

        If cto Then

            Me.BsDataGridView1.BSDelete()

        End If

    End Sub

    Private Sub BsButton7_Click(sender As Object, e As EventArgs) Handles BsButton7.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Exports the grid's current contents, not the cached dtt, to a file the user chooses. When
    ''' the grid has no rows, a message is shown instead.
    ''' </summary>
    Private Sub BsButton4_Click(sender As Object, e As EventArgs) Handles BsButton4.Click

        If Me.BsDataGridView1.Rows.Count > 0 Then

            Dim er As String
            er = ""

            Dim sfd As New SaveFileDialog
            sfd.Filter = Localization.ResourceStrings.qjg(4544)
            ' FilterIndex is 1-based, so the dialog opens with the second entry of the qjg(4544)
            ' filter selected.
            sfd.FilterIndex = 2
            sfd.RestoreDirectory = True
            sfd.FileName = Localization.ResourceStrings.qjg(4398)

            If sfd.ShowDialog() = Windows.Forms.DialogResult.OK Then

                Dim wjm As String = sfd.FileName

                Dim fanhzhi As Boolean
                ' GetDataTable builds a table from the grid, and OutExcelToFile writes it to wjm.
                ' The message shown depends only on its Boolean result.
                fanhzhi = AlneZo.RenroDex.NPOIExcelHelper.OutExcelToFile(AlneZo.RenroDex.NPOIExcelHelper.GetDataTable(Me.BsDataGridView1), wjm, er)

                If fanhzhi Then

                    Dim msg As New CyteRo.MsgBoxOK("提示", Localization.ResourceStrings.qjg(4694))
                    msg.ShowDialog()

                Else

                    Dim msgErr As New CyteRo.MsgBoxErr(Localization.ResourceStrings.qjg(1880), Localization.ResourceStrings.qjg(4708))
                    msgErr.ShowDialog()

                End If

            End If

        Else

            Dim ts As New CyteRo.MsgBoxTS(Localization.ResourceStrings.qjg(3358), Localization.ResourceStrings.qjg(4722))
            ts.ShowDialog()

        End If

    End Sub

End Class
End Namespace
