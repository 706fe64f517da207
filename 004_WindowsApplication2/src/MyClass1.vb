Public Class MyClass1
    Public Enum SensorType
        PRL578
        PRL578_YOYO
    End Enum

    ''' <summary>
    ''' yyMMddHHmmss followed by the first n digits of the milliseconds, so that stamps drawn 100 ms
    ''' apart differ when n is at least 1.
    ''' </summary>
    Public Shared Function GetYYMHDmmssMi(ByVal n As Integer) As String
        Dim stamp As Date = Now
        Return stamp.ToString("yyMMddHHmmss") & stamp.Millisecond.ToString("000").Substring(0, n)
    End Function

    ''' <summary>Today as yyyyMMdd.</summary>
    Public Shared Function zeroPaddedDate() As String
        Return Today.ToString("yyyyMMdd")
    End Function
End Class
