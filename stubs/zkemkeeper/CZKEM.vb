' Stand-in for zkemkeeper, the iFace302 terminal's SDK (a Windows COM library of the device maker):
' the terminal itself, kept plainly in memory for the life of the process. Users with their card
' numbers and templates are what the calls write, read and delete. A swiped card comes from a text
' file the terminal watches once its events are registered: each line appended is one card number,
' from the file named by ZKEM_SWIPES, or zkem-swipes.txt in the working folder.
Imports System.Collections.Generic
Imports System.IO
Imports System.Linq
Imports System.Threading

Namespace Global.zkemkeeper

    Public Class CZKEM
        Private Const NotConnected As Integer = -1, CardTaken As Integer = -2, NoSuchUser As Integer = -3, NoSuchData As Integer = -4

        Private Class User
            Public Name, Password, CardNumber As String
            Public Privilege As Integer
            Public Enabled As Boolean
            Public ReadOnly Templates As New Dictionary(Of Integer, String)
        End Class

        Private Shared ReadOnly Users As New SortedDictionary(Of String, User)(StringComparer.Ordinal)
        Private _connected As Boolean
        Private _lastError As Integer
        Private _cardNumber As String = "0"
        Private _reading As Queue(Of String)
        Private _watcher As Timer
        Private _swipeOffset As Long

        Public Event OnHIDNum(ByVal CardNumber As Integer)

        Private Function Done(ByVal errorCode As Integer) As Boolean
            _lastError = errorCode
            Return errorCode = 0
        End Function

        Private Function Check() As Boolean
            Return Done(If(_connected, 0, NotConnected))
        End Function

        Public Function Connect_Net(ByVal IPAdd As String, ByVal Portl As Integer) As Boolean
            ' The real SDK opens a network connection to this address and port; this stub only
            ' checks that the address is not empty and ignores the port.
            _connected = IPAdd <> ""
            Return Check()
        End Function

        Public Sub Disconnect()
            _connected = False
            If _watcher IsNot Nothing Then _watcher.Dispose()
            _watcher = Nothing
        End Sub

        Public Sub GetLastError(ByRef dwErrorCode As Integer)
            dwErrorCode = _lastError
        End Sub

        Public Function EnableDevice(ByVal dwMachineNumber As Integer, ByVal bFlag As Boolean) As Boolean
            ' The real SDK turns the terminal's own input off or on by this flag; here the flag is
            ' ignored and only the connection is checked.
            Return Check()
        End Function

        ''' <summary>Starts watching the swipe file: the lines appended from now on are swipes.</summary>
        Public Function RegEvent(ByVal dwMachineNumber As Integer, ByVal EventMask As Integer) As Boolean
            If Not Check() Then Return False
            _swipeOffset = If(File.Exists(SwipeFile), New FileInfo(SwipeFile).Length, 0)
            If _watcher Is Nothing Then _watcher = New Timer(AddressOf WatchSwipes, Nothing, 500, 500)
            Return True
        End Function

        Private Shared Function SwipeFile() As String
            Return If(Environment.GetEnvironmentVariable("ZKEM_SWIPES"), "zkem-swipes.txt")
        End Function

        Private Sub WatchSwipes(ByVal state As Object)
            If Not File.Exists(SwipeFile) Then Return
            Dim lines As New List(Of String)
            Using reader As New FileStream(SwipeFile, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                If reader.Length <= _swipeOffset Then Return
                reader.Seek(_swipeOffset, SeekOrigin.Begin)
                Dim text As String = New StreamReader(reader).ReadToEnd()
                Dim complete As Integer = text.LastIndexOf(ControlChars.Lf) + 1
                _swipeOffset += System.Text.Encoding.UTF8.GetByteCount(text.Substring(0, complete))
                lines.AddRange(text.Substring(0, complete).Split({ControlChars.Lf, ControlChars.Cr}, StringSplitOptions.RemoveEmptyEntries))
            End Using
            For Each line As String In lines
                Dim card As Long
                ' The SDK hands over the card's 32 bits as an Int32.
                If Long.TryParse(line.Trim, card) Then RaiseEvent OnHIDNum(CInt(If(card > Integer.MaxValue, card - 4294967296L, card)))
            Next
        End Sub

        Public Function ReadAllUserID(ByVal dwMachineNumber As Integer) As Boolean
            If Not Check() Then Return False
            _reading = New Queue(Of String)(Users.Keys)
            Return True
        End Function

        Public Function ReadAllTemplate(ByVal dwMachineNumber As Integer) As Boolean
            Return Check()
        End Function

        ''' <summary>The next user after ReadAllUserID; its card number follows through GetStrCardNumber.</summary>
        Public Function SSR_GetAllUserInfo(ByVal dwMachineNumber As Integer, ByRef dwEnrollNumber As String, ByRef Name As String, ByRef Password As String, ByRef Privilege As Integer, ByRef Enabled As Boolean) As Boolean
            If Not Check() Then Return False
            If _reading Is Nothing OrElse _reading.Count = 0 Then Return Done(NoSuchData)
            dwEnrollNumber = _reading.Dequeue()
            Return SSR_GetUserInfo(dwMachineNumber, dwEnrollNumber, Name, Password, Privilege, Enabled)
        End Function

        Public Function SSR_GetUserInfo(ByVal dwMachineNumber As Integer, ByVal dwEnrollNumber As String, ByRef Name As String, ByRef Password As String, ByRef Privilege As Integer, ByRef Enabled As Boolean) As Boolean
            If Not Check() Then Return False
            If Not Users.ContainsKey(dwEnrollNumber) Then Return Done(NoSuchUser)
            Dim user As User = Users(dwEnrollNumber)
            Name = user.Name
            Password = user.Password
            Privilege = user.Privilege
            Enabled = user.Enabled
            _cardNumber = user.CardNumber
            Return True
        End Function

        Public Function GetStrCardNumber(ByRef ACardNumber As String) As Boolean
            ACardNumber = _cardNumber
            Return Check()
        End Function

        ''' <summary>The card number that the next SSR_SetUserInfo gives its user ("0": none).</summary>
        Public Function SetStrCardNumber(ByVal ACardNumber As String) As Boolean
            _cardNumber = ACardNumber
            Return Check()
        End Function

        ''' <summary>Adds or replaces a user; a card number another user holds is refused.</summary>
        Public Function SSR_SetUserInfo(ByVal dwMachineNumber As Integer, ByVal dwEnrollNumber As String, ByVal Name As String, ByVal Password As String, ByVal Privilege As Integer, ByVal Enabled As Boolean) As Boolean
            If Not Check() Then Return False
            If _cardNumber <> "0" AndAlso Users.Any(Function(u) u.Key <> dwEnrollNumber AndAlso u.Value.CardNumber = _cardNumber) Then Return Done(CardTaken)
            Dim user As User = Nothing
            If Not Users.TryGetValue(dwEnrollNumber, user) Then
                user = New User
                Users(dwEnrollNumber) = user
            End If
            user.Name = Name
            user.Password = Password
            user.Privilege = Privilege
            user.Enabled = Enabled
            user.CardNumber = _cardNumber
            Return True
        End Function

        Public Function SetUserTmpExStr(ByVal dwMachineNumber As Integer, ByVal dwEnrollNumber As String, ByVal dwFingerIndex As Integer, ByVal Flag As Integer, ByVal TmpData As String) As Boolean
            Return SetTemplate(dwEnrollNumber, dwFingerIndex, TmpData)
        End Function

        Public Function SetUserFaceStr(ByVal dwMachineNumber As Integer, ByVal dwEnrollNumber As String, ByVal dwFaceIndex As Integer, ByVal TmpData As String, ByVal TmpLength As Integer) As Boolean
            Return SetTemplate(dwEnrollNumber, dwFaceIndex, TmpData)
        End Function

        Private Function SetTemplate(ByVal enrollNumber As String, ByVal index As Integer, ByVal data As String) As Boolean
            If Not Check() Then Return False
            If Not Users.ContainsKey(enrollNumber) Then Return Done(NoSuchUser)
            Users(enrollNumber).Templates(index) = data
            Return True
        End Function

        Public Function GetUserTmpExStr(ByVal dwMachineNumber As Integer, ByVal dwEnrollNumber As String, ByVal dwFingerIndex As Integer, ByRef Flag As Integer, ByRef TmpData As String, ByRef TmpLength As Integer) As Boolean
            Flag = 1
            Return GetTemplate(dwEnrollNumber, dwFingerIndex, TmpData, TmpLength)
        End Function

        Public Function GetUserFaceStr(ByVal dwMachineNumber As Integer, ByVal dwEnrollNumber As String, ByVal dwFaceIndex As Integer, ByRef TmpData As String, ByRef TmpLength As Integer) As Boolean
            Return GetTemplate(dwEnrollNumber, dwFaceIndex, TmpData, TmpLength)
        End Function

        Private Function GetTemplate(ByVal enrollNumber As String, ByVal index As Integer, ByRef data As String, ByRef length As Integer) As Boolean
            If Not Check() Then Return False
            If Not Users.ContainsKey(enrollNumber) OrElse Not Users(enrollNumber).Templates.ContainsKey(index) Then Return Done(NoSuchData)
            data = Users(enrollNumber).Templates(index)
            length = data.Length
            Return True
        End Function

        ''' <summary>Deletes a user with its card and templates (backup number 12: all of it).</summary>
        Public Function SSR_DeleteEnrollData(ByVal dwMachineNumber As Integer, ByVal dwEnrollNumber As String, ByVal dwBackupNumber As Integer) As Boolean
            If Not Check() Then Return False
            ' In the real SDK, a backup number below 12 deletes only the finger template, password
            ' or card it names; this stub removes the whole user for any number.
            Return Done(If(Users.Remove(dwEnrollNumber), 0, NoSuchUser))
        End Function

        ''' <summary>Data flag 5 clears every user.</summary>
        Public Function ClearData(ByVal dwMachineNumber As Integer, ByVal DataFlag As Integer) As Boolean
            If Not Check() Then Return False
            ' The real SDK clears other kinds of data for other flags; here any other flag changes
            ' nothing yet still reports success.
            If DataFlag = 5 Then Users.Clear()
            Return True
        End Function
    End Class

End Namespace
