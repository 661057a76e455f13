#Region "枚举定义"
''' <summary>
''' DownloadStates: 下载状态
''' </summary>
Public Enum DownloadStates
    ''' <summary>
    ''' The only negative member, below the 0 to 4 state range.
    ''' </summary>
    Unknow = -1
    Waitting = 0
    Downloading = 1
    Failed = 2
    Successful = 3
    Cancelled = 4
End Enum

#End Region
