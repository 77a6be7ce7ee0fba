' Turns the plain text of a RichTextBox into RTF with VB syntax colouring and writes it back into
' the box. On first use, ReadSTX parses the built-in style and syntax strings into BSCFont
' objects, colour-table entries and Chr(3)-delimited keyword sets, then caches the RTF head and
' tail strings for each style. HighLightCtrl cuts the text into chunks of about 4000 characters
' that end at line feeds, escapes and pads each chunk, and passes every line to HighLightLine.
' HighLightLine splits the line on spaces and sends each word through the comment, string and
' keyword handlers. The open-comment and open-string state in m_iCommState and m_iQuotState
' carries from line to line within one run, and the finished RTF is collected in m_oString before
' it is assigned to the control.
Namespace BSCodeSyntax
Public Class BSCSyntax

    '标点符号,不在这里面的都作为关键字处理
    Private Const DELIMITER As String = ",(){}[]-+*%/='~!&|\<>?:;."

    '初始化头部和尾部字符串
    ' Font 0 is declared without a name, so the reader's default font is used; an empty font table
    ' makes Mono's RichTextBox reject the whole RTF and empty the box.
    Private Const HEAD_FIRST As String = "{\rtf1\ansi\ansicpg936\deff0{\fonttbl{\f0\fnil;}}{\colortbl ;"
    ''' <summary>
    ''' Closes the colour table. The trailing \fs needs the font size in half-points, which
    ''' HighLightCtrl appends together with a space that ends the control word.
    ''' </summary>
    Private Const HEAD_LAST As String = "}\viewkind4\uc1\pard\lang2052\f0\fs"
    Private Const HEAD_HTML As String = "<PRE>"
    Private Const TAIL_HTML As String = "</PRE>"

    '语法配置文件的尾部字符串
    Private Const STX_QUOTATION As String = "ForeColor=-2354116,backcolor=,bold=,italic=,underline=,strike="
    Private Const STX_COMMENT As String = "ForeColor=-13726889,backcolor=,bold=,italic=,underline=,strike="
    Private Const STX_NUMBER As String = "ForeColor=0,backcolor=,bold=,italic=,underline=,strike="
    Private Const STX_OPERATOR As String = "ForeColor=0,backcolor=,bold=,italic=,underline=,strike="
    Private Const STX_KEYWORD As String = "ForeColor=-16776961,backcolor=,bold=,italic=,underline=,strike="
    Private Const STX_FUNCTION As String = "ForeColor=-16776961,backcolor=,bold=,italic=,underline=,strike="
    ''' <summary>
    ''' Syntax settings read by ReadDetail. The quote flag is a double quote, line comments start
    ''' with ' or are the word rem, block comments and escape are empty so they stay switched off,
    ''' and CASE=n makes keyword matching case-insensitive.
    ''' </summary>
    Private Const STX_BASE As String = "#QUOTATION1="",#QUOTATION2=,#CONTINUE_QUOTE=,#LINECOMMENT=',#LINECOMMENT2=rem,#COMMENTON=,#COMMENTOFF=,#COMMENTON2=,#COMMENTOFF2=,#ESCAPE=,#CASE=n"
    '在VB中,语法是确定的
    Private Const VB_OPERATORS As String = "&,+,-,*,/,\,^,>,<,>=,<=,<>,=,%"
    Private Const VB_KEYWORDS As String = "Access,AddressOf,Alias,And,Any,AppActivate,Append,Array,As,Base,Beep,Binary,Boolean,ByRef,ByVal,Byte,Cancel,Call,Case,ChDir,ChDrive,Choose,Close,Collection,Compare,Const,Currency,Declare,Dim,Do,DoEvents,Double,Each,Else,ElseIf,Empty,End,Enum,Environ,Erase,Err,Error,Exit,Explicit,False,FileCopy,For,Form,Function,Get,GoSub,GoTo,If,In,Input,Integer,Is,Kill,Let,Lib,Like,Line,Load,Lock,Long,Loop,Me,MkDir,Mod,Module,MsgBox,New,Next,Not,Nothing,Null,Object,On,Open,Option,Optional,Or,Output,Print,Print,Private,Property,Public,Put,ReDim,Read,Reset,Resume,Return,RmDir,Seek,Select,SendKeys,Set,SetAttr,Shared,Shell,Single,Static,Step,Stop,String,Sub,Switch,Tab,Then,To,True,Type,TypeName,Unlock,Until,Variant,Wend,While,With,Write,Xor"
    Private Const VB_FUNCTIONS As String = "Abs,Asc,Atn,CBool,CByte,CCur,CDate,CDbl,CDec,CInt,CLng,CSng,CStr,CVErr,CVar,Chr,Command,Cos,CreateObject,CurDir,DDB,Date,DateAdd,DateDiff,DatePart,DateSerial,DateValue,Day,DeleteSetting,EOF,Eqv,Exp,FV,FileAttr,FileDateTime,FileLen,Filter,Fix,Format,FormatCurrency,FormatDateTime,FormatNumber,FormatPercent,FreeFile,GetAllSettings,GetAttr,GetObject,GetSetting,Hex,Hour,IIf,IPmt,IRR,Imp,InStr,InStrRev,InputBox,IsArray,IsDate,IsEmpty,IsError,IsMissing,IsNull,IsNumeric,IsObject,Join,LBound,LCase,LOF,LSet,LTrim,Left,Len,LoadPicture,LoadResData,LoadResPicture,LoadResString,Loc,Log,MIRR,MacID,MacScript,Mid,Minute,Month,MonthName,NPV,NPer,Now,Oct,PPmt,QBColor,RGB,RSet,RTrim,Random,Randomize,Rate,Replace,Right,Rnd,Round,SLN,SYD,SaveSetting,Second,Sgn,Sin,Space,Split,Sqr,StrComp,StrConv,StrReverse,Tan,Time,TimeSerial,TimeValue,UBound,UCase,Val,VarPtr,VarType,Weekday,WeekdayName,,Year"

    '初始化标记,语法加载完毕为True
    Private m_initSTX As Boolean
    ''' <summary>
    ''' Accumulates the RTF for one HighLightCtrl run and is reset once the result has been assigned
    ''' to the control.
    ''' </summary>
    Private m_oString As BSCStringBuilder

    Private m_sTitle As String      '标题
    Private m_sLnCommFlag1 As String     '单行注释标记1
    Private m_sLnCommFlag2 As String     '单行注释标记2
    Private m_sBlkCommHead1 As String   '多行注释的开头
    Private m_sBlkCommFoot1 As String   '多行注释的结束
    Private m_sBlkCommHead2 As String   '多行注释的开头
    Private m_sBlkCommFoot2 As String   '多行注释的结束

    Private m_objCommFont As BSCFont      '批注的格式
    Private m_sCommRtfHead As String
    Private m_sCommRtfFoot As String

    Private m_objNumFont As BSCFont   '数字的格式
    Private m_sNumRtfHead As String
    Private m_sNumRtfFoot As String

    ''' <summary>
    ''' The five keyword arrays are parallel and 1-based: ReadKeys increments the count before
    ''' ReDim, so index 0 is never filled.
    ''' </summary>
    Private m_iKwdCount As Integer      '关键字数量
    ''' <summary>
    ''' Each set is stored as Chr(3) &amp; "DIM" &amp; Chr(3) &amp; "AS" &amp; Chr(3) ..., so a
    ''' lookup of Chr(3) &amp; word &amp; Chr(3) only matches a whole entry.
    ''' </summary>
    Private m_sKwdSet() As String       '关键字集合,如果name 属性为Keyword,则为保留字,把保留字集合为"Dim,Private"
    Private m_sKwdTitle() As String     '关键字的标题
    Private m_objKwdFont() As BSCFont    '关键字的格式
    Private m_sKwdRtfHead() As String
    Private m_sKwdRtfFoot() As String

    ''' <summary>
    ''' ReadKeys builds the sets before the #CASE entry of STX_BASE is read, so the sets are built
    ''' with the value m_bCase has at that moment (False on first load).
    ''' </summary>
    Private m_bCase As Boolean    '是否大小写敏感,关键字不建议大小写敏感,语法错的也高亮

    ''' <summary>
    ''' While a quote is processed, the flag characters it has already handled are turned into
    ''' Chr(1) or Chr(2) so later searches in the same word skip them. HighLightLine then puts the
    ''' real flags back.
    ''' </summary>
    Private m_sQuotFlag1 As String     '定义字符串的符号1
    Private m_sQuotFlag2 As String     '定义字符串的符号2
    Private m_bMultiLine As Boolean     '字符串允许多行的拼接
    Private m_objQuotFont As BSCFont      '定义字符串的格式
    Private m_sQuotRtfHead As String
    Private m_sQuotRtfFoot As String

    Private m_sEscape As String        '转义符

    Private m_objColorManager As BSCColor
    Private m_sColorRtf As String

    Private m_sWord() As String
    ''' <summary>
    ''' 0 means outside a string, 1 inside a string opened by m_sQuotFlag1, and 2 inside one opened
    ''' by m_sQuotFlag2.
    ''' </summary>
    Private m_iQuotState As Integer
    ''' <summary>
    ''' 0 means no comment, 1 and 2 mean a line comment started by the first or second marker, and 3
    ''' and 4 mean a block comment. The value persists across lines until it is closed.
    ''' </summary>
    Private m_iCommState As Integer
    
    ''' <summary>
    ''' Raised by HighLightCtrl with a whole percentage (0–100), only when the value changes between
    ''' chunks.
    ''' </summary>
    Public Event Progress(ByVal Value As Integer)
    ''' <summary>
    ''' Loads the syntax only once, then rebuilds the whole content. Replacing Rtf disturbs the
    ''' caret, so the selection is saved beforehand and restored afterwards.
    ''' </summary>
    Public Sub HighLightRichEdit(ByRef ctrl As RichTextBox)
        If m_initSTX = False Then ReadSTX()

        Dim lStart As Long
        Dim lLength As Long
        lStart = ctrl.SelectionStart
        lLength = ctrl.SelectionLength

        HighLightCtrl(ctrl)

        ctrl.SelectionStart = lStart
        ctrl.SelectionLength = lLength
    End Sub

    '读STX文件中的字体信息
    Private Sub ReadSTX()
        '如果语法颜色发生变化，则读取新的语法设定
        Dim strFormat As String
        Dim iEqualSign As Integer
        Dim i As Integer
        Dim strKeyName As String
        Dim strKeyValue As String

        '读取细节
        ReadDetail()

        ' Cached once so each highlighted token only needs string concatenation. This runs after
        ' ReadDetail because ReadFont is what registers the colours these heads refer to.
        m_sQuotRtfHead = m_objQuotFont.getRtfHead(m_objColorManager)
        m_sQuotRtfFoot = m_objQuotFont.getRtfTail()

        m_sCommRtfHead = m_objCommFont.getRtfHead(m_objColorManager)
        m_sCommRtfFoot = m_objCommFont.getRtfTail()

        m_sNumRtfHead = m_objNumFont.getRtfHead(m_objColorManager)
        m_sNumRtfFoot = m_objNumFont.getRtfTail()

        ' Taken after every AddColor call, so the colour table written into the header contains
        ' every colour the cached heads use.
        m_sColorRtf = m_objColorManager.ComStr

        For i = 1 To m_iKwdCount
            m_sKwdRtfHead(i) = m_objKwdFont(i).getRtfHead(m_objColorManager)
            m_sKwdRtfFoot(i) = m_objKwdFont(i).getRtfTail()
        Next i

        ' Set last, so any later call skips parsing and reuses the cached strings.
        m_initSTX = True
    End Sub


    '读取字体的风格,单个信息
    Private Sub ReadDetail()
        Dim strFormat As String
        Dim iEqualSign As Integer
        Dim i As Integer
        Dim strKeyName As String
        Dim strKeyValue As String
        Dim arr() As String

        '字符串
        arr = Split(STX_QUOTATION, ",")
        ' Each key=value piece is RTF-escaped and then handed to ReadFont together with the
        ' position of its first "=".
        For i = 0 To UBound(arr)
            strFormat = arr(i)
            PreFormat(strFormat)
            iEqualSign = InStr(strFormat, "=")
            ReadFont(strFormat, iEqualSign, m_objQuotFont)
        Next

        '注释
        arr = Split(STX_COMMENT, ",")
        For i = 0 To UBound(arr)
            strFormat = arr(i)
            PreFormat(strFormat)
            iEqualSign = InStr(strFormat, "=")
            ReadFont(strFormat, iEqualSign, m_objCommFont)
        Next

        '数字
        arr = Split(STX_NUMBER, ",")
        For i = 0 To UBound(arr)
            strFormat = arr(i)
            PreFormat(strFormat)
            iEqualSign = InStr(strFormat, "=")
            ReadFont(strFormat, iEqualSign, m_objNumFont)
        Next

        '语法基础
        ReadKeys("Keyword", STX_KEYWORD, VB_KEYWORDS)
        ReadKeys("Operator", STX_OPERATOR, VB_OPERATORS)
        ReadKeys("Function", STX_FUNCTION, VB_FUNCTIONS)

        ' These entries are not passed through PreFormat. Their values are compared against text
        ' that HighLightCtrl has already escaped.
        arr = Split(STX_BASE, ",")
        For i = 0 To UBound(arr)
            strFormat = arr(i)
            iEqualSign = InStr(strFormat, "=")
            strKeyName = Trim(Left(strFormat, iEqualSign - 1))
            strKeyValue = Trim(Right(strFormat, Len(strFormat) - iEqualSign))
            Select Case UCase(strKeyName)
                Case "#TITLE"
                    strKeyValue = strKeyValue
                Case "#QUOTATION1"
                    m_sQuotFlag1 = strKeyValue
                Case "#QUOTATION2"
                    m_sQuotFlag2 = strKeyValue
                Case "#CONTINUE_QUOTE"
                    ' Only "y", in any case, gives True; an empty or any other value gives False.
                    m_bMultiLine = IIf(LCase(strKeyValue) = "y", True, False)
                Case "#LINECOMMENT"
                    m_sLnCommFlag1 = strKeyValue
                Case "#LINECOMMENT2"
                    m_sLnCommFlag2 = strKeyValue
                Case "#COMMENTON"
                    m_sBlkCommHead1 = strKeyValue
                Case "#COMMENTOFF"
                    m_sBlkCommFoot1 = strKeyValue
                Case "#COMMENTON2"
                    m_sBlkCommHead2 = strKeyValue
                Case "#COMMENTOFF2"
                    m_sBlkCommFoot2 = strKeyValue
                Case "#CASE"
                    m_bCase = IIf(LCase(strKeyValue) = "y", True, False)
                Case "#ESCAPE"
                    m_sEscape = strKeyValue
            End Select
        Next
    End Sub

    '对于从字符串中读出的字体进行预处理
    Private Sub PreFormat(ByRef s As String)
        ' Backslashes are doubled first so that the backslashes added before braces are not
        ' doubled again; for example a{b becomes a\{b.
        s = Replace(Replace(Replace(s, "\", "\\"), "{", "\{"), "}", "\}")
    End Sub

    '吧关键字,函数名等放到数组中
    Private Sub ReadKeys(ByVal KeyName As String, ByVal KeySTX As String, ByVal Keywords As String)
        Dim KeyValue As String
        Dim arr() As String
        Dim i As Integer
        Dim iEqualSign As Integer
        Dim strKeyName As String
        Dim strKeyValue As String

        KeyValue = KeyName
        m_iKwdCount = m_iKwdCount + 1
        ReDim Preserve m_sKwdSet(m_iKwdCount)
        ReDim Preserve m_sKwdTitle(m_iKwdCount)
        ReDim Preserve m_objKwdFont(m_iKwdCount)
        ReDim Preserve m_sKwdRtfHead(m_iKwdCount)
        ReDim Preserve m_sKwdRtfFoot(m_iKwdCount)
        m_objKwdFont(m_iKwdCount) = New BSCFont
        m_sKwdTitle(m_iKwdCount) = KeyName
        ' The set starts with the delimiter so that the first entry is bracketed by Chr(3) just
        ' like the others.
        m_sKwdSet(m_iKwdCount) = Chr(3)

        arr = Split(KeySTX, ",")
        For i = 0 To UBound(arr)
            KeyValue = arr(i)
            PreFormat(KeyValue)
            iEqualSign = InStr(KeyValue, "=")
            ReadFont(KeyValue, iEqualSign, m_objKwdFont(m_iKwdCount))
        Next

        arr = Split(Keywords, ",")
        For i = 0 To UBound(arr)
            KeyValue = arr(i)
            ' Example: with m_bCase False, "Dim,As" yields Chr(3) DIM Chr(3) AS Chr(3).
            m_sKwdSet(m_iKwdCount) = m_sKwdSet(m_iKwdCount) & IIf(m_bCase, Trim(KeyValue), UCase(Trim(KeyValue))) & Chr(3)
        Next
    End Sub

    '从字符串中读出字体的信息
    Private Sub ReadFont(ByVal sValue As String, ByVal i As Integer, ByRef Font As BSCFont)
        Dim strKeyName As String
        Dim strKeyValue As String

        strKeyName = Trim(Left(sValue, i - 1))
        strKeyValue = Trim(Right(sValue, Len(sValue) - i))
        If strKeyName <> "" And strKeyValue <> "" Then
            Select Case LCase(strKeyName)
                Case "forecolor"
                    Font.bForecolor = True
                    Font.ForeColor = Color.FromArgb(CInt(strKeyValue))
                    ' Every colour used is registered with the colour manager so that it gets an
                    ' entry in the RTF colour table.
                    m_objColorManager.AddColor(Color.FromArgb(CLng(strKeyValue)))
                Case "backcolor"
                    Font.bBackcolor = True
                    Font.BackColor = Color.FromArgb(CInt(strKeyValue))
                    m_objColorManager.AddColor(Color.FromArgb(CLng(strKeyValue)))
                Case "bold"
                    Font.bold = IIf(LCase(strKeyValue) = "y", True, False)
                Case "italic"
                    Font.italic = IIf(LCase(strKeyValue) = "y", True, False)
                Case "underline"
                    Font.underline = IIf(LCase(strKeyValue) = "y", True, False)
                Case "strike"
                    Font.strike = IIf(LCase(strKeyValue) = "y", True, False)
            End Select
        End If
    End Sub

    '高亮富文本框中的文本
    Private Sub HighLightCtrl(ByRef ctrl As RichTextBox)
        Dim arr() As String
        Dim Str() As String
        Dim i As Long
        Dim sText As String
        Dim iBegin As Long
        Dim iEnd As Long
        Dim iFontSize As Integer
        Dim iCurPercent As Integer

        sText = ctrl.Text
        iEnd = Len(sText)
        ' Empty text leaves the control untouched and emits no Progress event.
        If iEnd = 0 Then Exit Sub

        ' RTF \fs is in half-points, so the size is doubled, with one added when the size Mod 3 is
        ' 2. For example, 10 gives 20 and 11 gives 23.
        iFontSize = ctrl.Font.Size
        If iFontSize Mod 3 = 2 Then
            iFontSize = iFontSize * 2 + 1
        Else
            iFontSize = iFontSize * 2
        End If
        m_oString.Append(HEAD_FIRST & m_sColorRtf & HEAD_LAST & iFontSize & " ")
        ' Reset so that a comment or string left open by a previous run does not leak into this
        ' one.
        m_iQuotState = 0
        m_iCommState = 0

        iCurPercent = 0

        iBegin = 1

        ' Index 0 is not used. Example: 10000 characters gives 10000/4000 + 1 = 3.5, which rounds
        ' to 4 slots, but the loop leaves early once the last chunk is taken.
        ReDim Str(iEnd / 4000# + 1)
        For i = 1 To UBound(Str)
            ' Looks for the first line feed at least 4000 characters past the chunk start, so
            ' chunks end on line boundaries. Example: 5000 characters with a LF at 4500 give chunk
            ' 1 = 1..4499 and chunk 2 = 4501..5000.
            iEnd = InStr(iBegin + 4000, sText, vbLf, vbTextCompare)
            If iEnd = 0 Then
                iEnd = Len(sText)
                Str(i) = Mid(sText, iBegin, iEnd - iBegin + 1)
                ' -1 marks that the remainder of the text has been taken, and the loop stops after
                ' this chunk.
                iBegin = -1
            Else
                Str(i) = Mid(sText, iBegin, iEnd - iBegin)
                iBegin = iEnd + 1
            End If
            ' RTF escaping, with backslashes first so the escapes added for braces are not
            ' doubled.
            Str(i) = Replace(Str(i), "\", "\\")
            Str(i) = Replace(Str(i), "{", "\{")
            Str(i) = Replace(Str(i), "}", "\}")
            ' Padding with spaces makes HighLightLine's space split isolate these characters; for
            ' example Foo(x) becomes Foo ( x ), so Foo can match as a keyword. The same
            ' replacements are undone after highlighting.
            Str(i) = Replace(Str(i), "(", " ( ")
            Str(i) = Replace(Str(i), ")", " ) ")
            Str(i) = Replace(Str(i), ";", " ; ")
            Str(i) = Replace(Str(i), "#", " # ")
            Str(i) = Replace(Str(i), vbTab, " " & vbTab & " ")
            Str(i) = Replace(Str(i), vbTab, " " & vbTab & " ")
            arr = Split(Str(i), vbLf)
            For iEnd = 0 To UBound(arr)
                ' HighLightLine rewrites the element in place, inserting the RTF style heads and
                ' tails.
                HighLightLine(arr(iEnd))
                Str(i) = Replace(arr(iEnd), " ( ", "(")
                Str(i) = Replace(Str(i), " ) ", ")")
                Str(i) = Replace(Str(i), " ; ", ";")
                Str(i) = Replace(Str(i), " # ", "#")
                Str(i) = Replace(Str(i), " " & vbTab & " ", vbTab)
                Str(i) = Replace(Str(i), " " & vbTab & " ", vbTab)
                ' Every line ends with \par. The line feed that ends a chunk was cut off by Mid,
                ' and this \par takes its place.
                Str(i) = Str(i) & "\par "
                m_oString.Append(Str(i))
            Next iEnd
            If iBegin = -1 Then Exit For

            ' Example: with 4 slots, chunk 1 reports 1 * 100 / 4 = 25.
            iEnd = i * 100 / UBound(Str)
            If iCurPercent <> iEnd Then
                iCurPercent = iEnd
                RaiseEvent Progress(iCurPercent)
            End If
        Next

        Erase arr
        ' The closing brace ends the group opened by HEAD_FIRST. Each character above 127 is
        ' written as \uN?, so the box reads it back unchanged.
        Dim sRtf As New System.Text.StringBuilder
        For Each c As Char In m_oString.toString1 & "}"
            sRtf.Append(RichTextBoxEx.RtfChar(c))
        Next
        ctrl.Rtf = sRtf.ToString()
        ' Clears the builder so the next call starts with an empty document.
        m_oString.Reset()
    End Sub

    '判断一行  
    Private Sub HighLightLine(ByRef sLine As String)
        Dim i As Long
        Dim lMax As Long
        Dim bComment As Boolean

        ' Consecutive spaces produce empty words, which pass through unchanged and keep the
        ' spacing once the words are joined.
        m_sWord = Split(sLine, " ")

        lMax = UBound(m_sWord)
        For i = 0 To lMax
            ' Comments are only recognised outside strings, so a ' inside a string does not start
            ' one. While a string is open, the previous word's result is kept.
            If m_iQuotState = 0 Then bComment = TreatComment(m_sWord(i), i = lMax)

            If bComment = False Then
                If TreatQuot(m_sWord(i), i = lMax, 1) Then
                    If m_sQuotFlag1 <> "" Then
                        ' Restores the real quote flags that TreatQuot swapped for placeholders,
                        ' after all of its recursion on this word has finished.
                        m_sWord(i) = Replace(m_sWord(i), Chr(1), m_sQuotFlag1)
                    End If
                    If m_sQuotFlag2 <> "" Then
                        m_sWord(i) = Replace(m_sWord(i), Chr(2), m_sQuotFlag2)
                    End If
                Else
                    ' Keyword and number styling only applies outside strings and to words that
                    ' contained no quote flag.
                    If m_iQuotState = 0 Then TreatKeyWord(m_sWord(i))
                End If
            End If
            ' A space is put back after every word except the last, so joining with "" rebuilds
            ' the original spacing.
            If i <> lMax Then m_sWord(i) = m_sWord(i) & " "
        Next

        sLine = Join(m_sWord, "")
    End Sub


    '处理批注
    Private Function TreatComment(ByRef sWord As String, ByVal bLast As Boolean) As Boolean
        TreatComment = False
        Select Case m_iCommState
            Case 0
                If m_sLnCommFlag1 <> "" Then
                    ' The marker has to start the word: 'note matches, x'y does not.
                    If InStr(1, sWord, m_sLnCommFlag1, vbBinaryCompare) = 1 Then
                        m_iCommState = 1
                        sWord = m_sCommRtfHead & sWord
                        TreatComment = True
                        ' When the comment starts on the line's last word, the call in state 1
                        ' closes it in the same word.
                        If bLast Then TreatComment(sWord, True)
                        Exit Function
                    End If
                End If
                If m_sLnCommFlag2 <> "" Then
                    ' Binary comparison against the whole word, so only the exact lowercase word
                    ' rem starts this comment.
                    If StrComp(sWord, m_sLnCommFlag2, vbBinaryCompare) = 0 Then
                        m_iCommState = 2
                        sWord = m_sCommRtfHead & sWord
                        TreatComment = True
                        If bLast Then TreatComment(sWord, True)
                        Exit Function
                    End If
                End If
                ' Both the head and the foot must be set; with the STX_BASE values they are empty,
                ' so states 3 and 4 are not entered.
                If m_sBlkCommHead1 <> "" And m_sBlkCommFoot1 <> "" Then
                    If InStr(1, sWord, m_sBlkCommHead1, vbBinaryCompare) = 1 Then
                        m_iCommState = 3
                        sWord = m_sCommRtfHead & sWord
                        TreatComment = True
                        ' The call in the new state closes the comment at once if the foot also
                        ' appears in this word.
                        TreatComment(sWord, bLast)
                        Exit Function
                    End If
                End If
                If m_sBlkCommHead2 <> "" And m_sBlkCommFoot2 <> "" Then
                    If InStr(1, sWord, m_sBlkCommHead2, vbBinaryCompare) = 1 Then
                        m_iCommState = 4
                        sWord = m_sCommRtfHead & sWord
                        TreatComment = True
                        TreatComment(sWord, bLast)
                        Exit Function
                    End If
                End If
            ' Line comments run until the line's last word, which receives the tail.
            Case 1, 2
                TreatComment = True
                If bLast Then
                    sWord = sWord & m_sCommRtfFoot
                    m_iCommState = 0
                End If
            Case 3
                TreatComment = True
                If m_sBlkCommHead1 <> "" And m_sBlkCommFoot1 <> "" Then
                    If Len(sWord) > 1 Then
                        ' The foot may occur anywhere in the word, and its presence closes the
                        ' comment after this word.
                        If InStrRev(sWord, m_sBlkCommFoot1, , vbBinaryCompare) <> 0 Then
                            m_iCommState = 0
                            sWord = sWord & m_sCommRtfFoot
                        End If
                    End If
                End If
            Case 4
                TreatComment = True
                If m_sBlkCommHead2 <> "" And m_sBlkCommFoot2 <> "" Then
                    If Len(sWord) > 1 Then
                        If InStrRev(sWord, m_sBlkCommFoot2, , vbBinaryCompare) <> 0 Then
                            m_iCommState = 0
                            sWord = sWord & m_sCommRtfFoot
                        End If
                    End If
                End If
        End Select
    End Function

    '判断关键字
    Private Function TreatKeyWord(ByRef sWord As String) As Boolean
        TreatKeyWord = False

        Dim iFirstPos As Integer
        Dim i As Integer
        Dim bKwd As Boolean
        ' Numbers such as 42 or 3.5 are styled as numbers and are not looked up as keywords.
        If IsNumeric(sWord) Then
            sWord = m_sNumRtfHead & sWord & m_sNumRtfFoot
            Exit Function
        End If
        For i = 1 To m_iKwdCount
            If m_bCase Then
                ' The delimiters enforce a whole-entry match: DO matches, but DOU does not match
                ' DOUBLE.
                If InStr(1, m_sKwdSet(i), Chr(3) & sWord & Chr(3), vbBinaryCompare) Then bKwd = True
            Else
                If InStr(1, m_sKwdSet(i), Chr(3) & UCase(sWord) & Chr(3), vbBinaryCompare) Then bKwd = True
            End If
            If bKwd Then
                TreatKeyWord = True
                sWord = m_sKwdRtfHead(i) & sWord & m_sKwdRtfFoot(i)
                Exit For
            End If
        Next
    End Function


    '处理双引号
    Private Function TreatQuot(ByRef sWord As String, ByVal bLast As Boolean, ByVal iBegin As Integer) As Boolean
        TreatQuot = False
        Dim sFlag As String
        Dim Flag1 As Integer
        Dim Flag2 As Integer
        Select Case m_iQuotState
            Case 0
                Flag1 = 0
                Flag2 = 0
                If m_sQuotFlag1 <> "" Then Flag1 = InStr(iBegin, sWord, m_sQuotFlag1, vbBinaryCompare)
                If m_sQuotFlag2 <> "" Then Flag2 = InStr(iBegin, sWord, m_sQuotFlag2, vbBinaryCompare)
                If Flag1 = 0 And Flag2 = 0 Then Exit Function

                ' The flag that appears earlier in the word opens the string; for example, Flag1 =
                ' 3 and Flag2 = 0 selects m_sQuotFlag1.
                If Flag2 = 0 Or (Flag1 <> 0 And Flag1 < Flag2) Then sFlag = m_sQuotFlag1
                If (Flag2 <> 0 And Flag2 < Flag1) Or Flag1 = 0 Then sFlag = m_sQuotFlag2
            Case 1
                sFlag = m_sQuotFlag1
            Case 2
                sFlag = m_sQuotFlag2
        End Select

        ' Outside a string this is the opening flag; inside one it is the closing flag that
        ' matches the opener.
        Flag1 = InStr(iBegin, sWord, sFlag, vbBinaryCompare)

        If m_sEscape <> "" Then
            If Flag1 > 1 Then
                Flag2 = InStr(iBegin, sWord, m_sEscape, vbBinaryCompare)
                ' An escape directly before the flag turns the flag into a placeholder without
                ' changing the state, and the search then resumes after it.
                If Flag2 <> 0 And Flag2 = Flag1 - Len(m_sEscape) Then
                    If sFlag = m_sQuotFlag1 Then
                        sWord = Replace(sWord, sFlag, Chr(1), 1, 1)
                    Else
                        sWord = Replace(sWord, sFlag, Chr(2), 1, 1)
                    End If
                    TreatQuot = True
                    TreatQuot(sWord, bLast, Flag1 + 1)
                    Exit Function
                End If
            End If
        End If

        ' Replace with count 1 hits the first remaining flag, because earlier flags in the word
        ' are already placeholders. Inserting the head or tail beside the placeholder keeps the
        ' flag's position.
        If Flag1 <> 0 Then
            TreatQuot = True
            If sFlag = m_sQuotFlag1 Then
                If m_iQuotState = 0 Then
                    sWord = Replace(sWord, sFlag, m_sQuotRtfHead & Chr(1), 1, 1)
                    m_iQuotState = 1
                Else
                    sWord = Replace(sWord, sFlag, Chr(1) & m_sQuotRtfFoot, 1, 1)
                    m_iQuotState = 0
                End If
            Else
                If m_iQuotState = 0 Then
                    sWord = Replace(sWord, sFlag, m_sQuotRtfHead & Chr(2), 1, 1)
                    m_iQuotState = 2
                Else
                    sWord = Replace(sWord, sFlag, Chr(2) & m_sQuotRtfFoot, 1, 1)
                    m_iQuotState = 0
                End If
            End If
            ' The search resumes at the handled position; since that flag is now a placeholder, it
            ' is not found again.
            TreatQuot(sWord, bLast, Flag1)
        Else
            ' At the end of a line, a string that is not allowed to span lines is closed with the
            ' tail and the state is reset.
            If bLast And Not m_bMultiLine And m_iQuotState <> 0 Then
                sWord = sWord & m_sQuotRtfFoot
                m_iQuotState = 0
            End If
        End If
    End Function

    ''' <summary>
    ''' Creates the objects that ReadFont and ReadSTX write into. The keyword arrays are created
    ''' later by ReadKeys.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.m_objColorManager = New BSCColor
        Me.m_objCommFont = New BSCFont
        Me.m_objQuotFont = New BSCFont
        Me.m_objNumFont = New BSCFont
        m_oString = New BSCStringBuilder()
    End Sub

End Class


End Namespace
