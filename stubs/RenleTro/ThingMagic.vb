' Stand-in for the maker's RenleTro library: the ThingMagic M5e reader driver. It simulates one reader,
' on com port "SIM" or FTDI USB serial number "SIMREADER", with a field of Gen2 tags held in memory
' (MercuryComm.AddTagToField / ClearField); every other port or serial number fails to connect.
Imports System.Threading
Imports RenleTro.CabineTRACK.AWC
Imports RenleTro.Communications
Imports RenleTro.RFID.ThingMagic.C1G2

Namespace RFID.ThingMagic

    Public Enum RegionCodes As Byte
        NA = &H1
    End Enum

    Public Enum ReaderConfigCode As Byte
        CMD_CONFIGURATION_OPTION_1 = &H1
        CMD_CONFIGURATION_OPTION_2 = &H2
    End Enum

    Public Enum ProtocolValue As Byte
        GEN2_SINGULATION_ALGORITHM = &H5
    End Enum

    ''' <summary>
    ''' What GetTagsInBuffer returns with each tag; TID adds the data read by ReadTagMultipleWithData.
    ''' </summary>
    <Flags>
    Public Enum MetaDataFlags As UInt16
        [DEFAULT] = &H0
        TID = &H80
    End Enum

    Public Enum AntennaSelection As Byte
        AntennaZero = &H0
    End Enum

    Public Enum Antennas As Byte
        Antenna1 = &H1
    End Enum

    Public Class ReaderInformation
        Public Property BootLoaderVersion As String
    End Class

    ''' <summary>
    ''' One tag from the reader's buffer: its PC word and EPC, and the data read with it (the TID).
    ''' </summary>
    Public Class RFIDTag

        Friend Sub New(FullEPC As UInt16(), TagData As UInt16())
            Me.FullEPC = FullEPC
            Me.FullEPCHexString = ToHex(FullEPC.Take(1)) & TAG_SPACER_STRING & ToHex(FullEPC.Skip(1))
            Me.FullEPCBytes = ToBytes(FullEPC)
            Me.TagData = TagData
            Me.TagDataHexString = ToHex(TagData)
            Me.TagDataBytes = ToBytes(TagData)
        End Sub

        ''' <summary>
        ''' The PC word followed by the EPC words; the hex string has TAG_SPACER_STRING between them
        ''' (the form of GetHexStringFull).
        ''' </summary>
        Public ReadOnly Property FullEPC As UInt16()
        Public ReadOnly Property FullEPCHexString As String
        Public ReadOnly Property FullEPCBytes As Byte()

        ''' <summary>
        ''' The words read by ReadTagMultipleWithData (the TID), or Nothing.
        ''' </summary>
        Public ReadOnly Property TagData As UInt16()
        Public ReadOnly Property TagDataHexString As String
        Public ReadOnly Property TagDataBytes As Byte()

        Private Shared Function ToHex(Words As IEnumerable(Of UInt16)) As String
            Return If(Words Is Nothing, Nothing, String.Concat(Words.Select(Function(w) w.ToString("X4"))))
        End Function

        Private Shared Function ToBytes(Words As UInt16()) As Byte()
            Return Words?.SelectMany(Function(w) {CByte(w >> 8), CByte(w And &HFF)}).ToArray()
        End Function
    End Class

    ''' <summary>
    ''' Serial protocol client of an M5e reader, here talking to the simulated reader.
    ''' </summary>
    Public Class MercuryComm

