Imports RenleTro.CabineTRACK.AWC

''' <summary>
''' The main window's run lookup and the staging of printed tags for the Core server.
''' </summary>
Public Class CoreTests

    Private Shared Function GridCount(frm As frmMainMultiple) As Integer
        Dim Rows As IList = TryCast(frm.gcRunNumbers.DataSource, IList)
        Return If(Rows Is Nothing, 0, Rows.Count)
    End Function

    ''' <summary>
    ''' Types a run number into the form, which shows Z1000000000 when it opens.
    ''' </summary>
    Private Shared Sub TypeRun(frm As frmMainMultiple, Run As String)
        frm.txtPrintRunNumber.Text = ""
        frm.txtPrintRunNumber.Text = Run
    End Sub

    <Fact>
    Public Sub KnownRunLoadsItsRecordsAndEnablesPrinting()
        Dim frm As frmMainMultiple = OpenMainForm()
        Try
            TypeRun(frm, "Z1000000000")
            Assert.Equal(3, GridCount(frm))
            Assert.True(frm.btnPrintAll.Enabled)
            Assert.True(frm.btnPrintNext.Enabled)
        Finally
            frm.Close()
        End Try
    End Sub

    <Theory>
    <InlineData("Q1000000000")>
    <InlineData("Z100000000")>
    Public Sub UnknownOrMalformedRunLeavesGridEmptyAndPrintingOff(Run As String)
        Dim frm As frmMainMultiple = OpenMainForm()
        Try
            TypeRun(frm, "Z1000000000")
            TypeRun(frm, Run)
            Assert.Equal(0, GridCount(frm))
            Assert.False(frm.btnPrintAll.Enabled)
            Assert.False(frm.btnPrintNext.Enabled)
        Finally
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub PrintedLabelsReachCoreAsObservations()
        Dim frm As frmMainMultiple = OpenMainForm()
        Try
            TypeRun(frm, "Z1000000000")
            Dim Before As Integer = Core.Observations.Count
            ' Print Next prints the first record listed: sequence 2, quantity 2.
            frm.btnPrintNext.PerformClick()
            Assert.True(WaitFor(Function() Core.Observations.Count = Before + 2))
            Dim Encoded As String()
            SyncLock Printer.Labels
                Encoded = Printer.Labels.Skip(Printer.Labels.Count - 2).ToArray()
            End SyncLock
            Dim Lines As String() = Core.Observations.Skip(Before).ToArray()
            For i As Integer = 0 To 1
                Dim Fields As String() = Lines(i).Split(" "c)
                Assert.Equal(Encoded(i), Fields(0).Replace(TAG_SPACER_STRING, ""))
                Assert.Equal({"run=Z1000000000", "warehouse=WH1", "station=STATION-1"}, Fields.Skip(1).Take(3))
            Next
        Finally
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ObservationsAreStagedWhileCoreIsDownAndSentWhenBack()
        Dim frm As frmMainMultiple = OpenMainForm()
        Try
            TypeRun(frm, "Z1000000000")
            Dim Before As Integer = Core.Observations.Count
            Core.Stop()
            Try
                Assert.True(WaitFor(Function() frm.lblCoreStatus.Text = "Not Connected"))
                frm.btnPrintNext.PerformClick()
                Assert.True(WaitFor(Function() frm.lblCoreStatus.Text = "Not Connected - Staged Obs: 2"))
                ' A lookup the server can't answer loads nothing.
                TypeRun(frm, "C3000000002")
                Assert.Equal(0, GridCount(frm))
            Finally
                Core.Start()
            End Try
            Assert.True(WaitFor(Function() frm.lblCoreStatus.Text = "Connected"))
            Assert.Equal(Before + 2, Core.Observations.Count)
        Finally
            frm.Close()
        End Try
    End Sub

End Class
