' STAND-IN for the obfuscator's runtime hooks, which the first commit calls but does not hold.
' AppStartup's members start the obfuscator's runtime (string table, checks) and the instance hooks
' are called with Me first thing in a constructor. Nothing uses a result or an effect of them, so
' each is the plainest member that lets its caller go on: it does nothing.
Namespace Bootstrap2
    Friend NotInheritable Class AppStartup
        Public Shared Sub qlq()
        End Sub

        Public Shared Sub Initialize()
        End Sub

        Public Shared Sub Run()
        End Sub
    End Class
End Namespace

' Per-instance hooks (kept calls in SqliteDatabase, the ProjectRepository/ProjectRecord copies,
' JsonHelper, OrderRecord, ExpenseDataAccess, Contact and DialogSpec): no-ops, see above.
Friend Module InstanceHooks
    Friend Sub kdx(ByVal instance As Object)
    End Sub

    Friend Sub pvl(ByVal instance As Object)
    End Sub

    Friend Sub eoa(ByVal instance As Object)
    End Sub

    Friend Sub kul(ByVal instance As Object)
    End Sub

    Friend Sub InitializeInstance(ByVal instance As Object)
    End Sub

    Friend Sub RegisterInstance(ByVal instance As Object)
    End Sub

    Friend Sub AddToList(ByVal instance As Object)
    End Sub
End Module
