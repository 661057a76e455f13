<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SubForm5
    Inherits SubFormBase

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Me.Name = "SubForm5"
    End Sub

End Class
