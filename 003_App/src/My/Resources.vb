' PLACEHOLDER. App/Reports/ReportQueries reads these resource strings (pieces of its SQL and a date
' format); the first commit has neither their text nor the resource file. Like missing art they are
' empty here, and what needs them fails.
Namespace My.Resources
    <HideModuleName>
    Friend Module Resources
        Friend Const 语句1 As String = ""
        Friend Const 语句10 As String = ""
        Friend Const 语句14 As String = ""
        Friend Const 语句15 As String = ""
        Friend Const 语句17 As String = ""
        Friend Const 语句33 As String = ""
        Friend Const 语句35 As String = ""
        Friend Const 格式0 As String = ""
    End Module
End Namespace
