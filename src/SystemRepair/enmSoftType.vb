''' <summary>
''' Friend enumeration of four software kinds, explicitly numbered zero through three.
''' </summary>
Friend Enum enmSoftType
    Pxl = 0
    Installer = 1
    ndInstaller = 2
    ipa = 3
End Enum
