''' <summary>
''' Keeps assembly-wide Friend state: version strings, the selected update target and an
''' install-in-progress flag, readable and writable from any code in the assembly without
''' qualification.
''' </summary>
Module PublicModule
    Friend g_NewVersion As String
    Friend g_NewVersionV100 As String
    Friend g_NewVersionV200 As String
    Friend g_NewVersionV300 As String
    Friend g_NewVersionV400 As String
    Friend g_PandaSpaceNewVersion As String
    Friend g_OldVersion As String
    Friend g_PandaSpaceOldVersion As String
    Friend g_UpdateItem As UpdateItem
    Friend gblnTQServerInstallStillOnProcess As Boolean
    Friend g_PandaAssistName As String
End Module
Friend Enum SilenceItem As Integer
    SilenceForShell = 0
    SilenceForShellAndSapce = 1
End Enum

''' <summary>
''' UpdateBoth (3) equals UpdateDaemonOnly Or UpdatePandaSpaceOnly, since 1 Or 2 gives 3.
''' </summary>
Friend Enum UpdateItem
    UpdateNone = 0
    UpdateDaemonOnly = 1
    UpdatePandaSpaceOnly = 2
    UpdateBoth = 3
End Enum
