Public Module Launcher
    ''' <summary>
    ''' 跨线程调用的委托
    ''' </summary>
    Public Delegate Sub InvokeHandler()

    ''' <summary>
    ''' 程序入口
    ''' </summary>
    Public Sub Main()
        Application.Run(New Form1())
    End Sub
End Module
