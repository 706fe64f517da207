' Holds helpers that pass text through code page 950 (Big5) and build date and time strings.
' zeroPaddedDate makes the eight-digit year-month-day form that TaiwanDate takes as input, and
' TaiwanDate turns it into a Taiwan-era date with separators. zeropaddedTime and TimeWSeperator
' produce colon-separated clock strings.
Imports System.Data.SqlClient
Imports System.Text
Public Class functions
    Dim cn As New SqlConnection
    Dim cmd As New SqlCommand
    Dim dr As SqlDataReader


    Public Function UnicodetoBig5(ByVal strUnicode As String) As String
        'Function to convert Unicode to Big5 
        Dim strBig5 As String
        Dim unicodeenc As Byte() = Encoding.Unicode.GetBytes(strUnicode)
        ' Encodes to code page 950 and decodes straight back, so the result is still a .NET
        ' string. Characters that code page 950 cannot hold come back as fallback characters.
        Dim big5enc As Byte() = Encoding.Convert(Encoding.Unicode, Encoding.GetEncoding(950), unicodeenc)
        Dim big5dec As Encoding = Encoding.GetEncoding(950)
        strBig5 = big5dec.GetString(big5enc)
        Return strBig5
    End Function

    Public Function Big5toUnicode(ByVal strBig5 As String) As String
        'Function to convert Big5 to Unicode
        Dim strUnicode As String
        Dim unicodeenc As Byte() = Encoding.Unicode.GetBytes(strBig5)
        Dim big5enc As Byte() = Encoding.Convert(Encoding.Unicode, Encoding.GetEncoding(950), unicodeenc)
        Dim big5dec As Encoding = Encoding.GetEncoding(950)
        strUnicode = big5dec.GetString(big5enc)
        Return strUnicode
    End Function

    Public Function paybystore() As String
        Return ""
    End Function

    ''' <summary>
    ''' The result is always eight digits as yyyyMMdd, because month and day are padded to two
    ''' digits.
    ''' </summary>
    Public Shared Function zeroPaddedDate() As String
        Dim yr As String = Year(Today)
        Dim mth As String = CStr(Month(Today)).PadLeft(2, "0")
        Dim dy As String = CStr(Today.Day).PadLeft(2, "0")
        Return yr & mth & dy
    End Function

    Public Shared Function zeropaddedTime() As String
        Dim tm As Date = Now()
        ' Hour gives 0 to 23, so the result is 24-hour HH:mm:ss. Now is read once, so all three
        ' parts come from the same moment.
        Dim hr As String = CStr(Hour(tm)).PadLeft(2, "0")
        Dim mins As String = CStr(Minute(tm)).PadLeft(2, "0")
        Dim sec As String = CStr(Second(tm)).PadLeft(2, "0")
        Return [String].Concat(hr, ":", mins, ":", sec)
    End Function

    Public Shared Function TaiwanDate(ByVal dateStr As String, Optional ByVal dateSeperator As Char = "-"c) As String
        ' Needs at least eight characters with four leading digits, or Substring or CInt throws.
        ' The year is shifted by 1911 and padded to three digits, so 1999 becomes 088.
        Dim year As String = CStr(CInt(dateStr.Substring(0, 4)) - 1911).PadLeft(3, "0")
        Dim month As String = dateStr.Substring(4, 2)
        Dim day As String = dateStr.Substring(6, 2)
        Return [String].Concat(year, dateSeperator, month, dateSeperator, day)
    End Function

    Public Shared Function TimeWSeperator(ByVal timeStr As String, Optional ByVal timeSeperator As Char = ":"c) As String
        ' The first two characters are the hours and the rest are the minutes, so "1430" gives
        ' "14:30". Input shorter than two characters throws.
        Dim hrs As String = timeStr.Substring(0, 2)
        Dim mins As String = timeStr.Substring(2)
        Return hrs & timeSeperator & mins

    End Function
End Class
