' STAND-IN of the company's Core service (see Program.vb): not the Core service itself.
Imports System.IO
Imports System.Runtime.Serialization
Imports System.ServiceModel
Imports RenleTro.GalaxyTrack.FenvoVia.Core

Namespace CoreStandIn
    ''' <summary>
    ''' The stand-in's implementation of the Core contract, working on a CoreData held in memory.
    ''' Packed and shipped quantities live until the program ends; the data file is not rewritten.
    ''' </summary>
    <ServiceBehavior(InstanceContextMode:=InstanceContextMode.Single, ConcurrencyMode:=ConcurrencyMode.Multiple)>
    Public Class CoreService
        Implements ICoreService

        Private ReadOnly _data As CoreData
        Private ReadOnly _activityLog As String
        Private ReadOnly _lock As New Object()

        Public Sub New(data As CoreData, activityLog As String)
            _data = data
            _activityLog = activityLog
        End Sub

        Public Function Ping() As CoreResponse Implements ICoreService.Ping
            Return New CoreResponse()
        End Function

        Public Function Authenticate(stationId As String) As CoreAuthResponse Implements ICoreService.Authenticate
            Dim r As New CoreAuthResponse()
            If String.IsNullOrWhiteSpace(stationId) Then
                r.SetError(ErrorCode.NotAuthenticated, "The station sent no ID; Core serves only stations it can identify.")
            Else
                Console.WriteLine("{0:s} station {1} authenticated", DateTime.Now, stationId)
            End If
            Return r
        End Function

        Public Function GetUsers() As UserListResponse Implements ICoreService.GetUsers
            SyncLock _lock
                Return New UserListResponse With {.UserList = Copy(_data.Users)}
            End SyncLock
        End Function

        Public Function LookupItemByUPC(upc As String) As ItemResponse Implements ICoreService.LookupItemByUPC
            Dim r As New ItemResponse()
            Dim key As String = If(upc, "").Trim()
            Dim found As UpcRecord = _data.Upcs.FirstOrDefault(Function(u) u.Upc = key)
            If found Is Nothing Then
                r.SetError(ErrorCode.NotFound, String.Format("UPC {0} is not known to Core.", key))
            Else
                r.ItemId = found.ItemId
                r.ShortDesc = found.ShortDesc
                r.ConversionFactor = found.ConversionFactor
            End If
            Return r
        End Function

        Public Function LookupCartbyCartId(cartId As String) As CartResponse Implements ICoreService.LookupCartbyCartId
            Dim r As New CartResponse()
            Dim key As String = If(cartId, "").Trim()
            Dim found As GalaxyCart = _data.Carts.FirstOrDefault(Function(c) String.Equals(c.CartId, key, StringComparison.OrdinalIgnoreCase))
            If found Is Nothing Then
                r.SetError(ErrorCode.NotFound, String.Format("Cart {0} is not known to Core.", key))
            Else
                r.Cart = Copy(found)
            End If
            Return r
        End Function

        Public Function CheckOrderHoldStatus(soKey As Integer) As HoldStatusResponse Implements ICoreService.CheckOrderHoldStatus
            Dim r As New HoldStatusResponse()
            SyncLock _lock
                Dim rec As OrderRecord = _data.Orders.FirstOrDefault(Function(o) o.Order.SalesOrder.SOKey = soKey)
                If rec Is Nothing Then
                    r.SetError(ErrorCode.NotFound, String.Format("Sales order key {0} is not known to Core.", soKey))
                Else
                    r.TranNo = rec.Order.SalesOrder.TranNo
                    r.OnHold = Not String.IsNullOrEmpty(rec.HoldReason)
                    r.HoldReason = rec.HoldReason
                End If
            End SyncLock
            Return r
        End Function

        Public Function SelectSalesOrderForPacking(stationId As String, shipKey As Integer) As GalaxyOrderResponse Implements ICoreService.SelectSalesOrderForPacking
            Dim r As New GalaxyOrderResponse()
            SyncLock _lock
                Dim rec As OrderRecord = FindByShipKey(shipKey, r)
                If rec Is Nothing Then Return r
                If Not String.IsNullOrEmpty(rec.HoldReason) Then
                    r.SetError(ErrorCode.OrderOnHold, String.Format("Order {0} is on hold: {1}", rec.Order.SalesOrder.TranNo, rec.HoldReason))
                ElseIf IsHeldByOther(rec, stationId, r) Then
                    Return r
                Else
                    rec.PackingStation = stationId
                    rec.Order.CartList = _data.Carts.Where(Function(c) c.ShipKey = shipKey).ToList()
                    r.Order = Copy(rec.Order)
                End If
            End SyncLock
            Return r
        End Function

        Public Function CancelPackOrder(stationId As String, order As GalaxyOrder) As CoreResponse Implements ICoreService.CancelPackOrder
            Dim r As New CoreResponse()
            SyncLock _lock
                Dim rec As OrderRecord = FindByShipKey(ShipKeyOf(order), r)
                If rec Is Nothing OrElse IsHeldByOther(rec, stationId, r) Then Return r
                rec.PackingStation = ""
            End SyncLock
            Return r
        End Function

        Public Function GetBillToShipToAddressBySalesOrderNo(tranNo As String) As BillToShipToAddressResponse Implements ICoreService.GetBillToShipToAddressBySalesOrderNo
            Dim r As New BillToShipToAddressResponse()
            Dim key As String = If(tranNo, "").Trim()
            SyncLock _lock
                Dim rec As OrderRecord = _data.Orders.FirstOrDefault(Function(o) o.Order.SalesOrder.TranNo = key)
                If rec Is Nothing Then
                    r.SetError(ErrorCode.NotFound, String.Format("Sales order {0} is not known to Core.", key))
                ElseIf rec.BillTo Is Nothing OrElse rec.ShipTo Is Nothing Then
                    r.SetError(ErrorCode.NotFound, String.Format("Sales order {0} has no bill-to or ship-to address.", key))
                Else
                    r.BillToAddress = Copy(rec.BillTo)
                    r.ShipToAddress = Copy(rec.ShipTo)
                End If
            End SyncLock
            Return r
        End Function

        ''' <summary>
        ''' Stores the rows' packed and shipped quantities, bumps the order's revision and releases
        ''' it. An order sent with an older revision than Core's is refused as a concurrency violation.
        ''' </summary>
        Public Function UpdatePackOrder(stationId As String, order As GalaxyOrder) As CoreResponse Implements ICoreService.UpdatePackOrder
            Dim r As New CoreResponse()
            SyncLock _lock
                Dim rec As OrderRecord = FindByShipKey(ShipKeyOf(order), r)
                If rec Is Nothing OrElse IsHeldByOther(rec, stationId, r) Then Return r
                Dim stored As GalaxyOrder = rec.Order
                If order.Revision <> stored.Revision Then
                    r.SetError(ErrorCode.ConcurrencyViolation, String.Format("Order {0} was changed in Core after it was loaded (revision {1}, now {2}).", stored.SalesOrder.TranNo, order.Revision, stored.Revision))
                    Return r
                End If
                Dim rows As New List(Of KeyValuePair(Of GalaxyShipmentItem, GalaxyShipmentItem))
                For Each sent As GalaxyShipmentItem In If(order.Shipment.Items, New List(Of GalaxyShipmentItem))
                    Dim row As GalaxyShipmentItem = stored.Shipment.Items.FirstOrDefault(Function(i) i.ShipLineKey = sent.ShipLineKey)
                    If row Is Nothing Then
                        r.SetError(ErrorCode.InvalidRequest, String.Format("Row {0} is not on shipment {1}.", sent.ShipLineKey, stored.Shipment.ShipKey))
                    ElseIf sent.QtyPacked < 0 OrElse sent.QtyPacked > row.QtyToShip OrElse sent.QtyShipped < 0 OrElse sent.QtyShipped > sent.QtyPacked Then
                        r.SetError(ErrorCode.InvalidRequest, String.Format("Row {0} ({1}): packed {2} and shipped {3} do not fit the {4} to ship.", row.ShipLineKey, row.ItemID, sent.QtyPacked, sent.QtyShipped, row.QtyToShip))
                    End If
                    If r.IsError Then Return r
                    rows.Add(New KeyValuePair(Of GalaxyShipmentItem, GalaxyShipmentItem)(row, sent))
                Next
                For Each pair In rows
                    pair.Key.QtyPacked = pair.Value.QtyPacked
                    pair.Key.QtyShipped = pair.Value.QtyShipped
                Next
                stored.Revision += 1
                rec.PackingStation = ""
                Console.WriteLine("{0:s} order {1} updated by station {2}, revision {3}", DateTime.Now, stored.SalesOrder.TranNo, stationId, stored.Revision)
            End SyncLock
            Return r
        End Function

        ''' <summary>Appends the activity, with the station that sent it, to the activity log.</summary>
        Public Function LogUserActivity(stationId As String, activity As UserActivity) As CoreResponse Implements ICoreService.LogUserActivity
            Dim r As New CoreResponse()
            If activity Is Nothing Then
                r.SetError(ErrorCode.InvalidRequest, "No activity was sent.")
                Return r
            End If
            Try
                SyncLock _lock
                    File.AppendAllText(_activityLog, String.Join(vbTab, DateTime.Now.ToString("s"), stationId, activity.ToString()) & Environment.NewLine)
                End SyncLock
            Catch ex As Exception
                r.SetError(ErrorCode.InvalidRequest, "The activity could not be logged: " & ex.Message)
            End Try
            Return r
        End Function

        Private Shared Function ShipKeyOf(order As GalaxyOrder) As Integer
            If order Is Nothing OrElse order.Shipment Is Nothing Then Return 0
            Return order.Shipment.ShipKey
        End Function

        Private Function FindByShipKey(shipKey As Integer, response As CoreResponse) As OrderRecord
            Dim rec As OrderRecord = _data.Orders.FirstOrDefault(Function(o) o.Order.Shipment.ShipKey = shipKey)
            If rec Is Nothing Then response.SetError(ErrorCode.NotFound, String.Format("Shipment {0} is not known to Core.", shipKey))
            Return rec
        End Function

        Private Shared Function IsHeldByOther(rec As OrderRecord, stationId As String, response As CoreResponse) As Boolean
            If rec.PackingStation = "" OrElse rec.PackingStation = stationId Then Return False
            response.SetError(ErrorCode.OrderLocked, String.Format("Order {0} is being packed at station {1}.", rec.Order.SalesOrder.TranNo, rec.PackingStation))
            Return True
        End Function

        ''' <summary>A deep copy, so that no stored record leaves the lock.</summary>
        Private Shared Function Copy(Of T)(value As T) As T
            Dim serializer As New DataContractSerializer(GetType(T))
            Using buffer As New MemoryStream()
                serializer.WriteObject(buffer, value)
                buffer.Position = 0
                Return DirectCast(serializer.ReadObject(buffer), T)
            End Using
        End Function
    End Class
End Namespace
