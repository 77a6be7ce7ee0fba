' Holds one dialog's settings: an ID, a name, three input and three output values of String, Long
' and Decimal type, creation and modification times, and eight parameter tables. Every text,
' including the hashtable keys, is fetched from Localization.ResourceStrings by numeric id, so the
' tables and the built strings follow the current resource set. The constructor must run first. It
' triggers the shared startup step, hands the new instance to AddToList, loads the defaults and
' fills all eight tables. BuildParameterText later reads those tables back into one joined string,
' while Describe renders the scalar properties one per line.
Namespace Dialogs
Partial Friend Class DialogSpec
    Public DefaultTitle
    Public DefaultPrompt
    Public DefaultHint
    ''' <summary>
    ''' Public, so callers can replace tables or change their entries after construction;
    ''' BuildParameterText uses whatever the array holds at the time it is called.
    ''' </summary>
    Public ParameterTables As Hashtable()
    Private _id As Long
    Private _dialogName
    Private _input1
    Private _input2 As Long
    Private _input3 As Decimal
    Private _output1
    Private _output2 As Long
    Private _output3 As Decimal

    ''' <summary>
    ''' Order matters: the startup step and AddToList come before any field is assigned, and the
    ''' tables are filled last.
    ''' </summary>
    Public Sub New()
        ' Runs the shared startup step before any resource string below is fetched.
        Initialize()
        ' AddToList receives this instance before any of the fields below have been assigned.
        AddToList(Me)
        DefaultTitle = Localization.ResourceStrings.GetString(41392)
        DefaultPrompt = Localization.ResourceStrings.GetString(41604)
        DefaultHint = Localization.ResourceStrings.GetString(41696)

        ' VB array bounds are upper bounds, so (7) makes eight slots, 0 through 7, one for each
        ' table filled below; each slot is Nothing until assigned.
        ParameterTables = New Hashtable(7) {}
        _id = 0
        _dialogName = ""
        _input1 = ""
        _input2 = 0
        _input3 = 0D
        _output1 = ""
        _output2 = 0
        _output3 = 0D
        ' Formatting Now with a resource format string and parsing it back with CDate keeps only
        ' the parts of the time that the format includes; CDate throws if the formatted text
        ' cannot be read as a date.
        _createdTime = CDate(Format(Now, Localization.ResourceStrings.GetString(1838)))
        _modifiedTime = CDate(Format(Now, Localization.ResourceStrings.GetString(1838)))

        ' Each table gets the same five keys, and Hashtable.Add throws ArgumentException if two of
        ' those key strings are equal. The value under key 5098 is string 5108 in all eight
        ' tables, which is the value BuildParameterText selects on, so by default every table is
        ' included.
        ParameterTables(0) = New Hashtable
        ParameterTables(0).Add(Localization.ResourceStrings.GetString(3318), Localization.ResourceStrings.GetString(5090))
        ParameterTables(0).Add(Localization.ResourceStrings.GetString(3310), Localization.ResourceStrings.GetString(5090))
        ParameterTables(0).Add(Localization.ResourceStrings.GetString(3326), Localization.ResourceStrings.GetString(3334))
        ParameterTables(0).Add(Localization.ResourceStrings.GetString(5098), Localization.ResourceStrings.GetString(5108))
        ' Table 0 differs from the other seven under key 5114, holding string 5108 where they hold
        ' 5148.
        ParameterTables(0).Add(Localization.ResourceStrings.GetString(5114), Localization.ResourceStrings.GetString(5108))

        ParameterTables(1) = New Hashtable
        ParameterTables(1).Add(Localization.ResourceStrings.GetString(3318), Localization.ResourceStrings.GetString(42046))
        ParameterTables(1).Add(Localization.ResourceStrings.GetString(3310), Localization.ResourceStrings.GetString(42090))
        ParameterTables(1).Add(Localization.ResourceStrings.GetString(3326), Localization.ResourceStrings.GetString(6520))
        ParameterTables(1).Add(Localization.ResourceStrings.GetString(5098), Localization.ResourceStrings.GetString(5108))
        ParameterTables(1).Add(Localization.ResourceStrings.GetString(5114), Localization.ResourceStrings.GetString(5148))

        ParameterTables(2) = New Hashtable
        ParameterTables(2).Add(Localization.ResourceStrings.GetString(3318), Localization.ResourceStrings.GetString(42104))
        ParameterTables(2).Add(Localization.ResourceStrings.GetString(3310), Localization.ResourceStrings.GetString(42132))
        ParameterTables(2).Add(Localization.ResourceStrings.GetString(3326), Localization.ResourceStrings.GetString(6520))
        ParameterTables(2).Add(Localization.ResourceStrings.GetString(5098), Localization.ResourceStrings.GetString(5108))
        ParameterTables(2).Add(Localization.ResourceStrings.GetString(5114), Localization.ResourceStrings.GetString(5148))

        ParameterTables(3) = New Hashtable
        ParameterTables(3).Add(Localization.ResourceStrings.GetString(3318), Localization.ResourceStrings.GetString(42146))
        ParameterTables(3).Add(Localization.ResourceStrings.GetString(3310), Localization.ResourceStrings.GetString(42174))
        ParameterTables(3).Add(Localization.ResourceStrings.GetString(3326), Localization.ResourceStrings.GetString(3334))
        ParameterTables(3).Add(Localization.ResourceStrings.GetString(5098), Localization.ResourceStrings.GetString(5108))
        ParameterTables(3).Add(Localization.ResourceStrings.GetString(5114), Localization.ResourceStrings.GetString(5148))

        ParameterTables(4) = New Hashtable
        ParameterTables(4).Add(Localization.ResourceStrings.GetString(3318), Localization.ResourceStrings.GetString(42188))
        ParameterTables(4).Add(Localization.ResourceStrings.GetString(3310), Localization.ResourceStrings.GetString(42216))
        ParameterTables(4).Add(Localization.ResourceStrings.GetString(3326), Localization.ResourceStrings.GetString(3342))
        ParameterTables(4).Add(Localization.ResourceStrings.GetString(5098), Localization.ResourceStrings.GetString(5108))
        ParameterTables(4).Add(Localization.ResourceStrings.GetString(5114), Localization.ResourceStrings.GetString(5148))

        ParameterTables(5) = New Hashtable
        ParameterTables(5).Add(Localization.ResourceStrings.GetString(3318), Localization.ResourceStrings.GetString(42230))
        ParameterTables(5).Add(Localization.ResourceStrings.GetString(3310), Localization.ResourceStrings.GetString(42260))
        ParameterTables(5).Add(Localization.ResourceStrings.GetString(3326), Localization.ResourceStrings.GetString(6520))
        ParameterTables(5).Add(Localization.ResourceStrings.GetString(5098), Localization.ResourceStrings.GetString(5108))
        ParameterTables(5).Add(Localization.ResourceStrings.GetString(5114), Localization.ResourceStrings.GetString(5148))

        ParameterTables(6) = New Hashtable
        ParameterTables(6).Add(Localization.ResourceStrings.GetString(3318), Localization.ResourceStrings.GetString(42274))
        ParameterTables(6).Add(Localization.ResourceStrings.GetString(3310), Localization.ResourceStrings.GetString(42304))
        ParameterTables(6).Add(Localization.ResourceStrings.GetString(3326), Localization.ResourceStrings.GetString(3334))
        ParameterTables(6).Add(Localization.ResourceStrings.GetString(5098), Localization.ResourceStrings.GetString(5108))
        ParameterTables(6).Add(Localization.ResourceStrings.GetString(5114), Localization.ResourceStrings.GetString(5148))

        ParameterTables(7) = New Hashtable
        ParameterTables(7).Add(Localization.ResourceStrings.GetString(3318), Localization.ResourceStrings.GetString(42318))
        ParameterTables(7).Add(Localization.ResourceStrings.GetString(3310), Localization.ResourceStrings.GetString(42348))
        ParameterTables(7).Add(Localization.ResourceStrings.GetString(3326), Localization.ResourceStrings.GetString(3342))
        ParameterTables(7).Add(Localization.ResourceStrings.GetString(5098), Localization.ResourceStrings.GetString(5108))
        ParameterTables(7).Add(Localization.ResourceStrings.GetString(5114), Localization.ResourceStrings.GetString(5148))

    End Sub
    ''' <summary>
    ''' Joins the key-3318 and key-3310 values of each selected table, in array order. Example with
    ''' tables A and B selected: A3318 &amp; sep5246 &amp; A3310 &amp; sep5240 &amp; B3318 &amp;
    ''' sep5246 &amp; B3310, where sepN is resource string N.
    ''' </summary>
    Public Function BuildParameterText() As String
        Dim result As String
        result = ""
        Dim i As Integer
        For i = 0 To ParameterTables.Length - 1
            ' A Hashtable indexer returns Nothing for a missing key, so a table without the 5098
            ' key, or an unassigned slot, makes the ToString call throw.
            If (ParameterTables(i)(Localization.ResourceStrings.GetString(5098)).ToString = Localization.ResourceStrings.GetString(5108)) Then
                ' Separator 5240 is inserted only between entries, never before the first one.
                If (result.Length > 0) Then
                    result = result & Localization.ResourceStrings.GetString(5240) & ParameterTables(i)(Localization.ResourceStrings.GetString(3318)).ToString & Localization.ResourceStrings.GetString(5246) & ParameterTables(i)(Localization.ResourceStrings.GetString(3310)).ToString
                Else
                    result = ParameterTables(i)(Localization.ResourceStrings.GetString(3318)).ToString & Localization.ResourceStrings.GetString(5246) & ParameterTables(i)(Localization.ResourceStrings.GetString(3310)).ToString
                End If
            End If
        Next
        ' Returns an empty string when no table matches.
        Return result
    End Function
    ''' <summary>
    ''' These properties are plain get/set wrappers with no validation. The constructor starts the
    ''' string ones as empty strings and the numeric ones at zero.
    ''' </summary>
    Public Property ID() As Long
        Get
            Return Me._id
        End Get
        Set(ByVal Value As Long)
            Me._id = Value
        End Set
    End Property
    Public Property DuiHuaKuangMingCheng() As String
        Get
            Return Me._dialogName
        End Get
        Set(ByVal Value As String)
            Me._dialogName = Value
        End Set
    End Property
    Public Property ShuRuCanShu1() As String
        Get
            Return Me._input1
        End Get
        Set(ByVal Value As String)
            Me._input1 = Value
        End Set
    End Property
    Public Property ShuRuCanShu2() As Long
        Get
            Return Me._input2
        End Get
        Set(ByVal Value As Long)
            Me._input2 = Value
        End Set
    End Property
    Public Property ShuRuCanShu3() As Decimal
        Get
            Return Me._input3
        End Get
        Set(ByVal Value As Decimal)
            Me._input3 = Value
        End Set
    End Property
    Public Property FanHuiCanShu1() As String
        Get
            Return Me._output1
        End Get
        Set(ByVal Value As String)
            Me._output1 = Value
        End Set
    End Property
    Public Property FanHuiCanShu2() As Long
        Get
            Return Me._output2
        End Get
        Set(ByVal Value As Long)
            Me._output2 = Value
        End Set
    End Property
    Public Property FanHuiCanShu3() As Decimal
        Get
            Return Me._output3
        End Get
        Set(ByVal Value As Decimal)
            Me._output3 = Value

        End Set
    End Property
    ''' <summary>
    ''' Builds eight lines, each a resource label followed by one property value, and every line,
    ''' including the last, ends in Environment.NewLine. ToString is called on each value, so a
    ''' string property set to Nothing makes this throw. Numeric values use the current culture's
    ''' formatting.
    ''' </summary>
    Public Function Describe() As String
        Return Localization.ResourceStrings.GetString(5258) & Me.ID.ToString & Environment.NewLine & Localization.ResourceStrings.GetString(42362) & Me.DuiHuaKuangMingCheng.ToString & Environment.NewLine & Localization.ResourceStrings.GetString(42378) & Me.ShuRuCanShu1.ToString & Environment.NewLine & Localization.ResourceStrings.GetString(42394) & Me.ShuRuCanShu2.ToString & Environment.NewLine & Localization.ResourceStrings.GetString(42410) & Me.ShuRuCanShu3.ToString & Environment.NewLine & Localization.ResourceStrings.GetString(42426) & Me.FanHuiCanShu1.ToString & Environment.NewLine & Localization.ResourceStrings.GetString(42442) & Me.FanHuiCanShu2.ToString & Environment.NewLine & Localization.ResourceStrings.GetString(42458) & Me.FanHuiCanShu3.ToString & Environment.NewLine
    End Function
    ''' <summary>
    ''' Set by the constructor from the formatted and reparsed current time; SetCreatedTime
    ''' overwrites it with no check against the modified time.
    ''' </summary>
    Private _createdTime As Date
    Public Function GetCreatedTime() As Date
        Return Me._createdTime
    End Function
    Public Sub SetCreatedTime(ByVal value As Date)
        Me._createdTime = value
    End Sub
    ''' <summary>
    ''' Starts with the same formatted current time as the creation time and changes only through
    ''' SetModifiedTime.
    ''' </summary>
    Private _modifiedTime As Date
    Public Function GetModifiedTime() As Date
        Return Me._modifiedTime
    End Function
    Public Sub SetModifiedTime(ByVal value As Date)
        Me._modifiedTime = value
    End Sub

    ''' <summary>
    ''' Called at the start of every constructor, so Bootstrap2.AppStartup.Run runs each time an
    ''' instance is created; being Shared, it can also be called without an instance.
    ''' </summary>
    Friend Shared Sub Initialize()
        Bootstrap2.AppStartup.Run()
    End Sub

End Class
End Namespace
