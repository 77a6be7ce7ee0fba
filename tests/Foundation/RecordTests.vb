Imports Localization.ResourceStrings

Namespace Foundation
    Public Class RecordTests
        ''' <summary>
        ''' StatusReport joins name and column of each table flagged for listing, in order, with the
        ''' separator only between entries. (The other records stamp their dates through a hidden
        ''' format, so they cannot be built here.)
        ''' </summary>
        <Fact>
        Public Sub StatusReportListsFlaggedTablesInOrder()
            Dim report As New [Shared].StatusReport()
            Dim tables = CType(report.Tables, Hashtable())
            Dim entry = Function(t As Hashtable) t(qjg(3318)).ToString() & qjg(5246) & t(qjg(3310)).ToString()
            Assert.Equal(entry(tables(0)) & qjg(5240) & entry(tables(1)) & qjg(5240) & entry(tables(2)), report.BuildQueryString())

            tables(1)(qjg(5098)) = qjg(5148)
            Assert.Equal(entry(tables(0)) & qjg(5240) & entry(tables(2)), report.BuildQueryString())
        End Sub
    End Class
End Namespace
