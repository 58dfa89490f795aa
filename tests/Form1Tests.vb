' Drives Form1 through its button and menu clicks, checking the tabs, sessions and windows it
' creates. The shared RdpWindows map is cleared first because it is module-level state left over
' from other tests.
Imports AxMSTSCLib

Public Class Form1Tests
    Private Shared Function SessionWindows() As List(Of labelrdp)
        Return Application.OpenForms.OfType(Of labelrdp)().ToList()
    End Function

    <Fact>
    Public Sub ConnectOpensOneTabPerServerAndReusesTheSessionsWindow()
        AppConstants.Globals.RdpWindows.Clear()
        Using main As New Form1()
            main.Show()
            main.RemoteDataGridView.Rows.Add("host-a", "3390", "alice", "secret")
            ' This row has an empty server, so it must produce no tab even though SelectAll
            ' selects it.
            main.RemoteDataGridView.Rows.Add("", "3391", "bob", "")
            main.RemoteDataGridView.Rows.Add("host-b", "", "carol", "")
            main.RemoteDataGridView.SelectAll()
            main.Button4.PerformClick()

            Dim window As labelrdp = SessionWindows().Single()
            Assert.Equal({"host-a", "host-b"}, window.TabControl1.TabPages.Cast(Of TabPage)().Select(Function(p) p.Text))
            Dim sessions = AppConstants.Globals.RdpWindows.Values.Cast(Of AxMsRdpClient7NotSafeForScripting)().ToList()
            Assert.Equal({"host-a", "host-b"}, sessions.Select(Function(rdp) rdp.Server))
            ' host-b's port cell is empty, so its control keeps the default port of 3389.
            Assert.Equal({3390, 3389}, sessions.Select(Function(rdp) rdp.AdvancedSettings2.RDPPort))
            Assert.Equal("secret", sessions(0).AdvancedSettings2.ClearTextPassword)
            Assert.All(sessions, Sub(rdp) Assert.True(rdp.Connected))

            ' Hiding does not dispose the window, so the next click reuses it. It sets
            ' ShouldReconnect and adds both selected rows again, giving four tabs.
            window.Hide()
            main.ToolStripMenuItem2.PerformClick()
            Assert.Same(window, SessionWindows().Single())
            Assert.True(window.Visible)
            Assert.True(window.ShouldReconnect)
            Assert.Equal(4, window.TabControl1.TabPages.Count)
            window.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ActivateProductOpensOneRegisterForTheMainWindow()
        Using main As New Form1()
            main.Show()
            main.ToolStripMenuItem3.PerformClick()
            ' The second click finds the first Register still open and only activates it, which is
            ' why Single succeeds.
            main.ToolStripMenuItem3.PerformClick()
            Dim register As Register = Application.OpenForms.OfType(Of Register)().Single()
            Assert.Same(main, register.PForm)
            Assert.Equal(main.Text, register.Ptext)
            ' The Register window shows the same machine code that StartupHelper computes.
            Assert.Equal(StartupHelper.GetRegistryKeyName(), register.MachineNum.Text)
            register.Close()
        End Using
    End Sub
End Class
