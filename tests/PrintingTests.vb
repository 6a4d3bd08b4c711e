Imports System.Reflection
Imports RenleTro.CabineTRACK.AWC
Imports RenleTro.CabineTRACK.CWS.Comm

' Printing RFID door labels through the main window, PrinterControl, DoorLabel and
' RFIDPrintLogRecord, on the printer stand-in started by TestSupport. Run Z1000000000 lists its
' records as sequence 2, 1, 3: items 10234567, 10234568, 10234569, quantities 2, 1, 3.
Public Class PrintingTests

    Private Const RUN As String = "Z1000000000"

#Region " Helpers "
    Private Shared Function OpenRun() As frmMainMultiple
        Dim f As frmMainMultiple = OpenMainForm()
        ' The window opens with this run number already validated, maybe before the printer was
        ' connected: enter it again.
        f.txtPrintRunNumber.Text = ""
        f.txtPrintRunNumber.Text = RUN
        Return f
    End Function

    Private Shared Function Rows(f As frmMainMultiple) As List(Of frmMainMultiple.PrintRunRecord)
        Return CType(f.gcRunNumbers.DataSource, List(Of frmMainMultiple.PrintRunRecord))
    End Function

    Private Shared Function LabelCount() As Integer
        SyncLock Printer.Labels
            Return Printer.Labels.Count
        End SyncLock
    End Function

    ''' <summary>
    ''' The hex of the labels encoded after the first Count.
    ''' </summary>
    Private Shared Function LabelsSince(Count As Integer) As List(Of String)
        SyncLock Printer.Labels
            Return Printer.Labels.Skip(Count).ToList()
        End SyncLock
    End Function

    Private Shared Function Items(Labels As List(Of String)) As String()
        Return Labels.Select(Function(h) AWC96.TryConvertTagHexToAWC96(h).ItemNumber).ToArray()
    End Function

    ''' <summary>
    ''' The status panel's button that answers Result.
    ''' </summary>
    Private Shared Function PanelButton(f As frmMainMultiple, Result As DialogResult) As DevExpress.XtraEditors.SimpleButton
        Return {f.btnPrintStatusResume, f.btnPrintStatusCancel, f.btnPrintStatusOK}.First(Function(b) b.Visible AndAlso b.DialogResult = Result)
    End Function

    Private Shared Function Complete(f As frmMainMultiple) As Boolean
        Return f.pnlPrintStatusNotification.Visible AndAlso f.lblPrintStatus.Text.StartsWith("Print complete")
    End Function

    Private Shared Function Grid(f As frmMainMultiple) As DataGridView
        Return f.gcRunNumbers.Controls.OfType(Of DataGridView)().Single()
    End Function

    ''' <summary>
    ''' Double-clicks the grid row at Handle (rows are shown by sequence number).
    ''' </summary>
    Private Shared Sub DoubleClickRow(f As frmMainMultiple, Handle As Integer)
        Dim g As DataGridView = Grid(f)
        g.CurrentCell = g.Rows(Handle).Cells(0)
        g.GetType().GetMethod("OnCellDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(g, {New DataGridViewCellEventArgs(0, Handle)})
    End Sub

    ''' <summary>
    ''' Types Qty on the keypad and presses OK; any other dialog is answered OK.
    ''' </summary>
    Private Shared Function Answer(d As Form, Qty As String) As DialogResult
        If TypeOf d Is frmKeypad Then DirectCast(d, frmKeypad).NumberPad1.Data = Qty
        Return DialogResult.OK
    End Function

    Private Shared Function Record(Qty As Integer) As frmMainMultiple.PrintRunRecord
        Return New frmMainMultiple.PrintRunRecord(New CWSRFIDRecord With {.Quantity = Qty})
    End Function
#End Region

