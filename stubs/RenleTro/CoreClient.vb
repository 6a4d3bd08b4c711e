' Stand-in for the maker's RenleTro library: the Core server client, talking plain HTTP with XML
' bodies to the Core server (stubs/CoreServer stands in for it).
Imports System.Net
Imports System.Threading
Imports System.Xml.Linq
Imports RenleTro.Logger
Imports RenleTro.RFID.EPCglobal.TDS
Imports RenleTro.Threading

Namespace CabineTRACK.CWS.Comm

    ''' <summary>
    ''' One record of a run as the Core server returns it; panel sizes are text with spaces kept.
    ''' </summary>
    Public Class CWSRFIDRecord
        Public WareHouse As String
        Public RunNumber As String
        Public SequenceNumber As Integer
        Public OrderNumberHigh As Double
        Public ItemNumber As String
        Public ProcessCode As Integer
        Public PanelWidthASCII As String
        Public PanelLengthASCII As String
        Public Quantity As Integer
    End Class

    ''' <summary>
    ''' One tag seen by a station, staged for the Core server.
    ''' </summary>
    Public Class TagObservation
        Public Enum ObservationType
            Print
        End Enum

        Public Timestamp As DateTime
        Public Warehouse As String
        Public RunNumber As String
        Public StationName As String
        Public ObsType As ObservationType
        Public ReaderId As Integer
        Public Antenna As Integer
        Public TagId As EPCEncoding
    End Class

    ''' <summary>
    ''' Keeps the link to the Core server: looks runs up, stages tag observations and sends them,
    ''' and reports the station's status. Its thread checks the server every second.
    ''' </summary>
    Public Class CoreClientControl
        Inherits ThreadManager

#Region " Constants "
        ' Time between server checks, and the longest wait for one request, in milliseconds.
        Private Const CHECK_INTERVAL As Integer = 1000
        Private Const REQUEST_TIMEOUT As Integer = 3000
#End Region

#Region " Fields "
        Private ReadOnly mEndpoint As String
        Private ReadOnly mHostName As String
        Private ReadOnly mStagingTableName As String
        Private ReadOnly mStaged As New List(Of TagObservation)
        ' The latest station status not yet sent, or Nothing.
        Private mPendingStatus As XElement
        Private mIsConnected As Boolean
#End Region

