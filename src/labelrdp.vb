' Hosts remote desktop sessions as pages of an owner-drawn tab control, and draws a close cross on
' each tab. Each session is tracked in AppConstants.Globals.RdpWindows, keyed by its tab page's
' handle. A left click on the cross hides and disconnects the selected session, drops its entries
' from RdpWindows and OpenSessions, and removes the page. Closing the form is put off while any
' session reports a property value of 2: the form hides, the close is cancelled, and a background
' thread enables the TClose timer once a second so its tick retries Close. When no session reports
' 2, the closing handler disconnects every session and clears the tabs and the dictionary.
Imports System.Threading
Public Class labelrdp
    ''' <summary>
    ''' Set on the first put-off close so that only one RunDelayedCloseLoop thread is started;
    ''' nothing in this class clears it.
    ''' </summary>
    Private isClosing As Boolean
    ''' <summary>
    ''' When True, RunDelayedCloseLoop stops at its next check and FormClosing leaves the form
    ''' visible; this class itself only ever sets it to False.
    ''' </summary>
    Public ShouldReconnect As Boolean
    ''' <summary>
    ''' Position and size applied in labelrdp_Load, so they must be set before the form is shown.
    ''' </summary>
    Public FormWidth, FormHeight, FormTop, FormLeft As Integer
    ''' <summary>
    ''' 加载
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub labelrdp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Top = FormTop
        Me.Left = FormLeft
        Me.Width = FormWidth
        Me.Height = FormHeight
        ' Owner drawing is what makes TabControl1_DrawItem run; without it the close crosses are
        ' not painted.
        Me.TabControl1.DrawMode = TabDrawMode.OwnerDrawFixed
    End Sub
    ''' <summary>
    ''' 标签页重绘
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TabControl1_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles TabControl1.DrawItem
        Dim newFont As Font = Nothing
        Dim textBrush As Brush = Nothing
        Dim bgBrush As Brush = Nothing
        Dim isSelected As Boolean
        Dim size As Integer = 10
        Dim rect1 As Rectangle = Nothing
        Dim rect1Start As Drawing.Point
        Dim rect1End As Drawing.Point
        Dim rect2Start As Drawing.Point
        Dim rect2End As Drawing.Point
        Try
            ' Guards against a draw request for an index that the page collection does not hold.
            If Me.TabControl1.TabPages.Count > e.Index Then

                rect1 = Me.TabControl1.GetTabRect(e.Index)

                ' Fixes the text row at Y 4 whatever the tab rectangle's own Y is; the close box
                ' below inherits this and spans Y 6 to 16.
                rect1.Y = 4

                isSelected = e.Index = TabControl1.SelectedIndex

                If isSelected Then

                    bgBrush = New SolidBrush(Color.White)

                    newFont = New Font(e.Font, FontStyle.Bold)

                    textBrush = Brushes.Black

                Else

                    newFont = e.Font

                    ' Both gradient stops are SystemColors.Control, so unselected tabs get a flat
                    ' control-coloured background.
                    bgBrush = New System.Drawing.Drawing2D.LinearGradientBrush(e.Bounds, SystemColors.Control, SystemColors.Control, System.Drawing.Drawing2D.LinearGradientMode.BackwardDiagonal)

                    textBrush = New SolidBrush(Color.Black)

                End If

                e.Graphics.FillRectangle(bgBrush, e.Bounds)

                e.Graphics.DrawString(Me.TabControl1.TabPages(e.Index).Text, newFont, textBrush, rect1.X + 2, rect1.Y + 2)

                ' The close mark is a 10 by 10 box inset 3 pixels from the tab's right edge. For a
                ' tab at X 100 and width 80, the box spans 167 to 177 and the cross lines run from
                ' 170 to 174.
                rect1.Offset(rect1.Width - (size + 3), 2)

                rect1.Width = size

                rect1.Height = size

                Dim pen1 As New Pen(Color.Blue)

                ' Each diagonal is inset 3 pixels inside the 10 pixel box, which gives a 4 by 4
                ' cross.
                rect1Start = New Drawing.Point(rect1.X + 3, rect1.Y + 3)

                rect1End = New Drawing.Point(rect1.X + rect1.Width - 3, rect1.Y + rect1.Height - 3)

                e.Graphics.DrawLine(pen1, rect1Start, rect1End)

                rect2Start = New Drawing.Point(rect1.X + 3, rect1.Y + rect1.Height - 3)

                rect2End = New Drawing.Point(rect1.X + rect1.Width - 3, rect1.Y + 3)

                e.Graphics.DrawLine(pen1, rect2Start, rect2End)

                pen1.Dispose()

            End If

        Catch ex As Exception

        Finally
            ' Only objects created in this method are disposed; e.Font and the shared
            ' Brushes.Black are left alone.
            If bgBrush IsNot Nothing Then bgBrush.Dispose()
            If newFont IsNot Nothing AndAlso newFont IsNot e.Font Then newFont.Dispose()
            If textBrush IsNot Nothing AndAlso textBrush IsNot Brushes.Black Then textBrush.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' 标签点击事件
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TabControl1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TabControl1.MouseClick
        Dim rect As Rectangle
        Dim size As Integer
        Dim onCloseMark As Boolean
        Try
            size = 10
            If e.Button = MouseButtons.Left Then
                ' The hit box is built from the selected tab's rectangle with the same offsets
                ' used for the cross, so only the selected tab's cross responds.
                rect = Me.TabControl1.GetTabRect(Me.TabControl1.SelectedIndex)

                rect.Offset(rect.Width - (size + 3), 2)
                rect.Width = size
                rect.Height = size
                ' Strict comparisons leave out the box edges: with the box at X 167 to 177, a
                ' click at X 167 or 177 misses, while 168 through 176 hit.
                onCloseMark = e.X > rect.X And e.X < rect.Right And e.Y > rect.Y And e.Y < rect.Bottom

                If onCloseMark And TabControl1.SelectedIndex > -1 Then

                    If AppConstants.Globals.RdpWindows.ContainsKey(TabControl1.SelectedTab.Handle) Then

                        Try

                            Try
                                ' The session key is built from a resource format string and three
                                ' properties read by name from the window object, the last one
                                ' lowercased. Its own Try lets a failed lookup still go on to hide
                                ' and disconnect.
                                AppConstants.Globals.OpenSessions.Remove(String.Format(StringPool.ResourceLookup.GetString(13916), CallByName(AppConstants.Globals.RdpWindows(Me.TabControl1.SelectedTab.Handle), StringPool.ResourceLookup.GetString(17752), CallType.Get), CallByName(CallByName(AppConstants.Globals.RdpWindows(Me.TabControl1.SelectedTab.Handle), StringPool.ResourceLookup.GetString(17768), CallType.Get), StringPool.ResourceLookup.GetString(17806), CallType.Get), CallByName(AppConstants.Globals.RdpWindows(Me.TabControl1.SelectedTab.Handle), StringPool.ResourceLookup.GetString(17824), CallType.Get).ToString.ToLower))
                            Catch ex As Exception

                            End Try

                            ' The window is hidden and disconnected before its dictionary entry is
                            ' removed, because both calls reach the window through that entry.
                            AppConstants.Globals.RdpWindows(Me.TabControl1.SelectedTab.Handle).hide()
                            AppConstants.Globals.RdpWindows(TabControl1.SelectedTab.Handle).disconnect()
                            AppConstants.Globals.RdpWindows.Remove(Me.TabControl1.SelectedTab.Handle)

                        Catch ex As Exception

                        End Try

                    End If

                    ' The page is removed even when it had no RdpWindows entry or its teardown
                    ' failed.
                    Me.TabControl1.TabPages.Remove(Me.TabControl1.SelectedTab)

                Else

                    ' A click elsewhere on the tabs only retitles the form with the selected
                    ' page's name plus a resource suffix.
                    Me.Text = Me.TabControl1.SelectedTab.Name & StringPool.ResourceLookup.GetString(13950)

                End If
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' 标签选中事件
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TabControl1_Selected(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles TabControl1.Selected
        Try
            ' When the event carries index -1, enabling TClose makes its next tick close the form.
            If e.TabPageIndex = -1 Then
                TClose.Enabled = True
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' 延迟关闭窗口
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RunDelayedCloseLoop()
        ' Runs on the background thread started in labelrdp_FormClosing. Each second it enables
        ' TClose on the UI thread so the close is retried, until ShouldReconnect turns True.
        While True
            If ShouldReconnect Then
                Exit While
            End If
            System.Threading.Thread.Sleep(1000)
            Try

                SafeInvoke(New Launcher.InvokeHandler(AddressOf StartCloseTimer))

            Catch ex As Exception

            End Try
        End While
    End Sub

    ''' <summary>
    ''' 跨线程调用窗口
    ''' </summary>
    ''' <param name="handler"></param>
    ''' <remarks></remarks>
    Public Sub SafeInvoke(ByVal handler As Launcher.InvokeHandler)
        ' Runs the handler through the form's Invoke when called off the UI thread, and directly
        ' otherwise; a Nothing handler is ignored and any exception is swallowed.
        Try
            If handler Is Nothing Then
                Exit Sub
            End If
            If InvokeRequired Then
                Invoke(handler)
            Else
                handler.Invoke()
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub labelrdp_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        For Each item In AppConstants.Globals.RdpWindows
            Try
                ' A session whose property, read by name, equals 2 blocks the close: the first
                ' such case starts the retry thread once, then the form hides and the close is
                ' cancelled.
                If CallByName(AppConstants.Globals.RdpWindows(item.Key), StringPool.ResourceLookup.GetString(17886), CallType.Get) = 2 Then

                    If Not isClosing Then
                        isClosing = True
                        ShouldReconnect = False
                        Dim thread As New Thread(AddressOf RunDelayedCloseLoop)
                        thread.IsBackground = True
                        thread.Start()
                    End If

                    If Not ShouldReconnect Then
                        Me.Hide()
                    End If

                    e.Cancel = True
                    Exit Sub
                End If
            Catch ex As Exception

            End Try
        Next

        ' Reached only when no session blocked the close; each session's key is dropped from
        ' OpenSessions and its window hidden and disconnected, with failures kept apart per
        ' session.
        Try
            For Each item In AppConstants.Globals.RdpWindows
                Try
                    Try
                        AppConstants.Globals.OpenSessions.Remove(String.Format(StringPool.ResourceLookup.GetString(13916), CallByName(AppConstants.Globals.RdpWindows(item.Key), StringPool.ResourceLookup.GetString(17752), CallType.Get), CallByName(CallByName(AppConstants.Globals.RdpWindows(item.Key), StringPool.ResourceLookup.GetString(17768), CallType.Get), StringPool.ResourceLookup.GetString(17806), CallType.Get), CallByName(AppConstants.Globals.RdpWindows(item.Key), StringPool.ResourceLookup.GetString(17824), CallType.Get).ToString.ToLower))
                    Catch ex As Exception

                    End Try

                    AppConstants.Globals.RdpWindows(item.Key).hide()
                    AppConstants.Globals.RdpWindows(item.Key).disconnect()

                Catch ex As Exception

                End Try
            Next

            ' Clearing comes after the loop because changing RdpWindows while enumerating it would
            ' throw.
            Me.TabControl1.TabPages.Clear()
            AppConstants.Globals.RdpWindows.Clear()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Close reruns labelrdp_FormClosing; if that cancels again, the timer is disabled here and
    ''' RunDelayedCloseLoop enables it again a second later.
    ''' </summary>
    Private Sub TClose_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TClose.Tick
        Me.Close()
        TClose.Enabled = False
    End Sub


    ''' <summary>
    ''' Brings the selected page's session window forward through
    ''' AppConstants.Globals.ActivateWindow.
    ''' </summary>
    Private Sub labelrdp_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If Me.TabControl1.SelectedIndex > -1 Then
            Try

                Dim wnd As Object
                If AppConstants.Globals.RdpWindows.Count > 0 Then
                    If AppConstants.Globals.RdpWindows.ContainsKey(Me.TabControl1.SelectedTab.Handle) Then
                        wnd = AppConstants.Globals.RdpWindows(Me.TabControl1.SelectedTab.Handle)
                        Try
                            ' The window is tried as two client control types in separate Try
                            ' blocks, so a failed cast to one type still lets the other be
                            ' activated.
                            Dim rdp7 As AxMSTSCLib.AxMsRdpClient7NotSafeForScripting = CType(wnd, AxMSTSCLib.AxMsRdpClient7NotSafeForScripting)
                            AppConstants.Globals.ActivateWindow(rdp7.Handle)
                        Catch ex As Exception

                        End Try

                        Dim mst As AxMSTSCLib.AxMsRdpClientNotSafeForScripting
                        Try
                            mst = CType(wnd, AxMSTSCLib.AxMsRdpClientNotSafeForScripting)
                            AppConstants.Globals.ActivateWindow(mst.Handle)
                        Catch ex As Exception

                        End Try
                    End If
                End If

            Catch ex As Exception

            End Try
        End If

    End Sub

    ''' <summary>
    ''' Called through SafeInvoke so that the timer is touched on the UI thread.
    ''' </summary>
    Private Sub StartCloseTimer()
        TClose.Enabled = True
    End Sub
End Class
