Imports CyteRo.BSTabPage

Public Class TabControlTests
    <Fact>
    Public Sub HostedForm_ComesForwardOnSetToTabPackShow_AndItsTabIsDisposedWhenItCloses()
        Using host As New Form(), tabs As New TabControl()
            tabs.Dock = DockStyle.Fill
            host.Controls.Add(tabs)
            host.Show()
            Dim first As New Form() With {.Text = "first"}
            Dim second As New Form() With {.Text = "second"}
            Dim firstTab As TabPage = tabs.TabPages.Add(first)
            Dim secondTab As TabPage = tabs.TabPages.Add(second)
            Application.DoEvents()
            Assert.True(second.Visible AndAlso secondTab.Visible)
            Assert.False(firstTab.Visible)

            tabs.TabPages.SetToTabPackShow(firstTab)
            Assert.Same(firstTab, tabs.SelectedTab)
            Assert.True(firstTab.Visible)
            Assert.False(secondTab.Visible)
            Assert.Equal(tabs.ClientSize.Height - tabs.TabHeight, first.Height)

            first.Close()
            Application.DoEvents()
            Assert.True(firstTab.IsDisposed)
            Assert.Same(secondTab, tabs.SelectedTab)
            Assert.Equal(1, tabs.TabPages.Count)
        End Using
    End Sub
End Class
