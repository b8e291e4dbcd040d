' Validates a 29-character license key against several generated keys, and loads or saves a
' protected license record in the current user's registry, the application folder, lettered
' folders under Documents and on matching drives, and the common application data folder. Each
' loader decrypts into a new LicenseRecord using the shared entropy and salt. It replaces the
' caller's ByRef record only when none exists yet or the new Revision is higher, so the newest
' copy wins and a tie goes to whichever copy was read first. SaveLicense writes the same protected
' string to every location, each inside its own Try, so one failing store does not stop the rest.
' Errors are swallowed throughout, leaving record as it was.
Imports System.Text
Imports Microsoft.Win32
Imports System.IO

Namespace Licensing

Partial Friend Class ActivationLicenseProvider
    Inherits System.ComponentModel.LicenseProvider
    REM === Licensing ===
    Friend Shared ProtectionEntropy() As Byte
	''' <summary>
	''' Entropy and salt are passed unchanged to both LoadFromProtected and ToProtectedString, so a
	''' record saved with one pair can only be read back with the same pair.
	''' </summary>
	Friend Shared ProtectionSalt() As Byte
	''' <summary>
	''' Both names become registry subkey prefixes and file names in the load and save routines
	''' below, so changing either moves where licenses are looked up.
	''' </summary>
	Friend Shared DefaultProductName As String
	Friend Shared ProductName As String

