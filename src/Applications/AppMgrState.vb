#Region "枚举定义"
''' <summary>
''' AppMgrState: 程序管理状态
''' </summary>
Public Enum AppMgrState
    ''' <summary>
    ''' NotAllow is 0, so an unset AppMgrState reads as NotAllow, not None.
    ''' </summary>
    NotAllow = 0
    None = 1
    IsInstall = 2
    IsUnstall = 3
End Enum

#End Region
