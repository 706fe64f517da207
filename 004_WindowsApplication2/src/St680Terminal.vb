' Declares the native functions exported by ST680.DLL, plus the Windows GetLocalTime call,
' together with the fixed-layout structures those functions read and write. Each structure uses
' sequential layout, so its fields sit in memory in declaration order with natural alignment
' padding, and the unmanaged side sees that exact byte image. Reordering, adding or retyping any
' field shifts the offsets that native code reads. Many calls take a UShort No as their first
' argument. Most calls return nothing, so results come back through structures passed ByRef, which
' the native side receives as a pointer to a buffer.
Imports System.Runtime.InteropServices

Public Class St680Terminal

    ''' <summary>
    ''' Two UShorts fill offsets 0-3, the two 400-byte text buffers fill 4-803 and the six date
    ''' UShorts fill 804-815, for 816 bytes. No declaration in this class takes this structure.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Public Structure HFPData
        Public UserID As UShort
        Public AdminID As UShort
        ''' <summary>
        ''' ByValTStr embeds a fixed buffer inline. With the default ANSI character set, SizeConst
        ''' counts bytes and one byte holds the terminating null, so a longer string is cut to 399
        ''' characters.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=400)> Public Image1 As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=400)> Public Image2 As String

        Public Year As UShort
        Public Month As UShort
        Public Day As UShort
        Public Hour As UShort
        Public Min As UShort
        Public Sec As UShort
    End Structure

    ''' <summary>
    ''' stCardNo takes offsets 0-3 and FingerprintNo takes 4. One padding byte puts UserID at 6 and
    ''' AdminID at 8, the images take 10-809 and the date parts 810-821. The size is rounded up to
    ''' 824 for the UInt32's 4-byte alignment.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Public Structure HSF6000AFPUser
        Public stCardNo As UInt32
        Public FingerprintNo As Byte
        Public UserID As UShort
        Public AdminID As UShort
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=400)> Public Image1 As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=400)> Public Image2 As String

        Public Year As UInt16
        Public Month As UInt16
        Public Day As UInt16
        Public Hour As UInt16
        Public Min As UInt16
        Public Sec As UInt16
    End Structure

    ''' <summary>
    ''' The card number takes offsets 0-3, the 12-byte name 4-15 and the three bytes 16-18. The size
    ''' is padded to 20.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Public Structure HSF6000FPUser
        Public stCardNo As UInt32
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=12)> Public stName As String
        Public stFPCount As Byte
        Public stReserve As Byte
        Public stTimeZone As Byte
    End Structure

    <StructLayout(LayoutKind.Sequential)> Public Structure HSF6000FPUserBank
        ''' <summary>
        ''' ByValArray embeds exactly 50 elements inline, 1000 bytes. ReadFPUser passes the bank
        ''' ByRef, so it is marshaled inward as well, and the array should already hold 50 elements
        ''' (ReDim User(49)); a different length makes the marshaler throw.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=50)> Public User() As HSF6000FPUser
    End Structure

    ''' <summary>
    ''' The three text buffers (10+10+8 bytes) plus stState make 29 bytes. There is no padding
    ''' because every field is byte-aligned.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Public Structure HSF6000History
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=10)> Public stData As String
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=10)> Public stDate As String
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=8)> Public stTime As String
        Public stState As Byte
    End Structure

    <StructLayout(LayoutKind.Sequential)> Public Structure HSF6000HistoryBank
        ''' <summary>
        ''' 130 records of 29 bytes give 3770 bytes. ReadHistory and ReadMemory both fill this bank,
        ''' and the array needs exactly 130 elements.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=130)> Public Records() As HSF6000History
    End Structure

    ''' <summary>
    ''' Five single bytes make a 5-byte structure. No declaration here takes it.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Public Structure HSF6000LastError
        Public stType As Byte
        Public stCode1 As Byte
        Public stCode2 As Byte
        Public stCode3 As Byte
        Public stCode4 As Byte
    End Structure

    ''' <summary>
    ''' Seven single bytes per entry, with no padding.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Public Structure HSF6000Light
        Public No2 As Byte
        Public Week As Byte
        Public stSHour As Byte
        Public stSMin As Byte
        Public stEHour As Byte
        Public stEMin As Byte
        Public stState As Byte
    End Structure

    <StructLayout(LayoutKind.Sequential)> Public Structure HSF6000LightBank
        ''' <summary>
        ''' 40 entries of 7 bytes give 280 bytes, passed ByRef to WriteLight.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=40)> Public Light() As HSF6000Light
    End Structure

    ''' <summary>
    ''' stType takes offsets 0-9, and two padding bytes put Version at 12. stFPUserCount takes 16-25
    ''' and the two counts sit at 26 and 28. The size is rounded up to 32.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Public Structure HSF6000MachInfo
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=10)> Public stType As String
        Public Version As UInt32
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=10)> Public stFPUserCount As String
        Public stHistoryCount As UInt16
        Public stUserCount As UInt16
    End Structure

    ''' <summary>
    ''' The 26 single bytes take offsets 0-25, so stPassword lands at 26 with no padding. Seven more
    ''' bytes take 28-34 and the 13-byte stReserve takes 35-47, for 48 bytes in total.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Public Structure HSF6000Parameter
        Public stAlarm As Byte
        Public stAntiDuress As Byte
        Public stDoorOpen As Byte
        Public stAntiTamper As Byte
        Public stButton As Byte
        Public stBeep As Byte
        Public stPrint As Byte
        Public stOpenMode As Byte
        Public stAntiPass As Byte
        Public stDisplayMode As Byte
        Public stSubMachCheckTZ As Byte
        Public stAlarmTime As Byte
        Public stAntiDuressTime As Byte
        Public stDetectDoorTime As Byte
        Public stOpenDoorTime As Byte
        Public stErrorDelay As Byte
        Public stButtonTZ As Byte
        Public stLockTZ As Byte
        Public stUnLockTZ As Byte
        Public stSecurityTZ As Byte
        Public stReserve01 As Byte
        Public stMaxError As Byte
        Public stAntiDuressCdoe As Byte
        Public stMainMachSite As Byte
        Public stCheckSumMode As Byte
        Public stReserve02 As Byte
        ''' <summary>
        ''' Private only hides the field from other .NET code. It still occupies offsets 26-27 in
        ''' the marshaled image, so ReadParameter fills it and WriteParameter sends it.
        ''' </summary>
        Private stPassword As UInt16
        Public stSecurity As Byte
        Public stMachOpenDoor As Byte
        Public stReserve03 As Byte
        Public stReserve04 As Byte
        Public stReserve05 As Byte
        Public stReserve06 As Byte
        Public stRecordRange As Byte

        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=13)> Public stReserve As String
    End Structure

    <StructLayout(LayoutKind.Sequential)> Public Structure HSF6000Ring
        Public No3 As Byte
        Public Week As Byte
        Public stHour As Byte
        Public stMin As Byte
    End Structure

    <StructLayout(LayoutKind.Sequential)> Public Structure HSF6000RingBank
        ''' <summary>
        ''' 40 entries of 4 bytes give 160 bytes, passed ByRef to WriteRing.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=40)> Public Ring() As HSF6000Ring
    End Structure

    ''' <summary>
    ''' 4+4+1 = 9 bytes, padded to 12 by the UInt32 alignment.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Public Structure HSF6000User
        Public stCardNo As UInt32
        Public stPassword As UInt32
        Public stTimeZone As Byte
    End Structure

    <StructLayout(LayoutKind.Sequential)> Public Structure HSF6000UserBank
        Public No As UInt32
        ''' <summary>
        ''' No takes offsets 0-3, then 3000 entries of 12 bytes take 36000. Each ReadSCardUser call
        ''' therefore copies 36004 bytes each way, and the array must hold 3000 elements.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=3000)> Public Users() As HSF6000User
    End Structure

    <StructLayout(LayoutKind.Sequential)> Public Structure HST680Status
        ''' <summary>
        ''' Three inline bytes hold at most two characters, because the last byte is the terminating
        ''' null. With stType the structure is 4 bytes.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=3)> Public stByte As String
        Public stType As Byte
    End Structure

    ''' <summary>
    ''' Eight UShorts in the order of Win32 SYSTEMTIME, 16 bytes. Dim fields in a Structure are
    ''' Public, so callers can read and set them.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Public Structure SystemTime
        Dim wYear As UShort
        Dim wMonth As UShort
        Dim wDayOfWeek As UShort
        Dim wDay As UShort
        Dim wHour As UShort
        Dim wMinute As UShort
        Dim wSecond As UShort
        Dim wMilliseconds As UShort
    End Structure

    ''' <summary>
    ''' The empty bodies never run: DllImport routes each call to the export with the method's name.
    ''' GetLocalTime fills t with the local clock.
    ''' </summary>
    <DllImport("kernel32.dll")> Public Shared Sub GetLocalTime(ByRef t As SystemTime)

    End Sub

    <DllImport("ST680.DLL")> Public Shared Sub ReadStatus(ByVal No As UShort, ByRef st As HST680Status)

    End Sub

    ''' <summary>
    ''' The StringBuilder is marshaled as a writable ANSI buffer. Its capacity should be at least
    ''' len so the native side has room to write.
    ''' </summary>
    <DllImport("ST680.DLL")> Public Shared Sub GetDllVersion(ByVal str As System.Text.StringBuilder, ByVal len As Integer)

    End Sub

    ''' <summary>
    ''' String parameters in these declarations go out as null-terminated ANSI strings, the VB
    ''' default for DllImport.
    ''' </summary>
    <DllImport("ST680.DLL")> Public Shared Function OpenComm(ByVal str As String, ByVal TimeOutx As Integer) As Integer

    End Function

    <DllImport("ST680.DLL")> Public Shared Sub CloseComm(ByVal str As String)

    End Sub

    <DllImport("ST680.DLL")> Public Shared Sub CloseAllComm()

    End Sub

    <DllImport("ST680.DLL")> Public Shared Function GetErrorCode() As Integer

    End Function

    ''' <summary>
    ''' A Boolean return is marshaled as a 4-byte Win32 BOOL, where nonzero means True. TestMach
    ''' returns the same way.
    ''' </summary>
    <DllImport("ST680.DLL")> Public Shared Function TimeOut() As Boolean

    End Function

    <DllImport("ST680.DLL")> Public Shared Sub SCardUserAgentClear()

    End Sub

    <DllImport("ST680.DLL")> Public Shared Sub ReadDateTime(ByVal No As UShort, ByRef t As SystemTime)

    End Sub

    ''' <summary>
    ''' Takes the same SystemTime layout that GetLocalTime and ReadDateTime fill, so their output
    ''' can be passed here unchanged.
    ''' </summary>
    <DllImport("ST680.DLL")> Public Shared Sub WriteDateTime(ByVal No As UShort, ByRef t As SystemTime)

    End Sub

    <DllImport("ST680.DLL")> Public Shared Sub WriteDateTimeNow(ByVal No As UShort)

    End Sub

    <DllImport("ST680.DLL")> Public Shared Sub ReadMachInfo(ByVal No As UShort, ByRef MachInfo As HSF6000MachInfo)

    End Sub

    <DllImport("ST680.DLL")> Public Shared Sub DirectAction(ByVal No As UShort, ByVal Command As UShort)

    End Sub

    <DllImport("ST680.DLL")> Public Shared Function TestMach(ByVal No As UShort) As Boolean

    End Function

    <DllImport("ST680.DLL")> Public Shared Sub ReadParameter(ByVal No As UShort, ByRef Parameter As HSF6000Parameter)

    End Sub

    <DllImport("ST680.DLL")> Public Shared Sub ReadHistory(ByVal No As UShort, ByRef HistoryBank As HSF6000HistoryBank)

    End Sub

    <DllImport("ST680.DLL")> Public Shared Sub DeleteHistory(ByVal No As UShort)

    End Sub

    <DllImport("ST680.DLL")> Public Shared Sub ReadMemory(ByVal No As UShort, ByVal bank As UShort, ByRef HistoryBank As HSF6000HistoryBank)

    End Sub

    <DllImport("ST680.DLL")> Public Shared Sub ReadSCardUser(ByVal No As UShort, ByVal bank As UShort, ByRef UserBank As HSF6000UserBank)

    End Sub

    <DllImport("ST680.DLL")> Public Shared Sub DeleteAllUser(ByVal No As UShort)

    End Sub

    ''' <summary>
    ''' SCardUserAgentAdd and SCardUserAgentClear take no machine number; of the three
    ''' SCardUserAgent calls, only SCardUserAgentWrite names one. pwd is a UShort here, while
    ''' HSF6000User.stPassword is a UInt32.
    ''' </summary>
    <DllImport("ST680.DLL")> Public Shared Sub SCardUserAgentAdd(ByVal CardNo As UInt32, ByVal pwd As UShort, ByVal timezone As Byte)

    End Sub

    <DllImport("ST680.DLL")> Public Shared Sub SCardUserAgentWrite(ByVal No As UShort, ByVal ErrorTimes As UShort)

    End Sub

    <DllImport("ST680.DLL")> Public Shared Sub WriteParameter(ByVal No As UShort, ByRef Parameter As HSF6000Parameter)

    End Sub

    ''' <summary>
    ''' Display goes out as an ANSI string. ECNo and LED are passed by value.
    ''' </summary>
    <DllImport("ST680.DLL")> Public Shared Sub WriteExpandCode(ByVal No As UShort, ByVal ECNo As UInt32, ByVal Display As String, ByVal LED As UShort)

    End Sub

    <DllImport("ST680.DLL")> Public Shared Sub WriteRing(ByVal No As UShort, ByRef RingBank As HSF6000RingBank)

    End Sub

    <DllImport("ST680.DLL")> Public Shared Sub WriteLight(ByVal No As UShort, ByRef LightBank As HSF6000LightBank)

    End Sub

    <DllImport("ST680.DLL")> Public Shared Sub ReadFPUser(ByVal No As UShort, ByVal bank As UShort, ByRef FPUserBank As HSF6000FPUserBank)

    End Sub

    <DllImport("ST680.DLL")> Public Shared Sub DeleteFPUser(ByVal No As UShort, ByVal Card As UInt32)

    End Sub

    <DllImport("ST680.DLL")> Public Shared Sub DeleteAllFPUser(ByVal No As UShort)

    End Sub

    <DllImport("ST680.DLL")> Public Shared Sub ModifyFPUser(ByVal No As UShort, ByVal Card As UInt32, ByVal Name As String, ByVal TZ As UShort)

    End Sub

    ''' <summary>
    ''' ReadFPImage and WriteFPImage both pass AFPUser ByRef, so the 824-byte structure is copied in
    ''' and out on each call.
    ''' </summary>
    <DllImport("ST680.DLL")> Public Shared Sub ReadFPImage(ByVal No As UShort, ByVal Card As UInt32, ByVal FPNo As Byte, ByRef AFPUser As HSF6000AFPUser)

    End Sub

    <DllImport("ST680.DLL")> Public Shared Sub WriteFPImage(ByVal No As UShort, ByVal Card As UInt32, ByVal FPNo As Byte, ByRef AFPUser As HSF6000AFPUser)

    End Sub
End Class
