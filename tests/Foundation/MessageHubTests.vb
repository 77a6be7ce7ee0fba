Namespace Foundation
    Public Class MessageHubTests
        ''' <summary>What an entry form publishes after a save reaches the dashboard's callback.</summary>
        <Fact>
        Public Sub PublishedMessageReachesSubscriber()
            Dim received As New List(Of String)
            Dim callback As New be.LogWriter.ReportCallback(Sub(message, flag) received.Add(message & "|" & flag))
            bf.AppContext.mtl.msu(callback)
            bf.AppContext.mtl.msw("saved", True)
            Assert.Equal({"saved|True"}, received.ToArray())
        End Sub
    End Class
End Namespace
