' Runs a packing station's main window. On load it checks the license, sets up the packing app and
' the barcode engine, and creates a pairing code. It then starts a core client identified by this
' machine's hardware ID. Barcode events raised by the engine are moved to the UI thread before
' ProcessBarcodeScan handles them. On closing it detaches the scanner handlers, closes the engine
' and shuts down background threads together with the core client.
Imports System.Configuration
Imports System.ServiceModel
Imports DevExpress.Pdf
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.BandedGrid.ViewInfo
Imports DevExpress.XtraReports.UI
Imports IntelliLock.Licensing
Imports RenleTro.GalaxyTrack.FenvoVia.Core
Imports RenleTro.GalaxyTrack.FenvoVia.Core.FedExService
Imports RenleTro.GalaxyTrack.FenvoVia.Core.ServicePointService
Imports RenleTro.GalaxyTrack.FenvoVia.GalaxyService
Imports RenleTro.GS1
Imports RenleTro.Logger
Imports RenleTro.Threading
Imports RenleTro.Zebra.BarcodeEngine

Namespace FenvoVia.PackandShip
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Pack ship declarations"
    ''' <summary>
    ''' Matches a whole cart, basket, tote or pallet ID numbered 01 to 199. Numbers under 10 need a
    ''' leading zero, and carts also need an -A or -B side. For example "CART-07-A" and "TOTE-120"
    ''' match, but "CART-7-A", "CART-00-B" and "PAL-200" do not.
    ''' </summary>
    Const CartIdPattern As String = "^(CART-(0[1-9]|[1-9][0-9]|1[0-9]{2})-[AB]|(BSKT|TOTE|PAL)-(0[1-9]|[1-9][0-9]|1[0-9]{2}))$"
    ''' <summary>
    ''' GS1 application identifier 01 followed by 14 digits. There is no end anchor, so a scan can
    ''' carry more data after the GTIN and still match.
    ''' </summary>
    Const Gtin14Pattern As String = "^01[0-9]{14}"

    Private _barcodeEngine As BarcodeEngine
    ''' <summary>
    ''' When the engine is opened, this is set to the last scanner reported as connected.
    ''' </summary>
    Private _activeScanner As scanner
    ''' <summary>
    ''' Text the scanner must read to pair. It is built once per load and shown in bcContinue.
    ''' </summary>
    Private _pairingCode As String
    Private _coreClient As CoreClientControl
    Private _currentRunState As RunState
    Private _previousRunState As RunState
    Private _exitRequested As Boolean
    Private _appActive As Boolean
    Private _userList As List(Of UserRecord)
    Private _currentUser As UserRecord
    Private _carts As List(Of GalaxyCart)
    Private _currentOrder As GalaxyOrder
    Private _packingSlip As PackingSlip
    Private _isOrderLoaded As Boolean
    Private _pdfErrorMessage As String
    Private _isClosing As Boolean
#End Region

    Private components As System.ComponentModel.IContainer
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem5 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents btnReprintPackSlip As Button
    Friend WithEvents UserLogin1 As UserLogin
    Friend WithEvents btnFinishPack As Button
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents lblPackSlipShipVia As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblPackSlipCustomer As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblPackSlipSalesOrder As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents gcQtyPicked As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents tabComments As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents btnCommentsContinue As Button
    Friend WithEvents recComments As DevExpress.XtraRichEdit.RichEditControl
    Friend WithEvents btnProcessBack As Button
    Friend WithEvents GridColumn9 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents lblPackOrderCustPO As DevExpress.XtraLayout.SimpleLabelItem
    Friend WithEvents btnNotes As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem4 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents btnPackSlipNotes As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem6 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem7 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents btnInstructions As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents EmptySpaceItem8 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents lciInstructions As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents tabPDFViewer As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents btnPDFViewerBACK As Button
    Friend WithEvents PdfViewer1 As DevExpress.XtraPdfViewer.PdfViewer
    Friend WithEvents picPairingBarcode As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents btnPairBarcode As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents _pdfBackTimer As Timer
    Friend WithEvents lblShipToOrder As DevExpress.XtraLayout.SimpleLabelItem

#Region "MainForm Overrides"
    Protected Overrides Sub OnLoad(e As EventArgs)

        ' Returning before MyBase.OnLoad means the Load event is never raised. The packing app,
        ' scanner, pairing code and core client are then never set up.
        If Not App.License.IsActivated() Then
            Return
        End If
        MyBase.OnLoad(e)

        ' InitializeScanner calls InitializePackingApp again when a scanner is already connected,
        ' so it runs twice in that case.
        InitializePackingApp()
        InitializeScanner()

        Dim r As Random = New Random()
        ' Random.Next excludes its upper bound, so the suffix is always five digits from 10000 to
        ' 99998. For example, "$CONNECT$48213".
        _pairingCode = "$CONNECT$" & r.Next(10000, 99999)
        bcContinue.Text = _pairingCode

        'Find the current Activation Key.
        '-----------------------------------------------
        Dim stationHardwareId As String = HardwareID.GetHardwareID(True, False, True, True, False, False)

        _coreClient = New CoreClientControl(App.Configuration.CoreEndPointName, stationHardwareId)
        lblActivationKey.Text = stationHardwareId

        AppLogger.Add(New FileLogger(LogLevel.Error))

        ' The handlers are attached before Start, so status changes raised while the client starts
        ' up are not missed.
        AddHandler _coreClient.AuthenticationChanged, AddressOf OnCoreAuthenticationChanged
        AddHandler _coreClient.ConnectionStatusChanged, AddressOf OnCoreConnectionStatusChanged
        _coreClient.Start()

        Dim skinAssembly As Reflection.Assembly = Reflection.Assembly.GetAssembly(GetType(frmMain))
        DevExpress.Skins.SkinManager.Default.RegisterAssembly(skinAssembly)
    End Sub
    Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
        ' The base handler runs first. The scanner is then released, and ShutdownThreads is given
        ' 5000 as its timeout along with the core client.
        MyBase.OnFormClosing(e)
        DetachScannerEvents()

        ThreadManager.ShutdownThreads(5000, _coreClient)

    End Sub
#End Region
#Region "Barcode Engine"
    Private Sub InitializeScanner()


        ' With a debugger attached no engine is created. _barcodeEngine stays Nothing, so the
        ' RemoveHandler in DetachScannerEvents throws, and its Catch logs the error.
        If Debugger.IsAttached Then
            Exit Sub
        End If
        Try
            _barcodeEngine = New BarcodeEngine()
            _barcodeEngine.Open()
            ' Builds the scan-to-connect pairing image for the MP7000 protocol. Later refreshes
            ' arrive through ScanToConnectImageRefresh.
            _barcodeEngine.UpdateScanToConnectImage(CMDGetPairingBarcode.Protocol.MP7000, CMDGetPairingBarcode.DefaultOption.Default, CMDGetPairingBarcode.ImageSize.Default)
            AddHandler _barcodeEngine.ScannerConnectionChange, AddressOf OnScannerConnectionChanged
            AddHandler _barcodeEngine.BarcodeRead, AddressOf OnBarcodeRead
            AddHandler _barcodeEngine.ScanToConnectImageRefresh, AddressOf OnScanToConnectImageRefresh
            If _barcodeEngine.NumberOfConnectedScanners > 0 Then
                ' Each pass overwrites _activeScanner, so only the last connected scanner is kept.
                For Each item In _barcodeEngine.ConnectedScanners()
                    _activeScanner = item
                Next
                Call InitializePackingApp()
            End If

        Catch x As Exception
            ' Errors are logged under the tag "initSerialPort" and not rethrown, so the form still
            ' loads without a scanner.
            AppLogger.LogMsg(LogLevel.Error, "{0}::{1} >> error {2}", Me.Name, "initSerialPort", x.ToString)
        End Try

    End Sub
    Private Sub DetachScannerEvents()
        Try
            ' The handlers are removed before Close, so no scan or connection event reaches the
            ' form while it is closing.
            RemoveHandler _barcodeEngine.ScannerConnectionChange, AddressOf OnScannerConnectionChanged
            RemoveHandler _barcodeEngine.BarcodeRead, AddressOf OnBarcodeRead
            RemoveHandler _barcodeEngine.ScanToConnectImageRefresh, AddressOf OnScanToConnectImageRefresh
            _barcodeEngine.Close()


        Catch x As Exception
            ' Failures here are logged under "closeSerialPort" and swallowed, so closing goes on.
            AppLogger.LogMsg(LogLevel.Error, "{0}::{1} >> error {2}", Me.Name, "closeSerialPort", x.ToString)
        End Try

    End Sub
    ' On Scan Read
    Private Sub OnBarcodeRead(sender As scanner, data As BarcodeScanData)
        ' The engine raises BarcodeRead off the UI thread. BeginInvoke queues the same method on
        ' the UI thread without blocking the engine. On that second call InvokeRequired is False,
        ' so the scan goes to ProcessBarcodeScan.
        If (InvokeRequired) Then
            BeginInvoke(New BarcodeEngine.BarcodeReadDelegate(AddressOf OnBarcodeRead), New Object() {sender, data})
        Else
            ProcessBarcodeScan(data)
        End If
    End Sub
#End Region
End Class
End Namespace
