Imports CyteRo.BSTabPage

Public Class TabControlTests
    ''' <summary>
    ''' Exposes the protected OnMouseDown so a click on the tab strip can be simulated at chosen
    ''' coordinates.
    ''' </summary>
    Private Class ClickableTabs
        Inherits TabControl
        Public Sub ClickAt(ByVal x As Integer, ByVal y As Integer)
            OnMouseDown(New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
        End Sub
    End Class

    <Fact>
    Public Sub HostedForm_ComesForwardOnSetToTabPackShow_AndItsTabIsDisposedWhenItCloses()
        Using host As New Form(), tabs As New TabControl()
            tabs.Dock = DockStyle.Fill
            host.Controls.Add(tabs)
            host.Show()
            Dim first As New Form() With {.Text = "first"}
            Dim second As New Form() With {.Text = "second"}
            ' Each added form gets its own tab, and the latest comes to the front while earlier
            ' tabs are hidden, as asserted next.
            Dim firstTab As TabPage = tabs.TabPages.Add(first)
            Dim secondTab As TabPage = tabs.TabPages.Add(second)
            Application.DoEvents()
            Assert.True(second.Visible AndAlso secondTab.Visible)
            Assert.False(firstTab.Visible)

            tabs.TabPages.SetToTabPackShow(firstTab)
            Assert.True(firstTab.Visible)
            Assert.False(secondTab.Visible)
            ' The hosted form fills the area below the strip, so its height is the client height
            ' minus TabHeight.
            Assert.Equal(tabs.ClientSize.Height - tabs.TabHeight, first.Height)

            ' Closing the hosted form disposes its tab, leaving one page and bringing the other
            ' forward.
            first.Close()
            Application.DoEvents()
            Assert.True(firstTab.IsDisposed)
            Assert.True(secondTab.Visible)
            Assert.Equal(1, tabs.TabPages.Count)
        End Using
    End Sub

    <Fact>
    Public Sub StripClicks_BringATabForward_AndCloseTheFrontPageOrTheTabClicked()
        Using host As New Form() With {.ClientSize = New Size(600, 300)}, tabs As New ClickableTabs()
            tabs.Dock = DockStyle.Fill
            tabs.CloseButtonVisible = True
            ' Equal minimum and maximum widths fix each tab at 100 pixels, which makes the click
            ' coordinates below predictable.
            tabs.TabMinimumWidth = 100
            tabs.TabMaximumWidth = 100
            host.Controls.Add(tabs)
            host.Show()
            Dim pages As New List(Of TabPage)
            For i As Integer = 1 To 3
                pages.Add(tabs.TabPages.Add(New Form() With {.Text = "page " & i}))
            Next

            ' With the first tab spanning 1 to 101, x 50 at y 12 lands on page 1 inside the strip.
            tabs.ClickAt(50, 12)
            Assert.True(pages(0).Visible)
            ' The close button at the right end of the strip closes the front page.
            tabs.ClickAt(590, 12)
            Assert.True(pages(0).IsDisposed)
            ' The tabs now run 1 to 101 (page 2) and 101 to 201 (page 3); the close button of page 3
            ' sits at 181 to 195.
            tabs.ClickAt(190, 12)
            Assert.True(pages(2).IsDisposed)
            Assert.True(pages(1).Visible)
        End Using
    End Sub
End Class
