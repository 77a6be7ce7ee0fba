Namespace EntryForms
    ''' <summary>
    ''' The expense entry form App.Billing.MainForm and its receivables twin
    ''' PaymentRecords.BsSettingsForm.
    ''' </summary>
    Public Class EntryFormsTests
        ''' <summary>
        ''' Each form makes an item record while it is created (App.Billing.MainForm a
        ''' ProjectExport.ProjectRecord in its constructor, BsSettingsForm a Projects.ProjectRecord
        ''' field), and that record stamps its dates through the hidden pattern qjg(1838). Here
        ''' creating the form stops there, so every job (item tree and search, save with its checks
        ''' and the licence limit, options, query grid, the grid's menu actions) stops before the form
        ''' is shown.
        ''' </summary>
        <Fact>
        Public Sub Opening_StopsAtTheItemRecord()
            Dim ex As InvalidCastException = Assert.Throws(Of InvalidCastException)(Function() New App.Billing.MainForm())
            Assert.Contains("ProjectExport.ProjectRecord..ctor", ex.StackTrace)
            ex = Assert.Throws(Of InvalidCastException)(Function() New PaymentRecords.BsSettingsForm())
            Assert.Contains("Projects.ProjectRecord..ctor", ex.StackTrace)
        End Sub
    End Class
End Namespace
