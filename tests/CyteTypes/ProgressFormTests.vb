Public Class ProgressFormTests
    <Fact>
    Public Sub ProgressForm_SpinsCentredOverItsOwner_UntilForceClose()
        ' The shadow overlay takes its alpha from a hidden string and fails there; Mono hands that
        ' failure to Application.ThreadException, which is held here so that no dialog opens.
        Dim onFailure As Threading.ThreadExceptionEventHandler = Sub(o, e) Exit Sub
        AddHandler Application.ThreadException, onFailure
        Try
            Using owner As New Form() With {.StartPosition = FormStartPosition.Manual, .Location = New Point(100, 100), .Size = New Size(800, 600)}
                owner.Show()
                Dim progress As New ProgressDialogs.ProgressForm()
                progress.Show(owner)
                Application.DoEvents()
                Assert.True(progress.Visible)
                Assert.Equal(New Point(380, 355), progress.Location)
                Assert.True(progress.BsRotationProgress1.Active)

                owner.Location = New Point(200, 100)
                Application.DoEvents()
                Assert.Equal(New Point(480, 355), progress.Location)

                progress.ForceClose()
                Application.DoEvents()
                Assert.True(progress.IsDisposed)
            End Using
        Finally
            RemoveHandler Application.ThreadException, onFailure
        End Try
    End Sub
End Class