#Region " Jobs "
    <Fact>
    Public Sub PrintAllPrintsEveryLabelOfTheRunEachWithItsOwnTag()
        Dim f As frmMainMultiple = OpenRun()
        Try
            Dim Before As Integer = LabelCount()
            f.btnPrintAll.PerformClick()
            Assert.True(WaitFor(Function() Complete(f)))
            Dim Labels As List(Of String) = LabelsSince(Before)
            Assert.Equal({"10234567", "10234567", "10234568", "10234569", "10234569", "10234569"}, Items(Labels))
            Assert.Equal(6, Labels.Distinct().Count())
            Assert.Equal({2, 1, 3}, Rows(f).Select(Function(r) r.PrintedQty))
            Assert.All(Rows(f), Sub(r) Assert.Equal(frmMainMultiple.PrintRunRecord.PrintStatus.Printed, r.Status))
            Dim g As DataGridView = Grid(f)
            Dim PrintQty As Integer = g.Columns.Cast(Of DataGridViewColumn)().First(Function(c) c.HeaderText = "Print Qty.").Index
            Assert.Equal({"1", "2", "3"}, g.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(PrintQty).Value)))
            Assert.All(g.Rows.Cast(Of DataGridViewRow)(), Sub(r) Assert.Equal(System.Drawing.Color.LimeGreen, r.DefaultCellStyle.BackColor))
            Assert.Equal(3, f.ProgressBarControl1.Position)
            Assert.False(f.btnPrintPause.Enabled)
            PanelButton(f, DialogResult.OK).PerformClick()
            Assert.Equal("", f.txtPrintRunNumber.Text)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub PrintNextPrintsOneRecordAndKeepsTheRun()
        Dim f As frmMainMultiple = OpenRun()
        Try
            Dim Before As Integer = LabelCount()
            f.btnPrintNext.PerformClick()
            Assert.True(WaitFor(Function() f.btnPrintNext.Enabled))
            Assert.Equal({"10234567", "10234567"}, Items(LabelsSince(Before)))
            Assert.Equal({2, 0, 0}, Rows(f).Select(Function(r) r.PrintedQty))
            Assert.Equal(RUN, f.txtPrintRunNumber.Text)
            Assert.False(f.pnlPrintStatus.Enabled)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ScannedManufacturerNumberPrintsThatRecord()
        Dim f As frmMainMultiple = OpenRun()
        Try
            Dim Before As Integer = LabelCount()
            f.txtMfgNumber.Text = "4001230047"
            Assert.True(WaitFor(Function() f.btnPrintNext.Enabled))
            Assert.Equal({"10234569", "10234569", "10234569"}, Items(LabelsSince(Before)))
            Assert.Equal({0, 0, 3}, Rows(f).Select(Function(r) r.PrintedQty))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub DoubleClickedRowPrintsTheQuantityEnteredUpToTheOrder()
        Dim f As frmMainMultiple = OpenRun()
        Try
            ' The grid takes double-clicks once a print has returned the window to idle.
            f.btnPrintNext.PerformClick()
            Assert.True(WaitFor(Function() f.btnPrintNext.Enabled))
            Dim Before As Integer = LabelCount()
            Dim Seen As List(Of String) = WithDialogs(Sub() DoubleClickRow(f, 2), Function(d) Answer(d, "5"))
            Assert.Contains(Seen, Function(s) s.Contains("Qty Too High"))
            Assert.Equal(0, LabelCount() - Before)
            WithDialogs(Sub() DoubleClickRow(f, 2), Function(d) Answer(d, "2"))
            Assert.True(WaitFor(Function() Rows(f)(2).PrintedQty = 2 AndAlso f.btnPrintNext.Enabled))
            Assert.Equal({"10234569", "10234569"}, Items(LabelsSince(Before)))
            ' A double-click on the grid with no row selected, as on an empty grid, does nothing.
            f.txtPrintRunNumber.Text = "Z1999999999"
            f.gvwRunItems.GetType().GetMethod("OnDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f.gvwRunItems, Nothing)
            Assert.Equal(2, LabelCount() - Before)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub PauseHoldsAfterTheLabelInFlightAndResumeGoesOn()
        Dim f As frmMainMultiple = OpenRun()
        Try
            Dim Before As Integer = LabelCount()
            f.btnPrintAll.PerformClick()
            f.btnPrintPause.PerformClick()
            Assert.Equal("Resume", f.btnPrintPause.Text)
            Assert.True(WaitFor(Function() Rows(f)(0).PrintedQty = 1))
            WaitFor(Function() False, 1000)
            Assert.Equal(1, LabelCount() - Before)
            Assert.Equal("Printing label 2 of 2...", f.lblPrintingLabels.Text)
            f.btnPrintPause.PerformClick()
            Assert.True(WaitFor(Function() Complete(f)))
            Assert.Equal(6, LabelCount() - Before)
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Pause and Resume, or a scanned manufacturer number, while the first label is in flight
    ''' start no second label: the run prints as it would without them.
    ''' </summary>
    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub ResumeOrScanWhileALabelIsInFlightSendsNoSecondLabel(Scan As Boolean)
        Dim f As frmMainMultiple = OpenRun()
        Try
            Dim Before As Integer = LabelCount()
            f.btnPrintAll.PerformClick()
            If Scan Then
                f.txtMfgNumber.Text = "4001230047"
            Else
                f.btnPrintPause.PerformClick()
                f.btnPrintPause.PerformClick()
            End If
            Assert.True(WaitFor(Function() Complete(f)))
            WaitFor(Function() False, 1000)
            Assert.Equal(6, LabelCount() - Before)
            Assert.Equal({2, 1, 3}, Rows(f).Select(Function(r) r.PrintedQty))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub CancelStopsAfterTheLabelInFlightAndClearsTheRun()
        Dim f As frmMainMultiple = OpenRun()
        Try
            Dim Before As Integer = LabelCount()
            f.btnPrintAll.PerformClick()
            f.btnPrintCancel.PerformClick()
            Assert.Equal("", f.txtPrintRunNumber.Text)
            Assert.False(f.pnlPrintStatus.Enabled)
            WaitFor(Function() False, 1000)
            Assert.Equal(1, LabelCount() - Before)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub RepeatedTagShowsEncodingFailedAndRetryPrintsTheNextTag()
        Dim f As frmMainMultiple = OpenRun()
        Try
            f.txtMfgNumber.Text = "4001230046"
            Assert.True(WaitFor(Function() f.btnPrintNext.Enabled))
            ' Serials count up by one per item, so the next tag of this item is the last + 1:
            ' put it on the roll already.
            Dim Repeated As String
            SyncLock Printer.Labels
                Dim Last As String = Printer.Labels.Last()
                Repeated = Last.Substring(0, 24) & (Convert.ToUInt16(Last.Substring(24), 16) + 1).ToString("X4")
                Printer.Labels.Add(Repeated)
            End SyncLock
            f.txtMfgNumber.Text = ""
            f.txtMfgNumber.Text = "4001230046"
            Assert.True(WaitFor(Function() f.pnlPrintStatusNotification.Visible))
            Assert.StartsWith("Encoding failed", f.lblPrintStatus.Text)
            Assert.Equal(0, Rows(f)(1).PrintedQty)
            Dim Before As Integer = LabelCount()
            PanelButton(f, DialogResult.Retry).PerformClick()
            Assert.True(WaitFor(Function() Rows(f)(1).PrintedQty = 1))
            Assert.NotEqual(Repeated, LabelsSince(Before).Single())
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub StoppedPrinterShowsPrinterFailedAndRetryGoesOnOnceItIsBack()
        Dim f As frmMainMultiple = OpenRun()
        Try
            Printer.Stop()
            Try
                f.btnPrintNext.PerformClick()
                Assert.True(WaitFor(Function() f.pnlPrintStatusNotification.Visible))
                Assert.StartsWith("Printer has failed", f.lblPrintStatus.Text)
            Finally
                Printer.Start()
            End Try
            PanelButton(f, DialogResult.Retry).PerformClick()
            Assert.True(WaitFor(Function() Rows(f)(0).PrintedQty = 2, 30000))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub UmiOptionSetsTheUmiBitOfEveryTag()
        Dim f As frmMainMultiple = OpenRun()
        Try
            App.Configuration.LabelTagUMIBitSet = True
            Dim Before As Integer = LabelCount()
            f.btnPrintNext.PerformClick()
            Assert.True(WaitFor(Function() f.btnPrintNext.Enabled))
            Assert.Equal(2, LabelsSince(Before).Count)
            Assert.All(LabelsSince(Before), Sub(h) Assert.StartsWith("3000300833B6DDD93C", h))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ZT411PrintsTheRecord()
        Dim f As frmMainMultiple = OpenRun()
        Try
            App.Configuration.PrinterModel = "ZT411"
            Dim Before As Integer = LabelCount()
            f.btnPrintNext.PerformClick()
            Assert.True(WaitFor(Function() f.btnPrintNext.Enabled))
            Assert.Equal({"10234567", "10234567"}, Items(LabelsSince(Before)))
        Finally
            f.Close()
        End Try
    End Sub
#End Region

#Region " Rules "
    <Fact>
    Public Sub BuildLabelFormatPicksTheTemplateByModelAndEscapesFieldText()
        StartStandIns()
        Try
            Assert.Equal(String.Format(DoorLabel.TEMPLATE_wAWCNUMBER, "3000AB", "R.1", "4.5", "7", "2*3"), DoorLabel.BuildLabelFormat("3000AB", "R^1", "4~5", "7", "2*3"))
            App.Configuration.PrinterModel = "ZT411"
            Assert.Equal(String.Format(DoorLabel.TEMPLATE_wAWCNUMBER_ZT411, "3000AB", "R1", "45", "7", "2*3"), DoorLabel.BuildLabelFormat("3000AB", "R1", "45", "7", "2*3"))
            App.Configuration.PrinterModel = "ZT420"
            Assert.Null(DoorLabel.BuildLabelFormat("3000AB", "R1", "45", "7", "2*3"))
        Finally
            App.Configuration.PrinterModel = "ZT410"
        End Try
    End Sub

    <Theory>
    <InlineData("0001 | W | F0 | A1 | 16 | OK | 3000AB | 2024-01-02 03:04:05")>
    <InlineData("X | 0001 | W | F0 | A1 | 16 | OK | 3000AB | 2024-01-02 03:04:05")>
    <InlineData("0001 | W | OK | 3000AB | 2024-01-02 03:04:05")>
    Public Sub ParseReadsOperationStatusAndDataOfFiveEightOrNineFields(Line As String)
        Dim r As RFIDPrintLogRecord = RFIDPrintLogRecord.Parse(Line)
        Assert.Equal({"W", "OK", "3000AB"}, {r.RFIDOperation, r.RFIDStatus, r.Data})
    End Sub

    <Fact>
    Public Sub ParseRejectsOtherFieldCounts()
        Assert.Throws(Of ArgumentException)(Function() RFIDPrintLogRecord.Parse("0001 | W | OK | 3000AB"))
        Assert.Null(RFIDPrintLogRecord.TryParse("0001 | W | OK | 3000AB | x | y"))
    End Sub

    <Fact>
    Public Sub RecordIsDoneOnceSomethingIsPrintedAndTheQuantityReached()
        Dim r As frmMainMultiple.PrintRunRecord = Record(2)
        Assert.False(r.IsDone())
        r.QtyToPrint = 2
        r.IncrementPrintedQty()
        Assert.False(r.IsDone())
        r.IncrementPrintedQty()
        Assert.True(r.IsDone())
    End Sub

    <Fact>
    Public Sub NextUnprintedRecordIsTheFirstNotDoneInListOrder()
        Dim a As frmMainMultiple.PrintRunRecord = Record(1), b As frmMainMultiple.PrintRunRecord = Record(1)
        Dim Run As New frmMainMultiple.MultiPrintRun(New List(Of frmMainMultiple.PrintRunRecord) From {a, b})
        b.QtyToPrint = 1
        b.IncrementPrintedQty()
        Assert.Same(a, Run.GetNextUnprintedRecord())
        a.QtyToPrint = 1
        a.IncrementPrintedQty()
        Assert.True(Run.IsDone())
        Assert.Null(Run.GetNextUnprintedRecord())
    End Sub
#End Region

End Class
