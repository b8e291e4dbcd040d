' The code hides its own strings behind GetString2: the table of hidden strings is not part of
' this program, and none is decoded here. GetString2 returns a marker that names the number it
' was asked for, with no regex, format-string, wildcard or path special character in it.
' CreateSymmetricAlgorithm returns the framework's AES.
Imports System.Security.Cryptography

Namespace AppResources
    Friend NotInheritable Class ResourceStrings

        Friend Shared Function GetString2(ByVal id As Integer) As String
            Return "ResourceString" & id.ToString()
        End Function

        Friend Shared Function CreateSymmetricAlgorithm() As SymmetricAlgorithm
            Return Aes.Create()
        End Function
    End Class
End Namespace
