#Region "枚举定义"
''' <summary>
''' FormStyle: 窗体样式
''' </summary>
Friend Enum FormStyle
    Detail = 0
    Mainly = 1
End Enum
''' <summary>
''' NewDownLoadView: 下载安装视图
''' </summary>
Friend Enum NewDownloadView
    ''' <summary>
    ''' Download is 10 and Install is 20, unlike FormStyle's 0 and 1, so integer casts must use
    ''' these values.
    ''' </summary>
    Download = 10
    Install = 20
End Enum
''' <summary>
''' Add repository result
''' </summary>
Public Enum AddRepositoryResult
    ''' <summary>
    ''' Success is 0 and every other member is a failure kind.
    ''' </summary>
    Success = 0
    HasExisted = 1
    InvalidUrl = 2
    UnknownError = 3
End Enum

#End Region
