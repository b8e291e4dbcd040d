Imports System.Threading

Namespace RenleTro.Threading
    ''' <summary>
    ''' A background thread that runs <see cref="Run"/> until it is asked to stop. Run should wait
    ''' through <see cref="WaitForStop"/> so that a stop request ends the wait at once.
    ''' </summary>
    Public MustInherit Class WorkerThread
        Private ReadOnly _stopEvent As New ManualResetEvent(False)
        Private _thread As Thread

        Protected MustOverride Sub Run()

        Public ReadOnly Property Name As String

        Protected Sub New(name As String)
            Me.Name = name
        End Sub

        ''' <summary>Starts the thread; a second call while it runs does nothing.</summary>
        Public Sub Start()
            If _thread IsNot Nothing AndAlso _thread.IsAlive Then Exit Sub
            _stopEvent.Reset()
            _thread = New Thread(AddressOf Run) With {.IsBackground = True, .Name = Name}
            _thread.Start()
        End Sub

        Public Sub RequestStop()
            _stopEvent.Set()
        End Sub

        Public ReadOnly Property StopRequested As Boolean
            Get
                Return _stopEvent.WaitOne(0)
            End Get
        End Property

        ''' <summary>Waits up to <paramref name="timeoutMs"/>; True once the thread has ended or never ran.</summary>
        Public Function Join(timeoutMs As Integer) As Boolean
            If _thread Is Nothing Then Return True
            Return _thread.Join(Math.Max(0, timeoutMs))
        End Function

        ''' <summary>Sleeps up to <paramref name="timeoutMs"/>; True when a stop was requested.</summary>
        Protected Function WaitForStop(timeoutMs As Integer) As Boolean
            Return _stopEvent.WaitOne(Math.Max(0, timeoutMs))
        End Function
    End Class
End Namespace
