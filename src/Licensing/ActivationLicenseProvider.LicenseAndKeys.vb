Imports System.ComponentModel
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports IntelliLock.Licensing

Namespace Licensing
Partial Friend Class ActivationLicenseProvider
    Inherits LicenseProvider

    Shared Sub New()
        ProtectionEntropy = Encoding.UTF8.GetBytes("FenvoVia.PackandShip.LicenseRecord")
        ProtectionSalt = New Byte() {&H52, &H65, &H6E, &H6C, &H65, &H54, &H72, &H6F, &H2E, &H46, &H65, &H6E, &H76, &H6F, &H56, &H69}
        DefaultProductName = "FenvoVia"
        ProductName = "PackandShip"
    End Sub

    Public Overrides Function GetLicense(ByVal context As LicenseContext, ByVal type As Type, ByVal instance As Object, ByVal allowExceptions As Boolean) As License
        Return New ActivationLicense(type)
    End Function

    ''' <summary>
    ''' The licence of the program. IsActivated loads the stored record, checks its key against the
    ''' keys generated for this machine and its signed licence, and otherwise asks the activation
    ''' service. Any failure means not activated.
    ''' </summary>
    Friend Class ActivationLicense
        Inherits License

        Private ReadOnly _ownerType As Type

        Friend Sub New(ownerType As Type)
            _ownerType = ownerType
        End Sub

        Public Overrides ReadOnly Property LicenseKey As String
            Get
                Return GenerateKey(True, True, True, True, True, True, True)
            End Get
        End Property

        Public Overrides Sub Dispose()
            ExpiryTimerHelper.DisposeTimer()
        End Sub

        Friend Function IsActivated() As Boolean
            Try
                Dim record As LicenseRecord = Nothing
                LoadLicenseFromRegistry(record, Nothing, True)
                LoadLicenseFromAssemblyFolder(record, _ownerType, ProductName)
                LoadLicenseFromCommonData(record, Nothing, True)
                If record Is Nothing OrElse Not IsRecordValid(record) Then
                    record = Activate(record)
                End If
                Dim options As EvaluationOptions = CreateOptions(record.LicenseKey)
                If Not options.LoadLicense(record.License) Then Return False
                If Not options.IsFullVersion Then
                    ExpiryTimerHelper.Start(options)
                    If ExpiryTimerHelper.IsExpired Then Return False
                End If
                Return True
            Catch
                Return False
            End Try
        End Function

        Private Shared Function IsRecordValid(record As LicenseRecord) As Boolean
            Dim first, second, third, fourth, fifth, sixth As Boolean
            Dim options As EvaluationOptions = CreateOptions(record.LicenseKey)
            If Not CheckLicenseKey(options.MismatchAllowance, options, second, third, fourth, fifth, first, sixth) Then Return False
            Return EvaluationOptions.IsLicenseValid(record.License)
        End Function

        ''' <summary>
        ''' Sends this machine's key to the activation service and stores a signed reply. A reply
        ''' that IsLicenseValid refuses, or a failed call, throws or gives Nothing.
        ''' </summary>
        Private Function Activate(stored As LicenseRecord) As LicenseRecord
            Dim key As String = GenerateKey(True, True, True, True, True, True, True)
            Dim reply As Byte() = New ActivationClient(App.Configuration.ActivationServiceUrl).Activate2(Encoding.Unicode.GetBytes(key))
            If Not EvaluationOptions.IsLicenseValid(reply) Then Return Nothing
            Dim record As New LicenseRecord() With {.LicenseKey = key, .License = reply, .Revision = If(stored Is Nothing, 0, stored.Revision) + 1}
            SaveLicense(record, _ownerType, True, ProductName)
            Return record
        End Function

        Private Shared Function CreateOptions(key As String) As EvaluationOptions
            Return New EvaluationOptions() With {.LicenseKey = key, .CheckFirstSegment = True, .CheckSecondSegment = True, .CheckThirdSegment = True, .CheckFourthSegment = True, .CheckFifthSegment = True, .CheckSixthSegment = True}
        End Function
    End Class

    ''' <summary>
    ''' A stored licence: its revision, the key it was issued for and the signed licence blob,
    ''' kept as Base64 of the AES-encrypted record with a key derived from the entropy and salt.
    ''' </summary>
    Friend Class LicenseRecord
        Friend Revision As Integer
        Friend LicenseKey As String = ""
        Friend License As Byte() = New Byte() {}

        Friend Sub LoadFromProtected(text As String, entropy As Byte(), salt As Byte())
            Dim plain As Byte() = Transform(Convert.FromBase64String(text), entropy, salt, False)
            Using reader As New BinaryReader(New MemoryStream(plain), Encoding.UTF8)
                Revision = reader.ReadInt32()
                LicenseKey = reader.ReadString()
                License = reader.ReadBytes(reader.ReadInt32())
            End Using
        End Sub

        Friend Function ToProtectedString(entropy As Byte(), salt As Byte()) As String
            Dim stream As New MemoryStream()
            Using writer As New BinaryWriter(stream, Encoding.UTF8)
                writer.Write(Revision)
                writer.Write(LicenseKey)
                writer.Write(License.Length)
                writer.Write(License)
            End Using
            Dim plain As Byte() = stream.ToArray()
            Return Convert.ToBase64String(Transform(plain, entropy, salt, True))
        End Function

        Private Shared Function Transform(data As Byte(), entropy As Byte(), salt As Byte(), encrypt As Boolean) As Byte()
            Using derive As New Rfc2898DeriveBytes(entropy, salt, 1000)
                Using algorithm As SymmetricAlgorithm = AppResources.ResourceStrings.CreateSymmetricAlgorithm()
                    algorithm.Key = derive.GetBytes(32)
                    algorithm.IV = derive.GetBytes(16)
                    Dim transformer As ICryptoTransform = If(encrypt, algorithm.CreateEncryptor(), algorithm.CreateDecryptor())
                    Return transformer.TransformFinalBlock(data, 0, data.Length)
                End Using
            End Using
        End Function
    End Class

    Partial Friend Class EvaluationOptions
        Friend LicenseKey As String
        Friend CheckFirstSegment, CheckSecondSegment, CheckThirdSegment, CheckFourthSegment, CheckFifthSegment, CheckSixthSegment As Boolean
        Friend MismatchAllowance As Integer
        Friend CustomData As New Dictionary(Of String, String)
        Friend AdditionalLines As New Dictionary(Of String, String)

        Friend Flag00, Flag01, Flag05, Flag06, Flag07, Flag08, Flag09, Flag10, Flag11, Flag12, Flag13, Flag16, Flag17, Flag18, Flag19, Flag21 As Boolean
        Friend Flag26, Flag27, Flag29, Flag31, Flag33, Flag35, Flag37, Flag39, Flag41, Flag42, Flag44, Flag47, Flag48, Flag49 As Boolean
        Friend Flag51, Flag52, Flag53, Flag54, Flag55, Flag67 As Boolean
        Friend UseAlternateText, IsFullVersion, UseUsageLimit, ShutdownOnExpire, ShowDaysMessage, ShowExpiredMessage, ShowUsageMessage As Boolean
        Friend PrimaryText, AlternateText, Text15, Text20, Text23, Text58, Text59, Text60, Text62, Text63, Text64, Text65, Text66, Text69, Text70 As String
        Friend DaysMessage, ExpiredMessage, UsageMessage As String
        Friend Number22, Number24, Number25, Number32, Number34, Number38, Number68, DayLimit, UsageLimit As Integer
        ''' <summary>
        ''' The end of a licence that is not a full version.
        ''' </summary>
        Friend TrialPeriod As Date
    End Class

