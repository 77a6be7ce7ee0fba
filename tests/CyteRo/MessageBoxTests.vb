Imports CyteRo

Public Class MessageBoxTests
    ''' <summary>
    ''' Shows the dialog modally and clicks its button from a timer; a dialog that stays open is
    ''' closed after about three seconds, so a broken button fails the test instead of hanging it.
    ''' </summary>
    <Theory>
    <InlineData(GetType(MsgBoxErr), "BsButton1", DialogResult.OK)>
    <InlineData(GetType(MsgBoxOK), "BsButton1", DialogResult.OK)>
    <InlineData(GetType(MsgBoxTS), "BsButton1", DialogResult.OK)>
    <InlineData(GetType(MsgBoxGO), "BsButton1", DialogResult.OK)>
    <InlineData(GetType(MsgBoxGO), "BsButton2", DialogResult.No)>
    Public Sub Dialog_ReturnsTheResultOfItsButton(dialogType As Type, buttonName As String, expected As DialogResult)
        Using dlg As Form = CType(Activator.CreateInstance(dialogType, "标题", "内容"), Form), timer As New Timer With {.Interval = 100}
            Dim ticks As Integer = 0
            AddHandler timer.Tick, Sub()
                                       ticks += 1
                                       If ticks = 1 Then CType(dlg.Controls.Find(buttonName, True)(0), Button).PerformClick()
                                       If ticks = 30 Then dlg.Close()
                                   End Sub
            timer.Start()
            Assert.Equal(expected, dlg.ShowDialog())
            Assert.Equal("标题", dlg.Text)
        End Using
    End Sub
End Class
