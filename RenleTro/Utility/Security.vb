Namespace RenleTro.Utility

    ''' <summary>Hashing helpers. The names inside are fully qualified so that no caller's System.Security is shadowed here.</summary>
    Public NotInheritable Class Security

        Private Sub New()
        End Sub

        ''' <summary>HMAC-SHA256 of the UTF-8 text keyed with the UTF-8 key, as Base64 (Nothing counts as empty).</summary>
        Public Shared Function EncryptStringHMACSHA256AsBase64(text As String, key As String) As String
            Dim utf8 As Global.System.Text.Encoding = Global.System.Text.Encoding.UTF8
            Using hmac As New Global.System.Security.Cryptography.HMACSHA256(utf8.GetBytes(If(key, String.Empty)))
                Return Global.System.Convert.ToBase64String(hmac.ComputeHash(utf8.GetBytes(If(text, String.Empty))))
            End Using
        End Function

    End Class

End Namespace