#Region "Keys"
    ''' <summary>
    ''' The key for this machine: the hardware ID of the checked parts with the product name,
    ''' hashed into six groups of four characters.
    ''' </summary>
    Friend Shared Function GenerateKey(second As Boolean, third As Boolean, fourth As Boolean, fifth As Boolean, first As Boolean, sixth As Boolean, withSeparators As Boolean) As String
        Return FormatKey(HardwareID.GetHardwareID(first, second, third, fourth, fifth, sixth) & ProductName, withSeparators)
    End Function

    ''' <summary>
    ''' The key of a licence issued under the default product name.
    ''' </summary>
    Friend Shared Function GenerateAlternateKey(second As Boolean, third As Boolean, fourth As Boolean, fifth As Boolean, first As Boolean, sixth As Boolean, withSeparators As Boolean) As String
        Return FormatKey(HardwareID.GetHardwareID(first, second, third, fourth, fifth, sixth) & DefaultProductName, withSeparators)
    End Function

    ''' <summary>
    ''' The key from the parts that the station shows as its ID (processor, mainboard, BIOS), which
    ''' survive a new disk or network card.
    ''' </summary>
    Friend Shared Function GenerateFallbackKey(second As Boolean, third As Boolean, fourth As Boolean, fifth As Boolean, first As Boolean, sixth As Boolean, withSeparators As Boolean) As String
        Return FormatKey(GetMachineKey() & ProductName, withSeparators)
    End Function

    ''' <summary>
    ''' The station ID as the activation label shows it.
    ''' </summary>
    Friend Shared Function GetMachineKey() As String
        Return HardwareID.GetHardwareID(True, False, True, True, False, False)
    End Function

    ''' <summary>
    ''' The third segment may carry the product's own code in place of the machine's.
    ''' </summary>
    Friend Shared Function IsValidThirdSegment(segment As String) As Boolean
        Return segment = FormatKey(ProductName, False).Substring(0, 4)
    End Function

    ''' <summary>
    ''' The fifth segment may carry the default product's code in place of the machine's.
    ''' </summary>
    Friend Shared Function IsValidFifthSegment(segment As String) As Boolean
        Return segment = FormatKey(DefaultProductName, False).Substring(0, 4)
    End Function

    Private Shared Function FormatKey(source As String, withSeparators As Boolean) As String
        Dim hash As Byte()
        Using sha As SHA256 = SHA256.Create()
            hash = sha.ComputeHash(Encoding.UTF8.GetBytes(source))
        End Using
        Dim hex As String = BitConverter.ToString(hash, 0, 12).Replace("-", "")
        Dim groups As New List(Of String)
        For i As Integer = 0 To 5
            groups.Add(hex.Substring(i * 4, 4))
        Next
        Return String.Join(If(withSeparators, "-", ""), groups)
    End Function
