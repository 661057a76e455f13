Imports iPhone_PC_Suite

Public Class MainFormTests
    <Fact>
    Public Sub ShowsItsPagesWithTheirLanguageTextsOneCurrentAtATime()
        Using main As New MainForm()
            main.Show()
            ' Expected texts come from the Language.txt in the test's base directory.
            Assert.Equal("Phone PC Suite", main.Text)
            Assert.Equal({"Page 2", "Page 4", "Page 5"}, main.Pages.Select(Function(p) p.Text).ToArray())
            ' After construction only the first page is both current and visible.
            Assert.Equal({True, False, False}, main.Pages.Select(Function(p) p.IsCurrent AndAlso p.Visible).ToArray())

            ' Switching to the last page must hide the other two.
            main.SetCurrentPage(main.Pages(2))
            Assert.Equal({False, False, True}, main.Pages.Select(Function(p) p.Visible).ToArray())
        End Using
    End Sub
End Class
