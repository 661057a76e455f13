' No file says what Startup does; it is kept as an empty call.
Friend Module PriviZo
    Sub Startup()
    End Sub
End Module
