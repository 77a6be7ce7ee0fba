' Enumerations shared by the BRARORIA controls: style preset names, combo box button state flags,
' a control interaction state and a line type. Members without explicit values are numbered from
' zero in declaration order, so BSStylePresets.None is 0 and each later preset is one more than
' the one before.
Namespace BRARORIA
Public Enum BSStylePresets
	None
	OnlyCoolBlueA
	OnlyCoolBlueB
	OnlyCoolBlueC
	OnlyCoolGreenA
	OnlyCoolGreenB
	OnlyCoolGreenC
	OnlyCoolGreenD
	OnlyNeutralBlackA
	OnlyNeutralSilveryA
	OnlyNeutralSilveryB
	OnlyNeutralSilveryC
	OnlyNeutralAshenA
	OnlyNeutralAshenB
	OnlyNeutralAshenC
	OnlyNeutralWhiteA
	OnlyWarmOrangeA
	OnlyWarmOrangeB
	OnlyWarmOrangeC
	OnlyWarmOrangeD
	OnlyWarmRedA
	OnlyWarmRedB
	OnlyWarmRedC
	OnlyWarmRedD
	OnlyWarmRedE
	GradientWarmOrangeA
	GradientWarmOrangeB
	GradientWarmOrangeC
	GradientWarmOrangeD
	GradientWarmOrangeE
	GradientWarmOrangeF
	GradientWarmRedA
	GradientWarmRedB
	GradientWarmRedC
	GradientWarmRedD
	GradientWarmRedE
	GradientWarmRedF
	GradientWarmRedG
	GradientWarmRedH
	GradientWarmGreenA
	GradientWarmGreenB
	GradientWarmGreenC
	GradientWarmGreenD
	GradientWarmGreenE
	GradientWarmGreenF
	GradientWarmGreenG
	GradientWarmGreenH
	GradientWarmGreenI
	GradientWarmGreenJ
	GradientWarmGreenK
	GradientWarmGreenL
	GradientWarmGreenM
	GradientWarmGreenN
	GradientWarmBuleA
	GradientWarmBuleB
	GradientWarmBuleC
	GradientWarmBuleD
	GradientWarmBuleE
	GradientWarmBuleF
	GradientWarmBuleG
	GradientWarmBuleH
	GradientWarmBuleI
	GradientWarmBuleJ
	GradientWarmBuleK
	GradientWarmBuleL
	GradientWarmBuleM
	GradientWarmBuleN
	GradientWarmPurpleA
	GradientWarmPurpleB
	GradientWarmPurpleC
	GradientWarmPurpleD
	GradientWarmPurpleE
	GradientWarmPurpleF
	GradientWarmPurpleG
	GradientWarmPurpleH
	GradientWarmPurpleI
	GradientWarmPurpleJ
	GradientWarmPurpleK
	GradientWarmPurpleL
	GradientWarmGreyA
	GradientWarmGreyB
	GradientWarmGreyC
	GradientWarmGreyD
	GradientWarmGreyE
	GradientWarmGreyF
	GradientWarmGreyG
	''' <summary>
	''' Inserting a preset above this member shifts its numeric value and those of all presets after
	''' the insertion point.
	''' </summary>
	ComboBoxListStyle
End Enum
''' <summary>
''' Each value is a single bit taken from the Win32 accessibility states reported in
''' ComboBoxInfo.stateButton, so a state can be tested with And.
''' </summary>
Friend Enum ComboBoxButtonState
	STATE_SYSTEM_NONE = &H0
	STATE_SYSTEM_INVISIBLE = &H8000
	STATE_SYSTEM_PRESSED = &H8
End Enum
Friend Enum EnumControlState
	None
	''' <summary>
	''' Brackets are needed because Default is a Visual Basic keyword.
	''' </summary>
	[Default]
	HeightLight
	Focused
End Enum
Public Enum BSLINETYPR
	Solid
	Dotted
End Enum

End Namespace
