' Loads project records on a background worker, arranges them into a parent/child tree and lets
' the user pick a project, enter an amount and save a new ledger entry. The new entry's balance is
' the previous balance plus the amount. Load restores three option checkboxes from INI values and
' starts the worker. DoWork fetches the item table and the latest ledger record;
' RunWorkerCompleted turns rows into ProjectRecord objects by reflection, builds the tree and
' shows the current balance. RunAdd saves through ShouZhiCounter and then reloads the balance, so
' consecutive entries chain from each other.
Imports System.ComponentModel

Imports ProjectData
Imports App.Accounting
Imports Localization.ResourceStrings
Imports ProgressDialogs
Imports Messaging
Imports Configuration
Imports Ledger
Imports DataAccess2


Namespace LedgerApp.Forms
Friend Class CategoryForm

    ''' <summary>
    ''' Progress form that is force-closed when loading finishes or fails; both close sites allow it
    ''' to be Nothing or already disposed.
    ''' </summary>
    Private AfterEditId As ProgressForm
    ''' <summary>
    ''' Latest ledger record; its CurrentBalance fills BsTextBox2, which ShouZhiCounter parses back
    ''' as the previous balance of the next entry.
    ''' </summary>
    Private AllShouZhi As New LedgerRecord
    Private DataTable As New DataTable


    ''' <summary>
    ''' Maps record ID to its tree node for both passes of ReLoadTree; Add throws if two records
    ''' share an ID.
    ''' </summary>
    Private NodeDic As New Dictionary(Of Integer, TreeNode)
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub


    Private Sub Fm_ShouZhi_Counter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        Dim currentDay As DateTime = DateTime.Today
        Dim dayStart As DateTime = New DateTime(currentDay.Year, currentDay.Month, currentDay.Day, 0, 0, 0)

        DateTimePicker1.Value = dayStart

        ' A box is checked only when the stored value equals qjg(3260); a missing or different
        ' value leaves it unchecked. The click handlers below write the values read here.
        BsCheckBox1.Checked = CBool(IIf(CyteRo.BSini.GetINI("注册信息", qjg(27820)) = qjg(3260), True, False))
        BsCheckBox2.Checked = CBool(IIf(CyteRo.BSini.GetINI("注册信息", qjg(27842)) = qjg(3260), True, False))
        BsCheckBox5.Checked = CBool(IIf(CyteRo.BSini.GetINI("注册信息", qjg(27864)) = qjg(3260), True, False))

        BackgroundWorker1.RunWorkerAsync()


    End Sub
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork

        ' GetItemTable runs on the worker thread, and Invoke then assigns the result on the UI
        ' thread, blocking until that is done.
        Me.Invoke(New EventHandler(AddressOf SetDataTable), New Object() {SqlQueryHelper.GetItemTable("")})


        ' Assigned on the worker thread; RunWorkerCompleted reads it only after DoWork has
        ' returned.
        AllShouZhi = LedgerQueries.BuildRecordFromReader()

    End Sub
    Private Sub SetDataTable(ByVal table As DataTable, ByVal e As EventArgs)
        DataTable = table
    End Sub
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted

        ' When loading failed, the balance is unknown, so saving is disabled and the failure shown.
        If e.Error IsNot Nothing Then
            If AfterEditId IsNot Nothing AndAlso Not AfterEditId.IsDisposed Then
                AfterEditId.ForceClose()
            End If
            BsButton1.Enabled = False
            BsTextBox4.Enabled = False
            Dim errMsg As New CyteRo.MsgBoxErr(qjg(1880), e.Error.Message)
            errMsg.ShowDialog()
            Return
        End If


        If DataTable.Rows.Count > 0 Then

            Dim dlist As List(Of ProjectRecord) = New List(Of ProjectRecord)
            For i = 0 To DataTable.Rows.Count - 1
                Dim r As ProjectRecord = New ProjectRecord
                ' A conversion failure stops filling the remaining columns of this row, and the
                ' partly filled record is not added.
                Try
                    For j = 0 To DataTable.Columns.Count - 1
                        Dim colName As String = DataTable.Columns(j).ColumnName
                        ' Each Hashtable in r.Rows describes one property. A column matches when
                        ' its name equals either the qjg(3310) or the qjg(3318) entry, and the
                        ' property named by qjg(3318) is set. The qjg(3326) entry picks the
                        ' conversion: CInt, CDec, date or plain string.
                        For Each map As Hashtable In r.Rows.ToArray
                            If map(qjg(3310)).ToString = colName Or map(qjg(3318)).ToString = colName Then
                                Dim t As Type = GetType(ProjectRecord)
                                Dim typeName As String = map(qjg(3326)).ToString
                                If typeName = qjg(3334) Then
                                    t.GetProperty(map(qjg(3318)).ToString).SetValue(r, CInt(DataTable.Rows(i)(colName).ToString), Nothing)
                                ElseIf typeName = qjg(3342) Then
                                    t.GetProperty(map(qjg(3318)).ToString).SetValue(r, CDec(DataTable.Rows(i)(colName).ToString), Nothing)
                                ElseIf typeName = qjg(3350) Then
                                    ' The date is parsed, formatted with the pattern qjg(1838) and
                                    ' parsed again, so anything the pattern omits is dropped.
                                    t.GetProperty(map(qjg(3318)).ToString).SetValue(r, Convert.ToDateTime(Format(Convert.ToDateTime(DataTable.Rows(i)(colName).ToString), qjg(1838))), Nothing)
                                Else
                                    t.GetProperty(map(qjg(3318)).ToString).SetValue(r, DataTable.Rows(i)(colName).ToString, Nothing)
                                End If
                            End If
                        Next
                    Next
                Catch ex As Exception
                    Continue For
                End Try
                dlist.Add(r)
            Next

            ' ReLoadTree adds to the existing nodes and NodeDic, so it expects both to be empty,
            ' as they are on the single load.
            ReLoadTree(dlist)
        End If

        For Each n As TreeNode In TreeView1.Nodes
            n.ExpandAll()
        Next

        BsTextBox2.Text = AllShouZhi.CurrentBalance.ToString

        If AfterEditId IsNot Nothing Then
            If Not AfterEditId.IsDisposed Then
                AfterEditId.ForceClose()
            End If
        End If

        BsTextBox4.Focus()

    End Sub
    Private Sub ReLoadTree(ByVal DataTable As List(Of ProjectRecord))


        Dim node As TreeNode
        ' First pass: a record whose parent node already exists is attached to it; a record with
        ' parent 0, or whose parent comes later in the list, goes to the root for now.
        For Each s In DataTable

            node = New TreeNode(s.XiangMuMingCheng) With {.Tag = s.ID}
            If s.ShangJiBianHao <> 0 Then
                Dim nodep As TreeNode = Nothing
                If Me.NodeDic.TryGetValue(s.ShangJiBianHao, nodep) Then

                    nodep.Nodes.Add(node)

                Else
                    Me.TreeView1.Nodes.Add(node)
                End If

            Else
                Me.TreeView1.Nodes.Add(node)
            End If
            Me.NodeDic.Add(s.ID, node)


        Next

        ' Second pass moves root nodes under a parent that appeared later in the list. ToList
        ' copies the collection so removing nodes does not break the loop. Example: rows [ID 5
        ' parent 9, ID 9 parent 0] both land at the root first, and then 5 moves under 9. Only
        ' root-level nodes are revisited.
        For Each N As TreeNode In TreeView1.Nodes.Cast(Of TreeNode).ToList
            Dim Tid As Integer = CInt(N.Tag)
            Dim FindObject As ProjectRecord = DataTable.FirstOrDefault(Function(x) x.ID = Tid)
            If FindObject IsNot Nothing AndAlso FindObject.ShangJiBianHao <> 0 Then
                Dim f As TreeNode = Nothing
                Me.NodeDic.TryGetValue(CInt(FindObject.ShangJiBianHao), f)
                If f IsNot Nothing Then
                    TreeView1.Nodes.Remove(N)
                    f.Nodes.Add(N)
                End If

            End If

        Next

    End Sub

    Private Sub TreeView1_MouseDown(sender As Object, e As MouseEventArgs) Handles TreeView1.MouseDown

        Dim focusedItem As TreeViewHitTestInfo
        Dim point As Boolean

        ' Selects the node under the pointer on any mouse button, so a click anywhere on the
        ' node's row changes the selection.
        focusedItem = Me.TreeView1.HitTest(e.X, e.Y)

        point = Not focusedItem.Node Is Nothing

        If point Then
            Me.TreeView1.SelectedNode = focusedItem.Node
        End If


    End Sub
    Private Sub Bsbutton2Click(sender As Object, e As EventArgs) Handles BsButton2.Click
        RunSearchNodePath(TreeView1, BsTextBox3.Text.Trim)
    End Sub
    Private Sub BsTextBox3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles BsTextBox3.BSDownEnter
        RunSearchNodePath(TreeView1, BsTextBox3.Text.Trim)
    End Sub
    Private Sub RunSearchNodePath(ByVal DataTreeview As TreeView, ByVal SearchKey As String)

        ' Searches each root's subtree in order and selects the first match; if nothing matches,
        ' the message shows the key that was searched.
        For Each tn As TreeNode In DataTreeview.Nodes


            Dim n As TreeNode = SearchNodePath(tn, SearchKey)
            If n IsNot Nothing Then

                DataTreeview.SelectedNode = n
                DataTreeview.SelectedNode.EnsureVisible()

                DataTreeview.Focus()
                Exit Sub

            End If

        Next

        Dim msg As New CyteRo.MsgBoxTS("错误", qjg(3370) & SearchKey)
        msg.ShowDialog()

    End Sub
    Private Function SearchNodePath(ByVal StartNode As TreeNode, ByVal SearchKey As String) As TreeNode


        ' Pre-order search using a case-sensitive substring test. The node itself wins over its
        ' children, and an empty key matches the first root.
        If StartNode.Text.Contains(SearchKey) Then
            Return StartNode
        Else

            For Each n As TreeNode In StartNode.Nodes
                Dim tn As TreeNode = SearchNodePath(n, SearchKey)
                If tn IsNot Nothing Then
                    Return tn
                End If
            Next

        End If

        Return Nothing
    End Function



    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect


        Dim t As Boolean = e.Node Is Nothing

        If t Then
            Exit Sub
        End If

        ' A leaf always copies its text into BsTextBox1; a node with children does so only while
        ' BsCheckBox5 is checked.
        Dim c As Boolean = e.Node.Nodes.Count > 0
        If c Then

            Dim h As Boolean = BsCheckBox5.Checked
            If h Then
                BsTextBox1.Text = e.Node.Text
            End If

        Else
            BsTextBox1.Text = e.Node.Text
        End If


    End Sub

    Private Function ShouZhiCounter() As LedgerRecord

        Dim fm0 As LedgerRecord = New LedgerRecord

        ' Both dates pass through the qjg(1838) format and back, dropping whatever that pattern
        ' omits.
        fm0.TianJiaRiQi = CDate(Format(Now, qjg(1838)))
        fm0.ShouZhiRiQi = CDate(Format(DateTimePicker1.Value, qjg(1838)))
        fm0.XiangMuMingCheng = BsTextBox1.Text
        fm0.ShouZhiLeiXing = qjg(22156)

        ' TryParse leaves 0 when the text is not a number, so a bad amount becomes 0 and fails
        ' validation in RunAdd. Example: balance "100.50" and amount "20" give CurrentBalance
        ' 120.50; a negative amount lowers it.
        Decimal.TryParse(BsTextBox2.Text, fm0.ShangQiYuE)

        Decimal.TryParse(BsTextBox4.Text, fm0.ShouZhiJinE)

        fm0.CurrentBalance = fm0.ShangQiYuE + fm0.ShouZhiJinE

        fm0.Remark = RichTextBoxEx1.Text
        fm0.RemarkRtf = RichTextBoxEx1.Rtf

        Return fm0

    End Function

    Private Sub BsButton1_Click(sender As Object, e As EventArgs) Handles BsButton1.Click
        '新建
        RunAdd()

    End Sub
    Private Sub BsTextBox4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles BsTextBox4.BSDownEnter

        RunAdd()
    End Sub
    Private Sub RunAdd()

        ' When the stored key does not verify, saving is refused once today's range already holds
        ' DailyLimit records. Example: five records today blocks the sixth.
        Const DailyLimit As Double = 5

        Dim registered As Boolean = RegistryConfig.VerifyStoredKey()

        If Not registered Then

            Dim Range As CyteRo.DateRange = CyteRo.BSTools.GetCurrentDayRange()
            Dim overLimit As Boolean = LedgerQueries.CountRecordsInPeriod(Range.StartDate, Range.EndDate) >= DailyLimit

            If overLimit Then

                Dim m As New CyteRo.MsgBoxTS("错误", qjg(3388) & DailyLimit.ToString & qjg(3416))
                m.ShowDialog()
                Return
            End If

        End If

        Dim fm0 As LedgerRecord = New LedgerRecord
        fm0 = ShouZhiCounter()

        ' Uses And, so both conditions are always evaluated; both must hold for the save path.
        Dim valid As Boolean = fm0.XiangMuMingCheng.Trim <> "" And fm0.ShouZhiJinE <> 0

        If valid Then

            ' With BsCheckBox2 checked, any dialog result other than OK cancels without saving.
            If BsCheckBox2.Checked Then

                Dim result As DialogResult

                Dim gos As New CyteRo.MsgBoxGO(qjg(3424), qjg(3436) & fm0.ShouZhiJinE.ToString)

                result = gos.ShowDialog
                If result = Windows.Forms.DialogResult.OK Then
                Else

                    Return
                End If

            End If

            ' On a False result nothing is cleared, so the user can retry with the same input.
            Dim s As Boolean = LedgerQueries.BindDynamicParameters(fm0)

            If s Then
            Else

                Dim msg As New CyteRo.MsgBoxErr(qjg(1880), qjg(3484))
                msg.ShowDialog()
                Return
            End If

            ' Reloading the latest record makes the balance box show the saved entry's balance,
            ' which the next entry then uses as its previous balance.
            AllShouZhi = LedgerQueries.BuildRecordFromReader()

            BsTextBox2.Text = AllShouZhi.CurrentBalance.ToString
            BsTextBox4.Text = ""

            RichTextBoxEx1.Text = ""

            ' BsCheckBox1 keeps the project name and tree selection for the next entry; otherwise
            ' both are cleared, and AfterSelect ignores the Nothing selection.
            If BsCheckBox1.Checked Then
            Else
                BsTextBox1.Text = ""
                TreeView1.SelectedNode = Nothing
            End If

            ' Sent to subscribers of qjg(3454) only after a successful save.
            AppContext.MessageHub.Publish(qjg(3454), True)

            Dim ok As New CyteRo.MsgBoxOK(qjg(3462), qjg(3470))
            ok.ShowDialog()
            Return

        End If

        ' Reached only when validation failed. The name is checked first, so an empty name with a
        ' zero amount shows only the name message.
        If fm0.XiangMuMingCheng.Trim = "" Then

            Dim msg0 As New CyteRo.MsgBoxTS("错误", qjg(27720))
            msg0.ShowDialog()

        ElseIf fm0.ShouZhiJinE = 0 Then

            Dim msg1 As New CyteRo.MsgBoxTS("错误", "你输入了空的金额，或者0金额。")
            msg1.ShowDialog()

        End If

    End Sub

    Private Sub BsCheckBox1_Click(sender As Object, e As EventArgs) Handles BsCheckBox1.Click

        ' Writes qjg(3260) when checked and qjg(3546) otherwise, right away on each click; Load
        ' reads the value on the next opening.
        CyteRo.BSini.WriteINI("注册信息", qjg(27820), CStr(IIf(BsCheckBox1.Checked, qjg(3260), qjg(3546))))

    End Sub
    Private Sub BsCheckBox2_Click(sender As Object, e As EventArgs) Handles BsCheckBox2.Click

        CyteRo.BSini.WriteINI("注册信息", qjg(27842), CStr(IIf(BsCheckBox2.Checked, qjg(3260), qjg(3546))))

    End Sub
    Private Sub BsCheckBox5_Click(sender As Object, e As EventArgs) Handles BsCheckBox5.Click

        CyteRo.BSini.WriteINI("注册信息", qjg(27864), CStr(IIf(BsCheckBox5.Checked, qjg(3260), qjg(3546))))

    End Sub
End Class
End Namespace
