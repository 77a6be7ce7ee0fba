''' <summary>
''' Rich notes editor of the entry forms; callers read and write Text and Rtf.
''' </summary>
Public Class RichTextBoxEx
    Inherits RichTextBox

    ''' <summary>
    ''' Mono's RichTextBox writes characters above 127, backslashes and braces into its RTF wrongly
    ''' (Chinese notes come back garbled), so under Mono the text is written out here in the box's
    ''' font, each such character as \uN?.
    ''' </summary>
    Public Shadows Property Rtf As String
        Get
            If Type.GetType("Mono.Runtime") Is Nothing Then Return MyBase.Rtf
            Dim sb As New System.Text.StringBuilder("{\rtf1\ansi\deff0{\fonttbl{\f0 " & Me.Font.Name & ";}}\f0\fs" & CInt(Me.Font.SizeInPoints * 2) & " ")
            For Each c As Char In Me.Text
                Select Case c
                    Case "\"c, "{"c, "}"c : sb.Append("\"c).Append(c)
                    Case ControlChars.Lf : sb.Append("\par ")
                    Case ControlChars.Tab : sb.Append("\tab ")
                    Case ControlChars.Cr
                    Case Else : sb.Append(RtfChar(c))
                End Select
            Next
            Return sb.Append("}").ToString()
        End Get
        Set(ByVal value As String)
            MyBase.Rtf = value
        End Set
    End Property

    ''' <summary>A character above 127 as \uN? (\u takes a signed 16-bit number); any other as itself.</summary>
    Friend Shared Function RtfChar(c As Char) As String
        Return If(AscW(c) > 127, "\u" & CShort(AscW(c) - If(AscW(c) > 32767, 65536, 0)) & "?", CStr(c))
    End Function
End Class
