Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.ServiceModel
Imports System.Threading
Imports System.Windows.Forms
Imports CoreStandIn
Imports FenvoVia.PackandShip
Imports IntelliLock.Licensing
Imports RenleTro.GalaxyTrack.FenvoVia.Core
Imports RenleTro.Zebra.BarcodeEngine
Imports Xunit

''' <summary>
''' The station for the tests: frmMain created and shown on a UI thread of its own, where the
''' licence gate ends OnLoad early, then joined as OnLoad does after the gate, against the Core
''' stand-in hosted on a free loopback port and the scanner stand-in. Modal boxes are answered
''' from the test thread while the UI thread waits in them.
''' </summary>
Friend NotInheritable Class Station
    Implements IDisposable

    Friend Const WaitMs As Integer = 20000
    Private Const Members As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    Friend ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "station-" & Guid.NewGuid().ToString("N"))
    Friend ReadOnly Data As CoreData = CoreData.Load(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "CoreData.xml"))
    Friend ReadOnly Host As New CoreServiceHost()
    Friend ReadOnly Address As EndpointAddress
    Friend Form As frmMain

    ''' <summary>
    ''' One UI thread for every station of the run, as the program has one.
    ''' </summary>
    Private Shared ReadOnly UiHost As Control = StartUiThread()

    Private Shared Function StartUiThread() As Control
        Dim host As Control = Nothing
        Dim ready As New ManualResetEventSlim()
        Dim ui As New Thread(Sub()
                                 host = New Control()
                                 host.CreateControl()
                                 ready.Set()
                                 ' Mono ends the loop when the last open form closes: it starts again.
                                 Do
                                     Application.Run()
                                 Loop
                             End Sub) With {.IsBackground = True}
        ui.SetApartmentState(ApartmentState.STA)
        ui.Start()
        ready.Wait()
        Return host
    End Function

    Friend Sub New(Optional coreRunning As Boolean = True)
        Directory.CreateDirectory(Folder)
        App.Configuration.WorkInstructionsPath = Folder
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim port As Integer = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
        Address = New EndpointAddress(String.Format("http://127.0.0.1:{0}/CoreService", port))
        If coreRunning Then Host.Start(port, Data, ActivityLog)

        UiHost.Invoke(New Action(Sub()
                                     Form = New frmMain()
                                     Form.Show()
                                     JoinAfterGate()
                                 End Sub))
    End Sub

    ''' <summary>
    ''' What OnLoad does after the licence gate, with the stand-in's endpoint in place of the named one.
    ''' </summary>
    Private Sub JoinAfterGate()
        CallForm("InitializePackingApp")
        CallForm("InitializeScanner")
        SetField("_pairingCode", "$CONNECT$" & New Random().Next(10000, 99999))
        Form.bcContinue.Text = CStr(Field("_pairingCode"))
        Dim macId As String = HardwareID.GetHardwareID(True, False, True, True, False, False)
        Dim client As New CoreClientControl(New BasicHttpBinding(), Address, macId)
        SetField("_coreClient", client)
        Form.lblActivationKey.Text = macId
        AddHandler client.AuthenticationChanged, CType(Handler(GetType(CoreClientControl.AuthenticationChangedDelegate), "OnCoreAuthenticationChanged"), CoreClientControl.AuthenticationChangedDelegate)
        AddHandler client.ConnectionStatusChanged, CType(Handler(GetType(CoreClientControl.ConnectionStatusChangedDelegate), "OnCoreConnectionStatusChanged"), CoreClientControl.ConnectionStatusChangedDelegate)
        client.Start()
    End Sub

    Friend ReadOnly Property ActivityLog As String
        Get
            Return Path.Combine(Folder, "activity.log")
        End Get
    End Property

    ''' <summary>
    ''' The activity types the Core stand-in has logged, in order.
    ''' </summary>
    Friend Function Activities() As List(Of String)
        If Not File.Exists(ActivityLog) Then Return New List(Of String)
        Return File.ReadAllLines(ActivityLog).Select(Function(line) line.Split(ControlChars.Tab)(3)).ToList()
    End Function

    Friend ReadOnly Property CoreClient As CoreClientControl
        Get
            Return CType(Field("_coreClient"), CoreClientControl)
        End Get
    End Property

    Friend ReadOnly Property State As String
        Get
            Return Ui(Function() Field("_currentRunState").ToString())
        End Get
    End Property

    Friend ReadOnly Property Tab As String
        Get
            Return Ui(Function() Form.XtraTabControl1.SelectedTabPage.Name)
        End Get
    End Property

#Region "Reaching the form"
    Friend Function Field(name As String) As Object
        Return GetType(frmMain).GetField(name, Members).GetValue(Form)
    End Function

    Friend Sub SetField(name As String, value As Object)
        GetType(frmMain).GetField(name, Members).SetValue(Form, value)
    End Sub

    Friend Sub CallForm(name As String, ParamArray args() As Object)
        GetType(frmMain).GetMethod(name, Members).Invoke(Form, args)
    End Sub

    Private Function Handler(delegateType As Type, name As String) As [Delegate]
        Return [Delegate].CreateDelegate(delegateType, Form, GetType(frmMain).GetMethod(name, Members))
    End Function

    Friend Function Ui(Of T)(f As Func(Of T)) As T
        Return CType(Form.Invoke(f), T)
    End Function

    Friend Sub Ui(a As Action)
        Form.Invoke(a)
    End Sub

    ''' <summary>
    ''' Starts the action on the UI thread and returns at once: the action may wait in a modal box.
    ''' </summary>
    Friend Function Begin(a As Action) As ManualResetEventSlim
        Dim done As New ManualResetEventSlim()
        Form.BeginInvoke(New Action(Sub()
                                        Try
                                            a()
                                        Finally
                                            done.Set()
                                        End Try
                                    End Sub))
        Return done
    End Function

    Friend Sub Click(button As Button)
        Finish(Begin(Sub() button.PerformClick()))
    End Sub

    Friend Sub Finish(done As ManualResetEventSlim)
        Assert.True(done.Wait(WaitMs), "the UI action did not end")
    End Sub

    Friend Function WaitUntil(condition As Func(Of Boolean)) As Boolean
        Dim clock As Stopwatch = Stopwatch.StartNew()
        Do
            If Ui(condition) Then Return True
            Thread.Sleep(50)
        Loop While clock.ElapsedMilliseconds < WaitMs
        Return False
    End Function

    Private Function OpenForm(name As String) As Form
        Dim found As Form = Nothing
        Assert.True(WaitUntil(Function()
                                  found = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Name = name AndAlso f.Visible)
                                  Return found IsNot Nothing
                              End Function), name & " did not open")
        Return found
    End Function

    Private Shared Function Child(Of T As Control)(parent As Control, name As String) As T
        Return CType(parent.Controls.Find(name, True).Single(), T)
    End Function

    ''' <summary>
    ''' Waits for the large message box, reads its message and presses OK.
    ''' </summary>
    Friend Function AnswerMessage() As String
        Dim box As Form = OpenForm("BigMessageBox")
        Return Ui(Function()
                      Dim text As String = Child(Of Label)(box, "lblMessage").Text
                      Child(Of Button)(box, "btnOK").PerformClick()
                      Return text
                  End Function)
    End Function

    ''' <summary>
    ''' Waits for the quantity keypad and keys the number in.
    ''' </summary>
    Friend Sub AnswerKeypad(quantity As Integer)
        Dim keypad As Form = OpenForm("frmKeypad")
        Ui(Sub()
               For Each digit As Char In quantity.ToString()
                   Child(Of Button)(keypad, "btn" & digit).PerformClick()
               Next
               Child(Of Button)(keypad, "btnEnter").PerformClick()
           End Sub)
    End Sub
