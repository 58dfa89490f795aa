' Static helpers for product activation. It derives a machine code from the hashed machine name.
' It decrypts a Base64 AES license text whose key and IV are both derived from the product token.
' It reads today's date from a web server's Date header. Decryption and date lookup swallow every
' exception, returning String.Empty and DateTime.MinValue, so callers must test for those values.
' IsActivated is shared static state that these methods never set themselves.
Imports System.Configuration
Imports System.Net
Imports System.Security.Cryptography
Imports System.Text

Namespace Global.ClientApp
    Public Class StartupHelper
        Private Const ProductToken As String = "RemoteDesktop"

        ''' <summary>
        ''' 是否已激活
        ''' </summary>
        Public Shared Property IsActivated As Boolean

        ''' <summary>
        ''' 本机的机器码：机器名的散列
        ''' </summary>
        Public Shared Function GetRegistryKeyName() As String
            Using hasher As MD5 = MD5.Create()
                ' MD5 gives 16 bytes, and BitConverter writes them as dash-separated hex pairs.
                ' Removing the dashes leaves 32 uppercase hex characters, identical on every run
                ' for the same machine name.
                Return BitConverter.ToString(hasher.ComputeHash(Encoding.UTF8.GetBytes(Environment.MachineName))).Replace("-", "")
            End Using
        End Function

        ''' <summary>
        ''' 产品的令牌，授权的第二段须与之相同
        ''' </summary>
        Public Shared Function GetAccessToken() As String
            Return ProductToken
        End Function

        ''' <summary>
        ''' 解密授权文本（Base64 的 AES 密文）；解不开时返回空串
        ''' </summary>
        Public Shared Function DecryptPayload(ByVal text As String) As String
            Try
                Using keyHash As SHA256 = SHA256.Create(), ivHash As MD5 = MD5.Create(), cipher As Aes = Aes.Create()
                    ' SHA-256 yields 32 bytes, giving an AES-256 key. MD5 yields 16 bytes,
                    ' matching the AES block size required for the IV. Mode and padding stay at
                    ' the Aes defaults.
                    cipher.Key = keyHash.ComputeHash(Encoding.UTF8.GetBytes(ProductToken))
                    cipher.IV = ivHash.ComputeHash(Encoding.UTF8.GetBytes(ProductToken))
                    ' Text that is not Base64 throws FormatException here. A wrong key or bad
                    ' padding throws during TransformFinalBlock. Both cases end in the Catch and
                    ' return an empty string.
                    Dim data() As Byte = Convert.FromBase64String(text)
                    Using decryptor As ICryptoTransform = cipher.CreateDecryptor()
                        Return Encoding.UTF8.GetString(decryptor.TransformFinalBlock(data, 0, data.Length))
                    End Using
                End Using
            Catch ex As Exception
                Return String.Empty
            End Try
        End Function

        ''' <summary>
        ''' 从网络取今天的日期：设置 TimeServerUrl 所指的网站回应的 Date 头；取不到时为 DateTime.MinValue
        ''' </summary>
        Public Shared Function GetStartDate() As DateTime
            Try
                ' If the TimeServerUrl setting is missing, WebRequest.Create receives Nothing and
                ' throws, so the result is MinValue rather than an error.
                Dim request As HttpWebRequest = CType(WebRequest.Create(ConfigurationManager.AppSettings("TimeServerUrl")), HttpWebRequest)
                ' HEAD fetches only the headers, and the 5000 ms timeout caps how long startup can
                ' wait on an unreachable server.
                request.Method = "HEAD"
                request.Timeout = 5000
                Using response As WebResponse = request.GetResponse()
                    ' A GMT Date header is converted to local time by DateTime.Parse. A missing
                    ' header makes Parse throw, which also yields MinValue.
                    Return DateTime.Parse(response.Headers("Date"))
                End Using
            Catch ex As Exception
                Return DateTime.MinValue
            End Try
        End Function
    End Class
End Namespace
