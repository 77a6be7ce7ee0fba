Namespace bf
    ''' <summary>
    ''' Application-wide objects. mtl is the one message hub that the entry forms publish to and the
    ''' dashboard subscribes to.
    ''' </summary>
    Friend NotInheritable Class AppContext
        Public Shared ReadOnly mtl As New be.LogWriter
    End Class
End Namespace
