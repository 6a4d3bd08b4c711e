' Drives a serial or USB-attached RFID reader from one worker thread that owns the reader
' connection and all protected state. Public methods only enqueue CtrlEvent objects. ThreadMain
' connects or reconnects the reader, drains the queue through MainThreadDequeueProcessEvent, and
' then waits on shutdown, the queue and three manual-reset events that keep continuous reading,
' writing or killing going. Results come back as events placed on the same queue, so the follow-up
' stop and the public event are handled on the worker thread. A one-shot timer ends any started
' operation by queuing ProcessTimeout.
Imports System.Threading
Imports RenleTro.Threading
Imports RenleTro.Utility
Imports RenleTro.Logger
Imports RenleTro.Communications
Imports RenleTro.RFID.EPCglobal.TDS
Imports RenleTro.RFID.ThingMagic
Imports RenleTro.RFID.ThingMagic.C1G2
Imports RenleTro.FTDI
Imports RenleTro.CabineTRACK.AWC

''' <summary>
''' The events raised in this class are raised on the worker thread, so handlers that touch a user
''' interface must marshal the call themselves.
''' </summary>
Public Class M5eControl
    Inherits ThreadManager


    'all protected data members should be accessed only by the ThreadMain
    '----------------------------------------------------------------------'
    '---------------------- Constants -------------------------------------'
    Const TidWordCount As Integer = 6

    Protected Const MIN_WAKEUP_INTERVAL_MS As Integer = 10000
    Protected Const MAX_WAKEUP_INTERVAL_MS As Integer = 60000
    ''' <summary>
    ''' Used as the WaitAny timeout in ThreadMain, so with no other activity the reader temperature
    ''' is checked once every 60 seconds.
    ''' </summary>
    Protected Const DEFAULT_WAKEUP_INTERVAL_MS As Integer = 60000

    ''' <summary>
    ''' Identifiers carried by CtrlEvent through mEventQueue; some are only ignored in
    ''' MainThreadDequeueProcessEvent.
    ''' </summary>
    Public Enum CtrlEventId
        ReadTagStart
        ReadTagStop
        ReadTag
        TagRead
        WriteTagStart
        WriteTagStop
        ReWriteTagStart
        ReWriteTagStop
        RecodeTagStart
        RecodeTagStop
        FinishRecodeStart
        FinishRecodeStop
        KillTagStart
        KillTagStop
        TagWritten
        TagWriteFailed
        TagKilled
        TagKillFailed
        ProcessTimeout
        GetReaderStatus
    End Enum

    ''' <summary>
    ''' Values reported through StatusChange; SetState raises the event only when the value actually
    ''' changes.
    ''' </summary>
    Public Enum CtrlState
        Idle
        Initializing
        ReadingTag
        WritingTag
        Gen2Inventory
        Gen2AutoInventory
        GetReaderStatus
        Gen2WriteEPC
        KillingTag
        Stopped
        Faulted
    End Enum

    '----------------------------------------------------------------------'
    '---------------------- Class Members ---------------------------------'
    Protected mWakeupInterval As Integer

    ''' <summary>
    ''' Created on first connect and reused for later reconnects; IsConnected treats a Nothing value
    ''' as disconnected.
    ''' </summary>
    Protected mMercuryComm As MercuryComm

    Protected mComPort As String

    Protected mSerialNumber As String

    ''' <summary>
    ''' Passed as both the transmit and the receive port in Gen2SingulationParam.
    ''' </summary>
    Protected mAntenna As Antennas

    ''' <summary>
    ''' Filled by the periodic temperature check; only the success of that call is acted on.
    ''' </summary>
    Protected mTempDegreesC As Byte

    '----------------------------------------------------------------------'
    ' RF power in dBm. The minimum setting is 5.
    Protected mTxPower_dBm As Double

    ''' <summary>
    ''' TxPower clamps into this range, and Gen2SingulationParam sends the value to the reader in
    ''' hundredths of a dBm.
    ''' </summary>
    Public Const MinTxPower_dBm As Double = 5
    Public Const MaxTxPower_dBm As Double = 23

    '----------------------------------------------------------------------'
    ' KILL_PASSWORD is a constant for the demostration only. In a real system
    ' this number should be kept secure. If the KILL_PASSWORD is lost then 
    ' the tag is useless.
    Protected Const KILL_PASSWORD As UInt32 = &H0UI ' placeholder: kill password
    Protected Shared ReadOnly KILL_PASSWORD_ARRAY As UInt16() = {&H0US, &H0US} ' placeholder: kill password words

    '----------------------------------------------------------------------'
    ' Gen 2 tag protocol settings
    Protected mGen2StartingQ As Byte
    ''' <summary>
    ''' Session and target are applied to the reader only when Gen2SingulationParam runs, that is at
    ''' connect time and at each read, write or kill start.
    ''' </summary>
    Protected mGen2Session As Session
    Protected mGen2Target As Target


    '----------------------------------------------------------------------'
    'Class used to encode a message to send to the thread and/or Enums used to encode
    Protected mTagToWrite As String

    ''' <summary>
    ''' Set when WriteTagStart or ReWriteTagStart is processed and consumed when mWriteTagEvent
    ''' wakes ThreadMain.
    ''' </summary>
    Protected mWriteTagReq As WriteTagRequest

    'queue event objects
    Protected mEventQueue As BlockingQueue(Of CtrlEvent)

    'Startup state of this object. 
    Protected mCurrentState As CtrlState

    'flag to determine when the reader is active
    Protected mIsIdle As Boolean

    ''' <summary>
    ''' Created disarmed and armed as one-shot by each start event; the callback runs on a pool
    ''' thread and only enqueues ProcessTimeout.
    ''' </summary>
    Protected mProcessTimeOutTimer As System.Threading.Timer

    ''' <summary>
    ''' Written by the Start methods on the caller's thread and read when the matching start event
    ''' is processed.
    ''' </summary>
    Protected mProcessTimeOut_ms As Int32

    'Reset events to steer the thread between tasks
    Protected mKillTagEvent As ManualResetEvent

    Protected mWriteTagEvent As ManualResetEvent

    Protected mPollReaderEvent As ManualResetEvent

    ''' <summary>
    ''' Auto-reset events set by the worker when a stop has been processed; the StopXWithWait
    ''' methods block on them.
    ''' </summary>
    Protected mReadTagStopped As AutoResetEvent

    Protected mWriteTagStopped As AutoResetEvent

    Protected mKillTagStopped As AutoResetEvent

    ''' <summary>
    ''' Besides its name, this value is used as the write and verify timeout in
    ''' WriteNonSerializedEPC96.
    ''' </summary>
    Protected Const ThreadSleep As Integer = 250

    ''' <summary>
    ''' Queue message: an identifier plus an optional payload whose type depends on the identifier,
    ''' such as UInt16 for ReadTag or WriteTagRequest for write events.
    ''' </summary>
    Public Class CtrlEvent
        Public EventId As CtrlEventId
        Public Data As Object

        Public Sub New(ByVal EventId As CtrlEventId)
            Me.New(EventId, Nothing)
        End Sub

        Public Sub New(ByVal EventId As CtrlEventId, ByVal Data As Object)
            Me.EventId = EventId
            Me.Data = Data
        End Sub

        ''' <summary>
        ''' Produces, for example, "ReadTag : 500" for a ReadTag event with a 500 ms payload.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim Result As String = Me.EventId.ToString()

            If (Not (Me.Data) Is Nothing) Then
                Result &= " : " & Me.Data.ToString()
            End If

            Return Result
        End Function
    End Class

    ''' <summary>
    ''' Carries a write job to the worker and carries the outcome back through WriteDataResponse;
    ''' the worker fills in the result fields and may replace TagData and ReWrite.
    ''' </summary>
    Public Class WriteTagRequest
        Public AntennaId As UInt16
        Public ReWrite As Boolean ' indicates that the 96 bit value should be written 
        Public TagData As EPCEncoding
        Public TagToEncode As RFIDTag
        Public ReadSuccess As Boolean = False 'Returned status of the read prior to encoding
        Public WriteSuccess As Boolean = False 'Returned success of the write
        Public Verified As Boolean = False  'the tag was verified as having been properly encoded / converted
        Public ErrorMsg As String = "" 'This would be set if the Verified was False.
        Public Timeout_ms As UInt16 ' number of milliseconds

        ''' <summary>
        ''' TagData is passed through EPCEncodingFactory.Create rather than stored directly.
        ''' </summary>
        Public Sub New(ByVal AntennaId As UInt16, ByVal TagData As EPCEncoding, ByVal TagToEncode As RFIDTag, _
                       ByVal ReWrite As Boolean, ByVal Timeout_ms As UInt16)
            Me.AntennaId = AntennaId
            Me.TagData = EPCEncodingFactory.Create(TagData)
            Me.TagToEncode = TagToEncode
            Me.ReWrite = ReWrite
            Me.Timeout_ms = Timeout_ms
        End Sub

        Public Sub New(ByVal AntennaId As UInt16, ByVal TagData As EPCEncoding, ByVal ReWrite As Boolean, ByVal Timeout_ms As UInt16)
            Me.AntennaId = AntennaId
            Me.TagData = EPCEncodingFactory.Create(TagData)
            Me.ReWrite = ReWrite
            Me.Timeout_ms = Timeout_ms
            Me.TagToEncode = Nothing
        End Sub

        ''' <summary>
        ''' Copies only the request fields; the result fields start at their defaults.
        ''' </summary>
        Public Sub New(ByVal NewValue As WriteTagRequest)
            Me.AntennaId = NewValue.AntennaId
            Me.TagData = EPCEncodingFactory.Create(NewValue.TagData)
            Me.ReWrite = NewValue.ReWrite
            Me.Timeout_ms = NewValue.Timeout_ms
        End Sub

        ''' <summary>
        ''' True only when the read, the write and the verification all succeeded;
        ''' Gen2ReadTagWithTID sets all three when the tag already holds the requested data.
        ''' </summary>
        Public ReadOnly Property IsSuccess As Boolean
            Get
                Return ReadSuccess And WriteSuccess And Verified
            End Get
        End Property

    End Class

    ' Mandatory overridable for the implementing class
    Public Overrides ReadOnly Property Name As String
        Get
            Return "M5eControl"
        End Get
    End Property

