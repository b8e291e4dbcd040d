Imports System.Drawing
Imports System.IO
Imports System.ServiceModel
Imports System.Threading
Imports System.Windows.Forms
Imports FenvoVia.PackandShip
Imports RenleTro.GalaxyTrack.FenvoVia.Core
Imports RenleTro.Zebra.BarcodeEngine
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The station's work through frmMain as the program wires it up, behind the licence gate.
''' </summary>
Public Class StationJobsTests

    ''' <summary>
    ''' Returns the resource string stored under the given id; the expected captions and messages
    ''' below are compared through it.
    ''' </summary>
    Private Shared Function Hidden(id As Integer) As String
        Return AppResources.ResourceStrings.GetString2(id)
    End Function

    <Fact>
    Public Sub StartOpensTheFormOnItsInitTabAndTheGateStopsThere()
        ' Main runs on its own STA thread, marked background so that a program that never ends
        ' cannot keep the test process alive.
        Dim main As New Thread(AddressOf App.Main) With {.IsBackground = True}
        main.SetApartmentState(ApartmentState.STA)
        main.Start()
        Dim form As frmMain = Nothing
        Dim clock As Stopwatch = Stopwatch.StartNew()
        ' Polls Application.OpenForms every 50 ms until a visible frmMain appears or
        ' Station.WaitMs passes.
        Do While form Is Nothing AndAlso clock.ElapsedMilliseconds < Station.WaitMs
            Thread.Sleep(50)
            form = Application.OpenForms.OfType(Of frmMain).FirstOrDefault(Function(f) f.Visible)
        Loop
        Assert.NotNull(form)

        ' The form's controls are read on its own UI thread through Invoke.
        form.Invoke(New Action(Sub()
                                   Assert.Same(form.tabInit, form.XtraTabControl1.SelectedTabPage)
                                   ' The gate returned before the Core client, the scanner and the pairing code.
                                   Assert.Equal("", form.bcContinue.Text)
                                   ' The designer text is still there because nothing after the
                                   ' gate replaced it with the hardware ID.
                                   Assert.Equal("LabelControl1", form.lblActivationKey.Text)
                                   ' Button1 is expected to close the form and end Main, which the
                                   ' Join below waits for.
                                   form.Button1.PerformClick()
                               End Sub))
        Assert.True(main.Join(Station.WaitMs), "Close did not end the program")
    End Sub

    <Fact>
    Public Sub ConnectShowsCoreOnlineAndMovesToTheLoginOrShowsWhyItIsOffline()
        Using station As New Station()
            ' The login tab is selected only once Core has answered, so the test waits for it.
            Assert.True(station.WaitUntil(Function() station.Form.tabUserLogin Is station.Form.XtraTabControl1.SelectedTabPage))
            station.Ui(Sub()
                           Assert.Equal(Hidden(1724), station.Form.bsiCoreStatus.Caption)
                           Assert.Equal(Color.Green, station.Form.bsiCoreStatus.ItemAppearance.Normal.BackColor)
                           ' The same hardware ID call the Station uses as the client's station id
                           ' is expected on the activation label.
                           Assert.Equal(IntelliLock.Licensing.HardwareID.GetHardwareID(True, False, True, True, False, False), station.Form.lblActivationKey.Text)
                           ' Two login tiles are expected, one for each user the tests log in as.
                           Assert.Equal(2, station.Form.UserLogin1.tcUserList.Controls.Count)
                       End Sub)
        End Using

        ' Without a host, the status turns to the offline caption in red, its tooltip carries the
        ' client's last error, and the form stays on the init tab.
        Using station As New Station(coreRunning:=False)
            Assert.True(station.WaitUntil(Function() station.Form.bsiCoreStatus.Caption = Hidden(1684)))
            station.Ui(Sub()
                           Assert.Equal(Color.Red, station.Form.bsiCoreStatus.ItemAppearance.Normal.BackColor)
                           Assert.Contains(station.CoreClient.LastErrorMessage, station.Form.bsiCoreStatus.SuperTip.Items.Select(Function(i) i.Text))
                           Assert.Same(station.Form.tabInit, station.Form.XtraTabControl1.SelectedTabPage)
                       End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub LogInAcceptsTheRightPinAndRefusesAWrongOne()
        Using station As New Station()
            station.SelectUser("Bob Shipper")
            ' The wrong PIN leaves the state at UserLogin and is logged as LoginFailed; the right
            ' one moves on and adds Login.
            station.EnterPin("1111")
            Assert.Equal("UserLogin", station.State)
            Assert.Equal({"LoginFailed"}, station.Activities())

            station.EnterPin("4321")
            Assert.Equal("ScanCartToStart", station.State)
            Assert.Equal("tabOpenSO", station.Tab)
            ' The user caption is a resource prefix followed by the user's name.
            Assert.Equal(Hidden(5170) & "Bob Shipper", station.Ui(Function() station.Form.bsiUser.Caption))
            Assert.Equal({"LoginFailed", "Login"}, station.Activities())
        End Using
    End Sub

    <Fact>
    Public Sub LogOutLogsItAndReturnsToTheLogin()
        Using station As New Station()
            station.LogIn()
            station.Click(station.Form.btnLogOut)
            Assert.Equal("UserLogin", station.State)
            Assert.Equal("Logout", station.Activities().Last())
            Assert.Equal(Hidden(5146), station.Ui(Function() station.Form.bsiUser.Caption))
            ' Logging out also drops the user record the Core client held.
            Assert.Null(station.CoreClient.UsrRecord)
        End Using
    End Sub

    <Fact>
    Public Sub PairingShowsTheScanToConnectCodeAndItsScanContinues()
        Using station As New Station()
            station.LogIn()
            station.Click(station.Form.btnPairBarcode)
            Assert.Equal("tabBarcode", station.Tab)
            Dim code As String = station.Ui(Function() station.Form.bcContinue.Text)
            ' Five digits after the prefix, as the Station draws the code from 10000 to 99999.
            Assert.Matches("^\$CONNECT\$[0-9]{5}$", code)
            ' The pairing picture appears some time after the tab shows, so it is polled for.
            Assert.True(station.WaitUntil(Function() station.Form.picPairingBarcode.Image IsNot Nothing))

            ' A code with the right form but the wrong number leaves the state at BarcodePair;
            ' only the shown code pairs.
            station.Finish(station.Scan("$CONNECT$00000"))
            Assert.Equal("BarcodePair", station.State)
            station.Finish(station.Scan(code))
            Assert.Equal("ScanCartToStart", station.State)
            Assert.Equal(Color.Green, station.Ui(Function() station.Form.bsiBarcodeStatus.ItemAppearance.Normal.BackColor))
        End Using
    End Sub

    <Fact>
    Public Sub ScanningACartOpensItsOrderOrSaysWhyNot()
        Using station As New Station()
            station.LogIn()
            ' Each refused scan is paired with the resource id of the message it must show.
            For Each refused As KeyValuePair(Of String, Integer) In {
                    New KeyValuePair(Of String, Integer)("CART-7-A", 3646),
                    New KeyValuePair(Of String, Integer)("PAL-03", 3212),
                    New KeyValuePair(Of String, Integer)("BSKT-12", 3338)}
                ' Scan returns at once, because the UI thread is held in the modal box until
                ' AnswerMessage presses OK; Finish then waits for the scan handler to end.
                Dim done As ManualResetEventSlim = station.Scan(refused.Key)
                Assert.Equal(Hidden(refused.Value), station.AnswerMessage())
                station.Finish(done)
                Assert.Equal("ScanCartToStart", station.State)
            Next

            station.Finish(station.Scan("CART-01-A"))
            Assert.Equal("ReviewComments1", station.State)
            Assert.Equal("tabComments", station.Tab)
            station.Ui(Sub()
                           Dim form As frmMain = station.Form
                           ' Scanning one cart opens the whole order: both of its carts are
                           ' listed, with four rows to pack.
                           Assert.Equal({"CART-01-A", "CART-02-A"}, CType(form.gcCarts.DataSource, List(Of GalaxyCart)).Select(Function(c) c.CartId))
                           Assert.Equal(4, station.PackRows().Count)
                           Assert.Equal(Hidden(2000) & "Harbor Marine Supply", form.lblPackOrderCustomer.Text)
                           Assert.Equal("Deliver to dock 3", form.lblTranCmnt.Text)
                           Assert.Contains("Pack brake pads in one carton.", form.recComments.Text)
                           ' A STAT order shows its work instructions button.
                           Assert.True(form.lciInstructions.ContentVisible)
                       End Sub)
            ' Opening the order is logged as SO_Pack_ScanStarted.
            Assert.Equal("SO_Pack_ScanStarted", station.Activities().Last())
        End Using
    End Sub

    <Fact>
    Public Sub ContinueFromTheCommentsGoesToTheCartList()
        Using station As New Station()
            station.OpenOrder("TOTE-05")
            station.Click(station.Form.btnCommentsContinue)
            ' Continue from the comments leads to the cart list on the pack-order tab.
            Assert.Equal("ScanCartList", station.State)
            Assert.Equal("tabPackOrder", station.Tab)
        End Using
    End Sub

    <Fact>
    Public Sub ScannedItemsArePackedByTheirGtinWithTheUpcFactorSpreadOverTheRows()
        Using station As New Station()
            station.OpenOrder("CART-01-A")
            station.ToPackList()
            ' The rows list is the grid's own data source, so its quantities change as scans are
            ' accepted.
            Dim rows As List(Of GalaxyShipmentItem) = station.PackRows()

            station.Finish(station.Scan("712345000224", BarcodeDataType.UPCA))
            ' A single UPC-A scan packs 1 into the third row.
            Assert.Equal(1, rows(2).QtyPacked)
            ' A case of 12 over rows of 5 and 10: 5 into the first, 7 into the second.
            station.Finish(station.Scan("0110712345000115", BarcodeDataType.RSS14))
            ' Worked through: 5 + 7 = 12, which leaves 10 - 7 = 3 on the second row, so the same
            ' case of 12 is refused in the loop below.
            Assert.Equal({5.0, 7.0}, {rows(0).QtyPacked, rows(1).QtyPacked})

            ' An unknown UPC, an item not on the list, and a case when 3 are left to pack.
            For Each refused As Tuple(Of String, BarcodeDataType, Integer) In {
                    Tuple.Create("036000291452", BarcodeDataType.UPCA, 3140),
                    Tuple.Create("712345000668", BarcodeDataType.UPCA, 2706),
                    Tuple.Create("0110712345000115", BarcodeDataType.RSS14, 2836)}
                Dim done As ManualResetEventSlim = station.Scan(refused.Item1, refused.Item2)
                Assert.Equal(Hidden(refused.Item3), station.AnswerMessage())
                station.Finish(done)
            Next
            ' None of the refused scans changed any row.
            Assert.Equal({5.0, 7.0, 1.0, 0.0}, rows.Select(Function(r) r.QtyPacked))
        End Using
    End Sub

    <Fact>
    Public Sub PackByQuantityTakesTheKeyedQuantityAndRefusesOverPackingAndCompleteRows()
        Using station As New Station()
            station.OpenOrder("CART-01-A")
            station.ToPackList()
            ' The third row, which needs 4 (see the cells checked below) and has nothing packed in
            ' this run.
            Dim filters As GalaxyShipmentItem = station.PackRows()(2)
            Dim doubleClick As Func(Of ManualResetEventSlim) = Function() station.Begin(Sub()
                                                                                            ' The grid's protected OnCellDoubleClick is invoked
                                                                                            ' for column 0, row 2, as a double-click on that row
                                                                                            ' would raise it.
                                                                                            Dim grid As DataGridView = CType(station.Form.gcPackOrder.Controls(0), DataGridView)
                                                                                            GetType(DataGridView).GetMethod("OnCellDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(grid, {New DataGridViewCellEventArgs(0, 2)})
                                                                                        End Sub)
            Dim done As ManualResetEventSlim = doubleClick()
            ' 5 is more than the 4 needed, so it is refused with a message and nothing is packed.
            station.AnswerKeypad(5)
            Assert.Equal(Hidden(4272), station.AnswerMessage())
            station.Finish(done)
            Assert.Equal(0, filters.QtyPacked)

            done = doubleClick()
            ' Keying exactly 4 completes the row, and it is logged as SO_Pack_ScanAccept.
            station.AnswerKeypad(4)
            station.Finish(done)
            Assert.Equal(4, filters.QtyPacked)
            Assert.Equal("SO_Pack_ScanAccept", station.Activities().Last())
            ' Both "Qty Req'd" columns show the quantity to ship; the complete row turns green, an unpacked one stays yellow.
            Dim shown As DataGridView = CType(station.Form.gcPackOrder.Controls(0), DataGridView)
            Assert.Equal({"4", "4"}, station.Ui(Function() {shown.Rows(2).Cells(0).Value, shown.Rows(2).Cells(1).Value}))
            Assert.Equal({Color.LimeGreen, Color.FromArgb(255, 255, 128)}, station.Ui(Function() {shown.Rows(2).DefaultCellStyle.BackColor, shown.Rows(3).DefaultCellStyle.BackColor}))

            ' On the complete row the message comes without any keypad, and the quantity stays 4.
            done = doubleClick()
            Assert.Equal(Hidden(3962), station.AnswerMessage())
            station.Finish(done)
            Assert.Equal(4, filters.QtyPacked)
        End Using
    End Sub

    <Fact>
    Public Sub WorkInstructionsShowInTheViewerOrSayWhyNot()
        Using station As New Station()
            station.OpenOrder("CART-01-A")
            station.Click(station.Form.btnCommentsContinue)
            Dim missing As ManualResetEventSlim = station.Begin(Sub() station.Form.btnInstructions.PerformClick())
            ' The message names the expected PDF in the station's folder, which the Station sets
            ' as the work instructions path.
            Assert.Equal(Hidden(3610) & Path.Combine(station.Folder, "104512.pdf"), station.AnswerMessage())
            station.Finish(missing)

            ' With the file in place, the order is opened again and the viewer shows it.
            File.WriteAllText(Path.Combine(station.Folder, "104512.pdf"), "%PDF-1.4")
            ' Going to PACK ORDER and cancelling, then scanning the cart again, reopens the order
            ' so the file is now found.
            station.Click(station.Form.btnProcessPack)
            station.Click(station.Form.btnCancelPack)
            station.Finish(station.Scan("CART-01-A"))
            station.Click(station.Form.btnCommentsContinue)
            ' The viewer's back timer is shortened to 200 so that BACK is enabled soon; it is
            ' polled below.
            station.Ui(Sub() station.Form._pdfBackTimer.Interval = 200)
            station.Click(station.Form.btnInstructions)
            Assert.Equal("tabPDFViewer", station.Tab)
            Assert.Equal(Path.Combine(station.Folder, "104512.pdf"), station.Ui(Function() station.Form.PdfViewer1.Text))
            Assert.True(station.WaitUntil(Function() station.Form.btnPDFViewerBACK.Enabled))
            station.Click(station.Form.btnPDFViewerBACK)
            Assert.Equal("tabPackOrder", station.Tab)
        End Using
    End Sub

    <Fact>
    Public Sub VerifyOffersCompleteOnlyForACompletePack()
        ' PACK ORDER before any order is open: the verify screen shows, with nothing to complete.
        Using station As New Station()
            station.LogIn()
            ' With no order open, the tab is selected directly rather than through a cart scan.
            station.Ui(Sub() station.Form.XtraTabControl1.SelectedTabPage = station.Form.tabPackOrder)
            station.Click(station.Form.btnProcessPack)
            Assert.Equal("tabProcessPack", station.Tab)
            Assert.False(station.Ui(Function() station.Form.btnCompletePack.Enabled))
        End Using

        Using station As New Station()
            station.OpenOrder("TOTE-05")
            station.ToPackList()
            ' With nothing scanned, the verify screen shows but Complete stays disabled.
            station.Click(station.Form.btnProcessPack)
            Assert.Equal("tabProcessPack", station.Tab)
            Assert.False(station.Ui(Function() station.Form.btnCompletePack.Enabled))
            station.Click(station.Form.btnProcessBack)

            ' Once every item is packed, PACK ORDER leads to VerifyPack with Complete enabled.
            station.ScanTote05Items()
            station.Click(station.Form.btnProcessPack)
            Assert.Equal("VerifyPack", station.State)
            Assert.True(station.Ui(Function() station.Form.btnCompletePack.Enabled))
        End Using
    End Sub

    <Fact>
    Public Sub CancelReleasesTheOrderLogsItAndReturnsToScanCart()
        Using station As New Station()
            station.OpenOrder("TOTE-05")
            station.Click(station.Form.btnCommentsContinue)
            station.Click(station.Form.btnProcessPack)
            station.Click(station.Form.btnCancelPack)
            Assert.Equal("ScanCartToStart", station.State)
            Assert.Equal("PackCancelled", station.Activities().Last())
            Assert.Equal("", station.Data.Orders(1).PackingStation)
        End Using
    End Sub

    ''' <summary>
    ''' Slips are looked for in a folder per day under a fixed path; a missing folder gives no files
    ''' rather than an error.
    ''' </summary>
    Private Shared Function PackSlips(orderNo As String) As String()
        Dim folder As String = Path.Combine("K:\RenleTro", "PackSlips", DateTime.Now.ToString("yyyy-MM-dd"))
        If Not Directory.Exists(folder) Then Return New String() {}
        Return Directory.GetFiles(folder, orderNo & "_PackSlips_*.pdf")
    End Function

    <Fact>
    Public Sub CompleteSavesAndPrintsTheSlipAndUpdatesTheOrderInCore()
        ' Earlier slips for this order are removed so that Single below sees only this run's.
        For Each old As String In PackSlips("104513")
            File.Delete(old)
        Next
        Using station As New Station()
            station.PackTote05()
            station.Click(station.Form.btnProcessPack)
            station.Click(station.Form.btnCompletePack)

            Assert.Equal("PrintPackSlip", station.State)
            Assert.Equal("tabPackSlip", station.Tab)
            Assert.Equal("104513", station.Ui(Function() station.Form.barSalesOrderNo.Text))
            Dim slip As String = PackSlips("104513").Single()
            Dim pdf As String = File.ReadAllText(slip)
            Assert.StartsWith("%PDF", pdf)
            Assert.Contains("880 N Halsted St", pdf)
            Dim stored As GalaxyOrder = station.Data.Orders(1).Order
            ' The stored quantities shipped match what was packed, 6 lamps and 3 harnesses, and
            ' the revision has become 2.
            Assert.Equal({6.0, 3.0}, stored.Shipment.Items.Select(Function(i) i.QtyShipped))
            Assert.Equal(2, stored.Revision)
            ' The entries after the first two are the print, then the completion.
            Assert.Equal({"PackSlipPrinted", "PackCompleted"}, station.Activities().Skip(2))
        End Using

        ' With no address in Core, no slip is built: the order is still updated, and nothing prints.
        Using station As New Station()
            station.Data.Orders(1).BillTo = Nothing
            station.PackTote05()
            station.Click(station.Form.btnProcessPack)
            Dim done As ManualResetEventSlim = station.Begin(Sub() station.Form.btnCompletePack.PerformClick())
            Assert.Equal("Sales order 0000104513 has no bill-to or ship-to address.", station.AnswerMessage())
            station.Finish(done)
            Assert.Equal("PrintPackSlip", station.State)
            ' The order is still updated to revision 2 even though no slip was built.
            Assert.Equal(2, station.Data.Orders(1).Order.Revision)
            station.Click(station.Form.btnReprintPackSlip)
            Assert.Equal({"PackCompleted", "PackSlipReprinted"}, station.Activities().Skip(2))
            ' Still one file: the reprint wrote no new slip, and only the one from the first block
            ' remains.
            Assert.Single(PackSlips("104513"))
        End Using
    End Sub

    <Fact>
    Public Sub CompleteShowsItsOwnMessageWhenCoreChangedTheOrderMeanwhile()
        Using station As New Station()
            station.PackTote05()
            ' Another pass of the same station updates the order in Core first.
            Dim other As New CoreClientControl(New BasicHttpBinding(), station.Address, station.CoreClient.StationId)
            Dim loaded As GalaxyOrderResponse = Nothing
            Dim updated As CoreResponse = Nothing
            Assert.True(other.SelectSalesOrderForPacking(7002, loaded))
            Assert.True(other.UpdatePackOrder(loaded.Order, updated))

            station.Click(station.Form.btnProcessPack)
            Dim done As ManualResetEventSlim = station.Begin(Sub() station.Form.btnCompletePack.PerformClick())
            Assert.Equal(Hidden(4594), station.AnswerMessage())
            station.Finish(done)
            ' The stored quantities stay 0, so the form's update did not take effect.
            Assert.Equal({0.0, 0.0}, station.Data.Orders(1).Order.Shipment.Items.Select(Function(i) i.QtyShipped))
            ' The order is not packed in Core: the verify screen stays, and no completion is logged.
            Assert.Equal("VerifyPack", station.State)
            Assert.DoesNotContain("PackCompleted", station.Activities())
        End Using
    End Sub

    <Fact>
    Public Sub TheSlipScreenReprintsShowsTheNotesAndFinishes()
        Using station As New Station()
            station.PackTote05()
            station.Click(station.Form.btnProcessPack)
            station.Click(station.Form.btnCompletePack)

            station.Click(station.Form.btnReprintPackSlip)
            ' The entries after the first four: the reprint, then a print entry.
            Assert.Equal({"PackSlipReprinted", "PackSlipPrinted"}, station.Activities().Skip(4))

            station.Click(station.Form.btnPackSlipNotes)
            Assert.Equal("tabComments", station.Tab)
            ' From the notes, Continue goes back to the slip tab, not to the cart list.
            station.Click(station.Form.btnCommentsContinue)
            Assert.Equal("tabPackSlip", station.Tab)

            station.Click(station.Form.btnFinishPack)
            Assert.Equal("ScanCartToStart", station.State)
            ' Finishing clears the pack grid's data source.
            Assert.Null(station.Ui(Function() station.Form.gcPackOrder.DataSource))
        End Using
    End Sub

    <Fact>
    Public Sub CloseDetachesTheScannerAndStopsTheCoreClient()
        Using station As New Station()
            Assert.True(station.WaitUntil(Function() station.Form.tabUserLogin Is station.Form.XtraTabControl1.SelectedTabPage))
            Dim engine As BarcodeEngine = CType(station.Field("_barcodeEngine"), BarcodeEngine)
            ' Button2 closes the form; Click returns once the close has run on the UI thread.
            station.Click(station.Form.Button2)
            Assert.True(station.Form.IsDisposed)
            Assert.Equal(0, engine.NumberOfConnectedScanners)
            ' Join with a zero wait is asserted True, so the client must already have stopped when
            ' Close returns.
            Assert.True(station.CoreClient.Join(0))
        End Using
    End Sub

End Class
