Imports System.IO

Namespace RenleTro.Logger

    ''' <summary>How serious a message is. A logger writes the messages at or above its own level.</summary>
    Public Enum LogLevel
        Info = 0
        Warning = 1
        [Error] = 2
    End Enum

    ''' <summary>Where AppLogger sends its messages.</summary>
    Public Interface ILogger
        ReadOnly Property Level As LogLevel
        Sub Write(level As LogLevel, message As String)
    End Interface

    ''' <summary>
    ''' The program's log: messages go to every logger added. With none added, logging does
    ''' nothing. Logging never throws: a bad format string or a failing logger is swallowed.
    ''' </summary>
    Public NotInheritable Class AppLogger

        Private Shared ReadOnly _loggers As New List(Of ILogger)

        Private Sub New()
        End Sub

        Public Shared Sub Add(logger As ILogger)
            If logger Is Nothing Then Return
            SyncLock _loggers
                _loggers.Add(logger)
            End SyncLock
        End Sub

        ''' <summary>Writes to the loggers whose level the message reaches.</summary>
        Public Shared Sub LogMsg(level As LogLevel, format As String, ParamArray args As Object())
            Send(level, format, args, False)
        End Sub

        ''' <summary>Writes to every logger, whatever its level.</summary>
        Public Shared Sub LogMsgUncond(level As LogLevel, format As String, ParamArray args As Object())
            Send(level, format, args, True)
        End Sub

        Private Shared Sub Send(level As LogLevel, format As String, args As Object(), always As Boolean)
            Dim targets As ILogger()
            SyncLock _loggers
                targets = _loggers.ToArray()
            End SyncLock
            Dim message As String = Nothing
            For Each logger As ILogger In targets
                If always OrElse level >= logger.Level Then
                    If message Is Nothing Then message = Compose(format, args)
                    Try
                        logger.Write(level, message)
                    Catch
                        ' A log that cannot be written must not stop the program.
                    End Try
                End If
            Next
        End Sub

        ''' <summary>
        ''' The format filled with the args. Args that the format has no place for (no "{") or a
        ''' format that is not a valid format string get the args appended instead.
        ''' </summary>
        Private Shared Function Compose(format As String, args As Object()) As String
            If format Is Nothing Then format = String.Empty
            If args Is Nothing OrElse args.Length = 0 Then Return format
            Dim rest As String = String.Join(" ", Array.ConvertAll(args, Function(a) Convert.ToString(a)))
            If format.IndexOf("{"c) < 0 Then Return format & " " & rest
            Try
                Return String.Format(format, args)
            Catch
                Return format & " " & rest
            End Try
        End Function

    End Class

    ''' <summary>
    ''' Appends timestamped lines to PackandShip.log in the program's folder.
    ''' </summary>
    Public Class FileLogger
        Implements ILogger

        Private Shared ReadOnly _fileLock As New Object()
        Private ReadOnly _level As LogLevel
        Private ReadOnly _path As String

        Public Sub New(level As LogLevel)
            _level = level
            _path = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PackandShip.log")
        End Sub

        Public ReadOnly Property Level As LogLevel Implements ILogger.Level
            Get
                Return _level
            End Get
        End Property

        Public Sub Write(level As LogLevel, message As String) Implements ILogger.Write
            Dim line As String = String.Format("{0:yyyy-MM-dd HH:mm:ss.fff} [{1}] {2}{3}", DateTime.Now, level, message, Environment.NewLine)
            SyncLock _fileLock
                File.AppendAllText(_path, line)
            End SyncLock
        End Sub

    End Class

End Namespace
