' Handles barcode scans and grid events for the pack-and-ship form, routing each scan by the
' current run state. Scanning a cart in the start state loads its sales order, fills the cart and
' shipment grids and moves on to comment review. Later cart scans mark carts until all are
' scanned, and pack scans turn a UPC into item units spread across the matching pack rows. Items
' can also be packed by double-clicking a row and typing an amount. Error dialogs are usually
' bracketed by DisableScanning and EnableScanning calls, and ShowErrorAndReset supplies the
' re-enable after a caller disables.
Imports System.IO
Imports System.Text.RegularExpressions
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports RenleTro.GalaxyTrack.FenvoVia.Core
Imports RenleTro.Windows.Forms
Imports RenleTro.Windows.Forms.Utilities
Imports RenleTro.Zebra.BarcodeEngine
Imports RenleTro.Logger
Imports DevExpress.XtraGrid.Views.Grid
Imports RenleTro

Namespace FenvoVia.PackandShip
Partial Public Class frmMain
    Inherits XtraForm

#Region " Scanning code "

    ''' <summary>
    ''' Dispatches one scan by _currentRunState, trimming the text first. Scans are dropped entirely
    ''' while _appActive is False.
    ''' </summary>
    Private Sub ProcessBarcodeScan(ByVal e As BarcodeScanData)
        If _appActive = False Then Exit Sub
        Dim ScannedData As String = e.BarcodeData.Trim
        Select Case _currentRunState
            ' Scans in these four states fall through without any action.
            Case RunState.Startup
            Case RunState.UserLogin
            Case RunState.ReviewComments1
            Case RunState.VerifyPack
            Case RunState.BarcodePair
                ' Only an exact match to _pairingCode counts. PerformClick raises SimpleButton1's
                ' Click, whose handler below moves to ScanCartToStart before the pairing is
                ' completed.
                If ScannedData = _pairingCode Then
                    SimpleButton1.PerformClick()
                    CompleteBarcodePairing()
                End If
            Case RunState.ScanCartList
                If Regex.IsMatch(ScannedData, CartIdPattern) Then
                    Dim RowHandle As Integer = gvwCarts.LocateByValue(AppResources.ResourceStrings.GetString2(2390), ScannedData)
                    If RowHandle <> Integer.MinValue Then
                        Dim Cart As GalaxyCart = gvwCarts.GetRow(RowHandle)
                        ' The begin activity is logged only on a cart's first scan, so rescanning
                        ' a marked cart just refreshes the grid and re-enters the same state.
                        If Cart.CartScanned = False Then
                            LogActivity(New UserActivity(UserActivity.ActivityType.User_Cart_ScanBegin, _currentUser.UserID, _currentOrder.SalesOrder.Formatted_SalesOrderNo, _currentOrder.SalesOrder.CustID, ScannedData))
                        End If
                        Cart.CartScanned = True
                        gvwCarts.RefreshData()
                        ' AreAllCartsScanned returns False for a null or empty list, so the pack
                        ' step is reached only once every bound cart is marked. Otherwise
                        ' ChangeState re-enters ScanCartList.
                        If AreAllCartsScanned() Then
                            ChangeState(RunState.ScanPackList)
                        Else
                            ChangeState(RunState.ScanCartList)
                        End If
                    Else
                        ' A well-formed ID that is not in this order's cart grid gets a dialog,
                        ' with scanning disabled while it is shown.
                        DisableScanning(True)
                        BigMessageBox.Show(AppResources.ResourceStrings.GetString2(2406), AppResources.ResourceStrings.GetString2(2516), MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
                        EnableScanning()
                    End If
                Else
                    DisableScanning(True)
                    BigMessageBox.Show(AppResources.ResourceStrings.GetString2(2580), AppResources.ResourceStrings.GetString2(2664), MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
                    EnableScanning()
                End If
            Case RunState.ScanPackList
                ' Pack scans use the normalized form from NormalizeScannedBarcode rather than the
                ' trimmed text.
                ScannedData = NormalizeScannedBarcode(e)
                Dim Item As ItemResponse = Nothing
                ' The UPC lookup yields an item whose ConversionFactor is the number of units one
                ' scan adds. Pack rows are then matched by ItemId, so one item may span several
                ' rows.
                If _coreClient.LookupItemByUPC(ScannedData, Item) Then
                    Dim ItemRows As List(Of GalaxyShipmentItem) = GetPackRowsByItemId(Item.ItemId)
                    If ItemRows IsNot Nothing AndAlso ItemRows.Count > 0 Then
                        Dim FittingRow As GalaxyShipmentItem = Nothing
                        Dim FoundItemActual As String = Item.ItemId
                        Dim RollingTotal As Double = 0.0
                        Dim UPCConvFactor As Double = Item.ConversionFactor
                        ' Checks whether the rows together can take one scan. With QtyToPack of 2
                        ' and 4 and a factor of 3, the running totals are 2 then 6, so the second
                        ' row fits. If the total never reaches the factor, nothing is packed.
                        For Each Row As GalaxyShipmentItem In ItemRows
                            RollingTotal += Row.QtyToPack
                            If RollingTotal >= UPCConvFactor Then
                                FittingRow = Row
                                Exit For
                            End If
                        Next
                        If FittingRow Is Nothing Then
                            DisableScanning(True)
                            ' A factor above 1 gets its own message so the factor can be shown.
                            If UPCConvFactor > 1 Then
                                ShowErrorAndReset(String.Format(AppResources.ResourceStrings.GetString2(2836), FoundItemActual, UPCConvFactor.ToString), AppResources.ResourceStrings.GetString2(2946))
                            Else
                                ShowErrorAndReset(String.Format(AppResources.ResourceStrings.GetString2(3016), FoundItemActual), AppResources.ResourceStrings.GetString2(3086))
                            End If

                        Else
                            ' Spreads the factor over the rows in grid order, filling each row's
                            ' QtyToPack before moving on. With the rows above, the first row gets
                            ' QtyPacked += 2, leaving 1, and the second gets += 1. Rows with
                            ' nothing left to pack are skipped.
                            For Each Row As GalaxyShipmentItem In ItemRows
                                If Row.QtyToPack > 0 Then
                                    If Row.QtyToPack >= UPCConvFactor Then
                                        Row.QtyPacked += UPCConvFactor
                                        UPCConvFactor = 0
                                        Exit For
                                    Else ' Row.QtyToPack < UPCConvFactor
                                        UPCConvFactor -= Row.QtyToPack
                                        Row.QtyPacked += Row.QtyToPack
                                    End If

                                End If
                            Next
                            gvwPackOrder.RefreshData()
                        End If
                    Else
                        ' FoundItem is not in the packing list
                        DisableScanning(True)
                        ' The UPC is known, but its item has no row on this shipment.
                        ShowErrorAndReset(String.Format(AppResources.ResourceStrings.GetString2(2706), ScannedData, Item.ItemId, Item.ShortDesc), AppResources.ResourceStrings.GetString2(2802))
                    End If

                Else
                    DisableScanning(True)
                    ' The UPC lookup itself failed.
                    ShowErrorAndReset(String.Format(AppResources.ResourceStrings.GetString2(3140), ScannedData), AppResources.ResourceStrings.GetString2(2802))
                End If
            Case RunState.ScanCartToStart
                ' Anything not matching CartIdPattern is rejected at the final Else before any
                ' service call.
                If Regex.IsMatch(ScannedData, CartIdPattern) Then
                    Dim CartVerify As CartResponse = Nothing
                    If _coreClient.LookupCartbyCartId(ScannedData, CartVerify) Then
                        ' A cart with no shipment key cannot start packing. _carts and the cart
                        ' grid are cleared so no earlier order's carts stay bound.
                        If CartVerify.Cart.ShipKey < 1 Then
                            DisableScanning(True)
                            BigMessageBox.Show(AppResources.ResourceStrings.GetString2(3212), AppResources.ResourceStrings.GetString2(3316), MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
                            EnableScanning()
                            _carts = Nothing
                            gcCarts.DataSource = Nothing
                            Exit Sub
                        ElseIf CartVerify.Cart.SOKey > 0 Then
                            Dim AHoldStatus As HoldStatusResponse = Nothing
                            If _coreClient.CheckOrderHoldStatus(CartVerify.Cart.SOKey, AHoldStatus) = True Then
                                If AHoldStatus.OnHold Then
                                    DisableScanning(True)
                                    BigMessageBox.Show(String.Format(AppResources.ResourceStrings.GetString2(3338), AHoldStatus.TranNo, AHoldStatus.HoldReason), AppResources.ResourceStrings.GetString2(3404), MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
                                    EnableScanning()
                                    _carts = Nothing
                                    gcCarts.DataSource = Nothing
                                    Exit Sub
                                End If
                            Else
                                BigMessageBox.Show(AHoldStatus.ErrMsg, AppResources.ResourceStrings.GetString2(3442), MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
                            End If
                        End If

                        Dim SalesOrderReply As GalaxyOrderResponse = Nothing
                        ' The order is selected by the cart's ShipKey, not by its SOKey.
                        If _coreClient.SelectSalesOrderForPacking(CartVerify.Cart.ShipKey, SalesOrderReply) Then
                            ' Resets the work-instruction state and the viewer before loading the
                            ' new order, so an earlier order's PDF or error text cannot carry
                            ' over.
                            _pdfErrorMessage = Nothing
                            _isOrderLoaded = False
                            _isClosing = False
                            PdfViewer1.CloseDocument()
                            lciInstructions.ContentVisible = False
                            _currentOrder = SalesOrderReply.Order

                            _carts = _currentOrder.CartList
                            gcCarts.DataSource = _carts
                            ' The cart that started the order counts as scanned, so it need not be
                            ' scanned again in ScanCartList.
                            Dim RowHandle As Integer = gvwCarts.LocateByValue(AppResources.ResourceStrings.GetString2(2390), ScannedData)
                            If RowHandle <> Integer.MinValue Then
                                Dim Cart As GalaxyCart = gvwCarts.GetRow(RowHandle)
                                Cart.CartScanned = True
                            End If
                            gvwCarts.BestFitColumns()
                            gvwCarts.RefreshData()
                            gcPackOrder.DataSource = _currentOrder.Shipment.Items
                            gvwPackOrder.BestFitColumns()
                            gvwPackOrder.RefreshData()
                            lblPackOrderSalesOrder.Text = AppResources.ResourceStrings.GetString2(1970) & _currentOrder.SalesOrder.TranNo
                            lblPackOrderCustPO.Text = AppResources.ResourceStrings.GetString2(3462) & _currentOrder.SalesOrder.CustPONo
                            lblPackOrderCustomer.Text = AppResources.ResourceStrings.GetString2(2000) & _currentOrder.SalesOrder.CustName
                            lblPackOrderShipVia.Text = AppResources.ResourceStrings.GetString2(2024) & _currentOrder.SalesOrder.ShipMethodId
                            lblShipToOrder.Text = AppResources.ResourceStrings.GetString2(3484) & _currentOrder.SalesOrder.Formatted_ShipToCityState
                            lblTranCmnt.Text = _currentOrder.SalesOrder.TranCmnt
                            recComments.Text = _currentOrder.SalesOrder.CommentsAsString()

                            ' Work instructions are looked up only for STAT or RUSH priority. The
                            ' button starts with the red icon and switches only once a PDF loads.
                            If _currentOrder.SalesOrder.ShipPriority = SalesOrder.ePriority.STAT Or _currentOrder.SalesOrder.ShipPriority = SalesOrder.ePriority.RUSH Then

                                lciInstructions.ContentVisible = True
                                btnInstructions.ImageOptions.Image = My.Resources.ClipboardRedX_Icon_32x32

                                ' If the root of the configured path is missing, no file is
                                ' checked and _pdfErrorMessage records that root.
                                If Not Directory.Exists(System.IO.Path.GetPathRoot(App.Configuration.WorkInstructionsPath)) Then
                                    _pdfErrorMessage = AppResources.ResourceStrings.GetString2(3506) & System.IO.Path.GetPathRoot(App.Configuration.WorkInstructionsPath) & AppResources.ResourceStrings.GetString2(3522)
                                    _isOrderLoaded = False
                                Else
                                    Dim fileCheck As String = Path.Combine(App.Configuration.WorkInstructionsPath, _currentOrder.WorkInstructionsFileName())
                                    ' A file under a folder named for the customer wins over the
                                    ' order-specific file from WorkInstructionsFileName.
                                    ' _isOrderLoaded ends True only when one of the two was
                                    ' loaded.
                                    Dim fileCheck2 As String = Path.Combine(App.Configuration.WorkInstructionsPath, _currentOrder.SalesOrder.CustName, AppResources.ResourceStrings.GetString2(3578))

                                    If Not File.Exists(fileCheck2) Then
                                        If Not File.Exists(fileCheck) Then
                                            _pdfErrorMessage = AppResources.ResourceStrings.GetString2(3610) & fileCheck
                                            _isOrderLoaded = False
                                        Else
                                            _isOrderLoaded = True
                                            _pdfErrorMessage = Nothing
                                            btnInstructions.ImageOptions.Image = My.Resources.Clipboard_Icon_32x32
                                            PdfViewer1.LoadDocument(fileCheck)
                                        End If
                                    Else
                                        _pdfErrorMessage = Nothing
                                        _isOrderLoaded = True
                                        btnInstructions.ImageOptions.Image = My.Resources.Clipboard_Icon_32x32
                                        PdfViewer1.LoadDocument(fileCheck2)

                                    End If

                                End If

                            End If

                            ' Logs the start and moves to comment review. Priority orders without
                            ' instructions still proceed, with the reason left in
                            ' _pdfErrorMessage.
                            LogActivity(New UserActivity(UserActivity.ActivityType.SO_Pack_ScanStarted, _currentUser.UserID, _currentOrder.SalesOrder.Formatted_SalesOrderNo, _currentOrder.SalesOrder.CustID, ScannedData))
                            ChangeState(RunState.ReviewComments1)
                        Else

                            ' A failed selection shows the reply's ErrMsg and leaves the run state
                            ' unchanged.
                            BigMessageBox.Show(SalesOrderReply.ErrMsg, AppResources.ResourceStrings.GetString2(3442), MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
                            Exit Sub
                        End If
                    Else
                        ' A failed cart lookup shows the reply's ErrMsg and leaves the run state
                        ' unchanged.
                        BigMessageBox.Show(CartVerify.ErrMsg, AppResources.ResourceStrings.GetString2(3442), MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
                        Exit Sub
                    End If


                Else
                    DisableScanning(True)
                    BigMessageBox.Show(AppResources.ResourceStrings.GetString2(3646), AppResources.ResourceStrings.GetString2(3732), MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
                    EnableScanning()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Logs every scan, then returns the trimmed text. The text is replaced by GS1.GTIN's GTIN14
    ''' Data when the symbology is one that gets validated and the check passes. Otherwise the
    ''' trimmed text comes back as scanned.
    ''' </summary>
    Private Shared Function NormalizeScannedBarcode(e As BarcodeScanData) As String
        Dim BCD As String = e.BarcodeData.Trim
        Dim IsValid As Boolean = False

        AppLogger.LogMsgUncond(LogLevel.Info, AppResources.ResourceStrings.GetString2(3786), e.datatype.ToString, System.Enum.GetName(e.BarcodeType.GetType, e.BarcodeType), e.BarcodeData.Trim)
        Select Case e.BarcodeType()
            Case BarcodeDataType.UPCA, BarcodeDataType.UPCE, BarcodeDataType.EAN13
                IsValid = GS1.GTIN.IsValidGtin(BCD)

            Case BarcodeDataType.RSS14

                ' A DataBar scan that matches Gtin14Pattern has its first two characters dropped
                ' and the next 14 kept. A scan that does not match stays invalid and is returned
                ' whole.
                If Regex.IsMatch(BCD, Gtin14Pattern) Then
                    BCD = BCD.Substring(2, 14)
                    IsValid = GS1.GTIN.IsValidGtin(BCD)
                End If

            ' These symbologies are never treated as GTINs, so their text passes through
            ' unchanged.
            Case BarcodeDataType.GS1_128, BarcodeDataType.I2OF5, BarcodeDataType.GS1_DataBar_Expanded
                IsValid = False
            Case BarcodeDataType.Code39
                IsValid = False
            Case Else
                ' Unlisted symbologies get a separate log entry and are still tried as a GTIN.
                AppLogger.LogMsgUncond(LogLevel.Info, AppResources.ResourceStrings.GetString2(3882), e.datatype.ToString, System.Enum.GetName(e.BarcodeType.GetType, e.BarcodeType), e.BarcodeData.Trim)
                'Try to validate the BCD as a gtin
                IsValid = GS1.GTIN.IsValidGtin(BCD)
        End Select

        If IsValid Then
            Dim G As New GS1.GTIN(BCD, GS1.GTIN.enumGS1IdentifierType.GTIN14)
            BCD = G.Data

        End If

        Return BCD
    End Function

#End Region

#Region " Event Handlers "
    ''' <summary>
    ''' Packs by hand: a double-click asks for a quantity on a keypad and adds it to QtyPacked. No
    ''' selection, or a negative first handle (DevExpress uses these for group rows), is ignored.
    ''' </summary>
    Private Sub OnPackOrderItemSelected(sender As Object, e As EventArgs) Handles gvwPackOrder.DoubleClick
        Dim View As GridView = sender
        Dim SelectedRows = View.GetSelectedRows
        If SelectedRows.Length = 0 OrElse SelectedRows(0) < 0 Then Exit Sub

        Dim Amount As Integer = 0


        Dim SelectedItem As GalaxyShipmentItem = View.GetRow(SelectedRows(0))

        ' Items already complete for the packing list are refused, and the refusal is logged.
        If SelectedItem.IsComplete(ShipmentType.PackingList) Then
            '' No OK for those that are complete.
            BigMessageBox.Show(String.Format(AppResources.ResourceStrings.GetString2(3962), SelectedItem.ItemID), AppResources.ResourceStrings.GetString2(4036), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
            AppLogger.LogMsg(LogLevel.Info, AppResources.ResourceStrings.GetString2(4068) + SelectedItem.ToString)
            Exit Sub
        Else
            AppLogger.LogMsgUncond(LogLevel.Info, AppResources.ResourceStrings.GetString2(4156), _currentUser.ToString, SelectedItem.ToString)

            '' Changed 23Aug2021 - Pack with quantity instead of scanning UPC items

            Using frmKeypad1 As New frmKeypad
                frmKeypad1.Caption = String.Format(AppResources.ResourceStrings.GetString2(4226), SelectedItem.ItemID)


                Dim bc As DialogResult = frmKeypad1.ShowDialog

                If bc = DialogResult.OK Then
                    ' Amounts up to QtyToPack are accepted, so entering exactly the remaining
                    ' quantity completes the row. A larger amount only shows an error and changes
                    ' nothing.
                    Amount = frmKeypad1.InputAsInt
                    ''This prevents over packing an item
                    If Amount > SelectedItem.QtyToPack Then
                        BigMessageBox.Show(String.Format(AppResources.ResourceStrings.GetString2(4272), Amount, SelectedItem.QtyToPack.ToString(AppResources.ResourceStrings.GetString2(4378))), AppResources.ResourceStrings.GetString2(4384), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))

                    Else

                        ''Increment the QtyPacked field
                        With SelectedItem
                            ' The activity log records the item ID and the amount entered.
                            .QtyPacked += Amount
                            gvwPackOrder.RefreshData()
                            LogActivity(New UserActivity(UserActivity.ActivityType.SO_Pack_ScanAccept, _currentUser.UserID, _currentOrder.SalesOrder.Formatted_SalesOrderNo, _currentOrder.SalesOrder.CustID, String.Format(AppResources.ResourceStrings.GetString2(4422), SelectedItem.ItemID, Amount)))
                        End With
                    End If
                End If

            End Using

        End If

    End Sub

    ''' <summary>
    ''' A null or empty cart list counts as not all scanned. Otherwise the result is True only when
    ''' every cart is marked.
    ''' </summary>
    Private Function AreAllCartsScanned() As Boolean
        If _carts Is Nothing Then Return False
        If _carts.Count = 0 Then Return False

        For Each c As GalaxyCart In _carts
            If c.CartScanned = False Then Return False
        Next

        Return True
    End Function

    Private Function FindPackOrderItem(ByVal FoundItem As String) As GalaxyItem
        ' Returns the first pack-grid row whose resource-named field equals FoundItem, or Nothing
        ' when LocateByValue returns Integer.MinValue.
        Dim RowHandle As Integer = gvwPackOrder.LocateByValue(AppResources.ResourceStrings.GetString2(4444), FoundItem)
        If RowHandle = Integer.MinValue Then
            Return Nothing
        Else
            Return gvwPackOrder.GetRow(RowHandle)
        End If
    End Function

    ''' <summary>
    ''' Returns all rows that match the UPCCode passed
    ''' </summary>
    ''' <param name="FoundItem"></param>
    ''' <returns></returns>
    Private Function GetPackRowsByUpc(ByVal FoundItem As String) As List(Of GalaxyShipmentItem)
        Dim l As New List(Of GalaxyShipmentItem)
        Dim HandleList As New List(Of Integer)
        ' Each search restarts one row after the last hit, so every matching handle is collected
        ' once, in grid order. No match returns Nothing rather than an empty list.
        Dim RowHandle As Integer = gvwPackOrder.LocateByValue(0, Me.gcPacking_UPC, FoundItem)
        If RowHandle = Integer.MinValue Then Return Nothing

        Do
            HandleList.Add(RowHandle)
            RowHandle = gvwPackOrder.LocateByValue(RowHandle + 1, Me.gcPacking_UPC, FoundItem)

        Loop While RowHandle <> Integer.MinValue

        For Each rh As Integer In HandleList
            l.Add(gvwPackOrder.GetRow(rh))
        Next
        Return l
    End Function

    ''' <summary>
    ''' Returns all rows that match the ItemId passed
    ''' </summary>
    ''' <param name="FoundItem"></param>
    ''' <returns></returns>
    Private Function GetPackRowsByItemId(ByVal FoundItem As String) As List(Of GalaxyShipmentItem)
        Dim l As New List(Of GalaxyShipmentItem)
        Dim HandleList As New List(Of Integer)
        ' Uses the same forward search on the item ID column. ProcessBarcodeScan checks for both
        ' Nothing and an empty list.
        Dim RowHandle As Integer = gvwPackOrder.LocateByValue(0, Me.gcPacking_ItemId, FoundItem)
        If RowHandle = Integer.MinValue Then Return Nothing

        Do
            HandleList.Add(RowHandle)
            RowHandle = gvwPackOrder.LocateByValue(RowHandle + 1, Me.gcPacking_ItemId, FoundItem)

        Loop While RowHandle <> Integer.MinValue

        For Each rh As Integer In HandleList
            l.Add(gvwPackOrder.GetRow(rh))
        Next
        Return l
    End Function

    ''' <summary>
    ''' Shows an error dialog, then re-enables scanning. Callers disable scanning before calling it.
    ''' </summary>
    Private Sub ShowErrorAndReset(pInstructions As String, pCaption As String)
        BigMessageBox.Show(pInstructions, pCaption, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
        EnableScanning()
    End Sub

    ''' <summary>
    ''' Also raised by PerformClick during barcode pairing.
    ''' </summary>
    Private Sub OnStartButtonClick(sender As Object, e As EventArgs) Handles SimpleButton1.Click
        ChangeState(RunState.ScanCartToStart)
    End Sub

    ''' <summary>
    ''' All three buttons close the form.
    ''' </summary>
    Private Sub OnExitButtonClick(sender As Object, e As EventArgs) Handles Button3.Click, Button2.Click, Button1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Moves to VerifyPack, where ProcessBarcodeScan ignores scans.
    ''' </summary>
    Private Sub OnVerifyPackButtonClick(sender As Object, e As EventArgs) Handles btnProcessPack.Click
        ChangeState(RunState.VerifyPack)
    End Sub

#End Region

End Class

End Namespace
