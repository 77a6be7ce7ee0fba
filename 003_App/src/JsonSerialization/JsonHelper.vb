' Wraps Newtonsoft.Json to turn objects into JSON text and to read JSON text back into typed
' objects, lists or anonymous-type shapes. Both the constructor and Serialize run the shared
' startup hook through Initialize before doing their work. The deserializers convert their
' argument with CStr and use TryCast, so they return Nothing rather than throwing when the parsed
' result is not the requested type.
Option Infer On
Imports System.IO

Namespace JsonSerialization
Partial Friend Class JsonHelper

    Public Sub New()
        Initialize()
        kul(Me)
    End Sub

    ''' <summary>
    ''' Passes the caller's object itself, since CopyValue returns the same reference, to
    ''' JsonConvert.SerializeObject.
    ''' </summary>
    Shared Function Serialize(ByVal d As Object) As String
        Initialize()

        Dim output As String
        Dim b1 = IsSupported()
        Dim b2 = IsUnsupported()

        output = CStr(ToJson(CopyValue(d)))

        Return output

    End Function

    Shared Function Deserialize(Of T0 As Class)(ByVal d As Object) As T0
        Dim output As T0
        Dim jsonSerializer As New Newtonsoft.Json.JsonSerializer()
        Dim stringReader As New StringReader(CStr(d))

        Dim r = jsonSerializer.Deserialize(New Newtonsoft.Json.JsonTextReader(stringReader), GetType(T0))

        output = TryCast(r, T0)

        Return output

    End Function

    ''' <summary>
    ''' Parses the text as a JSON array into List(Of T0).
    ''' </summary>
    Shared Function DeserializeList(Of T0 As Class)(ByVal d As Object) As List(Of T0)
        Dim output As List(Of T0)
        Dim jsonSerializer As New Newtonsoft.Json.JsonSerializer()
        Dim stringReader As New StringReader(CStr(d))

        Dim r = jsonSerializer.Deserialize(New Newtonsoft.Json.JsonTextReader(stringReader), GetType(List(Of T0)))

        output = TryCast(r, List(Of T0))

        Return output

    End Function


    ''' <summary>
    ''' The example value e only supplies the anonymous type's shape; JSON fields are matched to its
    ''' property names.
    ''' </summary>
    Shared Function DeserializeAnonymous(Of T0)(ByVal d As Object, ByVal e As T0) As T0
        Dim output As T0

        output = Newtonsoft.Json.JsonConvert.DeserializeAnonymousType(CStr(d), e)

        Return output
    End Function

    Friend Shared Sub Initialize()
        Bootstrap2.AppStartup.qlq()
    End Sub

    Friend Shared Function IsSupported() As Boolean
        Return True
    End Function

    Friend Shared Function IsUnsupported() As Boolean
        Return False
    End Function

    Friend Shared Function CopyValue(ByVal d As Object) As Object
        Return d
    End Function

    Friend Shared Function ToJson(ByVal d As Object) As Object
        Return Newtonsoft.Json.JsonConvert.SerializeObject(d)
    End Function
End Class
End Namespace
