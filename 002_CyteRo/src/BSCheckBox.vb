' A bare designer-style component: both constructors run InitializeComponent, which creates the
' private components container. The container overload also adds the instance to its owner, so
' disposing the owner disposes it too.
Imports System.ComponentModel

Class BSCheckBox
    Inherits System.ComponentModel.Component

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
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


    ''' <summary>
    ''' Disposes the owned container only on explicit disposal; the Finally block runs the base
    ''' Dispose even if that throws.
    ''' </summary>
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
