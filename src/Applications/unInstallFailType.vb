#Region "枚举定义"
''' <summary>
''' unInstallFailType: 卸载失败类型
''' </summary>
Friend Enum unInstallFailType
    ''' <summary>
    ''' SystemNeed is 0, so an unset unInstallFailType reads as SystemNeed.
    ''' </summary>
    SystemNeed = 0
    Depended = 1
    Fail = 2
    Other = 3
End Enum

#End Region
