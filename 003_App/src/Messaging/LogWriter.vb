Namespace Messaging
    ''' <summary>
    ''' The application's message hub (AppContext.MessageHub). Subscribe adds a callback; Publish
    ''' hands a message to every subscriber, in the order they subscribed, on the caller's thread.
    ''' Entry forms publish after a save and the dashboard reloads when it hears it.
    ''' </summary>
    Friend Class LogWriter
        Public Delegate Sub ReportCallback(ByVal message As String, ByVal flag As Boolean)

        Private ReadOnly subscribers As New List(Of ReportCallback)

        Public Sub Subscribe(ByVal callback As ReportCallback)
            subscribers.Add(callback)
        End Sub

        Public Sub Publish(ByVal message As String, ByVal flag As Boolean)
            For Each callback As ReportCallback In subscribers.ToArray()
                callback(message, flag)
            Next
        End Sub
    End Class
End Namespace
