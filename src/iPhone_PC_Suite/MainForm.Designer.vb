<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.pnlPageButtons = New System.Windows.Forms.FlowLayoutPanel()
        Me.pnlFunctions = New System.Windows.Forms.FlowLayoutPanel()
        Me.pnlPages = New System.Windows.Forms.Panel()
        Me.toolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'pnlPageButtons
        '
        Me.pnlPageButtons.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlPageButtons.Height = 36
        Me.pnlPageButtons.Name = "pnlPageButtons"
        '
        'pnlFunctions
        '
        Me.pnlFunctions.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFunctions.Height = 120
        Me.pnlFunctions.Name = "pnlFunctions"
        '
        'pnlPages
        '
        Me.pnlPages.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPages.Name = "pnlPages"
        '
        'MainForm
        '
        Me.ClientSize = New System.Drawing.Size(800, 560)
        Me.Controls.Add(Me.pnlPages)
        Me.Controls.Add(Me.pnlFunctions)
        Me.Controls.Add(Me.pnlPageButtons)
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents pnlPageButtons As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents pnlFunctions As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents pnlPages As System.Windows.Forms.Panel
    Friend WithEvents toolTip As System.Windows.Forms.ToolTip
End Class