#Region " Delegates and Events "
        Public Delegate Sub ConnectionStatusChangedDelegate(sender As Object, IsConnected As Boolean)
        Public Delegate Sub TagObservationSentDelegate(sender As Object, Count As Integer)
        Public Delegate Sub TagObservationStoredDelegate(sender As Object, Count As Integer)

        ''' <summary>
        ''' Occurs on the client thread when the server becomes reachable or unreachable.
        ''' </summary>
        Public Event ConnectionStatusChanged As ConnectionStatusChangedDelegate
        ''' <summary>
        ''' Occurs on the client thread after staged observations were sent, with their number.
        ''' </summary>
        Public Event TagObservationSent As TagObservationSentDelegate
        ''' <summary>
        ''' Occurs on the caller's thread after an observation was staged, with the number staged.
        ''' </summary>
        Public Event TagObservationStored As TagObservationStoredDelegate
#End Region

#Region " Constructor "
        ''' <summary>
        ''' Creates the client; Start begins talking to the server.
        ''' </summary>
        ''' <param name="Endpoint">The server's base URL, e.g. http://127.0.0.1:18080/.</param>
        ''' <param name="HostName">The station's name for its status reports.</param>
        ''' <param name="StagingTableName">Passed on to the server with the observations.</param>
        Public Sub New(Endpoint As String, HostName As String, StagingTableName As String)
            Me.mEndpoint = Endpoint
            If Not Me.mEndpoint.EndsWith("/") Then Me.mEndpoint &= "/"
            Me.mHostName = HostName
            Me.mStagingTableName = StagingTableName
        End Sub
#End Region

#Region " Properties "
        Public Overrides ReadOnly Property Name As String
            Get
                Return "CoreClientControl"
            End Get
        End Property

        ''' <summary>
        ''' True while the server answered the latest check.
        ''' </summary>
        Public ReadOnly Property IsConnected As Boolean
            Get
                Return Me.mIsConnected
            End Get
        End Property

        ''' <summary>
        ''' The number of observations staged and not yet sent.
        ''' </summary>
        Public ReadOnly Property TagObservationCount As Integer
            Get
                SyncLock Me.mStaged
                    Return Me.mStaged.Count
                End SyncLock
            End Get
        End Property
#End Region

#Region " Methods "
        ''' <summary>
        ''' Stages one observation; the client thread sends it once the server is reachable.
        ''' </summary>
        Public Sub LogTagObservation(Obs As TagObservation)
            Dim n As Integer
            SyncLock Me.mStaged
                Me.mStaged.Add(Obs)
                n = Me.mStaged.Count
            End SyncLock
            RaiseEvent TagObservationStored(Me, n)
        End Sub

        ''' <summary>
        ''' Reports the station's state under the host name. Only the latest report is kept until
        ''' the client thread sends it.
        ''' </summary>
        Public Sub SetStationStatus(Ready As Boolean, Active As Boolean, PrinterConnected As Boolean)
            Me.mPendingStatus = New XElement("station",
                                             New XAttribute("ready", Ready),
                                             New XAttribute("active", Active),
                                             New XAttribute("printer", PrinterConnected))
        End Sub

        ''' <summary>
        ''' Asks the server for a run's records, waiting at most a few seconds.
        ''' </summary>
        ''' <param name="Records">Gets the run's records; empty for an unknown run.</param>
        ''' <param name="Refresh">Not used by this client.</param>
        ''' <param name="Since">Not used by this client.</param>
        ''' <returns>False when the server could not answer.</returns>
        Public Function LookupMultiRFIDRecord(RunNumber As String, ByRef Records As List(Of CWSRFIDRecord), Refresh As Boolean, Since As DateTime) As Boolean
            Try
                Dim run As XElement = Me.Request("GET", "runs/" & Uri.EscapeDataString(RunNumber), Nothing)
                Dim list As New List(Of CWSRFIDRecord)
                For Each r As XElement In run.Elements("record")
                    list.Add(New CWSRFIDRecord With {
                        .WareHouse = r.@warehouse,
                        .RunNumber = run.@number,
                        .SequenceNumber = CInt(r.Attribute("seq")),
                        .OrderNumberHigh = CDbl(r.Attribute("mfg")),
                        .ItemNumber = r.@item,
                        .ProcessCode = CInt(r.Attribute("proc")),
                        .PanelWidthASCII = r.@width,
                        .PanelLengthASCII = r.@length,
                        .Quantity = CInt(r.Attribute("qty"))})
                Next
                Records = list
                Return True
            Catch ex As Exception
                AppLogger.LogMsg(LogLevel.WARN, "CoreClientControl.LookupMultiRFIDRecord({0}) - {1}", RunNumber, ex.Message)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Checks the server, then sends the pending station status and the staged observations,
        ''' until shut down.
        ''' </summary>
        Protected Overrides Sub ThreadMain()
            Do
                Dim bConnected As Boolean
                Try
                    Me.Request("GET", "ping", Nothing)
                    Dim status As XElement = Me.mPendingStatus
                    If status IsNot Nothing Then
                        Me.Request("POST", "stations/" & Uri.EscapeDataString(Me.mHostName), status)
                        Interlocked.CompareExchange(Me.mPendingStatus, Nothing, status)
                    End If
                    Me.SendStaged()
                    bConnected = True
                Catch ex As Exception
                    bConnected = False
                End Try
                If bConnected <> Me.mIsConnected Then
                    Me.mIsConnected = bConnected
                    AppLogger.LogMsg(LogLevel.Debug, "CoreClientControl - connected: {0}", bConnected)
                    RaiseEvent ConnectionStatusChanged(Me, bConnected)
                End If
            Loop Until Me.ShutdownEvent.WaitOne(CHECK_INTERVAL, False)
        End Sub

        ''' <summary>
        ''' Sends every staged observation in one request and unstages them once the server took
        ''' them.
        ''' </summary>
        Private Sub SendStaged()
            Dim batch As TagObservation()
            SyncLock Me.mStaged
                batch = Me.mStaged.ToArray()
            End SyncLock
            If batch.Length = 0 Then Return
            Dim body As New XElement("observations", New XAttribute("table", Me.mStagingTableName))
            For Each obs As TagObservation In batch
                body.Add(New XElement("observation",
                                      New XAttribute("tag", obs.TagId.GetHexStringFull()),
                                      New XAttribute("run", obs.RunNumber),
                                      New XAttribute("warehouse", obs.Warehouse),
                                      New XAttribute("station", obs.StationName),
                                      New XAttribute("type", obs.ObsType.ToString()),
                                      New XAttribute("reader", obs.ReaderId),
                                      New XAttribute("antenna", obs.Antenna),
                                      New XAttribute("time", obs.Timestamp)))
            Next
            Me.Request("POST", "observations", body)
            SyncLock Me.mStaged
                Me.mStaged.RemoveRange(0, batch.Length)
            End SyncLock
            RaiseEvent TagObservationSent(Me, batch.Length)
        End Sub

        ''' <summary>
        ''' Sends one request to the server and returns its XML answer; throws on any failure.
        ''' </summary>
        Private Function Request(Method As String, Path As String, Body As XElement) As XElement
            Dim req As HttpWebRequest = CType(WebRequest.Create(Me.mEndpoint & Path), HttpWebRequest)
            req.Method = Method
            req.Timeout = REQUEST_TIMEOUT
            req.ReadWriteTimeout = REQUEST_TIMEOUT
            req.Proxy = Nothing
            If Body IsNot Nothing Then
                Dim data As Byte() = System.Text.Encoding.UTF8.GetBytes(Body.ToString(SaveOptions.DisableFormatting))
                req.ContentType = "text/xml; charset=utf-8"
                req.ContentLength = data.Length
                Using s As IO.Stream = req.GetRequestStream()
                    s.Write(data, 0, data.Length)
                End Using
            End If
            Using resp As WebResponse = req.GetResponse(), rd As New IO.StreamReader(resp.GetResponseStream())
                Return XElement.Parse(rd.ReadToEnd())
            End Using
        End Function
#End Region

    End Class

End Namespace
