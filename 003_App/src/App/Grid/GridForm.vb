' Shows persons in a grid, loads them all when the form opens, and filters them through a search
' built from seven text boxes. BackgroundWorker1 runs the unfiltered query and BackgroundWorker2
' the filtered one; both hand the resulting table to SetData on the UI thread, which stores it in
' DT and binds it to the grid. The progress window myw is shown when a search starts and closed in
' either worker's completion handler. Grid columns are matched to Contact properties by
' reflection, using the entries in Contact.Records, to read, add and refresh rows. Delete, view
' and edit act on the row of the grid's current cell.
Imports CyteRo.BRARORIA.CustomDataGridView.BSDataGridView
Imports CyteRo.BRARORIA.CustomButton
Imports CyteRo

Imports ProgressDialogs
Imports AddressBook
Imports Registration
Imports Pairing
Imports DataAccess3
Imports Localization


Namespace App.Grid
Class GridForm

    Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。

    End Sub

    ''' <summary>
    ''' Progress window shared by both searches. It stays Nothing until the first button search, and
    ''' is recreated whenever the previous instance has been disposed.
    ''' </summary>
    Dim myw As ProgressForm

    ''' <summary>
    ''' Table last handed to the grid. New rows from the add action are appended here, so they must
    ''' fit its columns.
    ''' </summary>
    Dim DT As New DataTable

    Private Sub GridForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The first load starts without a progress window, so myw can still be Nothing when
        ' RunWorkerCompleted fires.
        BackgroundWorker1.RunWorkerAsync()
    End Sub

    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' The query runs on the worker thread, and Invoke moves the grid update onto the UI
        ' thread. Invoke blocks until SetData returns.
        Me.Invoke(New EventHandler(AddressOf SetData), New Object() {PersonDataAccess.QueryPersons("")})
    End Sub

    Private Sub SetData(table As DataTable, e As EventArgs)
        ' Replacing DT here means later adds use the schema of the latest query result.
        DT = table
        BsDataGridView1.BSAddSetData(DT)
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' Both checks are needed: myw is Nothing after the initial load, and a window the user
        ' already closed is disposed.
        If myw IsNot Nothing Then
            If Not myw.IsDisposed Then
                myw.ForceClose()
            End If
        End If
        ' An exception thrown inside DoWork, such as a failed query, arrives here through e.Error
        ' rather than being thrown on the UI thread.
        If e.Error IsNot Nothing Then
            Dim err As New MsgBoxErr(ResourceStrings.GetString(1880), e.Error.Message)
            err.ShowDialog()
        End If
    End Sub

    Private Sub BackgroundWorker2_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork
        ' The check box chooses between QueryPersonsByConditionsLike and QueryPersonsByConditions.
        ' Both receive the condition list that BsButton1_Click passes as e.Argument.
        If BsCheckBox1.Checked Then
            Me.Invoke(New EventHandler(AddressOf SetData), New Object() {PersonDataAccess.QueryPersonsByConditionsLike(CType(e.Argument, List(Of StringPair)), "")})
        Else
            Me.Invoke(New EventHandler(AddressOf SetData), New Object() {PersonDataAccess.QueryPersonsByConditions(CType(e.Argument, List(Of StringPair)), "")})
        End If
    End Sub

    Private Sub BackgroundWorker2_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker2.RunWorkerCompleted
        If myw IsNot Nothing Then
            If Not myw.IsDisposed Then
                myw.ForceClose()
            End If
        End If
        If e.Error IsNot Nothing Then
            Dim err As New MsgBoxErr(ResourceStrings.GetString(1880), e.Error.Message)
            err.ShowDialog()
        End If
    End Sub

    Private Sub BsButton2_Click(sender As Object, e As EventArgs) Handles BsButton2.Click
        ' Clearing every box means the next search sends no conditions and reloads all persons.
        BsTextBox1.Text = ""
        BsTextBox2.Text = ""
        BsTextBox3.Text = ""
        BsTextBox4.Text = ""
        BsTextBox5.Text = ""
        BsTextBox6.Text = ""
        BsTextBox7.Text = ""
    End Sub

    Private Sub BsButton1_Click(sender As Object, e As EventArgs) Handles BsButton1.Click
        ' Each non-empty box adds one pair of a resource-string key and the typed text. For
        ' example, if only boxes 2 and 5 are filled, the list has two pairs in that order.
        Dim conditions As New List(Of StringPair)
        If BsTextBox1.Text <> "" Then
            conditions.Add(New StringPair(ResourceStrings.GetString(5090), BsTextBox1.Text))
        End If
        If BsTextBox2.Text <> "" Then
            conditions.Add(New StringPair(ResourceStrings.GetString(32846), BsTextBox2.Text))
        End If
        If BsTextBox3.Text <> "" Then
            conditions.Add(New StringPair(ResourceStrings.GetString(32866), BsTextBox3.Text))
        End If
        If BsTextBox4.Text <> "" Then
            conditions.Add(New StringPair(ResourceStrings.GetString(32880), BsTextBox4.Text))
        End If
        If BsTextBox5.Text <> "" Then
            conditions.Add(New StringPair(ResourceStrings.GetString(32898), BsTextBox5.Text))
        End If
        If BsTextBox6.Text <> "" Then
            conditions.Add(New StringPair(ResourceStrings.GetString(8850), BsTextBox6.Text))
        End If
        If BsTextBox7.Text <> "" Then
            conditions.Add(New StringPair(ResourceStrings.GetString(4468), BsTextBox7.Text))
        End If
        If conditions.Count > 0 Then
            ' A search starts only when neither worker is running. Otherwise the click is ignored
            ' without a message.
            If Not BackgroundWorker2.IsBusy And Not BackgroundWorker1.IsBusy Then
                BackgroundWorker2.RunWorkerAsync(conditions)
                ' Reuses the existing progress window if it is still alive, otherwise creates a
                ' new one.
                If myw Is Nothing Then
                    myw = New ProgressForm
                    myw.Show(Me)
                ElseIf myw.IsDisposed Then
                    myw = New ProgressForm
                    myw.Show(Me)
                Else
                    myw.Show(Me)
                End If
            End If
        Else
            If Not BackgroundWorker1.IsBusy And Not BackgroundWorker2.IsBusy Then
                BackgroundWorker1.RunWorkerAsync()
                If myw Is Nothing Then
                    myw = New ProgressForm
                    myw.Show(Me)
                ElseIf myw.IsDisposed Then
                    myw = New ProgressForm
                    myw.Show(Me)
                Else
                    myw.Show(Me)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the person's property values into the given row for every column whose header matches
    ''' a Records entry. It returns False if any exception occurs, so a failure can leave the row
    ''' partly updated.
    ''' </summary>
    Private Function UpdateRow(rowIndex As Integer, person As Contact) As Boolean
        Try
            For i As Integer = 0 To BsDataGridView1.Columns.Count - 1
                Dim header As String = BsDataGridView1.Columns(i).HeaderText
                For Each entry As Hashtable In person.Records.ToArray()
                    ' An entry matches when either of its two looked-up values equals the header.
                    ' The second value is always the Contact property name passed to GetProperty.
                    If entry(ResourceStrings.GetString(3310)).ToString() = header Or entry(ResourceStrings.GetString(3318)).ToString() = header Then
                        Dim t As Type = GetType(Contact)
                        BsDataGridView1.Rows(rowIndex).Cells(header).Value = t.GetProperty(entry(ResourceStrings.GetString(3318)).ToString()).GetValue(person, Nothing)
                    End If
                Next
            Next
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Builds a Contact from the grid row by reflection. On any exception it returns a new empty
    ''' person, so callers check ID &gt; 0 before using it.
    ''' </summary>
    Private Function GetRowContact(rowIndex As Integer) As Contact
        ' The Records entries read below come from this fresh Contact, so the column-to-property
        ' mapping does not depend on row data.
        Dim person As New Contact
        Try
            For i As Integer = 0 To BsDataGridView1.Columns.Count - 1
                Dim header As String = BsDataGridView1.Columns(i).HeaderText
                For Each entry As Hashtable In person.Records.ToArray()
                    If entry(ResourceStrings.GetString(3310)).ToString() = header Or entry(ResourceStrings.GetString(3318)).ToString() = header Then
                        Dim t As Type = GetType(Contact)
                        ' A third value in the entry selects how the cell value is converted. It
                        ' becomes an Integer, a Decimal, a date, or is assigned unchanged.
                        Dim typeName As String = entry(ResourceStrings.GetString(3326)).ToString()
                        Select Case typeName
                            Case ResourceStrings.GetString(3334)
                                ' CInt or CDec on an empty or non-numeric cell throws, and that
                                ' exception sends the whole row to the Catch.
                                t.GetProperty(entry(ResourceStrings.GetString(3318)).ToString()).SetValue(person, CInt(BsDataGridView1.Rows(rowIndex).Cells(header).Value), Nothing)
                            Case ResourceStrings.GetString(3342)
                                t.GetProperty(entry(ResourceStrings.GetString(3318)).ToString()).SetValue(person, CDec(BsDataGridView1.Rows(rowIndex).Cells(header).Value), Nothing)
                            Case ResourceStrings.GetString(3350)
                                ' The date is formatted with a resource format string and then
                                ' parsed back. Only the parts of the date that this format keeps
                                ' reach the property.
                                t.GetProperty(entry(ResourceStrings.GetString(3318)).ToString()).SetValue(person, Convert.ToDateTime(Format(Convert.ToDateTime(BsDataGridView1.Rows(rowIndex).Cells(header).Value), ResourceStrings.GetString(1838))), Nothing)
                            Case Else
                                t.GetProperty(entry(ResourceStrings.GetString(3318)).ToString()).SetValue(person, BsDataGridView1.Rows(rowIndex).Cells(header).Value, Nothing)
                        End Select
                    End If
                Next
            Next
        Catch ex As Exception
            Return New Contact
        End Try
        Return person
    End Function

    Private Sub BsButton6_Click(sender As Object, e As EventArgs) Handles BsButton6.Click, 查看ToolStripMenuItem.Click
        Try
            Dim person As New Contact
            ' If no cell is current, CurrentCell is Nothing and the exception is swallowed below,
            ' so the click does nothing.
            person = GetRowContact(BsDataGridView1.CurrentCell.RowIndex)
            ' The ID check filters out the empty Contact that GetRowContact returns on failure.
            If person.ID > 0 Then
                Dim frm As New App.Contacts.ContactEditForm(person, False)
                frm.ShowDialog()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub BsButton5_Click(sender As Object, e As EventArgs) Handles BsButton5.Click, 新增ToolStripMenuItem.Click
        Dim person As New Contact
        ' The registration form fills this same person object, which is then read back by
        ' reflection once the dialog returns OK.
        Dim frm As New RegistrationForm(person, False)
        If frm.ShowDialog() = DialogResult.OK Then
            Dim row As DataRow = DT.NewRow()
            For i As Integer = 0 To BsDataGridView1.Columns.Count - 1
                Dim header As String = BsDataGridView1.Columns(i).HeaderText
                For Each entry As Hashtable In person.Records.ToArray()
                    If entry(ResourceStrings.GetString(3310)).ToString() = header Or entry(ResourceStrings.GetString(3318)).ToString() = header Then
                        Dim t As Type = GetType(Contact)
                        ' Assigning by header name requires DT to have a column with that header's
                        ' text.
                        row(header) = t.GetProperty(entry(ResourceStrings.GetString(3318)).ToString()).GetValue(person, Nothing)
                    End If
                Next
            Next
            DT.Rows.Add(row)
            ' Scrolls so the appended row, which is the last grid row, is visible.
            BsDataGridView1.FirstDisplayedScrollingRowIndex = BsDataGridView1.RowCount - 1
            Dim msg As New MsgBoxOK(ResourceStrings.GetString(3462), ResourceStrings.GetString(28716))
            msg.ShowDialog()
        End If
    End Sub

    Private Sub BsButton4_Click(sender As Object, e As EventArgs) Handles BsButton4.Click, 修改ToolStripMenuItem.Click
        Try
            Dim person As New Contact
            person = GetRowContact(BsDataGridView1.CurrentCell.RowIndex)
            If person.ID > 0 Then
                ' The edit form changes this person object in place, and UpdateRow then copies its
                ' properties back into the current row.
                Dim frm As New ContactForms.ContactEditForm(person, False)
                If frm.ShowDialog() = DialogResult.OK Then
                    UpdateRow(BsDataGridView1.CurrentCell.RowIndex, person)
                    Dim msg As New MsgBoxOK(ResourceStrings.GetString(3462), ResourceStrings.GetString(3756))
                    msg.ShowDialog()
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub BsButton3_Click(sender As Object, e As EventArgs) Handles BsButton3.Click, 删除ToolStripMenuItem.Click
        Try
            Dim person As New Contact
            person = GetRowContact(BsDataGridView1.CurrentCell.RowIndex)
            If person.ID > 0 Then
                Dim ask As New MsgBoxGO(ResourceStrings.GetString(3424), ResourceStrings.GetString(4484))
                If ask.ShowDialog() = DialogResult.OK Then
                    ' The database row is deleted first. The grid row is removed only when
                    ' DeletePerson returns True, so a failed delete leaves the grid unchanged.
                    If PersonDataAccess.DeletePerson(person.ID) Then
                        BsDataGridView1.Rows.RemoveAt(BsDataGridView1.CurrentCell.RowIndex)
                        Dim msg As New MsgBoxOK(ResourceStrings.GetString(3462), ResourceStrings.GetString(3732))
                        msg.ShowDialog()
                    Else
                        Dim err As New MsgBoxErr(ResourceStrings.GetString(1880), ResourceStrings.GetString(3744))
                        err.ShowDialog()
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub 全选ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 全选ToolStripMenuItem.Click
        ' Selecting all rows and inverting the selection are both handled by the grid itself.
        BsDataGridView1.BSAllSelect()
    End Sub

    Private Sub 反选ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 反选ToolStripMenuItem.Click
        BsDataGridView1.BSReverseSelect()
    End Sub

    Private Sub 删除选中项ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 删除选中项ToolStripMenuItem.Click
        ' Bulk delete is confirmed once for all selected rows. Each row's database delete then
        ' happens in the BSDeleteID handler.
        Dim ask As New MsgBoxGO(ResourceStrings.GetString(3424), ResourceStrings.GetString(4498))
        If ask.ShowDialog() = DialogResult.OK Then
            BsDataGridView1.BSDelete()
        End If
    End Sub

    Private Sub BsDataGridView1_BSDeleteID(id As Long, index As Integer) Handles BsDataGridView1.BSDeleteID
        ' Only ids that were actually deleted in the database are acknowledged with BSDeleteIDOK,
        ' so the grid is told about successful deletes only.
        If PersonDataAccess.DeletePerson(id) Then
            BsDataGridView1.BSDeleteIDOK(id, index)
        End If
    End Sub

    Private Sub BsDataGridView1_BSDeleteOK() Handles BsDataGridView1.BSDeleteOK
        ' The completion message appears only when the grid raises BSDeleteOK after a bulk delete.
        Dim msg As New MsgBoxOK(ResourceStrings.GetString(3462), ResourceStrings.GetString(4522))
        msg.ShowDialog()
    End Sub

    Private Sub BsButton7_Click(sender As Object, e As EventArgs) Handles BsButton7.Click
        ' Closes the form. A search that is still running is not cancelled here.
        Me.Close()
    End Sub

End Class
End Namespace
