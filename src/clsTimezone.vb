''' <summary>
''' The local time zone's offset from UTC, for the Date header.
''' </summary>
Public Class clsTimezone

    ''' <summary>
    ''' The offset now, as RFC 2822 writes it: "+1000", "-0530", "+0000".
    ''' </summary>
    Public Function GetTimezoneBias() As String
        Dim Offset As TimeSpan = TimeZoneInfo.Local.GetUtcOffset(Now)
        Dim Sign As String = If(Offset < TimeSpan.Zero, "-", "+")
        Offset = Offset.Duration
        Return Sign & Offset.Hours.ToString("00") & Offset.Minutes.ToString("00")
    End Function

End Class