#Region " Simulated reader "
        ''' <summary>
        ''' Com port and FTDI USB serial number where the simulated reader answers.
        ''' </summary>
        Public Const SimulatedComPort As String = "SIM"
        Public Const SimulatedSerialNumber As String = "SIMREADER"

        Private Const TAG_PROTOCOL_GEN2 As Integer = 5
        Private Const FAULT_NO_TAGS_FOUND As UInt16 = &H400
        Private Const FAULT_PROTOCOL_WRITE_FAILED As UInt16 = &H406
        Private Const FAULT_PROTOCOL_KILL_FAILED As UInt16 = &H40E
        Private Const FAULT_NOT_CONNECTED As UInt16 = &HFFFF

        ' Each tag in the field is its memory banks as words, indexed by MemoryBank.
        Private Shared ReadOnly mField As New List(Of UInt16()())
        Private Shared mReaderBaudRate As Integer = 9600

        ''' <summary>
        ''' Stand-in only: puts a tag into the simulated reader's field, with EPC memory for up to 128 bits
        ''' and zero kill and access passwords.
        ''' </summary>
        Public Shared Sub AddTagToField(EpcHex As String, TidHex As String)
            Dim Epc As UInt16() = FromHex(EpcHex)
            Dim EpcBank(1 + Math.Max(8, Epc.Length)) As UInt16
            EpcBank(1) = CUShort(Epc.Length << 11)
            Epc.CopyTo(EpcBank, 2)
            SyncLock mField
                mField.Add({New UInt16(3) {}, EpcBank, FromHex(TidHex)})
            End SyncLock
        End Sub

        ''' <summary>
        ''' Stand-in only: takes every tag out of the simulated reader's field.
        ''' </summary>
        Public Shared Sub ClearField()
            SyncLock mField
                mField.Clear()
            End SyncLock
        End Sub

        Private Shared Function FromHex(Hex As String) As UInt16()
            Return Enumerable.Range(0, Hex.Length \ 4).Select(Function(i) Convert.ToUInt16(Hex.Substring(i * 4, 4), 16)).ToArray()
        End Function

        ' The PC word and as many EPC words as the PC word gives.
        Private Shared Function FullEPC(Tag As UInt16()()) As UInt16()
            Dim Epc As UInt16() = Tag(MemoryBank.EPC)
            Return Epc.Skip(1).Take(1 + Math.Min(Epc(1) >> 11, Epc.Length - 2)).ToArray()
        End Function

        Private Shared Function Password(Tag As UInt16()(), WordAddress As Integer) As UInt32
            Return (CUInt(Tag(MemoryBank.RESERVED)(WordAddress)) << 16) Or Tag(MemoryBank.RESERVED)(WordAddress + 1)
        End Function
#End Region

#Region " Fields "
        Private mIsConnected As Boolean
        Private mLastStatusCode As UInt16
        Private mReaderInfo As ReaderInformation
        Private ReadOnly mTagBuffer As New List(Of RFIDTag)
#End Region

#Region " Properties "
        Public ReadOnly Property IsConnected As Boolean
            Get
                Return Me.mIsConnected
            End Get
        End Property

        ''' <summary>
        ''' Status code of the last command; 0 when it succeeded.
        ''' </summary>
        Public ReadOnly Property LastStatusCode As UInt16
            Get
                Return Me.mLastStatusCode
            End Get
        End Property

        Public ReadOnly Property ReaderInfo As ReaderInformation
            Get
                Return Me.mReaderInfo
            End Get
        End Property
#End Region

#Region " Connection "
        ''' <summary>
        ''' Opens the com port at the rate the reader answers on.
        ''' </summary>
        Public Sub Connect(ComPort As String)
            Me.Connect(ComPort, mReaderBaudRate)
        End Sub

        Public Sub Connect(ComPort As String, BaudRate As Integer)
            Me.Open(String.Equals(ComPort, SimulatedComPort, StringComparison.OrdinalIgnoreCase), BaudRate)
        End Sub

        Public Sub Connect(Stream As ByteStreamIO)
            Me.Open(Stream.DeviceName = SimulatedSerialNumber, Stream.BaudRate)
        End Sub

        ' The reader answers only at its own rate.
        Private Sub Open(IsSimulatedReader As Boolean, BaudRate As Integer)
            Me.mIsConnected = IsSimulatedReader AndAlso BaudRate = mReaderBaudRate
            Me.mReaderInfo = If(Me.IsConnected, New ReaderInformation(), Nothing)
        End Sub

        Public Sub Disconnect()
            Me.mIsConnected = False
        End Sub

        ''' <summary>
        ''' Switches the reader, and this connection, to another rate.
        ''' </summary>
        Public Function SetBaudRate(BaudRate As Integer) As Boolean
            If Me.Configure() Then mReaderBaudRate = BaudRate
            Return Me.IsConnected
        End Function

        Private Function Done(StatusCode As UInt16) As Boolean
            Me.mLastStatusCode = StatusCode
            Return StatusCode = 0
        End Function

        ' Every command needs the connection.
        Private Function Configure() As Boolean
            Return Me.Done(If(Me.IsConnected, 0US, FAULT_NOT_CONNECTED))
        End Function
#End Region

#Region " Configuration "
        Public Function GetBootLoaderVersion() As Boolean
            If Me.Configure() Then Me.ReaderInfo.BootLoaderVersion = "simulated"
            Return Me.IsConnected
        End Function

        Public Function GetCurrentTemperature(ByRef DegreesC As Byte) As Boolean
            If Me.Configure() Then DegreesC = 30
            Return Me.IsConnected
        End Function

        Public Function GetValidRegion(ByRef Region As RegionCodes) As Boolean
            If Me.Configure() Then Region = RegionCodes.NA
            Return Me.IsConnected
        End Function

        Public Function SetCurrentRegion(Region As RegionCodes) As Boolean
            Return Me.Configure() AndAlso Region = RegionCodes.NA
        End Function

        ''' <summary>
        ''' The simulated reader speaks Gen2 (protocol 5) only.
        ''' </summary>
        Public Function SetCurrentTagProtocol(Protocol As Integer) As Boolean
            Return Me.Configure() AndAlso Protocol = TAG_PROTOCOL_GEN2
        End Function

        Public Function SetReaderConfiguration(Code As ReaderConfigCode, Value As Byte) As Boolean
            Return Me.Configure()
        End Function

        Public Function SetProtocolConfiguration(Protocol As ProtocolValue, Parameter As Byte, [Option] As Byte, Value As Byte) As Boolean
            Return Me.Configure()
        End Function

        ' Power in hundredths of a dBm.
        Public Function SetReadTxPower(Power As UInt16) As Boolean
            Return Me.Configure()
        End Function

        Public Function SetWriteTxPower(Power As UInt16) As Boolean
            Return Me.Configure()
        End Function

        Public Function SetSingleTagAntennaPort(TxPort As Antennas, RxPort As Antennas) As Boolean
            Return Me.Configure()
        End Function
