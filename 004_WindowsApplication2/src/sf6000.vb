Imports System.Runtime.InteropServices

''' <summary>
''' P/Invoke declarations for the SF1000T terminal's driver, SF6000.DLL, with the calls the recorder
''' makes. The structures' field order, types and SizeConst values fix the native memory layout.
''' </summary>
Public Class sf6000

    <StructLayout(LayoutKind.Sequential)> Public Structure HSF6000MachInfo
        Public stUserCount As UInt16
    End Structure

    ''' <summary>
    ''' 4 + 10 + 8 + 1 = 23 bytes, padded to 24 for the UInt32's 4-byte alignment; the bank is
    ''' 130 × 24 = 3120 bytes.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Public Structure HSF6000History
        Public stCardNo As UInt32
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=10)> Public stDate As String
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=8)> Public stTime As String
        Public stState As Byte
    End Structure

    <StructLayout(LayoutKind.Sequential)> Public Structure HSF6000HistoryBank
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=130)> Public his() As HSF6000History
    End Structure

    <DllImport("SF6000.DLL")> Public Shared Function OpenComm(ByVal str As String, ByVal TimeOutx As Integer) As Integer

    End Function

    <DllImport("SF6000.DLL")> Public Shared Sub CloseComm(ByVal str As String)

    End Sub

    <DllImport("SF6000.DLL")> Public Shared Sub CloseAllComm()

    End Sub

    <DllImport("SF6000.DLL")> Public Shared Function GetErrorCode() As Integer

    End Function

    <DllImport("SF6000.DLL")> Public Shared Function TimeOut() As Boolean

    End Function

    <DllImport("SF6000.DLL")> Public Shared Sub ReadMachInfo(ByVal No As UShort, ByRef MachInfo As HSF6000MachInfo)

    End Sub

    <DllImport("SF6000.DLL")> Public Shared Sub ReadHistory(ByVal No As UShort, ByRef HistoryBank As HSF6000HistoryBank)

    End Sub

    <DllImport("SF6000.DLL")> Public Shared Sub DeleteHistory(ByVal No As UShort)

    End Sub
End Class
