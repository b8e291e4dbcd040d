' STAND-IN of the company's Core service, for trying and testing the Pack and Ship station
' without the real server. It is not the Core service: it hosts the station's WCF contract
' (RenleTro.GalaxyTrack.FenvoVia.Core.ICoreService) over BasicHttpBinding on
' http://127.0.0.1:<Port>/CoreService, with Port from CoreService.exe.config (appSettings "Port",
' 8731 by default), and works on the data in CoreData.xml beside the exe, read at start and kept
' in memory (packed and shipped quantities are not written back). Every LogUserActivity call is
' appended to activity.log beside the exe.
'
' Start it with:  mono stubs/CoreService/bin/Debug/net48/CoreService.exe
' (Enter stops it; with stdin redirected, e.g. < /dev/null, it runs until it is killed.)
'
' The sample data (clear PINs and the cart IDs are noted in CoreData.xml):
'   users 1 Alice Packer (PIN 1234), 2 Bob Shipper (PIN 4321), 3 Carl Former (PIN 2580, inactive);
'   carts CART-01-A and CART-02-A (order 104512, STAT, instructions 104512.pdf), TOTE-05
'   (order 104513), BSKT-12 (order 104514, on hold), PAL-03 (no shipment).
' Besides the lookups it does real work: an empty station ID is refused, an order handed out to
' one station is refused to another until it is cancelled or updated, and an update sent from an
' older revision of the order than Core's is refused with ErrorCode.ConcurrencyViolation.
Imports System.Configuration
Imports System.IO
Imports System.Threading

Namespace CoreStandIn
    Module Program
        Function Main() As Integer
            Dim baseDir As String = AppDomain.CurrentDomain.BaseDirectory
            Dim port As Integer = CInt(If(ConfigurationManager.AppSettings("Port"), "8731"))
            Dim dataFile As String = Path.Combine(baseDir, "CoreData.xml")
            Dim activityLog As String = Path.Combine(baseDir, "activity.log")
            Using host As New CoreServiceHost()
                Try
                    host.Start(port, dataFile, activityLog)
                Catch ex As Exception
                    Console.Error.WriteLine("The Core stand-in could not start: {0}", ex.Message)
                    Return 1
                End Try
                Console.WriteLine("Core stand-in listening on {0}", host.Address)
                Console.WriteLine("Data {0}; activity log {1}", dataFile, activityLog)
                If Console.IsInputRedirected Then
                    Thread.Sleep(Timeout.Infinite)
                Else
                    Console.WriteLine("Press Enter to stop.")
                    Console.ReadLine()
                End If
            End Using
            Return 0
        End Function
    End Module
End Namespace
