' Stand-in for the Core server the label printer talks to: serves runs from a data file over HTTP
' on 127.0.0.1 and keeps (and prints) the tag observations and station statuses it receives.
Imports System.IO
Imports System.Net
Imports System.Threading
Imports System.Xml.Linq

''' <summary>
''' A small HTTP server answering GET ping, GET runs/{run}, POST observations and
''' POST stations/{host} with XML bodies.
''' </summary>
Public Class CoreStandIn

#Region " Fields "
    Private ReadOnly mPort As Integer
    Private ReadOnly mRuns As XElement
    Private mListener As HttpListener
    Private mThread As Thread

    ''' <summary>
    ''' One line per observation received: tag hex, run, warehouse, station name and the rest.
    ''' </summary>
    Public ReadOnly Observations As New List(Of String)
    ''' <summary>
    ''' One line per station status received: host, ready, active, printer.
    ''' </summary>
    Public ReadOnly StationStatuses As New List(Of String)
#End Region

#Region " Constructor "
    ''' <summary>
    ''' Loads the runs from the data file; Start begins serving them.
    ''' </summary>
    Public Sub New(Port As Integer, DataFile As String)
        Me.mPort = Port
        Me.mRuns = XElement.Load(DataFile)
    End Sub
#End Region

#Region " Methods "
    ''' <summary>
    ''' Starts listening on http://127.0.0.1:{Port}/. Works again after Stop.
    ''' </summary>
    Public Sub Start()
        Me.mListener = New HttpListener()
        Me.mListener.Prefixes.Add(String.Format("http://127.0.0.1:{0}/", Me.mPort))
        Me.mListener.Start()
        Me.mThread = New Thread(AddressOf Me.Serve) With {.IsBackground = True, .Name = "CoreStandIn"}
        Me.mThread.Start(Me.mListener)
    End Sub

    ''' <summary>
    ''' Stops listening; requests are refused until Start is called again.
    ''' </summary>
    Public Sub [Stop]()
        If Me.mListener Is Nothing Then Return
        Me.mListener.Close()
        Me.mThread.Join(2000)
        Me.mListener = Nothing
    End Sub

    Private Sub Serve(Listener As Object)
        Dim lsn As HttpListener = CType(Listener, HttpListener)
        Do
            Dim ctx As HttpListenerContext
            Try
                ctx = lsn.GetContext()
            Catch ex As Exception
                Return ' closed by Stop
            End Try
            Try
                Me.Handle(ctx)
            Catch ex As Exception
                Console.WriteLine("Core stand-in: {0}", ex.Message)
                Me.Reply(ctx, 500, <error/>)
            End Try
        Loop
    End Sub

    Private Sub Handle(ctx As HttpListenerContext)
        Dim parts As String() = ctx.Request.Url.AbsolutePath.Trim("/"c).Split("/"c)
        Dim method As String = ctx.Request.HttpMethod
        Dim body As XElement = Nothing
        If ctx.Request.HasEntityBody Then
            Using rd As New StreamReader(ctx.Request.InputStream, ctx.Request.ContentEncoding)
                body = XElement.Parse(rd.ReadToEnd())
            End Using
        End If

        If method = "GET" AndAlso parts.Length = 1 AndAlso parts(0) = "ping" Then
            Me.Reply(ctx, 200, <ok/>)
        ElseIf method = "GET" AndAlso parts.Length = 2 AndAlso parts(0) = "runs" Then
            Dim number As String = Uri.UnescapeDataString(parts(1))
            Dim run As XElement = Me.mRuns.Elements("run").FirstOrDefault(Function(r) r.@number = number)
            Me.Reply(ctx, 200, If(run, <run number=<%= number %>/>))
        ElseIf method = "POST" AndAlso parts.Length = 1 AndAlso parts(0) = "observations" AndAlso body IsNot Nothing Then
            For Each o As XElement In body.Elements("observation")
                Me.Keep(Me.Observations, String.Format("{0} run={1} warehouse={2} station={3} type={4} reader={5} antenna={6} time={7} table={8}",
                                                       o.@tag, o.@run, o.@warehouse, o.@station, o.@type, o.@reader, o.@antenna, o.@time, body.@table))
            Next
            Me.Reply(ctx, 200, <ok/>)
        ElseIf method = "POST" AndAlso parts.Length = 2 AndAlso parts(0) = "stations" AndAlso body IsNot Nothing Then
            Me.Keep(Me.StationStatuses, String.Format("{0} ready={1} active={2} printer={3}",
                                                      Uri.UnescapeDataString(parts(1)), body.@ready, body.@active, body.@printer))
            Me.Reply(ctx, 200, <ok/>)
        Else
            Me.Reply(ctx, 404, <error/>)
        End If
    End Sub

    ''' <summary>
    ''' Adds a line to a list and prints it.
    ''' </summary>
    Private Sub Keep(Lines As List(Of String), Line As String)
        SyncLock Lines
            Lines.Add(Line)
        End SyncLock
        Console.WriteLine(If(Lines Is Me.Observations, "Observation: ", "Station: ") & Line)
    End Sub

    Private Sub Reply(ctx As HttpListenerContext, Status As Integer, Body As XElement)
        Dim data As Byte() = System.Text.Encoding.UTF8.GetBytes(Body.ToString(SaveOptions.DisableFormatting))
        ctx.Response.StatusCode = Status
        ctx.Response.ContentType = "text/xml; charset=utf-8"
        ctx.Response.ContentLength64 = data.Length
        ctx.Response.OutputStream.Write(data, 0, data.Length)
        ctx.Response.Close()
    End Sub
#End Region

End Class

''' <summary>
''' Runs the stand-in: CoreServer [port (18080)] [data file (runs.xml beside the exe)].
''' </summary>
Module Program
    Sub Main(args As String())
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 18080)
        Dim dataFile As String = If(args.Length > 1, args(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "runs.xml"))
        Dim server As New CoreStandIn(port, dataFile)
        server.Start()
        Console.WriteLine("Core stand-in listening on http://127.0.0.1:{0}/ with {1}", port, dataFile)
        Thread.Sleep(Timeout.Infinite)
    End Sub
End Module
