''' <summary>
''' Main window that opens remote desktop sessions for the selected grid rows and opens the
''' activation window. Button4 and ToolStripMenuItem2 share one handler. It creates a labelrdp
''' window sized and placed like this form, or reuses the open one. It then adds one tab page per
''' selected row, each holding a docked RDP control. Each control is stored in
''' AppConstants.Globals.RdpWindows under its page's handle before it connects. A second handler
''' keeps at most one open Register window.
''' </summary>
Public Class Form1
    ''' <summary>
    ''' 远程桌面窗口
    ''' </summary>
    Private rdpForm As labelrdp
    ''' <summary>
    ''' 激活窗口
    ''' </summary>
    Private registerForm As Register

    ''' <summary>
    ''' 连接选中的行
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button4.Click, ToolStripMenuItem2.Click
        ' A closed, disposed window is replaced by a new one. A window that is only hidden is
        ' reused and flagged ShouldReconnect, and new tabs are added beside its old ones: two
        ' clicks on two selected rows give four tabs.
        If rdpForm Is Nothing OrElse rdpForm.IsDisposed Then
            rdpForm = New labelrdp()
            rdpForm.FormTop = Me.Top
            rdpForm.FormLeft = Me.Left
            rdpForm.FormWidth = Me.Width
            rdpForm.FormHeight = Me.Height
        Else
            rdpForm.ShouldReconnect = True
        End If
        ' 先显示，让 Load 设好标签的绘制方式，再取标签页的 Handle
        rdpForm.Show()
        For Each row As DataGridViewRow In Me.RemoteDataGridView.Rows
            Dim server As String = Convert.ToString(row.Cells(0).Value)
            ' A row with an empty first cell is skipped even when selected, so it makes no tab and
            ' no session.
            If Not row.Selected OrElse String.IsNullOrEmpty(server) Then
                Continue For
            End If
            Dim page As New TabPage(server)
            page.Name = server
            Dim rdp As New AxMSTSCLib.AxMsRdpClient7NotSafeForScripting()
            rdp.Dock = DockStyle.Fill
            page.Controls.Add(rdp)
            rdpForm.TabControl1.TabPages.Add(page)
            rdp.Server = server
            Dim port As Integer
            ' An empty or non-numeric port cell leaves the control's existing port untouched.
            If Integer.TryParse(Convert.ToString(row.Cells(1).Value), port) Then
                rdp.AdvancedSettings2.RDPPort = port
            End If
            rdp.UserName = Convert.ToString(row.Cells(2).Value)
            rdp.AdvancedSettings2.ClearTextPassword = Convert.ToString(row.Cells(3).Value)
            ' Setting the value through the indexer replaces any entry already stored under the
            ' same handle instead of throwing.
            AppConstants.Globals.RdpWindows(page.Handle) = rdp
            rdp.Connect()
        Next
    End Sub

    ''' <summary>
    ''' 激活产品
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem3.Click
        ' While the last Register is still open, it is only brought to the front, so repeated
        ' clicks never stack a second activation window.
        If registerForm IsNot Nothing AndAlso Not registerForm.IsClose Then
            registerForm.Activate()
            Exit Sub
        End If
        registerForm = New Register()
        registerForm.PForm = Me
        registerForm.Ptext = Me.Text
        registerForm.Show()
    End Sub
End Class
