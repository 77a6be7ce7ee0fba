' Stand-in for the third-party CommonTools tree-with-columns control (TreeListView, Node,
' NodeCollection, TreeListColumn), which no package registry serves. Written here from its
' callers in 003 (the four item trees and the two reports), with only the members they use:
' a tree of nodes, each drawn as one row with a value per column, expanded and collapsed,
' with a focused node that a mouse click picks.
Imports System.ComponentModel

Namespace CommonTools

    ''' <summary>A column: its caption is drawn in the header; AutoSize columns share the free width.</summary>
    Public Class TreeListColumn
        Public Property Fieldname As String
        Public Property Caption As String
        Public Property AutoSize As Boolean
        Public Property AutoSizeMinSize As Integer
        Public Property Width As Integer = 50

        Public Sub New(fieldName As String, caption As String)
            Me.Fieldname = fieldName
            Me.Caption = caption
        End Sub
    End Class

    Public Class TreeListColumnCollection
        Inherits List(Of TreeListColumn)

        Private ReadOnly _owner As TreeListView

        Friend Sub New(owner As TreeListView)
            _owner = owner
        End Sub

        Public Overloads Sub AddRange(columns() As TreeListColumn)
            MyBase.AddRange(columns)
            _owner.Invalidate()
        End Sub
    End Class

    ''' <summary>One row: a value per column, child nodes, and whether the children show.</summary>
    Public Class Node
        Private _data() As Object
        Private _expanded As Boolean

        Public Property Tag As Object
        Public ReadOnly Property Nodes As NodeCollection
        Friend _owner As NodeCollection

        ''' <summary>The collection this node stands in; Nothing once it is removed.</summary>
        Public ReadOnly Property Owner As NodeCollection
            Get
                Return _owner
            End Get
        End Property

        Public Sub New(ParamArray data() As Object)
            _data = If(data, New Object() {})
            Nodes = New NodeCollection(Me)
        End Sub

        ''' <summary>The value of one column; Nothing past the last one.</summary>
        Default Public Property Item(index As Integer) As Object
            Get
                If index < 0 OrElse index >= _data.Length Then Return Nothing
                Return _data(index)
            End Get
            Set(value As Object)
                If index >= _data.Length Then ReDim Preserve _data(index)
                _data(index) = value
                Changed()
            End Set
        End Property

        Public Sub SetData(data() As Object)
            _data = If(data, New Object() {})
            Changed()
        End Sub

        Public ReadOnly Property Parent As Node
            Get
                Return If(Owner Is Nothing, Nothing, Owner.OwnerNode)
            End Get
        End Property

        Public ReadOnly Property Expanded As Boolean
            Get
                Return _expanded
            End Get
        End Property

        Public ReadOnly Property PrevSibling As Node
            Get
                Return Sibling(-1)
            End Get
        End Property

        Public ReadOnly Property NextSibling As Node
            Get
                Return Sibling(1)
            End Get
        End Property

        Private Function Sibling(offset As Integer) As Node
            If Owner Is Nothing Then Return Nothing
            Dim i As Integer = Owner.IndexOf(Me) + offset
            If i < 0 OrElse i >= Owner.Count Then Return Nothing
            Return Owner(i)
        End Function

        Public Sub Expand()
            _expanded = True
            Changed()
        End Sub

        Public Sub Collapse()
            _expanded = False
            Changed()
        End Sub

        ''' <summary>Expands this node and every node below it.</summary>
        Public Sub ExpandAll()
            _expanded = True
            For Each n As Node In Nodes
                n.ExpandAll()
            Next
            Changed()
        End Sub

        ''' <summary>The view this node is shown in, if its root collection belongs to one.</summary>
        Public ReadOnly Property TreeListView As TreeListView
            Get
                Return If(Owner Is Nothing, Nothing, Owner.TreeListView)
            End Get
        End Property

        Friend Sub Changed()
            Dim view As TreeListView = TreeListView
            If view IsNot Nothing Then view.NodesChanged()
        End Sub

        ''' <summary>Depth below the root collection (0 for a top-level node).</summary>
        Friend ReadOnly Property Level As Integer
            Get
                Dim n As Integer = 0
                Dim p As Node = Parent
                While p IsNot Nothing
                    n += 1
                    p = p.Parent
                End While
                Return n
            End Get
        End Property
    End Class

    ''' <summary>The children of a node, or the top-level nodes of a view.</summary>
    Public Class NodeCollection
        Implements IEnumerable(Of Node)

        Private ReadOnly _items As New List(Of Node)
        Private ReadOnly _ownerNode As Node
        Private ReadOnly _view As TreeListView

        Public Sub New(ownerNode As Node)
            _ownerNode = ownerNode
        End Sub

        Friend Sub New(view As TreeListView)
            _view = view
        End Sub

        Public ReadOnly Property OwnerNode As Node
            Get
                Return _ownerNode
            End Get
        End Property

        Public ReadOnly Property TreeListView As TreeListView
            Get
                If _view IsNot Nothing Then Return _view
                Return If(_ownerNode Is Nothing, Nothing, _ownerNode.TreeListView)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As Node
            Get
                Return _items(index)
            End Get
        End Property

        Public Function IndexOf(node As Node) As Integer
            Return _items.IndexOf(node)
        End Function

        Public Sub Add(node As Node)
            Insert(_items.Count, node)
        End Sub

        ''' <summary>Puts node right after afterNode, which must be in this collection.</summary>
        Public Sub InsertAfter(node As Node, afterNode As Node)
            Dim i As Integer = _items.IndexOf(afterNode)
            If i < 0 Then Throw New ArgumentException("afterNode is not in this collection")
            Insert(i + 1, node)
        End Sub

        Private Sub Insert(index As Integer, node As Node)
            If node.Owner IsNot Nothing Then Throw New ArgumentException("The node already belongs to a collection")
            _items.Insert(index, node)
            node._owner = Me
            Changed()
        End Sub

        Public Sub Remove(node As Node)
            If _items.Remove(node) Then
                node._owner = Nothing
                Changed()
            End If
        End Sub

        ''' <summary>Removes every node; a focused node among them loses the focus.</summary>
        Public Sub Clear()
            Dim view As TreeListView = TreeListView
            If view IsNot Nothing AndAlso view.FocusedNode IsNot Nothing AndAlso Contains(view.FocusedNode) Then
                view.FocusedNode = Nothing
            End If
            For Each n As Node In _items
                n._owner = Nothing
            Next
            _items.Clear()
            Changed()
        End Sub

        ''' <summary>True when node stands in this collection or below one of its nodes.</summary>
        Private Function Contains(node As Node) As Boolean
            While node IsNot Nothing
                If node.Owner Is Me Then Return True
                node = node.Parent
            End While
            Return False
        End Function

        Private Sub Changed()
            Dim view As TreeListView = TreeListView
            If view IsNot Nothing Then view.NodesChanged()
        End Sub

        ''' <summary>
        ''' The node that stands offset rows from node in display order (parents before their
        ''' children, children shown only under expanded nodes), or Nothing past either end.
        ''' </summary>
        Public Shared Function GetNextNode(node As Node, offset As Integer) As Node
            If node Is Nothing OrElse node.Owner Is Nothing Then Return Nothing
            Dim root As NodeCollection = node.Owner
            While root.OwnerNode IsNot Nothing AndAlso root.OwnerNode.Owner IsNot Nothing
                root = root.OwnerNode.Owner
            End While
            Dim rows As List(Of Node) = VisibleNodes(root)
            Dim i As Integer = rows.IndexOf(node)
            If i < 0 Then Return Nothing
            i += offset
            If i < 0 OrElse i >= rows.Count Then Return Nothing
            Return rows(i)
        End Function

        Friend Shared Function VisibleNodes(nodes As NodeCollection) As List(Of Node)
            Dim rows As New List(Of Node)
            AddVisible(nodes, rows)
            Return rows
        End Function

        Private Shared Sub AddVisible(nodes As NodeCollection, rows As List(Of Node))
            For Each n As Node In nodes
                rows.Add(n)
                If n.Expanded Then AddVisible(n.Nodes, rows)
            Next
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of Node) Implements IEnumerable(Of Node).GetEnumerator
            Return _items.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function
    End Class

    ''' <summary>Draws the header and one row per visible node; a click focuses a row, a click on
    ''' its box or a double click opens or closes it; a scroll bar shows when the rows overflow.</summary>
    Public Class TreeListView
        Inherits Control
        Implements ISupportInitialize

        Private Const Indent As Integer = 16
        Private _focused As Node
        Private _updating As Integer
        Private ReadOnly _scroll As New VScrollBar With {.Dock = DockStyle.Right, .Visible = False}

        Public ReadOnly Property Nodes As NodeCollection
        Public ReadOnly Property Columns As TreeListColumnCollection
        Public Property Images As ImageList

        Public Sub New()
            Nodes = New NodeCollection(Me)
            Columns = New TreeListColumnCollection(Me)
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            BackColor = SystemColors.Window
            Controls.Add(_scroll)
            AddHandler _scroll.ValueChanged, Sub() Invalidate()
        End Sub

        Public Property FocusedNode As Node
            Get
                Return _focused
            End Get
            Set(value As Node)
                _focused = value
                NodesChanged()
            End Set
        End Property

        ''' <summary>Holds off drawing until the matching EndUpdate.</summary>
        Public Sub BeginUpdate()
            _updating += 1
        End Sub

        Public Sub EndUpdate()
            If _updating > 0 Then _updating -= 1
            If _updating = 0 Then NodesChanged()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            BeginUpdate()
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            EndUpdate()
        End Sub

        Private ReadOnly Property RowHeight As Integer
            Get
                Return Font.Height + 6
            End Get
        End Property

        Friend Sub NodesChanged()
            If _updating > 0 Then Return
            UpdateScrollBar()
            Invalidate()
        End Sub

        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            UpdateScrollBar()
        End Sub

        ''' <summary>Shows the scroll bar when the rows need more height than there is.</summary>
        Private Sub UpdateScrollBar()
            Dim rows As Integer = NodeCollection.VisibleNodes(Nodes).Count
            Dim page As Integer = Math.Max(1, (ClientSize.Height - RowHeight) \ RowHeight)
            Dim top As Integer = Math.Max(0, Math.Min(_scroll.Value, rows - page))
            _scroll.Value = 0
            _scroll.Visible = rows > page
            If rows > page Then
                _scroll.Maximum = rows - 1
                _scroll.LargeChange = page
                _scroll.Value = top
            End If
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            If _scroll.Visible Then _scroll.Value = Math.Max(0, Math.Min(_scroll.Maximum - _scroll.LargeChange + 1, _scroll.Value - Math.Sign(e.Delta) * 3))
        End Sub

        ''' <summary>The width of each column: fixed ones keep Width, AutoSize ones share the rest.</summary>
        Private Function ColumnWidths() As Integer()
            Dim free As Integer = ClientSize.Width - If(_scroll.Visible, _scroll.Width, 0)
            Dim widths(Columns.Count - 1) As Integer
            Dim autoCount As Integer = 0
            For i As Integer = 0 To Columns.Count - 1
                If Columns(i).AutoSize Then autoCount += 1 Else free -= Columns(i).Width
            Next
            For i As Integer = 0 To Columns.Count - 1
                widths(i) = If(Columns(i).AutoSize, Math.Max(Columns(i).AutoSizeMinSize, free \ autoCount), Columns(i).Width)
            Next
            Return widths
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            Dim h As Integer = RowHeight
            Dim widths() As Integer = ColumnWidths()
            Dim rows As List(Of Node) = NodeCollection.VisibleNodes(Nodes)
            Dim y As Integer = h
            For i As Integer = _scroll.Value To rows.Count - 1
                If y >= ClientSize.Height Then Exit For
                DrawRow(g, rows(i), y, h, widths)
                y += h
            Next
            Dim x As Integer = 0
            For i As Integer = 0 To Columns.Count - 1
                Dim r As New Rectangle(x, 0, widths(i), h)
                g.FillRectangle(SystemBrushes.Control, r)
                g.DrawRectangle(SystemPens.ControlDark, r.X, r.Y, r.Width - 1, r.Height - 1)
                TextRenderer.DrawText(g, Columns(i).Caption, Font, r, SystemColors.ControlText, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or TextFormatFlags.EndEllipsis)
                x += widths(i)
            Next
        End Sub

        Private Sub DrawRow(g As Graphics, n As Node, y As Integer, h As Integer, widths() As Integer)
            Dim selected As Boolean = n Is _focused
            If selected Then g.FillRectangle(SystemBrushes.Highlight, 0, y, ClientSize.Width, h)
            Dim fore As Color = If(selected, SystemColors.HighlightText, ForeColor)
            Dim x As Integer = 0
            For i As Integer = 0 To widths.Length - 1
                Dim left As Integer = x
                If i = 0 Then
                    left += n.Level * Indent
                    If n.Nodes.Count > 0 Then
                        Dim box As New Rectangle(left + 3, y + (h - 9) \ 2, 8, 8)
                        g.DrawRectangle(SystemPens.ControlDark, box)
                        g.DrawLine(SystemPens.ControlText, box.Left + 2, box.Top + 4, box.Right - 2, box.Top + 4)
                        If Not n.Expanded Then g.DrawLine(SystemPens.ControlText, box.Left + 4, box.Top + 2, box.Left + 4, box.Bottom - 2)
                    End If
                    left += Indent
                End If
                Dim value As Object = n(i)
                Dim r As New Rectangle(left, y, x + widths(i) - left, h)
                TextRenderer.DrawText(g, If(value Is Nothing, "", value.ToString()), Font, r, fore, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or TextFormatFlags.EndEllipsis)
                x += widths(i)
            Next
        End Sub

        Private Function NodeAt(p As Point) As Node
            Dim row As Integer = p.Y \ RowHeight - 1 + _scroll.Value
            Dim rows As List(Of Node) = NodeCollection.VisibleNodes(Nodes)
            If p.Y < RowHeight OrElse row < 0 OrElse row >= rows.Count Then Return Nothing
            Return rows(row)
        End Function

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Focus()
            Dim n As Node = NodeAt(e.Location)
            If n Is Nothing Then Return
            FocusedNode = n
            Dim boxLeft As Integer = n.Level * Indent
            If e.Button = MouseButtons.Left AndAlso e.X >= boxLeft AndAlso e.X < boxLeft + Indent Then Toggle(n)
        End Sub

        Protected Overrides Sub OnMouseDoubleClick(e As MouseEventArgs)
            MyBase.OnMouseDoubleClick(e)
            Dim n As Node = NodeAt(e.Location)
            If n IsNot Nothing Then Toggle(n)
        End Sub

        Private Shared Sub Toggle(n As Node)
            If n.Expanded Then n.Collapse() Else n.Expand()
        End Sub
    End Class

End Namespace
