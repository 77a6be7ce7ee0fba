' Declares private style-setting fields for one part of a partial class; nothing in this part
' reads or writes them.
Imports System.Windows.Forms.Design
Imports System.ComponentModel.Design

Namespace BRARORIA
    Partial Public Class BSStylePresetValue

        Private mBGradientAngle As Single


        Private mOutLineType As BSLINETYPR
        Private mOutLineWidth As Single
        Private mDottedOff As Single
        Private mRunDotted As Boolean
        Private mCornerRadius As Single
        Private mMargin As Integer
        Private mRotateColor As Boolean
    End Class
End Namespace
