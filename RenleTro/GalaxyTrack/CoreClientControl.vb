Imports System.ServiceModel
Imports System.ServiceModel.Channels
Imports RenleTro.Threading

Namespace RenleTro.GalaxyTrack.FenvoVia.Core
    ''' <summary>
    ''' The station's client of the Core service. Its worker thread connects, authenticates the
    ''' station and keeps checking the connection; the calls below run on the caller's thread, and
    ''' each returns True on success and always hands back its response.
    ''' </summary>
    Public Class CoreClientControl
        Inherits WorkerThread

        Public Delegate Sub ConnectionStatusChangedDelegate(sender As Object, connected As Boolean)
        Public Delegate Sub AuthenticationChangedDelegate(sender As Object, response As CoreAuthResponse)

        ''' <summary>Raised on the worker thread when the connection comes up or goes down (LastErrorMessage says why).</summary>
        Public Event ConnectionStatusChanged As ConnectionStatusChangedDelegate
        ''' <summary>Raised on the worker thread after each authentication: on connecting, and again after a lost connection comes back.</summary>
        Public Event AuthenticationChanged As AuthenticationChangedDelegate

        Private Const StateUnknown As Integer = -1, StateDown As Integer = 0, StateUp As Integer = 1

        Private ReadOnly _newFactory As Func(Of ChannelFactory(Of ICoreService))
        Private ReadOnly _factoryLock As New Object()
        Private _factory As ChannelFactory(Of ICoreService)
        Private _state As Integer = StateUnknown
        Private _lastError As String = ""

        ''' <summary>Uses the named client endpoint of the program's configuration file.</summary>
        Public Sub New(endpointName As String, stationId As String)
            Me.New(Function() New ChannelFactory(Of ICoreService)(endpointName), stationId)
        End Sub

        Public Sub New(binding As Binding, address As EndpointAddress, stationId As String)
            Me.New(Function() New ChannelFactory(Of ICoreService)(binding, address), stationId)
        End Sub

        Private Sub New(newFactory As Func(Of ChannelFactory(Of ICoreService)), stationId As String)
            MyBase.New("CoreClientControl")
            _newFactory = newFactory
            _factory = newFactory()
            Me.StationId = If(stationId, "")
        End Sub

        Public ReadOnly Property StationId As String

        ''' <summary>Milliseconds between connection checks.</summary>
        Public Property CheckInterval As Integer = 5000

        Public ReadOnly Property IsConnected As Boolean
            Get
                Return System.Threading.Volatile.Read(_state) = StateUp
            End Get
        End Property

        ''' <summary>Why the connection is down; empty while it is up.</summary>
        Public ReadOnly Property LastErrorMessage As String
            Get
                Return System.Threading.Volatile.Read(_lastError)
            End Get
        End Property

        ''' <summary>The logged-in user, kept here so that a login outlives a reconnect.</summary>
        Public Property UsrRecord As UserRecord

        Protected Overrides Sub Run()
            Do
                Dim ping As CoreResponse = Nothing
                If Invoke(Function(c) c.Ping(), ping) Then
                    If _state <> StateUp Then
                        SetState(StateUp, "")
                        Dim auth As CoreAuthResponse = Nothing
                        Invoke(Function(c) c.Authenticate(StationId), auth)
                        ' Lost on the way: the station authenticates again once the connection is back.
                        If auth.ErrCode = ErrorCode.CommunicationError Then SetState(StateDown, auth.ErrMsg)
                        Raise(Sub() RaiseEvent AuthenticationChanged(Me, auth))
                    End If
                ElseIf _state <> StateDown Then
                    SetState(StateDown, ping.ErrMsg)
                End If
            Loop Until WaitForStop(CheckInterval)
        End Sub

        Private Sub SetState(state As Integer, message As String)
            System.Threading.Volatile.Write(_lastError, message)
            System.Threading.Volatile.Write(_state, state)
            Raise(Sub() RaiseEvent ConnectionStatusChanged(Me, state = StateUp))
        End Sub

        ''' <summary>A failing handler must not end the worker thread.</summary>
        Private Shared Sub Raise(handlerCall As Action)
            Try
                handlerCall()
            Catch ex As Exception
                Trace.TraceError("CoreClientControl: an event handler failed: {0}", ex)
            End Try
        End Sub

        ''' <summary>Runs one call on a fresh channel; any failure, a transport one included, ends up in the response.</summary>
        Private Function Invoke(Of T As {CoreResponse, New})(operation As Func(Of ICoreService, T), ByRef response As T) As Boolean
            Dim factory As ChannelFactory(Of ICoreService)
            SyncLock _factoryLock
                factory = _factory
            End SyncLock
            ' A call from a form's thread must not hand the transport's completions to that thread,
            ' which waits here for them: the call runs with no synchronization context.
            Dim context As System.Threading.SynchronizationContext = System.Threading.SynchronizationContext.Current
            System.Threading.SynchronizationContext.SetSynchronizationContext(Nothing)
            Try
                Dim channel As ICoreService = factory.CreateChannel()
                Try
                    response = operation(channel)
                    DirectCast(channel, IClientChannel).Close()
                Catch
                    DirectCast(channel, IClientChannel).Abort()
                    Throw
                End Try
                If response Is Nothing Then
                    response = New T()
                    response.SetError(ErrorCode.CommunicationError, "The Core service sent no answer.")
                End If
            Catch ex As Exception
                response = New T()
                response.SetError(ErrorCode.CommunicationError, DescribeFailure(ex, factory))
                ' Under Mono a failed call can leave the factory's transport disposed: start afresh.
                SyncLock _factoryLock
                    If _factory Is factory Then _factory = _newFactory()
                End SyncLock
            Finally
                System.Threading.SynchronizationContext.SetSynchronizationContext(context)
            End Try
            Return Not response.IsError
        End Function

        Private Shared Function DescribeFailure(ex As Exception, factory As ChannelFactory(Of ICoreService)) As String
            If TypeOf ex Is FaultException OrElse Not (TypeOf ex Is CommunicationException OrElse TypeOf ex Is TimeoutException) Then Return ex.Message
            Dim cause As Exception = ex
            Do While cause.InnerException IsNot Nothing
                cause = cause.InnerException
            Loop
            Return String.Format("No connection to the Core service at {0}: {1}", factory.Endpoint.Address, cause.Message)
        End Function

        Public Function GetUsers(ByRef response As UserListResponse) As Boolean
            Return Invoke(Function(c) c.GetUsers(), response)
        End Function

        ''' <summary>Looks an item up by the scanned UPC, which the station has already put in GTIN-14 form.</summary>
        Public Function LookupItemByUPC(upc As String, ByRef response As ItemResponse) As Boolean
            Return Invoke(Function(c) c.LookupItemByUPC(upc), response)
        End Function

        Public Function LookupCartbyCartId(cartId As String, ByRef response As CartResponse) As Boolean
            Return Invoke(Function(c) c.LookupCartbyCartId(cartId), response)
        End Function

        Public Function CheckOrderHoldStatus(soKey As Integer, ByRef response As HoldStatusResponse) As Boolean
            Return Invoke(Function(c) c.CheckOrderHoldStatus(soKey), response)
        End Function

        Public Function SelectSalesOrderForPacking(shipKey As Integer, ByRef response As GalaxyOrderResponse) As Boolean
            Return Invoke(Function(c) c.SelectSalesOrderForPacking(StationId, shipKey), response)
        End Function

        Public Function CancelPackOrder(order As GalaxyOrder, ByRef response As CoreResponse) As Boolean
            Return Invoke(Function(c) c.CancelPackOrder(StationId, order), response)
        End Function

        Public Function GetBillToShipToAddressBySalesOrderNo(tranNo As String, ByRef response As BillToShipToAddressResponse) As Boolean
            Return Invoke(Function(c) c.GetBillToShipToAddressBySalesOrderNo(tranNo), response)
        End Function

        Public Function UpdatePackOrder(order As GalaxyOrder, ByRef response As CoreResponse) As Boolean
            Return Invoke(Function(c) c.UpdatePackOrder(StationId, order), response)
        End Function

        Public Function LogUserActivity(activity As UserActivity, ByRef response As CoreResponse) As Boolean
            Return Invoke(Function(c) c.LogUserActivity(StationId, activity), response)
        End Function
    End Class
End Namespace
