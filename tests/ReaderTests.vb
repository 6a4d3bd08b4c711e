Imports System.Collections.Concurrent
Imports System.Threading
Imports RenleTro.CabineTRACK.AWC
Imports RenleTro.RFID.ThingMagic

''' <summary>
''' The RFID reader control (M5eControl) on the simulated reader: read, write, kill, time-out.
''' </summary>
Public Class ReaderTests
    Implements IDisposable

    Private Const BlankEpc As String = "E2003411B802011234567890"
    Private Const SerialisedTid As String = "E2801105200012345678ABCD"

    ''' <summary>
    ''' xUnit creates a new instance for each test, so every test gets its own reader, started in
    ''' New and shut down in Dispose.
    ''' </summary>
    Private ReadOnly mReader As New M5eControl()
    Private ReadOnly mConnected As New ManualResetEvent(False)
    ''' <summary>
    ''' Each reader event is queued into a BlockingCollection so the test can wait for it with a
    ''' time limit through Take.
    ''' </summary>
    Private ReadOnly mTagsRead As New BlockingCollection(Of List(Of RFIDTag))
    Private ReadOnly mWrites As New BlockingCollection(Of Tuple(Of Boolean, M5eControl.WriteTagRequest))
    Private ReadOnly mKills As New BlockingCollection(Of Tuple(Of Boolean, String))
    Private ReadOnly mTimeouts As New BlockingCollection(Of Boolean)

    Public Sub New()
        AWC96Factory.Register()
        ' Empties the simulated field so that tags added by one test never show up in the next.
        MercuryComm.ClearField()
        ' Handlers are attached before Start so the first events are not missed, and only a
        ' connect (True) releases the wait below.
        AddHandler mReader.ConnectionStatusChanged, Sub(IsConnected) If IsConnected Then mConnected.Set()
        AddHandler mReader.RFIDTagsRead, Sub(s, Tags) mTagsRead.Add(Tags)
        AddHandler mReader.WriteDataResponse, Sub(s, Status, WTR) mWrites.Add(Tuple.Create(Status, WTR))
        AddHandler mReader.KillTagResponse, Sub(s, Tag, Status, Msg) mKills.Add(Tuple.Create(Status, Msg))
        AddHandler mReader.RFIDProcessTimeout, Sub(s) mTimeouts.Add(True)
        mReader.ComPort = MercuryComm.SimulatedComPort
        mReader.Start()
        Assert.True(mConnected.WaitOne(5000), "the reader did not connect")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mReader.ShutdownWithWait(3000)
    End Sub

    ''' <summary>
    ''' Waits up to 5 s for one queued event; if none arrives, the assert fails the test with the
    ''' message given.
    ''' </summary>
    Private Shared Function Take(Of T)(Results As BlockingCollection(Of T)) As T
        Dim Result As T = Nothing
        Assert.True(Results.TryTake(Result, 5000), "no answer from the reader")
        Return Result
    End Function

    Private Function ReadField() As List(Of String)
        mReader.ReadTag()
        ' Each ReadTag produces one RFIDTagsRead batch, which is mapped to the full EPC strings.
        Return Take(mTagsRead).Select(Function(t) t.FullEPCHexString).ToList()
    End Function

    Private Function Write() As Tuple(Of Boolean, M5eControl.WriteTagRequest)
        ' Every call writes the same AWC96 data with a 5 s limit.
        mReader.StartWriteTag(5000, New AWC96(1, 48093500, 19, 22, ProcessCodes.Gen2Tag96Bit, "1234567", 5))
        Return Take(mWrites)
    End Function

    <Fact>
    Public Sub ReadTag_ReturnsTheTagsInTheField()
        MercuryComm.AddTagToField(BlankEpc, SerialisedTid)
        MercuryComm.AddTagToField("E2003411B802011234567891", "E2801105200012345678ABCE")

        ' Each tag reads as "3000", TAG_SPACER_STRING and its EPC, in the order the tags were
        ' added.
        Assert.Equal({"3000" & TAG_SPACER_STRING & BlankEpc, "3000" & TAG_SPACER_STRING & "E2003411B802011234567891"}, ReadField())
    End Sub

    <Fact>
    Public Sub DetectReader_FindsOnlyTheReadersPort()
        Assert.True(M5eControl.DetectReader(MercuryComm.SimulatedComPort))
        Assert.False(M5eControl.DetectReader("COM9"))
    End Sub

    <Fact>
    Public Sub StartWriteTag_WritesAndVerifiesTheTag()
        MercuryComm.AddTagToField(BlankEpc, SerialisedTid)

        Dim Result = Write()

        Assert.True(Result.Item1, Result.Item2.ErrorMsg)
        Assert.True(Result.Item2.Verified)
        ' After a verified write, the only tag read back equals the written data's full hex
        ' string.
        Assert.Equal({Result.Item2.TagData.GetHexStringFull()}, ReadField())
    End Sub

    <Fact>
    Public Sub StartWriteTag_SameTidAgain_Refused()
        MercuryComm.AddTagToField(BlankEpc, SerialisedTid)
        Assert.True(Write().Item1)

        ' A second write to the same tag is refused with the message checked below.
        Dim Result = Write()

        Assert.False(Result.Item1)
        Assert.Equal("SaveTIDIdentifier is same as TagListTagDataHex", Result.Item2.ErrorMsg)
    End Sub

    <Fact>
    Public Sub StartWriteTag_TwoTagsInField_Refused()
        MercuryComm.AddTagToField(BlankEpc, SerialisedTid)
        MercuryComm.AddTagToField("E2003411B802011234567891", "E2801105200012345678ABCE")

        ' With two tags in the field, the write is refused and nothing is written.
        Dim Result = Write()

        Assert.False(Result.Item1)
        Assert.Equal("ReadTagMultiple: Multiple tags detected", Result.Item2.ErrorMsg)
    End Sub

    <Fact>
    Public Sub StartWriteTag_TidNotSerialised_Refused()
        ' Uses a TID that differs from SerialisedTid; the reader rejects it as not serialised.
        MercuryComm.AddTagToField(BlankEpc, "E2001105200012345678ABCD")

        Dim Result = Write()

        Assert.False(Result.Item1)
        Assert.Equal("TDS.VerifySerializedTID", Result.Item2.ErrorMsg)
        ' The refused write leaves the tag's EPC unchanged.
        Assert.Equal({"3000" & TAG_SPACER_STRING & BlankEpc}, ReadField())
    End Sub

    <Fact>
    Public Sub StartReWriteTag_WritesTheNewItemOverTheOld()
        Dim Tag As New AWC96(1, 48093500, 19, 22, ProcessCodes.Gen2Tag96Bit, "11112222", 5)
        ' The part after TAG_SPACER_STRING, the EPC, is placed in the field as the old item before
        ' ItemNumber changes.
        MercuryComm.AddTagToField(Split(Tag.GetHexStringFull(), TAG_SPACER_STRING)(1), SerialisedTid)
        Tag.ItemNumber = "55556666"

        mReader.StartReWriteTag(3000, Tag.GetFullData())

        Dim Result = Take(mWrites)
        Assert.True(Result.Item1, Result.Item2.ErrorMsg)
        Assert.Equal("55556666", AWC96.TryConvertTagHexToAWC96(ReadField().Single()).ItemNumber)
    End Sub

    <Fact>
    Public Sub StartKillTag_RemovesTheTag()
        MercuryComm.AddTagToField(BlankEpc, SerialisedTid)

        mReader.StartKillTag(5000, "3000" & TAG_SPACER_STRING & BlankEpc)

        ' A successful kill reports True with a Nothing message and removes the tag from the
        ' field.
        Assert.Equal(Tuple.Create(True, CStr(Nothing)), Take(mKills))
        Assert.Empty(ReadField())
    End Sub

    <Fact>
    Public Sub StartKillTag_OtherTag_Refused()
        MercuryComm.AddTagToField(BlankEpc, SerialisedTid)

        ' The EPC asked for is not the one in the field, so the kill is refused and the tag
        ' remains.
        mReader.StartKillTag(5000, "3000" & TAG_SPACER_STRING & "E2003411B802011234567891")

        Assert.Equal(Tuple.Create(False, "Kill Tag has returned incorrect TagId"), Take(mKills))
        Assert.Single(ReadField())
    End Sub

    <Fact>
    Public Sub StartReadTag_WithoutStop_TimesOut()
        ' Starting a 1000 ms read and never stopping it raises RFIDProcessTimeout, well within
        ' Take's 5 s wait.
        mReader.StartReadTag(1000)

        Assert.True(Take(mTimeouts))
    End Sub

End Class
