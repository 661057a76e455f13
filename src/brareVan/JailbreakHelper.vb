''' <summary>
''' Declares a class that has no members, so it holds no state and does nothing yet.
''' </summary>
Public Class JailbreakHelper
End Class
