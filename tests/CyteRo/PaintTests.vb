Imports CyteRo
Imports CyteRo.BRARORIA

Public Class PaintTests
    ''' <summary>
    ''' Sets one property the way a form would, draws the control to a bitmap and expects more than
    ''' one colour: a fill alone, or nothing, gives one.
    ''' </summary>
    <Theory>
    <InlineData(GetType(CustomButton.BSButton), "Text", "Text")>
    <InlineData(GetType(CustomLabel.BSLabel), "Text", "Text")>
    <InlineData(GetType(CustomPanel.BSPanel), "BSLabelStyle", BSStylePresets.GradientWarmOrangeA)>
    <InlineData(GetType(CustomLinePanel.BSLinePanel), "Text", "Text")>
    <InlineData(GetType(CustomTextBox.BSTextBox), "Text", "Text")>
    <InlineData(GetType(CustomCheckBox.BSCheckBox), "Text", "Text")>
    <InlineData(GetType(CustomRadioButton.BSRadioButton), "Text", "Text")>
    <InlineData(GetType(BSRoundButton), "BSTxt", "Text")>
    <InlineData(GetType(BSStatisticalCard), "Text", "Text")>
    <InlineData(GetType(BSNavigationBarTop), "BSText", "Text")>
    <InlineData(GetType(BSNavigationBarPanel), "BSFrameTop", True)>
    <InlineData(GetType(BS.CG.WindowUI.PanelCheckLabel), "Text", "Text")>
    Public Sub Control_DrawsMoreThanOneColour(controlType As Type, propertyName As String, value As Object)
        Using c As Control = CType(Activator.CreateInstance(controlType), Control), bmp As New Bitmap(120, 60)
            c.Size = New Size(120, 60)
            CallByName(c, propertyName, CallType.Set, value)
            c.DrawToBitmap(bmp, New Rectangle(0, 0, 120, 60))
            Dim colours As New HashSet(Of Integer)
            For x As Integer = 0 To bmp.Width - 1
                For y As Integer = 0 To bmp.Height - 1
                    colours.Add(bmp.GetPixel(x, y).ToArgb())
                Next
            Next
            Assert.True(colours.Count > 1, controlType.Name & " drew a single colour")
        End Using
    End Sub

    ''' <summary>
    ''' The pointer enters the panel, moves onto a child and leaves the panel across it: the hover
    ''' look must end, as it does when the pointer leaves over the panel itself.
    ''' </summary>
    <Fact>
    Public Sub BSPanel_LeavingAcrossAChildEndsTheHover()
        Using f As New Form With {.StartPosition = FormStartPosition.Manual, .Location = Control.MousePosition + New Size(50, 50)}
            Dim panel As New CustomPanel.BSPanel, child As New Label
            panel.Controls.Add(child)
            f.Controls.Add(panel)
            f.Show()
            Dim raise = Sub(c As Control, name As String) GetType(Control).GetMethod(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(c, {EventArgs.Empty})
            raise(panel, "OnMouseEnter")
            raise(child, "OnMouseLeave")
            Dim state = GetType(CustomPanel.BSPanel).GetField("mControlState", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            Assert.Equal("Default", state.GetValue(panel).ToString())
        End Using
    End Sub
End Class
