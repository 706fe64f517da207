Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports Xunit

Public Class ConsoleClientTests

    <Fact>
    Public Sub TypedLinesReachTheServerAndItsAnswerIsPrinted()
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim port As Integer = CType(listener.LocalEndpoint, IPEndPoint).Port
        Dim client As Process = Programs.Start("ConsoleApplication1.exe", "127.0.0.1 " & port, Programs.Bin, Programs.NewFolder())
        ' AcceptTcpClient blocks until the started client connects, so a client that never
        ' connects hangs the test here instead of failing it.
        Using server As TcpClient = listener.AcceptTcpClient()
            Dim reader As New StreamReader(server.GetStream(), Encoding.ASCII)
            client.StandardInput.WriteLine("first line")
            client.StandardInput.WriteLine("second line")
            Assert.Equal("first line", reader.ReadLine())
            Assert.Equal("second line", reader.ReadLine())
            ' The reply mixes non-ASCII and ASCII text and ends with a line feed; the test expects
            ' the client to print it unchanged.
            Dim reply() As Byte = Encoding.UTF8.GetBytes("歡迎 welcome" & vbLf)
            server.GetStream().Write(reply, 0, reply.Length)
            ' The pause gives the client time to print the reply before its input is closed and it
            ' exits.
            Threading.Thread.Sleep(500)
            client.StandardInput.Close()
            Assert.True(client.WaitForExit(10000))
        End Using
        listener.Stop()
        Dim output As String = client.StandardOutput.ReadToEnd()
        Assert.Contains("connected", output)
        Assert.Contains("歡迎 welcome", output)
    End Sub

    <Fact>
    Public Sub APortWhereNothingListensEndsTheProgram()
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim port As Integer = CType(listener.LocalEndpoint, IPEndPoint).Port
        ' The port was free a moment ago and is released again, so the client's connect attempt is
        ' refused instead of accepted.
        listener.Stop()
        Dim client As Process = Programs.Start("ConsoleApplication1.exe", "127.0.0.1 " & port, Programs.Bin, Programs.NewFolder())
        Assert.True(client.WaitForExit(10000))
        Assert.Contains("unableToConnect", client.StandardOutput.ReadToEnd())
    End Sub
End Class
