Imports CyteRo.BS_CollapsibleSplitter

Public Class SplitterTests
    ''' <summary>
    ''' The subclass only reaches the protected mouse handlers, so a click is a down and an up at
    ''' the same point.
    ''' </summary>
    Private Class ClickableSplitter
        Inherits BSCollapsibleSplitter
        Public Sub ClickIt()
            Dim e As New MouseEventArgs(MouseButtons.Left, 1, 1, 20, 0)
            OnMouseDown(e)
            OnMouseUp(e)
        End Sub
    End Class

    <Fact>
    Public Sub Click_CollapsesTheControlBesideTheSplitter_AndTheNextShowsItAgain()
        Using form As New Form() With {.ClientSize = New Size(400, 300)}
            Dim side As New Panel() With {.Dock = DockStyle.Left, .Width = 120}
            Dim splitter As New ClickableSplitter() With {.Dock = DockStyle.Left}
            Dim main As New Panel() With {.Dock = DockStyle.Fill}
            ' Docking runs from the last-added control, so side takes 0 to 120 on the left, the
            ' splitter sits at 120 and main fills the rest.
            form.Controls.AddRange(New Control() {main, splitter, side})
            form.Show()

            splitter.ClickIt()
            Assert.False(side.Visible)
            ' With side hidden, the splitter slides to the left edge.
            Assert.Equal(0, splitter.Left)

            splitter.ClickIt()
            Assert.True(side.Visible)
            Assert.Equal(120, splitter.Left)
        End Using
    End Sub
End Class
