Imports System.IO
Imports System.Reflection
Imports PriviZo.Mobile.iPhone
Imports PriviZo.Windows.Forms

''' <summary>
''' The main window: its pages, one current at a time, and a tile for each function module found
''' under Dlls\.
''' </summary>
Public Class MainForm
    Private ReadOnly m_iPhone As iPhoneInterface
    Private ReadOnly m_resource As ResourceInterface
    ''' <summary>
    ''' SetCurrentPage pairs index i here with the i-th control in pnlPageButtons, so pages and
    ''' buttons must be added in the same order.
    ''' </summary>
    Private ReadOnly m_pages As New List(Of SubFormBase)
    Private ReadOnly m_functions As New List(Of ndFunInterface)

    Public Sub New()
        InitializeComponent()
        ' Order matters: the shared ndResource is set before any page is created.
        m_resource = New ResourceInterface(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Language.txt"))
        SubFormBase.ndResource = m_resource
        m_iPhone = New iPhoneInterface()
        Me.Text = m_resource.Language.GetString("MainForm.Text")

        For Each page As SubFormBase In New SubFormBase() {New SubForm2(), New SubForm4(), New SubForm5()}
            AddPage(page)
        Next
        ' The first page starts current, so at least one page must have been added before this
        ' line.
        SetCurrentPage(m_pages(0))

        ' m_iPhone and m_resource are set before this, since FindFunctions passes both to each
        ' module; a missing Dlls folder gives no tiles.
        For Each entry As ndFunInterface In FindFunctions(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Dlls"))
            AddTile(entry)
        Next
    End Sub

    Public ReadOnly Property Pages() As List(Of SubFormBase)
        Get
            Return m_pages
        End Get
    End Property

    Public ReadOnly Property Functions() As List(Of ndFunInterface)
        Get
            Return m_functions
        End Get
    End Property

    Private Sub AddPage(ByVal page As SubFormBase)
        m_pages.Add(page)
        pnlPages.Controls.Add(page)
        page.Visible = False
        Dim button As New RadioButton()
        button.Appearance = Appearance.Button
        button.AutoSize = True
        button.Text = page.Text
        AddHandler button.Click, Sub() SetCurrentPage(page)
        pnlPageButtons.Controls.Add(button)
    End Sub

    Public Sub SetCurrentPage(ByVal current As SubFormBase)
        ' Only the given page gets IsCurrent true and a checked button; a page not in the list
        ' leaves none current.
        For i As Integer = 0 To m_pages.Count - 1
            m_pages(i).IsCurrent = m_pages(i) Is current
            CType(pnlPageButtons.Controls(i), RadioButton).Checked = m_pages(i) Is current
        Next
    End Sub

    ''' <summary>
    ''' Every ndFunInterface class, internal ones too, of the assemblies in the folder, created
    ''' with the one iPhoneInterface and ResourceInterface.
    ''' </summary>
    Private Function FindFunctions(ByVal folder As String) As List(Of ndFunInterface)
        Dim found As New List(Of ndFunInterface)
        If Not Directory.Exists(folder) Then Return found
        For Each dll As String In Directory.GetFiles(folder, "*.dll")
            Dim types() As Type
            ' The Types of a ReflectionTypeLoadException keep the types that loaded and Nothing
            ' for the rest, hence the null check below; non-.NET files are skipped, and other load
            ' errors propagate out of the constructor.
            Try
                types = Assembly.LoadFrom(dll).GetTypes()
            Catch ex As ReflectionTypeLoadException
                types = ex.Types
            Catch ex As BadImageFormatException
                Continue For
            End Try
            For Each t As Type In types
                ' Interfaces and abstract classes report IsAbstract and are skipped; only concrete
                ' types assignable to ndFunInterface are created.
                If t IsNot Nothing AndAlso Not t.IsAbstract AndAlso GetType(ndFunInterface).IsAssignableFrom(t) Then
                    ' NonPublic lets internal types and non-public constructors be used; the type
                    ' needs a constructor taking (iPhoneInterface, ResourceInterface), otherwise
                    ' CreateInstance throws.
                    found.Add(CType(Activator.CreateInstance(t, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic, Nothing, New Object() {m_iPhone, m_resource}, Nothing), ndFunInterface))
                End If
            Next
        Next
        Return found
    End Function

    Private Sub AddTile(ByVal entry As ndFunInterface)
        m_functions.Add(entry)
        Dim tile As New Button()
        tile.Size = New Size(100, 100)
        tile.Image = entry.FunctionIcon
        tile.TextImageRelation = TextImageRelation.ImageAboveText
        ' FunctionText and FunctionInfo are language keys, looked up here for the tile caption and
        ' tooltip.
        tile.Text = m_resource.Language.GetString(entry.FunctionText)
        toolTip.SetToolTip(tile, m_resource.Language.GetString(entry.FunctionInfo))
        AddHandler tile.Click, Sub() entry.ShowForm()
        pnlFunctions.Controls.Add(tile)
    End Sub
End Class
