Module Module1
    Private WithEvents client As simpleTcpClient

    ''' <summary>
    ''' ConsoleApplication1 &lt;server&gt; &lt;port&gt;: each line typed is sent to the server, and what it
    ''' sends back is printed, until the input ends.
    ''' </summary>
    Sub Main(ByVal args() As String)
        client = New simpleTcpClient(args(0), CInt(args(1)))
        client.connect()
        If client.isconnected Then
            Dim line As String = Console.ReadLine()
            Do While line IsNot Nothing
                client.writeData(line & vbCrLf)
                line = Console.ReadLine()
            Loop
        End If
        client.endConnect()
    End Sub

    Private Sub client_connectionStatus(ByVal status As String) Handles client.connectionStatus
        ' connect raises its tcpClientStat values as numbers; print their names.
        If IsNumeric(status) Then status = CType(CInt(status), simpleTcpClient.tcpClientStat).ToString
        Console.WriteLine(status)
    End Sub

    Private Sub client_receivedData(ByVal data As String) Handles client.receivedData
        Console.Write(data)
    End Sub
End Module
