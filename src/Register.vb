' Form that activates the product from a code typed into Snum. On load it shows
' StartupHelper.GetRegistryKeyName in MachineNum. Button1 decrypts the code and checks its
' '!'-separated parts against the machine name, the access token and a start date. On success it
' stores the code in the registry, puts Ptext back as PForm's title, sets
' StartupHelper.IsActivated and closes. Closing, by any route, reactivates PForm and sets IsClose.
Imports Microsoft.Win32
Imports ClientApp

Public Class Register
    ''' <summary>
    ''' 调用的窗体
    ''' </summary>
    ''' <remarks></remarks>
    Public Property PForm As Form

    Public Property Ptext As String
    ''' <summary>
    ''' 是否关闭窗体
    ''' </summary>
    ''' <remarks></remarks>
    Public Property IsClose As Boolean

    ''' <summary>
    ''' Defaults apply until the caller sets PForm and Ptext after construction.
    ''' </summary>
    Public Sub New()
        PForm = Nothing
        Ptext = String.Empty
        IsClose = False
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' 注册 Load
    ''' </summary>
    ''' <param name="s"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Register_Load(ByVal s As Object, ByVal e As EventArgs) Handles Me.Load
        Me.MachineNum.Text = StartupHelper.GetRegistryKeyName()
    End Sub

    ''' <summary>
    ''' 关闭窗口处理
    ''' </summary>
    ''' <param name="s"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks> 
    Private Sub Register_FormClosed(ByVal s As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        If Me.PForm IsNot Nothing Then
            Me.PForm.Activate()
        End If
        Me.IsClose = True
    End Sub

    ''' <summary>
    ''' 激活产品
    ''' </summary>
    ''' <param name="s"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button1_Click(ByVal s As Object, ByVal e As EventArgs) Handles Button1.Click
        Dim msg As String = "授权失效了或者非法授权"
        ' An empty code shows a blank message box and stops before decryption.
        If String.IsNullOrEmpty(Me.Snum.Text) Then
            ' 授权号为空
            MsgBox(String.Empty, MsgBoxStyle.OkOnly, String.Empty)
            Exit Sub
        End If
        Dim countLines As String = String.Empty
        countLines = StartupHelper.DecryptPayload(Me.Snum.Text)
        ' 解密、对比计算机Id 、日期
        Dim contents() As String = countLines.Split("!"c)
        Dim isVer As Boolean = contents(0).Equals(StartupHelper.GetRegistryKeyName()) AndAlso contents(1).Equals(StartupHelper.GetAccessToken())
        If (Not isVer) Then
            MsgBox(msg)
            Exit Sub
        End If
        Dim verdate As DateTime = DateTime.MinValue
        Dim tag As Boolean = DateTime.TryParse(contents(2), verdate)
        If (Not tag) Then
            MsgBox(msg)
            Exit Sub
        End If
        ' A MinValue start date counts as a failed online lookup, so no comparison is made.
        If (StartupHelper.GetStartDate() = DateTime.MinValue) Then
            MsgBox("联网失败，请检查是否联网或者系统防火墙限制")
            Exit Sub
        End If
        ' 对比时间是正常、失效
        Dim iTs As Boolean = verdate.Date >= StartupHelper.GetStartDate().Date
        If (Not iTs) Then
            MsgBox("授权失效了或者非法授权")
            Exit Sub
        End If
        ' 写注册表 授权
        Dim regKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software", True).CreateSubKey(StartupHelper.GetRegistryKeyName())
        regKey.SetValue(StartupHelper.GetRegistryKeyName(), Me.Snum.Text)
        If (Me.PForm IsNot Nothing) Then
            Me.PForm.Text = Me.Ptext
        End If
        MsgBox("授权成功!", MsgBoxStyle.OkOnly, "激活产品")
        StartupHelper.IsActivated = True
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal s As Object, ByVal e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

End Class
