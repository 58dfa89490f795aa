' Checks how labelrdp ends sessions. Clicking a tab away from its close mark only selects it.
' Clicking the mark removes the tab, disconnects and hides its control, and drops its map entry.
' Closing the window disposes it, empties the map and disconnects every control.
Imports AxMSTSCLib

Public Class LabelrdpTests
    ''' <summary>
    ''' Builds the same page, control and map wiring that Form1 uses, after clearing the shared map
    ''' so counts start from zero.
    ''' </summary>
    Private Shared Function OpenSessions(ParamArray servers() As String) As labelrdp
        AppConstants.Globals.RdpWindows.Clear()
        Dim window As New labelrdp() With {.FormWidth = 600, .FormHeight = 400}
        window.Show()
        For Each server As String In servers
            Dim page As New TabPage(server) With {.Name = server}
            Dim rdp As New AxMsRdpClient7NotSafeForScripting() With {.Server = server}
            page.Controls.Add(rdp)
            window.TabControl1.TabPages.Add(page)
            AppConstants.Globals.RdpWindows(page.Handle) = rdp
            rdp.Connect()
        Next
        Return window
    End Function

    <Fact>
    Public Sub ClickOnTheCloseMarkEndsOnlyTheSelectedSession()
        Using window As labelrdp = OpenSessions("host-a", "host-b")
            Dim tabs As TabControl = window.TabControl1
            Dim first As AxMsRdpClient7NotSafeForScripting = tabs.TabPages(0).Controls(0)
            Dim rect As Drawing.Rectangle = tabs.GetTabRect(0)

            ' A point 3 pixels inside the tab's corner lies outside the close mark. It only
            ' selects the tab, and the window title follows the selected tab's text.
            ClickAt(tabs, rect.X + 3, rect.Y + 3)
            Assert.Equal(2, tabs.TabPages.Count)
            Assert.True(first.Connected)
            Assert.Equal(2, AppConstants.Globals.RdpWindows.Count)
            Assert.Equal("host-a", window.Text)

            ' The mark is the 10 by 10 box 3 pixels in from the tab's right edge.
            ClickAt(tabs, rect.Right - 8, rect.Y + 7)
            ' Only the clicked tab goes; the other page and its session remain.
            Assert.Equal(1, tabs.TabPages.Count)
            Assert.Equal("host-b", tabs.TabPages(0).Text)
            ' The first session is disconnected and hidden, not just detached from the tab
            ' control.
            Assert.False(first.Connected)
            Assert.False(first.Visible)
            Assert.Equal(1, AppConstants.Globals.RdpWindows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ClosingTheWindowEndsEverySession()
        Dim window As labelrdp = OpenSessions("host-a", "host-b")
        Dim sessions = AppConstants.Globals.RdpWindows.Values.Cast(Of AxMsRdpClient7NotSafeForScripting)().ToList()
        ' Close is called without Using so the test can prove that Close itself disposes the
        ' window and ends each session.
        window.Close()
        Assert.True(window.IsDisposed)
        Assert.Empty(AppConstants.Globals.RdpWindows)
        Assert.All(sessions, Sub(rdp) Assert.False(rdp.Connected))
    End Sub
End Class
