' Shows a Register window and checks that it displays the machine code. It then submits three
' refused keys: empty text, Base64 text that does not decrypt to a license, and text that is not
' Base64. Each key must raise exactly one message box, leave the product unactivated and the
' window open, and write no registry value under the machine-code subkey.
Imports Microsoft.Win32

Public Class RegisterTests
    <Fact>
    Public Sub LoadShowsTheMachineCodeAndEmptyOrWrongKeysAreRefused()
        Using register As New Register()
            register.Show()
            Dim code As String = StartupHelper.GetRegistryKeyName()
            Assert.False(String.IsNullOrEmpty(code))
            Assert.Equal(code, register.MachineNum.Text)

            For Each key As String In {"", "bm90IGEgbGljZW5jZQ==", "not base64!"}
                register.Snum.Text = key
                ' CloseMessageBoxes returns how many boxes it closed, so each refused key must
                ' show exactly one.
                Assert.Equal(1, CloseMessageBoxes(Sub() register.Button1.PerformClick()))
                Assert.False(StartupHelper.IsActivated)
                Assert.True(register.Visible)
            Next
            ' OpenSubKey returns Nothing when the subkey does not exist, which also counts as
            ' nothing written.
            Using written As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\" & code)
                Assert.True(written Is Nothing OrElse written.GetValue(code) Is Nothing)
            End Using
        End Using
    End Sub
End Class
