Imports CommonTools

''' <summary>
''' The four item trees, opened as the bookkeeping page opens them. Here the list's records and
''' SQL rest on hidden strings, so each job that reads or writes the list stops at the data layer
''' (or at the record it makes first) and leaves the tree as it was.
''' </summary>
Public Class TreeFormTests
    ''' <summary>
    ''' Each theory below runs once for each of these four form types, so every assertion must hold
    ''' for all four.
    ''' </summary>
    Public Shared ReadOnly Property TreeForms As TheoryData(Of Type)
        Get
            Return New TheoryData(Of Type) From {GetType(ProjectTree.ProjectTreeForm), GetType(Projects2.ProjectTreeForm), GetType(App.CategoryTree.CategoryTreeForm), GetType(ItemManagement.ItemManagerForm)}
        End Get
    End Property

    Private Shared Function Open(formType As Type) As Form
        ' Creates the form through its parameterless constructor, then requires ShowAndLoad to
        ' return a value other than Nothing before any test touches the form.
        Dim f = CType(Activator.CreateInstance(formType), Form)
        Assert.NotNull(ShowAndLoad(f))
        Return f
    End Function

    Private Shared Function Tree(f As Form) As TreeListView
        ' Every test reaches the tree through this control name, so all four forms must hold a
        ' TreeListView named TreeListView1.
        Return Part(Of TreeListView)(f, "TreeListView1")
    End Function

    Private Shared Sub Click(f As Form, button As String)
        ' PerformClick runs the button's Click handler at once on this thread, so any exception it
        ' raises reaches the caller.
        Part(Of ToolStripButton)(f, button).PerformClick()
    End Sub

    ''' <summary>Puts 1 { 2, 3 { 4 } }, 5 into the tree, all collapsed; returns the nodes by id.</summary>
    Private Shared Function Seed(f As Form) As Dictionary(Of Integer, Node)
        Dim n As New Dictionary(Of Integer, Node)
        For id As Integer = 1 To 5
            ' Each node's Tag holds its id, which Shape prints. No node is expanded here, so the
            ' seeded tree starts fully collapsed.
            n(id) = New Node("item" & id, "") With {.Tag = id}
        Next
        Tree(f).Nodes.Add(n(1)) : n(1).Nodes.Add(n(2)) : n(1).Nodes.Add(n(3)) : n(3).Nodes.Add(n(4)) : Tree(f).Nodes.Add(n(5))
        Return n
    End Function

    ''' <summary>The tree's shape by tags, e.g. "1(2,3(4)),5".</summary>
    Private Shared Function Shape(nodes As NodeCollection) As String
        ' Recurses through every level. For the seeded tree, node 1's children give "2,3(4)", so
        ' the result is "1(2,3(4)),5".
        Return String.Join(",", nodes.Select(Function(n) n.Tag.ToString() & If(n.Nodes.Count > 0, "(" & Shape(n.Nodes) & ")", "")))
    End Function

    ''' <summary>A job that fails at its first record or query: no dialog opens, the tree stays.</summary>
    Private Shared Sub AssertStopsAtTheList(formType As Type, button As String)
        Using f = Open(formType)
            Dim n = Seed(f)
            ' Node 3 has a parent, a sibling before it and a child, so a job on it would touch
            ' every relation in the tree.
            Tree(f).FocusedNode = n(3)
            ' The click must throw, and the dialogs it opened are collected as well, so the test
            ' can check that it failed before any dialog appeared.
            Dim dialogs = DialogsOpenedBy(Sub() Assert.ThrowsAny(Of Exception)(Sub() Click(f, button)))
            Assert.Empty(dialogs)
            ' The same shape as before the click shows that the failed job removed, added and
            ' reordered nothing.
            Assert.Equal("1(2,3(4)),5", Shape(Tree(f).Nodes))
        End Using
    End Sub

    <Theory, MemberData(NameOf(TreeForms))>
    Public Sub Load_AsksTheDataLayerAndLeavesTheTreeEmpty(formType As Type)
        Using f = Open(formType)
            Assert.True(f.Visible)
            ' Loading leaves the tree empty, because no records come back from the data layer.
            Assert.Empty(Tree(f).Nodes)
        End Using
    End Sub

    <Theory, MemberData(NameOf(TreeForms))>
    Public Sub Add_StopsBeforeItsDialog(formType As Type)
        AssertStopsAtTheList(formType, "ToolStripButton1")
    End Sub

    <Theory, MemberData(NameOf(TreeForms))>
    Public Sub Edit_StopsBeforeItsDialog(formType As Type)
        AssertStopsAtTheList(formType, "ToolStripButton2")
    End Sub

    <Theory, MemberData(NameOf(TreeForms))>
    Public Sub Delete_StopsAtTheChildCheck(formType As Type)
        AssertStopsAtTheList(formType, "ToolStripButton3")
    End Sub

    <Theory, MemberData(NameOf(TreeForms))>
    Public Sub MoveUp_KeepsTheOrderWhenTheSortOrdersCannotBeSwapped(formType As Type)
        Using f = Open(formType)
            Tree(f).FocusedNode = Seed(f)(3)
            ' Moving node 3 up would swap it with node 2. Exactly one dialog must open, and the
            ' order must stay as it was.
            Assert.Single(DialogsOpenedBy(Sub() Click(f, "ToolStripButton4")))
            Assert.Equal("1(2,3(4)),5", Shape(Tree(f).Nodes))
        End Using
    End Sub

    <Theory, MemberData(NameOf(TreeForms))>
    Public Sub MoveDown_KeepsTheOrderWhenTheSortOrdersCannotBeSwapped(formType As Type)
        Using f = Open(formType)
            Tree(f).FocusedNode = Seed(f)(2)
            ' Moving node 2 down would swap it with node 3, the mirror case of the test above.
            Assert.Single(DialogsOpenedBy(Sub() Click(f, "ToolStripButton5")))
            Assert.Equal("1(2,3(4)),5", Shape(Tree(f).Nodes))
        End Using
    End Sub

    <Theory, MemberData(NameOf(TreeForms))>
    Public Sub ExpandAll_OpensEveryLevel(formType As Type)
        Using f = Open(formType)
            Dim n = Seed(f)
            Click(f, "ToolStripButton6")
            ' Node 5 has no children, so this also checks that a root without children is marked
            ' expanded.
            Assert.True(n(1).Expanded AndAlso n(3).Expanded AndAlso n(5).Expanded)
        End Using
    End Sub

    <Theory, MemberData(NameOf(TreeForms))>
    Public Sub CollapseAll_ClosesEveryLevel(formType As Type)
        Using f = Open(formType)
            Dim n = Seed(f)
            ' Expands every level first, so the button has nodes 1 and 3 to close.
            n(1).ExpandAll()
            Click(f, "ToolStripButton7")
            Assert.False(n(1).Expanded OrElse n(3).Expanded)
        End Using
    End Sub

    <Theory, MemberData(NameOf(TreeForms))>
    Public Sub Refresh_ClearsTheTreeAndLoadsAgain(formType As Type)
        Using f = Open(formType)
            Dim n = Seed(f)
            Tree(f).FocusedNode = n(4)
            ' The worker is fetched before the click so its state can be read right afterwards.
            Dim worker = Part(Of ComponentModel.BackgroundWorker)(f, "BackgroundWorker1")
            Click(f, "ToolStripButton8")
            Assert.Empty(Tree(f).Nodes)
            Assert.Null(Tree(f).FocusedNode)
            ' The tree is already empty and unfocused while the worker is still busy, so the
            ' clearing happens before the reload ends.
            Assert.True(worker.IsBusy)
            ' Pumps until the worker finishes, so the Using block disposes the form only after
            ' that. Any dialog opened meanwhile is caught, and its list is ignored.
            DialogsOpenedBy(Sub() PumpUntil(Function() Not worker.IsBusy))
        End Using
    End Sub
End Class
