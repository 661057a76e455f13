<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SubForm4
    Inherits SubFormBase

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

End Class
