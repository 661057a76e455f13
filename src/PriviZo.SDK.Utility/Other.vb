''' <summary>
''' 软体类型
''' </summary>
''' <remarks></remarks>
Public Enum SoftType
    ''' <summary>
    ''' -1 falls outside the fixed 0 to 5 package kinds.
    ''' </summary>
    unKnow = -1
    Pxl = 0		'Pxl 软件
    Installer = 1		'Installer 软件
    ndInstaller = 2		'自加密软件
    ipa = 3		'iOS
    deb = 4
    sevenzip = 5
End Enum

''' <summary>
''' Values run 0 to 3 in declaration order.
''' </summary>
Friend Enum unInstallFailType
    SystemNeed
    Depended
    Fail
    Other
End Enum
