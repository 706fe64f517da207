' Wraps a TcpClient to send text to one host and port and to get incoming text back as events.
' connect opens the stream and starts a background thread running readData, which loops on
' blocking reads and raises receivedData per chunk. isConnectedPvt is shared by both threads, and
' writeData sends nothing until connect has succeeded.
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.Text

Public Class simpleTcpClient
    Private Const BUFFER_SIZE As Integer = 1024
    Public Event receivedData(ByVal data As String)
    Public Event connectionStatus(ByVal status As String)

    Private tcpClient As TcpClient
    Private readThread As System.Threading.Thread
    Private ipAddress As String
    Private port As Int32
    Public Enum tcpClientStat
        Disconnected
        connected
        unableToConnect
        ClosingConnection
    End Enum

    ''' <summary>
    ''' VB array bounds are inclusive, so each buffer holds BUFFER_SIZE + 1 bytes; reads fill at
    ''' most the first BUFFER_SIZE.
    ''' </summary>
    Dim readBuffer(BUFFER_SIZE) As Byte
    Dim writeBuffer(BUFFER_SIZE) As Byte
    Dim isConnectedPvt As Boolean = False

    Private ns As NetworkStream
    Public Sub New(ByVal ipAddress As String, ByVal port As Integer)
        Me.ipAddress = ipAddress
        Me.port = port
        RaiseEvent connectionStatus("server : " & Me.ipAddress & ":" & Me.port)
    End Sub

    Public ReadOnly Property isconnected() As Boolean
        Get
            Return isConnectedPvt
        End Get
    End Property

    Public Sub connect()
        tcpClient = New TcpClient()
        Try
            tcpClient.Connect(ipAddress, port)
            ns = tcpClient.GetStream
        Catch ex As Exception
            tcpClient.Close()
            RaiseEvent connectionStatus(tcpClientStat.unableToConnect)
            Exit Sub
        End Try

        ' The reader thread starts only once the stream exists, since readData reads ns straight
        ' away.
        readThread = New Threading.Thread(AddressOf readData)
        readThread.Start()
        isConnectedPvt = True
        RaiseEvent connectionStatus(tcpClientStat.connected)
    End Sub

    Public Sub readData()
        Dim read As Int32
        While (True)
            ' Clearing matters for the marker test below: after a one-byte read, readBuffer(1) is
            ' 0 rather than a byte left over from an earlier chunk.
            Array.Clear(readBuffer, 0, readBuffer.Length)
            Dim data As String = ""
            Try
                read = ns.Read(readBuffer, 0, BUFFER_SIZE)
            Catch ex As Exception
                isConnectedPvt = False

                Exit Sub
            End Try
            ' A zero-byte read means the remote side closed the stream; the thread then ends
            ' without raising any event.
            If read = 0 Then
                isConnectedPvt = False
                Exit Sub
            End If
            ' A chunk whose first two bytes are &HFD then &HFF is dropped; every other chunk is
            ' decoded as UTF-8 and raised.
            If readBuffer(0) = &HFD And readBuffer(1) = &HFF Then
            Else
                data = Encoding.UTF8.GetString(readBuffer, 0, read)
                RaiseEvent receivedData(data)
            End If
        End While
    End Sub

    Public Sub writeData(ByVal data As String)
        Try
            If isConnectedPvt = False Then
                MsgBox("client not connected or server down")
                endConnect()
                Exit Sub
            End If

            If Not tcpClient.Connected Or Not ns.CanWrite Then
                endConnect()
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox("from writeData: not connected to server")
            Exit Sub
        End Try
        ' Sending uses ASCII while receiving decodes UTF-8, so any non-ASCII character sent
        ' becomes '?'.
        Dim encoder As System.Text.Encoding = System.Text.Encoding.ASCII
        writeBuffer = encoder.GetBytes(data)

        Try
            ns.Write(writeBuffer, 0, writeBuffer.Length)
            ns.Flush()
            Array.Clear(writeBuffer, 0, writeBuffer.Length)
        Catch ex As Exception
            MsgBox("error in simpleTcpClient:writeData || " & ex.Message)
        End Try
    End Sub

    Public Sub endConnect()
        ' Resume Next lets every teardown step run even if connect never created the thread or
        ' stream.
        On Error Resume Next
        isConnectedPvt = False
        readThread.Abort()
        ns.Close()
        tcpClient.Close()
        RaiseEvent connectionStatus("disconnected")
    End Sub

End Class
