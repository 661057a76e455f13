#Region "枚举定义"
''' <summary>
''' enSoftState: 软件状态
''' </summary>
Public Enum enSoftState
    ''' <summary>
    ''' Valued 1000, apart from the 0 to 13 range used elsewhere.
    ''' </summary>
    None = 1000
    WaitforSafeValidate = 0
    SafeValidate = 1
    ValidateFail = 2
    ValidateSuccess = 3
    ''' <summary>
    ''' Value 12 is out of declaration order.
    ''' </summary>
    DangerSoft = 12
    WaitforIntall = 4
    Installing = 5
    InstallFail = 6
    InstallSuccess = 7
    WaitforUninstall = 8
    Uninstalling = 9
    UninstallFailed = 10
    UninstallSuccess = 11
    ConvertPxlToIpa = 13
End Enum

#End Region
