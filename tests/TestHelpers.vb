Imports System.Reflection

' The windows share AppConstants.Globals, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module TestHelpers
    ''' <summary>Runs action and closes each message box it opens; returns how many it closed.</summary>
    Function CloseMessageBoxes(ByVal action As Action) As Integer
        Dim closed As Integer = 0
        Using timer As New Timer() With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
                                           box.Close()
                                           closed += 1
                                       Next
                                   End Sub
            timer.Start()
            action()
        End Using
        Return closed
    End Function

    ''' <summary>Raises a left click on the control at (x, y), as the mouse does.</summary>
    Sub ClickAt(ByVal target As Control, ByVal x As Integer, ByVal y As Integer)
        GetType(Control).GetMethod("OnMouseClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, {New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
    End Sub
End Module
