#Region "枚举定义"
''' <summary>
''' RefreshingState: 刷新状态
''' </summary>
Public Enum RefreshingState
    ''' <summary>
    ''' Waiting is 0, so an unset RefreshingState reads as Waiting.
    ''' </summary>
    Waiting = 0
    Working = 1
    [Error] = 2
    Completed = 3
End Enum

#End Region
