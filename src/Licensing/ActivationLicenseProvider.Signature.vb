' Checks a signed license blob against an RSA key that is built on first use from an embedded,
' encrypted resource. The key lives in the shared KeyStore field, so the resource is read,
' decrypted in CBC mode and parsed only while KeyStore is Nothing. The blob is then split into a
' length-prefixed part and the remaining bytes, and both go to VerifySignature. Any exception
' leads to False.
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.Security.Cryptography

Namespace Licensing
Partial Friend Class ActivationLicenseProvider
    Inherits LicenseProvider
    Partial Friend Class EvaluationOptions
        Friend Shared KeyStore As CustomRsa

        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function IsLicenseValid(e As Byte()) As Boolean
            Try
                Try
                    ' Errors while building the key are swallowed by the inner Catch, so checking
                    ' still goes on with whatever KeyStore holds.
                    If KeyStore Is Nothing Then
                        Dim r = New IO.BinaryReader(GetType(ActivationLicenseProvider).Assembly.GetManifestResourceStream(AppResources.ResourceStrings.GetString2(22784)))
                        r.BaseStream.Position = 0
                        Dim asm = r.ReadBytes(CInt(r.BaseStream.Length))

                        ' placeholder key material
                        Dim key As Byte() = New Byte(31) {}
                        Dim iv As Byte() = New Byte(15) {}

                        Dim bytDek = AppResources.ResourceStrings.CreateSymmetricAlgorithm()
                        bytDek.Mode = CipherMode.CBC
                        Dim r1 = bytDek.CreateDecryptor(key, iv)
                        Dim stmDec1 = New MemoryStream
                        Dim encStream1 = New CryptoStream(stmDec1, r1, CryptoStreamMode.Write)

                        encStream1.Write(asm, 0, asm.Length)
                        encStream1.FlushFinalBlock()
                        Dim dLicense = stmDec1.ToArray
                        stmDec1.Close()
                        encStream1.Close()
                        r.Close()

                        KeyStore = New CustomRsa(1024)
                        Dim inx = 0
                        KeyStore.Modulus = New BigNumber(ReadBlock(inx, dLicense))
                        KeyStore.PublicExponent = New BigNumber(ReadBlock(inx, dLicense))
                        ' Bytes left after the modulus and exponent are read as the private
                        ' components in the order P, Q, DP, DQ, InverseQ, D, which must match the
                        ' resource layout.
                        If inx < dLicense.Length - 1 Then
                            KeyStore.P = New BigNumber(ReadBlock(inx, dLicense))
                            KeyStore.Q = New BigNumber(ReadBlock(inx, dLicense))
                            KeyStore.DP = New BigNumber(ReadBlock(inx, dLicense))
                            KeyStore.DQ = New BigNumber(ReadBlock(inx, dLicense))
                            KeyStore.InverseQ = New BigNumber(ReadBlock(inx, dLicense))
                            KeyStore.D = New BigNumber(ReadBlock(inx, dLicense))
                        End If
                    End If
                Catch
                End Try

                If e Is Nothing Then Return False
                Dim lm = New MemoryStream(e)
                Dim lr = New BinaryReader(lm)
                lm.Position = 0
                ' The layout is a 4-byte little-endian length n, then n bytes (l7), then the rest
                ' (l8); a 100-byte blob with n = 40 gives 40 and 100 - 4 - 40 = 56 bytes.
                Dim ln = lr.ReadInt32
                Dim l7 = lr.ReadBytes(ln)
                Dim l8 = lr.ReadBytes(CInt(lm.Length - 4 - l7.Length))
                lr.Close()
                ' The remainder l8 is passed before the prefixed part l7.
                If ActivationLicenseProvider.VerifySignature(KeyStore, l8, l7) Then Return True
                Return False
            Catch
                Return False
            End Try
        End Function
    End Class
End Class
End Namespace
