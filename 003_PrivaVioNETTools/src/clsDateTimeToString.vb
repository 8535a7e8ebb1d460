''' <summary>
''' Formats a millisecond count as hours:minutes:seconds: 3,723,000 ms gives h=1, m=2, secs=3 and
''' "1:02:03", and hours keep counting past 24.
''' </summary>
Public Class clsDateTimeToString
    Public Overloads Shared Function MSinTimeHMS(ByVal ms As Integer) As String
        Dim h As Integer = Math.Floor(ms / (60 * 60 * 1000))
        Dim m As Integer = Math.Floor((ms - h * (60 * 60 * 1000)) / (60 * 1000))
        Dim secs As Integer = (Math.Floor(ms / 1000) Mod 60)
        Dim s As String = [String].Format("{0:0}:{1:00}:{2:00}", h, m, secs)
        Return s
    End Function
End Class
