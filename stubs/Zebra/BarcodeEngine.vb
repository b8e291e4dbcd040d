' STAND-IN: this is not Zebra's scanner SDK. It stands in for the device layer
' RenleTro.Zebra.BarcodeEngine, with only the members the Pack and Ship station calls. It plays one
' scanner that is connected once Open runs; it reads one scan a line from standard input on a
' background thread and raises BarcodeRead; what the device would do (scan on/off, LED, beeps) is
' written as a line on standard output.
Imports System.Drawing
Imports System.Threading

Namespace RenleTro.Zebra.BarcodeEngine

    Public Enum BarcodeDataType
        Code39 = 1
        UPCA = 2
        UPCE = 3
        EAN13 = 4
        I2OF5 = 5
        GS1_128 = 6
        RSS14 = 7
        GS1_DataBar_Expanded = 8
    End Enum

    Public Enum ActionCommand
        RedLedOn
        RedLedOff
        ThreeLowLongBeeps
    End Enum

    ''' <summary>The options of a scan-to-connect (pairing) barcode request.</summary>
    Public NotInheritable Class CMDGetPairingBarcode
        Public Enum Protocol
            MP7000
        End Enum
        Public Enum DefaultOption
            [Default]
        End Enum
        Public Enum ImageSize
            [Default]
        End Enum
    End Class

    Public Class scanner
        Public Property ScannerId As Integer
        Public Property ModelNumber As String
        Public Property SerialNumber As String
        Public Property IsCascaded As Boolean
        Public Property cascadedScanners As New List(Of scanner)
    End Class

    Public Class BarcodeScanData
        Public Property BarcodeData As String
        Public Property BarcodeType As BarcodeDataType
        ''' <summary>The device's numeric symbology code.</summary>
        Public Property datatype As Integer
    End Class

    Public Class BarcodeEngine
        Public Delegate Sub ScannerConnectionChangeDelegate(changedScanner As scanner, connected As Boolean)
        Public Delegate Sub BarcodeReadDelegate(sender As scanner, data As BarcodeScanData)
        Public Delegate Sub ScanToConnectImageRefreshDelegate(sender As Object, image As Image)

        Public Event ScannerConnectionChange As ScannerConnectionChangeDelegate
        Public Event BarcodeRead As BarcodeReadDelegate
        Public Event ScanToConnectImageRefresh As ScanToConnectImageRefreshDelegate

        ' One reader of standard input for the process, handing each line to the engines open at the time.
        Private Shared ReadOnly _open As New List(Of BarcodeEngine)
        Private Shared _reader As Thread

        Private ReadOnly _scanner As New scanner With {.ScannerId = 1, .ModelNumber = "STAND-IN", .SerialNumber = "STDIN-0001"}
        Private _connected As Boolean
        Private _enabled As Boolean = True

        Public Sub Open()
            SyncLock _open
                If Not _connected Then _open.Add(Me)
                _connected = True
                If _reader Is Nothing Then
                    _reader = New Thread(AddressOf ReadInput) With {.IsBackground = True, .Name = "Scanner stand-in input"}
                    _reader.Start()
                End If
            End SyncLock
        End Sub

        Public Sub Close()
            SyncLock _open
                _open.Remove(Me)
                _connected = False
            End SyncLock
        End Sub

        Public ReadOnly Property NumberOfConnectedScanners As Integer
            Get
                Return If(_connected, 1, 0)
            End Get
        End Property

        Public Function ConnectedScanners() As List(Of scanner)
            Return If(_connected, New List(Of scanner) From {_scanner}, New List(Of scanner))
        End Function

        Public Sub ScanEnable(scannerId As Integer)
            _enabled = True
            Device(scannerId, "scanning enabled")
        End Sub

        Public Sub ScanDisable(scannerId As Integer)
            _enabled = False
            Device(scannerId, "scanning disabled")
        End Sub

        Public Sub SetAction(scannerId As Integer, action As ActionCommand)
            Select Case action
                Case ActionCommand.RedLedOn : Device(scannerId, "red LED on")
                Case ActionCommand.RedLedOff : Device(scannerId, "red LED off")
                Case ActionCommand.ThreeLowLongBeeps : Device(scannerId, "three low long beeps")
            End Select
        End Sub

        ''' <summary>Answers a moment later, from its own thread, with a blank image naming the pairing request.</summary>
        Public Sub UpdateScanToConnectImage(protocol As CMDGetPairingBarcode.Protocol, options As CMDGetPairingBarcode.DefaultOption, size As CMDGetPairingBarcode.ImageSize)
            Dim t As New Thread(
                Sub()
                    Thread.Sleep(300)
                    Dim image As New Bitmap(400, 200)
                    Using g As Graphics = Graphics.FromImage(image), f As New Font(FontFamily.GenericSansSerif, 12.0F)
                        g.Clear(Color.White)
                        g.DrawString(String.Format("Scanner stand-in{0}scan-to-connect request{0}protocol {1}, option {2}, size {3}", Environment.NewLine, protocol, options, size),
                                     f, Brushes.Black, New RectangleF(10, 10, 380, 180))
                    End Using
                    Try
                        RaiseEvent ScanToConnectImageRefresh(Me, image)
                    Catch x As Exception
                        Console.Error.WriteLine("scanner stand-in: ScanToConnectImageRefresh handler failed: " & x.Message)
                    End Try
                End Sub) With {.IsBackground = True, .Name = "Scanner stand-in pairing image"}
            t.Start()
        End Sub

        Private Shared Sub Device(scannerId As Integer, what As String)
            Console.WriteLine("scanner {0}: {1}", scannerId, what)
        End Sub

        ''' <summary>8, 12 and 13 digits are UPC-E, UPC-A and EAN-13; "01" and 14 digits or more is RSS-14; anything else Code 39.</summary>
        Private Shared Function Symbology(data As String) As BarcodeDataType
            Dim digits As Boolean = data.Length > 0 AndAlso data.All(AddressOf Char.IsDigit)
            If digits AndAlso data.Length = 8 Then Return BarcodeDataType.UPCE
            If digits AndAlso data.Length = 12 Then Return BarcodeDataType.UPCA
            If digits AndAlso data.Length = 13 Then Return BarcodeDataType.EAN13
            If data.Length >= 16 AndAlso data.StartsWith("01", StringComparison.Ordinal) AndAlso data.Substring(2, 14).All(AddressOf Char.IsDigit) Then Return BarcodeDataType.RSS14
            Return BarcodeDataType.Code39
        End Function

        Private Shared Sub ReadInput()
            Try
                Do
                    Dim line As String = Console.In.ReadLine()
                    If line Is Nothing Then Exit Do
                    line = line.Trim()
                    If line.Length = 0 Then Continue Do
                    Dim engines As BarcodeEngine()
                    SyncLock _open
                        engines = _open.ToArray()
                    End SyncLock
                    For Each engine As BarcodeEngine In engines
                        Try
                            engine.Deliver(line)
                        Catch x As Exception
                            Console.Error.WriteLine("scanner stand-in: BarcodeRead handler failed: " & x.Message)
                        End Try
                    Next
                Loop
            Catch
                ' The input went away: the reader stops quietly, as it does at end of file.
            End Try
        End Sub

        Private Sub Deliver(line As String)
            If Not _connected OrElse Not _enabled Then Return
            Dim type As BarcodeDataType = Symbology(line)
            RaiseEvent BarcodeRead(_scanner, New BarcodeScanData With {.BarcodeData = line, .BarcodeType = type, .datatype = CInt(type)})
        End Sub

    End Class

End Namespace
