' Keeps the pack-and-ship form's status bar, scanner feedback and screen flow in step with events
' from the barcode engine and the core client. The event handlers may be raised off the UI thread,
' so each one re-posts itself to the UI thread with BeginInvoke before it touches controls or
' fields. Scanner connect and disconnect events set or clear _activeScanner, which DisableScanning
' and EnableScanning read. A successful core authentication moves the form to the user-login state
' through ChangeState. ChangeState runs the exit hook for the old state, records it as the
' previous state, then runs the entry hook that prepares controls and selects the tab.
Imports RenleTro.GalaxyTrack.FenvoVia.Core
Imports RenleTro.Logger
Imports RenleTro.Zebra.BarcodeEngine


Namespace FenvoVia.PackandShip
Partial Public Class frmMain
  Inherits DevExpress.XtraEditors.XtraForm

  Private Sub OnScannerConnectionChanged(changedScanner As scanner, connected As Boolean)
    If InvokeRequired Then
      ' BeginInvoke queues the same handler on the UI thread and returns at once. The Return stops
      ' this off-thread call from going on to update controls.
      BeginInvoke(New BarcodeEngine.ScannerConnectionChangeDelegate(AddressOf OnScannerConnectionChanged), New Object() {changedScanner, connected})
      Return
    End If
    If connected Then
      _activeScanner = changedScanner
    Else
      _activeScanner = Nothing
    End If
    ' The status is refreshed only after _activeScanner is assigned, so it reflects the scanner
    ' that just connected or disconnected.
    UpdateBarcodeStatus()
    ' IIf evaluates both GetString2 calls, then passes whichever one matches connected as the last
    ' format argument.
    AppLogger.LogMsg(LogLevel.Info, AppResources.ResourceStrings.GetString2(1570), New Object() {changedScanner.ScannerId, changedScanner.ModelNumber, changedScanner.SerialNumber, IIf(connected, AppResources.ResourceStrings.GetString2(1634), AppResources.ResourceStrings.GetString2(1656))})
  End Sub

  Private Sub OnScanToConnectImageRefresh(sender As Object, pairingImage As Image)
    If InvokeRequired Then
      BeginInvoke(New BarcodeEngine.ScanToConnectImageRefreshDelegate(AddressOf OnScanToConnectImageRefresh), New Object() {sender, pairingImage})
      Return
    End If
    picPairingBarcode.Image = pairingImage
  End Sub

  ''' <summary>
  ''' Needs _activeScanner to be set. It lights the red LED and sounds three low long beeps, and
  ''' when disableScan is True it also turns scanning off first.
  ''' </summary>
  Private Sub DisableScanning(disableScan As Boolean)
    If Not _activeScanner.IsCascaded Then
      If disableScan Then
        _barcodeEngine.ScanDisable(_activeScanner.ScannerId)
      End If
      _barcodeEngine.SetAction(_activeScanner.ScannerId, ActionCommand.RedLedOn)
      _barcodeEngine.SetAction(_activeScanner.ScannerId, ActionCommand.ThreeLowLongBeeps)
      Return
    End If
    If disableScan Then
      _barcodeEngine.ScanDisable(_activeScanner.ScannerId)
    End If
    _barcodeEngine.SetAction(_activeScanner.ScannerId, ActionCommand.RedLedOn)
    ' For a cascaded scanner, the LED and the beeps also go to the first cascaded entry, so
    ' cascadedScanners must hold at least one item.
    _barcodeEngine.SetAction(_activeScanner.cascadedScanners(0).ScannerId, ActionCommand.RedLedOn)
    _barcodeEngine.SetAction(_activeScanner.cascadedScanners(0).ScannerId, ActionCommand.ThreeLowLongBeeps)
  End Sub

  ''' <summary>
  ''' Undoes DisableScanning's scan disable and red LED, with no beep. It needs _activeScanner set,
  ''' and for a cascaded scanner it also needs at least one cascaded entry.
  ''' </summary>
  Private Sub EnableScanning()
    If Not _activeScanner.IsCascaded Then
      _barcodeEngine.ScanEnable(_activeScanner.ScannerId)
      _barcodeEngine.SetAction(_activeScanner.ScannerId, ActionCommand.RedLedOff)
      Return
    End If
    _barcodeEngine.ScanEnable(_activeScanner.ScannerId)
    _barcodeEngine.SetAction(_activeScanner.ScannerId, ActionCommand.RedLedOff)
    _barcodeEngine.SetAction(_activeScanner.cascadedScanners(0).ScannerId, ActionCommand.RedLedOff)
  End Sub

  Private Sub OnCoreConnectionStatusChanged(sender As Object, connected As Boolean)
    If InvokeRequired Then
      BeginInvoke(New CoreClientControl.ConnectionStatusChangedDelegate(AddressOf OnCoreConnectionStatusChanged), New Object() {sender, connected})
      Return
    End If
    ' Only a disconnect is handled here; the green status is set on successful authentication
    ' instead. Each disconnect adds another error line to the SuperTip without clearing it, until
    ' OnCoreAuthenticationChanged clears it.
    If Not connected Then
      bsiCoreStatus.Caption = AppResources.ResourceStrings.GetString2(1684)
      bsiCoreStatus.SuperTip.Items.Add(_coreClient.LastErrorMessage)
      bsiCoreStatus.ItemAppearance.Normal.BackColor = Color.Red
      bsiCoreStatus.ItemAppearance.Normal.ForeColor = Color.White
    End If
  End Sub

  Private Sub OnCoreAuthenticationChanged(sender As Object, response As CoreAuthResponse)
    If InvokeRequired Then
      BeginInvoke(New CoreClientControl.AuthenticationChangedDelegate(AddressOf OnCoreAuthenticationChanged), New Object() {sender, response})
      Return
    End If
    If Not response.IsError Then
      bsiCoreStatus.Caption = AppResources.ResourceStrings.GetString2(1724)
      bsiCoreStatus.SuperTip.Items.Clear()
      bsiCoreStatus.ItemAppearance.Normal.BackColor = Color.Green
      bsiCoreStatus.ItemAppearance.Normal.ForeColor = Color.White
      ChangeState(RunState.UserLogin)
      ' OnStateEntry already calls RefreshUserList for UserLogin, so on this path the list is
      ' refreshed twice.
      If _currentRunState = RunState.UserLogin Then
        RefreshUserList()
        Return
      End If
    Else
      bsiCoreStatus.Caption = AppResources.ResourceStrings.GetString2(1758)
      bsiCoreStatus.SuperTip.Items.Clear()
      bsiCoreStatus.SuperTip.Items.Add(response.ErrMsg)
      bsiCoreStatus.ItemAppearance.Normal.BackColor = Color.Red
      bsiCoreStatus.ItemAppearance.Normal.ForeColor = Color.White
    End If
  End Sub

  ''' <summary>
  ''' Both ScanCartList and ScanPackList map to tabPackOrder. Any state not listed returns Nothing,
  ''' and OnStateEntry assigns that result to SelectedTabPage.
  ''' </summary>
  Protected Function GetTabControlPageForState(State As RunState) As DevExpress.XtraTab.XtraTabPage
    Dim page As DevExpress.XtraTab.XtraTabPage
    Select Case State
      Case RunState.Startup
        page = tabInit
      Case RunState.UserLogin
        page = tabUserLogin
      Case RunState.BarcodePair
        page = tabBarcode
      Case RunState.ScanCartToStart
        page = tabOpenSO
      Case RunState.ReviewComments1
        page = tabComments
      Case RunState.ScanCartList
        page = tabPackOrder
      Case RunState.ScanPackList
        page = tabPackOrder
      Case RunState.VerifyPack
        page = tabProcessPack
      Case RunState.PrintPackSlip
        page = tabPackSlip
      Case Else
        page = Nothing
    End Select
    Return page
  End Function

  ''' <summary>
  ''' The exit hook still sees the old state before _previousRunState is recorded. Passing the
  ''' current state again reruns both hooks and makes the previous and current states equal.
  ''' </summary>
  Protected Sub ChangeState(NewState As RunState)
    Try
      OnStateExit(_currentRunState)
      _previousRunState = _currentRunState
      _currentRunState = NewState
      OnStateEntry(_currentRunState)
    Catch ex As Exception
      AppLogger.LogMsg(LogLevel.Error, AppResources.ResourceStrings.GetString2(1812), New Object() {ex})
    End Try
  End Sub

  Protected Sub OnStateEntry(EnteringState As RunState)
    Try
      Select Case EnteringState
        Case RunState.UserLogin
          RefreshUserList()
        Case RunState.ScanCartToStart
          ' Clears the carts and both grids so each new cart scan starts from an empty view.
          _carts = Nothing
          gcCarts.DataSource = Nothing
          gcPackOrder.DataSource = Nothing
        Case RunState.VerifyPack
          btnProcessBack.Enabled = True
          ' With no order loaded, the pack can only be cancelled. Completing it needs an order
          ' whose Pack shipment reports IsComplete.
          If _currentOrder Is Nothing Then
            btnCancelPack.Enabled = True
            btnCompletePack.Enabled = False
          Else
            lblProcessStatus.Text = String.Format(AppResources.ResourceStrings.GetString2(1888), _currentOrder.SalesOrder.TranNo, _currentOrder.SalesOrder.CustName, _currentOrder.SalesOrder.ShipMethodId)
            _currentOrder.Shipment.HasChanged(ShipmentType.Pack)
            Dim isComplete As Boolean = _currentOrder.Shipment.IsComplete(ShipmentType.Pack)
            btnCancelPack.Enabled = True
            btnCompletePack.Enabled = isComplete
          End If
        Case RunState.PrintPackSlip
          ' Unlike VerifyPack, this branch needs _currentOrder to be set; if it is Nothing, the
          ' Catch logs the error and the tab does not change.
          barSalesOrderNo.Text = _currentOrder.SalesOrder.Formatted_SalesOrderNo
          lblPackSlipSalesOrder.Text = AppResources.ResourceStrings.GetString2(1970) & _currentOrder.SalesOrder.Formatted_SalesOrderNo
          lblPackSlipCustomer.Text = AppResources.ResourceStrings.GetString2(2000) & _currentOrder.SalesOrder.CustName
          lblPackSlipShipVia.Text = AppResources.ResourceStrings.GetString2(2024) & _currentOrder.SalesOrder.ShipMethodId
        Case RunState.Startup
      End Select
      ' This runs for every state, including states with no case above. An exception in a branch
      ' skips it, so the previous tab stays selected.
      XtraTabControl1.SelectedTabPage = GetTabControlPageForState(_currentRunState)
    Catch ex As Exception
      AppLogger.LogMsg(LogLevel.Error, AppResources.ResourceStrings.GetString2(2048), New Object() {ex})
    End Try
  End Sub

  ''' <summary>
  ''' Errors in the exit hooks are logged and not rethrown, so ChangeState still goes on to the new
  ''' state.
  ''' </summary>
  Protected Sub OnStateExit(ExitingState As RunState)
    Try
      Select Case ExitingState
        Case RunState.UserLogin
          UserLogin1.ClearSelected()
        Case RunState.PrintPackSlip
          _packingSlip = Nothing
        Case RunState.Startup
      End Select
    Catch ex As Exception
      AppLogger.LogMsg(LogLevel.Error, AppResources.ResourceStrings.GetString2(2128), New Object() {ex})
    End Try
  End Sub

End Class
End Namespace