#Region "Constructor"

    ''' <summary>
    ''' Creates what the worker thread uses. Set ComPort or SerialNumber, then call Start. The reader
    ''' starts on antenna 1 at the maximum transmit power.
    ''' </summary>
    Public Sub New()
        ' Only the queue and the wait handles are created here; the reader connection is made
        ' later by InitializeReader on the worker thread.
        Me.mEventQueue = New BlockingQueue(Of CtrlEvent)()

        Me.mWriteTagEvent = New ManualResetEvent(False)
        Me.mKillTagEvent = New ManualResetEvent(False)
        Me.mPollReaderEvent = New ManualResetEvent(False)

        Me.mReadTagStopped = New AutoResetEvent(False)
        Me.mWriteTagStopped = New AutoResetEvent(False)
        Me.mKillTagStopped = New AutoResetEvent(False)

        ' Due time and period are both Infinite, so the timer stays idle until a start event arms
        ' it.
        Me.mProcessTimeOutTimer = New System.Threading.Timer(AddressOf ProcessTimeOutTimerHandler, Nothing, Timeout.Infinite, Timeout.Infinite)

        ' 115200 first: InitializeReader leaves a detected reader at that rate.
        Me.BaudRateList = New List(Of Integer)({115200, 9600, 19200, 38400, 57600, 230400})

        Me.mWakeupInterval = DEFAULT_WAKEUP_INTERVAL_MS
        Me.mAntenna = Antennas.Antenna1
        Me.mTxPower_dBm = MaxTxPower_dBm
    End Sub

#End Region

#Region "Public Delegates"

    ''' <summary>
    ''' Raised with the connect outcome during detection, with True after a successful
    ''' configuration, and with False on every disconnect.
    ''' </summary>
    Public Delegate Sub ConnectionStatusChangedDelegate(ByVal IsConnected As Boolean)
    Public Event ConnectionStatusChanged As ConnectionStatusChangedDelegate

    Public Delegate Sub RFIDTagReadDelegate(ByVal sender As M5eControl, ByVal AWCTag As AWC96)
    Public Event RFIDTagRead As RFIDTagReadDelegate

    Public Delegate Sub RFIDTagsReadDelegate(ByVal sender As M5eControl, ByVal TagList As List(Of RFIDTag))
    Public Event RFIDTagsRead As RFIDTagsReadDelegate

    Public Delegate Sub StatusChangeDelegate(ByVal sender As M5eControl, ByVal Status As CtrlState)
    Public Event StatusChange As StatusChangeDelegate

    Public Delegate Sub WriteDataResponseDelegate(ByVal sender As M5eControl, ByVal Status As Boolean, ByVal WTR As WriteTagRequest)
    Public Event WriteDataResponse As WriteDataResponseDelegate

    Public Delegate Sub KillTagResponseDelegate(ByVal sender As M5eControl, ByVal TagKilled() As UInt16, ByVal Status As Boolean, ByVal FailedMsg As String)
    Public Event KillTagResponse As KillTagResponseDelegate

    Public Delegate Sub RFIDProcessTimeoutDelegate(ByVal sender As M5eControl)
    Public Event RFIDProcessTimeout As RFIDProcessTimeoutDelegate

    Public Delegate Sub ReaderInformationChangeDelegate(ByVal sender As M5eControl, ByVal ReaderInfo As ReaderInformation)
    Public Event ReaderInformationChange As ReaderInformationChangeDelegate

#End Region

