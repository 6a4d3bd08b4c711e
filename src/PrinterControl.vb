Imports System.Threading
Imports RenleTro
Imports RenleTro.Logger
Imports RenleTro.Threading
Imports RenleTro.Utility

''' <summary>
''' Handles all the printer control.
''' </summary>
Public Class PrinterControl
    Inherits ThreadManager

#Region " Constants "
    ''' <summary>
    ''' With nothing queued, the control thread wakes after this many milliseconds (60 s) and
    ''' pings the printer with a host ID request to check that the link is still up.
    ''' </summary>
    Private Const COMMAND_WAIT_TIMEOUT As Integer = 60000
    ''' <summary>
    ''' Used only by the single-argument SetCommPort overload.
    ''' </summary>
    Private Const DefaultBaudRate As Integer = 9600
    Private Const SerialPrintTimeout As Integer = 250000
#End Region

#Region " Fields "

    Private ReadOnly mConfigLockObj As New Object
    Private mThread As Thread

    Private mStopping As Boolean
    Private mIsConnected As Boolean
    Private mUsingRfidPrinter As Boolean

    ''' <summary>
    ''' Handles all the printer communication.
    ''' </summary>
    Protected mPrinter As ZebraComm
    ''' <summary>
    ''' The IP address of the printer.
    ''' </summary>
    Protected mIPAddress As String
    ''' <summary>
    ''' The name of the port.
    ''' </summary>
    Protected mPortName As String
    ''' <summary>
    ''' The baud rate for serial communication.
    ''' </summary>
    Protected mBaudRate As Integer
    ''' <summary>
    ''' The printer configuration.
    ''' </summary>
    Protected mConfig As ZebraConfig
    ''' <summary>
    ''' The Uid
    ''' </summary>
    Private mUid As String

    ''' <summary>
    ''' The current printer control state.
    ''' </summary>
    Protected mCurrentState As CtrlState
    ''' <summary>
    ''' Contains events to be sent to the printer.
    ''' </summary>
    Protected mEventQueue As BlockingQueue(Of CtrlEvent)

    Private mLastError As String

#End Region

#Region " Events "
    ''' <summary>
    ''' Occurs when the printer connection changes.
    ''' </summary>
    Public Event ConnectionStatusChanged As ConnectionStatusChangedDelegate
    ''' <summary>
    ''' Occurs when the print queue is empty.
    ''' </summary>
    Public Event PrintQueueEmpty As PrintQueueEmptyDelegate
    ''' <summary>
    ''' Occurs when a label is printed.
    ''' </summary>
    Public Event LabelPrinted As LabelPrintedDelegate
    ''' <summary>
    ''' Occurs when the printer state changes.
    ''' </summary>
    Public Event StatusChange As StatusChangeDelegate

    Public Delegate Sub ConnectionStatusChangedDelegate(sender As PrinterControl, IsConnected As Boolean)
    Public Delegate Sub LabelPrintedDelegate(sender As PrinterControl, Status As Boolean, Reply As String)
    Public Delegate Sub PrintQueueEmptyDelegate(sender As PrinterControl)
    Public Delegate Sub StatusChangeDelegate(sender As PrinterControl, Status As CtrlState)
#End Region

