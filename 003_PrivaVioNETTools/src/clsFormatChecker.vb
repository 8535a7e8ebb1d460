Public Class clsFormatChecker
    ''' <summary>
    ''' Any format the Guid constructor accepts counts as valid. Nothing or any parse error returns
    ''' False.
    ''' </summary>
    Public Shared Function IsValidGUID(ByVal strGUID As String) As Boolean
        Try
            Dim id As New Guid(strGUID)
            Return True
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Nothing or an empty string returns False. The top-level domain must be 2 to 4 letters, so
    ''' longer ones are rejected.
    ''' </summary>
    Public Shared Function IsEmail(ByVal Email As String) As Boolean
        If Not Email Is Nothing AndAlso Email.Length > 0 Then
            Return System.Text.RegularExpressions.Regex.IsMatch(Email, "^[A-Za-z0-9._%-]+@[A-Za-z0-9.-]+\.[A-Za-z]{2,4}$")
        Else
        End If
    End Function
    ''' <summary>
    ''' tauscht in einem Dateinamen alle nicht unterstützten Zeichen (\ / : * ? " < > |) um
    ''' default ist als Stellvertreter _  (unterstrich)
    ''' </summary>
    ''' <param name="fil"></param>
    ''' <param name="replChar"></param>
    ''' <returns></returns>
    Public Shared Function ReplaceInvalidFileChars(fil As String, Optional ByVal replChar As Char = "_"c) As String
        Try
            ' The character class also holds a space, so spaces are replaced too. Example: "a
            ' b?.txt" gives "a_b_.txt".
            Return System.Text.RegularExpressions.Regex.Replace(fil, "[ \\ / : * ? "" < > |]", replChar)
        Catch ex As Exception
            Return fil
        End Try
    End Function
End Class