#Region "Public Properties"

    Public Property ComPort As String
        Get
            Return Me.mComPort
        End Get
        Set(value As String)
            ' Assigning a port clears the serial number, so InitializeReader connects by port from
            ' then on.
            Me.mComPort = value
            Me.mSerialNumber = Nothing
        End Set
    End Property

    Public Property SerialNumber As String
        Get
            Return Me.mSerialNumber
        End Get
        Set(value As String)
            ' Assigning a serial number clears the port, and InitializeReader then looks for the
            ' FTDI USB device instead.
            Me.mSerialNumber = value
            Me.mComPort = Nothing
        End Set
    End Property

    Public ReadOnly Property IsConnected As Boolean
        Get
            ' AndAlso keeps this from touching the connection before the worker has created it.
            Return ((Not (Me.mMercuryComm) Is Nothing) AndAlso Me.mMercuryComm.IsConnected)
        End Get
    End Property

    Public ReadOnly Property IsIdle As Boolean
        Get
            Return Me.mIsIdle
        End Get
    End Property

    Public Property TxPower As Double
        Get
            Return Me.mTxPower_dBm
        End Get
        Set(ByVal value As Double)
            ' Out-of-range values are clamped instead of rejected: 30 becomes 23 and 2 becomes 5.
            If value < MinTxPower_dBm Then
                value = MinTxPower_dBm
            ElseIf value > MaxTxPower_dBm Then
                value = MaxTxPower_dBm
            End If

            Me.mTxPower_dBm = value
        End Set
    End Property

    Public Property Antenna As Antennas
        Get
            Return Me.mAntenna
        End Get
        Set(value As Antennas)
            Me.mAntenna = value
        End Set
    End Property

    Public Property Gen2Session As Session
        Get
            Return Me.mGen2Session
        End Get
        Set(value As Session)
            Me.mGen2Session = value
        End Set
    End Property

    Public Property Gen2Target As Target
        Get
            Return Me.mGen2Target
        End Get
        Set(value As Target)
            Me.mGen2Target = value
        End Set
    End Property

    Public Property Gen2StartingQ As Byte
        Get
            Return Me.mGen2StartingQ
        End Get
        Set(value As Byte)
            ' A Byte is never negative, so only values up to 15 are stored; larger values are
            ' dropped without notice.
            If (value >= 0 AndAlso value <= 15) Then
                Me.mGen2StartingQ = value
            End If
        End Set
    End Property

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Opens a temporary connection on the given port, reports whether it came up, and closes it
    ''' again; any exception gives False.
    ''' </summary>
    Public Shared Function DetectReader(ByVal ComPort As String) As Boolean
        Dim Result As Boolean = False
        Dim MComm As New MercuryComm()
        Try

            MComm.Connect(ComPort)
            Result = MComm.IsConnected
            MComm.Disconnect()
            MComm = Nothing
        Catch ex As Exception

            Result = False
        End Try

        Return Result
    End Function


    ''' <summary>
    ''' TID hex string of the last tag that was written or found already correct. Gen2ReadTagWithTID
    ''' refuses a tag with this TID, so the same tag cannot be processed twice in a row.
    ''' </summary>
    Dim SaveTIDIdentifier As String ' used to keep track of read TIDs

    ''' <summary>
    ''' Clears the remembered TID, so the last processed tag is accepted again.
    ''' </summary>
    Public Sub ClearPreviousTID()
        SaveTIDIdentifier = Nothing
    End Sub


    ''' <summary>
    ''' Same bounds as the TxPower setter, but it only tests the value and does not clamp it.
    ''' </summary>
    Public Shared Function TxPowerIsValid(ByVal TxPower As Double) As Boolean
        Return ((M5eControl.MinTxPower_dBm <= TxPower) And (TxPower <= M5eControl.MaxTxPower_dBm))
    End Function

    Public Sub ReadTag()
        ReadTag(500)
    End Sub

    ''' <summary>
    ''' Performs one inventory on the worker thread; the result arrives through RFIDTagsRead, and
    ''' the list may be empty.
    ''' </summary>
    Public Sub ReadTag(ByVal Timeout_ms As UInt16)
        mEventQueue.Enqueue(New CtrlEvent(CtrlEventId.ReadTag, Timeout_ms))
    End Sub

    ''' <summary>
    ''' The timeout arms the one-shot timer, which ends continuous reading by queuing
    ''' ProcessTimeout.
    ''' </summary>
    Public Sub StartReadTag(ByVal TimeOut_ms As Integer)
        Me.mProcessTimeOut_ms = TimeOut_ms
        mEventQueue.Enqueue(New CtrlEvent(CtrlEventId.ReadTagStart))
    End Sub

    ''' <summary>
    ''' Enqueues the stop and waits until the worker has processed it. The stopped event is
    ''' auto-reset, so a signal still left from an earlier stop satisfies the wait at once.
    ''' </summary>
    Public Function StopReadTagWithWait(ByVal Optional Timeout_ms As Integer = 1500) As Boolean
        Dim SuccessfulStop As Boolean = False
        StopReadTag()

        If mReadTagStopped.WaitOne(Timeout_ms, False) Then
            SuccessfulStop = True
        Else
            AppLogger.LogMsgUncond(LogLevel.WARN, "ReadTag was not stopped in a timely manner")
        End If
        Return SuccessfulStop
    End Function

    Public Sub StopReadTag()
        mEventQueue.Enqueue(New CtrlEvent(CtrlEventId.ReadTagStop))
    End Sub

    ''' <summary>
    ''' Always targets antenna id 1 with ReWrite False; Gen2ReadTagWithTID may change ReWrite and
    ''' TagData after reading the tag.
    ''' </summary>
    Public Sub StartWriteTag(ByVal TimeOut_ms As UInt16, ByVal TagData As EPCEncoding)

        Dim WTR As WriteTagRequest = New WriteTagRequest(1, TagData, False, TimeOut_ms)
        Me.mProcessTimeOut_ms = TimeOut_ms
        mEventQueue.Enqueue(New CtrlEvent(CtrlEventId.WriteTagStart, WTR))
    End Sub

    Public Sub StartReWriteTag(ByVal TimeOut_ms As Integer, ByVal TagData() As UInt16)
        ' The first array element goes to EPCEncoding separately from the remaining words. An
        ' empty array throws here, and a timeout above 65535 overflows CUShort.
        Dim WTR As WriteTagRequest = New WriteTagRequest(1, New EPCEncoding(TagData(0), TagData.Skip(1).ToArray()), True, CUShort(TimeOut_ms))
        Me.mProcessTimeOut_ms = TimeOut_ms
        mEventQueue.Enqueue(New CtrlEvent(CtrlEventId.ReWriteTagStart, WTR))
    End Sub
    ''' <summary>
    ''' Also returns True when the stop was queued by the worker itself after a write result.
    ''' </summary>
    Public Function StopWriteTagWithWait(Optional ByVal Timeout_ms As Integer = 1500) As Boolean
        Dim SuccessfulStop As Boolean = False
        StopWriteTag()

        If mWriteTagStopped.WaitOne(Timeout_ms, False) Then
            SuccessfulStop = True
        Else
            AppLogger.LogMsgUncond(LogLevel.WARN, "WriteTag was not stopped in a timely manner")
        End If
        Return SuccessfulStop
    End Function

    Public Sub StopWriteTag()
        mEventQueue.Enqueue(New CtrlEvent(CtrlEventId.WriteTagStop))
    End Sub

    ''' <summary>
    ''' TagToKill must equal the tag's FullEPCHexString exactly, because KillTag compares the two
    ''' strings directly.
    ''' </summary>
    Public Sub StartKillTag(ByVal TimeOut_ms As Integer, ByVal TagToKill As String)
        Me.mProcessTimeOut_ms = TimeOut_ms
        mEventQueue.Enqueue(New CtrlEvent(CtrlEventId.KillTagStart, TagToKill))
    End Sub

    ''' <summary>
    ''' KillTag results make the worker queue its own KillTagStop, which also signals this wait.
    ''' </summary>
    Public Function StopKillTagWithWait(Optional ByVal Timeout_ms As Integer = 1500) As Boolean
        Dim SuccessfulStop As Boolean = False
        StopKillTag()

        If mKillTagStopped.WaitOne(Timeout_ms, False) Then
            SuccessfulStop = True
        Else
            AppLogger.LogMsgUncond(LogLevel.WARN, "KillTag was not stopped in a timely manner")
        End If
        Return SuccessfulStop
    End Function

    Public Sub StopKillTag()
        mEventQueue.Enqueue(New CtrlEvent(CtrlEventId.KillTagStop))
    End Sub

