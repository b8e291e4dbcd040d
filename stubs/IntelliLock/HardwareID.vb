' STAND-IN: this is not IntelliLock. It stands in for the third-party licensing library's
' IntelliLock.Licensing.HardwareID, with only the member the Pack and Ship station calls. The ID is
' computed from this machine's own facts, so it is the same on every call on one machine and
' differs between machines.
Imports System.IO
Imports System.Net.NetworkInformation
Imports System.Security.Cryptography
Imports System.Text

Namespace IntelliLock.Licensing

    Public NotInheritable Class HardwareID

        Private Sub New()
        End Sub

        ''' <summary>
        ''' The ID of the parts asked for, as 5 groups of 4 uppercase hex digits (SHA-256 of their
        ''' facts). Here cpu is the processor count, architecture and model; mainboard the machine
        ''' id and host name; bios the DMI BIOS vendor and version when readable; hdd the size of
        ''' the system drive; mac the first non-loopback network address; windowsSerial the OS version.
        ''' </summary>
        Public Shared Function GetHardwareID(cpu As Boolean, hdd As Boolean, mainboard As Boolean, bios As Boolean, mac As Boolean, windowsSerial As Boolean) As String
            Dim facts As New StringBuilder()
            If cpu Then facts.Append("cpu=").Append(Environment.ProcessorCount).Append(Environment.Is64BitOperatingSystem).Append(CpuModel()).Append(";"c)
            If hdd Then facts.Append("hdd=").Append(SystemDriveSize()).Append(";"c)
            If mainboard Then facts.Append("board=").Append(FirstFile("/etc/machine-id", "/var/lib/dbus/machine-id")).Append(Environment.MachineName).Append(";"c)
            If bios Then facts.Append("bios=").Append(FirstFile("/sys/class/dmi/id/bios_vendor")).Append(FirstFile("/sys/class/dmi/id/bios_version")).Append(";"c)
            If mac Then facts.Append("mac=").Append(FirstMac()).Append(";"c)
            If windowsSerial Then facts.Append("os=").Append(Environment.OSVersion.VersionString).Append(";"c)
            Dim hash As Byte()
            Using sha As SHA256 = SHA256.Create()
                hash = sha.ComputeHash(Encoding.UTF8.GetBytes(facts.ToString()))
            End Using
            Dim hex As String = BitConverter.ToString(hash, 0, 10).Replace("-", "")
            Return String.Join("-", Enumerable.Range(0, 5).Select(Function(i) hex.Substring(i * 4, 4)))
        End Function

        Private Shared Function FirstFile(ParamArray paths As String()) As String
            For Each p As String In paths
                Try
                    If File.Exists(p) Then
                        Dim text As String = File.ReadAllText(p).Trim()
                        If text.Length > 0 Then Return text
                    End If
                Catch
                End Try
            Next
            Return String.Empty
        End Function

        Private Shared Function CpuModel() As String
            Try
                If File.Exists("/proc/cpuinfo") Then
                    Dim line As String = File.ReadLines("/proc/cpuinfo").FirstOrDefault(Function(l) l.StartsWith("model name"))
                    If line IsNot Nothing Then Return line.Substring(line.IndexOf(":"c) + 1).Trim()
                End If
            Catch
            End Try
            Return Environment.GetEnvironmentVariable("PROCESSOR_IDENTIFIER")
        End Function

        Private Shared Function SystemDriveSize() As String
            Try
                Dim root As String = If(Path.DirectorySeparatorChar = "/"c, "/", Path.GetPathRoot(Environment.SystemDirectory))
                Return New DriveInfo(root).TotalSize.ToString()
            Catch
                Return String.Empty
            End Try
        End Function

        Private Shared Function FirstMac() As String
            Try
                Return NetworkInterface.GetAllNetworkInterfaces().
                    Where(Function(n) n.NetworkInterfaceType <> NetworkInterfaceType.Loopback).
                    Select(Function(n) n.GetPhysicalAddress().ToString()).
                    Where(Function(a) a.Length > 0 AndAlso a.Trim("0"c).Length > 0).
                    OrderBy(Function(a) a, StringComparer.Ordinal).FirstOrDefault()
            Catch
                Return String.Empty
            End Try
        End Function

    End Class

End Namespace
