#Region "枚举定义"
''' <summary>
''' StatusCode: 返回状态
''' </summary>
Public Enum StatusCode
    ''' <summary>
    ''' Failures are negative, NoData is 0, and only Success is positive.
    ''' </summary>
    CookieErr = -2
    XmlErr = -1
    NoData = 0
    Success = 1
End Enum

#End Region
