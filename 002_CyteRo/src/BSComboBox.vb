' Constructs the combo box by running its InitializeComponent setup.
Imports System.ComponentModel.Design.ObjectSelectorEditor
Imports System.Drawing.Drawing2D
Class BSComboBox

    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()


    End Sub


End Class
