' Tooltip placement modes: automatic, at the mouse pointer, or custom screen or client positions.
Namespace BS_ToolTip
Public Enum ToolTipLocation
	Auto
	MousePointer
	CustomScreen
	CustomClient
End Enum

End Namespace
