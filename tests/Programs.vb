Imports System.IO
Imports System.Text
Imports System.Threading
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the built programs as processes, as a user starts them: with mono, MONO_IOMAP=all and a
''' home folder of the test's own, so that each test starts with its own settings.
''' </summary>
Public Class Programs
    Public Shared ReadOnly Bin As String = AppDomain.CurrentDomain.BaseDirectory

    Public Shared ReadOnly Repo As String = Path.GetFullPath(Path.Combine(Bin, "..", "..", "..", ".."))

    Public Shared Function NewFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "ea-tests", Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    Public Shared Function Start(ByVal exe As String, ByVal arguments As String, ByVal workFolder As String, ByVal home As String) As Process
        Dim info As New ProcessStartInfo("mono", """" & Path.Combine(Bin, exe) & """ " & arguments) With {
            .UseShellExecute = False, .WorkingDirectory = workFolder,
            .RedirectStandardInput = True, .RedirectStandardOutput = True, .RedirectStandardError = True,
            .StandardOutputEncoding = Encoding.UTF8}
        info.EnvironmentVariables("HOME") = home
        info.EnvironmentVariables("XDG_DATA_HOME") = Path.Combine(home, ".local", "share")
        info.EnvironmentVariables("XDG_CONFIG_HOME") = Path.Combine(home, ".config")
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        Return Process.Start(info)
    End Function

    ''' <summary>
    ''' Waits until the condition holds (one that throws, on a file still being written, does not);
    ''' False when it still fails after the seconds given.
    ''' </summary>
    Public Shared Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 30) As Boolean
        Dim deadline As Date = Now.AddSeconds(seconds)
        Do Until Holds(condition)
            If Now > deadline Then Return False
            Thread.Sleep(250)
        Loop
        Return True
    End Function

    Private Shared Function Holds(ByVal condition As Func(Of Boolean)) As Boolean
        Try
            Return condition()
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>Starts a program and answers each dialog it shows with Return until it ends.</summary>
    Public Shared Function RunAnswering(ByVal exe As String, ByVal arguments As String, ByVal workFolder As String, ByVal home As String, Optional ByVal seconds As Integer = 60) As Process
        Dim p As Process = Start(exe, arguments, workFolder, home)
        Dim deadline As Date = Now.AddSeconds(seconds)
        While Not p.WaitForExit(1500)
            PressOnDialogs(p)
            If Now > deadline Then
                p.Kill()
                Throw New TimeoutException(exe & " " & arguments & " did not end")
            End If
        End While
        Return p
    End Function

    ''' <summary>
    ''' Presses a key in the focused window when a window is shown: the dialog of the program under
    ''' test (Mono's windows carry no process id, and the tests run one at a time).
    ''' </summary>
    Public Shared Sub PressOnDialogs(ByVal p As Process, Optional ByVal key As String = "Return")
        If XDoTool("search --onlyvisible --name .").Trim <> "" AndAlso Not p.HasExited Then XDoTool("key " & key)
    End Sub

    ''' <summary>
    ''' Answers, from another thread, the next dialogs with this title, one after another: types the
    ''' text, if any, then presses Return. For dialogs a test's own call shows and waits on.
    ''' </summary>
    Public Shared Function AnswerDialogs(ByVal title As String, ByVal count As Integer, Optional ByVal text As String = "") As Threading.Tasks.Task
        Return Threading.Tasks.Task.Run(
            Sub()
                For i As Integer = 1 To count
                    If Not WaitFor(Function() WindowTitles.Contains(title)) Then Throw New TimeoutException("no dialog " & title)
                    Thread.Sleep(300)
                    If text <> "" Then XDoTool("type --delay 30 """ & text & """")
                    XDoTool("key Return")
                    WaitFor(Function() Not WindowTitles.Contains(title), 10)
                Next
            End Sub)
    End Function

    ''' <summary>The titles of the windows shown on the display.</summary>
    Public Shared Function WindowTitles() As List(Of String)
        Return XDoTool("search --onlyvisible --name .").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Select(Function(w) XDoTool("getwindowname " & w).Trim).ToList
    End Function

    Public Shared Function XDoTool(ByVal arguments As String) As String
        Dim info As New ProcessStartInfo("xdotool", arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True, .StandardOutputEncoding = Encoding.UTF8}
        Using p As Process = Process.Start(info)
            Dim output As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return output
        End Using
    End Function

    ''' <summary>The rows of a dBASE table, read as text fields with trailing blanks trimmed.</summary>
    Public Shared Function ReadDbf(ByVal file As String) As List(Of Dictionary(Of String, String))
        Dim bytes() As Byte = IO.File.ReadAllBytes(file)
        Dim big5 As Encoding = Encoding.GetEncoding(950)
        Dim fields As New List(Of KeyValuePair(Of String, Integer))
        Dim offset As Integer = 32
        While bytes(offset) <> &HD
            fields.Add(New KeyValuePair(Of String, Integer)(Encoding.ASCII.GetString(bytes, offset, 11).TrimEnd(ChrW(0)), bytes(offset + 16)))
            offset += 32
        End While
        Dim rows As New List(Of Dictionary(Of String, String))
        Dim position As Integer = BitConverter.ToUInt16(bytes, 8)
        For record As Integer = 1 To BitConverter.ToInt32(bytes, 4)
            Dim row As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            Dim deleted As Boolean = bytes(position) = AscW("*"c)
            position += 1
            For Each field In fields
                row(field.Key) = big5.GetString(bytes, position, field.Value).Trim
                position += field.Value
            Next
            If Not deleted Then rows.Add(row)
        Next
        Return rows
    End Function

    ''' <summary>Appends one record to a dBASE table; fields not given stay blank.</summary>
    Public Shared Sub AppendDbf(ByVal file As String, ByVal values As Dictionary(Of String, String))
        Dim bytes As New List(Of Byte)(IO.File.ReadAllBytes(file))
        If bytes(bytes.Count - 1) = &H1A Then bytes.RemoveAt(bytes.Count - 1)
        bytes.Add(AscW(" "c))
        Dim offset As Integer = 32
        While bytes(offset) <> &HD
            Dim name As String = Encoding.ASCII.GetString(bytes.ToArray, offset, 11).TrimEnd(ChrW(0))
            Dim field(bytes(offset + 16) - 1) As Byte
            Dim text As String = If(values.ContainsKey(name), values(name), "")
            Dim encoded() As Byte = Encoding.GetEncoding(950).GetBytes(If(ChrW(bytes(offset + 11)) = "N"c, text.PadLeft(field.Length), text.PadRight(field.Length)))
            Array.Copy(encoded, field, field.Length)
            bytes.AddRange(field)
            offset += 32
        End While
        bytes.Add(&H1A)
        Dim result() As Byte = bytes.ToArray
        BitConverter.GetBytes(BitConverter.ToInt32(result, 4) + 1).CopyTo(result, 4)
        IO.File.WriteAllBytes(file, result)
    End Sub
End Class

''' <summary>The SMS provider's stand-in, started on a users file the test writes.</summary>
Public Class Provider
    Implements IDisposable
    Public ReadOnly Folder As String = Programs.NewFolder()
    Private ReadOnly _process As Process

    Public Sub New(ByVal ParamArray users() As String)
        File.WriteAllLines(UsersFile, {"account" & vbTab & "pw" & vbTab & "point"}.Concat(users))
        _process = Programs.Start("SmsProvider.exe", """" & UsersFile & """ """ & OutboxFile & """", Folder, Folder)
        _process.StandardOutput.ReadLine()
        Thread.Sleep(300)
    End Sub

    Public ReadOnly Property UsersFile As String
        Get
            Return Path.Combine(Folder, "users.txt")
        End Get
    End Property

    Public ReadOnly Property OutboxFile As String
        Get
            Return Path.Combine(Folder, "outbox.txt")
        End Get
    End Property

    Public Function Outbox() As String()
        Return If(File.Exists(OutboxFile), File.ReadAllLines(OutboxFile), New String() {})
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        _process.Kill()
        _process.WaitForExit()
    End Sub
End Class
