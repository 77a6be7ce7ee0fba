' Lists ledger records for a date range, searches them by up to three field criteria, and lets the
' user view, delete or export the rows shown in the grid. Queries run on two BackgroundWorkers:
' BackgroundWorker1 for plain date queries, including the one started on load, and
' BackgroundWorker2 for criteria searches. Each worker passes its DataTable back to the UI thread
' through Invoke into LoadDataToGrid. The shared ProgressForm MM1 is shown when a search starts
' and force-closed by whichever worker completes. Grid rows and LedgerRecord objects are converted
' in both directions by reflection, matching column header text against the field metadata in
' record.Rows.
Imports App.Accounting
Imports Ledger
Imports LedgerForms
Imports Localization
Imports Pairing
Imports ProgressDialogs

Namespace App.Export
Friend Class ExportForm

    ''' <summary>
    ''' Holds the table most recently bound to the grid; each load replaces it.
    ''' </summary>
    Private DBbbs As System.Data.DataTable = New DataTable

    ''' <summary>
    ''' Progress window for searches; it can be Nothing or already disposed, so every use checks
    ''' both before showing or closing it.
    ''' </summary>
    Private MM1 As ProgressForm

    Public Sub New()
        InitializeComponent()

    End Sub

    Private Sub ExportForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim dt, mn, mx As Date

        dt = Date.Today

        ' The default range covers the whole of today, e.g. 00:00:00 to 23:59:59 on the current
        ' date.
        mn = New Date(dt.Year, dt.Month, dt.Day, 0, 0, 0)
        mx = New Date(dt.Year, dt.Month, dt.Day, 23, 59, 59)

        Me.DateTimePicker1.Value = mn
        Me.DateTimePicker2.Value = mx

        ' The first load runs without a progress window, so MM1 is still Nothing when
        ' BackgroundWorker1 completes and nothing is closed then.
        Me.BackgroundWorker1.RunWorkerAsync()

    End Sub

#Region "DoWork_窗体1"

    ''' <summary>
    ''' 查询_自动化处理
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim iss As Boolean

        ' The radio button chooses between the filtered and the sorted date query; the blank last
        ' argument is passed unchanged.
        iss = Me.BsRadioButton1.Checked

        If iss Then
            ' The query runs on the worker thread; Invoke moves the resulting table to the UI
            ' thread, where Windows Forms passes the single argument as the handler's first
            ' parameter.
            Me.Invoke(New EventHandler(AddressOf Me.LoadDataToGrid), LedgerQueries.QueryRecordsByDateFiltered(Me.DateTimePicker1.Value, Me.DateTimePicker2.Value, ""))
        Else
            Me.Invoke(New EventHandler(AddressOf Me.LoadDataToGrid), LedgerQueries.QueryRecordsByDateSorted(Me.DateTimePicker1.Value, Me.DateTimePicker2.Value, ""))
        End If

    End Sub

    ''' <summary>
    ''' Runs on the UI thread through Invoke, so it can touch the grid directly.
    ''' </summary>
    Private Sub LoadDataToGrid(bbs As DataTable, e As System.EventArgs)
        DBbbs = bbs
        Me.BsDataGridView1.BSAddSetData(DBbbs)
    End Sub

    ''' <summary>
    ''' Closes the progress window before reporting any error, so an exception in DoWork still
    ''' dismisses it; the error text comes from e.Error.Message.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As System.Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted

        Dim iss, iisss As Boolean
        iss = MM1 IsNot Nothing

        If iss Then
            iisss = Not Me.MM1.IsDisposed

            If iisss Then
                Me.MM1.ForceClose()
            End If
        End If

        If e.Error IsNot Nothing Then
            Dim msgErr As New CyteRo.MsgBoxErr(ResourceStrings.GetString(1880), e.Error.Message)
            msgErr.ShowDialog()
        End If

    End Sub

#End Region
#Region "DoWork_窗体2"

    ''' <summary>
    ''' 按条件查询_自动化处理
    ''' </summary>
    Private Sub BackgroundWorker2_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork
        ' The checkbox and the radio button together pick one of four search queries, 2 by 2;
        ' e.Argument is the criteria list built in BsButton1_Click.
        Dim isl, iss, iisss As Boolean

        isl = Me.BsCheckBox1.Checked

        If isl Then
            iss = Me.BsRadioButton1.Checked

            If iss Then
                Me.Invoke(New EventHandler(AddressOf Me.LoadDataToGrid), LedgerQueries.SearchByFieldsQuoted(CType(e.Argument, List(Of StringPair)), Me.DateTimePicker1.Value, Me.DateTimePicker2.Value, ""))
            Else
                Me.Invoke(New EventHandler(AddressOf Me.LoadDataToGrid), LedgerQueries.SearchByFieldsWrapped(CType(e.Argument, List(Of StringPair)), Me.DateTimePicker1.Value, Me.DateTimePicker2.Value, ""))
            End If

        Else
            iisss = Me.BsRadioButton1.Checked

            If iisss Then
                Me.Invoke(New EventHandler(AddressOf Me.LoadDataToGrid), LedgerQueries.SearchByFieldsWithDates(CType(e.Argument, List(Of StringPair)), Me.DateTimePicker1.Value, Me.DateTimePicker2.Value, ""))
            Else
                Me.Invoke(New EventHandler(AddressOf Me.LoadDataToGrid), LedgerQueries.SearchByFieldsWithDatesPlain(CType(e.Argument, List(Of StringPair)), Me.DateTimePicker1.Value, Me.DateTimePicker2.Value, ""))
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same cleanup as BackgroundWorker1's completion: the window closes first, then any DoWork
    ''' exception is shown.
    ''' </summary>
    Private Sub BackgroundWorker2_RunWorkerCompleted(sender As System.Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker2.RunWorkerCompleted

        Dim iss, iisss As Boolean
        iss = MM1 IsNot Nothing

        If iss Then
            iisss = Not Me.MM1.IsDisposed

            If iisss Then
                Me.MM1.ForceClose()
            End If
        End If

        If e.Error IsNot Nothing Then
            Dim msgErr As New CyteRo.MsgBoxErr(ResourceStrings.GetString(1880), e.Error.Message)
            msgErr.ShowDialog()
        End If

    End Sub

#End Region

    ''' <summary>
    ''' 清空
    ''' </summary>
    Private Sub BsButton2_Click(sender As System.Object, e As System.EventArgs) Handles BsButton2.Click
        ' Clears only the three criteria inputs; the grid keeps its rows until the next search.
        Me.BsTextBox4.Text = ""
        Me.ComboBox1.Text = ""
        Me.BsTextBox9.Text = ""
    End Sub

#Region "窗体1_搜索"
    ''' <summary>
    ''' 搜索
    ''' </summary>
    Private Sub BsButton1_Click(sender As System.Object, e As System.EventArgs) Handles BsButton1.Click
        Dim mlt As List(Of StringPair)
        Dim istxt4, iscmb, istxt9, isfield, isgezu, isgezu0, iss, iss0, isdisp, isdisp0 As Boolean

        ' Each entered criterion becomes a pair of a resource-string field key and the typed text;
        ' empty inputs add nothing.
        mlt = New List(Of StringPair)

        istxt4 = Me.BsTextBox4.Text <> ""
        If istxt4 Then
            mlt.Add(New StringPair(ResourceStrings.GetString(4414), Me.BsTextBox4.Text))
        End If

        ' The combo box counts only when it is non-empty and differs from the text of resource
        ' string 4278.
        iscmb = Me.ComboBox1.Text <> "" And Me.ComboBox1.Text <> ResourceStrings.GetString(4278)
        If iscmb Then
            mlt.Add(New StringPair(ResourceStrings.GetString(22284), Me.ComboBox1.Text))
        End If

        istxt9 = Me.BsTextBox9.Text <> ""
        If istxt9 Then
            mlt.Add(New StringPair(ResourceStrings.GetString(4468), Me.BsTextBox9.Text))
        End If

        ' With no criteria the click re-runs the date query on BackgroundWorker1. If, for example,
        ' only BsTextBox9 is filled, the list holds one pair and BackgroundWorker2 searches with
        ' it.
        isfield = mlt.Count > 0

        If isfield Then
            ' Both workers must be idle; otherwise the click does nothing, and no progress window
            ' appears.
            isgezu = Not Me.BackgroundWorker2.IsBusy And Not Me.BackgroundWorker1.IsBusy

            If isgezu Then
                Me.BackgroundWorker2.RunWorkerAsync(mlt)

                ' The progress window is created when missing or disposed and reused otherwise. It
                ' is shown after RunWorkerAsync, and the completion handler runs on this UI
                ' thread, so the window exists by the time it is closed.
                iss = MM1 Is Nothing
                If iss Then
                    MM1 = New ProgressForm
                    MM1.Show(Me)
                Else
                    isdisp = MM1.IsDisposed
                    If isdisp Then
                        MM1 = New ProgressForm
                        MM1.Show(Me)
                    Else
                        MM1.Show(Me)
                    End If
                End If
            End If

        Else
            isgezu0 = Not Me.BackgroundWorker1.IsBusy And Not Me.BackgroundWorker2.IsBusy

            If isgezu0 Then
                Me.BackgroundWorker1.RunWorkerAsync()

                iss0 = MM1 Is Nothing
                If iss0 Then
                    MM1 = New ProgressForm
                    MM1.Show(Me)
                Else
                    isdisp0 = MM1.IsDisposed
                    If isdisp0 Then
                        MM1 = New ProgressForm
                        MM1.Show(Me)
                    Else
                        MM1.Show(Me)
                    End If
                End If
            End If
        End If

    End Sub
#End Region

    ''' <summary>
    ''' For each grid column, scans the record's field metadata for an entry whose key 3310 or 3318
    ''' value equals the header text, then reads the property named by key 3318 into that cell. Any
    ''' exception returns False, leaving cells already written in place.
    ''' </summary>
    Private Function FillRowFromRecord(rowIndex As Integer, record As LedgerRecord) As Boolean
        Dim colName As String
        Dim isMatch As Boolean
        Dim recordType As Type

        Try
            For i As Integer = 0 To Me.BsDataGridView1.Columns.Count - 1
                colName = Me.BsDataGridView1.Columns(i).HeaderText

                For Each field As Hashtable In record.Rows.ToArray()
                    isMatch = field(ResourceStrings.GetString(3310)).ToString() = colName Or field(ResourceStrings.GetString(3318)).ToString() = colName

                    If isMatch Then
                        recordType = GetType(LedgerRecord)
                        Me.BsDataGridView1.Rows(rowIndex).Cells(colName).Value = recordType.GetProperty(field(ResourceStrings.GetString(3318)).ToString()).GetValue(record, Nothing)
                    End If
                Next
            Next

        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Builds a new LedgerRecord from a grid row, converting each matched cell by the field's type
    ''' tag (key 3326): CInt, CDec, a date or the raw value.
    ''' </summary>
    Private Function ReadRecordFromRow(rowIndex As Integer) As LedgerRecord
        Dim record As LedgerRecord
        Dim colName, fieldType As String
        Dim isMatch As Boolean
        Dim recordType As Type

        record = New LedgerRecord

        Try
            For i As Integer = 0 To Me.BsDataGridView1.Columns.Count - 1
                colName = Me.BsDataGridView1.Columns(i).HeaderText

                For Each field As Hashtable In record.Rows.ToArray()
                    isMatch = field(ResourceStrings.GetString(3310)).ToString() = colName Or field(ResourceStrings.GetString(3318)).ToString() = colName

                    If isMatch Then
                        recordType = GetType(LedgerRecord)
                        fieldType = field(ResourceStrings.GetString(3326)).ToString()

                        If fieldType = ResourceStrings.GetString(3334) Then
                            recordType.GetProperty(field(ResourceStrings.GetString(3318)).ToString()).SetValue(record, CInt(Me.BsDataGridView1.Rows(rowIndex).Cells(colName).Value), Nothing)
                        ElseIf fieldType = ResourceStrings.GetString(3342) Then
                            recordType.GetProperty(field(ResourceStrings.GetString(3318)).ToString()).SetValue(record, CDec(Me.BsDataGridView1.Rows(rowIndex).Cells(colName).Value), Nothing)
                        ElseIf fieldType = ResourceStrings.GetString(3350) Then
                            ' The date is formatted with the pattern from resource 1838 and parsed
                            ' back, so the value keeps only the precision that pattern shows.
                            recordType.GetProperty(field(ResourceStrings.GetString(3318)).ToString()).SetValue(record, Convert.ToDateTime(Format(Convert.ToDateTime(Me.BsDataGridView1.Rows(rowIndex).Cells(colName).Value), ResourceStrings.GetString(1838))), Nothing)
                        Else
                            recordType.GetProperty(field(ResourceStrings.GetString(3318)).ToString()).SetValue(record, Me.BsDataGridView1.Rows(rowIndex).Cells(colName).Value, Nothing)
                        End If
                    End If
                Next
            Next

        Catch ex As Exception
            ' On any conversion failure the partly filled record is returned; fields not reached
            ' keep their defaults, which callers see through the ID check.
            Return record
        End Try

        Return record
    End Function

    ''' <summary>
    ''' 查看
    ''' </summary>
    Private Sub ViewRecord(sender As System.Object, e As System.EventArgs) Handles BsButton6.Click, 查看ToolStripMenuItem.Click
        Dim isok As Boolean
        Dim frm As LedgerEntryForm

        Try
            Dim record As New LedgerRecord

            ' Only the ID from the grid row is used: the record is then reloaded by that ID before
            ' the entry form opens.
            record = ReadRecordFromRow(Me.BsDataGridView1.CurrentCell.RowIndex)
            record = CType(LedgerQueries.MapRecordByReflection(record.ID), LedgerRecord)

            ' Records with ID 0 or less open no form. Any exception, for example when there is no
            ' current cell, is swallowed and nothing happens.
            isok = record.ID > 0

            If isok Then
                frm = New LedgerEntryForm(record, False)
                frm.ShowDialog()
            End If

        Catch ex As Exception
        End Try

    End Sub

#Region "删除"
    ''' <summary>
    ''' 删除
    ''' </summary>
    Private Sub DeleteRecord(sender As System.Object, e As System.EventArgs) Handles BsButton3.Click, 删除ToolStripMenuItem.Click
        Dim isok, isconfirm, isdel As Boolean
        Dim msgGo As CyteRo.MsgBoxGO
        Dim msgOk As CyteRo.MsgBoxOK
        Dim msgErr As CyteRo.MsgBoxErr

        Try
            Dim record As New LedgerRecord

            record = ReadRecordFromRow(Me.BsDataGridView1.CurrentCell.RowIndex)

            ' Nothing is asked or deleted unless the row yields a positive ID.
            isok = record.ID > 0

            If isok Then
                msgGo = New CyteRo.MsgBoxGO(ResourceStrings.GetString(3424), ResourceStrings.GetString(4484))
                isconfirm = msgGo.ShowDialog() = DialogResult.OK

                If isconfirm Then
                    ' A True result removes the current row from the grid and reports success;
                    ' False leaves the row and shows an error.
                    isdel = LedgerQueries.HasChildRecords(record.ID)

                    If isdel Then
                        Me.BsDataGridView1.Rows.RemoveAt(Me.BsDataGridView1.CurrentCell.RowIndex)
                        msgOk = New CyteRo.MsgBoxOK("提示", ResourceStrings.GetString(3732))
                        msgOk.ShowDialog()
                    Else
                        msgErr = New CyteRo.MsgBoxErr(ResourceStrings.GetString(1880), ResourceStrings.GetString(3744))
                        msgErr.ShowDialog()
                    End If
                End If
            End If

        Catch ex As Exception
            ' An exception before confirmation stays silent; after confirmation it shows the same
            ' error as a False result.
            If isconfirm Then
                msgErr = New CyteRo.MsgBoxErr(ResourceStrings.GetString(1880), ResourceStrings.GetString(3744))
                msgErr.ShowDialog()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 全选
    ''' </summary>
    Private Sub SelectAll(sender As System.Object, e As System.EventArgs) Handles 全选ToolStripMenuItem.Click
        Me.BsDataGridView1.BSAllSelect()

    End Sub

    ''' <summary>
    ''' 反选
    ''' </summary>
    Private Sub InvertSelection(sender As System.Object, e As System.EventArgs) Handles 反选ToolStripMenuItem.Click
        Me.BsDataGridView1.BSReverseSelect()

    End Sub

    ''' <summary>
    ''' 删除选中
    ''' </summary>
    Private Sub DeleteSelected(sender As System.Object, e As System.EventArgs) Handles 删除选中项ToolStripMenuItem.Click
        Dim msgGo As CyteRo.MsgBoxGO
        Dim isconfirm As Boolean

        ' After confirmation the grid's own bulk delete runs; the grid reports each ID through
        ' BSDeleteID below.
        msgGo = New CyteRo.MsgBoxGO(ResourceStrings.GetString(3424), ResourceStrings.GetString(4498))
        isconfirm = msgGo.ShowDialog() = DialogResult.OK

        If isconfirm Then
            Me.BsDataGridView1.BSDelete()
        End If

    End Sub

    Private Sub BsDataGridView1_BSDeleteID(d As Long, e As Integer) Handles BsDataGridView1.BSDeleteID
        Dim bol As Boolean

        ' The grid is told to complete the removal of ID d at position e only when HasChildRecords
        ' returns True; otherwise nothing is acknowledged.
        bol = LedgerQueries.HasChildRecords(d)

        If bol Then
            Me.BsDataGridView1.BSDeleteIDOK(d, e)
        End If

    End Sub

    Private Sub BsDataGridView1_BSDeleteOK() Handles BsDataGridView1.BSDeleteOK

        ' Shows a fixed message stating that several rows share the same ID each time the grid
        ' raises BSDeleteOK.
        Dim strMsg As New CyteRo.MsgBoxOK("提示", "发生错误,删除ID,多个ID相同!")
        strMsg.ShowDialog()

    End Sub
#End Region

    Private Sub BsButton7_Click(sender As System.Object, e As System.EventArgs) Handles BsButton7.Click

        Me.Close()

    End Sub

#Region "导出"
    ''' <summary>
    ''' 导出
    ''' </summary>
    Private Sub BsButton4_Click(sender As System.Object, e As System.EventArgs) Handles BsButton4.Click
        Dim bcs, isok, isout As Boolean
        Dim errMsg, file As String
        Dim postionDialog As SaveFileDialog
        Dim msgOk As CyteRo.MsgBoxOK
        Dim msgErr As CyteRo.MsgBoxErr
        Dim msgTs As CyteRo.MsgBoxTS

        ' An empty grid opens only a warning dialog, whose result is not read.
        bcs = Me.BsDataGridView1.Rows.Count > 0

        If bcs Then
            errMsg = ""

            postionDialog = New SaveFileDialog()
            postionDialog.Filter = ResourceStrings.GetString(4544)
            ' FilterIndex is 1-based, so 2 preselects the second entry of the filter string.
            postionDialog.FilterIndex = 2
            postionDialog.RestoreDirectory = True
            postionDialog.FileName = ResourceStrings.GetString(22256)

            isok = postionDialog.ShowDialog() = DialogResult.OK

            ' Cancelling the dialog returns without writing a file.
            If Not isok Then
                Return
            End If

            file = postionDialog.FileName
            ' The grid is converted to a DataTable and written to the chosen path; the Boolean
            ' result alone decides which fixed resource message is shown.
            isout = AlneZo.RenroDex.NPOIExcelHelper.OutExcelToFile(CType(AlneZo.RenroDex.NPOIExcelHelper.GetDataTable(Me.BsDataGridView1), DataTable), file, errMsg)

            If isout Then
                msgOk = New CyteRo.MsgBoxOK("提示", ResourceStrings.GetString(4694))
                msgOk.ShowDialog()
            Else
                msgErr = New CyteRo.MsgBoxErr(ResourceStrings.GetString(1880), ResourceStrings.GetString(4708))
                msgErr.ShowDialog()
            End If

        Else
            msgTs = New CyteRo.MsgBoxTS("警告", "您没有可导出的数据,是否继续操作?")
            msgTs.ShowDialog()

        End If

    End Sub
#End Region

End Class
End Namespace
