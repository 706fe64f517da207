''' <summary>
''' Searches the local machine's Plug and Play entities through WMI and returns the first name
''' containing VDevName, also requiring the device ID to contain the SensorVIDPID setting when that
''' setting is non-blank; returns an empty string when nothing matches.
''' </summary>
Public Class Device
    Public Shared Function GetDevices(VDevName As String) As String
        Dim sname As String = "."
        Dim objWMIService = GetObject("winmgmts:\\" + sname + "\root\cimv2")
        Dim objItems = objWMIService.ExecQuery("Select * from Win32_PnPEntity")
        Dim tname As String = ""
        Dim pname As String = ""
        For Each objItem As Object In objItems
            ' Entries whose Name is DBNull are skipped rather than compared.
            If IsDBNull(objItem.Name) Then
            Else
                tname = objItem.name
                If My.Settings.SensorVIDPID.Trim.Length > 0 Then
                    pname = objItem.pnpDeviceId
                    If Not (tname.Contains(VDevName) And pname.Contains(My.Settings.SensorVIDPID)) Then
                        Continue For
                    End If
                    Return tname
                Else
                    If tname.Contains(VDevName) Then
                        Return tname
                    End If
                End If

            End If
        Next
        Return ""
    End Function
End Class
