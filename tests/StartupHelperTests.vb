' Checks GetStartDate twice. Before the listener on port 18081 starts, nothing answers and the
' call falls back to MinValue. A one-shot local server then replies with a fixed Date header,
' which must come back as that date.
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading.Tasks

Public Class StartupHelperTests
    <Fact>
    Public Sub GetStartDateReadsTheTimeServersDateOrGivesMinValue()
        Assert.Equal(DateTime.MinValue, StartupHelper.GetStartDate())

        Dim listener As New TcpListener(IPAddress.Loopback, 18081)
        listener.Start()
        Try
            Dim server As Task = Task.Run(Sub()
                                              Using client As TcpClient = listener.AcceptTcpClient(), stream As NetworkStream = client.GetStream()
                                                  ' The request is read once before replying. A HEAD
                                                  ' request with its headers fits in the 4096-byte
                                                  ' buffer.
                                                  stream.Read(New Byte(4095) {}, 0, 4096)
                                                  Dim reply() As Byte = Encoding.ASCII.GetBytes("HTTP/1.1 200 OK" & vbCrLf & "Date: Tue, 01 Jun 2027 12:00:00 GMT" & vbCrLf & "Content-Length: 0" & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
                                                  stream.Write(reply, 0, reply.Length)
                                              End Using
                                          End Sub)
            ' Only the date is compared because Parse shifts noon GMT to local time. That keeps 1
            ' June for offsets from -12 to +11 hours.
            Assert.Equal(New DateTime(2027, 6, 1), StartupHelper.GetStartDate().Date)
            ' Wait rethrows any exception raised inside the server task, so a failed reply fails
            ' the test.
            server.Wait()
        Finally
            ' Stopping in Finally frees the port even when an assertion above fails.
            listener.Stop()
        End Try
    End Sub
End Class
