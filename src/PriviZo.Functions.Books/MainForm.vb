Imports PriviZo.Mobile.iPhone
Imports PriviZo.Windows.Forms

''' <summary>
''' The e-book module's main form as far as other modules use it: RssNews loads it from
''' Dlls\Books.dll to check that the phone's reader app is installed.
''' </summary>
Public Class MainForm
    Private ReadOnly m_iPhone As iPhoneInterface
    Private ReadOnly m_resource As ResourceInterface

    Public Sub New(ByVal iPhone As iPhoneInterface, ByVal resource As ResourceInterface)
        m_iPhone = iPhone
        m_resource = resource
    End Sub

    ''' <summary>
    ''' Whether the reader app is on the iPhone: its reading history is there. When it is not, the
    ''' user is told so.
    ''' </summary>
    Public Function CheckPandaAppExist(ByVal iPhone As iPhoneInterface, ByVal resource As ResourceInterface) As Boolean
        Dim history As String = iPhone.CommonPath.Books_HistoryDB
        Dim slash As Integer = history.LastIndexOf("/"c)
        Dim exists As Boolean
        Try
            exists = Array.IndexOf(iPhone.GetFiles(history.Substring(0, slash)), history.Substring(slash + 1)) >= 0
        Catch ex As IO.IOException
            exists = False
        End Try
        If Not exists Then
            MessageBox.Show(resource.Language.GetString("Books.Message.NoReader"), resource.Language.GetString("Common.Message.Info"), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        Return exists
    End Function
End Class
