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
End Class