#Region " States "
    ''' <summary>
    ''' The internal state of the printer control.
    ''' </summary>
    Public Enum CtrlState
        Idle
        Initializing
        PrintingLabel
        Stopped
        Faulted
    End Enum
#End Region

#Region " Events "
    ''' <summary>
    ''' The EventID for the different types of events that can be processed by the PrinterControl.
    ''' </summary>
    Public Enum CtrlEventId
        ''' <summary>
        ''' Print the specified label.
        ''' </summary>
        PrintLabel
        ''' <summary>
        ''' Print a blank separator label.
        ''' </summary>
        PrintSeparator
        ''' <summary>
        ''' Printer has encountered and error.
        ''' </summary>
        PrinterError
    End Enum

    ''' <summary>
    ''' Contains an event to be sent to the printer.
    ''' </summary>
    Public Class CtrlEvent
        ''' <summary>
        ''' The Event ID.
        ''' </summary>
        Public EventId As CtrlEventId
        ''' <summary>
        ''' Event specific data.
        ''' </summary>
        Public Data As Object

        ''' <summary>
        ''' Creates a new CtrlEvent object with the specified EventId.
        ''' </summary>
        Public Sub New(EventId As CtrlEventId)
            Me.New(EventId, Nothing)
        End Sub

        ''' <summary>
        ''' Creates a new CtrlEvent object with the specified EventId and data.
        ''' </summary>
        Public Sub New(EventId As CtrlEventId, Data As Object)
            Me.EventId = EventId
            Me.Data = Data
        End Sub

        ''' <summary>
        ''' Returns a string representation of the object.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim sResult As String = EventId.ToString
            If Data IsNot Nothing Then
                sResult &= " (" & Data.ToString & ")"
            End If
            Return sResult
        End Function

    End Class

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Creates the printer control for the printer in the configuration. Start() connects to it.
    ''' </summary>
    ''' <param name="Config">The printer configuration, with the printer's IP address.</param>
    Public Sub New(Config As ZebraConfig)
        mEventQueue = New BlockingQueue(Of CtrlEvent)
        mConfig = Config
        SetIPAddress(Config.Address)
    End Sub

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Returns the name of this Manager.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Printer Manager"
        End Get
    End Property

    ''' <summary>
    ''' Gets a flag that indicates if the printer is connected.
    ''' </summary>
    Public ReadOnly Property IsConnected As Boolean
        Get
            ' Reads the live state of mPrinter rather than mIsConnected, so a link that drops
            ' shows as disconnected even before PrinterDisconnected has run.
            Return (mPrinter IsNot Nothing) AndAlso mPrinter.IsConnected
        End Get
    End Property

    ''' <summary>
    ''' Gets the printer name.
    ''' </summary>
    Public ReadOnly Property PrinterAddress As String
        Get
            ' The IP address wins whenever it is set, matching the connect order in
            ' InitializePrinterAsync. SetIPAddress and SetCommPort each clear the other.
            Return If(String.IsNullOrEmpty(mIPAddress), mPortName, mIPAddress)
        End Get
    End Property

    ''' <summary>
    ''' Gets the Printer Uid
    ''' </summary>
    Public ReadOnly Property PrinterUID As String
        Get
            Return mUid
        End Get
    End Property

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Sets the comm port used for communicating with the printer.
    ''' </summary>
    ''' <param name="PortName">The desired COM port name.</param>
    ''' <param name="BaudRate">The desired baud rate.</param>
    ''' <param name="Parity">The desired parity.</param>
    ''' <param name="DataBits">The desired databits.</param>
    ''' <param name="StopBits">The desired stopbits.</param>
    ''' <param name="Handshake">The desired handshaking.</param>
    ''' <returns>True if successfully set, false otherwise.</returns>
    Public Function SetCommPort(PortName As String, BaudRate As Integer, Parity As IO.Ports.Parity, DataBits As Integer, StopBits As IO.Ports.StopBits, Handshake As IO.Ports.Handshake) As Boolean
        ' Clearing the address makes the serial port the only configured link.
        mIPAddress = Nothing
        mPortName = PortName
        mBaudRate = BaudRate
        Return True
    End Function

    ''' <summary>
    ''' Sets the comm port used for communicating with the printer.
    ''' </summary>
    ''' <param name="PortName">The desired COM port name.</param>
    ''' <param name="BaudRate">The desired baud rate.</param>
    ''' <returns>True if successfully set, false otherwise.</returns>
    ''' <remarks>Assumes 8 data bits, no parity, 1 stop bit, XOn/XOff handshaking.</remarks>
    Public Function SetCommPort(PortName As String, BaudRate As Integer) As Boolean
        Return SetCommPort(PortName, BaudRate, IO.Ports.Parity.None, 8, IO.Ports.StopBits.One, IO.Ports.Handshake.XOnXOff)
    End Function

    ''' <summary>
    ''' Sets the comm port used for communicating with the printer.
    ''' </summary>
    ''' <param name="PortName">The desired COM port name.</param>
    ''' <returns>True if successfully set, false otherwise.</returns>
    ''' <remarks>Assumes 8 data bits, no parity, 1 stop bit, XOn/XOff handshaking.</remarks>
    Public Function SetCommPort(PortName As String) As Boolean
        Return SetCommPort(PortName, DefaultBaudRate, IO.Ports.Parity.None, 8, IO.Ports.StopBits.One, IO.Ports.Handshake.XOnXOff)
    End Function

    ''' <summary>
    ''' Specifices that a network connection will be used to communicate with the printer.
    ''' </summary>
    ''' <param name="IPAddress">The IP Address of the printer.</param>
    Public Sub SetIPAddress(IPAddress As String)
        ' Clearing the port name makes the network the only configured link.
        mPortName = Nothing
        mIPAddress = IPAddress
    End Sub

    ''' <summary>
    ''' Gets printerr host ID and Status.
    ''' </summary>
    Private Function GetPrinterHostInfo(printer As ZebraComm, ByRef hostId As String, ByRef status As String) As Boolean

        ' True only when both the host ID and the status are read. If the status query fails,
        ' hostId is reset so the caller never gets half a result.
        Dim bResult As Boolean = False
        If printer.IsConnected AndAlso printer.GetHostId(hostId) Then
            If printer.GetHostStatus(status) Then
                bResult = True
            Else
                hostId = Nothing
            End If
        End If
        Return bResult

    End Function

    ''' <summary>
    ''' Sends a label for printing.
    ''' </summary>
    ''' <param name="LabelFormat">The zpl label format.</param>
    Public Sub SendLabelFormat(LabelFormat As String)
        mEventQueue.Enqueue(New CtrlEvent(CtrlEventId.PrintLabel, LabelFormat))
    End Sub


    ''' <summary>
    ''' Sends a blank label for printing (used as a separator).
    ''' </summary>
    Public Sub SendBlankLabel()
        mEventQueue.Enqueue(New CtrlEvent(CtrlEventId.PrintSeparator))
    End Sub

    Private mInternalPrintQueueCheck As Integer
    ''' <summary>
    ''' Returns the current value of the internal print queue counter. Not good for anything really, used for testing purposes.
    ''' </summary>
    Public Function GetQueueCount() As Integer
        Return mInternalPrintQueueCheck
    End Function

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' The main thread for the printer control.
    ''' </summary>
    Protected Overrides Sub ThreadMain()

        Dim sId As String = Nothing

        Dim WaitHandles() As WaitHandle = {ShutdownEvent, mEventQueue.WaitDequeue}
        Dim bDone As Boolean = False
        Dim indexRes As Integer = -1
        Do
            Try
                ' The 100 ms wait paces the loop and is where shutdown is noticed. A shutdown
                ' signalled during WaitAny below is acted on here on the next pass.
                If ShutdownEvent.WaitOne(100, False) Then
                    bDone = True
                Else
                    ' A failed connect attempt sleeps 5 s inside InitializePrinterAsync, so
                    ' shutdown can take about 5.1 s to be seen while the printer is
                    ' unreachable.
                    If Not IsConnected Then

                        InitializePrinterAsync()

                    Else
                        ' Check to see if there any events available for processing
                        While Not mEventQueue.IsEmpty
                            ' Process events in queues as they arrive.
                            ProcessEvent(mEventQueue.Dequeue())
                        End While

                        ' Returns early when shutdown is signalled or an event is queued.
                        ' Either way the queue is drained at the top of the next pass, not in
                        ' this Select.
                        indexRes = WaitHandle.WaitAny(WaitHandles, COMMAND_WAIT_TIMEOUT, False)

                        Select Case indexRes
                            Case 0 'ShutdownEvent
                            Case 1 'mEventQueue.WaitDequeue
                            Case WaitHandle.WaitTimeout
                                ' mPrinter is non-null here because IsConnected was True on
                                ' this pass.
                                If Not mPrinter.GetHostId(sId) Then ' Check Printer Connection
                                    'printer not online
                                    SetState(CtrlState.Faulted)
                                    PrinterDisconnected()
                                End If

                        End Select
                    End If
                End If
            Catch ex As Exception
                ' Exceptions are logged and the loop continues, so a fault never ends the
                ' thread. The next pass reconnects if the link was lost.
                SetState(CtrlState.Faulted)
                AppLogger.LogMsg(LogLevel.Error, "Unhandled Exception: {0}", ex.Message)
            End Try
        Loop While Not bDone

        ' Runs on every exit, even if the printer never connected, so listeners always get a
        ' final disconnected notification.
        PrinterDisconnected()
        SetState(CtrlState.Stopped)

    End Sub


    Private Sub ProcessEvent(Evt As CtrlEvent)

        Select Case Evt.EventId

            Case CtrlEventId.PrintLabel

                SetState(CtrlState.PrintingLabel)
                Dim reply As String = Nothing

                ' LabelPrinted is raised whether or not the send succeeded. The state returns
                ' to Idle after the label is sent.
                Dim bResult As Boolean = PrintLabel(TryCast(Evt.Data, String), reply)
                SetState(CtrlState.Idle)
                RaiseEvent LabelPrinted(Me, bResult, reply)

            Case CtrlEventId.PrintSeparator

                ' Uses the shared default configuration's separator command, not mConfig. The
                ' send result is discarded.
                SendConfigScript(ZebraConfig.DefaultConfiguration.SeparatorCommand)

            Case CtrlEventId.PrinterError

                SetState(CtrlState.Faulted)
                ' Data is converted with CBool; Nothing converts to False, which disconnects
                ' the printer.
                PrinterError(CBool(Evt.Data))

        End Select

    End Sub

    Protected Sub SetState(NewState As CtrlState)
        If mCurrentState <> NewState Then
            ' The event fires only on an actual change, so repeated calls with the same state
            ' are silent.
            RaiseEvent StatusChange(Me, NewState)
        End If
        mCurrentState = NewState
    End Sub

    ''' <summary>
    ''' Runs on the calling thread. After a failed connect it blocks that thread for 5 s before
    ''' returning.
    ''' </summary>
    Private Sub InitializePrinterAsync()

        SetState(CtrlState.Initializing)

        Dim bTryPrint As Boolean = False

        ' With neither an address nor a port configured, bTryPrint stays False, so this
        ' retries every 5 s and stays Faulted.
        If Not String.IsNullOrEmpty(mIPAddress) Then
            bTryPrint = TryEthernet(mIPAddress)
        ElseIf Not String.IsNullOrEmpty(mPortName) Then
            bTryPrint = TrySerial(mPortName, mBaudRate)
        End If

        If Not bTryPrint Then ' Keep attempting to connect to the printer @ 5 sec intervals
            SetState(CtrlState.Faulted)
            Thread.Sleep(5000)
            Return
        End If

        ' The connection is reported only after the setup script has been sent. A link that
        ' opens but cannot take the script is dropped again.
        If InitPrinter() Then
            mIsConnected = True
            RaiseEvent ConnectionStatusChanged(Me, True)
            SetState(CtrlState.Idle)
        Else
            'failed to initialize printer
            PrinterDisconnected()
        End If

    End Sub

    ''' <summary>
    ''' Connects to a printer using SDK
    ''' </summary>
    ''' <returns>True if successfully connected to the printer</returns>
    Private Function TryEthernet(ipAddress As String) As Boolean

        ' The ZebraComm instance is reused across reconnects. An existing one is disconnected
        ' first so each attempt starts from a closed link.
        If mPrinter Is Nothing Then
            mPrinter = New ZebraComm()
            AddHandler mPrinter.ConnectionStatusChanged, AddressOf mPrinter_ConnectionStatusChanged
        Else
            mPrinter.Disconnect()
        End If

        Return mPrinter.ConnectEthernet(ipAddress, 9100)

    End Function

    ''' <summary>
    ''' Connects to a printer using SDK
    ''' </summary>
    ''' <returns>True if successfully connected to the printer</returns>
    Private Function TrySerial(PortName As String, BaudRate As Integer) As Boolean

        If mPrinter Is Nothing Then
            mPrinter = New ZebraComm()
            AddHandler mPrinter.ConnectionStatusChanged, AddressOf mPrinter_ConnectionStatusChanged
        Else
            mPrinter.Disconnect()
        End If

        ' The serial framing is fixed at 8 data bits, no parity and one stop bit. Only the
        ' port name and baud rate come from configuration.
        Return mPrinter.ConnectSerial(PortName, BaudRate, IO.Ports.Parity.None, 8, IO.Ports.StopBits.One)

    End Function

    ''' <summary>
    ''' Notifies the GUI that the printer is disconnected and releases resources
    ''' </summary>
    Private Sub PrinterDisconnected()
        ' Raised before the link is closed and on every call, so listeners may receive False
        ' more than once in a row.
        RaiseEvent ConnectionStatusChanged(Me, False)

        mIsConnected = False
        If mPrinter IsNot Nothing Then
            RemoveHandler mPrinter.ConnectionStatusChanged, AddressOf mPrinter_ConnectionStatusChanged
            If mPrinter.IsConnected Then
                mPrinter.Disconnect()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Initializes the printer configuration after a connection has been established
    ''' </summary>
    Protected Function InitPrinter() As Boolean
        ' mConfig must be set before connecting; if it is Nothing, the exception reaches the
        ' ThreadMain handler and the connect is retried. The return value reflects only the
        ' setup script, not the UID read.
        mPrinter.RFIDLogEnable()
        mUid = mPrinter.GetDeviceUniqueId()
        Return SendConfigScript(mConfig.ReaderSetupCommand)
    End Function

    ''' <summary>
    ''' Sends print commands describing the label to the printer
    ''' </summary>
    ''' <param name="LabelFormat">The Zebra printer command for the desired label</param>
    ''' <returns>True if the print command was successfully sent; otherwise false</returns>
    ''' <remarks>The formatted label does not generate an acknowledgement from the printer.  
    ''' If an error occurs on the printer, it will stop processing further commands.  Once the error
    ''' is corrected, the next formatted label will cause it to start processing again (therefore
    ''' there is no way to determine if the last formatted label is successful.
    ''' 
    ''' However, sending the ~HI (host identification) 
    ''' command works as it acts as a ping and does receive an acknowledgement back even if an
    ''' error occurred.  Therefore the last formatted label is acknowledged by the subsequent ~HI command.
    ''' </remarks>
    Private Function SendConfigScript(LabelFormat As String) As Boolean
        Dim bSuccess As Boolean = True

        Try
            ' When the printer is not connected, this returns False without sending anything.
            ' Send exceptions are logged and reported as False, never rethrown.
            bSuccess = IsConnected
            If bSuccess Then
                bSuccess = mPrinter.SendData(LabelFormat)
            End If
        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Error, "SendConfigScript Failed. ExceptionMessage: {0}", ex.Message)
            bSuccess = False
        End Try

        Return bSuccess
    End Function

    ''' <summary>
    ''' Prints the formatted label on the printer
    ''' </summary>
    ''' <param name="LabelFormat">The Zebra printer command for the desired label</param>
    ''' <param name="Reply">The reply received from the printer.</param>
    ''' <returns>True if the print command was successfully sent; otherwise false</returns>
    Private Function PrintLabel(LabelFormat As String, ByRef Reply As String) As Boolean

        Reply = Nothing

        If Not SendConfigScript(LabelFormat) Then
            ' Error establishing connection to the printer
            Return False
        Else
            ' True means the label was sent, not that it printed. Reply holds whatever
            ' GetReply returns within 8000 ms.
            Reply = mPrinter.GetReply(8000)

            Return True
        End If
    End Function

    Private Sub PrinterError(AcknowledgeCommand As Boolean)
        If Not AcknowledgeCommand Then
            PrinterDisconnected()
        End If

        AppLogger.LogMsg(LogLevel.Fatal, "Printer {0}: {1}", mIPAddress, If(AcknowledgeCommand, "Connected", "Not Connected"))
    End Sub

    Private Sub mPrinter_ConnectionStatusChanged(sender As ZebraComm, IsConnected As Boolean)
    End Sub

    Private Sub PrinterReady()
    End Sub

    Private Sub RaisePrintQueueEmpty()
        RaiseEvent PrintQueueEmpty(Me)
    End Sub

#End Region

End Class
