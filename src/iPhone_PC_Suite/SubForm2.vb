' Sets up a page form that is visible only while it is the current page, and loads its language
' text only at runtime.
Imports iPhone_PC_Suite.ndTools
Imports NdTools.NdSystem.NdSystemConst
Partial Public Class SubForm2
    Shared Sub New()
        PriviZo.Startup()
    End Sub

#Region "继承Form的原有属性方法,不可以删除"
    Public Sub New()
        InitializeComponent()
        ' Removing first keeps the handler attached just once, since RemoveHandler on a handler
        ' that is not attached does nothing.
        RemoveHandler MyBase.IsCurrentChanged, AddressOf IsCurrentChanged
        AddHandler MyBase.IsCurrentChanged, AddressOf IsCurrentChanged

        ''结尾必须代码xxxx_Loading 不能删除也不能改动
        If MyBase.DesignMode = False Then
            Me.InitFrmLanguage()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Only the current page is shown.
    ''' </summary>
    Private Shadows Sub IsCurrentChanged(ByVal sender As Object, ByVal e As EventArgs)
        Me.Visible = Me.IsCurrent
    End Sub
End Class
