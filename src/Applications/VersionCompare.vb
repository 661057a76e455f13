#Region "枚举定义"
''' <summary>
''' VersionCompare: 版本比较
''' </summary>
Friend Enum VersionCompare
    ''' <summary>
    ''' Other is -1, so an unset VersionCompare reads as GreaterEqual.
    ''' </summary>
    Other = -1
    GreaterEqual = 0
    Greater = 1
    LowerEqual = 2
    Lower = 3
End Enum

#End Region