#End Region

#Region "Thread and Event Processing"

    ''' <summary>
    ''' Each pass waits up to 100 ms for shutdown, reconnects if needed, drains the queue, and then
    ''' blocks in WaitAny. WaitAny returns the lowest signaled index, so shutdown and queued events
    ''' take precedence over write, kill and poll work.
    ''' </summary>
    Protected Overloads Overrides Sub ThreadMain()

        'The reader is polled whenever the wait handles are not signaled. There is a time-out period
        'whereby the thread should no longer be trying to signal reading of this type of tag. 
        Dim ThreadWaitHandles As WaitHandle() = {ShutdownEvent, _
                                                 mEventQueue.WaitDequeue, _
                                                 mWriteTagEvent, mKillTagEvent, mPollReaderEvent
                                                }

        Dim ThreadLoopExit As Boolean = False
        Dim ReadyIndex As Integer = -1

        Do
            Try
                'See if the shutdown event has been signaled yet
                If (ShutdownEvent.WaitOne(100, False)) Then
                    ThreadLoopExit = True
                    mWriteTagEvent.Reset()
                    mPollReaderEvent.Reset()
                Else

                    ' While the reader is not connected, each pass only retries InitializeReader;
                    ' queued events wait until a connection exists.
                    If (Not Me.IsConnected) Then
                        InitializeReader()
                        Exit Try
                    End If

                    ' Handlers may enqueue further events, such as StopWriteTag after TagWritten,
                    ' and this loop processes those in the same pass.
                    Do While (Not mEventQueue.IsEmpty)
                        MainThreadDequeueProcessEvent(mEventQueue.Dequeue)
                    Loop

                    ' The case indexes below must follow the order of ThreadWaitHandles.
                    ReadyIndex = WaitHandle.WaitAny(ThreadWaitHandles, mWakeupInterval, False)

                    Select Case (ReadyIndex)

                        Case 0 ' ShutdownEvent
                            Exit Try

                        Case 1 ' mEventQueue.WaitDequeue
                            Exit Try

                        ' The write result is queued rather than raised here, so the stop and the
                        ' WriteDataResponse event follow the normal queue path.
                        Case 2 ' mWriteTagEvent

                            If (WriteTag(Me.mWriteTagReq)) Then
                                mEventQueue.Enqueue(New CtrlEvent(CtrlEventId.TagWritten, Me.mWriteTagReq))
                            Else
                                mEventQueue.Enqueue(New CtrlEvent(CtrlEventId.TagWriteFailed, Me.mWriteTagReq))
                            End If

                            ' Reset right away, so a single request leads to a single write
                            ' attempt even before WriteTagStop is processed.
                            mWriteTagEvent.Reset()
                            Exit Try

                        ' mKillTagEvent is not reset here; it stays set until the queued TagKilled
                        ' or TagKillFailed causes KillTagStop, which the drain loop handles before
                        ' the next wait.
                        Case 3 ' mKillTagEvent

                            Dim FailedMsg As String = Nothing
                            Dim TagBuffer() As UInt16 = Nothing
                            If (KillTag(mTagToWrite, TagBuffer, FailedMsg)) Then
                                mEventQueue.Enqueue(New CtrlEvent(CtrlEventId.TagKilled, TagBuffer))
                            Else
                                mEventQueue.Enqueue(New CtrlEvent(CtrlEventId.TagKillFailed, FailedMsg))
                            End If

                            Exit Try


                        ' mPollReaderEvent is manual-reset, so a 500 ms inventory runs on every
                        ' pass until ReadTagStop or ProcessTimeout resets it.
                        Case 4 ' mPollReaderEvent
                            Gen2ReadTag(500)
                            Exit Try

                        ' Disconnecting after a failed temperature check makes the next pass run
                        ' InitializeReader again.
                        Case WaitHandle.WaitTimeout
                            ' perform any activities based on time lapsed.

                            'Check the reader's temperature
                            If (Not (mMercuryComm.GetCurrentTemperature(mTempDegreesC))) Then
                                SetState(CtrlState.Faulted)
                                DisconnectReader()
                            End If
                            Exit Try

                    End Select


                End If


            Catch ex As Exception
                ' The exception is logged and the loop continues, so one failed pass does not end
                ' the thread.
                SetState(CtrlState.Faulted)
                AppLogger.LogMsg(LogLevel.ERR, "M5e ReaderThread exception: {0}", ex.Message)
            End Try
        Loop Until ThreadLoopExit

        'when the remainder tasks make the below section always execute.
        DisconnectReader()

        ' Runs once after the loop has ended, so StatusChange reports Stopped only after the
        ' reader has been disconnected.
        SetState(CtrlState.Stopped)

    End Sub

    ''' <summary>
    ''' Runs only on the worker thread. Start events set up the reader and a wait handle, result
    ''' events raise the public event and queue the matching stop, and stop events cancel the timer
    ''' and signal the waiting caller.
    ''' </summary>
    Private Sub MainThreadDequeueProcessEvent(ByVal Ev As CtrlEvent)
        Select Case Ev.EventId

            'The following events are for other derived classes
            Case CtrlEventId.TagRead
            ' These identifiers fall through with no action.
            Case CtrlEventId.RecodeTagStart
            Case CtrlEventId.FinishRecodeStart
            Case CtrlEventId.GetReaderStatus

            ' Parameters are reapplied before polling starts, so TxPower, Antenna and Gen2
            ' settings changed since connecting take effect now.
            Case CtrlEventId.ReadTagStart
                Gen2SingulationParam()
                mPollReaderEvent.Set()
                mIsIdle = False
                SetState(CtrlState.ReadingTag)
                mProcessTimeOutTimer.Change(mProcessTimeOut_ms, Timeout.Infinite)

            ' The payload is unboxed with DirectCast, so it must have been queued as a UInt16, as
            ' ReadTag does.
            Case CtrlEventId.ReadTag
                Gen2ReadTag(DirectCast(Ev.Data, UInt16))


            ' Cancels the timer first, so a ProcessTimeout cannot be queued after polling has
            ' stopped.
            Case CtrlEventId.ReadTagStop
                mProcessTimeOutTimer.Change(Timeout.Infinite, Timeout.Infinite)
                mPollReaderEvent.Reset()
                SetState(CtrlState.Idle)
                mIsIdle = True
                mReadTagStopped.Set()

            ' A rewrite is handled exactly like a write; any difference comes only from the
            ' request's ReWrite field and TagData.
            Case CtrlEventId.WriteTagStart, CtrlEventId.ReWriteTagStart

                mWriteTagReq = DirectCast(Ev.Data, WriteTagRequest)
                mIsIdle = False
                SetState(CtrlState.WritingTag)
                Gen2SingulationParam()
                mWriteTagEvent.Set()
                mProcessTimeOutTimer.Change(mProcessTimeOut_ms, Timeout.Infinite)

            Case CtrlEventId.KillTagStart
                mTagToWrite = DirectCast(Ev.Data, String)
                mIsIdle = False
                SetState(CtrlState.KillingTag)
                Gen2SingulationParam()
                mKillTagEvent.Set()
                mProcessTimeOutTimer.Change(mProcessTimeOut_ms, Timeout.Infinite)

            ' The stop is queued before the event is raised, so the kill loop is not run again
            ' while the handler executes.
            Case CtrlEventId.TagKilled
                StopKillTag()
                RaiseEvent KillTagResponse(Me, TryCast(Ev.Data, UInt16()), True, Nothing)

            Case CtrlEventId.TagKillFailed
                StopKillTag()
                RaiseEvent KillTagResponse(Me, Nothing, False, Ev.Data.ToString())

            Case CtrlEventId.TagWritten
                StopWriteTag()
                RaiseEvent WriteDataResponse(Me, True, TryCast(Ev.Data, WriteTagRequest))

            Case CtrlEventId.TagWriteFailed
                StopWriteTag()
                RaiseEvent WriteDataResponse(Me, False, TryCast(Ev.Data, WriteTagRequest))


            ' If continuous reading is still active, the state goes back to ReadingTag and the
            ' control stays non-idle.
            Case CtrlEventId.WriteTagStop, CtrlEventId.ReWriteTagStop, CtrlEventId.RecodeTagStop, _
                 CtrlEventId.FinishRecodeStop

                mProcessTimeOutTimer.Change(Timeout.Infinite, Timeout.Infinite)
                mWriteTagEvent.Reset()
                ' WaitOne(0) only tests whether polling is still active; it does not block.
                If (Not (mPollReaderEvent.WaitOne(0, False))) Then
                    mIsIdle = True
                    SetState(CtrlState.Idle)
                Else
                    SetState(CtrlState.ReadingTag)
                End If
                mWriteTagStopped.Set()

            Case CtrlEventId.KillTagStop
                mProcessTimeOutTimer.Change(Timeout.Infinite, Timeout.Infinite)
                mKillTagEvent.Reset()
                If (Not (mPollReaderEvent.WaitOne(0, False))) Then
                    mIsIdle = True
                    SetState(CtrlState.Idle)
                Else
                    SetState(CtrlState.ReadingTag)
                End If
                mKillTagStopped.Set()

            ' Stops polling and writing and reports the timeout; no stopped event is signaled
            ' here.
            Case CtrlEventId.ProcessTimeout
                mIsIdle = True
                mPollReaderEvent.Reset()
                mWriteTagEvent.Reset()
                SetState(CtrlState.Idle)
                RaiseEvent RFIDProcessTimeout(Me)


        End Select

    End Sub


