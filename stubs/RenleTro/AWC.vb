' Stand-in for the maker's RenleTro library: the door tags (AWC96, AWC128) and their factories.
' AWC96 layout of this stand-in, 96 bits, bit 0 = most significant bit of the EPC:
'   0-7   header 30h             8-15  scheme 08h (marks an AWC tag)
'   16-18 filter value (0-7)     19-23 plant code (1-31)     24-28 station id (1-31)
'   29    U.M.I. flag (0)        30-55 manufacturer code (26 bits)
'   56-58 process code           59-85 item number (27 bits, up to 8 digits)     86-95 serial (10 bits)
' With filter 1, plant 19, station 22 and manufacturer code 48093500 the EPC begins 300833B2DDD93C;
' the U.M.I. flag makes it 300833B6DDD93C. AWC128 is the 128-bit tag with the same 3008h start.
Imports RenleTro.RFID.EPCglobal.TDS

Namespace CabineTRACK.AWC

    ''' <summary>
    ''' Constants of the AWC tags.
    ''' </summary>
    Public Module AWCConstants
        ''' <summary>
        ''' Put between the PC word and the EPC in GetHexStringFull.
        ''' </summary>
        Public Const TAG_SPACER_STRING As String = "-"
        ''' <summary>
        ''' The first 16 bits of every AWC tag: header 30h and scheme 08h.
        ''' </summary>
        Friend Const AWC_START As UInt16 = &H3008US
    End Module

    ''' <summary>
    ''' The 3-bit EPC filter values.
    ''' </summary>
    Public Enum FilterValues As Byte
        AllOthers = 0
        PointOfSale = 1
        FullCase = 2
        Reserved3 = 3
        InnerPack = 4
        Reserved5 = 5
        UnitLoad = 6
        Component = 7
    End Enum

    ''' <summary>
    ''' The process code a tag carries (3 bits): the finishing step of the door, or Gen2Tag96Bit for
    ''' a tag re-encoded at a kiosk.
    ''' </summary>
    Public Enum ProcessCodes As Byte
        WhiteWood = 0
        Stained = 1
        Finished = 2
        Glazed = 3
        Gen2Tag96Bit = 4
        InsertPanel = 7
    End Enum

    ''' <summary>
    ''' Marks an encoding as a door tag.
    ''' </summary>
    Public Interface IAWCTag
    End Interface

    ''' <summary>
    ''' The 96-bit door tag (layout at the top of this file).
    ''' </summary>
    Public Class AWC96
        Inherits EPCEncoding
        Implements IAWCTag

        ''' <summary>
        ''' The PC word of a 96-bit EPC (6 words).
        ''' </summary>
        Friend Const PC_96 As UInt16 = &H3000US

#Region " Constructors "
        ''' <summary>
        ''' Creates the tag from its fields.
        ''' </summary>
        ''' <param name="ItemNumber">Up to 8 digits.</param>
        ''' <param name="Serial">0 to 1023.</param>
        Public Sub New(FilterValue As Byte, MfrCode As Integer, PlantCode As Byte, StationId As Byte, ProcCode As ProcessCodes, ItemNumber As String, Serial As Integer)
            MyBase.New(PC_96, New UInt16(5) {})
            If FilterValue > 7 OrElse PlantCode > 31 OrElse StationId > 31 OrElse MfrCode < 0 OrElse MfrCode >= (1 << 26) OrElse Serial < 0 OrElse Serial > 1023 Then
                Throw New ArgumentOutOfRangeException(Nothing, "AWC96 field out of range")
            End If
            Me.SetBits(0, 16, AWC_START)
            Me.SetBits(16, 3, FilterValue)
            Me.SetBits(19, 5, PlantCode)
            Me.SetBits(24, 5, StationId)
            Me.SetBits(30, 26, CULng(MfrCode))
            Me.ProcCodes = ProcCode
            Me.ItemNumber = ItemNumber
            Me.SetBits(86, 10, CULng(Serial))
        End Sub

        Friend Sub New(PC As UInt16, EPC As UInt16())
            MyBase.New(PC, EPC)
        End Sub
