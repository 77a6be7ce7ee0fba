' PLACEHOLDER. The obfuscator moved the program's literals (SQL, parameter names, column keys,
' captions, messages, date formats, the licence key) into an encrypted string table read through
' these members; that table is not in the first commit. Nothing is decoded here and no text is
' written in its place: each member returns only a marker naming the id, "#" & id (e.g. "#4398").
' What needs the real text (SQL, the connection string, date formats, ...) runs as far as its code
' goes and fails there.
Namespace Localization
    Friend NotInheritable Class ResourceStrings
        Public Shared Function qjg(ByVal id As Integer) As String
            Return "#" & id
        End Function

        Public Shared Function GetString(ByVal id As Integer) As String
            Return qjg(id)
        End Function

        Public Shared Function GetText(ByVal id As Integer) As String
            Return qjg(id)
        End Function

        Public Shared Function GetJ(ByVal id As Integer) As String
            Return qjg(id)
        End Function
    End Class
End Namespace
