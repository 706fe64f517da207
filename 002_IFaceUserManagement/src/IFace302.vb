Imports zkemkeeper

''' <summary>
''' The iFace302 terminal, through its SDK (zkemkeeper): connection, users with their card numbers
''' and templates, kept in memory as the tables the form's grids bind to, and the card swipe event.
''' A card number of "0" on the terminal means no card; the user table holds "" for it.
''' </summary>
Public Class IFace302
    Private Const Port As Integer = 4370
    Private Const FaceIndex As Integer = 50
    ''' <summary>The terminal's own code for a user that is on it already.</summary>
    Private Const UserExists As Integer = -100

    Private WithEvents Sdk As New CZKEM
    Private ReadOnly UserInfo As New DataTable("UserInfo")
    Private ReadOnly UserFingerTmp As New DataTable("UserFingerTmp")
    Private _lastErrorCode As Integer

    Public Event CardSwiped(ByVal CardNumber As String)

    Public Structure Struct_Iface302Users
        Public UserID As String
        Public UserName As String
        Public UPassword As String
        Public Privilege As Integer
        Public isEnabled As Boolean
        Public CardNumber As String
    End Structure

    Public Structure Struct_IFace302FaceTmp
        Public TmpData As String
        Public TmpLength As Integer
    End Structure

    Public Sub New()
        UserInfo.Columns.Add("UserID", GetType(String))
        UserInfo.Columns.Add("UserName", GetType(String))
        UserInfo.Columns.Add("CardNumber", GetType(String))
        UserInfo.Columns.Add("IsEnabled", GetType(Boolean))
        UserInfo.Columns.Add("Privilege", GetType(Integer))
        UserInfo.PrimaryKey = {UserInfo.Columns("UserID")}
        UserFingerTmp.Columns.Add("UserID", GetType(String))
        UserFingerTmp.Columns.Add("TmpIndex", GetType(Integer))
        UserFingerTmp.Columns.Add("TmpLength", GetType(Integer))
        UserFingerTmp.Columns.Add("TmpData", GetType(String))
        UserFingerTmp.PrimaryKey = {UserFingerTmp.Columns("UserID"), UserFingerTmp.Columns("TmpIndex")}
    End Sub

    ''' <summary>The terminal's error code after the last call that failed.</summary>
    Public ReadOnly Property LastErrorCode As Integer
        Get
            Return _lastErrorCode
        End Get
    End Property

    ''' <summary>2^32: a card number the SDK hands over as a negative Int32 is this much too small.</summary>
    Public ReadOnly Property GetFourBytesLength As Long
        Get
            Return 4294967296L
        End Get
    End Property

    Public ReadOnly Property GetUserInfoDatatable As DataTable
        Get
            Return UserInfo
        End Get
    End Property

    ''' <summary>Finger templates (index 0 to 9) and the face template (index 50) of each user.</summary>
    Public ReadOnly Property GetUserFingerTmpDatatable As DataTable
        Get
            Return UserFingerTmp
        End Get
    End Property

    Private Function Failed() As Boolean
        Sdk.GetLastError(_lastErrorCode)
        Return False
    End Function

    ''' <summary>Connects and registers for the terminal's events, the card swipes among them.</summary>
    Public Function connectToMach(ByVal IP As String, ByVal MachNo As Integer) As Boolean
        If Not Sdk.Connect_Net(IP, Port) Then Return Failed()
        Sdk.RegEvent(MachNo, 65535)
        Return True
    End Function

    Public Sub DisConnect()
        Sdk.Disconnect()
    End Sub

    Public Sub DisAbleIFace302(ByVal MachNo As Integer)
        Sdk.EnableDevice(MachNo, False)
    End Sub

    Public Sub EnableIFace302(ByVal MachNo As Integer)
        Sdk.EnableDevice(MachNo, True)
    End Sub

    ''' <summary>
    ''' Reads every user of the terminal into the user table, with the finger and face templates when
    ''' ReadTemplates is set. ClearFirst empties the tables before, dropping users the terminal no
    ''' longer has; otherwise each user read replaces its row.
    ''' </summary>
    Public Sub ReadAllUserInfoToMemory(ByVal MachNo As Integer, ByVal ClearFirst As Boolean, ByVal ReadTemplates As Boolean)
        If ClearFirst Then
            UserInfo.Clear()
            UserFingerTmp.Clear()
        End If
        If Not Sdk.ReadAllUserID(MachNo) Then
            Failed()
            Throw New Exception("讀取使用者失敗 (錯誤碼 = " & _lastErrorCode & ")")
        End If
        If ReadTemplates Then Sdk.ReadAllTemplate(MachNo)
        Dim user As Struct_Iface302Users = Nothing
        Dim cardNumber As String = ""
        While Sdk.SSR_GetAllUserInfo(MachNo, user.UserID, user.UserName, user.UPassword, user.Privilege, user.isEnabled)
            Sdk.GetStrCardNumber(cardNumber)
            user.CardNumber = cardNumber
            Dim face As Nullable(Of Struct_IFace302FaceTmp) = Nothing
            If ReadTemplates Then
                For finger As Integer = 0 To 9
                    Dim flag, length As Integer
                    Dim data As String = ""
                    If Sdk.GetUserTmpExStr(MachNo, user.UserID, finger, flag, data, length) Then AddTemplate(user.UserID, finger, data, length)
                Next
                Dim faceData As String = ""
                Dim faceLength As Integer
                If Sdk.GetUserFaceStr(MachNo, user.UserID, FaceIndex, faceData, faceLength) Then face = New Struct_IFace302FaceTmp With {.TmpData = faceData, .TmpLength = faceLength}
            End If
            Insert_EditUserDT(user, face)
        End While
    End Sub

    ''' <summary>
    ''' Writes a user to the terminal, with its card number when SetCardNumber is set and its face
    ''' and finger templates when given. A user the terminal has already is refused unless
    ''' UpdateExisting is set. The user table follows what the terminal accepted.
    ''' </summary>
    Public Function Iface302InsertUser(ByVal MachNo As Integer, ByVal User As Struct_Iface302Users, ByVal FaceTmp As Nullable(Of Struct_IFace302FaceTmp),
                                       ByVal FingerTmps As Dictionary(Of Integer, String), ByVal SetCardNumber As Boolean, ByVal UpdateExisting As Boolean) As Boolean
        Dim name As String = "", password As String = ""
        Dim privilege As Integer
        Dim enabled As Boolean
        If Not UpdateExisting AndAlso Sdk.SSR_GetUserInfo(MachNo, User.UserID, name, password, privilege, enabled) Then
            _lastErrorCode = UserExists
            Return False
        End If
        If SetCardNumber AndAlso Not Sdk.SetStrCardNumber(If(User.CardNumber = "", "0", User.CardNumber)) Then Return Failed()
        If Not Sdk.SSR_SetUserInfo(MachNo, User.UserID, User.UserName, If(User.UPassword, ""), User.Privilege, User.isEnabled) Then Return Failed()
        If FingerTmps IsNot Nothing Then
            For Each template In FingerTmps
                If Not Sdk.SetUserTmpExStr(MachNo, User.UserID, template.Key, 1, template.Value) Then Return Failed()
                AddTemplate(User.UserID, template.Key, template.Value, template.Value.Length)
            Next
        End If
        If FaceTmp.HasValue AndAlso Not Sdk.SetUserFaceStr(MachNo, User.UserID, FaceIndex, FaceTmp.Value.TmpData, FaceTmp.Value.TmpLength) Then Return Failed()
        If Not SetCardNumber Then
            Dim cardNumber As String = ""
            Sdk.SSR_GetUserInfo(MachNo, User.UserID, name, password, privilege, enabled)
            Sdk.GetStrCardNumber(cardNumber)
            User.CardNumber = cardNumber
        End If
        Insert_EditUserDT(User, FaceTmp)
        Return True
    End Function

    ''' <summary>Adds the user to the user table, or replaces its row; the same for a face template.</summary>
    Public Sub Insert_EditUserDT(ByVal User As Struct_Iface302Users, ByVal FaceTmp As Nullable(Of Struct_IFace302FaceTmp))
        Dim row As DataRow = UserInfo.Rows.Find(User.UserID)
        If row Is Nothing Then
            row = UserInfo.NewRow
            row("UserID") = User.UserID
            UserInfo.Rows.Add(row)
        End If
        row("UserName") = User.UserName
        row("CardNumber") = If(User.CardNumber = "0", "", User.CardNumber)
        row("IsEnabled") = User.isEnabled
        row("Privilege") = User.Privilege
        If FaceTmp.HasValue Then AddTemplate(User.UserID, FaceIndex, FaceTmp.Value.TmpData, FaceTmp.Value.TmpLength)
    End Sub

    Private Sub AddTemplate(ByVal UserID As String, ByVal Index As Integer, ByVal Data As String, ByVal Length As Integer)
        Dim row As DataRow = UserFingerTmp.Rows.Find({UserID, Index})
        If row Is Nothing Then row = UserFingerTmp.Rows.Add(UserID, Index)
        row("TmpLength") = Length
        row("TmpData") = Data
    End Sub

    ''' <summary>Deletes a user and its templates from the terminal; throws when the terminal refuses.</summary>
    Public Sub DeleteUserInfo(ByVal MachNo As Integer, ByVal UserID As String)
        If Not Sdk.SSR_DeleteEnrollData(MachNo, UserID, 12) Then
            Failed()
            Throw New Exception("刪除使用者失敗 (錯誤碼 = " & _lastErrorCode & ")")
        End If
    End Sub

    ''' <summary>Deletes every user of the terminal, and empties the tables.</summary>
    Public Sub DeleteAllUserInfo(ByVal MachNo As Integer)
        If Not Sdk.ClearData(MachNo, 5) Then
            Failed()
            Throw New Exception("清除使用者失敗 (錯誤碼 = " & _lastErrorCode & ")")
        End If
        UserInfo.Clear()
        UserFingerTmp.Clear()
    End Sub

    Private Sub Sdk_OnHIDNum(ByVal CardNumber As Integer) Handles Sdk.OnHIDNum
        RaiseEvent CardSwiped(CardNumber.ToString)
    End Sub
End Class
