' Collects descriptive details of one piece of software, such as its name, version, identifier,
' description, URL, application path, icon and software type. Each detail can be assigned through
' a write-only property that stores the value in a private field with no validation.
Imports System.Windows.Forms.ToolStripManager

Friend Class ndSoftInfo

    ''' <summary>
    ''' The string fields start as empty strings, so any detail that is never assigned stays empty
    ''' rather than Nothing.
    ''' </summary>
    Private m_name As String = ""
    Private m_version As String = ""
    Private m_identifier As String = ""
    Private m_description As String = ""
    Private m_url As String = ""
    Private m_appPath As String = ""
    Private m_appIcon As String = ""
    ''' <summary>
    ''' Until SoftType is assigned, this holds the enum's zero value.
    ''' </summary>
    Private m_softType As enmSoftType

    ''' <summary>
    ''' The setters store whatever they receive, so assigning Nothing replaces the empty default
    ''' with Nothing.
    ''' </summary>
    Public WriteOnly Property Name() As String
        Set(ByVal value As String)
            m_name = value
        End Set
    End Property
    Public WriteOnly Property Version() As String
        Set(ByVal value As String)
            m_version = value
        End Set
    End Property
    Public WriteOnly Property Identifier() As String
        Set(ByVal value As String)
            m_identifier = value
        End Set
    End Property
    Public WriteOnly Property Description() As String
        Set(ByVal value As String)
            m_description = value
        End Set
    End Property
    Public WriteOnly Property Url() As String
        Set(ByVal value As String)
            m_url = value
        End Set
    End Property
    Public WriteOnly Property AppIcon() As String
        Set(ByVal value As String)
            m_appIcon = value
        End Set
    End Property
    Public WriteOnly Property AppPath() As String
        Set(ByVal value As String)
            m_appPath = value
        End Set
    End Property
    Public WriteOnly Property SoftType() As enmSoftType
        Set(ByVal value As enmSoftType)
            m_softType = value
        End Set
    End Property

End Class
