Namespace Pairing
    ''' <summary>
    ''' A field name (Primary) and the value it is matched against (Secondary), as the forms hand
    ''' their search conditions to the data-access filter queries.
    ''' </summary>
    Friend Class StringPair
        Public Property Primary As String
        Public Property Secondary As String

        Public Sub New(ByVal primary As String, ByVal secondary As String)
            Me.Primary = primary
            Me.Secondary = secondary
        End Sub
    End Class
End Namespace
