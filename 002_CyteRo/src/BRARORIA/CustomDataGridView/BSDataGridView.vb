' Extends the WinForms DataGridView with designer-visible options for two preset looks, a leading
' checkbox column, painted row numbers, a hidden ID column and drag-to-reorder rows. BSAddSetData
' rebuilds the columns and adds the "cb_check" column before binding, so that column sits at index
' 0. BSAllSelect, BSReverseSelect and BSDelete work through that column and return at once while
' BSShowCheck is False. BSDelete only raises BSDeleteID for each checked row, so a row disappears
' only if the handler removes it, for instance by passing the received index to BSDeleteIDOK. Row
' numbers and row dragging live in the overridden paint, mouse and drag handlers, each gated by
' its own flag.
Imports System.Drawing

Namespace BRARORIA.CustomDataGridView
    ''' <summary>
    ''' DataGridView 扩展
    ''' </summary>
    ''' <remarks></remarks>
    Public Class BSDataGridView
        Inherits DataGridView

        ''' <summary>
        ''' Preset looks applied by SetTableStyle whenever BSTableStyle is assigned; None applies
        ''' nothing, so it keeps whatever settings the grid already has.
        ''' </summary>
        Public Enum TableStyle
            None = 0
            Ddefault = 1
            WEB = 2
        End Enum

        ''' <summary>
        ''' Raised by BSDelete once per checked row, from the bottom row upward, with the row's ID
        ''' cell parsed by Val and the row's current index.
        ''' </summary>
        Public Event BSDeleteID(ByVal id As Long, ByVal index As Integer)
        ''' <summary>
        ''' Raised once after BSDelete has visited every row, whether or not any row was checked.
        ''' </summary>
        Public Event BSDeleteOK()
        Private _BSTableStyle As BSDataGridView.TableStyle
        ''' <summary>
        ''' 表格UI类型
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <System.ComponentModel.Category("BSCG"), System.ComponentModel.Browsable(True), System.ComponentModel.Description("表格外观类型."), System.ComponentModel.DefaultValue(BSDataGridView.TableStyle.None)> _
        Public Property BSTableStyle() As BSDataGridView.TableStyle
            Get
                Return Me._BSTableStyle
            End Get
            Set(ByVal value As BSDataGridView.TableStyle)
                ' Each assignment reapplies the preset immediately. RowTemplate.Height only shapes
                ' rows created afterwards, so set this before binding data for the row height to
                ' take effect.
                Me._BSTableStyle = value
                Me.SetTableStyle()
            End Set
        End Property

        ''' <summary>
        ''' Read only when BSAddSetData runs and by the selection and delete methods; changing it
        ''' after binding adds or removes no column until the next BSAddSetData call.
        ''' </summary>
        Private _BSShowCheck As Boolean = False
        ''' <summary>
        ''' 在第一列是否显示复选框（默认第一列有id隐藏列绑定）
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <System.ComponentModel.Browsable(True), System.ComponentModel.Category("BSCG"), System.ComponentModel.Description("是否显示复选框."), System.ComponentModel.DefaultValue(0)> _
        Public Property BSShowCheck() As Boolean
            Get
                Return Me._BSShowCheck
            End Get
            Set(ByVal value As Boolean)
                Me._BSShowCheck = value
            End Set
        End Property

        ''' <summary>
        ''' Read on every row repaint by OnRowPostPaint; the setter does not invalidate, so a change
        ''' shows on the grid's next repaint.
        ''' </summary>
        Private _BSShowNumber As Boolean = False
        ''' <summary>
        ''' 在左侧是否显示行号
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <System.ComponentModel.Browsable(True), System.ComponentModel.Category("BSCG"), System.ComponentModel.Description("是否显示行号."), System.ComponentModel.DefaultValue(0)> _
        Public Property BSShowNumber() As Boolean
            Get
                Return Me._BSShowNumber
            End Get
            Set(ByVal value As Boolean)
                Me._BSShowNumber = value
            End Set
        End Property

        ''' <summary>
        ''' Defaults to True, so BSAddSetData hides a column named "ID" unless this is turned off.
        ''' </summary>
        Private _BSHideID As Boolean = True
        ''' <summary>
        ''' 隐藏ID列
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <System.ComponentModel.Category("BSCG"), System.ComponentModel.Description("是否隐藏ID列.")> _
        Public Property BSHideID() As Boolean
            Get
                Return Me._BSHideID
            End Get
            Set(ByVal value As Boolean)
                Me._BSHideID = value
            End Set
        End Property

        ''' <summary>
        ''' Receives a copy of the last table passed to BSAddSetData, with every value turned into
        ''' text by GetTableToTable.
        ''' </summary>
        Private myDataTable As DataTable = New DataTable

        ''' <summary>
        ''' Overwrites a fixed set of grid, header, row and cell style properties for the chosen
        ''' preset. Both presets also rename the control "DataGridView1", move it to (1,0) and
        ''' undock it.
        ''' </summary>
        Private Sub SetTableStyle()
            Select Case Me.BSTableStyle
                Case BSDataGridView.TableStyle.None
                ' Editable grid with 30-pixel headers, 28-pixel rows and a 60-pixel fixed row
                ' header; alternating rows get a light grey background.
                Case BSDataGridView.TableStyle.Ddefault
                    Dim style4 As New DataGridViewCellStyle
                    Dim style1 As New DataGridViewCellStyle
                    Dim style2 As New DataGridViewCellStyle
                    Dim style3 As New DataGridViewCellStyle
                    Me.AllowUserToAddRows = False
                    Me.AllowUserToDeleteRows = False
                    style4.BackColor = Color.FromArgb(248, 248, 248)
                    style4.SelectionBackColor = Color.FromArgb(105, 210, 205)
                    Me.AlternatingRowsDefaultCellStyle = style4
                    Me.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                    Me.BackgroundColor = System.Drawing.Color.White
                    Me.BorderStyle = System.Windows.Forms.BorderStyle.None
                    Me.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
                    style2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
                    style2.BackColor = Color.FromArgb(248, 248, 248)
                    style2.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
                    style2.ForeColor = System.Drawing.SystemColors.WindowText
                    style2.SelectionBackColor = Color.FromArgb(105, 210, 205)
                    style2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
                    style2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
                    Me.ColumnHeadersDefaultCellStyle = style2
                    Me.ColumnHeadersHeight = 30
                    Me.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
                    style3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
                    style3.BackColor = System.Drawing.SystemColors.Window
                    style3.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
                    style3.ForeColor = System.Drawing.SystemColors.ControlText
                    style3.SelectionBackColor = Color.FromArgb(105, 210, 205)
                    style3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
                    style3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
                    Me.DefaultCellStyle = style3
                    Me.Dock = System.Windows.Forms.DockStyle.None
                    Me.EnableHeadersVisualStyles = False
                    Me.GridColor = Color.FromArgb(223, 223, 223)
                    Me.Location = New System.Drawing.Point(1, 0)
                    Me.Name = "DataGridView1"
                    Me.ReadOnly = False
                    Me.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
                    style1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
                    style1.BackColor = Color.FromArgb(248, 248, 248)
                    style1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
                    style1.ForeColor = System.Drawing.SystemColors.WindowText
                    style1.SelectionBackColor = Color.FromArgb(105, 210, 205)
                    style1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
                    style1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
                    Me.RowHeadersDefaultCellStyle = style1
                    Me.RowHeadersWidth = 60
                    Me.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
                    Me.RowTemplate.Height = 28
                ' Read-only, full-row-select grid with horizontal-only cell borders, 50-pixel
                ' headers, 45-pixel rows and user-reorderable columns.
                Case BSDataGridView.TableStyle.WEB
                    Dim style10 As New DataGridViewCellStyle
                    Dim style6 As New DataGridViewCellStyle
                    Dim style7 As New DataGridViewCellStyle
                    Dim style8 As New DataGridViewCellStyle
                    Dim style9 As New DataGridViewCellStyle
                    Me.AllowUserToAddRows = False
                    Me.AllowUserToDeleteRows = False
                    Me.AllowUserToOrderColumns = True
                    style10.Alignment = DataGridViewContentAlignment.MiddleLeft
                    style10.BackColor = Color.White
                    style10.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
                    style10.ForeColor = System.Drawing.Color.FromArgb(45, 45, 45)
                    style10.SelectionBackColor = System.Drawing.Color.FromArgb(230, 247, 255)
                    style10.SelectionForeColor = System.Drawing.Color.FromArgb(45, 45, 45)
                    Me.AlternatingRowsDefaultCellStyle = style10
                    Me.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                    Me.BackgroundColor = System.Drawing.Color.White
                    Me.BorderStyle = System.Windows.Forms.BorderStyle.None
                    Me.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
                    Me.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
                    style6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
                    style6.BackColor = System.Drawing.Color.FromArgb(250, 250, 250)
                    style6.Font = New System.Drawing.Font("微软雅黑", 10.0!)
                    style6.ForeColor = System.Drawing.Color.Black
                    style6.SelectionBackColor = System.Drawing.Color.FromArgb(230, 247, 255)
                    style6.SelectionForeColor = System.Drawing.Color.Black
                    style6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
                    Me.ColumnHeadersDefaultCellStyle = style6
                    Me.ColumnHeadersHeight = 50
                    Me.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
                    style7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
                    style7.BackColor = System.Drawing.SystemColors.Window
                    style7.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
                    style7.ForeColor = System.Drawing.Color.FromArgb(45, 45, 45)
                    style7.SelectionBackColor = System.Drawing.Color.FromArgb(230, 247, 255)
                    style7.SelectionForeColor = System.Drawing.Color.FromArgb(45, 45, 45)
                    style7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
                    Me.DefaultCellStyle = style7
                    Me.Dock = System.Windows.Forms.DockStyle.None
                    Me.EnableHeadersVisualStyles = False
                    Me.GridColor = System.Drawing.Color.FromArgb(232, 232, 232)
                    Me.Location = New System.Drawing.Point(1, 0)
                    Me.Name = "DataGridView1"
                    Me.ReadOnly = True
                    Me.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
                    style8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
                    style8.BackColor = System.Drawing.Color.FromArgb(250, 250, 250)
                    style8.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
                    style8.ForeColor = System.Drawing.Color.FromArgb(45, 45, 45)
                    style8.SelectionBackColor = System.Drawing.Color.FromArgb(230, 247, 255)
                    style8.SelectionForeColor = System.Drawing.Color.FromArgb(45, 45, 45)
                    style8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
                    Me.RowHeadersDefaultCellStyle = style8
                    Me.RowHeadersWidth = 60
                    Me.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
                    style9.Alignment = DataGridViewContentAlignment.MiddleLeft
                    style9.BackColor = System.Drawing.Color.White
                    style9.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
                    style9.ForeColor = System.Drawing.Color.FromArgb(45, 45, 45)
                    style9.SelectionBackColor = System.Drawing.Color.FromArgb(230, 247, 255)
                    style9.SelectionForeColor = System.Drawing.Color.FromArgb(45, 45, 45)
                    Me.RowsDefaultCellStyle = style9
                    Me.RowTemplate.Height = 45
                    Me.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
            End Select
        End Sub

        ''' <summary>
        ''' 绑定数据集
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <remarks></remarks>
        Public Overloads Sub BSAddSetData(ByVal sender As DataTable)

            ' Existing columns and the old binding are dropped first, so no columns from a
            ' previous table remain when the checkbox column is added.
            Me.Columns.Clear()
            MyBase.DataSource = Nothing
            ' Builds the text-only copy from the incoming table before binding; the grid itself is
            ' bound to the original table, not to this copy.
            myDataTable = GetTableToTable(sender)

            If Me.BSShowCheck = True Then
                ' The checkbox column is added while no DataSource is set, so it becomes column 0
                ' and the generated data columns follow it.
                Call fuxuankuan()
            End If

            MyBase.DataSource = sender


            If Me.BSShowCheck = True Then
                Try
                    ' Targets the checkbox column at index 0; any exception here is ignored so
                    ' binding still completes.
                    Me.Columns(0).Width = 38
                Catch ex As Exception

                End Try

            End If
            If Me.BSHideID = True Then
                Try
                    ' When the table has no "ID" column the lookup fails, and the empty Catch lets
                    ' binding finish with all columns visible.
                    Me.Columns("ID").Visible = False
                Catch ex As Exception

                End Try
            End If

        End Sub

        ''' <summary>
        ''' 全部选择
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub BSAllSelect()
            ' Without the checkbox column there is no "cb_check" cell to set.
            If Me.BSShowCheck = False Then Exit Sub
            Dim maxNo As Integer = Convert.ToInt32(Me.Rows.Count.ToString())
            For i As Integer = 0 To maxNo - 1 Step 1
                Dim checkBoxSelect As DataGridViewCheckBoxCell = Me.Rows(i).Cells("cb_check")
                ' Convert.ToBoolean turns an unset (Nothing) cell into False, so never-touched
                ' rows count as unchecked and get checked.
                Dim ischeck As Boolean = Convert.ToBoolean(checkBoxSelect.Value)
                If ischeck = False Then
                    checkBoxSelect.Value = True
                Else
                    ' Rows already checked are left alone; the result is every row checked.
                    Continue For
                End If
            Next
        End Sub

        ''' <summary>
        ''' 反选
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub BSReverseSelect()
            ' Same guard as BSAllSelect: the method relies on the "cb_check" column.
            If Me.BSShowCheck = False Then Exit Sub
            Dim maxNo As Integer = Convert.ToInt32(Me.Rows.Count.ToString())
            For i As Integer = 0 To maxNo - 1 Step 1
                Dim checkBoxSelect As DataGridViewCheckBoxCell = Me.Rows(i).Cells("cb_check")
                Dim ischeck As Boolean = Convert.ToBoolean(checkBoxSelect.Value)
                ' Flips each row independently; for example rows checked as True, False, unset
                ' become False, True, True.
                checkBoxSelect.Value = Not ischeck
            Next
        End Sub

        ''' <summary>
        ''' 删除选定行 需要在删除事件中处理代码
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub BSDelete()
            If Me.BSShowCheck = False Then Exit Sub
            ' The grid stays disabled while events are raised, and the Finally re-enables it even
            ' if a BSDeleteID handler throws.
            Me.Enabled = False
            Try
            Dim maxNo As Integer = Convert.ToInt32(Me.Rows.Count.ToString())

            ' Walks from the last row up so a handler that removes row i leaves the indexes of the
            ' rows still to visit (0 to i-1) unchanged. With 5 rows and rows 1 and 3 checked,
            ' events fire for index 3, then index 1.
            For i As Integer = (maxNo - 1) To 0 Step -1
                Dim rowNumber As Object = (CType(Me.Rows(i).Cells("cb_check"), System.Windows.Forms.DataGridViewCheckBoxCell)).Value
                If Convert.ToBoolean(rowNumber) = True Then
                    ' Lets pending window messages run before each event, so the UI can update
                    ' between deletions.
                    Application.DoEvents()
                    ' Val reads the leading number of the ID cell's text, so an ID of "42" sends
                    ' 42 and non-numeric text sends 0.
                    RaiseEvent BSDeleteID(Val(Me.Rows(i).Cells("ID").Value), i)
                End If
            Next
            RaiseEvent BSDeleteOK()
            Finally
                Me.Enabled = True
            End Try

        End Sub


        ''' <summary>
        ''' Removes the row at the given index; the id argument is not used. Called with the index
        ''' from BSDeleteID, it pairs with BSDelete's bottom-up walk.
        ''' </summary>
        Public Sub BSDeleteIDOK(ByVal id As Long, ByVal index As Integer)
            Me.Rows.RemoveAt(index)
        End Sub


        ''' <summary>
        ''' Creates the "cb_check" column that every selection and delete method looks up by name.
        ''' Its checked state maps to True and False, and its DataPropertyName ties it to a source
        ''' column named "IsChecked" when the bound table has one.
        ''' </summary>
        Private Sub fuxuankuan()
            Dim checkCol As New System.Windows.Forms.DataGridViewCheckBoxColumn

            ' 设置第一列为CheckBox
            With checkCol
                .HeaderText = "选择" ' 复选列的列标头的文字
                .Name = "cb_check" '复选列名
                .TrueValue = True ' 选中的值
                .FalseValue = False
                .DataPropertyName = "IsChecked"
            End With

            Me.Columns.Add(checkCol)
        End Sub

        ''' <summary>
        ''' Returns a new table with the same column names, where every column has the default
        ''' String type and each cell holds the original value's ToString text. For example, an
        ''' integer 42 becomes "42" and a DBNull value becomes an empty string. Row order and count
        ''' match the source.
        ''' </summary>
        Public Shared Function GetTableToTable(ByVal dgv As DataTable) As DataTable
            Dim ta As New DataTable
            Dim dc As DataColumn
            For columnsnumber As Integer = 0 To dgv.Columns.Count - 1
                dc = New DataColumn(dgv.Columns(columnsnumber).ColumnName.ToString())
                ta.Columns.Add(dc)
            Next
            Dim dr As DataRow
            For rownumber As Integer = 0 To dgv.Rows.Count - 1
                dr = ta.NewRow()
                For columnumer As Integer = 0 To dgv.Columns.Count - 1
                    dr(columnumer) = Convert.ToString(dgv.Rows(rownumber).Item(columnumer).ToString())
                Next
                ta.Rows.Add(dr)
            Next
            Return ta

        End Function


        ''' <summary>
        ''' Paints a 1-based row number over the row header after the base paint, so row index 0
        ''' shows "1".
        ''' </summary>
        Protected Overrides Sub OnRowPostPaint(ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs)
            MyBase.OnRowPostPaint(e)
            ' 如果显示行号
            If Me.BSShowNumber = True Then
                ' The text box spans the row header minus 4 pixels, leaving a small gap on the
                ' right; with the presets' 60-pixel header the number is right-aligned within 56
                ' pixels.
                Dim rectangle As New Rectangle(e.RowBounds.Location.X, e.RowBounds.Location.Y, Me.RowHeadersWidth - 4, e.RowBounds.Height)
                TextRenderer.DrawText(e.Graphics, (e.RowIndex + 1).ToString, Me.RowHeadersDefaultCellStyle.Font, rectangle, Me.RowHeadersDefaultCellStyle.ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.Right)
            End If
        End Sub

        ''' <summary>
        ''' Drag-reordering flag; its setter also drives AllowDrop, which the grid needs before it
        ''' receives drag-enter and drop events.
        ''' </summary>
        Private _BSTuoDongRow As Boolean = False
        ''' <summary>
        ''' 是否可以拖动行
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <System.ComponentModel.Category("BSCG"), System.ComponentModel.Description("是否可以拖动行来交换数据.")> _
        Public Property BSTuoDongRow() As Boolean
            Get
                Return _BSTuoDongRow
            End Get
            Set(ByVal value As Boolean)
                _BSTuoDongRow = value

                Me.AllowDrop = _BSTuoDongRow

            End Set
        End Property

        ''' <summary>
        ''' 拖动行鼠标效果
        ''' </summary>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Protected Overrides Sub OnDragEnter(ByVal e As System.Windows.Forms.DragEventArgs)

            MyBase.OnDragEnter(e)
            If BSTuoDongRow = True Then
                ' Only when dragging is enabled does the cursor show a move effect; otherwise the
                ' effect stays as the base handler left it.
                e.Effect = DragDropEffects.Move
            End If

        End Sub
        Protected Overrides Sub OnCellMouseMove(ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
            MyBase.OnCellMouseMove(e)
            '拖动行 
            If BSTuoDongRow = True Then
                ' Clicks < 2 skips double-clicks, and only a held left button starts a drag.
                If e.Clicks < 2 AndAlso e.Button = MouseButtons.Left Then
                    ' ColumnIndex -1 is the row header, so a drag starts only from a row's header
                    ' and not from its data cells.
                    If e.ColumnIndex = -1 AndAlso e.RowIndex > -1 Then
                        ' The DataGridViewRow object itself is the drag payload that OnDragDrop
                        ' reads back by type.
                        Me.DoDragDrop(Me.Rows(e.RowIndex), DragDropEffects.Move)
                    End If
                End If
            End If

        End Sub

        Protected Overrides Sub OnDragDrop(ByVal e As System.Windows.Forms.DragEventArgs)

            MyBase.OnDragDrop(e)

            If BSTuoDongRow = True Then
                ' The drop point arrives in screen coordinates, which GetRowFromPoint compares
                ' against screen-space row rectangles.
                Dim rowindex As Integer = GetRowFromPoint(e.X, e.Y)

                ' Reordering happens only on a grid with no DataSource and only when the drop
                ' lands on a displayed row; all other drops are ignored.
                If rowindex < 0 OrElse Me.DataSource IsNot Nothing Then
                    Return
                End If

                If e.Data.GetDataPresent(GetType(DataGridViewRow)) Then ' Keep the index of selected cell before update.

                    Dim sourceRow As System.Windows.Forms.DataGridViewRow = CObj(e.Data.GetData(GetType(DataGridViewRow)))
                    ' Removing before inserting means the row ends up at exactly the target index.
                    ' For example, moving row 1 onto row 3 of 5: after removal the old rows 2, 3
                    ' and 4 sit at 1, 2 and 3, and inserting at 3 places the moved row before the
                    ' old row 4.
                    Me.Rows.Remove(sourceRow)
                    Me.selectionIdx = rowindex
                    Me.Rows.Insert(rowindex, sourceRow)
                    ' Clears the default first-cell selection and highlights the moved row;
                    ' rowindex is at least 0 here, so row 0 exists.
                    Me.Rows(0).Cells(0).Selected = False
                    Me.Rows(rowindex).Selected = True
                End If
            End If
        End Sub

        ''' <summary>
        ''' Finds the index of the displayed row whose screen rectangle holds the point, or -1 when
        ''' the point is over no row.
        ''' </summary>
        Private Function GetRowFromPoint(ByVal x As Integer, ByVal y As Integer) As Integer

            If BSTuoDongRow = True Then
                For i As Integer = 0 To Me.RowCount - 1
                    ' GetRowDisplayRectangle returns an empty rectangle for rows that are scrolled
                    ' out of view, so only visible rows can match; False keeps partly visible rows
                    ' at full size.
                    Dim rec As Rectangle = Me.GetRowDisplayRectangle(i, False)

                    If Me.RectangleToScreen(rec).Contains(x, y) Then
                        Return i
                    End If
                Next i

                Return -1
            End If
        End Function

        ''' <summary>
        ''' Set by OnDragDrop to the index the dragged row was moved to.
        ''' </summary>
        Private selectionIdx As Integer = 0
    End Class
End Namespace
