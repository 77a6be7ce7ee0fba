Namespace Dashboard
    ''' <summary>
    ''' SalesDashboard.DashboardForm, the bookkeeping page's first tab.
    ''' </summary>
    Public Class DashboardTests
        ''' <summary>
        ''' The dashboard holds the current balance in a LedgerRecord field whose initializer stamps
        ''' its dates through the hidden pattern qjg(1838). Here creating the dashboard stops there,
        ''' so its cards and status texts, the reload when an entry form publishes a save on the
        ''' message hub, and its four buttons that open the entry forms all stop before it shows.
        ''' </summary>
        <Fact>
        Public Sub Opening_StopsAtTheBalanceRecord()
            Dim ex As InvalidCastException = Assert.Throws(Of InvalidCastException)(Function() New SalesDashboard.DashboardForm())
            Assert.Contains("App.Accounting.LedgerRecord..ctor", ex.StackTrace)
        End Sub
    End Class
End Namespace
