''' <summary>
''' Rich notes editor of the entry forms; callers read and write Text and Rtf.
''' </summary>
Public Class RichTextBoxEx
    Inherits RichTextBox
End Class
