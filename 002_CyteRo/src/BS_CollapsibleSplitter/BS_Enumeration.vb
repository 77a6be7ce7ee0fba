' Splitter drawing styles and the four states of a collapse or expand cycle.
Namespace BS_CollapsibleSplitter
Public Enum VisualStyles
	Mozilla
	XP
	Win9x
	DoubleDots
	Lines
End Enum
Public Enum SplitterState
	Collapsed
	Expanding
	Expanded
	Collapsing
End Enum

End Namespace
