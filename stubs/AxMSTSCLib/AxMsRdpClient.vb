' Stand-in for the Windows remote desktop ActiveX control (AxMSTSCLib), which cannot be had
' without COM: a plain control with only the members the program uses. It opens no connection;
' Connect and Disconnect keep the Connected state, and the control shows the server it was
' pointed at.
Public Class AxMsRdpClientNotSafeForScripting
    Inherits Label

    Public Property UserName As String
    Public ReadOnly Property AdvancedSettings2 As New AdvancedSettings()
    Public ReadOnly Property Connected As Boolean

    Public Property Server As String
        Get
            Return Text
        End Get
        Set(value As String)
            Text = value
        End Set
    End Property

    Public Sub Connect()
        _Connected = True
    End Sub

    Public Sub Disconnect()
        _Connected = False
    End Sub
End Class

Public Class AxMsRdpClient7NotSafeForScripting
    Inherits AxMsRdpClientNotSafeForScripting
End Class

Public Class AdvancedSettings
    Public Property RDPPort As Integer = 3389
    Public Property ClearTextPassword As String
End Class
