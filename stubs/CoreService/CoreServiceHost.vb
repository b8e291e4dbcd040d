' STAND-IN of the company's Core service (see Program.vb): not the Core service itself.
Imports System.IO
Imports System.ServiceModel
Imports RenleTro.GalaxyTrack.FenvoVia.Core

Namespace CoreStandIn
    ''' <summary>
    ''' Hosts the stand-in at http://127.0.0.1:{port}/CoreService over BasicHttpBinding. The console
    ''' program uses it, and tests use it to host the service in-process on a free loopback port.
    ''' </summary>
    Public Class CoreServiceHost
        Implements IDisposable

        Private _host As ServiceHost

        Public ReadOnly Property Address As Uri

        ''' <summary>
        ''' Starts with the data read from <paramref name="dataFile"/>; the activity log defaults to
        ''' activity.log beside the data file.
        ''' </summary>
        Public Sub Start(port As Integer, dataFile As String, Optional activityLog As String = Nothing)
            If activityLog Is Nothing Then activityLog = Path.Combine(Path.GetDirectoryName(Path.GetFullPath(dataFile)), "activity.log")
            Start(port, CoreData.Load(dataFile), activityLog)
        End Sub

        Public Sub Start(port As Integer, data As CoreData, activityLog As String)
            [Stop]()
            _Address = New Uri(String.Format("http://127.0.0.1:{0}/CoreService", port))
            _host = New ServiceHost(New CoreService(data, activityLog), Address)
            _host.AddServiceEndpoint(GetType(ICoreService), New BasicHttpBinding(), "")
            _host.Open()
        End Sub

        Public Sub [Stop]()
            If _host Is Nothing Then Exit Sub
            Try
                _host.Close()
            Catch
                _host.Abort()
            End Try
            _host = Nothing
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            [Stop]()
        End Sub
    End Class
End Namespace