#Region "Support State Yype Methods"

    ''' <summary>
    ''' The event is raised before the field is updated, so a handler that reads mCurrentState still
    ''' sees the previous state.
    ''' </summary>
    Protected Sub SetState(ByVal NewState As CtrlState)
        If (mCurrentState <> NewState) Then
            RaiseEvent StatusChange(Me, NewState)
        End If
        mCurrentState = NewState
    End Sub

#End Region

#End Region

#Region "Reader Operations"

    ''' <summary>
    ''' Baud rates tried in order when detecting the reader; the first rate that connects wins.
    ''' </summary>
    Protected BaudRateList As List(Of Integer)
    ''' <summary>
    ''' Called by ThreadMain on every pass while disconnected. A serial number takes precedence over
    ''' a COM port. The detect helpers return Nothing on success and a message on failure, so a
    ''' non-empty NewComPort means failure.
    ''' </summary>
    Private Sub InitializeReader()

        Dim NewComPort As String = Nothing
        Dim NewBaudRate As Integer = 9600


        SetState(CtrlState.Initializing)

        If (Not String.IsNullOrEmpty(mSerialNumber)) Then
            NewComPort = DetectByUsbSerialNumber(mSerialNumber, NewBaudRate)
        ElseIf (Not String.IsNullOrEmpty(mComPort)) Then
            NewComPort = ConnectAndDetectBaudRate(mComPort, NewBaudRate)
        Else
            NewComPort = "No com port nor serial number has been assigned"
        End If

        ' The one-second sleep limits how often the failed detection is retried by the loop.
        If (Not String.IsNullOrEmpty(NewComPort)) Then
            SetState(CtrlState.Faulted)
            Thread.Sleep(1000)
            Exit Sub
        End If

        ' For example, a reader found at 9600 is switched to 115200, so the next detection finds
        ' it on the first rate tried.
        If (NewBaudRate <> 115200) Then
            mMercuryComm.SetBaudRate(115200)
        End If

        ' If configuration fails, the reader is disconnected and ThreadMain runs the whole
        ' initialization again on its next pass.
        If (ConfigureReader()) Then
            RaiseEvent ConnectionStatusChanged(True)
            RaiseEvent ReaderInformationChange(Me, mMercuryComm.ReaderInfo)
            mIsIdle = True
        Else
            DisconnectReader()
        End If
    End Sub

    ''' <summary>
    ''' Reuses or creates the connection, tries each rate in BaudRateList, reports the rate that
    ''' worked through BaudRate, and raises ConnectionStatusChanged with the outcome.
    ''' </summary>
    Private Function ConnectAndDetectBaudRate(ByVal ComPort As String, _
                                             ByRef BaudRate As Integer) As String

        If (mMercuryComm Is Nothing) Then
            mMercuryComm = New MercuryComm()
        Else
            mMercuryComm.Disconnect()
        End If
        ' With an empty port no connect is attempted and the failure message is returned.
        If (Not String.IsNullOrEmpty(ComPort)) Then
            For Each TestBaud As Integer In BaudRateList
                mMercuryComm.Connect(ComPort, TestBaud)
                If (mMercuryComm.IsConnected) Then
                    BaudRate = TestBaud
                    Exit For
                End If
            Next
        End If


        RaiseEvent ConnectionStatusChanged(mMercuryComm.IsConnected)

        If (mMercuryComm.IsConnected) Then
            Return Nothing
        Else
            Return "Cannot connect to the specified port"
        End If

    End Function

    ''' <summary>
    ''' Same search as ConnectAndDetectBaudRate, but each attempt opens the FTDI device by serial
    ''' number with 8 data bits, no parity and 1 stop bit.
    ''' </summary>
    Private Function DetectByUsbSerialNumber(ByVal SerialNumber As String, _
                                             ByRef BaudRate As Integer) As String

        If (mMercuryComm Is Nothing) Then
            mMercuryComm = New MercuryComm()
        Else
            mMercuryComm.Disconnect()
        End If

        If (Not String.IsNullOrEmpty(SerialNumber)) Then
            For Each TestBaud As Integer In BaudRateList
                Dim FtdiUsbCon As New FTDIUSBConnection(SerialNumber, TestBaud, FTDI.Data_Bits.BITS_8, FTDI.Parity.NONE, FTDI.Stop_Bits.STOP_BITS_1)
                mMercuryComm.Connect(DirectCast(FtdiUsbCon, ByteStreamIO))
                If (mMercuryComm.IsConnected) Then
                    BaudRate = TestBaud
                    Exit For
                End If
            Next
        End If

        If (Not mMercuryComm.IsConnected) Then
            Return "Cannot connect to the specified port"
        Else
            Return Nothing
        End If


    End Function

    ''' <summary>
    ''' Always raises ConnectionStatusChanged(False), even when no connection existed; the return
    ''' value is always 0.
    ''' </summary>
    Private Function DisconnectReader() As Integer
        If (Not (mMercuryComm Is Nothing)) Then
            If (mMercuryComm.IsConnected) Then
                mMercuryComm.Disconnect()
            End If
        End If

        RaiseEvent ConnectionStatusChanged(False)
        Return 0

    End Function

    ''' <summary>
    ''' Each step runs only if the previous one succeeded, so the first failure leaves the rest
    ''' unsent and returns False.
    ''' </summary>
    Private Function ConfigureReader() As Boolean
        Dim Result As Boolean = False
        Dim ValidRegion As RegionCodes = RegionCodes.NA ' defaults to N America = 915

        'Check if the reader supports the current region
        mMercuryComm.GetValidRegion(ValidRegion)
        ' The success of GetValidRegion is not checked; if it does not update ValidRegion, the NA
        ' default is sent.
        Result = mMercuryComm.SetCurrentTagProtocol(5)

        If (Result) Then Result = mMercuryComm.SetCurrentRegion(ValidRegion)

        If (Result) Then Result = mMercuryComm.SetReaderConfiguration(ReaderConfigCode.CMD_CONFIGURATION_OPTION_1, &H1)

        If (Result) Then Result = mMercuryComm.SetReaderConfiguration(ReaderConfigCode.CMD_CONFIGURATION_OPTION_2, 1)

        If (Result) Then Result = Gen2SingulationParam()

        Return Result
    End Function

    'Configure RFID Tag parameters
    Private Function Gen2SingulationParam() As Boolean

        ' Applies power, antenna and Gen2 singulation settings as a chain of calls in which each
        ' call runs only after the previous one returned True.
        Dim Result As Boolean = False

        ' Power is sent in hundredths of a dBm, so 23 dBm is sent as 2300; CUShort rounds
        ' fractions, so 17.456 becomes 1746.
        Result = mMercuryComm.SetWriteTxPower(CUShort(mTxPower_dBm * 100)) ' write power in hundredths of a dBm
        If (Result) Then Result = mMercuryComm.SetReadTxPower(CUShort(mTxPower_dBm * 100)) ' read power in hundredths of a dBm
        If (Result) Then Result = mMercuryComm.SetSingleTagAntennaPort(mAntenna, mAntenna)

        'Set the Gen2 Session and Algorithm
        If (Result) Then Result = mMercuryComm.SetProtocolConfiguration(ProtocolValue.GEN2_SINGULATION_ALGORITHM, _
                                                                             0, Nothing, CByte(mGen2Session))

        If (Result) Then Result = mMercuryComm.SetProtocolConfiguration(ProtocolValue.GEN2_SINGULATION_ALGORITHM, _
                                                                             18, 0, Nothing)

        If (Result) Then Result = mMercuryComm.SetProtocolConfiguration(ProtocolValue.GEN2_SINGULATION_ALGORITHM, _
                                                                             1, 1, CByte(mGen2Target))

        If (Result) Then Result = mMercuryComm.SetProtocolConfiguration(ProtocolValue.GEN2_SINGULATION_ALGORITHM, _
                                                                             2, Nothing, &H1)
        Return (Result)
    End Function

    'Returns a list up to and including a number of tags based on a time-out period and 
    ' return an emtpy list array if zero tags are read.
    Private Sub Gen2ReadTag(Optional ByVal Timeout_ms As UInt16 = 500)

        ' Clears the reader buffer, runs one timed inventory, and fetches the tags only if any
        ' were counted. RFIDTagsRead is raised in every case, including after an exception,
        ' possibly with an empty list.
        Dim ResultTagList As New List(Of RFIDTag)
        Dim ReadTagList As New List(Of RFIDTag)

        Dim TagsRead As Byte
        Dim Result As Boolean = False

        Try

            Result = mMercuryComm.ClearTagBuffer()
            Result = mMercuryComm.ReadTagMultiple(Timeout_ms, TagsRead)


            ' if result is true and at least one tag was read then execute.
            If (Result AndAlso (TagsRead > 0)) Then
                ' Tags are fetched only when the count is above zero, so an empty inventory simply
                ' yields an empty list.
                Result = mMercuryComm.GetTagsInBuffer(MetaDataFlags.DEFAULT, ResultTagList)
            End If

            ' A failed call moves the state to Faulted only when the reader reports a non-zero
            ' status code.
            If (Not (Result)) AndAlso (mMercuryComm.LastStatusCode <> 0) Then
                SetState(CtrlState.Faulted)
            End If

            ReadTagList.AddRange(ResultTagList)

        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.ERR, "ReadTagMultiple failure: {0}", ex.Message)
            SetState(CtrlState.Faulted)

        End Try
        RaiseEvent RFIDTagsRead(Me, ReadTagList)

    End Sub


    ''' <summary>
    ''' Writes a 96 bit non-serialized tag to the existing RFID
    ''' </summary>
    ''' <param name="T96">WriteTagRequest</param>
    ''' <returns></returns>
    Private Function WriteTag(ByRef T96 As WriteTagRequest) As Boolean
        ' Flow: Gen2ReadTagWithTID checks the single tag and decides what to write. If the tag
        ' already matches, nothing is written; otherwise WriteNonSerializedEPC96 writes and
        ' verifies. Any exception, including a bad cast in the read step, gives False.
        Dim Result As Boolean = False

        Try
            ' Result fields are reset so that an earlier attempt with the same request object does
            ' not leak into this outcome.
            T96.ReadSuccess = False
            T96.WriteSuccess = False
            T96.Verified = False
            T96.ErrorMsg = ""

            ' Read the tag in the proximity and make sure that it's suitable for encoding.
            T96.ReadSuccess = Gen2ReadTagWithTID(T96)

            If (T96.ReadSuccess) Then
                ' IsSuccess is already True here only when Gen2ReadTagWithTID found that the tag
                ' holds the requested data, so no write is needed.
                If (T96.IsSuccess) Then
                    ' The TID is remembered on both success paths, so the same tag is refused by
                    ' the next write request.
                    SaveTIDIdentifier = T96.TagToEncode.TagDataHexString
                    Result = True
                ElseIf WriteNonSerializedEPC96(T96) Then
                    SaveTIDIdentifier = T96.TagToEncode.TagDataHexString
                    Result = True
                Else
                    Result = False
                End If
            Else
                Result = False
            End If

        Catch ex As Exception
            Result = False 'Failed
        End Try

        Return Result
    End Function


    ''' <summary>
    ''' Reads the single tag in the field with its TID and checks that it is suitable for encoding.
    ''' </summary>
    ''' <param name="Request">WriteTagRequest</param>
    ''' <returns></returns>
    Private Function Gen2ReadTagWithTID(ByRef Request As WriteTagRequest) As Boolean

        ' Succeeds only for exactly one tag that has a serialized TID and is not the last tag
        ' processed. It may also rewrite Request.TagData so that fields of the tag's existing EPC
        ' are kept.
        Dim NumTagsRead As Byte = 0
        Dim TagList As List(Of RFIDTag)

        Request.ReadSuccess = False

        'Clear the existing tag buffer
        mMercuryComm.ClearTagBuffer()

        ' Reads 6 words from the TID bank with a 500 ms timeout.
        If (Not (mMercuryComm.ReadTagMultipleWithData(AntennaSelection.AntennaZero, _
                                                      MemoryBank.TID, _
                                                      0UI, _
                                                      6, _
                                                      500, _
                                                      NumTagsRead))) Then
            Request.ErrorMsg = "ReadTagMultiple: None or multiple"
            Return False
        End If

        ' The reader count and the returned list are both required to hold exactly one tag, so two
        ' tags in the field always fail instead of writing to an arbitrary one.
        If (NumTagsRead = 0) Then
            Request.ErrorMsg = "ReadTagMultiple: No tags detected"
            Return False
        ElseIf (NumTagsRead > 1) Then
            Request.ErrorMsg = "ReadTagMultiple: Multiple tags detected"
            Return False
        End If

        TagList = Nothing
        'There should be at most one tag not zero. 
        If (Not (mMercuryComm.GetTagsInBuffer(MetaDataFlags.TID, TagList))) Then
            Request.ErrorMsg = "GetTagsInBuffer: No details available"
            Return False 'Get tags failed to return any tags.
        End If

        If ((TagList Is Nothing) OrElse (TagList.Count = 0)) Then
            Request.ErrorMsg = "GetTagsInBuffer: No tags detected"
            Return False
        End If

        If (TagList.Count > 1) Then
            Request.ErrorMsg = "GetTagsInBuffer: Multiple tags detected"
            Return False
        End If

        'Verify that the TID is a serialized TID
        If (Not Functions.VerifySerializedTID(TagList(0).TagData)) Then
            ' A tag whose TID is not serialized is refused, because the write step selects the tag
            ' by its TID.
            Request.ErrorMsg = "TDS.VerifySerializedTID"
            Return False
        End If

        ' checks to see if the last TID to be programmed is not the same as this TID to be programmed.
        If (SaveTIDIdentifier = TagList(0).TagDataHexString) Then
            ' The same TID as the last processed tag is refused; ClearPreviousTID lifts this
            ' block.
            Request.ErrorMsg = "SaveTIDIdentifier is same as TagListTagDataHex"
            Return False
        Else
            Request.TagToEncode = TagList(0)
            Request.ReadSuccess = True
        End If

        ' If the existing EPC converts to AWC96, its other fields are kept, and only the item
        ' number and process codes are taken from the request.
        Dim OldTagData As AWC96 = Nothing
        OldTagData = AWC96.TryConvertTagHexToAWC96(TagList(0).FullEPCHexString)
        ' The requested data must be an AWC96; otherwise this cast throws and WriteTag returns
        ' False.
        Dim TmpTag As AWC96 = CType(Request.TagData, AWC96)

        ' When the existing EPC does not convert, TagData stays as requested and the method
        ' returns with only ReadSuccess set.
        If (Not (OldTagData Is Nothing)) Then
            If (
                (Not (OldTagData.ItemNumber = TmpTag.ItemNumber)) OrElse _
                (Not OldTagData.ProcessCodesMatch) OrElse _
                (Not (OldTagData.ProcCode = ProcessCodes.Gen2Tag96Bit))) Then

                ' A mismatch in the item number or process codes rewrites the modified old EPC
                ' instead of the request's EPC.
                OldTagData.ItemNumber = TmpTag.ItemNumber
                OldTagData.ProcCodes = ProcessCodes.Gen2Tag96Bit
                Request.ReWrite = True
                Request.TagData = OldTagData
            Else
                ' The tag already holds the requested data
                Request.ErrorMsg = ""
                Request.WriteSuccess = True
                Request.Verified = True
                Request.ReWrite = True
                Request.TagData = OldTagData
                Return True
            End If
        End If

        ' Only the read succeeded here, so IsSuccess is False and WriteTag goes on to the write
        ' step.
        Return (Request.ReadSuccess)

    End Function

    ''' <summary>
    '''  Writes the 96 bit EPC (tagData) to the tag in the proximity of the reader and verifies it.
    ''' </summary>
    ''' <param name="Request">WriteTagRequest as the tag description.</param>
    ''' <returns></returns>
    Private Function WriteNonSerializedEPC96(ByRef Request As WriteTagRequest) As Boolean
        ' Writes Request.TagData to the EPC bank of the tag selected by its TID, then reads the
        ' tag again and checks both its TID and its full EPC. WriteSuccess, Verified and ErrorMsg
        ' describe how far the steps got.
        Dim Result As Boolean = True

        'Call write function
        Try
            Request.WriteSuccess = False
            Request.Verified = False
            Request.ErrorMsg = ""

            ' Select the tag by its TID.
            Dim MyFilter As SelectFilter = New SelectFilter(SelectContents.Tag_ID, _
                                                        False, False, 0UI, _
                                                        96, Request.TagToEncode.TagDataBytes)

            'Write the serial number's EPC into the EPC bank.
            Result = mMercuryComm.C1G2WriteMemoryBank(1UI, MemoryBank.EPC, 0UI, _
                                           MyFilter, _
                                           DirectCast(Request.TagData, EPCMemory).GetFullData, _
                                           CType(ThreadSleep, UInt16))

            ' If the write call fails, the method returns False with WriteSuccess False and an
            ' empty ErrorMsg.
            If (Result) Then
                Request.WriteSuccess = True
                mMercuryComm.ClearTagBuffer()
                Dim NumTagsReadExpected As Byte = 0


                ' Reads back 6 TID words with the same 250 ms timeout used for the write.
                Result = mMercuryComm.ReadTagMultipleWithData(AntennaSelection.AntennaZero, _
                                                              MemoryBank.TID, _
                                                              0UI, _
                                                              6, _
                                                              CType(ThreadSleep, UInt16), _
                                                              NumTagsReadExpected)

                'Read the full serial number tag
                If (Not (Result)) Then
                    Request.ErrorMsg = "ReadTagMultipleWithData: None or multiple"
                    Return False
                ElseIf (NumTagsReadExpected = 0) Then
                    Request.ErrorMsg = "ReadTagMultipleWithData: No tag detected"
                    Return False
                ElseIf (NumTagsReadExpected > 1) Then
                    Request.ErrorMsg = "ReadTagMultipleWithData: Multiple tags detected"
                    Return False
                End If

                Dim TagList As List(Of RFIDTag) = Nothing
                'There should be at most one tag not zero. 
                Result = mMercuryComm.GetTagsInBuffer(MetaDataFlags.TID, TagList)

                If (Not (Result)) Then
                    Request.ErrorMsg = "GetTagsInBuffer: No tag details"
                    Return False
                End If

                If ((TagList Is Nothing) OrElse (TagList.Count = 0)) Then
                    Request.ErrorMsg = "GetTagsInBuffer: No tag detected"
                    Return False ' TagList can be empty if the reader cannot see any tags.
                End If

                If (TagList.Count > 1) Then
                    Request.ErrorMsg = "GetTagsInBuffer: Multiple tags detected."
                    Return False
                End If

                ' Result is cleared so that only the two matches below can make the method
                ' succeed.
                Result = False
                Dim VerifyTag As RFIDTag = TagList(0)
                ' A different TID means another tag answered the read-back, so the write is kept
                ' but not verified.
                If (VerifyTag.TagDataHexString = Request.TagToEncode.TagDataHexString) Then
                    ' The tag counts as verified only when its full EPC hex equals the requested
                    ' data exactly; otherwise WriteSuccess is withdrawn.
                    If (Request.TagData.GetHexStringFull = VerifyTag.FullEPCHexString) Then
                        Request.Verified = True
                        Result = True
                    Else
                        Request.ErrorMsg = "Tag Programming Error"
                        Request.WriteSuccess = False
                    End If
                Else
                    'The possibility exists that while performing the write to the selected tag that someone replaced the tag.
                    Request.ErrorMsg = "Out of Range Tag"
                End If
            End If

            ' Reached with False when the write itself failed, or with the outcome of the
            ' verification.
            Return Result

        Catch ex As Exception
            'Write operation failed - but not fatally
            Request.ErrorMsg = "C1G2WriteMemoryBank"
            Return False
        End Try

    End Function

    'Required to destroy the EPC set forever: This can only be accomplished once (i.e. it's an OTP).
    '  A kill command will permanently render a tag permanently inoperative and cannot be undone.
    Private Function KillTag(ByVal TagToKill As String, _
                                 ByRef TB() As UInt16, _
                                 ByRef FailedMsg As String) As Boolean
        ' Requires exactly one tag, and that tag's full EPC hex must equal TagToKill. The kill
        ' password is then written into the reserved bank and the kill command is sent. Both steps
        ' use a filter built from the found tag's EPC, so only that tag is addressed.
        Dim Result As Boolean = False
        Dim TagsRead As Byte

        Try
            TB = Nothing
            FailedMsg = Nothing

            ' Same single-tag rule as the write path: zero tags or several tags fail with a
            ' message and nothing is sent to any tag.
            mMercuryComm.ClearTagBuffer()
            If (Not mMercuryComm.ReadTagMultiple(CUShort(500), TagsRead)) Then
                FailedMsg = "ReadTagMultiple: None or multiple"
                Return False
            End If

            If (TagsRead = 0) Then
                FailedMsg = "ReadTagMultiple: No tags detected"
                Return False
            ElseIf (TagsRead > 1) Then
                FailedMsg = "ReadTagMultiple: Multiple tags detected"
                Return False
            End If

            Dim TagList As List(Of RFIDTag) = Nothing
            If (Not mMercuryComm.GetTagsInBuffer(MetaDataFlags.DEFAULT, TagList)) Then
                FailedMsg = "GetTagsInBuffer: No details available"
                Return False
            ElseIf ((TagList Is Nothing) OrElse (TagList.Count = 0)) Then
                FailedMsg = "GetTagsInBuffer: No tags detected"
                Return False
            ElseIf (TagList.Count > 1) Then
                FailedMsg = "GetTagsInBuffer: Multiple tags detected"
                Return False
            End If

            Dim KillFilter As SelectFilter = Nothing

            Dim FoundTag As RFIDTag = TagList.Item(0)

            ' The comparison is an exact string match, so TagToKill must use the same hex format
            ' as FullEPCHexString.
            If (Not FoundTag.FullEPCHexString = TagToKill) Then
                FailedMsg = "Kill Tag has returned incorrect TagId"
                Return False
            End If

            ' Create the Kill filter and program the kill password into the reserved memory bank.
            KillFilter = New SelectFilter(SelectContents.Extended_Tag_ID, _
                                                  False, False, _
                                                  &H10UI, &H70, FoundTag.FullEPCBytes)


            ' The password must be stored in the tag before C1G2KillTag runs, because the kill
            ' command supplies the same password.
            If (mMercuryComm.C1G2WriteMemoryBank(0UI, MemoryBank.RESERVED, _
                                              0UI, KillFilter, _
                                              KILL_PASSWORD_ARRAY, CUShort(500))) Then
                'tag kill password now set: execute the kill command.
                If (mMercuryComm.C1G2KillTag(KILL_PASSWORD, KillFilter)) Then
                    ' The killed tag's EPC words are returned to the caller through
                    ' KillTagResponse.
                    TB = FoundTag.FullEPC
                    Result = True
                Else
                    ' The reader's last status code is appended so the failure reason reaches the
                    ' KillTagResponse handler.
                    FailedMsg = "KillTag: Failed to kill tag reason:" & CType(mMercuryComm.LastStatusCode, UInt32)
                End If
            Else
                FailedMsg = "KillTag: Failed to set kill code reason:" & CType(mMercuryComm.LastStatusCode, UInt32)
            End If


        Catch ex As Exception
            FailedMsg = "KillTag: Exception"
        End Try

        Return Result

    End Function


    ''' <summary>
    ''' Reads the bootloader version; on success it reports ReaderInfo through
    ''' ReaderInformationChange, and on failure it sets Faulted.
    ''' </summary>
    Private Sub GetHardwareVersion()
        If (Not (mMercuryComm.GetBootLoaderVersion)) Then
            SetState(CtrlState.Faulted)
            Exit Sub
        End If

        RaiseEvent ReaderInformationChange(Me, mMercuryComm.ReaderInfo)

    End Sub

    ''' <summary>
    ''' Runs on a timer thread, so it only enqueues; the state change and RFIDProcessTimeout happen
    ''' later on the worker thread.
    ''' </summary>
    Private Sub ProcessTimeOutTimerHandler(ByVal state As Object)
        mEventQueue.Enqueue(New CtrlEvent(CtrlEventId.ProcessTimeout))
    End Sub


#End Region

End Class
