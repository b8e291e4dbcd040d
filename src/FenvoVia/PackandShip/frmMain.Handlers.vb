' Handles the packing station's buttons, login events and window messages for the main form,
' moving it between run states through ChangeState. A user logs in, packs an order, and completing
' it builds a PackingSlip from the order and a bill-to/ship-to lookup, prints it, then saves the
' order through _coreClient. The slip is kept in _packingSlip, so the reprint button prints the
' same slip again. Most actions are recorded through LogActivity, whose reply also sets
' _exitRequested, which logout checks before closing the form. Scanner presence drives the barcode
' status item and the _appActive flag, which WndProc also updates.
Imports RenleTro.GalaxyTrack.FenvoVia.Core
Imports RenleTro.Windows.Forms

Namespace FenvoVia.PackandShip
Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub OnScanPackListClick(sender As Object, e As EventArgs) Handles btnProcessBack.Click
        ChangeState(RunState.ScanPackList)
    End Sub

    Private Sub OnCancelOrderClick(sender As Object, e As EventArgs) Handles btnCancelPack.Click
        Dim response As CoreResponse = Nothing
        ' A failed cancel is only reported. The cancellation is still logged, and the station
        ' returns to cart scanning either way.
        If Not _coreClient.CancelPackOrder(_currentOrder, response) Then
            BigMessageBox.Show(response.ErrMsg, AppResources.ResourceStrings.GetString2(4454), MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
        End If
        LogActivity(New UserActivity(UserActivity.ActivityType.PackCancelled, _currentUser.UserID, _currentOrder.SalesOrder.Formatted_SalesOrderNo, _currentOrder.SalesOrder.CustID))
        ChangeState(RunState.ScanCartToStart)
    End Sub

    Private Sub OnCompletePackClick(sender As Object, e As EventArgs) Handles btnCompletePack.Click
        Dim addressResponse As BillToShipToAddressResponse
        Dim updateResponse As CoreResponse
        addressResponse = Nothing
        ' The lookup is keyed by the sales order's TranNo. On failure _packingSlip is cleared, so
        ' PrintPackSlip below and any later reprint print nothing for this order.
        If Not _coreClient.GetBillToShipToAddressBySalesOrderNo(_currentOrder.SalesOrder.TranNo, addressResponse) Then
            BigMessageBox.Show(addressResponse.ErrMsg, AppResources.ResourceStrings.GetString2(4510), MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
            _packingSlip = Nothing
        Else
            _packingSlip = New PackingSlip()
            _packingSlip.BillTo = addressResponse.BillToAddress.GetFormattedAddress()
            _packingSlip.ShipTo = addressResponse.ShipToAddress.GetFormattedAddress()
            _packingSlip.CustomerNumber = _currentOrder.SalesOrder.CustID
            _packingSlip.CustomerPONo = _currentOrder.SalesOrder.CustPONo
            _packingSlip.OrderNumber = _currentOrder.SalesOrder.Formatted_SalesOrderNo
            _packingSlip.ShipDate = DateTime.Now
            _packingSlip.ShipVia = _currentOrder.SalesOrder.ShipMethodId
            _packingSlip.LineItems = New List(Of PackListLineItem)()
            ' Each item's QtyShipped is set from QtyPacked as its slip line is built. This runs
            ' only when the address lookup succeeded; on failure the loop is skipped before
            ' UpdatePackOrder runs.
            For Each item As GalaxyShipmentItem In _currentOrder.Shipment.Items
                item.QtyShipped = item.QtyPacked
                _packingSlip.LineItems.Add(New PackListLineItem(item))
            Next
            _packingSlip.OrderComplete = _currentOrder.Shipment.IsOrderComplete()
            _packingSlip.GenericPackSlip = _currentOrder.SalesOrder.GenericPackSlip
        End If
        ' The slip prints before the order update is attempted. Completion is logged and the state
        ' advances only when UpdatePackOrder succeeds; a failure stays on the verify screen.
        PrintPackSlip(_packingSlip)
        updateResponse = Nothing
        If Not _coreClient.UpdatePackOrder(_currentOrder, updateResponse) Then
            ' For a concurrency violation the message is formatted from a resource template, with
            ' the same resource string as its first two arguments and the server error as the
            ' third. Other failures show the server error as is.
            If updateResponse.ErrCode = ErrorCode.ConcurrencyViolation Then
                BigMessageBox.Show(String.Format(AppResources.ResourceStrings.GetString2(4594), AppResources.ResourceStrings.GetString2(4694), AppResources.ResourceStrings.GetString2(4694), updateResponse.ErrMsg), AppResources.ResourceStrings.GetString2(4702), MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
            Else
                BigMessageBox.Show(updateResponse.ErrMsg, AppResources.ResourceStrings.GetString2(4702), MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
            End If
            ' Returning here leaves the run state and the activity log untouched. Pressing
            ' complete again looks up the address, rebuilds the slip and prints it again before
            ' retrying the update.
            Return
        End If
        LogActivity(New UserActivity(UserActivity.ActivityType.PackCompleted, _currentUser.UserID, _currentOrder.SalesOrder.Formatted_SalesOrderNo, _currentOrder.SalesOrder.CustID))
        ChangeState(RunState.PrintPackSlip)
    End Sub

    ''' <summary>
    ''' Copies each slip field into a report parameter and binds the line items as the report's data
    ''' source, then hands the report to PackSlipPrinter.Run. The report is disposed when the Using
    ''' block ends, after the log entry is written.
    ''' </summary>
    Private Sub PrintPackSlip(packSlip As PackingSlip)
        ' No slip was built when the address lookup failed: there is nothing to print.
        If packSlip Is Nothing Then Return
        Dim reportFullPath As String = Nothing
        Dim fileName As String = Nothing
        Dim localCopy As Boolean = False
        Using report As New rptPackSlip()
            report.parShipDate.Value = packSlip.ShipDate
            report.parCustomerNumber.Value = packSlip.CustomerNumber
            report.parOrderNumber.Value = packSlip.OrderNumber
            report.parBillTo.Value = packSlip.BillTo
            report.parShipTo.Value = packSlip.ShipTo
            report.parCustPONo.Value = packSlip.CustomerPONo
            report.parGeneric.Value = packSlip.GenericPackSlip
            ' IIf chooses between two resource strings by OrderComplete. Being a function, it
            ' fetches both strings before choosing.
            report.parOrderComplete.Value = IIf(packSlip.OrderComplete, AppResources.ResourceStrings.GetString2(4752), AppResources.ResourceStrings.GetString2(4784))
            report.DataSource = packSlip.LineItems
            PackSlipPrinter.Run(report, fileName, reportFullPath, localCopy)
            ' The entry records fileName, reportFullPath and localCopy as they stand after Run. It
            ' is written whether or not the slip printed.
            LogActivity(New UserActivity(UserActivity.ActivityType.PackSlipPrinted, _currentUser.UserID, _currentOrder.SalesOrder.Formatted_SalesOrderNo, _currentOrder.SalesOrder.CustID, String.Format(AppResources.ResourceStrings.GetString2(4824), fileName, reportFullPath, localCopy)))
        End Using
    End Sub

    Private Sub OnScanCartClick(sender As Object, e As EventArgs) Handles btnFinishPack.Click
        ChangeState(RunState.ScanCartToStart)
    End Sub

    Private Sub OnReprintClick(sender As Object, e As EventArgs) Handles btnReprintPackSlip.Click
        ' The reprint is logged before printing, so an entry is written even when _packingSlip is
        ' Nothing and nothing prints.
        LogActivity(New UserActivity(UserActivity.ActivityType.PackSlipReprinted, _currentUser.UserID, _currentOrder.SalesOrder.Formatted_SalesOrderNo, _currentOrder.SalesOrder.CustID))
        PrintPackSlip(_packingSlip)
    End Sub

    ''' <summary>
    ''' Sends the entry and reads the reply's ErrMsg. One marker text sets _exitRequested and its
    ''' absence clears it, so each call overwrites the flag the previous call left. Another marker
    ''' shows a warning and returns False; otherwise the result is the inverse of IsError.
    ''' </summary>
    Private Function LogActivity(activity As UserActivity) As Boolean
        Dim result As Boolean
        Dim response As CoreResponse = Nothing
        _coreClient.LogUserActivity(activity, response)
        If response.ErrMsg.Contains(AppResources.ResourceStrings.GetString2(4850)) Then
            _exitRequested = True
        Else
            _exitRequested = False
        End If
        If response.ErrMsg.Contains(AppResources.ResourceStrings.GetString2(4876)) Then
            BigMessageBox.Show(AppResources.ResourceStrings.GetString2(4964), AppResources.ResourceStrings.GetString2(5116), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
            result = False
        Else
            result = Not response.IsError
        End If
        Return result
    End Function

    ''' <summary>
    ''' On success the user is set on both the form and the core client before the login is logged.
    ''' A False result from LogActivity clears both again and calls no ChangeState, so the login
    ''' screen stays.
    ''' </summary>
    Private Sub OnUserLoginAttempted(sender As Control, success As Boolean) Handles UserLogin1.UserLoginAttempted
        If success Then
            _currentUser = UserLogin1.SelectedUser
            _coreClient.UsrRecord = _currentUser
            If LogActivity(New UserActivity(UserActivity.ActivityType.Login, UserLogin1.SelectedUser.UserID)) Then
                UpdateUserStatus()
                ChangeState(RunState.ScanCartToStart)
                Return
            End If
            _currentUser = Nothing
            _coreClient.UsrRecord = Nothing
            Return
        End If
        ' A failed attempt is logged under the ID of the user selected in the login control.
        LogActivity(New UserActivity(UserActivity.ActivityType.LoginFailed, UserLogin1.SelectedUser.UserID))
    End Sub

    ''' <summary>
    ''' Works only on the login screen. It clears the list, the current user and the login control,
    ''' pauses half a second, then reloads users when the client is connected and GetUsers succeeds.
    ''' If the core client still holds a user record, that user is logged in again without the login
    ''' control and the station moves to cart scanning.
    ''' </summary>
    Private Sub RefreshUserList()
        If _currentRunState = RunState.UserLogin Then
            _userList.Clear()
            _currentUser = Nothing
            UpdateUserStatus()
            UserLogin1.SetUserList(Nothing)
            System.Threading.Thread.Sleep(500)
            Dim response As UserListResponse = Nothing
            If _coreClient.IsConnected AndAlso _coreClient.GetUsers(response) Then
                _userList.AddRange(response.UserList)
                UserLogin1.SetUserList(response.UserList)
            End If
            If _coreClient.UsrRecord IsNot Nothing And _currentRunState = RunState.UserLogin Then
                _currentUser = _coreClient.UsrRecord
                LogActivity(New UserActivity(UserActivity.ActivityType.Login, _coreClient.UsrRecord.UserID))
                UpdateUserStatus()
                ChangeState(RunState.ScanCartToStart)
            End If
        End If
    End Sub

    Private Sub UpdateUserStatus()
        ' With nobody logged in, the status item shows a fixed caption in black on yellow.
        ' Otherwise the user's name follows a resource prefix, in white on green.
        If _currentUser Is Nothing Then
            bsiUser.Caption = AppResources.ResourceStrings.GetString2(5146)
            bsiUser.ItemAppearance.Normal.ForeColor = Color.Black
            bsiUser.ItemAppearance.Normal.BackColor = Color.Yellow
            Return
        End If
        bsiUser.Caption = AppResources.ResourceStrings.GetString2(5170) & _currentUser.UserName
        bsiUser.ItemAppearance.Normal.ForeColor = Color.White
        bsiUser.ItemAppearance.Normal.BackColor = Color.Green
    End Sub

    Private Sub OnUserLogoutClick(sender As Object, e As EventArgs) Handles btnLogOut.Click
        If _currentUser IsNot Nothing Then
            LogActivity(New UserActivity(UserActivity.ActivityType.Logout, _currentUser.UserID))
        End If
        ' The flag comes from the latest LogActivity reply. With no current user, no logout entry
        ' is sent, and the flag left by an earlier call decides whether the form closes.
        If _exitRequested Then
            Me.Close()
            Return
        End If
        ' The core client's user record is cleared before returning to login, so RefreshUserList
        ' does not log that user in again.
        _coreClient.UsrRecord = Nothing
        ChangeState(RunState.UserLogin)
    End Sub

    Private Sub UpdateBarcodeStatus()
        Dim connected As Boolean = False
        ' A missing engine counts as disconnected. Connected needs at least one scanner reported
        ' by the engine, which colours the item green; otherwise it is red.
        If _barcodeEngine IsNot Nothing Then
            connected = _barcodeEngine.NumberOfConnectedScanners > 0
        End If
        Dim caption As String = String.Format(AppResources.ResourceStrings.GetString2(5186), If(connected, AppResources.ResourceStrings.GetString2(5234), AppResources.ResourceStrings.GetString2(5214)))
        bsiBarcodeStatus.Caption = caption
        bsiBarcodeStatus.ItemAppearance.Normal.ForeColor = Color.White
        bsiBarcodeStatus.ItemAppearance.Normal.BackColor = If(connected, Color.Green, Color.Red)
    End Sub

    ''' <summary>
    ''' Readies the form: the user list and the status bar. Mono sends no WM_ACTIVATEAPP, so the
    ''' flag that WndProc keeps is set here by the same rule: an engine and an active scanner.
    ''' </summary>
    Private Sub InitializePackingApp()
        ' The list is created only on the first call; later calls keep the existing list and its
        ' entries.
        If _userList Is Nothing Then _userList = New List(Of UserRecord)
        If _barcodeEngine IsNot Nothing AndAlso _activeScanner IsNot Nothing Then _appActive = True
        bsiVersion.Caption = Application.ProductVersion
        UpdateUserStatus()
        UpdateBarcodeStatus()
    End Sub

    ''' <summary>
    ''' A pairing scan has connected the scanner: it becomes the active scanner, the last one
    ''' listed as in InitializeScanner.
    ''' </summary>
    Private Sub CompleteBarcodePairing()
        ' With no scanners listed, the loop leaves _activeScanner as it was.
        For Each item In _barcodeEngine.ConnectedScanners()
            _activeScanner = item
        Next
        UpdateBarcodeStatus()
    End Sub

    Private Sub ShowCommentsTab(sender As Object, e As EventArgs) Handles btnNotes.Click, btnPackSlipNotes.Click
        XtraTabControl1.SelectedTabPage = tabComments
    End Sub

    Private Sub OnNextButtonClick(sender As Object, e As EventArgs) Handles btnCommentsContinue.Click
        ' From the first comments review, the next state depends on whether every cart has been
        ' scanned. From any other state the button only returns to that state's tab, and the state
        ' is unchanged.
        If _currentRunState = RunState.ReviewComments1 Then
            If AreAllCartsScanned() Then
                ChangeState(RunState.ScanPackList)
                Return
            End If
            ChangeState(RunState.ScanCartList)
            Return
        End If
        XtraTabControl1.SelectedTabPage = GetTabControlPageForState(_currentRunState)
    End Sub

    Private Sub OnViewPdfClick(sender As Object, e As EventArgs) Handles btnInstructions.Click
        ' With an order loaded, the viewer opens with its back button disabled. _pdfBackTimer
        ' re-enables it on its first tick and then stops itself, so the viewer can't be left
        ' before one timer interval has passed.
        If _isOrderLoaded Then
            _isClosing = True
            XtraTabControl1.SelectedTabPage = tabPDFViewer
            btnPDFViewerBACK.Enabled = False
            _pdfBackTimer.Enabled = True
            Return
        End If
        ' Without a loaded order the stored PDF error message is shown and the tab is not changed.
        BigMessageBox.Show(_pdfErrorMessage, AppResources.ResourceStrings.GetString2(5252), MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
    End Sub

    Private Sub OnPdfViewerBackClick(sender As Object, e As EventArgs) Handles btnPDFViewerBACK.Click
        XtraTabControl1.SelectedTabPage = GetTabControlPageForState(_currentRunState)
    End Sub

    Private Sub OnBarcodePairClick(sender As Object, e As EventArgs) Handles btnPairBarcode.Click
        ChangeState(RunState.BarcodePair)
    End Sub

    Private Sub OnPdfBackTimerTick(sender As Object, e As EventArgs) Handles _pdfBackTimer.Tick
        btnPDFViewerBACK.Enabled = True
        _pdfBackTimer.Enabled = False
    End Sub

    Protected Overrides Sub WndProc(ByRef msg As Message)
        ' Message 28 is WM_ACTIVATEAPP: a WParam of 0 means the application is being deactivated,
        ' and 1 means it is being activated. _appActive changes only when an engine and an active
        ' scanner exist, and every message still reaches the base WndProc.
        If msg.Msg = 28 Then
            If msg.WParam.ToInt64() = 0L Then
                If _barcodeEngine IsNot Nothing AndAlso _activeScanner IsNot Nothing Then
                    _appActive = False
                End If
            ElseIf msg.WParam.ToInt64() = 1L AndAlso _barcodeEngine IsNot Nothing AndAlso _activeScanner IsNot Nothing Then
                _appActive = True
            End If
        End If
        MyBase.WndProc(msg)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even when disposing the
        ' components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
End Namespace
