' Holds one order's fields and eleven per-section lookup tables, and renders them as text. The
' constructor runs start-up first. It then fills each property with an empty string or the current
' time and builds SectionTables(0) through SectionTables(10), each keyed by the same five resource
' strings. BuildSummary reads those tables to join the label pairs of qualifying sections.
' ToReport writes the order properties one per line. Every label, key and format comes from
' ResourceStrings, so the output text depends on that resource set.
Imports Localization

Namespace Orders
	Partial Friend Class OrderRecord
		Public HeaderTitle As Object
		Public HeaderSubtitle As Object
		Public HeaderFooter As Object
		''' <summary>
		''' Each element is a Hashtable keyed by the looked-up strings 3318, 3310, 3326, 5098 and
		''' 5114. BuildSummary reads keys 3318, 3310 and 5098 from every element, so any table
		''' stored here must be non-null and hold those keys, or the ToString calls there throw
		''' NullReferenceException.
		''' </summary>
		Public SectionTables As Hashtable()
		Property OrderId As Long
		Property ChuangJianRiQi As DateTime
		Property DingDanHao As String
		Property YingJianMa As String
		Property ActivationCode As String
		Property ZhiFuXiangMu As String
		Property PaymentAmount As String
		Property ActualAmount As String
		Property ZhiFuZhuangTai As String
		Property PaymentDate As DateTime
		Property Remark As String
		Private generatedAt As DateTime
		Private modifiedAt As DateTime

		Public Sub New()
			' These two calls run before any field is assigned, so every ResourceStrings lookup
			' below happens after them.
			Bootstrap2.AppStartup.Initialize()
			InitializeInstance(Me)
			HeaderTitle = ResourceStrings.GetString(42474)
			HeaderSubtitle = ResourceStrings.GetString(42702)
			HeaderFooter = ResourceStrings.GetString(42800)
			' Hashtable(10) gives an upper bound, not a length, so the array has 11 slots (indices
			' 0 to 10), one for each block below. BuildSummary loops to Length - 1 = 10.
			SectionTables = New Hashtable(10) {}
			OrderId = 0
			' Formatting Now with resource format 1838 and parsing it back with CDate drops any
			' part of the time that the format leaves out. If the formatted text cannot be parsed
			' under the current culture, CDate throws InvalidCastException. Each of the four
			' assignments reads Now separately, so they can differ if the clock ticks between
			' them.
			ChuangJianRiQi = CDate(Format(Now, ResourceStrings.GetString(1838)))
			DingDanHao = ""
			YingJianMa = ""
			ActivationCode = ""
			ZhiFuXiangMu = ""
			PaymentAmount = ""
			ActualAmount = ""
			ZhiFuZhuangTai = ""
			PaymentDate = CDate(Format(Now, ResourceStrings.GetString(1838)))
			Remark = ""
			generatedAt = CDate(Format(Now, ResourceStrings.GetString(1838)))
			modifiedAt = CDate(Format(Now, ResourceStrings.GetString(1838)))

			' Hashtable.Add throws ArgumentException on a repeated key, so the five key strings
			' must differ. Section 0 is laid out differently: its 3310 entry repeats its 3318
			' value, and its 5114 entry holds 5108, whereas sections 1 to 10 store 5148 there.
			SectionTables(0) = New Hashtable()
			SectionTables(0).Add(ResourceStrings.GetString(3318), ResourceStrings.GetString(5090))
			SectionTables(0).Add(ResourceStrings.GetString(3310), ResourceStrings.GetString(5090))
			SectionTables(0).Add(ResourceStrings.GetString(3326), ResourceStrings.GetString(3334))
			SectionTables(0).Add(ResourceStrings.GetString(5098), ResourceStrings.GetString(5108))
			SectionTables(0).Add(ResourceStrings.GetString(5114), ResourceStrings.GetString(5108))

			' Sections 1 to 10 share one layout: distinct values under 3318 and 3310, 5108 under
			' 5098, and 3350 or 6520 under 3326 (3350 only in sections 1 and 9).
			SectionTables(1) = New Hashtable()
			SectionTables(1).Add(ResourceStrings.GetString(3318), ResourceStrings.GetString(43190))
			SectionTables(1).Add(ResourceStrings.GetString(3310), ResourceStrings.GetString(43222))
			SectionTables(1).Add(ResourceStrings.GetString(3326), ResourceStrings.GetString(3350))
			SectionTables(1).Add(ResourceStrings.GetString(5098), ResourceStrings.GetString(5108))
			SectionTables(1).Add(ResourceStrings.GetString(5114), ResourceStrings.GetString(5148))

			SectionTables(2) = New Hashtable()
			SectionTables(2).Add(ResourceStrings.GetString(3318), ResourceStrings.GetString(43234))
			SectionTables(2).Add(ResourceStrings.GetString(3310), ResourceStrings.GetString(43258))
			SectionTables(2).Add(ResourceStrings.GetString(3326), ResourceStrings.GetString(6520))
			SectionTables(2).Add(ResourceStrings.GetString(5098), ResourceStrings.GetString(5108))
			SectionTables(2).Add(ResourceStrings.GetString(5114), ResourceStrings.GetString(5148))

			SectionTables(3) = New Hashtable()
			SectionTables(3).Add(ResourceStrings.GetString(3318), ResourceStrings.GetString(43268))
			SectionTables(3).Add(ResourceStrings.GetString(3310), ResourceStrings.GetString(43292))
			SectionTables(3).Add(ResourceStrings.GetString(3326), ResourceStrings.GetString(6520))
			SectionTables(3).Add(ResourceStrings.GetString(5098), ResourceStrings.GetString(5108))
			SectionTables(3).Add(ResourceStrings.GetString(5114), ResourceStrings.GetString(5148))

			SectionTables(4) = New Hashtable()
			SectionTables(4).Add(ResourceStrings.GetString(3318), ResourceStrings.GetString(43302))
			SectionTables(4).Add(ResourceStrings.GetString(3310), ResourceStrings.GetString(43320))
			SectionTables(4).Add(ResourceStrings.GetString(3326), ResourceStrings.GetString(6520))
			SectionTables(4).Add(ResourceStrings.GetString(5098), ResourceStrings.GetString(5108))
			SectionTables(4).Add(ResourceStrings.GetString(5114), ResourceStrings.GetString(5148))

			SectionTables(5) = New Hashtable()
			SectionTables(5).Add(ResourceStrings.GetString(3318), ResourceStrings.GetString(43330))
			SectionTables(5).Add(ResourceStrings.GetString(3310), ResourceStrings.GetString(43358))
			SectionTables(5).Add(ResourceStrings.GetString(3326), ResourceStrings.GetString(6520))
			SectionTables(5).Add(ResourceStrings.GetString(5098), ResourceStrings.GetString(5108))
			SectionTables(5).Add(ResourceStrings.GetString(5114), ResourceStrings.GetString(5148))

			SectionTables(6) = New Hashtable()
			SectionTables(6).Add(ResourceStrings.GetString(3318), ResourceStrings.GetString(43370))
			SectionTables(6).Add(ResourceStrings.GetString(3310), ResourceStrings.GetString(43392))
			SectionTables(6).Add(ResourceStrings.GetString(3326), ResourceStrings.GetString(6520))
			SectionTables(6).Add(ResourceStrings.GetString(5098), ResourceStrings.GetString(5108))
			SectionTables(6).Add(ResourceStrings.GetString(5114), ResourceStrings.GetString(5148))

			SectionTables(7) = New Hashtable()
			SectionTables(7).Add(ResourceStrings.GetString(3318), ResourceStrings.GetString(43404))
			SectionTables(7).Add(ResourceStrings.GetString(3310), ResourceStrings.GetString(43426))
			SectionTables(7).Add(ResourceStrings.GetString(3326), ResourceStrings.GetString(6520))
			SectionTables(7).Add(ResourceStrings.GetString(5098), ResourceStrings.GetString(5108))
			SectionTables(7).Add(ResourceStrings.GetString(5114), ResourceStrings.GetString(5148))

			SectionTables(8) = New Hashtable()
			SectionTables(8).Add(ResourceStrings.GetString(3318), ResourceStrings.GetString(43438))
			SectionTables(8).Add(ResourceStrings.GetString(3310), ResourceStrings.GetString(43470))
			SectionTables(8).Add(ResourceStrings.GetString(3326), ResourceStrings.GetString(6520))
			SectionTables(8).Add(ResourceStrings.GetString(5098), ResourceStrings.GetString(5108))
			SectionTables(8).Add(ResourceStrings.GetString(5114), ResourceStrings.GetString(5148))

			SectionTables(9) = New Hashtable()
			SectionTables(9).Add(ResourceStrings.GetString(3318), ResourceStrings.GetString(43482))
			SectionTables(9).Add(ResourceStrings.GetString(3310), ResourceStrings.GetString(43504))
			SectionTables(9).Add(ResourceStrings.GetString(3326), ResourceStrings.GetString(3350))
			SectionTables(9).Add(ResourceStrings.GetString(5098), ResourceStrings.GetString(5108))
			SectionTables(9).Add(ResourceStrings.GetString(5114), ResourceStrings.GetString(5148))

			SectionTables(10) = New Hashtable()
			SectionTables(10).Add(ResourceStrings.GetString(3318), ResourceStrings.GetString(4468))
			SectionTables(10).Add(ResourceStrings.GetString(3310), ResourceStrings.GetString(5186))
			SectionTables(10).Add(ResourceStrings.GetString(3326), ResourceStrings.GetString(6520))
			SectionTables(10).Add(ResourceStrings.GetString(5098), ResourceStrings.GetString(5108))
			SectionTables(10).Add(ResourceStrings.GetString(5114), ResourceStrings.GetString(5148))
		End Sub

		''' <summary>
		''' Joins the qualifying sections in index order. Each section adds its 3318 value, the 5246
		''' separator and its 3310 value, and 5240 goes between sections. For example, if only
		''' sections 2 and 5 qualify, the result is A2 &amp; sep &amp; B2 &amp; between &amp; A5
		''' &amp; sep &amp; B5. If none qualify, the result is an empty string.
		''' </summary>
		Public Function BuildSummary() As String
			Dim text As String = ""
			For index As Integer = 0 To SectionTables.Length - 1
				' A section qualifies when its 5098 entry, compared as text, equals resource 5108.
				' The constructor sets that entry in all eleven tables, so every section appears
				' until that entry is changed.
				If SectionTables(index)(ResourceStrings.GetString(5098)).ToString() = ResourceStrings.GetString(5108) Then
					' Testing the accumulated length, not the index, keeps the between-section
					' separator off the front even when the first sections are skipped.
					If text.Length > 0 Then
						text = text & ResourceStrings.GetString(5240) & SectionTables(index)(ResourceStrings.GetString(3318)).ToString() & ResourceStrings.GetString(5246) & SectionTables(index)(ResourceStrings.GetString(3310)).ToString()
					Else
						text = SectionTables(index)(ResourceStrings.GetString(3318)).ToString() & ResourceStrings.GetString(5246) & SectionTables(index)(ResourceStrings.GetString(3310)).ToString()
					End If
				End If
			Next
			Return text
		End Function

		''' <summary>
		''' Builds one label-plus-value line per property in a fixed order, and every line, the last
		''' included, ends in Environment.NewLine. The dates use DateTime.ToString under the current
		''' culture. A String property set to Nothing makes its ToString call throw
		''' NullReferenceException, so the string properties must not be Nothing when this runs.
		''' </summary>
		Public Function ToReport() As String
			Return ResourceStrings.GetString(5258) & OrderId.ToString() & Environment.NewLine &
				ResourceStrings.GetString(43516) & ChuangJianRiQi.ToString() & Environment.NewLine &
				ResourceStrings.GetString(43530) & DingDanHao.ToString() & Environment.NewLine &
				ResourceStrings.GetString(43542) & YingJianMa.ToString() & Environment.NewLine &
				ResourceStrings.GetString(43554) & ActivationCode.ToString() & Environment.NewLine &
				ResourceStrings.GetString(43566) & ZhiFuXiangMu.ToString() & Environment.NewLine &
				ResourceStrings.GetString(43580) & PaymentAmount.ToString() & Environment.NewLine &
				ResourceStrings.GetString(43594) & ActualAmount.ToString() & Environment.NewLine &
				ResourceStrings.GetString(43608) & ZhiFuZhuangTai.ToString() & Environment.NewLine &
				ResourceStrings.GetString(43622) & PaymentDate.ToString() & Environment.NewLine &
				ResourceStrings.GetString(1816) & Remark.ToString() & Environment.NewLine
		End Function

		''' <summary>
		''' The two private timestamps are reached only through these get/set pairs. Both start at
		''' the constructor's format-truncated current time.
		''' </summary>
		Public Function GetGeneratedAt() As DateTime
			Return generatedAt
		End Function

		Public Sub SetGeneratedAt(value As DateTime)
			generatedAt = value
		End Sub

		Public Function GetModifiedAt() As DateTime
			Return modifiedAt
		End Function

		''' <summary>
		''' Stores the value as given, with no check against generatedAt.
		''' </summary>
		Public Sub SetModifiedAt(value As DateTime)
			modifiedAt = value
		End Sub
	End Class
End Namespace
