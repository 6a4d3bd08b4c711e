' Plain stand-in for Microsoft SQL Server: it only answers the TDS pre-login and login, then
' replies DONE to every request. Usage: SqlServer.exe <port> <user> <password>
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Module SqlServer

#Region "Fields"

    Private mUser As String
    Private mPassword As String

#End Region

#Region "Server"

    ''' <summary>
    ''' Listens on 127.0.0.1:port and serves each client on its own thread.
    ''' </summary>
    Sub Main(args As String())
        If args.Length <> 3 Then
            Console.Error.WriteLine("Usage: SqlServer.exe <port> <user> <password>")
            Environment.Exit(2)
        End If
        mUser = args(1)
        mPassword = args(2)
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        listener.Start()
        Console.WriteLine("Listening on 127.0.0.1:" & args(0))
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim worker As New Thread(Sub() Serve(client))
            worker.IsBackground = True
            worker.Start()
        Loop
    End Sub

    ''' <summary>
    ''' Answers the messages of one client until it disconnects or its login fails.
    ''' </summary>
    Private Sub Serve(client As TcpClient)
        Using client
            Dim stream As NetworkStream = client.GetStream()
            Dim version As UInteger = &H74000004UI
            Try
                Do
                    Dim type As Byte
                    Dim body As Byte() = ReadMessage(stream, type)
                    If body Is Nothing Then Exit Do
                    Select Case type
                        Case &H12 ' pre-login
                            Send(stream, PreLoginReply())
                        Case &H10 ' LOGIN7
                            version = BitConverter.ToUInt32(body, 4)
                            Dim accepted As Boolean
                            Send(stream, LoginReply(body, version, accepted))
                            If Not accepted Then Exit Do
                        Case &H6 ' attention
                            Send(stream, Done(&H20, version))
                        Case Else ' SQL batch, RPC, transaction request
                            Send(stream, Done(0, version))
                    End Select
                Loop
            Catch ex As IOException
            End Try
        End Using
    End Sub

#End Region

#Region "Packets"

    ''' <summary>
    ''' Reads the packets of one message up to the end-of-message flag; Nothing when the client closed.
    ''' </summary>
    Private Function ReadMessage(stream As Stream, ByRef type As Byte) As Byte()
        Dim body As New MemoryStream
        Dim header(7) As Byte
        Do
            If Not ReadExact(stream, header) Then Return Nothing
            type = header(0)
            Dim data(header(2) * 256 + header(3) - 9) As Byte
            If Not ReadExact(stream, data) Then Return Nothing
            body.Write(data, 0, data.Length)
            If (header(1) And 1) <> 0 Then Return body.ToArray()
        Loop
    End Function

    Private Function ReadExact(stream As Stream, buffer As Byte()) As Boolean
        Dim done As Integer = 0
        While done < buffer.Length
            Dim n As Integer = stream.Read(buffer, done, buffer.Length - done)
            If n = 0 Then Return False
            done += n
        End While
        Return True
    End Function

    ''' <summary>
    ''' Sends a tabular-result message as one packet.
    ''' </summary>
    Private Sub Send(stream As Stream, body As Byte())
        Dim length As Integer = body.Length + 8
        Dim header As Byte() = {4, 1, CByte(length >> 8), CByte(length And &HFF), 0, 0, 1, 0}
        stream.Write(header, 0, 8)
        stream.Write(body, 0, body.Length)
    End Sub

#End Region

#Region "Replies"

    ''' <summary>
    ''' Version 15.0.2000, encryption not supported, default instance, no MARS.
    ''' </summary>
    Private Function PreLoginReply() As Byte()
        Return {0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 4, 0, 29, 0, 1, &HFF,
                15, 0, 7, &HD0, 0, 0, 2, 0, 0}
    End Function

    ''' <summary>
    ''' Checks the LOGIN7 user and password: LOGINACK, ENVCHANGEs and DONE when they match,
    ''' else error 18456 and DONE with the error flag.
    ''' </summary>
    Private Function LoginReply(login As Byte(), version As UInteger, ByRef accepted As Boolean) As Byte()
        Dim user As String = LoginField(login, 40)
        Dim password As Byte() = Encoding.Unicode.GetBytes(LoginField(login, 44))
        For i As Integer = 0 To password.Length - 1
            Dim b As Integer = password(i) Xor &HA5
            password(i) = CByte(((b << 4) Or (b >> 4)) And &HFF)
        Next
        accepted = user = mUser AndAlso Encoding.Unicode.GetString(password) = mPassword
        Dim reply As New MemoryStream
        Dim w As New BinaryWriter(reply, Encoding.Unicode)
        If Not accepted Then
            Dim message As String = "Login failed for user '" & user & "'."
            Token(w, &HAA, Sub(t)
                               t.Write(18456) : t.Write(CByte(1)) : t.Write(CByte(14))
                               t.Write(CUShort(message.Length)) : t.Write(message.ToCharArray())
                               BVarChar(t, "SqlServer") : BVarChar(t, "")
                               If version >> 24 >= &H72 Then t.Write(1) Else t.Write(CUShort(1))
                           End Sub)
            w.Write(Done(2, version))
            Return reply.ToArray()
        End If
        Token(w, &HAD, Sub(t)
                           t.Write(CByte(1))
                           t.Write(BitConverter.GetBytes(version).Reverse().ToArray())
                           BVarChar(t, "SqlServer")
                           t.Write(New Byte() {15, 0, 7, &HD0})
                       End Sub)
        Dim database As String = LoginField(login, 68)
        EnvChange(w, 1, If(database = "", "master", database), "master")
        EnvChange(w, 4, BitConverter.ToInt32(login, 8).ToString(), "4096")
        w.Write(Done(0, version))
        Return reply.ToArray()
    End Function

    ''' <summary>
    ''' Reads a UCS-2 string whose offset and character count stand at the given LOGIN7 position.
    ''' </summary>
    Private Function LoginField(login As Byte(), at As Integer) As String
        Return Encoding.Unicode.GetString(login, BitConverter.ToUInt16(login, at), BitConverter.ToUInt16(login, at + 2) * 2)
    End Function

    Private Function Done(status As UShort, version As UInteger) As Byte()
        Dim reply As New MemoryStream
        Dim w As New BinaryWriter(reply)
        w.Write(CByte(&HFD)) : w.Write(status) : w.Write(CUShort(0))
        If version >> 24 >= &H72 Then w.Write(0L) Else w.Write(0)
        Return reply.ToArray()
    End Function

    Private Sub EnvChange(w As BinaryWriter, type As Byte, newValue As String, oldValue As String)
        Token(w, &HE3, Sub(t)
                           t.Write(type) : BVarChar(t, newValue) : BVarChar(t, oldValue)
                       End Sub)
    End Sub

    ''' <summary>
    ''' Writes a token byte, then the length of what the writer action produces, then that.
    ''' </summary>
    Private Sub Token(w As BinaryWriter, token As Byte, write As Action(Of BinaryWriter))
        Dim data As New MemoryStream
        write(New BinaryWriter(data, Encoding.Unicode))
        w.Write(token) : w.Write(CUShort(data.Length)) : w.Write(data.ToArray())
    End Sub

    Private Sub BVarChar(w As BinaryWriter, value As String)
        w.Write(CByte(value.Length)) : w.Write(value.ToCharArray())
    End Sub

#End Region

End Module
