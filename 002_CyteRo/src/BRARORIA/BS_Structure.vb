' Managed mirrors of Win32 structures that are passed to or filled by native calls. Field order
' and widths follow the native layouts, so reordering or retyping a field breaks marshaling.
Namespace BRARORIA
Friend Structure ComboBoxInfo
	''' <summary>
	''' This must hold the structure's byte size before the structure is passed to GetComboBoxInfo.
	''' </summary>
	Public cbSize As Integer
	Public rcItem As RECT
	Public rcButton As RECT
	Public stateButton As ComboBoxButtonState
	Public hwndCombo As IntPtr
	Public hwndEdit As IntPtr
	Public hwndList As IntPtr
End Structure
Friend Structure HDITEM
	Friend mask As Int32
	Friend cxy As Int32
	Friend pszText As IntPtr
	Friend hbm As IntPtr
	Friend cchTextMax As Int32
	Friend fmt As Int32
	Friend lParam As IntPtr
	Friend iImage As Int32
	Friend iOrder As Int32
	Friend type As UInteger
	Friend pvFilter As IntPtr
End Structure
Friend Structure LVHITTESTINFO
	Public pt As POINTAPI
	Public flags As Integer
	Public iItem As Integer
	Public iSubItem As Integer
End Structure
Friend Structure NCCALCSIZE_PARAMS
	Public rectProposed As RECT
	Public rectBeforeMove As RECT
	Public rectClientBeforeMove As RECT
	''' <summary>
	''' Points to a WINDOWPOS with the window's new position.
	''' </summary>
	Public lpPos As IntPtr
End Structure
Friend Structure WINDOWPOS
	Public hwnd As IntPtr
	Public hWndInsertAfter As IntPtr
	Public x As Integer
	Public y As Integer
	Public cx As Integer
	Public cy As Integer
	Public flags As UInteger
End Structure

End Namespace
