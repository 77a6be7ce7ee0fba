' BSBoxItem pairs a display name with an integer value. BSCheckedComboBox is a designer-style
' component that only builds and disposes its private components container. The two types share no
' state.
Imports System.ComponentModel

Public Class BSBoxItem

    Private val As Integer
    Private m_name As String

    Public Property Value() As Integer
        Get
            Return Me.val
        End Get
        Set(ByVal value As Integer)
            Me.val = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return Me.m_name
        End Get
        Set(ByVal value As String)
            Me.m_name = value
        End Set
    End Property

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Stores both arguments directly. The parameterless constructor leaves the name Nothing and
    ''' the value 0.
    ''' </summary>
    Public Sub New(ByVal name As String, ByVal val As Integer)
        Me.m_name = name
        Me.val = val
    End Sub

    ''' <summary>
    ''' Formats both fields, e.g. name A and value 3 give: name: 'A', value: 3. A Nothing name
    ''' prints as empty quotes.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return String.Format("name: '{0}', value: {1}", Me.m_name, Me.val)
    End Function

End Class

Class BSCheckedComboBox
    Inherits System.ComponentModel.Component

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        ' Registering with a non-null container ties this component's disposal to that container.
        MyClass.New()

        'Windows.Forms 类撰写设计器支持所必需的
        If (container IsNot Nothing) Then
            container.Add(Me)
        End If


    End Sub
    <System.Diagnostics.DebuggerNonUserCode()> _
Public Sub New()
        MyBase.New()

        'Windows.Forms 类撰写设计器支持所必需的
        Me.InitializeComponent()


    End Sub


    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub
End Class