#End Region

#Region " Properties "
        ''' <summary>
        ''' The item number, as digits without leading zeros.
        ''' </summary>
        ''' <exception cref="ArgumentException">Set to something other than 1 to 8 digits.</exception>
        Public Property ItemNumber As String
            Get
                Return Me.GetBits(59, 27).ToString()
            End Get
            Set(value As String)
                If value Is Nothing OrElse value.Length < 1 OrElse value.Length > 8 OrElse Not value.All(AddressOf Char.IsDigit) Then
                    Throw New ArgumentException("The item number must be 1 to 8 digits: " & value)
                End If
                Me.SetBits(59, 27, CULng(value))
            End Set
        End Property

        ''' <summary>
        ''' The process code the tag carries.
        ''' </summary>
        Public ReadOnly Property ProcCode As ProcessCodes
            Get
                Return CType(Me.GetBits(56, 3), ProcessCodes)
            End Get
        End Property

        ''' <summary>
        ''' Sets the process code the tag carries.
        ''' </summary>
        Public WriteOnly Property ProcCodes As ProcessCodes
            Set(value As ProcessCodes)
                Me.SetBits(56, 3, CULng(value))
            End Set
        End Property

        ''' <summary>
        ''' True when the process code field holds one of the ProcessCodes (5 and 6 are unassigned).
        ''' </summary>
        Public ReadOnly Property ProcessCodesMatch As Boolean
            Get
                Return [Enum].IsDefined(GetType(ProcessCodes), CByte(Me.GetBits(56, 3)))
            End Get
        End Property
#End Region

#Region " Methods "
        ''' <summary>
        ''' Reads an AWC96 from hex: PC word and EPC with or without TAG_SPACER_STRING between them,
        ''' or the 24-hex EPC alone. Nothing when the hex is no AWC96.
        ''' </summary>
        Public Shared Function TryConvertTagHexToAWC96(Hex As String) As AWC96
            Dim Words As UInt16() = HexToWords(Hex)
            If Words Is Nothing Then Return Nothing
            If Words.Length = 6 Then Words = New UInt16() {PC_96}.Concat(Words).ToArray()
            If Words.Length <> 7 OrElse Words(1) <> AWC_START Then Return Nothing
            Return New AWC96(Words(0), Words.Skip(1).ToArray())
        End Function
#End Region

    End Class

    ''' <summary>
    ''' The 128-bit door tag.
    ''' </summary>
    Public Class AWC128
        Inherits EPCEncoding
        Implements IAWCTag

        Friend Sub New(PC As UInt16, EPC As UInt16())
            MyBase.New(PC, EPC)
        End Sub
    End Class

    ''' <summary>
    ''' Lets EPCMemory.ParseHex return an AWC96 for a 6-word EPC that starts 3008h.
    ''' </summary>
    Public Class AWC96Factory
        Inherits EPCEncodingFactory

        ''' <summary>
        ''' Registers the factory with EPCEncodingFactory (again is harmless).
        ''' </summary>
        Public Shared Sub Register()
            AddFactory(New AWC96Factory())
        End Sub

        Protected Overrides Function TryCreate(PC As UInt16, EPC As UInt16()) As EPCEncoding
            Return If(EPC.Length = 6 AndAlso EPC(0) = AWC_START, New AWC96(PC, EPC), Nothing)
        End Function
    End Class

    ''' <summary>
    ''' Lets EPCMemory.ParseHex return an AWC128 for an 8-word EPC that starts 3008h.
    ''' </summary>
    Public Class AWC128Factory
        Inherits EPCEncodingFactory

        ''' <summary>
        ''' Registers the factory with EPCEncodingFactory (again is harmless).
        ''' </summary>
        Public Shared Sub Register()
            AddFactory(New AWC128Factory())
        End Sub

        Protected Overrides Function TryCreate(PC As UInt16, EPC As UInt16()) As EPCEncoding
            Return If(EPC.Length = 8 AndAlso EPC(0) = AWC_START, New AWC128(PC, EPC), Nothing)
        End Function
    End Class

End Namespace
