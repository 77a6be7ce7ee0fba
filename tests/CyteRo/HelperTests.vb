Imports System.IO
Imports CyteRo

Public Class HelperTests
    <Fact>
    Public Sub BSEncrypt_RoundTripsWithItsKeyOnly()
        ' The plain text mixes ASCII and Chinese, so the round trip covers multi-byte characters;
        ' the result must be uppercase hex only, and decrypting with a different key must not give
        ' the plain text back.
        Dim secret As String = BSEncrypt.Encrypt("pass123 密码", "key")
        Assert.Matches("^[0-9A-F]+$", secret)
        Assert.Equal("pass123 密码", BSEncrypt.Decrypt(secret, "key"))
        Assert.NotEqual("pass123 密码", BSEncrypt.Decrypt(secret, "other"))
    End Sub

    <Fact>
    Public Sub BSMD5_HashesStringsAndFiles()
        ' Getstrmd5 gives the lowercase hex MD5 digest. File.WriteAllText writes UTF-8 without a
        ' byte-order mark, so the file holds exactly the bytes of "abc" and Getmd5 must give the
        ' same digest from the file's contents.
        Assert.Equal("900150983cd24fb0d6963f7d28e17f72", BSMD5.Getstrmd5("abc"))
        Dim file As String = Path.GetTempFileName()
        System.IO.File.WriteAllText(file, "abc")
        Assert.Equal("900150983cd24fb0d6963f7d28e17f72", BSMD5.Getmd5(file))
        System.IO.File.Delete(file)
        ' Once the file is gone, Getmd5 returns an empty string instead of throwing.
        Assert.Equal("", BSMD5.Getmd5(file))
    End Sub

    <Fact>
    Public Sub BSCSyntax_ColoursKeywordsCommentsAndStrings()
        Using box As New RichTextBox With {.Text = "Dim s As String = ""x"" ' note"}
            Call New BSCodeSyntax.BSCSyntax().HighLightRichEdit(box)
            ' Highlighting may only recolour, so the text is compared after TrimEnd and only
            ' trailing whitespace may differ.
            Assert.Equal("Dim s As String = ""x"" ' note", box.Text.TrimEnd())
            ' Offsets 0 to 3 cover the keyword "Dim", and offset 4 is the identifier "s", which
            ' stays black.
            box.Select(0, 3)
            Assert.Equal(Color.Blue.ToArgb(), box.SelectionColor.ToArgb())
            box.Select(4, 1)
            Assert.Equal(Color.Black.ToArgb(), box.SelectionColor.ToArgb())
            box.Select(box.Text.IndexOf("note"), 4)
            Assert.Equal(Color.FromArgb(-13726889).ToArgb(), box.SelectionColor.ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub BSCSyntax_KeepsChineseText()
        Using box As New RichTextBox With {.Text = "Dim s = ""Hello 你好"" ' 中文注释"}
            Call New BSCodeSyntax.BSCSyntax().HighLightRichEdit(box)
            Assert.Equal("Dim s = ""Hello 你好"" ' 中文注释", box.Text.TrimEnd())
            ' Four characters from "中文" span the whole Chinese comment, which must take the same
            ' comment colour as an ASCII one.
            box.Select(box.Text.IndexOf("中文"), 4)
            Assert.Equal(Color.FromArgb(-13726889).ToArgb(), box.SelectionColor.ToArgb())
        End Using
    End Sub

    ''' <summary>
    ''' The subclass only reaches the protected OnKeyDown and OnKeyUp, so a key press can be
    ''' simulated without a window.
    ''' </summary>
    Private Class KeyButton
        Inherits BRARORIA.CustomButton.BSButton
        Public Sub PressSpace()
            OnKeyDown(New KeyEventArgs(Keys.Space))
            OnKeyUp(New KeyEventArgs(Keys.Space))
        End Sub
    End Class

    <Fact>
    Public Sub BSButton_SpaceRaisesClickOnce()
        Using button As New KeyButton
            Dim clicks As Integer = 0
            AddHandler button.Click, Sub() clicks += 1
            button.PressSpace()
            ' A down/up pair of Space must raise Click exactly once, not once per event.
            Assert.Equal(1, clicks)
        End Using
    End Sub

    <Fact>
    Public Sub BSDataGridView_ReverseSelectChecksUnsetBoxes_AndDeleteEnablesTheGridAfterAFailure()
        Dim table As New DataTable
        table.Columns.Add("ID")
        table.Rows.Add("7")
        ' BindingContext lets the grid build rows from bound data while it sits on no form;
        ' BSShowCheck supplies the cb_check column read below.
        Using grid As New BRARORIA.CustomDataGridView.BSDataGridView With {.BSShowCheck = True, .BindingContext = New BindingContext}
            grid.BSAddSetData(table)
            grid.BSReverseSelect()
            Assert.Equal(True, grid.Rows(0).Cells("cb_check").Value)
            ' The handler throws, and BSDelete must let the exception out yet leave the grid
            ' enabled afterwards.
            AddHandler grid.BSDeleteID, Sub(id As Long, index As Integer) Throw New InvalidOperationException("delete failed")
            Assert.Throws(Of InvalidOperationException)(Sub() grid.BSDelete())
            Assert.True(grid.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub BSCSyntax_KeepsTextLongerThanOneChunk()
        ' 400 lines of 24 characters joined by 399 line feeds make 9999 characters, and text
        ' spanning more than one chunk must come back unchanged.
        Dim text As String = String.Join(vbLf, Enumerable.Repeat("Dim total As Integer = 1", 400))
        Using box As New RichTextBox With {.Text = text}
            Call New BSCodeSyntax.BSCSyntax().HighLightRichEdit(box)
            Assert.Equal(text, box.Text.TrimEnd())
        End Using
    End Sub

    <Fact>
    Public Sub TextEdit_TakesNothingAndKeepsMoneyNumeric()
        Using box As New TextEdit()
            box.Text = Nothing
            Assert.Equal("", box.Text)
            box.InputType = TextEdit.EditType.BSCurrency
            ' In currency mode a non-numeric value is refused, and the last accepted "12.5" stays.
            box.Text = "12.5"
            box.Text = "abc"
            Assert.Equal("12.5", box.Text)
        End Using
    End Sub

    <Fact>
    Public Sub BSMusic_PlaysBothSounds()
        Assert.True(BSMusic.Trueduang())
        Assert.True(BSMusic.Errorduang())
    End Sub
End Class
