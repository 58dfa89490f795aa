Namespace AppConstants
    Public Module Globals
        ''' <summary>
        ''' 打开的远程桌面控件，以标签页的 Handle 为键
        ''' </summary>
        Public RdpWindows As New Dictionary(Of IntPtr, Object)

        ''' <summary>
        ''' 打开的会话
        ''' </summary>
        Public OpenSessions As New List(Of String)

        ''' <summary>
        ''' 把该 Handle 的控件带到前面
        ''' </summary>
        Public Sub ActivateWindow(ByVal handle As IntPtr)
            Dim ctl As Control = Control.FromHandle(handle)
            If ctl IsNot Nothing Then
                ctl.BringToFront()
                ctl.Focus()
            End If
        End Sub
    End Module
End Namespace
