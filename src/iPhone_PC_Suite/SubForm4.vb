Partial Public Class SubForm4
    ''' <summary>
    ''' Runs once per type, before the first instance.
    ''' </summary>
    Shared Sub New()
        PriviZo.Startup()
    End Sub

#Region "继承Form的原有属性方法,不可以删除"
    Public Sub New()
        InitializeComponent()
        ' Remove-then-add keeps IsCurrentChanged handled only once.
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
