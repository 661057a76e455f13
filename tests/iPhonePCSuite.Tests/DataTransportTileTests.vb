Imports System.IO
Imports System.Reflection
Imports iPhone_PC_Suite
Imports PriviZo.Mobile.iPhone

Public Class DataTransportTileTests
    ''' <summary>
    ''' Polls up to 101 times, about ten seconds, pumping messages between polls; the final Assert
    ''' reports a timeout.
    ''' </summary>
    Private Shared Sub WaitFor(ByVal condition As Func(Of Boolean))
        For i As Integer = 0 To 100
            If condition() Then Return
            Application.DoEvents()
            Threading.Thread.Sleep(100)
        Next
        Assert.True(condition(), "timed out")
    End Sub

    ''' <summary>Closes the next message box that opens and hands back its text.</summary>
    Private Shared Function CloseMessageBox() As Func(Of String)
        Dim text As String = Nothing
        ' A Windows Forms timer ticks on the UI thread, so it still fires while a modal message
        ' box pumps messages.
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each form As Form In Application.OpenForms
                                       ' The box is found by its form type name and its text read
                                       ' from a non-public field; the timer is disposed first so
                                       ' only one box is closed.
                                       If form.GetType().Name = "MessageBoxForm" Then
                                           timer.Dispose()
                                           text = CStr(form.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(form))
                                           form.Close()
                                           Return
                                       End If
                                   Next
                               End Sub
        timer.Start()
        ' The returned function reads the text later; it gives Nothing until a box has been
        ' closed.
        Return Function() text
    End Function

    Private Shared Function Tile(ByVal parent As Control, ByVal text As String) As Button
        For Each child As Control In parent.Controls
            If TypeOf child Is Button AndAlso child.Text = text Then Return CType(child, Button)
            Dim found As Button = Tile(child, text)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub TileIsRefusedWithoutiPhoneThenOpensItsFormOnce()
        Dim devices As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TestDevices")
        ' An empty TestDevices folder, so no device is connected when the form starts.
        If Directory.Exists(devices) Then Directory.Delete(devices, True)
        Directory.CreateDirectory(devices)
        Using main As New MainForm()
            main.Show()
            Assert.Equal({"DataTransportEntry"}, main.Functions.Select(Function(f) f.GetType().Name).ToArray())
            Dim button As Button = Tile(main, "Move to iPhone")
            Assert.NotNull(button)

            Dim message As Func(Of String) = CloseMessageBox()
            ' The click is expected to show a modal box, so PerformClick returns only after the
            ' timer closes it and message() then holds its text.
            button.PerformClick()
            Assert.Equal("Please connect your iPhone first.", message())
            Assert.Empty(Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Name = "ConnectForm"))

            ' The test relies on a subfolder of TestDevices making a new iPhoneInterface report
            ' IsConnected.
            Directory.CreateDirectory(Path.Combine(devices, "iPhone_T1"))
            WaitFor(Function() New iPhoneInterface().IsConnected)
            ' Two clicks but Assert.Single: the tile must not open a second ConnectForm while one
            ' is open.
            button.PerformClick()
            button.PerformClick()
            Dim opened As Form() = Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Name = "ConnectForm").ToArray()
            Assert.Single(opened)
            Assert.Equal("PriviZo.Functions.DataTransport.AutoConnectForm", opened(0).GetType().FullName)
            opened(0).Close()
        End Using
    End Sub
End Class
