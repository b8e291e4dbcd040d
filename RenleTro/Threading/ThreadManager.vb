Namespace RenleTro.Threading
    Public NotInheritable Class ThreadManager
        Private Sub New()
        End Sub

        ''' <summary>
        ''' Asks every given thread to stop, then waits for them all within <paramref name="timeoutMs"/>
        ''' in total. Nothing entries are skipped. Returns False when a thread is still running.
        ''' </summary>
        Public Shared Function ShutdownThreads(timeoutMs As Integer, ParamArray threads() As WorkerThread) As Boolean
            If threads Is Nothing Then Return True
            For Each t As WorkerThread In threads
                If t IsNot Nothing Then t.RequestStop()
            Next
            Dim clock As Stopwatch = Stopwatch.StartNew()
            Dim allStopped As Boolean = True
            For Each t As WorkerThread In threads
                If t IsNot Nothing AndAlso Not t.Join(timeoutMs - CInt(clock.ElapsedMilliseconds)) Then
                    allStopped = False
                End If
            Next
            Return allStopped
        End Function
    End Class
End Namespace
