' Lets the user record a ledger entry against a project picked from a tree, and shows the running
' balance. On load, a background worker reads the project table and the latest ledger record. Its
' completion handler maps each row onto a ProjectRecord by reflection, builds the project tree and
' shows that record's balance. Picking or searching a node fills the project name box. Submitting
' builds a record from the inputs, subtracts the amount from the shown balance, saves it through
' LedgerQueries and reloads the latest record, while three check box states round-trip through an
' INI section.
Imports System.ComponentModel
Imports System.Reflection
Imports CyteRo
Imports App.Accounting
Imports App.Models
Imports App.Data
Imports Ledger
Imports Localization
Namespace Ledger3
Partial Class LedgerForm
    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。

    End Sub
    Private waitForm As ProgressDialogs.ProgressForm
    ''' <summary>
    ''' Holds the latest record from LedgerQueries.BuildRecordFromReader; its CurrentBalance is what
    ''' BsTextBox2 shows, and getlastbody parses that text back as the previous balance.
    ''' </summary>
    Private currentRecord As LedgerRecord = New LedgerRecord
    ''' <summary>
    ''' Filled on the UI thread by setbody during loading, then read by the completion handler to
    ''' build the tree.
    ''' </summary>
    Private dtObj As DataTable = New DataTable
    ''' <summary>
    ''' Maps ProjectId to its tree node so buildtree can attach children; it is never cleared, so
    ''' ProjectId values must be unique because Dictionary.Add throws on a repeat.
    ''' </summary>
    Private dict As Dictionary(Of Integer, TreeNode) = New Dictionary(Of Integer, TreeNode)

    Private Sub Form3_Load(sender As Object, e As EventArgs) Handles Me.Load

        Dim date1 = DateTime.Today
        ' Rebuilds today's date with a zero time part, so the picker starts at midnight of the
        ' current day.
        DateTimePicker1.Value = New DateTime(date1.Year, date1.Month, date1.Day, 0, 0, 0)
        ' A box is checked only when the stored INI value equals the same resource string that the
        ' Click handlers below write for the checked state; a missing or other value leaves it
        ' unchecked.
        BsCheckBox1.Checked = CBool(IIf(BSini.GetINI(ResourceStrings.qjg(3222), ResourceStrings.qjg(27636)) = ResourceStrings.qjg(3260), True, False))
        BsCheckBox2.Checked = CBool(IIf(BSini.GetINI(ResourceStrings.qjg(3222), ResourceStrings.qjg(27658)) = ResourceStrings.qjg(3260), True, False))
        BsCheckBox5.Checked = CBool(IIf(BSini.GetINI(ResourceStrings.qjg(3222), ResourceStrings.qjg(27680)) = ResourceStrings.qjg(3260), True, False))
        ' Loading runs off the UI thread; results land in dtObj and currentRecord and are used in
        ' RunWorkerCompleted.
        Me.BackgroundWorker1.RunWorkerAsync()

    End Sub

    Private Sub getbody(sender As Object, e As DoWorkEventArgs) Handles BackgroundWorker1.DoWork

        Dim table As DataTable = ProjectRepository.GetProjectTable("")
        ' Invoke marshals the table to setbody on the UI thread, which stores it in dtObj before
        ' the worker goes on to read the latest record.
        Me.Invoke(New EventHandler(AddressOf setbody), table)
        currentRecord = LedgerQueries.BuildRecordFromReader()

    End Sub

    Private Sub setbody(huoqu As DataTable, e As EventArgs)
        dtObj = huoqu
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted

        ' When loading failed, the balance is unknown, so saving is disabled and the failure shown.
        If e.Error IsNot Nothing Then
            If waitForm IsNot Nothing AndAlso Not waitForm.IsDisposed Then
                waitForm.ForceClose()
            End If
            BsButton1.Enabled = False
            BsTextBox4.Enabled = False
            Dim errMsg As New MsgBoxErr(ResourceStrings.qjg(1880), e.Error.Message)
            errMsg.ShowDialog()
            Exit Sub
        End If

        ' An empty table skips tree building, but the balance is still shown below.
        If dtObj.Rows.Count > 0 Then
            Dim list As New List(Of ProjectRecord)
            For i As Integer = 0 To dtObj.Rows.Count - 1
                Dim record As New ProjectRecord
                ' If any conversion throws, the rest of that row is skipped, and the partly filled
                ' record is not added to the list.
                Try
                    Dim lastColumn As Integer = dtObj.Columns.Count - 1
                    For columnIndex As Integer = 0 To lastColumn
                        Dim columnName As String = dtObj.Columns(columnIndex).ColumnName
                        ' Each map in record.Rows names a column, a property and a type; a column
                        ' is handled when either of the first two entries equals its name.
                        Dim fieldMaps As Hashtable() = record.Rows.ToArray
                        For fieldIndex As Integer = 0 To fieldMaps.Length - 1
                            If fieldMaps(fieldIndex).Item(ResourceStrings.qjg(3310)).ToString() = columnName Or fieldMaps(fieldIndex).Item(ResourceStrings.qjg(3318)).ToString() = columnName Then
                                Dim bCanSetType As Type
                                bCanSetType = GetType(ProjectRecord)
                                ' The property is always looked up by name through the second
                                ' entry, even when the match came from the first.
                                Dim bCanSetPropInfo As PropertyInfo = bCanSetType.GetProperty(fieldMaps(fieldIndex).Item(ResourceStrings.qjg(3318)).ToString())
                                Dim fieldType As String = fieldMaps(fieldIndex).Item(ResourceStrings.qjg(3326)).ToString()
                                If fieldType = ResourceStrings.qjg(3334) Then
                                    bCanSetPropInfo.SetValue(record, CInt(dtObj.Rows(i).Item(columnName).ToString()), Nothing)
                                ElseIf fieldType = ResourceStrings.qjg(3342) Then
                                    bCanSetPropInfo.SetValue(record, CDec(dtObj.Rows(i).Item(columnName).ToString()), Nothing)
                                ElseIf fieldType = ResourceStrings.qjg(3350) Then
                                    ' The date is formatted with a resource format string and
                                    ' parsed back, so the stored value keeps only what that format
                                    ' keeps.
                                    bCanSetPropInfo.SetValue(record, Convert.ToDateTime(Format(Convert.ToDateTime(dtObj.Rows(i).Item(columnName).ToString()), ResourceStrings.qjg(1838))), Nothing)
                                Else
                                    bCanSetPropInfo.SetValue(record, dtObj.Rows(i).Item(columnName).ToString(), Nothing)
                                End If
                            End If
                        Next
                    Next
                Catch ex As Exception
                    Continue For
                End Try
                list.Add(record)
            Next
            ' Only rows that converted without error reach the tree, so a bad row leaves its
            ' project out.
            buildtree(list)
        End If

        ' Only root nodes are iterated, but ExpandAll opens each whole subtree.
        For Each na As TreeNode In Me.TreeView1.Nodes
            na.ExpandAll()
        Next
        BsTextBox2.Text = currentRecord.CurrentBalance.ToString()
        If waitForm IsNot Nothing Then
            If Not waitForm.IsDisposed Then
                waitForm.ForceClose()
            End If
        End If
        BsTextBox4.Focus()
    End Sub

    ''' <summary>
    ''' Builds the tree in two passes so a child may come before its parent in the list.
    ''' </summary>
    Private Sub buildtree(huoqu As List(Of ProjectRecord))

        For Each record As ProjectRecord In huoqu
            Dim node As New TreeNode(record.XiangMuMingCheng)
            node.Tag = record.ProjectId
            ' A zero ShangJiBianHao marks a root; a parent not yet in dict also puts the node at
            ' the root for now.
            If record.ShangJiBianHao <> 0 Then
                Dim parentNode As TreeNode = Nothing
                If dict.TryGetValue(CInt(record.ShangJiBianHao), parentNode) Then
                    parentNode.Nodes.Add(node)
                Else
                    Me.TreeView1.Nodes.Add(node)
                End If
            Else
                Me.TreeView1.Nodes.Add(node)
            End If
            dict.Add(CInt(record.ProjectId), node)
        Next

        ' ToList takes a snapshot, so roots can be removed from the collection while it is being
        ' walked.
        For Each na As TreeNode In Me.TreeView1.Nodes.Cast(Of TreeNode)().ToList

            Dim id As Integer = CInt(na.Tag)
            Dim match As ProjectRecord = huoqu.FirstOrDefault(Function(x) x.ProjectId = id)

            ' Example: child 5 with parent 9 listed before 9 becomes a root in the first pass;
            ' here dict holds 9, so node 5 is moved under it, while a node whose parent id never
            ' appears stays a root.
            If match IsNot Nothing AndAlso match.ShangJiBianHao <> 0 Then
                Dim parentNode As TreeNode = Nothing
                If dict.TryGetValue(CInt(match.ShangJiBianHao), parentNode) AndAlso Not parentNode Is Nothing Then
                    Me.TreeView1.Nodes.Remove(na)
                    parentNode.Nodes.Add(na)
                End If
            End If
        Next
    End Sub

    Private Sub TreeView1_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseDown
        ' Selecting the node under the pointer on any mouse button raises AfterSelect, which fills
        ' the name box.
        Dim hi As TreeViewHitTestInfo = Me.TreeView1.HitTest(e.X, e.Y)

        If hi.Node IsNot Nothing Then
            Me.TreeView1.SelectedNode = hi.Node
        End If
    End Sub

    Private Sub TextBox3_TextChanged(sender As Object, e As KeyPressEventArgs) Handles BsTextBox3.BSDownEnter
        findname(TreeView1, BsTextBox3.Text.Trim())
    End Sub

    Private Sub BsButton2_Click(sender As Object, e As EventArgs) Handles BsButton2.Click
        findname(TreeView1, BsTextBox3.Text.Trim())
    End Sub

    ''' <summary>
    ''' Searches each root subtree depth-first and selects the first node whose text contains s, a
    ''' case-sensitive ordinal match; an empty s matches the first root.
    ''' </summary>
    Private Sub findname(ByVal t As TreeView, ByVal s As String)
        For Each b As System.Windows.Forms.TreeNode In t.Nodes
            If FindNode(b, s) IsNot Nothing Then
                ' FindNode runs a second time here, and that call returns the same node as the
                ' test above.
                t.SelectedNode = FindNode(b, s)
                t.SelectedNode.EnsureVisible()
                t.Focus()
                Exit Sub
            End If
        Next
        ' Reached only when no subtree matched, and the message includes the search text.
        Dim msg As New MsgBoxTS(ResourceStrings.qjg(3358), ResourceStrings.qjg(3370) & s)
        msg.ShowDialog()
    End Sub

    Private Function FindNode(t As TreeNode, ByVal s As String) As TreeNode
        If t.Text.Contains(s) Then
            Return t
        End If
        For Each b As System.Windows.Forms.TreeNode In t.Nodes
            Dim found = FindNode(b, s)
            If Not found Is Nothing Then
                Return found
            End If
        Next
        Return Nothing
    End Function

    Private Sub TreeView1_AfterSelect(sender As Object, e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        If e.Node Is Nothing Then
            Exit Sub
        End If
        ' A leaf always fills the name box; a node with children does so only when BsCheckBox5 is
        ' checked.
        If e.Node.Nodes.Count > 0 Then
            If BsCheckBox5.Checked Then
                BsTextBox1.Text = e.Node.Text
            End If
        Else
            BsTextBox1.Text = e.Node.Text
        End If
    End Sub

    ''' <summary>
    ''' Builds the record to save from the form inputs without touching the database.
    ''' </summary>
    Private Function getlastbody() As LedgerRecord

        Dim xinvvsd As New LedgerRecord
        xinvvsd.TianJiaRiQi = CDate(Format(Now, ResourceStrings.qjg(1838)))
        xinvvsd.ShouZhiRiQi = CDate(Format(DateTimePicker1.Value, ResourceStrings.qjg(1838)))
        xinvvsd.XiangMuMingCheng = BsTextBox1.Text
        xinvvsd.ShouZhiLeiXing = ResourceStrings.qjg(22164)
        ' A failed TryParse leaves the value at zero, so a non-numeric amount is later rejected as
        ' zero.
        Decimal.TryParse(BsTextBox2.Text, xinvvsd.ShangQiYuE)
        Decimal.TryParse(BsTextBox4.Text, xinvvsd.ShouZhiJinE)
        ' Example: a shown balance of 100 and an amount of 30 give a new balance of 70.
        xinvvsd.CurrentBalance = xinvvsd.ShangQiYuE - xinvvsd.ShouZhiJinE
        xinvvsd.Remark = RichTextBoxEx1.Text
        xinvvsd.RemarkRtf = RichTextBoxEx1.Rtf
        Return xinvvsd
    End Function

    Private Sub BsButton1_Click(sender As Object, e As EventArgs) Handles BsButton1.Click
        getbody()
    End Sub

    Private Sub TextBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles BsTextBox4.BSDownEnter
        getbody()
    End Sub

    ''' <summary>
    ''' Shared by the button and the Enter key on the amount box; it checks the daily limit,
    ''' validates, optionally confirms, then saves.
    ''' </summary>
    Private Sub getbody()
        Const maxDays As Double = 5

        Dim jkotjd As Boolean
        ' When VerifyStoredKey returns False, at most maxDays records may be saved within the
        ' current day range.
        jkotjd = Configuration.RegistryConfig.VerifyStoredKey()

        If jkotjd = False Then
            Dim mnhdasa As CyteRo.DateRange
            mnhdasa = BSTools.GetCurrentDayRange()

            ' Example: with 5 records already in the range, 5 >= 5 blocks the save and shows the
            ' limit.
            If LedgerQueries.CountRecordsInPeriod(mnhdasa.StartDate, mnhdasa.EndDate) >= maxDays Then
                Dim msg2 As New MsgBoxTS(ResourceStrings.qjg(3358), ResourceStrings.qjg(3388) & maxDays.ToString() & ResourceStrings.qjg(3416))
                msg2.ShowDialog()
                Exit Sub
            End If
        End If

        Dim qncfa As New LedgerRecord
        qncfa = getlastbody()

        ' Saving needs a non-blank name and a nonzero amount, so negative amounts pass; otherwise
        ' the branches below report the blank name first, then the zero amount.
        If qncfa.XiangMuMingCheng.Trim() <> "" And qncfa.ShouZhiJinE <> 0 Then
            If BsCheckBox2.Checked = True Then
                Dim bvfda As New MsgBoxGO(ResourceStrings.qjg(3424), ResourceStrings.qjg(27702) & qncfa.ShouZhiJinE.ToString())
                If bvfda.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                    Exit Sub
                End If
            End If

            If LedgerQueries.BindDynamicParameters(qncfa) = True Then
                ' The balance is reloaded from storage after the save, so the next entry starts
                ' from the stored balance rather than the computed one.
                currentRecord = LedgerQueries.BuildRecordFromReader()
                BsTextBox2.Text = currentRecord.CurrentBalance.ToString()
                BsTextBox4.Text = ""
                RichTextBoxEx1.Text = ""
                ' With BsCheckBox1 checked the project name and tree selection stay, so several
                ' entries can go to one project.
                If BsCheckBox1.Checked = False Then
                    BsTextBox1.Text = ""
                    TreeView1.SelectedNode = Nothing
                End If
                ' Tells other listeners through the message hub that a record was saved.
                Messaging.AppContext.MessageHub.Publish(ResourceStrings.qjg(3454), True)
                Dim msg3 As New MsgBoxOK(ResourceStrings.qjg(3462), ResourceStrings.qjg(3470))
                msg3.ShowDialog()
            Else
                Dim k3j As New MsgBoxErr(ResourceStrings.qjg(1880), ResourceStrings.qjg(3484))
                k3j.ShowDialog()
            End If

        ElseIf qncfa.XiangMuMingCheng.Trim() = "" Then
            Dim msg As New MsgBoxTS(ResourceStrings.qjg(3358), ResourceStrings.qjg(27720))
            msg.ShowDialog()
        ElseIf qncfa.ShouZhiJinE = 0 Then
            Dim brfdeadg As New MsgBoxTS(ResourceStrings.qjg(3358), ResourceStrings.qjg(27746))
            brfdeadg.ShowDialog()
        End If
    End Sub

#Region "2.0版添加"

    Private Sub BsCheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles BsCheckBox1.Click
        ' Writes on Click, using the same section and key that Form3_Load reads back.
        BSini.WriteINI(ResourceStrings.qjg(3222), ResourceStrings.qjg(27636), CStr(IIf(BsCheckBox1.Checked, ResourceStrings.qjg(3260), ResourceStrings.qjg(3546))))
    End Sub

    Private Sub BsCheckBox2_CheckedChanged(sender As Object, e As EventArgs) Handles BsCheckBox2.Click
        BSini.WriteINI(ResourceStrings.qjg(3222), ResourceStrings.qjg(27658), CStr(IIf(BsCheckBox2.Checked, ResourceStrings.qjg(3260), ResourceStrings.qjg(3546))))
    End Sub

    Private Sub BsCheckBox5_CheckedChanged(sender As Object, e As EventArgs) Handles BsCheckBox5.Click
        BSini.WriteINI(ResourceStrings.qjg(3222), ResourceStrings.qjg(27680), CStr(IIf(BsCheckBox5.Checked, ResourceStrings.qjg(3260), ResourceStrings.qjg(3546))))
    End Sub

#End Region

End Class
End Namespace
