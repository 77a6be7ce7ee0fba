' Builds a new Contact. The instance is first passed to RegisterInstance, and then the four
' display fields are filled from localized resource strings. The scalar fields are cleared to
' empty strings or zero, and the three date fields are stamped from the current time. Records is
' then seeded with seven rows, each a fresh Hashtable built in the shared 临时字段 field and appended.
' Every row carries the same five resource-string keys, so ExportAll and ExportFiltered in the
' other part of the class can read any row.
Option Explicit On
Imports Localization

Namespace AddressBook
Partial Class Contact
    Sub New()
        ' This call comes before any field is set, so RegisterInstance receives the object with
        ' every field still at its default value.
        RegisterInstance(Me)
        Me.Title = ResourceStrings.GetString(32824)
        Me.Subtitle = ResourceStrings.GetString(32918)
        Me.Header = ResourceStrings.GetString(33028)
        Me.Footer = ResourceStrings.GetString(33076)
        ' Records must exist before the seed rows below are appended to it.
        Me.Records = New List(Of Hashtable)
        Me.m_ID = 0
        Me.m_XingMing = ""
        Me.m_DiZhi = ""
        Me.m_DianHua = ""
        Me.m_NianLing = 0
        ' Formats the current time with a resource-supplied pattern and parses the text back with
        ' CDate, so the stored value keeps only what that pattern writes out. If the formatted
        ' text cannot be parsed under the current culture, CDate throws and construction fails.
        Me.m_TianJiaRiQi = CDate(Format(Now, ResourceStrings.GetString(1838)))
        Me.m_BeiZhu = ""
        ' Now is read again for each date field, so the created and modified stamps are taken
        ' independently of m_TianJiaRiQi.
        Me.fie_TianJiaRiQi_Times1 = CDate(Format(Now, ResourceStrings.GetString(1838)))
        Me.fie_TianJiaRiQi_Times2 = CDate(Format(Now, ResourceStrings.GetString(1838)))
        '-------------------------------------------
        Me.临时字段 = New Hashtable
        ' Hashtable.Add throws on a duplicate key, so the five key strings must differ. In every
        ' seeded row, the key 5098 holds string 5108, which is the value ExportAll filters on.
        Me.临时字段.Add(ResourceStrings.GetString(3318), ResourceStrings.GetString(5090))
        Me.临时字段.Add(ResourceStrings.GetString(3310), ResourceStrings.GetString(5090))
        Me.临时字段.Add(ResourceStrings.GetString(3326), ResourceStrings.GetString(3334))
        Me.临时字段.Add(ResourceStrings.GetString(5098), ResourceStrings.GetString(5108))
        Me.临时字段.Add(ResourceStrings.GetString(5114), ResourceStrings.GetString(5108))
        Me.Records.Add(Me.临时字段)

        ' A new Hashtable is created before each row. Reusing the previous one would add the same
        ' object to Records again, and Add would throw on its first key.
        Me.临时字段 = New Hashtable
        Me.临时字段.Add(ResourceStrings.GetString(3318), ResourceStrings.GetString(32846))
        Me.临时字段.Add(ResourceStrings.GetString(3310), ResourceStrings.GetString(33274))
        Me.临时字段.Add(ResourceStrings.GetString(3326), ResourceStrings.GetString(6520))
        Me.临时字段.Add(ResourceStrings.GetString(5098), ResourceStrings.GetString(5108))
        Me.临时字段.Add(ResourceStrings.GetString(5114), ResourceStrings.GetString(5148))
        Me.Records.Add(Me.临时字段)

        Me.临时字段 = New Hashtable
        Me.临时字段.Add(ResourceStrings.GetString(3318), ResourceStrings.GetString(32866))
        Me.临时字段.Add(ResourceStrings.GetString(3310), ResourceStrings.GetString(33282))
        Me.临时字段.Add(ResourceStrings.GetString(3326), ResourceStrings.GetString(6520))
        Me.临时字段.Add(ResourceStrings.GetString(5098), ResourceStrings.GetString(5108))
        Me.临时字段.Add(ResourceStrings.GetString(5114), ResourceStrings.GetString(5148))
        Me.Records.Add(Me.临时字段)

        Me.临时字段 = New Hashtable
        Me.临时字段.Add(ResourceStrings.GetString(3318), ResourceStrings.GetString(32880))
        Me.临时字段.Add(ResourceStrings.GetString(3310), ResourceStrings.GetString(33290))
        Me.临时字段.Add(ResourceStrings.GetString(3326), ResourceStrings.GetString(6520))
        Me.临时字段.Add(ResourceStrings.GetString(5098), ResourceStrings.GetString(5108))
        Me.临时字段.Add(ResourceStrings.GetString(5114), ResourceStrings.GetString(5148))
        Me.Records.Add(Me.临时字段)

        Me.临时字段 = New Hashtable
        Me.临时字段.Add(ResourceStrings.GetString(3318), ResourceStrings.GetString(32898))
        Me.临时字段.Add(ResourceStrings.GetString(3310), ResourceStrings.GetString(33298))
        Me.临时字段.Add(ResourceStrings.GetString(3326), ResourceStrings.GetString(3334))
        Me.临时字段.Add(ResourceStrings.GetString(5098), ResourceStrings.GetString(5108))
        Me.临时字段.Add(ResourceStrings.GetString(5114), ResourceStrings.GetString(5148))
        Me.Records.Add(Me.临时字段)

        Me.临时字段 = New Hashtable
        Me.临时字段.Add(ResourceStrings.GetString(3318), ResourceStrings.GetString(8850))
        Me.临时字段.Add(ResourceStrings.GetString(3310), ResourceStrings.GetString(8876))
        Me.临时字段.Add(ResourceStrings.GetString(3326), ResourceStrings.GetString(3350))
        Me.临时字段.Add(ResourceStrings.GetString(5098), ResourceStrings.GetString(5108))
        Me.临时字段.Add(ResourceStrings.GetString(5114), ResourceStrings.GetString(5148))
        Me.Records.Add(Me.临时字段)

        Me.临时字段 = New Hashtable
        Me.临时字段.Add(ResourceStrings.GetString(3318), ResourceStrings.GetString(4468))
        Me.临时字段.Add(ResourceStrings.GetString(3310), ResourceStrings.GetString(5186))
        Me.临时字段.Add(ResourceStrings.GetString(3326), ResourceStrings.GetString(5194))
        Me.临时字段.Add(ResourceStrings.GetString(5098), ResourceStrings.GetString(5108))
        Me.临时字段.Add(ResourceStrings.GetString(5114), ResourceStrings.GetString(5148))
        ' After this last row, 临时字段 still refers to the seventh row, which Records also holds.
        Me.Records.Add(Me.临时字段)
    End Sub

End Class
End Namespace
