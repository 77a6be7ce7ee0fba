Namespace Messaging
    ''' <summary>
    ''' Application-wide objects. MessageHub is the one message hub that the entry forms publish to
    ''' and the dashboard subscribes to.
    ''' </summary>
    Friend NotInheritable Class AppContext
        Public Shared ReadOnly MessageHub As New LogWriter
    End Class
End Namespace
