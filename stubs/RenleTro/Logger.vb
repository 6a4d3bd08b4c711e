' Stand-in for the maker's RenleTro library: the logging part (application log fanned out to
' debug output and a log file beside the program), written from the program's callers.
Imports System.IO
Imports System.Reflection

Namespace Logger

    ''' <summary>
    ''' Message severity, lowest first. ERR is the same level as Error.
    ''' </summary>
    Public Enum LogLevel
        Verbose = 0
        Debug = 1
        Caution = 2
        WARN = 3
        [Error] = 4
        ERR = 4
        Fatal = 5
    End Enum

    ''' <summary>
    ''' A log destination that writes messages at or above its level.
    ''' </summary>
    Public MustInherit Class BaseLogger

        ''' <summary>
        ''' Lowest level this logger writes (unless the message is unconditional).
        ''' </summary>
        Public ReadOnly Property Level As LogLevel

        Protected Sub New(Level As LogLevel)
            Me.Level = Level
        End Sub

        ''' <summary>
        ''' Writes one formatted line.
        ''' </summary>
        Public MustOverride Sub Write(Level As LogLevel, Text As String)
    End Class

    ''' <summary>
    ''' Writes log messages to System.Diagnostics.Debug.
    ''' </summary>
    Public Class DebugLogger
        Inherits BaseLogger

        Public Sub New(Level As LogLevel)
            MyBase.New(Level)
        End Sub

        Public Overrides Sub Write(Level As LogLevel, Text As String)
            System.Diagnostics.Debug.WriteLine(String.Format("{0:HH:mm:ss.fff} [{1}] {2}", DateTime.Now, Level, Text))
        End Sub
    End Class

    ''' <summary>
    ''' Appends timestamped log lines to "&lt;program name&gt;.log" in the program's folder.
    ''' </summary>
    Public Class FileLogger
        Inherits BaseLogger

        Private ReadOnly mFileName As String

        Public Sub New(Level As LogLevel)
            MyBase.New(Level)
            Dim Entry As Assembly = Assembly.GetEntryAssembly()
            Dim BaseName As String = If(Entry Is Nothing, "Application", Entry.GetName().Name)
            Me.mFileName = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, BaseName & ".log")
        End Sub

        Public Overrides Sub Write(Level As LogLevel, Text As String)
            File.AppendAllText(Me.mFileName, String.Format("{0:yyyy-MM-dd HH:mm:ss.fff} [{1}] {2}{3}", DateTime.Now, Level, Text, Environment.NewLine))
        End Sub
    End Class

    ''' <summary>
    ''' The application log: messages go to every added logger. Thread-safe; never throws.
    ''' </summary>
    Public Class AppLogger

        Private Shared ReadOnly mLock As New Object
        Private Shared ReadOnly mLoggers As New List(Of BaseLogger)

        ''' <summary>
        ''' Removes all loggers.
        ''' </summary>
        Public Shared Sub Clear()
            SyncLock mLock
                mLoggers.Clear()
            End SyncLock
        End Sub

        ''' <summary>
        ''' Adds a logger.
        ''' </summary>
        Public Shared Sub Add(Logger As BaseLogger)
            If Logger Is Nothing Then Return
            SyncLock mLock
                mLoggers.Add(Logger)
            End SyncLock
        End Sub

        ''' <summary>
        ''' Logs a message to each logger whose level is at or below Level. With Args the text
        ''' is a String.Format format; without, it is written as is.
        ''' </summary>
        Public Shared Sub LogMsg(Level As LogLevel, Format As String, ParamArray Args() As Object)
            Write(Level, False, Format, Args)
        End Sub

        ''' <summary>
        ''' Logs a message to every logger whatever its level.
        ''' </summary>
        Public Shared Sub LogMsgUncond(Level As LogLevel, Format As String, ParamArray Args() As Object)
            Write(Level, True, Format, Args)
        End Sub

        Private Shared Sub Write(Level As LogLevel, Uncond As Boolean, Format As String, Args() As Object)
            Dim Text As String = If(Format, "")
            If Args IsNot Nothing AndAlso Args.Length > 0 Then
                Try
                    Text = String.Format(Text, Args)
                Catch ex As FormatException
                    Text = Text & " " & String.Join(", ", Args)
                End Try
            End If
            SyncLock mLock
                For Each l As BaseLogger In mLoggers
                    If Uncond OrElse Level >= l.Level Then
                        Try
                            l.Write(Level, Text)
                        Catch ex As Exception
                            ' Logging must never break the caller.
                        End Try
                    End If
                Next
            End SyncLock
        End Sub
    End Class

End Namespace
