' Stand-in for the maker's RenleTro library: the threading part (worker thread base class and
' a blocking queue), written from the program's callers.
Imports System.Threading

Namespace Threading

    ''' <summary>
    ''' Base class for a worker that runs <see cref="ThreadMain"/> on its own background thread
    ''' until <see cref="ShutdownEvent"/> is signalled.
    ''' </summary>
    Public MustInherit Class ThreadManager

#Region " Fields "
        Private ReadOnly mShutdownEvent As New ManualResetEvent(False)
        Private mThread As Thread
#End Region

#Region " Properties "
        ''' <summary>
        ''' The worker's name, also given to its thread.
        ''' </summary>
        Public MustOverride ReadOnly Property Name As String

        ''' <summary>
        ''' Signalled when the worker is asked to stop; ThreadMain polls or waits on it.
        ''' </summary>
        Protected ReadOnly Property ShutdownEvent As ManualResetEvent
            Get
                Return Me.mShutdownEvent
            End Get
        End Property
#End Region

#Region " Methods "
        ''' <summary>
        ''' The worker's body, run on its own thread; returns when ShutdownEvent is signalled.
        ''' </summary>
        Protected MustOverride Sub ThreadMain()

        ''' <summary>
        ''' Starts ThreadMain on a new background thread. Works again after ShutdownWithWait.
        ''' </summary>
        Public Overridable Sub Start()
            Me.mShutdownEvent.Reset()
            Me.mThread = New Thread(AddressOf Me.ThreadMain)
            Me.mThread.IsBackground = True
            Me.mThread.Name = Me.Name
            Me.mThread.Start()
        End Sub

        ''' <summary>
        ''' Signals the worker to stop and waits for its thread to end.
        ''' </summary>
        ''' <param name="Timeout_ms">Longest wait in milliseconds.</param>
        ''' <returns>True when the thread has ended (or never ran).</returns>
        Public Function ShutdownWithWait(Timeout_ms As Integer) As Boolean
            Me.mShutdownEvent.Set()
            Return Me.WaitForExit(Timeout_ms)
        End Function

        Private Function WaitForExit(Timeout_ms As Integer) As Boolean
            Dim t As Thread = Me.mThread
            If t Is Nothing OrElse t Is Thread.CurrentThread Then Return True
            Return t.Join(Math.Max(0, Timeout_ms))
        End Function

        ''' <summary>
        ''' Signals every given worker to stop, then waits for each (Nothing entries are skipped).
        ''' </summary>
        ''' <param name="Timeout_ms">Longest wait for each worker, in milliseconds.</param>
        Public Shared Sub ShutdownThreads(Timeout_ms As Integer, ParamArray Threads() As ThreadManager)
            If Threads Is Nothing Then Return
            For Each tm As ThreadManager In Threads
                If tm IsNot Nothing Then tm.mShutdownEvent.Set()
            Next
            For Each tm As ThreadManager In Threads
                If tm IsNot Nothing Then tm.WaitForExit(Timeout_ms)
            Next
        End Sub
#End Region

    End Class

    ''' <summary>
    ''' A thread-safe first-in first-out queue whose <see cref="WaitDequeue"/> handle is
    ''' signalled while items wait.
    ''' </summary>
    Public Class BlockingQueue(Of T)

#Region " Fields "
        Private ReadOnly mQueue As New Queue(Of T)
        Private ReadOnly mWaitDequeue As New ManualResetEvent(False)
#End Region

#Region " Properties "
        ''' <summary>
        ''' True when no item waits.
        ''' </summary>
        Public ReadOnly Property IsEmpty As Boolean
            Get
                SyncLock Me.mQueue
                    Return Me.mQueue.Count = 0
                End SyncLock
            End Get
        End Property

        ''' <summary>
        ''' Signalled while the queue holds items.
        ''' </summary>
        Public ReadOnly Property WaitDequeue As WaitHandle
            Get
                Return Me.mWaitDequeue
            End Get
        End Property
#End Region

#Region " Methods "
        ''' <summary>
        ''' Adds an item at the end and signals WaitDequeue.
        ''' </summary>
        Public Sub Enqueue(Item As T)
            SyncLock Me.mQueue
                Me.mQueue.Enqueue(Item)
                Me.mWaitDequeue.Set()
            End SyncLock
        End Sub

        ''' <summary>
        ''' Removes and returns the first item; resets WaitDequeue when the queue empties.
        ''' Returns the type's default when the queue is empty.
        ''' </summary>
        Public Function Dequeue() As T
            SyncLock Me.mQueue
                Dim Item As T = Nothing
                If Me.mQueue.Count > 0 Then Item = Me.mQueue.Dequeue()
                If Me.mQueue.Count = 0 Then Me.mWaitDequeue.Reset()
                Return Item
            End SyncLock
        End Function
#End Region

    End Class

End Namespace
