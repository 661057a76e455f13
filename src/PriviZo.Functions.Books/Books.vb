Public Enum BookKind
    EBook = 0
    Magazine = 1
End Enum

Public Enum DownloadStates
    ''' <summary>
    ''' An uninitialized DownloadStates variable is zero, so it reads as Waitting.
    ''' </summary>
    Unknow = -1
    Waitting = 0
    Downloading = 1
    Failed = 2
    Successful = 3
    Cancelled = 4
End Enum

Public Enum EbookCategory
    ''' <summary>
    ''' Numbered opposite to BookKind, so map between them by name.
    ''' </summary>
    Magazine = 0
    Ebook = 1
End Enum
