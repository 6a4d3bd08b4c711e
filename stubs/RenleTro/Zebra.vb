' Stand-in for the maker's RenleTro library: the Zebra printer link (ZPL over TCP or a serial port)
' and the printer set-up commands.
Imports System.IO.Ports
Imports System.Net.Sockets
Imports System.Text

''' <summary>
''' The printer's address and the ZPL set-up scripts sent to it.
''' </summary>
Public Class ZebraConfig

    ''' <summary>
    ''' The printer's IP address (or host name).
    ''' </summary>
    Public ReadOnly Address As String
    ''' <summary>
    ''' True when Address is a serial port name, False for an IP address.
    ''' </summary>
    Public ReadOnly IsSerialPort As Boolean

    ''' <summary>
    ''' Creates a configuration for the printer at Address.
    ''' </summary>
    Public Sub New(Address As String, IsSerialPort As Boolean)
        Me.Address = Address
        Me.IsSerialPort = IsSerialPort
    End Sub

    ''' <summary>
    ''' A configuration without an address.
    ''' </summary>
    Public Shared ReadOnly Property DefaultConfiguration As New ZebraConfig(Nothing, False)

    ''' <summary>
    ''' Sent after connecting: RFID tag type Gen2 (^RS8) and 3 tries on a bad tag (^RR3).
    ''' </summary>
    Public ReadOnly Property ReaderSetupCommand As String
        Get
            Return "^XA^RS8^RR3^XZ"
        End Get
    End Property

    ''' <summary>
    ''' A blank label, fed between runs.
    ''' </summary>
    Public ReadOnly Property SeparatorCommand As String
        Get
            Return "^XA^FO0,0^FD ^FS^XZ"
        End Get
    End Property

End Class

''' <summary>
''' A link to a Zebra printer: sends commands and reads the printer's reply lines.
''' </summary>
Public Class ZebraComm

#Region " Fields "
    Private ReadOnly mLock As New Object
    Private ReadOnly mReceived As New StringBuilder
    Private mClient As TcpClient
    Private mSerial As SerialPort
#End Region

#Region " Events "
    ''' <summary>
    ''' Occurs when the link opens or closes, also when it is found lost on a send or a read.
    ''' </summary>
    Public Event ConnectionStatusChanged(sender As ZebraComm, IsConnected As Boolean)
#End Region

#Region " Properties "
    ''' <summary>
    ''' True while a link is open and no send or read has found it lost.
    ''' </summary>
    Public ReadOnly Property IsConnected As Boolean
        Get
            Return Me.mClient IsNot Nothing OrElse Me.mSerial IsNot Nothing
        End Get
    End Property
#End Region