#End Region

#Region "The packer's steps"
    ''' <summary>
    ''' A scan as the scanner hands it to the form's scan handler.
    ''' </summary>
    Friend Function Scan(data As String, Optional type As BarcodeDataType = BarcodeDataType.Code39) As ManualResetEventSlim
        Dim scanData As New BarcodeScanData With {.BarcodeData = data, .BarcodeType = type}
        Return Begin(Sub() CallForm("OnBarcodeRead", Field("_activeScanner"), scanData))
    End Function

    Friend Sub EnterPin(pin As String)
        Dim pad As PinPad = Form.UserLogin1.PinPad1
        For Each digit As Char In pin
            Click(Child(Of Button)(pad, "btn" & digit))
        Next
        Click(pad.btnEnter)
    End Sub

    Friend Sub SelectUser(userName As String)
        Dim tile As Control = Nothing
        Assert.True(WaitUntil(Function()
                                  tile = Form.UserLogin1.tcUserList.Controls.Cast(Of Control).FirstOrDefault(Function(c) c.Name = userName)
                                  Return tile IsNot Nothing AndAlso tile.Visible
                              End Function), "no login tile for " & userName)
        Click(CType(tile, Button))
    End Sub

    Friend Sub LogIn()
        SelectUser("Alice Packer")
        EnterPin("1234")
        Assert.Equal("ScanCartToStart", State)
    End Sub

    ''' <summary>
    ''' Logs in and scans the cart: the order opens on the comments screen.
    ''' </summary>
    Friend Sub OpenOrder(cartId As String)
        LogIn()
        Finish(Scan(cartId))
        Assert.Equal("ReviewComments1", State)
    End Sub

    ''' <summary>
    ''' From the comments to the cart list, then PACK ORDER and Back to the pack list.
    ''' </summary>
    Friend Sub ToPackList()
        Click(Form.btnCommentsContinue)
        Click(Form.btnProcessPack)
        Click(Form.btnProcessBack)
        Assert.Equal("ScanPackList", State)
    End Sub

    Friend Function PackRows() As List(Of GalaxyShipmentItem)
        Return Ui(Function() CType(Form.gcPackOrder.DataSource, List(Of GalaxyShipmentItem)))
    End Function

    ''' <summary>
    ''' Packs all of TOTE-05's order: six lamps as one pack of six (RSS-14), three harnesses one
    ''' by one (UPC-A).
    ''' </summary>
    Friend Sub ScanTote05Items()
        Finish(Scan("0110712345000443", BarcodeDataType.RSS14))
        For i As Integer = 1 To 3
            Finish(Scan("712345000552", BarcodeDataType.UPCA))
        Next
    End Sub

    Friend Sub PackTote05()
        OpenOrder("TOTE-05")
        ToPackList()
        ScanTote05Items()
    End Sub
#End Region

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            ' A box left open by a failed test is closed first, so that it holds up no later station.
            If Not Form.IsDisposed Then Ui(Sub()
                                               For Each box As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f IsNot Form).ToList()
                                                   box.Close()
                                               Next
                                               Form.Close()
                                           End Sub)
        Finally
            Host.Stop()
            Directory.Delete(Folder, True)
        End Try
    End Sub
End Class
