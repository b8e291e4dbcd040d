Imports System.IO
Imports System.Text
Imports Licensing
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' The rules the licence gate rests on. None of these makes an accepted key or licence.
''' </summary>
Public Class LicensingTests

    ''' <summary>
    ''' Returns the resource string stored under the given id.
    ''' </summary>
    Private Shared Function Hidden(id As Integer) As String
        Return AppResources.ResourceStrings.GetString2(id)
    End Function

    ''' <summary>
    ''' An Int32 length, that many signature bytes, then the rest.
    ''' </summary>
    Private Shared Function Blob(signature As Byte(), rest As Byte()) As Byte()
        ' BinaryWriter writes the length as a 4-byte little-endian Int32, so a 3-byte signature
        ' gives 4 + 3 bytes ahead of the rest.
        Dim stream As New MemoryStream()
        Dim writer As New BinaryWriter(stream)
        writer.Write(signature.Length)
        writer.Write(signature)
        writer.Write(rest)
        Return stream.ToArray()
    End Function

    Private Shared Function Base64Text(text As String) As String
        ' Text values in the licence fields are carried as Base64 of their UTF-16 bytes.
        Return Convert.ToBase64String(Encoding.Unicode.GetBytes(text))
    End Function

    <Fact>
    Public Sub WithNoValidLicenceStoredTheStationIsNotActivated()
        ' Holds only while no licence is stored for the test user; the save test below removes its
        ' file and registry key so this stays true.
        Assert.False(App.License.IsActivated())
    End Sub

    <Fact>
    Public Sub CheckLicenseKeyRefusesAForeignKeyAndCountsMismatchesAgainstTheAllowance()
        ' A key of one repeated letter with the first two segment checks on.
        Dim options As New ActivationLicenseProvider.EvaluationOptions() With {.LicenseKey = "ZZZZ-ZZZZ-ZZZZ-ZZZZ-ZZZZ-ZZZZ", .CheckFirstSegment = True, .CheckSecondSegment = True}
        Dim second, third, fourth, fifth, first, sixth As Boolean

        ' With an allowance of 0 it returns False and leaves all six out flags False.
        Assert.False(ActivationLicenseProvider.CheckLicenseKey(0, options, second, third, fourth, fifth, first, sixth))
        Assert.False(first Or second Or third Or fourth Or fifth Or sixth)

        ' Two checked segments differ: an allowance of 2 in the options skips the other keys, and
        ' the caller's allowance of 1 still refuses.
        options.MismatchAllowance = 2
        Assert.False(ActivationLicenseProvider.CheckLicenseKey(1, options, second, third, fourth, fifth, first, sixth))
    End Sub

    <Fact>
    Public Sub LoadLicenseReadsFlagsTextsNumbersAndAdditionalLinesThenAppliesItsRules()
        Dim options As New ActivationLicenseProvider.EvaluationOptions()
        options.CustomData.Add("old", "value")
        ' The pairs are pipe-separated; the trailing "unpaired" has no value, and the count of 2
        ' at the end shows it is dropped.
        Dim lines As String = "Line" & Hidden(25230) & "A|one|LineB|two|unpaired"
        ' Names and values alternate; the final "unknown" has no value and the load still
        ' succeeds.
        Dim fields As String() = {
            Hidden(22860), Hidden(10660),
            Hidden(22904), "no",
            Hidden(22938), Base64Text("  primary  "),
            Hidden(22980), Base64Text("alternate"),
            Hidden(23008), Hidden(10660),
            Hidden(23386), "42",
            Hidden(23934), Hidden(10660),
            Hidden(23558), Hidden(10660),
            Hidden(25200), Base64Text(lines),
            "unknown"}
        ' The signature bytes are arbitrary: LoadLicense returns True with them, so it does not
        ' check the signature.
        Dim license As Byte() = Blob(New Byte() {1, 2, 3}, Encoding.Unicode.GetBytes(String.Join("|", fields)))

        ' The entry added to CustomData before the load is gone afterwards, so a load clears it.
        Assert.True(options.LoadLicense(license))
        Assert.True(options.Flag00)
        Assert.False(options.Flag01)
        Assert.Equal(42, options.Number22)
        Assert.True(options.Flag27)
        ' Flag27 clears Flag39 after the loop, and the alternate text replaces the primary one.
        Assert.False(options.Flag39)
        Assert.Equal("alternate", options.PrimaryText)
        Assert.Empty(options.CustomData)
        Assert.Equal(2, options.AdditionalLines.Count)
        Assert.Equal("one", options.AdditionalLines("Line" & Hidden(20242) & "A"))
        Assert.Equal("two", options.AdditionalLines("LineB"))

        ' A number that is not one fails the whole load.
        Dim broken As Byte() = Blob(New Byte() {}, Encoding.Unicode.GetBytes(Hidden(23444) & "|x"))
        Assert.False(options.LoadLicense(broken))
    End Sub

    <Fact>
    Public Sub ParseTimestampReadsDateTimeAndTheUtcSuffix()
        Dim options As New ActivationLicenseProvider.EvaluationOptions()

        ' Twelve digits are read as year, month, day, hour and minute, with an unspecified Kind.
        Assert.Equal(New DateTime(2026, 12, 15, 12, 30, 0), options.ParseTimestamp("202612151230"))
        ' With the suffix, the value is taken as UTC and handed back converted to local time.
        Assert.Equal(New DateTime(2026, 12, 15, 12, 30, 0, DateTimeKind.Utc).ToLocalTime(), options.ParseTimestamp("202612151230" & Hidden(20232)))
        Assert.Equal(DateTimeKind.Local, options.ParseTimestamp("202612151230" & Hidden(20232)).Kind)
        ' Without a time, hour and minute come from the hidden defaults, which are not numbers here.
        Assert.Throws(Of FormatException)(Function() options.ParseTimestamp("20261215"))
    End Sub

    <Fact>
    Public Sub IsLicenseValidRefusesABlobWhoseSignatureDoesNotCheck()
        Dim data As Byte() = Encoding.Unicode.GetBytes("licence text")
        Dim signature(63) As Byte
        ' The fixed seed 7 makes the random bytes the same on every run.
        Call New Random(7).NextBytes(signature)

        Assert.False(ActivationLicenseProvider.EvaluationOptions.IsLicenseValid(Blob(data, signature)))
        ' Nothing gives False rather than an exception.
        Assert.False(ActivationLicenseProvider.EvaluationOptions.IsLicenseValid(Nothing))
    End Sub

    <Fact>
    Public Sub ARecordSavedWithSaveLicenseIsFoundAgainByTheLoaders()
        Const name As String = "LicensingTests"
        Dim saved As New ActivationLicenseProvider.LicenseRecord() With {.Revision = 3, .LicenseKey = "AAAA-BBBB-CCCC-DDDD-EEEE-FFFF", .License = New Byte() {5, 6, 7}}
        Dim folderFile As String = Path.Combine(Path.GetDirectoryName(GetType(LicensingTests).Assembly.Location), name & ".lic")
        Dim registryKey As String = ActivationLicenseProvider.LicensePaths.RegistryRoot & name & Hidden(16356)
        Try
            ' One save is expected to write both the .lic file beside the test assembly and the
            ' key under the current user's registry root, since both loaders find the record.
            ActivationLicenseProvider.SaveLicense(saved, GetType(LicensingTests), False, name)

            Dim fromFolder As ActivationLicenseProvider.LicenseRecord = Nothing
            ActivationLicenseProvider.LoadLicenseFromAssemblyFolder(fromFolder, GetType(LicensingTests), name)
            Dim fromRegistry As ActivationLicenseProvider.LicenseRecord = Nothing
            ActivationLicenseProvider.ReadRegistryLicense(fromRegistry, Nothing, name)

            For Each loaded As ActivationLicenseProvider.LicenseRecord In {fromFolder, fromRegistry}
                Assert.NotNull(loaded)
                Assert.Equal(3, loaded.Revision)
                Assert.Equal(saved.LicenseKey, loaded.LicenseKey)
                Assert.Equal(saved.License, loaded.License)
            Next
        Finally
            ' Both copies are removed even when an assertion fails; DeleteSubKeyTree with False
            ' does not throw if the key is missing.
            File.Delete(folderFile)
            Registry.CurrentUser.DeleteSubKeyTree(registryKey, False)
        End Try
    End Sub

End Class