#End Region

#Region "Storage"
    Friend NotInheritable Class LicensePaths
        Friend Shared ReadOnly RegistryRoot As String = "Software\FenvoVia\"
        Friend Shared ReadOnly AlternateRegistryRoot As String = "Software\Wow6432Node\FenvoVia\"
        Friend Shared ReadOnly CommonDataFolder As String = Path.DirectorySeparatorChar & "FenvoVia" & Path.DirectorySeparatorChar
    End Class

    Friend Shared Function ReadKeyFromFolder(folder As String, name As String) As String
        Dim file As String = Path.Combine(folder, name & ".lic")
        If Not IO.File.Exists(file) Then Return Nothing
        Return Encoding.Unicode.GetString(ReadFileBytes(file))
    End Function

    Friend Shared Sub WriteKeyToFolder(folder As String, name As String, key As String)
        IO.File.WriteAllBytes(Path.Combine(folder, name & ".lic"), Encoding.Unicode.GetBytes(key))
    End Sub

    Friend Shared Function ReadFileBytes(file As String) As Byte()
        Return IO.File.ReadAllBytes(file)
    End Function
#End Region

#Region "Signature"
    ''' <summary>
    ''' An RSA key as read from the key resource: the public part, and the private parts when
    ''' present.
    ''' </summary>
    Friend Class CustomRsa
        Friend ReadOnly KeySize As Integer
        Friend Modulus, PublicExponent, P, Q, DP, DQ, InverseQ, D As BigNumber

        Friend Sub New(keySize As Integer)
            Me.KeySize = keySize
        End Sub
    End Class

    ''' <summary>
    ''' An unsigned big-endian number.
    ''' </summary>
    Friend Class BigNumber
        Private ReadOnly _bytes As Byte()

        Friend Sub New(bytes As Byte())
            _bytes = bytes
        End Sub

        Friend Function ToByteArray() As Byte()
            Return _bytes
        End Function
    End Class

    ''' <summary>
    ''' Reads an Int32 length at inx and the block of that many bytes after it, and moves inx past
    ''' the block.
    ''' </summary>
    Friend Shared Function ReadBlock(ByRef inx As Integer, data As Byte()) As Byte()
        Dim length As Integer = BitConverter.ToInt32(data, inx)
        Dim block(length - 1) As Byte
        Array.Copy(data, inx + 4, block, 0, length)
        inx += 4 + length
        Return block
    End Function

    ''' <summary>
    ''' Checks an RSA PKCS#1 SHA-256 signature of data with the key's public part. No key means
    ''' no valid signature.
    ''' </summary>
    Friend Shared Function VerifySignature(key As CustomRsa, signature As Byte(), data As Byte()) As Boolean
        If key Is Nothing OrElse key.Modulus Is Nothing OrElse key.PublicExponent Is Nothing Then Return False
        Using rsa As New RSACryptoServiceProvider()
            rsa.ImportParameters(New RSAParameters() With {.Modulus = key.Modulus.ToByteArray(), .Exponent = key.PublicExponent.ToByteArray()})
            Return rsa.VerifyData(data, "SHA256", signature)
        End Using
    End Function
#End Region

    Friend Delegate Sub ActivateCompletedEventHandler(sender As Object, e As ActivateCompletedEventArgs)

    Partial Private Class ExpiryTimerHelper
        Private Shared _options As EvaluationOptions

        Friend Shared Sub Start(options As EvaluationOptions)
            DisposeTimer()
            _options = options
            _lockObject = New Object()
            _expiryHandled = False
            ExpiryTimer = New System.Threading.Timer(AddressOf CheckExpiry, Nothing, 0, 60000)
        End Sub

        Friend Shared ReadOnly Property IsExpired As Boolean
            Get
                Return _options IsNot Nothing AndAlso Not _options.IsFullVersion AndAlso DateTime.Now > _options.TrialPeriod
            End Get
        End Property

        ''' <summary>
        ''' Shows the licence's expiry message when it asks for one, and ends the program when the
        ''' licence says so.
        ''' </summary>
        Friend Shared Sub HandleExpiry(showMessage As Boolean)
            If showMessage AndAlso _options.ShowExpiredMessage Then
                MessageBox.Show(_options.ExpiredMessage)
            End If
            If _options.ShutdownOnExpire Then
                Application.Exit()
            End If
        End Sub
    End Class

End Class
End Namespace
