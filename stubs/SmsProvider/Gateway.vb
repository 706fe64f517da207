' Stand-in for the SMS provider's HTTP gateway: checks the account, its credit, the mobile number
' and the message, records an accepted message in the outbox, takes one point off the account
' and answers two lines, "status=<result>" and "credit=<points left>", each ending in CRLF; the
' status holds 發送成功 on success and the reason otherwise.
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Web

Module Gateway

    Sub Serve(ByVal listener As HttpListener)
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Dim reply As String
            Try
                reply = Answer(context.Request.Url.AbsolutePath, context.Request.RawUrl)
            Catch ex As Exception
                reply = Lines("系統錯誤 " & ex.Message & "。", "")
            End Try
            Dim body() As Byte = Encoding.UTF8.GetBytes(reply)
            context.Response.ContentType = "text/plain; charset=utf-8"
            context.Response.OutputStream.Write(body, 0, body.Length)
            context.Response.Close()
        Loop
    End Sub

    Function Answer(ByVal page As String, ByVal rawUrl As String) As String
        Dim scheduled As Boolean
        Select Case page.ToLowerInvariant
            Case "/jradvsmsrecv.aspx" : scheduled = True
            Case "/jrsms.aspx" : scheduled = False
            Case Else : Return Lines("無此服務。", "")
        End Select
        Dim query = HttpUtility.ParseQueryString(If(rawUrl.Contains("?"), rawUrl.Substring(rawUrl.IndexOf("?"c) + 1), ""), Encoding.UTF8)
        Dim mobile As String = If(query("mob"), "")
        Dim message As String = If(query("msg"), "")
        SyncLock FileLock
            Dim users = ReadUsers()
            Dim user As String() = users.Skip(1).FirstOrDefault(Function(u) u(0) = query("acc") AndAlso u(1) = query("pw"))
            If user Is Nothing Then Return Lines("帳號或密碼錯誤。", "")
            If CInt(user(2)) <= 0 Then Return Lines("點數不足。", user(2))
            If mobile.Length <> 10 OrElse Not mobile.All(AddressOf Char.IsDigit) Then Return Lines("手機號碼錯誤。", user(2))
            If message.Trim = "" Then Return Lines("簡訊內容空白。", user(2))
            user(2) = CStr(CInt(user(2)) - 1)
            WriteUsers(users)
            Dim sendAt As String = If(scheduled, query("advdate") & " " & query("advtime"), "now")
            File.AppendAllText(OutboxFile, String.Join(ControlChars.Tab, {Now.ToString("yyyy-MM-dd HH:mm:ss"), user(0), mobile, query("rec"), sendAt, message}) & vbLf)
            Return Lines("發送成功 (" & mobile & ")。", user(2))
        End SyncLock
    End Function

    Private Function Lines(ByVal status As String, ByVal credit As String) As String
        Return "status=" & status & vbCrLf & "credit=" & credit & vbCrLf
    End Function
End Module
