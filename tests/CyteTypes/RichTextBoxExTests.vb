''' <summary>
''' Text holding Chinese, RTF's own {, \ and }, a tab, a line feed and é must survive a copy through
''' Rtf.
''' </summary>
Public Class RichTextBoxExTests
    <Fact>
    Public Sub Notes_SurviveBeingSavedAsRtfAndOpenedAgain()
        Using saved As New CyteRo.RichTextBoxEx(), opened As New CyteRo.RichTextBoxEx()
            saved.Text = "备注: 100元 {a\b}" & vbLf & "第二行" & vbTab & "é"
            opened.Rtf = saved.Rtf
            Assert.Equal(saved.Text, opened.Text)
        End Using
    End Sub
End Class