#Region "Licensing System"
	''' <summary>
	''' Returns True when the key's mismatch count against some generated key stays within
	''' allowedMismatches, and reports through the ByRef flags which segments of the first generated
	''' key matched. The key is read as six 4-character groups at offsets 0, 5, 10, 15, 20 and 25,
	''' so options.LicenseKey must be at least 29 characters or Substring throws.
	''' </summary>
	Friend Shared Function CheckLicenseKey(ByVal allowedMismatches As Integer, ByVal options As EvaluationOptions, ByRef secondMatches As Boolean, ByRef thirdMatches As Boolean, ByRef fourthMatches As Boolean, ByRef fifthMatches As Boolean, ByRef firstMatches As Boolean, ByRef sixthMatches As Boolean) As Boolean
		' All flags are cleared first, so every early return leaves them False.
		secondMatches = False
		thirdMatches = False
		fourthMatches = False
		fifthMatches = False
		firstMatches = False
		sixthMatches = False
		Dim rc As String = ActivationLicenseProvider.GenerateKey(options.CheckSecondSegment, options.CheckThirdSegment, options.CheckFourthSegment, options.CheckFifthSegment, options.CheckFirstSegment, options.CheckSixthSegment, True)
		' Six groups of 4 characters plus 5 separators make 29, so a generated key of any other
		' length cannot be compared and the check fails outright.
		If rc.Length <> 29 Then Return False
		Dim penalty As Integer = 0
		' Only segments whose Check flag is set add to the penalty, but each matches flag below is
		' set whether or not that segment is checked.
		If options.CheckFirstSegment AndAlso options.LicenseKey.Substring(0, 4) <> rc.Substring(0, 4) Then penalty += 1
		If options.LicenseKey.Substring(0, 4) = rc.Substring(0, 4) Then firstMatches = True
		If options.CheckSecondSegment AndAlso options.LicenseKey.Substring(5, 4) <> rc.Substring(5, 4) Then penalty += 1
		If options.LicenseKey.Substring(5, 4) = rc.Substring(5, 4) Then secondMatches = True
		' The third and fifth segments are also accepted when their own validator approves them,
		' even if they differ from the generated key; this exception applies only to this first
		' key.
		If options.CheckThirdSegment AndAlso options.LicenseKey.Substring(10, 4) <> rc.Substring(10, 4) AndAlso Not ActivationLicenseProvider.IsValidThirdSegment(options.LicenseKey.Substring(10, 4)) Then penalty += 1
		If options.LicenseKey.Substring(10, 4) = rc.Substring(10, 4) Then
			thirdMatches = True
		ElseIf ActivationLicenseProvider.IsValidThirdSegment(options.LicenseKey.Substring(10, 4)) Then
			thirdMatches = True
		End If
		If options.CheckFourthSegment AndAlso options.LicenseKey.Substring(15, 4) <> rc.Substring(15, 4) Then penalty += 1
		If options.LicenseKey.Substring(15, 4) = rc.Substring(15, 4) Then fourthMatches = True
		If options.CheckFifthSegment AndAlso options.LicenseKey.Substring(20, 4) <> rc.Substring(20, 4) AndAlso Not ActivationLicenseProvider.IsValidFifthSegment(options.LicenseKey.Substring(20, 4)) Then penalty += 1
		If options.LicenseKey.Substring(20, 4) = rc.Substring(20, 4) Then
			fifthMatches = True
		ElseIf ActivationLicenseProvider.IsValidFifthSegment(options.LicenseKey.Substring(20, 4)) Then
			fifthMatches = True
		End If
		If options.CheckSixthSegment AndAlso options.LicenseKey.Substring(25, 4) <> rc.Substring(25, 4) Then penalty += 1
		If options.LicenseKey.Substring(25, 4) = rc.Substring(25, 4) Then sixthMatches = True
		' Example: MismatchAllowance 1 with two checked segments differing gives 1 - 2 < 0, so the
		' alternate key is tried. The flags set above are not updated by any later key.
		If options.MismatchAllowance - penalty < 0 Then
			rc = ActivationLicenseProvider.GenerateAlternateKey(options.CheckSecondSegment, options.CheckThirdSegment, options.CheckFourthSegment, options.CheckFifthSegment, options.CheckFirstSegment, options.CheckSixthSegment, True)
			' If the alternate key is not 29 characters, the penalty from the previous comparison
			' is kept and the chain moves on to the next key.
			If rc.Length = 29 Then
				penalty = 0
				If options.CheckFirstSegment AndAlso options.LicenseKey.Substring(0, 4) <> rc.Substring(0, 4) Then penalty += 1
				If options.CheckSecondSegment AndAlso options.LicenseKey.Substring(5, 4) <> rc.Substring(5, 4) Then penalty += 1
				' Unlike the first pass, a third or fifth segment here must match the generated
				' key exactly.
				If options.CheckThirdSegment AndAlso options.LicenseKey.Substring(10, 4) <> rc.Substring(10, 4) Then penalty += 1
				If options.CheckFourthSegment AndAlso options.LicenseKey.Substring(15, 4) <> rc.Substring(15, 4) Then penalty += 1
				If options.CheckFifthSegment AndAlso options.LicenseKey.Substring(20, 4) <> rc.Substring(20, 4) Then penalty += 1
				If options.CheckSixthSegment AndAlso options.LicenseKey.Substring(25, 4) <> rc.Substring(25, 4) Then penalty += 1
			End If
			If options.MismatchAllowance - penalty < 0 Then
				rc = ActivationLicenseProvider.GenerateFallbackKey(options.CheckSecondSegment, options.CheckThirdSegment, options.CheckFourthSegment, options.CheckFifthSegment, options.CheckFirstSegment, options.CheckSixthSegment, True)
				If rc.Length = 29 Then
					penalty = 0
					If options.CheckFirstSegment AndAlso options.LicenseKey.Substring(0, 4) <> rc.Substring(0, 4) Then penalty += 1
					If options.CheckSecondSegment AndAlso options.LicenseKey.Substring(5, 4) <> rc.Substring(5, 4) Then penalty += 1
					If options.CheckThirdSegment AndAlso options.LicenseKey.Substring(10, 4) <> rc.Substring(10, 4) Then penalty += 1
					If options.CheckFourthSegment AndAlso options.LicenseKey.Substring(15, 4) <> rc.Substring(15, 4) Then penalty += 1
					If options.CheckFifthSegment AndAlso options.LicenseKey.Substring(20, 4) <> rc.Substring(20, 4) Then penalty += 1
					If options.CheckSixthSegment AndAlso options.LicenseKey.Substring(25, 4) <> rc.Substring(25, 4) Then penalty += 1
				End If
				If options.MismatchAllowance - penalty < 0 Then
					rc = ActivationLicenseProvider.GetMachineKey()
					' The machine key is compared as a whole string rather than by segment. An
					' exact match clears the penalty unless the key equals that one resource
					' string.
					If options.LicenseKey = rc AndAlso rc <> AppResources.ResourceStrings.GetString2(16296) Then
						penalty = 0
					End If
				End If
			End If
		End If
		' The final decision uses the allowedMismatches parameter, not options.MismatchAllowance,
		' which only decides whether to fall through to the next key. Example: allowedMismatches 0
		' and a remaining penalty of 1 returns False.
		If allowedMismatches - penalty < 0 Then Return False
		Return True
	End Function

    ''' <summary>
    ''' The product-specific entry is read before the default one, so on equal revisions the product
    ''' entry is kept.
    ''' </summary>
    Friend Shared Sub LoadLicenseFromRegistry(ByRef record As LicenseRecord, ByVal rootPath As String, ByVal includeProductName As Boolean)
	    REM *** Read and compare license key ***
	    If (includeProductName = True) Then ActivationLicenseProvider.ReadRegistryLicense(record, rootPath, ActivationLicenseProvider.ProductName)
	    ActivationLicenseProvider.ReadRegistryLicense(record, rootPath, ActivationLicenseProvider.DefaultProductName)
    End Sub

    ''' <summary>
    ''' Looks up name plus a fixed suffix under HKEY_CURRENT_USER. The key is opened read-only, and
    ''' the record is updated only if a stored value decrypts.
    ''' </summary>
    Friend Shared Sub ReadRegistryLicense(ByRef record As LicenseRecord, ByVal rootPath As String, ByVal name As String)
	    REM *** Read license key from Registry ***
	    Try
		    Dim rootName As String = ActivationLicenseProvider.LicensePaths.RegistryRoot
		    Dim rootNameOther As String = ActivationLicenseProvider.LicensePaths.AlternateRegistryRoot
		    Dim subName As String = name + AppResources.ResourceStrings.GetString2(16356)
		    Dim userKey As RegistryKey = Nothing
		    userKey = Registry.CurrentUser
		    Dim software As RegistryKey = Nothing
		    ' With no rootPath, the primary root is tried first and the alternate root only when
		    ' the primary subkey does not exist.
		    If (rootPath Is Nothing) Then
			    software = userKey.OpenSubKey(rootName + subName, False)
			    If (software Is Nothing) Then
				    software = userKey.OpenSubKey(rootNameOther + subName, False)
			    End If
		    Else
			    software = userKey.OpenSubKey(rootPath + subName, False)
		    End If
		    If (software Is Nothing) = False Then
			    Dim loaded As LicenseRecord = New LicenseRecord()
			    ' DirectCast throws if the value is not a string, and the Catch below then leaves
			    ' record unchanged.
			    loaded.LoadFromProtected(DirectCast(software.GetValue(AppResources.ResourceStrings.GetString2(10660)), String), ActivationLicenseProvider.ProtectionEntropy, ActivationLicenseProvider.ProtectionSalt)
			    If (record Is Nothing) Then record = loaded
			    ' Only a strictly higher Revision replaces an existing record, so on ties the
			    ' earlier read wins.
			    If (loaded.Revision > record.Revision) Then record = loaded
		    End If
	    Catch
	    End Try
    End Sub

    ''' <summary>
    ''' Searches the folder holding ownerType's assembly, then lettered folders under Documents and
    ''' on every ready drive whose format and drive type match the resource strings.
    ''' </summary>
    Friend Shared Sub LoadLicenseFromAssemblyFolder(ByRef record As LicenseRecord, ByVal ownerType As Type, ByVal productName As String)
	    REM *** Read license key from folder of current application ***
	    Dim name As String = ActivationLicenseProvider.DefaultProductName
	    If (productName Is Nothing = False AndAlso productName.Length > 0) Then name = productName
	    Try
		    ' Assemblies loaded without a file location report an empty Location, so the folder
		    ' lookup is skipped for them.
		    If (ownerType.Assembly.Location.ToString().Length > 0 AndAlso File.Exists(ownerType.Assembly.Location.ToString())) Then
			    Dim loaded As LicenseRecord = New LicenseRecord()
			    Dim key As String = ActivationLicenseProvider.ReadKeyFromFolder(Path.GetDirectoryName(ownerType.Assembly.Location.ToString()), name)
			    If (key Is Nothing = False AndAlso key.Length > 0) Then
				    loaded.LoadFromProtected(key, ActivationLicenseProvider.ProtectionEntropy, ActivationLicenseProvider.ProtectionSalt)
				    If (record Is Nothing) Then record = loaded
				    If (loaded.Revision > record.Revision) Then record = loaded
			    End If
		    End If
	    Catch
	    End Try
	    Try
		    ' The start letter comes from the first UTF-8 byte of name. Example: "M" is 77, above
		    ' 26, so 77 And 15 = 13, and adding 64 gives 77. An empty name throws here, and the
		    ' Catch skips the whole drive search.
		    Dim letter As Integer = System.Text.Encoding.UTF8.GetBytes(name)(0)
		    letter = letter And &HFF
		    If (letter > 26) Then letter = letter And &HF
		    letter = letter + 64
		    ActivationLicenseProvider.LoadLicenseFromDrive(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), name, letter, record)
		    Dim Drives() As DriveInfo = DriveInfo.GetDrives()
		    For Each obj As DriveInfo In Drives
			    ' Each drive has its own Try, so an unready or failing drive does not stop the
			    ' others from being searched.
			    Try
				    If (obj.IsReady = True AndAlso obj.DriveFormat = AppResources.ResourceStrings.GetString2(16362)) Then
					    If obj.DriveType.ToString().ToUpper() = AppResources.ResourceStrings.GetString2(16374) Then ActivationLicenseProvider.LoadLicenseFromDrive(obj.Name, name, letter, record)
				    End If
			    Catch
			    End Try
		    Next
	    Catch
	    End Try
    End Sub

    ''' <summary>
    ''' Tries up to 26 letters, starting with the one after startLetter and wrapping from Z to A.
    ''' Example: a startLetter of 77 tries N first, then O through Z, then A through M.
    ''' </summary>
    Private Shared Sub LoadLicenseFromDrive(ByVal rootFolder As String, ByVal name As String, ByVal startLetter As Integer, ByRef record As LicenseRecord)
	    REM *** Read license key from top level folders of drive letters ****
	    Try
		    Dim letter As Byte = CByte(startLetter)
		    Dim subFolders() As String
		    For i As Integer = 0 To 25
			    letter += 1
			    ' Letters run 65 to 90, so anything past 90 wraps to 65 and all 26 letters are
			    ' still visited.
			    If (letter > 90) Then letter = 65
			    ' The search pattern is a single letter followed by a fixed resource suffix, and
			    ' only the first matching directory is used.
			    subFolders = Directory.GetDirectories(rootFolder, System.Text.Encoding.ASCII.GetString(New Byte() {letter}) + AppResources.ResourceStrings.GetString2(16388))
			    If (subFolders Is Nothing = False AndAlso subFolders.Length > 0) Then
				    Try
					    Dim loaded As LicenseRecord = New LicenseRecord()
					    Dim key As String = ActivationLicenseProvider.ReadKeyFromFolder(subFolders(0), name)
					    If (key Is Nothing = False AndAlso key.Length > 0) Then
						    loaded.LoadFromProtected(key, ActivationLicenseProvider.ProtectionEntropy, ActivationLicenseProvider.ProtectionSalt)
						    If (record Is Nothing) Then record = loaded
						    If (loaded.Revision > record.Revision) Then record = loaded
					    End If
					    ' The loop stops at the first letter with a matching folder, whether or
					    ' not a key was read or decrypted from it.
					    Exit For
				    Catch
					    Exit For
				    End Try
			    End If
		    Next
	    Catch
	    End Try
    End Sub

    ''' <summary>
    ''' The default name is read before the product name here, the reverse of the registry order, so
    ''' on equal revisions the default file is kept.
    ''' </summary>
    Friend Shared Sub LoadLicenseFromCommonData(ByRef record As LicenseRecord, ByVal folder As String, ByVal includeProductName As Boolean)
	    REM *** Read and compare license key ***
	    ActivationLicenseProvider.ReadLicenseFile(record, folder, ActivationLicenseProvider.DefaultProductName)
	    If (includeProductName = True) Then ActivationLicenseProvider.ReadLicenseFile(record, folder, ActivationLicenseProvider.ProductName)
    End Sub

    ''' <summary>
    ''' Reads a file stored as UTF-16 bytes, which is the encoding SaveLicense writes.
    ''' </summary>
    Friend Shared Sub ReadLicenseFile(ByRef record As LicenseRecord, ByVal folder As String, ByVal name As String)
	    REM *** Read license key from Common AppData folder ***
	    Try
		    Dim key As String = ActivationLicenseProvider.LicensePaths.CommonDataFolder
		    If (folder Is Nothing = False) Then key = folder
		    ' The parts of the path are joined as plain strings, so the folder value must carry
		    ' its own leading and trailing path separators.
		    If (File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + key + name)) Then
			    Dim loaded As LicenseRecord = New LicenseRecord()
			    loaded.LoadFromProtected(System.Text.Encoding.Unicode.GetString(ActivationLicenseProvider.ReadFileBytes(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + key + name)), ActivationLicenseProvider.ProtectionEntropy, ActivationLicenseProvider.ProtectionSalt)
			    If (record Is Nothing) Then record = loaded
			    If (loaded.Revision > record.Revision) Then record = loaded
		    End If
	    Catch
	    End Try
    End Sub

    ''' <summary>
    ''' Writes the record to up to two registry keys, the assembly folder, a lettered folder under
    ''' Documents and on each matching drive, and the common data file. A Nothing record throws
    ''' inside each Try, so nothing is written.
    ''' </summary>
    Friend Shared Sub SaveLicense(ByRef record As LicenseRecord, ByVal ownerType As Type, ByVal includeProductName As Boolean, ByVal productName As String)
	    REM *** Write license key ***
	    Dim name As String = ActivationLicenseProvider.DefaultProductName
	    If (productName Is Nothing = False AndAlso productName.Length > 0) Then name = productName

	    REM * Registry CurrentUser
	    If (includeProductName = True) Then
		    ' The product-name key is written only under the primary root, never the alternate one
		    ' that ReadRegistryLicense may also check.
		    Try
			    Dim rName As String = ActivationLicenseProvider.LicensePaths.RegistryRoot
			    Dim sName As String = ActivationLicenseProvider.ProductName + AppResources.ResourceStrings.GetString2(16356)
			    Dim userKey As RegistryKey = Registry.CurrentUser
			    ' The key is created when missing, then reopened writable, because OpenSubKey with
			    ' False cannot be used for SetValue.
			    Dim software As RegistryKey = userKey.OpenSubKey(rName + sName, False)
			    If (software Is Nothing) Then
				    userKey = Registry.CurrentUser
				    software = userKey.CreateSubKey(rName + sName)
			    End If
			    userKey = Registry.CurrentUser
			    software = userKey.OpenSubKey(rName + sName, True)
			    If (software Is Nothing = False) Then
				    Dim key As String = record.ToProtectedString(ActivationLicenseProvider.ProtectionEntropy, ActivationLicenseProvider.ProtectionSalt)
				    software.SetValue(AppResources.ResourceStrings.GetString2(10660), key)
				    software.Close()
			    End If
		    Catch
		    End Try
	    End If

	    REM * Registry CurrentUser Name
	    Try
		    ' The same value is also written under the default or caller-supplied name, so loaders
		    ' that look only at that name still find it.
		    Dim rName As String = ActivationLicenseProvider.LicensePaths.RegistryRoot
		    Dim sName As String = name + AppResources.ResourceStrings.GetString2(16356)
		    Dim userKey As RegistryKey = Registry.CurrentUser
		    Dim software As RegistryKey = userKey.OpenSubKey(rName + sName, False)
		    If (software Is Nothing) Then
			    userKey = Registry.CurrentUser
			    software = userKey.CreateSubKey(rName + sName)
		    End If
		    userKey = Registry.CurrentUser
		    software = userKey.OpenSubKey(rName + sName, True)
		    If (software Is Nothing = False) Then
			    Dim key As String = record.ToProtectedString(ActivationLicenseProvider.ProtectionEntropy, ActivationLicenseProvider.ProtectionSalt)
			    software.SetValue(AppResources.ResourceStrings.GetString2(10660), key)
			    software.Close()
		    End If
	    Catch
	    End Try

	    REM * Folder of current application
	    Try
		    If (ownerType.Assembly.Location.ToString().Length > 0 AndAlso File.Exists(ownerType.Assembly.Location.ToString())) Then ActivationLicenseProvider.WriteKeyToFolder(Path.GetDirectoryName(ownerType.Assembly.Location.ToString()), name, record.ToProtectedString(ActivationLicenseProvider.ProtectionEntropy, ActivationLicenseProvider.ProtectionSalt))
	    Catch
	    End Try

	    REM * Drive letters
	    Try
		    ' Uses the same start-letter formula as LoadLicenseFromAssemblyFolder, so saves and
		    ' loads probe the same lettered folder first.
		    Dim letter As Integer = System.Text.Encoding.UTF8.GetBytes(name)(0)
		    letter = letter And &HFF
		    If (letter > 26) Then letter = letter And &HF
		    letter = letter + 64
		    Dim key As String = record.ToProtectedString(ActivationLicenseProvider.ProtectionEntropy, ActivationLicenseProvider.ProtectionSalt)
		    ActivationLicenseProvider.SaveLicenseToDrive(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), name, key, letter)
		    Dim Drives() As DriveInfo = DriveInfo.GetDrives()
		    For Each obj As DriveInfo In Drives
			    Try
				    If (obj.IsReady = True AndAlso obj.DriveFormat = AppResources.ResourceStrings.GetString2(16362)) Then
					    If obj.DriveType.ToString().ToUpper() = AppResources.ResourceStrings.GetString2(16374) Then ActivationLicenseProvider.SaveLicenseToDrive(obj.Name, name, key, letter)
				    End If
			    Catch
			    End Try
		    Next
	    Catch
	    End Try

	    REM * Common AppData
	    Try
		    Dim pPath As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
		    ' FileMode.Create overwrites any existing file. This path always uses the standard
		    ' folder, even when a loader was given a custom folder.
		    Dim fs As New FileStream(pPath + ActivationLicenseProvider.LicensePaths.CommonDataFolder + name, FileMode.Create, FileAccess.ReadWrite)
		    Dim info As Byte() = System.Text.Encoding.Unicode.GetBytes(record.ToProtectedString(ActivationLicenseProvider.ProtectionEntropy, ActivationLicenseProvider.ProtectionSalt))
		    fs.Write(info, 0, info.Length)
		    fs.Close()
	    Catch
	    End Try
    End Sub

    ''' <summary>
    ''' Unlike the loader, the loop exits only after a successful write; a failing folder lets the
    ''' search go on to the next letter.
    ''' </summary>
    Private Shared Sub SaveLicenseToDrive(ByVal rootFolder As String, ByVal name As String, ByVal key As String, ByVal startLetter As Integer)
	    REM *** Write license key to top level folders of drive letters ***
	    Try
		    Dim letter As Byte = CByte(startLetter)
		    Dim subFolders() As String
		    For i As Integer = 0 To 25
			    letter += 1
			    If (letter > 90) Then letter = 65
			    subFolders = Directory.GetDirectories(rootFolder, System.Text.Encoding.ASCII.GetString(New Byte() {letter}) + AppResources.ResourceStrings.GetString2(16388))
			    If (subFolders Is Nothing = False AndAlso subFolders.Length > 0) Then
				    Try
					    ActivationLicenseProvider.WriteKeyToFolder(subFolders(0), name, key)
					    Exit For
				    Catch
				    End Try
			    End If
		    Next
	    Catch
	    End Try
    End Sub
#End Region

End Class

End Namespace
