Namespace Ledgers
    ''' <summary>
    ''' The two ledger entry forms: Ledger3.LedgerForm (the balance goes down) and
    ''' LedgerApp.Forms.CategoryForm (the balance goes up).
    ''' </summary>
    Public Class LedgerFormsTests
        ''' <summary>
        ''' Each form holds a LedgerRecord field whose initializer parses a date written with the hidden
        ''' pattern qjg(1838). Here creating the form stops there, so every job (item tree and search,
        ''' save with its licence limit and checks, options) stops before the form is shown.
        ''' </summary>
        <Fact>
        Public Sub Opening_StopsAtTheBalanceRecord()
            For Each open As Func(Of Object) In New Func(Of Object)() {Function() New Ledger3.LedgerForm(), Function() New LedgerApp.Forms.CategoryForm()}
                Dim ex As InvalidCastException = Assert.Throws(Of InvalidCastException)(open)
                Assert.Contains("App.Accounting.LedgerRecord..ctor", ex.StackTrace)
            Next
        End Sub
    End Class
End Namespace
