Imports PriviZo.Windows.Forms

''' <summary>
''' A page of the main window. One page is current at a time; the main window sets IsCurrent.
''' </summary>
Public Class SubFormBase
    Inherits Form

    ''' <summary>
    ''' The language of the program, set by the main window before it creates its pages.
    ''' </summary>
    Friend Shared ndResource As ResourceInterface

    Public Event IsCurrentChanged As EventHandler

    Private m_isCurrent As Boolean

    Public Sub New()
        Me.TopLevel = False
        Me.FormBorderStyle = FormBorderStyle.None
        Me.Dock = DockStyle.Fill
    End Sub

    Public Property IsCurrent() As Boolean
        Get
            Return m_isCurrent
        End Get
        Set(ByVal value As Boolean)
            If value <> m_isCurrent Then
                m_isCurrent = value
                RaiseEvent IsCurrentChanged(Me, EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The page's title is the language text of "&lt;Name&gt;.Text".
    ''' </summary>
    Public Sub InitFrmLanguage()
        Me.Text = ndResource.Language.GetString(Me.Name & ".Text")
    End Sub
End Class
