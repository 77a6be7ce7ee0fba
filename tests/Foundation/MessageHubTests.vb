Namespace Foundation
    Public Class MessageHubTests
        ''' <summary>What an entry form publishes after a save reaches the dashboard's callback.</summary>
        <Fact>
        Public Sub PublishedMessageReachesSubscriber()
            Dim received As New List(Of String)
            Dim callback As New Messaging.LogWriter.ReportCallback(Sub(message, flag) received.Add(message & "|" & flag))
            Messaging.AppContext.MessageHub.Subscribe(callback)
            Messaging.AppContext.MessageHub.Publish("saved", True)
            Assert.Equal({"saved|True"}, received.ToArray())
        End Sub
    End Class
End Namespace
