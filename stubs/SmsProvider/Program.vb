' Stand-in for the SMS provider's servers, which can't be had here: its HTTP gateway (port 80:
' JRAdvSMSRecv.aspx and jrsms.aspx) and its SQL Server's users table (TDS on 127.0.0.1:1433).
' Both serve one set of accounts, kept in a plain text users file (a header line "account<TAB>pw
' <TAB>point", then one user a line); accepted messages are appended to the outbox file.
'   SmsProvider.exe <users file> <outbox file>
Imports System.IO
Imports System.Threading

Module Program
    Public UsersFile As String
    Public OutboxFile As String
    Public ReadOnly FileLock As New Object

    Sub Main(ByVal args() As String)
        UsersFile = Path.GetFullPath(args(0))
        OutboxFile = Path.GetFullPath(args(1))
        ' Both listen before the line is written: a caller that reads it may connect at once.
        Dim tdsListener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 1433)
        tdsListener.Start()
        Dim httpListener As New Net.HttpListener
        httpListener.Prefixes.Add("http://*:80/")
        httpListener.Start()
        Dim tds As New Thread(Sub() TdsServer.Serve(tdsListener)) With {.IsBackground = True}
        tds.Start()
        Console.WriteLine("SmsProvider: users " & UsersFile & ", outbox " & OutboxFile)
        Gateway.Serve(httpListener)
    End Sub

    ''' <summary>The users file as rows of fields, the header first.</summary>
    Public Function ReadUsers() As List(Of String())
        Return File.ReadAllLines(UsersFile).Where(Function(l) l.Trim <> "").Select(Function(l) l.Split(ControlChars.Tab)).ToList
    End Function

    Public Sub WriteUsers(ByVal rows As List(Of String()))
        File.WriteAllLines(UsersFile, rows.Select(Function(r) String.Join(ControlChars.Tab, r)))
    End Sub
End Module