#Region " Methods "
    ''' <summary>
    ''' Connects to the printer's raw port over TCP. False when it cannot be reached within 3 s.
    ''' </summary>
    Public Function ConnectEthernet(IPAddress As String, Port As Integer) As Boolean
        Me.Disconnect()
        Dim Client As New TcpClient()
        Try
            If Not Client.ConnectAsync(IPAddress, Port).Wait(3000) Then Throw New TimeoutException()
        Catch ex As Exception
            Client.Close()
            Return False
        End Try
        Client.NoDelay = True
        Me.mClient = Client
        RaiseEvent ConnectionStatusChanged(Me, True)
        Return True
    End Function

    ''' <summary>
    ''' Opens the printer's serial port. False when the port cannot be opened.
    ''' </summary>
    Public Function ConnectSerial(PortName As String, BaudRate As Integer, Parity As Parity, DataBits As Integer, StopBits As StopBits) As Boolean
        Me.Disconnect()
        Dim Port As New SerialPort(PortName, BaudRate, Parity, DataBits, StopBits)
        Try
            Port.Open()
        Catch ex As Exception
            Port.Dispose()
            Return False
        End Try
        Me.mSerial = Port
        RaiseEvent ConnectionStatusChanged(Me, True)
        Return True
    End Function

    ''' <summary>
    ''' Closes the link; raises ConnectionStatusChanged when one was open.
    ''' </summary>
    Public Sub Disconnect()
        Dim WasConnected As Boolean
        SyncLock Me.mLock
            WasConnected = Me.IsConnected
            If Me.mClient IsNot Nothing Then Me.mClient.Close()
            If Me.mSerial IsNot Nothing Then Me.mSerial.Dispose()
            Me.mClient = Nothing
            Me.mSerial = Nothing
            Me.mReceived.Clear()
        End SyncLock
        If WasConnected Then RaiseEvent ConnectionStatusChanged(Me, False)
    End Sub

    ''' <summary>
    ''' Sends ZPL (or any command text) to the printer. Reply text not yet read is dropped first, so
    ''' the next GetReply answers this command. False for Nothing; False, and the link closed, when
    ''' the link is found lost.
    ''' </summary>
    Public Function SendData(Data As String) As Boolean
        Try
            SyncLock Me.mLock
                If Data Is Nothing OrElse Not Me.IsConnected Then Return False
                Dim Count As Integer
                Do
                    Count = Me.ReadChunk(0)
                Loop While Count > 0
                If Count < 0 Then Throw New IO.IOException("Printer link lost")
                Me.mReceived.Clear()
                Dim Bytes As Byte() = Encoding.ASCII.GetBytes(Data)
                If Me.mClient IsNot Nothing Then
                    Me.mClient.GetStream().Write(Bytes, 0, Bytes.Length)
                Else
                    Me.mSerial.Write(Bytes, 0, Bytes.Length)
                End If
            End SyncLock
            Return True
        Catch ex As Exception
            Me.Disconnect()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Waits up to Timeout_ms for the printer's next reply line and returns it without the line end.
    ''' Nothing on timeout, or when the link is lost (it is then closed).
    ''' </summary>
    Public Function GetReply(Timeout_ms As Integer) As String
        Dim Deadline As DateTime = DateTime.Now.AddMilliseconds(Timeout_ms)
        Try
            SyncLock Me.mLock
                Do
                    If Not Me.IsConnected Then Return Nothing
                    Dim Text As String = Me.mReceived.ToString()
                    Dim Eol As Integer = Text.IndexOf(vbLf)
                    If Eol >= 0 Then
                        Me.mReceived.Remove(0, Eol + 1)
                        Return Text.Substring(0, Eol).TrimEnd(ChrW(13))
                    End If
                    Dim Remaining As Integer = CInt(Math.Max(0, (Deadline - DateTime.Now).TotalMilliseconds))
                    If Remaining = 0 Then Return Nothing
                    If Me.ReadChunk(Remaining) < 0 Then Throw New IO.IOException("Printer link lost")
                Loop
            End SyncLock
        Catch ex As Exception
            Me.Disconnect()
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Host identification (~HI), e.g. "ZT410,V75.20.01Z,8,8192KB". False when there is no reply.
    ''' </summary>
    Public Function GetHostId(ByRef HostId As String) As Boolean
        HostId = Me.Query("~HI")
        Return HostId IsNot Nothing
    End Function

    ''' <summary>
    ''' Host status (~HS) as one line. False when there is no reply.
    ''' </summary>
    Public Function GetHostStatus(ByRef Status As String) As Boolean
        Status = Me.Query("~HS")
        Return Status IsNot Nothing
    End Function

    ''' <summary>
    ''' Makes the printer report one RFID log line per encoded label (^RL: log to host).
    ''' </summary>
    Public Function RFIDLogEnable() As Boolean
        Return Me.SendData("^XA^RLH,E^XZ")
    End Function

    ''' <summary>
    ''' The printer's unique id (SGD device.unique_id), Nothing when there is no reply.
    ''' </summary>
    Public Function GetDeviceUniqueId() As String
        Dim Reply As String = Me.Query("! U1 getvar ""device.unique_id""" & vbCrLf)
        Return If(Reply Is Nothing, Nothing, Reply.Trim(""""c))
    End Function

    Private Function Query(Command As String) As String
        If Not Me.SendData(Command) Then Return Nothing
        Return Me.GetReply(3000)
    End Function

    ''' <summary>
    ''' Reads what has arrived within Timeout_ms into mReceived: the byte count, 0 on timeout, -1
    ''' when the other end has closed. Called under mLock.
    ''' </summary>
    Private Function ReadChunk(Timeout_ms As Integer) As Integer
        Dim Buffer(1023) As Byte
        Dim Count As Integer
        If Me.mClient IsNot Nothing Then
            Dim Sock As Socket = Me.mClient.Client
            If Not Sock.Poll(Timeout_ms * 1000, SelectMode.SelectRead) Then Return 0
            Count = Sock.Receive(Buffer)
            If Count = 0 Then Return -1
        Else
            If Me.mSerial.BytesToRead = 0 Then
                If Timeout_ms = 0 Then Return 0
                Me.mSerial.ReadTimeout = Timeout_ms
            End If
            Try
                Count = Me.mSerial.Read(Buffer, 0, Buffer.Length)
            Catch ex As TimeoutException
                Return 0
            End Try
        End If
        Me.mReceived.Append(Encoding.ASCII.GetString(Buffer, 0, Count))
        Return Count
    End Function
#End Region

End Class
