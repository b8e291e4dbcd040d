Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.ServiceModel
Imports System.Threading
Imports CoreStandIn
Imports RenleTro.GalaxyTrack.FenvoVia.Core
Imports RenleTro.Threading
Imports Xunit

''' <summary>
''' The Core client against the stand-in Core service hosted in the test on a free loopback port.
''' </summary>
Public Class CoreClientTests
    Private Shared ReadOnly DataFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "CoreData.xml")
    ''' <summary>
    ''' Upper bound in milliseconds for WaitFor; a condition still false after 15 s fails its
    ''' assertion.
    ''' </summary>
    Private Const WaitMs As Integer = 15000

    Private Shared Function FreePort() As Integer
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim port As Integer = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
        Return port
    End Function

    Private Shared Function NewClient(port As Integer, stationId As String) As CoreClientControl
        ' The 5 s open and send timeouts bound how long a call can hang when the host is stopped
        ' or absent.
        Dim binding As New BasicHttpBinding() With {.OpenTimeout = TimeSpan.FromSeconds(5), .SendTimeout = TimeSpan.FromSeconds(5)}
        Dim address As New EndpointAddress(String.Format("http://127.0.0.1:{0}/CoreService", port))
        ' The check interval of 200 is what lets the down test's 600 ms sleep span a few further
        ' checks.
        Return New CoreClientControl(binding, address, stationId) With {.CheckInterval = 200}
    End Function

    ''' <summary>
    ''' Up: the status goes up and the station is authenticated. Server gone: down, with the reason.
    ''' Server back: up again and one more authentication.
    ''' </summary>
    <Fact>
    Public Sub ConnectsAuthenticatesAndAuthenticatesAgainAfterALostConnection()
        ' Client and host share one port throughout, so after host.Stop and host.Start the client
        ' reaches the same address again without being told.
        Dim port As Integer = FreePort()
        Dim statuses As New List(Of Boolean)
        Dim auths As New List(Of CoreAuthResponse)
        ' Both handlers signal this one event; WaitFor re-tests its condition after each signal,
        ' so it does not matter which event fired.
        Dim changed As New AutoResetEvent(False)
        Using host As New CoreServiceHost()
            host.Start(port, DataFile)
            Dim client As CoreClientControl = NewClient(port, "STATION-T1")
            AddHandler client.ConnectionStatusChanged, Sub(sender, connected)
                                                           ' The handlers run off the test thread, so both
                                                           ' lists are changed under one shared lock object,
                                                           ' statuses.
                                                           SyncLock statuses : statuses.Add(connected) : End SyncLock
                                                           changed.Set()
                                                       End Sub
            AddHandler client.AuthenticationChanged, Sub(sender, response)
                                                         SyncLock statuses : auths.Add(response) : End SyncLock
                                                         changed.Set()
                                                     End Sub
            Try
                client.Start()
                ' Waiting on the authentication count rather than the status also covers the
                ' status event, which is asserted right after as exactly one True.
                Assert.True(WaitFor(changed, Function() auths.Count = 1), "no authentication")
                Assert.Equal({True}, statuses)
                Assert.False(auths(0).IsError)
                Assert.Equal("", auths(0).ErrMsg)
                Assert.True(client.IsConnected)

                ' Stopping the host makes the client's next check fail, which should raise a
                ' single False status.
                host.Stop()
                Assert.True(WaitFor(changed, Function() statuses.Count = 2), "the lost connection was not seen")
                Assert.False(statuses(1))
                Assert.False(client.IsConnected)
                ' After the loss the client keeps the failure text, so the reason is not empty.
                Assert.NotEqual("", client.LastErrorMessage)

                ' Restarting on the same port must bring a second True status and a second
                ' authentication; the message carries the client's last error if it does not.
                host.Start(port, DataFile)
                Assert.True(WaitFor(changed, Function() auths.Count = 2), "no authentication after the connection came back: " & client.LastErrorMessage)
                ' Exactly three statuses means the client raised no repeated events while it was
                ' down.
                Assert.Equal({True, False, True}, statuses)
                Assert.False(auths(1).IsError)
            Finally
                ' Being in Finally, the shutdown runs even when an assertion above fails, so the
                ' client's checks end before the host is disposed.
                Assert.True(ThreadManager.ShutdownThreads(5000, client, Nothing))
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ReportsTheConnectionDownWithItsReasonWhenNothingListens()
        ' No host is started on this port, so every connection attempt fails.
        Dim port As Integer = FreePort()
        Dim client As CoreClientControl = NewClient(port, "STATION-T2")
        Dim states As New List(Of Boolean)
        Dim changed As New AutoResetEvent(False)
        Dim authenticated As Boolean = False
        AddHandler client.ConnectionStatusChanged, Sub(sender, connected)
                                                       SyncLock states : states.Add(connected) : End SyncLock
                                                       changed.Set()
                                                   End Sub
        ' Any authentication event would set this flag; with nothing listening it must stay False.
        AddHandler client.AuthenticationChanged, Sub(sender, response) authenticated = True
        Try
            client.Start()
            Assert.True(WaitFor(changed, Function() states.Count = 1), "no status")
            Thread.Sleep(600) ' a few more checks: still down, and no repeated event
            ' One False after several checks: a status is raised only when it changes, not on
            ' every failed check.
            Assert.Equal({False}, states)
            Assert.False(client.IsConnected)
            Assert.False(authenticated)
            Assert.Contains("127.0.0.1:" & port, client.LastErrorMessage)
        Finally
            ' Unlike the first test, the result of the shutdown is not asserted here.
            ThreadManager.ShutdownThreads(5000, client)
        End Try
    End Sub

    <Fact>
    Public Sub AFailedLookupHandsBackItsReason()
        ' The client is never started here; lookups are direct calls and do not wait for the
        ' background checks.
        Dim port As Integer = FreePort()
        Using host As New CoreServiceHost()
            host.Start(port, DataFile)
            Dim client As CoreClientControl = NewClient(port, "STATION-T3")

            Dim item As ItemResponse = Nothing
            ' A lookup that fails returns False and still fills the response, with NotFound and a
            ' message naming the UPC.
            Assert.False(client.LookupItemByUPC("00000000000017", item))
            Assert.True(item.IsError)
            Assert.Equal(ErrorCode.NotFound, item.ErrCode)
            Assert.Contains("00000000000017", item.ErrMsg)

            Dim cart As CartResponse = Nothing
            ' A successful lookup returns True with an empty message; 7001 is the ship key the
            ' data file holds for this cart.
            Assert.True(client.LookupCartbyCartId("CART-01-A", cart))
            Assert.Equal("", cart.ErrMsg)
            Assert.Equal(7001, cart.Cart.ShipKey)

            ' With the host gone, the call returns False and a CommunicationError response rather
            ' than throwing.
            host.Stop()
            Dim log As CoreResponse = Nothing
            Assert.False(client.LogUserActivity(New UserActivity(UserActivity.ActivityType.Login, 1), log))
            Assert.Equal(ErrorCode.CommunicationError, log.ErrCode)
            Assert.NotEqual("", log.ErrMsg)
        End Using
    End Sub

    ''' <summary>
    ''' An AutoResetEvent can swallow a signal if two events land before the wait, so each pass
    ''' waits at most 200 ms and re-tests the condition anyway. For example, if both events of the
    ''' reconnect arrive together, the next pass still sees auths.Count = 2. After WaitMs the
    ''' condition is tested one last time.
    ''' </summary>
    Private Shared Function WaitFor(signal As AutoResetEvent, condition As Func(Of Boolean)) As Boolean
        Dim clock As Stopwatch = Stopwatch.StartNew()
        Do
            If condition() Then Return True
            signal.WaitOne(200)
        Loop While clock.ElapsedMilliseconds < WaitMs
        Return condition()
    End Function
End Class
