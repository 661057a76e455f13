''' <summary>
''' Declares download state codes in three groups: -1 to 4 for task progress, 100 to 107 for start
''' results and errors, and 200 to 201 for task conflicts. It also declares the three choices for
''' closing the app.
''' </summary>
Friend Enum DownloadStates As Integer
    Unknow = -1
    Waitting = 0
    Downloading = 1
    Failed = 2
    Successful = 3
    Cancelled = 4
    StartSuccess = 100
    ArgsIllegalityException = 101
    NetworkUnavailableException = 102
    NotSettingException = 103
    UpdateURLException = 104
    FileListException = 105
    FileDiscrepancyException = 106
    DependFileInfoException = 107
    HasOneTask = 200
    TaskHasExist = 201
End Enum

Public Enum EnumCloseQuestionType As Integer
    Cancel = 0
    Minimize = 1
    ExitApp = 2
End Enum