#End Region

#Region " Tag commands "
        Public Function ClearTagBuffer() As Boolean
            Me.mTagBuffer.Clear()
            Return Me.Configure()
        End Function

        ''' <summary>
        ''' Inventories the field for Timeout_ms and adds every tag seen to the tag buffer.
        ''' </summary>
        Public Function ReadTagMultiple(Timeout_ms As UInt16, ByRef TagCount As Byte) As Boolean
            Return Me.Inventory(Timeout_ms, Nothing, 0, 0, TagCount)
        End Function

        ''' <summary>
        ''' As ReadTagMultiple, also reading WordCount words of Bank from WordAddress of each tag.
        ''' </summary>
        Public Function ReadTagMultipleWithData(Antenna As AntennaSelection, Bank As MemoryBank, WordAddress As UInt32,
                                                WordCount As Byte, Timeout_ms As UInt16, ByRef TagCount As Byte) As Boolean
            Return Me.Inventory(Timeout_ms, Bank, CInt(WordAddress), WordCount, TagCount)
        End Function

        Private Function Inventory(Timeout_ms As UInt16, Bank As MemoryBank?, WordAddress As Integer, WordCount As Integer,
                                   ByRef TagCount As Byte) As Boolean
            TagCount = 0
            If Not Me.Configure() Then Return False
            Thread.Sleep(Timeout_ms)
            SyncLock mField
                For Each Tag As UInt16()() In mField
                    Dim Data As UInt16() = Nothing
                    If Bank.HasValue Then
                        If WordAddress + WordCount > Tag(Bank.Value).Length Then Continue For
                        Data = Tag(Bank.Value).Skip(WordAddress).Take(WordCount).ToArray()
                    End If
                    Me.mTagBuffer.Add(New RFIDTag(FullEPC(Tag), Data))
                    TagCount = CByte(Math.Min(255, TagCount + 1))
                Next
            End SyncLock
            Return True
        End Function

        ''' <summary>
        ''' Returns the tags in the buffer, with their read data when Flags has TID.
        ''' </summary>
        Public Function GetTagsInBuffer(Flags As MetaDataFlags, ByRef Tags As List(Of RFIDTag)) As Boolean
            If Not Me.Configure() Then Return False
            Tags = Me.mTagBuffer.Select(Function(t) If(Flags.HasFlag(MetaDataFlags.TID), t, New RFIDTag(t.FullEPC, Nothing))).ToList()
            Return True
        End Function

        ''' <summary>
        ''' Writes Data from WordAddress of Bank of the first tag that Filter selects, when AccessPassword
        ''' matches the tag's reserved words 2 and 3.
        ''' </summary>
        Public Function C1G2WriteMemoryBank(WordAddress As UInt32, Bank As MemoryBank, AccessPassword As UInt32,
                                            Filter As SelectFilter, Data As UInt16(), Timeout_ms As UInt16) As Boolean
            If Not Me.Configure() Then Return False
            SyncLock mField
                Dim Tag As UInt16()() = mField.FirstOrDefault(Function(t) Filter.Selects(t))
                If Tag Is Nothing Then Return Me.Done(FAULT_NO_TAGS_FOUND)
                If Password(Tag, 2) <> AccessPassword OrElse WordAddress + Data.Length > Tag(Bank).Length Then
                    Return Me.Done(FAULT_PROTOCOL_WRITE_FAILED)
                End If
                Data.CopyTo(Tag(Bank), CInt(WordAddress))
            End SyncLock
            Return True
        End Function

        ''' <summary>
        ''' Kills the first tag that Filter selects when KillPassword matches its reserved words 0 and 1;
        ''' a killed tag leaves the field.
        ''' </summary>
        Public Function C1G2KillTag(KillPassword As UInt32, Filter As SelectFilter) As Boolean
            If Not Me.Configure() Then Return False
            SyncLock mField
                Dim Tag As UInt16()() = mField.FirstOrDefault(Function(t) Filter.Selects(t))
                If Tag Is Nothing Then Return Me.Done(FAULT_NO_TAGS_FOUND)
                If Password(Tag, 0) <> KillPassword Then Return Me.Done(FAULT_PROTOCOL_KILL_FAILED)
                mField.Remove(Tag)
            End SyncLock
            Return True
        End Function
#End Region

    End Class

End Namespace

Namespace RFID.ThingMagic.C1G2

    Public Enum Session As Byte
        S0 = 0
        S1 = 1
        S2 = 2
        S3 = 3
    End Enum

    Public Enum Target As Byte
        A = 0
        B = 1
    End Enum

    Public Enum MemoryBank As Byte
        RESERVED = 0
        EPC = 1
        TID = 2
    End Enum

    ''' <summary>
    ''' What a select compares: Tag_ID the TID bank, Extended_Tag_ID the EPC bank (bit 10h is the PC word).
    ''' </summary>
    Public Enum SelectContents As Byte
        Tag_ID = &H2
        Extended_Tag_ID = &H4
    End Enum

    ''' <summary>
    ''' Selects the tags whose memory holds Data over Length bits from bit Address.
    ''' </summary>
    Public Class SelectFilter
        Private ReadOnly mBank As MemoryBank
        Private ReadOnly mInvert As Boolean
        Private ReadOnly mAddress As UInt32
        Private ReadOnly mLength As Integer
        Private ReadOnly mData As Byte()

        ''' <param name="Invert">Select the tags that do not match.</param>
        ''' <param name="ExtendedLength">Length field over 255 bits (frame format only).</param>
        Public Sub New(Contents As SelectContents, Invert As Boolean, ExtendedLength As Boolean,
                       Address As UInt32, Length As Integer, Data As Byte())
            Me.mBank = If(Contents = SelectContents.Tag_ID, MemoryBank.TID, MemoryBank.EPC)
            Me.mInvert = Invert
            Me.mAddress = Address
            Me.mLength = Length
            Me.mData = Data
        End Sub

        ''' <summary>
        ''' Whether the filter selects a tag, given as its memory banks.
        ''' </summary>
        Friend Function Selects(Tag As UInt16()()) As Boolean
            Dim Words As UInt16() = Tag(Me.mBank)
            Dim Match As Boolean = Me.mData IsNot Nothing AndAlso Me.mData.Length * 8 >= Me.mLength AndAlso
                                   Words.Length * 16 >= Me.mAddress + Me.mLength
            For i As Integer = 0 To Me.mLength - 1
                If Not Match Then Exit For
                Dim n As Long = Me.mAddress + i
                Match = ((Words(CInt(n \ 16)) >> CInt(15 - n Mod 16)) And 1) = ((Me.mData(i \ 8) >> (7 - i Mod 8)) And 1)
            Next
            Return Match Xor Me.mInvert
        End Function
    End Class

End Namespace
