Namespace BSCodeSyntax
''' <summary>
''' 一类语法元素（关键字、字符串、注释、数字）的格式，并把它写成 RTF 的开头和结尾控制字
''' </summary>
Public Class BSCFont
    ''' <summary>
    ''' When this flag is False, ForeColor is ignored by both getRtfHead and getRtfTail, and the
    ''' same holds for bBackcolor with BackColor.
    ''' </summary>
    Public bForecolor As Boolean
    Public bBackcolor As Boolean
    Public bold As Boolean
    Public italic As Boolean
    Public underline As Boolean
    Public strike As Boolean
    Public ForeColor As Color
    Public BackColor As Color

    ''' <summary>
    ''' 格式开头的控制字，例如 "\cf1\b "；颜色号取自颜色表。没有格式时为空
    ''' </summary>
    Public Function getRtfHead(ByVal colors As BSCColor) As String
        Dim s As String = ""
        ' ForeColor must already have been added to colors. Otherwise IndexOf returns 0, and \cf0
        ' means the automatic colour.
        If bForecolor Then s &= "\cf" & colors.IndexOf(ForeColor)
        If bBackcolor Then s &= "\highlight" & colors.IndexOf(BackColor)
        If bold Then s &= "\b"
        If italic Then s &= "\i"
        If underline Then s &= "\ul"
        If strike Then s &= "\strike"
        ' The trailing space ends the last control word, so the text that follows is not read as
        ' part of it.
        Return If(s = "", "", s & " ")
    End Function

    ''' <summary>
    ''' 恢复默认格式的控制字，与 getRtfHead 对应
    ''' </summary>
    Public Function getRtfTail() As String
        Dim s As String = ""
        ' \cf0 and \highlight0 pick entry 0, the automatic colour, rather than any colour that was
        ' active before the head.
        If bForecolor Then s &= "\cf0"
        If bBackcolor Then s &= "\highlight0"
        If bold Then s &= "\b0"
        If italic Then s &= "\i0"
        If underline Then s &= "\ulnone"
        If strike Then s &= "\strike0"
        Return If(s = "", "", s & " ")
    End Function
End Class
End Namespace
