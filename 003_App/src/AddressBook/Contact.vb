' Holds one address-book contact: four display fields, a list of keyed rows, and seven values
' exposed through plain get/set properties. Two further date stamps are reached only through
' Get/Set method pairs. ExportAll and ExportFiltered walk Records and join values from its rows
' into one string with resource-string separators, relying on each row carrying the keys the
' constructor seeds. Describe renders the seven properties as labelled lines, and none of the
' members validates what it stores.
Option Explicit On
Imports Localization

Namespace AddressBook
Partial Class Contact
    Public Title As Object
    Public Subtitle As Object
    Public Header As Object
    Public Footer As Object
    Public Records As List(Of Hashtable)

    ''' <summary>
    ''' Scratch row used only while the constructor builds Records; afterwards it still points at
    ''' the last row added.
    ''' </summary>
    Private 临时字段 As Hashtable

    '---------------------------------
    Private m_ID As Int64
    Private m_XingMing As String
    Private m_DiZhi As String
    Private m_DianHua As String
    Private m_NianLing As Int64
    Private m_TianJiaRiQi As DateTime
    Private m_BeiZhu As String

    ''' <summary>
    ''' Kept apart from m_TianJiaRiQi. This stamp is reached only through GetCreatedAt/SetCreatedAt,
    ''' and Times2 only through GetModifiedAt/SetModifiedAt.
    ''' </summary>
    Private fie_TianJiaRiQi_Times1 As DateTime
    Private fie_TianJiaRiQi_Times2 As DateTime

    Public Function ExportAll() As String
        Dim 临时_字段 As String = ""
        ' Iterates over an array copy of Records, so changes to the list during the loop do not
        ' break the enumeration. A row lacking a looked-up key yields Nothing, and the following
        ' ToString call throws.
        For Each v As Hashtable In Records.ToArray
            ' Only rows whose key-5098 value equals string 5108 are exported, and every seeded row
            ' passes. A pair is the key-3318 value, separator 5246, then the key-3310 value, and
            ' separator 5240 goes between pairs. For rows A and B this gives A3318 S A3310 J B3318
            ' S B3310, with no trailing separator.
            If v(ResourceStrings.GetString(5098)).ToString = ResourceStrings.GetString(5108) Then
                If 临时_字段.Length > 0 Then
                    临时_字段 = 临时_字段 & ResourceStrings.GetString(5240) & v(ResourceStrings.GetString(3318)).ToString & ResourceStrings.GetString(5246) & v(ResourceStrings.GetString(3310)).ToString
                Else
                    临时_字段 = v(ResourceStrings.GetString(3318)).ToString & ResourceStrings.GetString(5246) & v(ResourceStrings.GetString(3310)).ToString
                End If
            End If
        Next
        ' Returns an empty string when Records is empty or no row passes the filter.
        Return 临时_字段
    End Function

    Public Function ExportFiltered() As String
        Dim 临时_字段名 As String = ""
        ' No row is skipped here: the key-3318 value of every row is joined with separator 5240,
        ' so the seven seeded rows give seven values.
        For Each v As Hashtable In Records.ToArray
            If 临时_字段名.Length > 0 Then
                临时_字段名 = 临时_字段名 & ResourceStrings.GetString(5240) & v(ResourceStrings.GetString(3318)).ToString
            Else
                临时_字段名 = v(ResourceStrings.GetString(3318)).ToString
            End If
        Next
        Return 临时_字段名
    End Function

    Public Property ID As Int64
        Get
            Return m_ID
        End Get
        Set(value As Int64)
            m_ID = value
        End Set
    End Property

    Public Property XingMing As String
        Get
            Return m_XingMing
        End Get
        Set(value As String)
            m_XingMing = value
        End Set
    End Property

    Public Property DiZhi As String
        Get
            Return m_DiZhi
        End Get
        Set(value As String)
            m_DiZhi = value
        End Set
    End Property

    Public Property DianHua As String
        Get
            Return m_DianHua
        End Get
        Set(value As String)
            m_DianHua = value
        End Set
    End Property

    Public Property NianLing As Int64
        Get
            Return m_NianLing
        End Get
        Set(value As Int64)
            m_NianLing = value
        End Set
    End Property

    Public Property TianJiaRiQi As DateTime
        Get
            Return m_TianJiaRiQi
        End Get
        Set(value As DateTime)
            m_TianJiaRiQi = value
        End Set
    End Property

    Public Property BeiZhu As String
        Get
            Return m_BeiZhu
        End Get
        Set(value As String)
            m_BeiZhu = value
        End Set
    End Property

    Public Function Describe() As String
        ' Builds seven lines, each a resource label followed by a property value and
        ' Environment.NewLine, so the result ends with a newline. The String properties must not
        ' be Nothing, because ToString is called on each; the constructor sets them to empty
        ' strings. TianJiaRiQi is formatted by the current culture.
        Return ResourceStrings.GetString(5258) & ID.ToString & Environment.NewLine &
            ResourceStrings.GetString(32592) & XingMing.ToString & Environment.NewLine &
            ResourceStrings.GetString(32602) & DiZhi.ToString & Environment.NewLine &
            ResourceStrings.GetString(32612) & DianHua.ToString & Environment.NewLine &
            ResourceStrings.GetString(32622) & NianLing.ToString & Environment.NewLine &
            ResourceStrings.GetString(8092) & TianJiaRiQi.ToString & Environment.NewLine &
            ResourceStrings.GetString(1816) & BeiZhu.ToString & Environment.NewLine
    End Function

    Public Function GetCreatedAt() As DateTime
        Return fie_TianJiaRiQi_Times1
    End Function

    Public Sub SetCreatedAt(value As DateTime)
        fie_TianJiaRiQi_Times1 = value
    End Sub

    Public Function GetModifiedAt() As DateTime
        Return fie_TianJiaRiQi_Times2
    End Function

    Public Sub SetModifiedAt(value As DateTime)
        fie_TianJiaRiQi_Times2 = value
    End Sub
End Class
End Namespace
