' Stand-in for the maker's RenleTro library: a tag's EPC memory (PC word and EPC words) and the
' encodings read from it, after the EPC Tag Data Standard.
Imports RenleTro.CabineTRACK.AWC

Namespace RFID.EPCglobal.TDS

    ''' <summary>
    ''' The EPC bank of a Gen2 tag from word 1 on: the PC word, then the EPC words.
    ''' </summary>
    Public Class EPCMemory

#Region " Fields "
        ''' <summary>
        ''' The protocol control word; its top five bits give the EPC length in words.
        ''' </summary>
        Protected mPC As UInt16
        ''' <summary>
        ''' The EPC words, most significant first.
        ''' </summary>
        Protected mEPC As UInt16()
#End Region

#Region " Constructors "
        ''' <summary>
        ''' Creates the memory from a PC word and EPC words (the array is copied).
        ''' </summary>
        Public Sub New(PC As UInt16, EPC As UInt16())
            Me.mPC = PC
            Me.mEPC = CType(EPC.Clone(), UInt16())
        End Sub
#End Region

#Region " Methods "
        ''' <summary>
        ''' Parses "PC word hex, TAG_SPACER_STRING, EPC hex" (the spacer and white space are
        ''' optional), e.g. 28 hex digits for a 96-bit EPC. Returns the encoding of the first
        ''' registered factory that knows the EPC, else a plain EPCEncoding.
        ''' </summary>
        ''' <exception cref="ArgumentException">The text is not whole words of hex.</exception>
        Public Shared Function ParseHex(Hex As String) As EPCEncoding
            Dim Words As UInt16() = HexToWords(Hex)
            If Words Is Nothing OrElse Words.Length < 2 Then Throw New ArgumentException("Not an EPC memory hex string: " & Hex, "Hex")
            Return EPCEncodingFactory.CreateFrom(Words(0), Words.Skip(1).ToArray())
        End Function

        ''' <summary>
        ''' The PC word followed by the EPC words, as written to the EPC bank from word 1.
        ''' </summary>
        Public Function GetFullData() As UInt16()
            Return New UInt16() {Me.mPC}.Concat(Me.mEPC).ToArray()
        End Function

        ''' <summary>
        ''' The PC word as 4 hex digits, TAG_SPACER_STRING, then the EPC as hex.
        ''' </summary>
        Public Function GetHexStringFull() As String
            Return Me.mPC.ToString("X4") & TAG_SPACER_STRING & String.Concat(Me.mEPC.Select(Function(w) w.ToString("X4")))
        End Function

        Public Overrides Function ToString() As String
            Return Me.GetHexStringFull()
        End Function

        ''' <summary>
        ''' Words from hex text without spacer or white space; Nothing when it is not whole words of hex.
        ''' </summary>
        Friend Shared Function HexToWords(Hex As String) As UInt16()
            If Hex Is Nothing Then Return Nothing
            Dim s As String = String.Concat(Hex.Replace(TAG_SPACER_STRING, "").Where(Function(c) Not Char.IsWhiteSpace(c)))
            If s.Length = 0 OrElse s.Length Mod 4 <> 0 OrElse Not s.All(AddressOf Uri.IsHexDigit) Then Return Nothing
            Return Enumerable.Range(0, s.Length \ 4).Select(Function(i) Convert.ToUInt16(s.Substring(i * 4, 4), 16)).ToArray()
        End Function

        ''' <summary>
        ''' Reads Count bits (at most 64) of the EPC from bit Start, bit 0 being the EPC's most
        ''' significant bit.
        ''' </summary>
        Protected Function GetBits(Start As Integer, Count As Integer) As ULong
            Dim Value As ULong = 0
            For i As Integer = Start To Start + Count - 1
                Value = (Value << 1) Or CULng((Me.mEPC(i \ 16) >> (15 - i Mod 16)) And 1US)
            Next
            Return Value
        End Function

        ''' <summary>
        ''' Writes the low Count bits of Value into the EPC from bit Start (see GetBits).
        ''' </summary>
        Protected Sub SetBits(Start As Integer, Count As Integer, Value As ULong)
            For i As Integer = Start + Count - 1 To Start Step -1
                Dim Mask As UInt16 = CUShort(1 << (15 - i Mod 16))
                Me.mEPC(i \ 16) = If((Value And 1UL) = 1UL, Me.mEPC(i \ 16) Or Mask, Me.mEPC(i \ 16) And Not Mask)
                Value >>= 1
            Next
        End Sub
#End Region

    End Class

    ''' <summary>
    ''' An EPC memory read as an encoding. A plain EPCEncoding is an EPC no registered factory knows;
    ''' the known kinds derive from it.
    ''' </summary>
    Public Class EPCEncoding
        Inherits EPCMemory

        ''' <summary>
        ''' Creates the encoding from a PC word and EPC words (the array is copied).
        ''' </summary>
        Public Sub New(PC As UInt16, EPC As UInt16())
            MyBase.New(PC, EPC)
        End Sub

    End Class

    ''' <summary>
    ''' Makes the encoding object for an EPC. Each kind of encoding registers one factory; the first
    ''' that knows an EPC makes it.
    ''' </summary>
    Public MustInherit Class EPCEncodingFactory

        Private Shared ReadOnly mFactories As New List(Of EPCEncodingFactory)

        ''' <summary>
        ''' Returns the encoding for the EPC, or Nothing when it is not of this factory's kind.
        ''' </summary>
        Protected MustOverride Function TryCreate(PC As UInt16, EPC As UInt16()) As EPCEncoding

        ''' <summary>
        ''' Adds a factory; a second factory of the same type is ignored.
        ''' </summary>
        Protected Shared Sub AddFactory(Factory As EPCEncodingFactory)
            SyncLock mFactories
                If Not mFactories.Any(Function(f) f.GetType() Is Factory.GetType()) Then mFactories.Add(Factory)
            End SyncLock
        End Sub

        ''' <summary>
        ''' Returns a copy of the encoding, of the kind a registered factory gives its EPC (Nothing for Nothing).
        ''' </summary>
        Public Shared Function Create(Encoding As EPCEncoding) As EPCEncoding
            If Encoding Is Nothing Then Return Nothing
            Dim Words As UInt16() = Encoding.GetFullData()
            Return CreateFrom(Words(0), Words.Skip(1).ToArray())
        End Function

        Friend Shared Function CreateFrom(PC As UInt16, EPC As UInt16()) As EPCEncoding
            Dim Factories As EPCEncodingFactory()
            SyncLock mFactories
                Factories = mFactories.ToArray()
            End SyncLock
            For Each f As EPCEncodingFactory In Factories
                Dim Result As EPCEncoding = f.TryCreate(PC, EPC)
                If Result IsNot Nothing Then Return Result
            Next
            Return New EPCEncoding(PC, EPC)
        End Function

    End Class

End Namespace
