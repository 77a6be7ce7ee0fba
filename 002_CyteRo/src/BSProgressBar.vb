''' <summary>
''' Progress bar of ProgressUi.ProgressDialog; callers set Minimum, Maximum and Value.
''' </summary>
Public Class BSProgressBar
    Inherits ProgressBar
End Class
