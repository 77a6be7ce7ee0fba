Imports CyteRo.BS_CollapsibleSplitter

Public Class SplitterTests
    <Fact>
    Public Sub Splitter_CollapsesTheControlBesideIt_AndShowsItAgain()
        Using form As New Form() With {.ClientSize = New Size(400, 300)}
            Dim side As New Panel() With {.Dock = DockStyle.Left, .Width = 120}
            Dim splitter As New BSCollapsibleSplitter() With {.Dock = DockStyle.Left}
            Dim main As New Panel() With {.Dock = DockStyle.Fill}
            form.Controls.AddRange(New Control() {main, splitter, side})
            form.Show()

            splitter.ToggleState()
            Assert.False(side.Visible)
            Assert.Equal(SplitterState.Collapsed, splitter.State)
            Assert.Equal(0, splitter.Left)

            splitter.ToggleState()
            Assert.True(side.Visible)
            Assert.Equal(SplitterState.Expanded, splitter.State)
            Assert.Equal(120, splitter.Left)
        End Using
    End Sub
End Class
