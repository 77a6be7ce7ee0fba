' Holds one entry as a set of typed properties, plus a fixed list of nine rows, and turns both
' into text. The constructor fills Records with nine Hashtables that all use the same five keys.
' BuildTextRows and BuildKeyedText then walk that list and join the values into strings;
' BuildTextRows keeps only rows whose flag value matches one resource string. ToReportText writes
' the scalar properties as one labelled line each. Every key, label and separator is looked up by
' index through Localization.ResourceStrings.qjg, so the text produced depends entirely on that
' lookup.
Namespace Expenses
Friend Class ExpenseReport

#Region "其他"
    ''' <summary>
    ''' Caption, Subtitle, Prefix and Suffix are typed Object but hold resource strings fetched once
    ''' per instance. Nothing else in this class reads them.
    ''' </summary>
    Public Caption As Object = Localization.ResourceStrings.qjg(4398)
    Public Subtitle As Object = Localization.ResourceStrings.qjg(8294)
    Public Prefix As Object = Localization.ResourceStrings.qjg(8468)
    Public Suffix As Object = Localization.ResourceStrings.qjg(8546)
    ''' <summary>
    ''' Public and mutable: callers may add or remove rows, and the Build methods read whatever it
    ''' holds when they are called. Every row needs the key qjg(3318), and BuildTextRows also needs
    ''' qjg(5098) and qjg(3310). A missing key yields Nothing, and the ToString call on it then
    ''' throws.
    ''' </summary>
    Public Records As New List(Of System.Collections.Hashtable)
    ''' <summary>
    ''' Scratch reference used only while the constructor builds rows. After construction it still
    ''' points at the ninth row, the same object as Records(8).
    ''' </summary>
    Private _entry As System.Collections.Hashtable

    ''' <summary>
    ''' Builds nine rows in order, each with the same five keys. Hashtable.Add throws
    ''' ArgumentException on a duplicate key, so qjg(3318), qjg(3310), qjg(3326), qjg(5098) and
    ''' qjg(5114) must return distinct strings. A fresh Hashtable is created before each row;
    ''' reusing one would put the same object into Records repeatedly, and the second Add of a key
    ''' would throw.
    ''' </summary>
    Public Sub New()
        '1
        _entry = New System.Collections.Hashtable()
        _entry.Add(Localization.ResourceStrings.qjg(3318), Localization.ResourceStrings.qjg(5090))
        _entry.Add(Localization.ResourceStrings.qjg(3310), Localization.ResourceStrings.qjg(5090))
        _entry.Add(Localization.ResourceStrings.qjg(3326), Localization.ResourceStrings.qjg(3334))
        _entry.Add(Localization.ResourceStrings.qjg(5098), Localization.ResourceStrings.qjg(5108))
        _entry.Add(Localization.ResourceStrings.qjg(5114), Localization.ResourceStrings.qjg(5108))
        Records.Add(_entry)

        '2
        _entry = New System.Collections.Hashtable()
        _entry.Add(Localization.ResourceStrings.qjg(3318), Localization.ResourceStrings.qjg(8850))
        _entry.Add(Localization.ResourceStrings.qjg(3310), Localization.ResourceStrings.qjg(8876))
        _entry.Add(Localization.ResourceStrings.qjg(3326), Localization.ResourceStrings.qjg(3350))
        _entry.Add(Localization.ResourceStrings.qjg(5098), Localization.ResourceStrings.qjg(5108))
        _entry.Add(Localization.ResourceStrings.qjg(5114), Localization.ResourceStrings.qjg(5148))
        Records.Add(_entry)

        '3
        _entry = New System.Collections.Hashtable()
        _entry.Add(Localization.ResourceStrings.qjg(3318), Localization.ResourceStrings.qjg(8888))
        _entry.Add(Localization.ResourceStrings.qjg(3310), Localization.ResourceStrings.qjg(2702))
        _entry.Add(Localization.ResourceStrings.qjg(3326), Localization.ResourceStrings.qjg(3350))
        _entry.Add(Localization.ResourceStrings.qjg(5098), Localization.ResourceStrings.qjg(5108))
        _entry.Add(Localization.ResourceStrings.qjg(5114), Localization.ResourceStrings.qjg(5148))
        Records.Add(_entry)

        '4
        _entry = New System.Collections.Hashtable()
        _entry.Add(Localization.ResourceStrings.qjg(3318), Localization.ResourceStrings.qjg(4414))
        _entry.Add(Localization.ResourceStrings.qjg(3310), Localization.ResourceStrings.qjg(2744))
        _entry.Add(Localization.ResourceStrings.qjg(3326), Localization.ResourceStrings.qjg(6520))
        _entry.Add(Localization.ResourceStrings.qjg(5098), Localization.ResourceStrings.qjg(5108))
        _entry.Add(Localization.ResourceStrings.qjg(5114), Localization.ResourceStrings.qjg(5148))
        Records.Add(_entry)

        '5
        _entry = New System.Collections.Hashtable()
        _entry.Add(Localization.ResourceStrings.qjg(3318), Localization.ResourceStrings.qjg(4450))
        _entry.Add(Localization.ResourceStrings.qjg(3310), Localization.ResourceStrings.qjg(3326))
        _entry.Add(Localization.ResourceStrings.qjg(3326), Localization.ResourceStrings.qjg(6520))
        _entry.Add(Localization.ResourceStrings.qjg(5098), Localization.ResourceStrings.qjg(5108))
        _entry.Add(Localization.ResourceStrings.qjg(5114), Localization.ResourceStrings.qjg(5148))
        Records.Add(_entry)

        '6
        _entry = New System.Collections.Hashtable()
        _entry.Add(Localization.ResourceStrings.qjg(3318), Localization.ResourceStrings.qjg(8914))
        _entry.Add(Localization.ResourceStrings.qjg(3310), Localization.ResourceStrings.qjg(8940))
        _entry.Add(Localization.ResourceStrings.qjg(3326), Localization.ResourceStrings.qjg(3342))
        _entry.Add(Localization.ResourceStrings.qjg(5098), Localization.ResourceStrings.qjg(5108))
        _entry.Add(Localization.ResourceStrings.qjg(5114), Localization.ResourceStrings.qjg(5148))
        Records.Add(_entry)

        '7
        _entry = New System.Collections.Hashtable()
        _entry.Add(Localization.ResourceStrings.qjg(3318), Localization.ResourceStrings.qjg(5166))
        _entry.Add(Localization.ResourceStrings.qjg(3310), Localization.ResourceStrings.qjg(5178))
        _entry.Add(Localization.ResourceStrings.qjg(3326), Localization.ResourceStrings.qjg(3342))
        _entry.Add(Localization.ResourceStrings.qjg(5098), Localization.ResourceStrings.qjg(5108))
        _entry.Add(Localization.ResourceStrings.qjg(5114), Localization.ResourceStrings.qjg(5148))
        Records.Add(_entry)

        '8
        _entry = New System.Collections.Hashtable()
        _entry.Add(Localization.ResourceStrings.qjg(3318), Localization.ResourceStrings.qjg(4468))
        _entry.Add(Localization.ResourceStrings.qjg(3310), Localization.ResourceStrings.qjg(5186))
        _entry.Add(Localization.ResourceStrings.qjg(3326), Localization.ResourceStrings.qjg(5194))
        _entry.Add(Localization.ResourceStrings.qjg(5098), Localization.ResourceStrings.qjg(5108))
        _entry.Add(Localization.ResourceStrings.qjg(5114), Localization.ResourceStrings.qjg(5148))
        Records.Add(_entry)

        '9
        _entry = New System.Collections.Hashtable()
        ' Unlike rows one to eight, this row stores qjg(5148) under qjg(5098) instead of
        ' qjg(5108). BuildTextRows therefore includes it only if those two lookups return the same
        ' string.
        _entry.Add(Localization.ResourceStrings.qjg(3318), Localization.ResourceStrings.qjg(5204))
        _entry.Add(Localization.ResourceStrings.qjg(3310), Localization.ResourceStrings.qjg(5226))
        _entry.Add(Localization.ResourceStrings.qjg(3326), Localization.ResourceStrings.qjg(5194))
        _entry.Add(Localization.ResourceStrings.qjg(5098), Localization.ResourceStrings.qjg(5148))
        _entry.Add(Localization.ResourceStrings.qjg(5114), Localization.ResourceStrings.qjg(5148))
        Records.Add(_entry)
    End Sub

#End Region

#Region " 属性 属性 属性 "

    ''' <summary>
    ''' Defaults to 0 and is the first value written by ToReportText; nothing in this class assigns
    ''' it.
    ''' </summary>
    Public Property Id As Long = 0

    ''' <summary>
    ''' Each date default formats Now with the resource format string and parses the result back
    ''' with CDate under the current culture, so it keeps only what the format emits. If CDate
    ''' cannot parse that output, InvalidCastException is thrown when the object is created. The
    ''' four defaults each call Now separately, so their values can differ slightly.
    ''' </summary>
    Private _TianJiaRiQi As DateTime = CDate(Format(Now, Localization.ResourceStrings.qjg(1838)))
    Private _FaShengRiQi As DateTime = CDate(Format(Now, Localization.ResourceStrings.qjg(1838)))
    Private _XiangMuMingCheng As String = ""
    Private _LeiXing As String = ""
    Private _YuanShiJinE As Decimal = 0
    Private _Amount As Decimal = 0
    Private _Remark As String = ""
    Private _RemarkRtf As String = ""
    ''' <summary>
    ''' No property exposes these two fields. They are read and written only through the Get and Set
    ''' methods below, and ToReportText leaves them out.
    ''' </summary>
    Private _ExportedDate As DateTime = CDate(Format(Now, Localization.ResourceStrings.qjg(1838)))
    Private _GeneratedDate As DateTime = CDate(Format(Now, Localization.ResourceStrings.qjg(1838)))

    Public Property TianJiaRiQi() As DateTime
        Get
            Return _TianJiaRiQi
        End Get
        Set(ByVal value As DateTime)
            _TianJiaRiQi = value
        End Set
    End Property
    Public Property FaShengRiQi() As DateTime
        Get
            Return _FaShengRiQi
        End Get
        Set(ByVal value As DateTime)
            _FaShengRiQi = value
        End Set
    End Property
    Public Property XiangMuMingCheng() As String
        Get
            Return _XiangMuMingCheng
        End Get
        Set(ByVal value As String)
            _XiangMuMingCheng = value
        End Set
    End Property
    Public Property LeiXing() As String
        Get
            Return _LeiXing
        End Get
        Set(ByVal value As String)
            _LeiXing = value
        End Set
    End Property
    Public Property YuanShiJinE() As Decimal
        Get
            Return _YuanShiJinE
        End Get
        Set(ByVal value As Decimal)
            _YuanShiJinE = value
        End Set
    End Property
    Public Property Amount() As Decimal
        Get
            Return _Amount
        End Get
        Set(ByVal value As Decimal)
            _Amount = value
        End Set
    End Property
    Public Property Remark() As String
        Get
            Return _Remark
        End Get
        Set(ByVal value As String)
            _Remark = value
        End Set
    End Property
    Public Property RemarkRtf() As String
        Get
            Return _RemarkRtf
        End Get
        Set(ByVal value As String)
            _RemarkRtf = value
        End Set
    End Property
#End Region

#Region "方法"
    ''' <summary>
    ''' For each row whose qjg(5098) value equals qjg(5108), adds the qjg(3318) value, then
    ''' qjg(5246), then the qjg(3310) value, with qjg(5240) between rows. With the constructor data,
    ''' rows one to eight pass, giving eight pairs and seven row separators. The loop runs over a
    ''' ToArray copy, so later changes to Records do not affect it.
    ''' </summary>
    Public Function BuildTextRows() As String
        Dim text As String = ""
        For Each row As System.Collections.Hashtable In Records.ToArray()
            If row(Localization.ResourceStrings.qjg(5098)).ToString() = Localization.ResourceStrings.qjg(5108) Then
                ' The length test keeps a separator off the front. If the first kept pair renders
                ' as an empty string, the next pair is assigned rather than appended, so no
                ' leading separator appears and nothing is lost.
                If text.Length > 0 Then
                    text = text & Localization.ResourceStrings.qjg(5240) & row(Localization.ResourceStrings.qjg(3318)).ToString() & Localization.ResourceStrings.qjg(5246) & row(Localization.ResourceStrings.qjg(3310)).ToString()
                Else
                    text = row(Localization.ResourceStrings.qjg(3318)).ToString() & Localization.ResourceStrings.qjg(5246) & row(Localization.ResourceStrings.qjg(3310)).ToString()
                End If
            End If
        Next
        Return text
    End Function

    ''' <summary>
    ''' Joins rows the same way as BuildTextRows, but with no filter and only the qjg(3318) value.
    ''' With the constructor data it yields nine values separated by eight qjg(5240) strings. An
    ''' empty Records gives an empty string.
    ''' </summary>
    Public Function BuildKeyedText() As String
        Dim text As String = ""
        For Each row As System.Collections.Hashtable In Records.ToArray()
            If text.Length > 0 Then
                text = text & Localization.ResourceStrings.qjg(5240) & row(Localization.ResourceStrings.qjg(3318)).ToString()
            Else
                text = row(Localization.ResourceStrings.qjg(3318)).ToString()
            End If
        Next
        Return text
    End Function

    ''' <summary>
    ''' Produces nine lines, each a looked-up label followed by the property value and
    ''' Environment.NewLine, so the text ends with a newline. Dates and decimals use their
    ''' culture-dependent ToString. String properties must not be set to Nothing, because calling
    ''' ToString on them then throws NullReferenceException.
    ''' </summary>
    Public Function ToReportText() As String
        Return String.Concat(Localization.ResourceStrings.qjg(5258), Id.ToString(), Environment.NewLine, _
                             Localization.ResourceStrings.qjg(8092), TianJiaRiQi.ToString(), Environment.NewLine, _
                             Localization.ResourceStrings.qjg(4384), FaShengRiQi.ToString(), Environment.NewLine, _
                             Localization.ResourceStrings.qjg(1702), XiangMuMingCheng.ToString(), Environment.NewLine, _
                             Localization.ResourceStrings.qjg(4316), LeiXing.ToString(), Environment.NewLine, _
                             Localization.ResourceStrings.qjg(1100), YuanShiJinE.ToString(), Environment.NewLine, _
                             Localization.ResourceStrings.qjg(4770), Amount.ToString(), Environment.NewLine, _
                             Localization.ResourceStrings.qjg(1816), Remark.ToString(), Environment.NewLine, _
                             Localization.ResourceStrings.qjg(5278), RemarkRtf.ToString(), Environment.NewLine)
    End Function

    ''' <summary>
    ''' Returns the stored value, which is the construction-time default unless SetExportedDate has
    ''' been called.
    ''' </summary>
    Public Function GetExportedDate() As DateTime
        Return _ExportedDate
    End Function

    Public Sub SetExportedDate(ByVal d As DateTime)
        _ExportedDate = d
    End Sub

    ''' <summary>
    ''' Returns the stored value, which is the construction-time default unless SetGeneratedDate has
    ''' been called.
    ''' </summary>
    Public Function GetGeneratedDate() As DateTime
        Return _GeneratedDate
    End Function

    Public Sub SetGeneratedDate(ByVal d As DateTime)
        _GeneratedDate = d
    End Sub

#End Region

End Class
End Namespace
