' Prints RFID-encoded labels for the records of a production run. A run number is matched against
' a pattern and looked up through the core client. The records returned are wrapped in
' PrintRunRecord objects and bound to the grid, and the operator prints one record, all records in
' turn, or a chosen quantity of one. Printing is a chain on the UI thread: PrintNextLabel sends
' one label and sets _labelInFlight, and the printer's LabelPrinted event is marshalled back to
' HandleSuccessfulPrint. That method counts the label, stages a tag observation, then sends the
' next label, moves to the next record, or stops. _printingLevel, bPrintDoNext and
' CurrentPrintRunRecord decide which of these happens, and the status panel's buttons turn a
' failure into a retry or a return to idle.
Imports System.Text.RegularExpressions
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports RenleTro
Imports RenleTro.CabineTRACK.AWC
Imports RenleTro.CabineTRACK.CWS.Comm
Imports RenleTro.Logger
Imports RenleTro.RFID.EPCglobal.TDS
Imports RenleTro.Threading

''' <summary>
''' Form for run-based label printing; its grid rows, print buttons and status panel all work on the
''' same PrintRunRecord objects held in _multiPrintRun.
''' </summary>
Public Class frmMainMultiple
    'MultiPrint RunNumber Regex: a letter, a letter or digit, then 9 digits
    Const MULTI_RUNNUMBER_REGEX As String = "^[A-Z][A-Z0-9][0-9]{9}$"
    ''' <summary>
    ''' Six digits, any single character, then three digits; for example "123456.001" matches. The
    ''' trimmed text is then searched for in the grid's manufacturer column by display text.
    ''' </summary>
    Const MULTI_MFGNUMBER_REGEX As String = "^[0-9]{6}.[0-9]{3}$"

#Region "Printing record class"

    ''' <summary>
    ''' Drives the print chain: only Printing lets HandleSuccessfulPrint send the next label of a
    ''' record, and the status panel buttons act differently for PrintComplete, EncodingFailed and
    ''' PrinterFailed. Idle is set only by ResetControlsToIdle, and the level starts as Unknown.
    ''' </summary>
    Enum PrintingLevel
        Idle
        Printing
        Paused
        EncodingFailed
        PrinterFailed
        PrintComplete
        Unknown
    End Enum

    ''' <summary>
    ''' Wraps one looked-up record of the run and adds the print bookkeeping for it: how many labels
    ''' to print this time, how many have printed and a status. The wrapped record's values are read
    ''' through and never changed.
    ''' </summary>
    Class PrintRunRecord
        ''' <summary>
        ''' Unprinted is the default value of _status, so a new record starts there until a print
        ''' handler or IncrementPrintedQty sets it.
        ''' </summary>
        Enum PrintStatus
            Unprinted
            InProcess
            Printed
            [Error]
        End Enum

        Private CWSRecord As CWSRFIDRecord
        Private _printedQty As Integer
        Private _qtyToPrint As Integer
        Private _status As PrintStatus
        Public Sub New(CWSRec As CWSRFIDRecord)
            CWSRecord = CWSRec
        End Sub
        Public ReadOnly Property Warehouse() As String
            Get
                Return CWSRecord.WareHouse
            End Get
        End Property
        Public ReadOnly Property RunNumber() As String
            Get
                Return CWSRecord.RunNumber
            End Get
        End Property
        Public ReadOnly Property SequenceNumber() As Integer
            Get
                Return CWSRecord.SequenceNumber
            End Get
        End Property
        ''' <summary>
        ''' Returned as a Double; PrintNextLabel turns it into label text with CStr, and the grid
        ''' matches typed manufacturer numbers against its display text.
        ''' </summary>
        Public ReadOnly Property ManufacturerNumber() As Double
            Get
                Return CWSRecord.OrderNumberHigh
            End Get
        End Property
        Public ReadOnly Property ItemNumber() As String
            Get
                Return CWSRecord.ItemNumber
            End Get
        End Property
        Public ReadOnly Property ProcessCode() As Integer
            Get
                Return CWSRecord.ProcessCode
            End Get
        End Property
        ''' <summary>
        ''' Joins width and length as "width*length" with any padding kept; for example " 24" and "
        ''' 30" give " 24* 30".
        ''' </summary>
        Public ReadOnly Property PanelSize() As String
            Get
                Return String.Format("{0}*{1}", CWSRecord.PanelWidthASCII, CWSRecord.PanelLengthASCII)
            End Get
        End Property
        ''' <summary>
        ''' Same as PanelSize with every space removed, so " 24" and " 30" give "24*30"; this is the
        ''' form printed on the label.
        ''' </summary>
        Public ReadOnly Property PanelSizeNoSpaces() As String
            Get
                Return String.Format("{0}*{1}", CWSRecord.PanelWidthASCII.Replace(" ", ""), CWSRecord.PanelLengthASCII.Replace(" ", ""))
            End Get
        End Property

        Public ReadOnly Property OrderQty() As Integer
            Get
                Return CWSRecord.Quantity
            End Get
        End Property
        Public Property PrintedQty() As Integer
            Get
                Return _printedQty
            End Get
            Set(value As Integer)
                _printedQty = value
            End Set
        End Property
        Public Property QtyToPrint() As Integer
            Get
                Return _qtyToPrint
            End Get
            Set(value As Integer)
                _qtyToPrint = value
            End Set
        End Property
        Public Property Status() As PrintStatus
            Get
                Return _status
            End Get
            Set(value As PrintStatus)
                _status = value
            End Set
        End Property
        ''' <summary>
        ''' Done needs at least one printed label and a count that has reached QtyToPrint. A record
        ''' with QtyToPrint 0 and nothing printed is therefore not done. With QtyToPrint 3, the
        ''' third call to IncrementPrintedQty makes it done.
        ''' </summary>
        Public Function IsDone() As Boolean
            If PrintedQty > 0 Then
                If PrintedQty >= QtyToPrint Then Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' The first label moves the status to InProcess and the label that reaches QtyToPrint
        ''' moves it to Printed. Callers that reset PrintedQty to 0 get the InProcess step again on
        ''' the next label.
        ''' </summary>
        Public Sub IncrementPrintedQty()
            If PrintedQty = 0 Then
                Status = PrintStatus.InProcess
            End If
            PrintedQty += 1
            If IsDone() Then
                Status = PrintStatus.Printed
            End If
        End Sub
        Public Overrides Function ToString() As String
            ' Pipe-joined snapshot used in log lines, in this order: sequence, manufacturer
            ' number, item, process code, panel size, order qty, printed qty, qty to print,
            ' status, done flag.
            Return String.Join("|", SequenceNumber, ManufacturerNumber, ItemNumber, ProcessCode, PanelSize, OrderQty, PrintedQty, QtyToPrint, Status, IsDone)
        End Function
    End Class

    ''' <summary>
    ''' Ordered list of the run's records; the grid is bound to this same list, so changes made by
    ''' the print code show after RefreshData.
    ''' </summary>
    Class MultiPrintRun
        Public Records As List(Of PrintRunRecord)
        Public Sub New()
            Records = New List(Of PrintRunRecord)
        End Sub
        Public Sub New(CWSRecs As List(Of CWSRFIDRecord))
            Me.New()
            For Each R In CWSRecs
                Records.Add(New PrintRunRecord(R))
            Next
        End Sub
        Public Sub New(Records As List(Of PrintRunRecord))
            Me.New()
            Me.Records.AddRange(Records)
        End Sub

        ''' <summary>
        ''' An empty run counts as done because the loop has nothing to reject.
        ''' </summary>
        Public Function IsDone() As Boolean
            For Each R In Records
                If Not R.IsDone Then Return False
            Next
            Return True
        End Function

        ''' <summary>
        ''' Returns the first record in list order that is not done, or Nothing when all are done. A
        ''' record that has printed nothing is never done, so on a fresh run this is the first
        ''' record.
        ''' </summary>
        Public Function GetNextUnprintedRecord() As PrintRunRecord
            If IsDone() Then Return Nothing
            For Each R In Records
                If Not R.IsDone() Then Return R
            Next
            Return Nothing
        End Function
    End Class
#End Region


    ''' <summary>
    ''' Used here only to apply a changed transmit power and to be shut down on close; both uses
    ''' check or pass it as it stands.
    ''' </summary>
    Dim KioskManager As M5eControl
    Private FormValidator As RenleTro.Windows.Forms.FormValidator
    Private FormValidatorMulti As RenleTro.Windows.Forms.FormValidator
    Private Printer As PrinterControl
    Private Shift As ShiftManager
    Private _tagManager As TagManager
    ''' <summary>
    ''' True while a Print All is running, so HandleSuccessfulPrint moves from a finished record to
    ''' the next unprinted one instead of stopping. Cleared by Print Next and when the whole run is
    ''' done.
    ''' </summary>
    Private bPrintDoNext As Boolean = False
    Private _bPrintError As Boolean = False
    Private _printingLevel As PrintingLevel = PrintingLevel.Unknown
    ''' <summary>
    ''' True from PrintNextLabel until the printer's result for that label arrives.
    ''' </summary>
    Private _labelInFlight As Boolean = False
    ''' <summary>
    ''' Filled by the core lookup in ValidateRunNumber and turned into _multiPrintRun when it holds
    ''' at least one record.
    ''' </summary>
    Private MultiPrintCWSRecs As List(Of CWSRFIDRecord) = Nothing
    Private _multiPrintRun As MultiPrintRun = Nothing
    ''' <summary>
    ''' The record every printer result is counted against. Each start path (Print All, Print Next,
    ''' grid double-click, manufacturer number entry) sets it before the first PrintNextLabel.
    ''' </summary>
    Private CurrentPrintRunRecord As PrintRunRecord


#Region "CWS Comm"
    Private CWSCore As RenleTro.CabineTRACK.CWS.Comm.CoreClientControl
#End Region


#Region "MultiPrint"

#Region "Message icon image indexes"
    ''' <summary>
    ''' Indexes into lblIcon's image list; -1 shows no image.
    ''' </summary>
    Private Const ICON_NONE As Integer = -1
    Private Const ICON_ERROR As Integer = 0
    Private Const ICON_QUESTION As Integer = 1
    Private Const ICON_WARNING As Integer = 2
    Private Const ICON_INFORMATION As Integer = 3
#End Region

#Region "Messagebox Parameters"
    ''' <summary>
    ''' Set by ShowMultiPrintStatusPanel and read by LoadPanel and SetButtons, so they must be
    ''' stored before the panel is loaded.
    ''' </summary>
    Private _messageBoxMsg As String
    Private _messageBoxButtons As MessageBoxButtons
    Private _messageBoxIcon As MessageBoxIcon
    Private _messageBoxDefaultButton As MessageBoxDefaultButton
    Private _messageBoxOptions As MessageBoxOptions
    Private _messageBoxDialogResult As DialogResult
#End Region


#End Region

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub
    ''' <summary>
    ''' Registers both tag factories once, before the first instance of the form runs any code.
    ''' </summary>
    Shared Sub New()
        RenleTro.CabineTRACK.AWC.AWC96Factory.Register()
        RenleTro.CabineTRACK.AWC.AWC128Factory.Register()
    End Sub
    ''' <summary>
    ''' Loggers are added first so the later steps can log. The status boxes are drawn before the
    ''' printer and core client exist; both box methods treat a missing object as not connected.
    ''' Handlers are attached before each Start so early events are not lost. The validators are
    ''' added last because ValidateRunNumber needs CWSCore.
    ''' </summary>
    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        lblVersion.Text = String.Format("Version: {0}", My.Application.Info.Version.ToString())
        AppLogger.Clear()
        AppLogger.Add(New DebugLogger(LogLevel.Verbose))
        AppLogger.Add(New FileLogger(LogLevel.Verbose))
        UpdatePrinterStatusBox()
        UpdateCoreStatusBox()
        UpdateReaderStatusBox()

        Printer = New PrinterControl(New ZebraConfig(App.Configuration.PrinterIPAddress, False))
        AddHandler Printer.ConnectionStatusChanged, AddressOf PrinterConnectionStatusChanged
        AddHandler Printer.LabelPrinted, AddressOf PrinterLabelPrinted
        AddHandler Printer.PrintQueueEmpty, AddressOf Admin_Print_PrintQueueEmpty
        AddHandler Printer.StatusChange, AddressOf PrinterStatusChange
        Printer.Start()

        ProgressBarControl1.Position = 0
        ProgressBarControl1.Properties.Maximum = 1
        ' Placeholder text; every print start rewrites it from the chosen record.
        lblPrintingLabels.Text = "Printing label 1 of 80..."

        Shift = New ShiftManager(App.Configuration.Shift1StartTime, App.Configuration.Shift2StartTime, App.Configuration.Shift3StartTime)
        AddHandler Shift.OnShiftChange, AddressOf OnShiftChange
        _tagManager = New TagManager(Shift)
        ShowCurrentShift()

        ' Needed for staging tables
        CWSCore = New CoreClientControl(App.Configuration.CoreEndpointName,
                                        Globals.GetHostName(),
                                        App.Configuration.SQLTableName)
        AddHandler CWSCore.ConnectionStatusChanged, AddressOf CoreConnectionStatusChanged
        AddHandler CWSCore.TagObservationSent, AddressOf CoreTagObservationSent
        AddHandler CWSCore.TagObservationStored, AddressOf CoreTagObservationStored

        CWSCore.Start()
        ' Reports the station as not ready until a print starts and UpdateStationStatus reports it
        ' again.
        CWSCore.SetStationStatus(False, False, False)

        FormValidator = New RenleTro.Windows.Forms.FormValidator
        AddHandler FormValidator.ControlValidated, AddressOf FormValidator_ControlValidated
        FormValidator.AddCustom(txtPrintRunNumber, Nothing, AddressOf ValidateRunNumber, True)

        FormValidatorMulti = New RenleTro.Windows.Forms.FormValidator
        AddHandler FormValidatorMulti.ControlValidated, AddressOf FormValidatorMulti_ControlValidated
        FormValidatorMulti.AddCustom(txtMfgNumber, Nothing, AddressOf ValidateMultiMfgNumber, True)


    End Sub
    Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
        MyBase.OnFormClosing(e)
        ' Gives the printer, kiosk and core client threads up to 5000 ms to stop.
        ThreadManager.ShutdownThreads(5000, Printer, KioskManager, CWSCore)
    End Sub

    Private ReadOnly Property PrinterConnected As Boolean
        Get
            ' False while no printer object exists, which is the case during the first status
            ' update in OnLoad.
            Return If(Printer Is Nothing, False, Printer.IsConnected)
        End Get
    End Property

#Region "MultiPrint"

    ''' <summary>
    ''' Runs when the run number field is validated. The grid is unbound first, so a bad or unknown
    ''' run leaves it empty. The trimmed text must match the pattern, the lookup must succeed and
    ''' the records left in MultiPrintCWSRecs must be non-empty. Only then is a new MultiPrintRun
    ''' built, bound to the grid and focus moved to Print All. The result feeds FormValidator, which
    ''' enables the print buttons.
    ''' </summary>
    Protected Function ValidateRunNumber(Ctrl As Control) As Boolean
        gcRunNumbers.DataSource = Nothing
        If String.IsNullOrEmpty(Ctrl.Text) Then Return False
        Dim RunNumber As String = Ctrl.Text.Trim
        If Regex.IsMatch(RunNumber, MULTI_RUNNUMBER_REGEX) Then
            If CWSCore.LookupMultiRFIDRecord(RunNumber, MultiPrintCWSRecs, False, DateTime.MinValue) Then
                If MultiPrintCWSRecs IsNot Nothing AndAlso MultiPrintCWSRecs.Count > 0 Then
                    _multiPrintRun = New MultiPrintRun(MultiPrintCWSRecs)

                    gcRunNumbers.DataSource = _multiPrintRun.Records
                    btnPrintAll.Focus()
                    Return True
                End If
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Starts printing the whole order quantity of the record whose manufacturer number is typed,
    ''' without using the keypad. Refused while a label is in flight, whose result must go to the
    ''' current record.
    ''' </summary>
    Private Function ValidateMultiMfgNumber(Ctrl As Control) As Boolean
        If String.IsNullOrEmpty(Ctrl.Text) Then Return False
        ' Refused while a label is in flight, whose result must go to the current record.
        If _labelInFlight Then Return False
        Dim MfgNumber As String = Ctrl.Text.Trim
        If Regex.IsMatch(MfgNumber, MULTI_MFGNUMBER_REGEX) Then
            ' Searches the manufacturer column from row 0 by displayed text; Int32.MinValue is the
            ' grid's invalid row handle, returned when no row matches.
            Dim iRow As Integer = gvwRunItems.LocateByDisplayText(0, colMfgNumber, MfgNumber)
            If iRow = Int32.MinValue Then Return False
            CurrentPrintRunRecord = CType(gvwRunItems.GetRow(iRow), PrintRunRecord)
            ' Resets the count so IsDone and the progress bar start from zero for this record.
            CurrentPrintRunRecord.QtyToPrint = CurrentPrintRunRecord.OrderQty
            CurrentPrintRunRecord.PrintedQty = 0
            HideMultiPrintStatusPanel()
            _tagManager.ItemNumber = CurrentPrintRunRecord.ItemNumber
            _tagManager.ProcessCode = CByte(CurrentPrintRunRecord.ProcessCode)
            btnPrintAll.Enabled = False
            btnPrintNext.Enabled = False
            btnPrintPause.Text = "Pause"
            pnlPrintStatus.Enabled = True
            btnPrintPause.Enabled = True
            btnPrintCancel.Enabled = True
            ProgressBarControl1.Position = 0
            ProgressBarControl1.Properties.Maximum = CurrentPrintRunRecord.QtyToPrint
            lblPrintingLabels.Text = String.Format("Printing label {0} of {1}...", CurrentPrintRunRecord.SequenceNumber, CurrentPrintRunRecord.QtyToPrint)
            CurrentPrintRunRecord.Status = PrintRunRecord.PrintStatus.InProcess
            _printingLevel = PrintingLevel.Printing
            gvwRunItems.RefreshData()
            ' Sending the label before reporting station status means the status call sees the
            ' printer state at the time printing begins.
            PrintNextLabel()
            UpdateStationStatus()
            Return True
        End If
        Return False
    End Function

    Private Sub FormValidatorMulti_ControlValidated(Ctrl As Control, Passed As Boolean)
    End Sub

    Private Sub FormValidator_ControlValidated(Ctrl As Control, Passed As Boolean)
        ' Both print buttons need the printer to be connected and the run number to be valid.
        btnPrintAll.Enabled = PrinterConnected AndAlso FormValidator.AllControlsAreValid
        btnPrintNext.Enabled = PrinterConnected AndAlso FormValidator.AllControlsAreValid

    End Sub

#End Region

#Region "Print Label Form"

#Region "Menu"

    Private Sub btnMenu_Click(sender As Object, e As EventArgs) Handles btnMenu.Click
        cmsMenu.Show(btnMenu.PointToScreen(New Point(0, btnMenu.Height)), ToolStripDropDownDirection.BelowRight)
    End Sub

    Private Sub mnuExit_Click(sender As Object, e As EventArgs) Handles mnuExit.Click

        Close()
    End Sub

    ''' <summary>
    ''' A cancelled password dialog ends here, but a wrong password still opens Options, with the
    ''' form's argument True. The values read before the dialog are compared afterwards, so only
    ''' changed settings restart the parts that use them.
    ''' </summary>
    Private Sub mnuOptions_Click(sender As Object, e As EventArgs) Handles mnuOptions.Click

        'Ensure password has been entered successfully
        Dim Cancelled As Boolean = False
        Dim bPwAccepted As Boolean = CheckPasswordEntry(App.Configuration.InstalledResourceCode, Cancelled)
        If Cancelled Then Exit Sub

        'Show Options form appropriately
        Using frmOptions As New frmOptions(Not bPwAccepted)


            Dim origTxPower As Double = App.Configuration.RG900_TxPower_dBm
            Dim origPrinterIPAddress As String = App.Configuration.PrinterIPAddress

            Dim origAWC96PlantCode As Byte = App.Configuration.AWC96_PlantCode
            Dim origAWC96StationId As Byte = App.Configuration.AWC96_StationId
            Dim origAWC96FilterValue As Byte = App.Configuration.AWC96_FilterValue
            Dim origAWC96ProcCode As Byte = App.Configuration.AWC96_ProcCode

            Dim origShift1StartTime As TimeSpan = App.Configuration.Shift1StartTime
            Dim origShift2StartTime As TimeSpan = App.Configuration.Shift2StartTime
            Dim origShift3StartTime As TimeSpan = App.Configuration.Shift3StartTime


            frmOptions.ShowDialog()

            'Printer IP
            If App.Configuration.PrinterIPAddress <> origPrinterIPAddress Then
                ' The printer is stopped, given the new address and started again, waiting up to
                ' 5000 ms for it to stop first.
                Printer.ShutdownWithWait(5000)
                Printer.SetIPAddress(App.Configuration.PrinterIPAddress)
                Printer.Start()
            End If

            'Relaunch certain components
            If (App.Configuration.Shift1StartTime <> origShift1StartTime) OrElse
                (App.Configuration.Shift2StartTime <> origShift2StartTime) OrElse
                (App.Configuration.Shift3StartTime <> origShift3StartTime) Then

                'Shift changed...so relaunch shift-related
                Shift = New ShiftManager(App.Configuration.Shift1StartTime, App.Configuration.Shift2StartTime, App.Configuration.Shift3StartTime)
                ' The new shift manager needs its own handler. The tag manager is rebuilt on top
                ' of it, which also covers any AWC96 change made at the same time.
                AddHandler Shift.OnShiftChange, AddressOf OnShiftChange
                ShowCurrentShift()
                _tagManager = New TagManager(Shift)

            ElseIf (App.Configuration.AWC96_PlantCode <> origAWC96PlantCode) OrElse
                   (App.Configuration.AWC96_StationId <> origAWC96StationId) OrElse
                   (App.Configuration.AWC96_FilterValue <> origAWC96FilterValue) Then

                'Plant code, station id, or filter changed...so relaunch tag manager
                _tagManager = New TagManager(Shift)

            End If

            ' Transmit power is applied only if a kiosk manager exists.
            If origTxPower <> App.Configuration.RG900_TxPower_dBm AndAlso KioskManager IsNot Nothing Then KioskManager.TxPower = App.Configuration.RG900_TxPower_dBm

        End Using

    End Sub

    ''' <summary>
    ''' Hashes the entered password with SHA-256 and compares it with the stored value. Returns True
    ''' only on a match. A wrong entry shows a message and returns False with Cancelled left False.
    ''' Closing the dialog any other way sets Cancelled True.
    ''' </summary>
    Protected Function CheckPasswordEntry(EncryptedValidPassword As String, Optional ByRef Cancelled As Boolean = False) As Boolean

        Dim bReturnVal As Boolean = False

        Using frmPw As New frmEnterPassword

            If frmPw.ShowDialog = DialogResult.OK Then

                If Utility.Security.EncryptStringSHA256(frmPw.Password) = EncryptedValidPassword Then

                    bReturnVal = True

                Else

                    MessageBox.Show("Invalid password.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                End If

            Else
                Cancelled = True
            End If

        End Using

        Return bReturnVal

    End Function

#End Region

#Region "Printer Thread"

    Private Sub PrinterStatusChange(ByVal sender As PrinterControl, ByVal e As PrinterControl.CtrlState)
    End Sub

    ''' <summary>
    ''' Printer events arrive off the UI thread; BeginInvoke posts the same call with the same
    ''' arguments back to the UI thread, where the else branch updates the controls.
    ''' </summary>
    Private Sub PrinterConnectionStatusChanged(ByVal sender As PrinterControl, ByVal e As Boolean)

        If InvokeRequired Then
            BeginInvoke(New PrinterControl.ConnectionStatusChangedDelegate(AddressOf PrinterConnectionStatusChanged), New Object() {sender, e})
        Else
            UpdatePrinterStatusBox()
            UpdateStationStatus()
        End If

    End Sub

    Private Sub Admin_Print_PrintQueueEmpty(ByVal Printer As PrinterControl)
        'Nothing to do here
    End Sub

    ''' <summary>
    ''' e is the printer API's result and Reply the printer's reply text. Both are handed to
    ''' HandleSuccessfulPrint on the UI thread, which is what keeps the print chain on one thread.
    ''' </summary>
    Private Sub PrinterLabelPrinted(ByVal sender As PrinterControl, ByVal e As Boolean, ByVal Reply As String)

        If InvokeRequired Then
            BeginInvoke(New PrinterControl.LabelPrintedDelegate(AddressOf PrinterLabelPrinted), New Object() {sender, e, Reply})
        Else
            HandleSuccessfulPrint(e, Reply)
        End If

    End Sub

#End Region

#Region "Core Client"

    ''' <summary>
    ''' Any exception while marshalling or updating is logged rather than raised on the core
    ''' client's thread.
    ''' </summary>
    Private Sub CoreConnectionStatusChanged(sender As Object, e As Boolean)
        Try
            If Me.InvokeRequired Then
                Me.BeginInvoke(New CoreClientControl.ConnectionStatusChangedDelegate(AddressOf CoreConnectionStatusChanged), New Object() {sender, e})
            Else
                UpdateCoreStatusBox()
            End If
        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Error, "frmMainMultiple.CoreConnectionStatusChanged - Exception caught: {0}", ex)
        End Try

    End Sub

    ''' <summary>
    ''' A sent observation changes the staged count, so the core status box is redrawn.
    ''' </summary>
    Private Sub CoreTagObservationSent(sender As Object, e As Integer)
        Try
            If Me.InvokeRequired Then
                Me.BeginInvoke(New CoreClientControl.TagObservationSentDelegate(AddressOf CoreTagObservationSent), New Object() {sender, e})
            Else
                UpdateCoreStatusBox()
            End If
        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Error, "frmMainMultiple.CoreConnectionStatusChanged - Exception caught: {0}", ex)
        End Try

    End Sub

    ''' <summary>
    ''' A stored observation changes the staged count, so the core status box is redrawn.
    ''' </summary>
    Private Sub CoreTagObservationStored(sender As Object, e As Integer)
        Try
            If Me.InvokeRequired Then
                Me.BeginInvoke(New CoreClientControl.TagObservationStoredDelegate(AddressOf CoreTagObservationStored), New Object() {sender, e})
            Else
                UpdateCoreStatusBox()
            End If
        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Error, "frmMainMultiple.CoreConnectionStatusChanged - Exception caught: {0}", ex)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Marshalled to the UI thread like the other handlers; exceptions here are caught and dropped.
    ''' </summary>
    Private Sub OnShiftChange(sender As ShiftManager)
        Try
            If Me.InvokeRequired Then
                Me.BeginInvoke(New ShiftManager.OnShiftChangeDelegate(AddressOf OnShiftChange), New Object() {sender})
            Else
                ShowCurrentShift()
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub ShowCurrentShift()

        ' Shows the shift number and the date and time the shift started, joined by a dash.
        lblCurrentShift.Text = String.Format("{0}-{1}", Shift.CurrentShiftNum.ToString, Shift.CurrentStartShiftDateTime)

    End Sub

    ''' <summary>
    ''' Reports readiness as True and the second value as True, with the third value taken from the
    ''' printer connection.
    ''' </summary>
    Private Sub UpdateStationStatus()
        Dim bReady As Boolean = True
        CWSCore.SetStationStatus(bReady, True, PrinterConnected)
    End Sub

    ''' <summary>
    ''' Draws the kiosk box red with "Not Connected"; bReady is not changed, so the green state is
    ''' not reached here.
    ''' </summary>
    Private Sub UpdateReaderStatusBox()
        Dim bReady As Boolean = False
        Dim sStatus As String = "Not Connected"

        lblReaderStatus.Text = $"Kiosk: {sStatus}"
        lblReaderStatus.ForeColor = If(bReady, Color.Black, Color.White)
        lblReaderStatus.BackColor = If(bReady, Color.LimeGreen, Color.Red)
    End Sub

    Private Sub UpdatePrinterStatusBox()

        'Get Status
        Dim bReady As Boolean = False
        If Printer IsNot Nothing Then bReady = Printer.IsConnected
        Dim sStatus As String = String.Format("{0}", If(bReady, "Connected", "Not Connected"))

        'Update Status
        lblPrinterStatus.Text = sStatus
        lblPrinterStatus.ForeColor = If(bReady, Color.Black, Color.White)
        lblPrinterStatus.BackColor = If(bReady, Color.LimeGreen, Color.Red)

    End Sub

    ''' <summary>
    ''' With a connected client and 3 staged observations the box reads "Connected - Staged Obs: 3"
    ''' in green. With none staged the count is left off.
    ''' </summary>
    Private Sub UpdateCoreStatusBox()
        'Get Status
        Dim bReady As Boolean = False
        Dim nObs As Integer = 0

        If CWSCore IsNot Nothing Then
            bReady = CWSCore.IsConnected
            nObs = CWSCore.TagObservationCount
        End If
        Dim sStatus As String = String.Format("{0}", If(bReady, "Connected", "Not Connected"))
        If nObs > 0 Then sStatus &= String.Format(" - Staged Obs: {0}", nObs)

        'Update Status
        lblCoreStatus.Text = sStatus
        lblCoreStatus.ForeColor = If(bReady, Color.Black, Color.White)
        lblCoreStatus.BackColor = If(bReady, Color.LimeGreen, Color.Red)
    End Sub


#Region "MultiPrint"

#Region "Window Controls"
    ''' <summary>
    ''' Lets the operator print a chosen quantity of one record. Accepted only when the level is
    ''' Idle, so it is ignored while the level is still Unknown after load, and during printing,
    ''' pausing or a shown failure. The first selected row is used.
    ''' </summary>
    Private Sub gvwRunItems_DoubleClick(sender As Object, e As EventArgs) Handles gvwRunItems.DoubleClick
        If Not _printingLevel = PrintingLevel.Idle Then Exit Sub
        'Get Selected Record
        Dim gvw As GridView = CType(sender, GridView)
        Dim SelectedRows() As Integer = gvw.GetSelectedRows()
        If SelectedRows.Length = 0 Then Exit Sub
        Dim iRow As Integer = SelectedRows(0)
        If iRow < 0 Then Exit Sub
        Dim FocusedRecord As PrintRunRecord = CType(gvw.GetFocusedRow, PrintRunRecord)
        Dim CurrentRecord As PrintRunRecord = CType(gvw.GetRow(iRow), PrintRunRecord)
        AppLogger.LogMsgUncond(LogLevel.Debug, "Current Record: {0}", {CurrentRecord.ToString})
        Using Keyboard As New frmKeypad
            Keyboard.Caption = String.Format("Enter quantity to print for Manufacturer Num {0}", CurrentRecord.ManufacturerNumber)
            ' A quantity of 0 prints nothing.
            If Keyboard.ShowDialog = DialogResult.OK AndAlso Keyboard.InputAsInt > 0 Then
                ' Quantities above OrderQty are rejected with a message.
                If Keyboard.InputAsInt > CurrentRecord.OrderQty Then
                    RenleTro.Windows.Forms.BigMessageBox.Show(String.Format("Cannot print more than order qty: {0} <= {1}", Keyboard.InputAsInt, CurrentRecord.OrderQty),
                        "Qty Too High",
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Error,
                        MessageBoxDefaultButton.Button1,
                        CType(0, MessageBoxOptions))
                    Exit Sub
                End If
                ' bPrintDoNext is not changed here, so what happens after this record finishes
                ' follows the value left by the last Print All or Print Next.
                CurrentRecord.QtyToPrint = Keyboard.InputAsInt
                CurrentRecord.PrintedQty = 0

                HideMultiPrintStatusPanel()
                _tagManager.ItemNumber = CurrentRecord.ItemNumber
                _tagManager.ProcessCode = CByte(CurrentRecord.ProcessCode)
                btnPrintAll.Enabled = False
                btnPrintNext.Enabled = False
                btnPrintPause.Text = "Pause"
                pnlPrintStatus.Enabled = True
                btnPrintPause.Enabled = True
                btnPrintCancel.Enabled = True
                ProgressBarControl1.Position = 0
                ProgressBarControl1.Properties.Maximum = CurrentRecord.QtyToPrint
                lblPrintingLabels.Text = String.Format("Printing label {0} of {1}...", CurrentRecord.SequenceNumber, CurrentRecord.QtyToPrint)
                CurrentPrintRunRecord = CurrentRecord
                CurrentPrintRunRecord.Status = PrintRunRecord.PrintStatus.InProcess
                _printingLevel = PrintingLevel.Printing
                PrintNextLabel()
                UpdateStationStatus()

            End If
        End Using

    End Sub

    ''' <summary>
    ''' Starts a Print All: bPrintDoNext makes HandleSuccessfulPrint carry on from each finished
    ''' record to the next unprinted one until the run is done. QtyToPrint is set to the order
    ''' quantity but PrintedQty is kept, so a record partly printed earlier needs only its remaining
    ''' labels.
    ''' </summary>
    Private Sub btnPrintAll_Click(sender As Object, e As EventArgs) Handles btnPrintAll.Click
        bPrintDoNext = True

        HideMultiPrintStatusPanel()

        CurrentPrintRunRecord = _multiPrintRun.GetNextUnprintedRecord
        CurrentPrintRunRecord.QtyToPrint = CurrentPrintRunRecord.OrderQty
        CurrentPrintRunRecord.Status = PrintRunRecord.PrintStatus.InProcess
        _tagManager.ItemNumber = CurrentPrintRunRecord.ItemNumber
        _tagManager.ProcessCode = CByte(CurrentPrintRunRecord.ProcessCode)
        btnPrintAll.Enabled = False
        btnPrintNext.Enabled = False
        btnPrintPause.Text = "Pause"
        pnlPrintStatus.Enabled = True
        btnPrintPause.Enabled = True
        btnPrintCancel.Enabled = True
        ProgressBarControl1.Position = 0
        ProgressBarControl1.Properties.Maximum = CurrentPrintRunRecord.QtyToPrint
        ' Before the first label the line shows the record's SequenceNumber; after each good label
        ' HandleSuccessfulPrint shows PrintedQty + 1.
        lblPrintingLabels.Text = String.Format("Printing label {0} of {1}...", CurrentPrintRunRecord.SequenceNumber, CurrentPrintRunRecord.QtyToPrint)
        _printingLevel = PrintingLevel.Printing
        gvwRunItems.RefreshData()
        PrintNextLabel()
        UpdateStationStatus()
    End Sub

    ''' <summary>
    ''' Prints the next unprinted record only. With bPrintDoNext False, HandleSuccessfulPrint
    ''' returns to idle after this record unless the whole run is then done. Does nothing when every
    ''' record is done.
    ''' </summary>
    Private Sub btnPrintNext_Click(sender As Object, e As EventArgs) Handles btnPrintNext.Click
        bPrintDoNext = False
        HideMultiPrintStatusPanel()

        CurrentPrintRunRecord = _multiPrintRun.GetNextUnprintedRecord
        If CurrentPrintRunRecord Is Nothing Then Exit Sub
        CurrentPrintRunRecord.QtyToPrint = CurrentPrintRunRecord.OrderQty
        CurrentPrintRunRecord.Status = PrintRunRecord.PrintStatus.InProcess
        _tagManager.ItemNumber = CurrentPrintRunRecord.ItemNumber
        _tagManager.ProcessCode = CByte(CurrentPrintRunRecord.ProcessCode)
        btnPrintAll.Enabled = False
        btnPrintNext.Enabled = False
        btnPrintPause.Enabled = True
        btnPrintCancel.Enabled = True
        btnPrintPause.Text = "Pause"
        pnlPrintStatus.Enabled = True
        ProgressBarControl1.Position = 0
        ProgressBarControl1.Properties.Maximum = CurrentPrintRunRecord.QtyToPrint
        lblPrintingLabels.Text = String.Format("Printing label {0} of {1}...", CurrentPrintRunRecord.SequenceNumber, CurrentPrintRunRecord.QtyToPrint)
        _printingLevel = PrintingLevel.Printing
        gvwRunItems.RefreshData()
        PrintNextLabel()
        UpdateStationStatus()
    End Sub

    ''' <summary>
    ''' Pause only changes the level, so the label already sent still returns. Its result is
    ''' counted, but the not-complete branch of HandleSuccessfulPrint sends no more while paused.
    ''' </summary>
    Private Sub btnPrintPause_Click(sender As Object, e As EventArgs) Handles btnPrintPause.Click
        Select Case _printingLevel
            Case PrintingLevel.Printing
                _printingLevel = PrintingLevel.Paused
                btnPrintPause.Text = "Resume"
            Case PrintingLevel.Paused
                _printingLevel = PrintingLevel.Printing
                ' A label still in flight goes on from its result in HandleSuccessfulPrint.
                If Not _labelInFlight Then PrintNextLabel()
                btnPrintPause.Text = "Pause"
        End Select
    End Sub

    ''' <summary>
    ''' Going Idle stops the chain. A label still in flight is counted when its result comes back,
    ''' but no further label of the record is sent.
    ''' </summary>
    Private Sub btnPrintCancel_Click(sender As Object, e As EventArgs) Handles btnPrintCancel.Click
        ResetControlsToIdle()
    End Sub

    ''' <summary>
    ''' With bResetText True both fields are cleared and focus returns to the run number. With False
    ''' the fields stay and the print buttons follow the run number's validity only, ready for the
    ''' next record. The status panel is left as it is; callers hide it.
    ''' </summary>
    Private Sub ResetControlsToIdle(Optional bResetText As Boolean = True)
        _printingLevel = PrintingLevel.Idle
        pnlPrintStatus.Enabled = False
        If bResetText Then
            txtPrintRunNumber.Text = Nothing
            txtMfgNumber.Text = Nothing
            txtPrintRunNumber.Focus()
        Else
            btnPrintAll.Enabled = FormValidator.AllControlsAreValid
            btnPrintNext.Enabled = FormValidator.AllControlsAreValid
            txtMfgNumber.Focus()
        End If
    End Sub

#End Region


#Region "Print Control"
    ''' <summary>
    ''' Builds and sends one label for CurrentPrintRunRecord using the next tag from the tag
    ''' manager. The string replace runs before the spacer is removed, so it must match the hex
    ''' exactly as GetHexStringFull formats it.
    ''' </summary>
    Private Sub PrintNextLabel()
        'Build Label Command and Add to queue
        Dim sTagId As String = _tagManager.GetNextTag.GetHexStringFull
        If App.Configuration.LabelTagUMIBitSet Then
            'Set UMI encoding bit
            'If we shift to use of OUI bit too, make change here as well.
            sTagId = sTagId.Replace("300833B2DDD93C", "300833B6DDD93C")
        End If

        'We want it spacified only for writing our label, then ...
        sTagId = sTagId.Replace(TAG_SPACER_STRING, "")
        Dim LabelString As String = DoorLabel.BuildLabelFormat(sTagId, CurrentPrintRunRecord.RunNumber, CStr(CurrentPrintRunRecord.ManufacturerNumber), CurrentPrintRunRecord.ItemNumber, CurrentPrintRunRecord.PanelSizeNoSpaces)

        AppLogger.LogMsg(LogLevel.Debug, "TagId=" & sTagId)
        AppLogger.LogMsg(LogLevel.Debug, "LabelString=" & LabelString)
        ' Set before sending, so the flag is already true whatever the printer does next.
        ' HandleSuccessfulPrint clears it when the result arrives.
        _labelInFlight = True
        Printer.SendLabelFormat(LabelString)
    End Sub

    ''' <summary>
    ''' Handles every printer result, good or bad, for CurrentPrintRunRecord. A result counts as a
    ''' good label only if the API call succeeded, the reply parses and its RFID status is "OK". The
    ''' flag is cleared first, so Resume and manufacturer number entry are allowed again whatever
    ''' the outcome.
    ''' </summary>
    Private Sub HandleSuccessfulPrint(PrinterAPIReturn As Boolean, ZebraReturn As String)
        _labelInFlight = False
        If PrinterAPIReturn = True And Not String.IsNullOrEmpty(ZebraReturn) Then
            Dim PrintLogRecord As RFIDPrintLogRecord = RFIDPrintLogRecord.TryParse(ZebraReturn)
            AppLogger.LogMsg(LogLevel.Debug, "Print complete, {0}", If(PrintLogRecord Is Nothing, "", PrintLogRecord.ToString))
            If (PrintLogRecord IsNot Nothing) AndAlso (PrintLogRecord.RFIDStatus = "OK") Then
                CurrentPrintRunRecord.IncrementPrintedQty()

                ProgressBarControl1.Position = CurrentPrintRunRecord.PrintedQty
                lblPrintStatus.ForeColor = Color.Black
                ' Only tags that parse as AWC tags are staged with the core. A good label whose
                ' data does not parse still counts.
                Dim tag As IAWCTag = TryCast(EPCMemory.ParseHex(PrintLogRecord.Data.Insert(4, TAG_SPACER_STRING)), IAWCTag)
                If tag IsNot Nothing Then
                    'Log this tag observation to the core
                    AddTagToStagingTable(tag)
                End If
                ' Record finished. With Print All active, the run either completes or moves to the
                ' next unprinted record and sends its first label at once. Otherwise the run
                ' either shows the completion panel or returns to idle with the run number kept.
                If CurrentPrintRunRecord.IsDone() Then
                    CurrentPrintRunRecord.Status = PrintRunRecord.PrintStatus.Printed
                    If bPrintDoNext Then
                        If _multiPrintRun.IsDone Then
                            bPrintDoNext = False
                            _printingLevel = PrintingLevel.PrintComplete
                            lblPrintStatus.ForeColor = Color.Black
                            ShowMultiPrintStatusPanel("Print complete.  Press OK button to print additional labels. ", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
                            btnPrintPause.Enabled = False
                            btnPrintCancel.Enabled = False
                        Else
                            ' Same start sequence as Print All, applied to the next record from
                            ' inside the result handler.
                            CurrentPrintRunRecord = _multiPrintRun.GetNextUnprintedRecord
                            CurrentPrintRunRecord.QtyToPrint = CurrentPrintRunRecord.OrderQty
                            CurrentPrintRunRecord.Status = PrintRunRecord.PrintStatus.InProcess
                            _tagManager.ItemNumber = CurrentPrintRunRecord.ItemNumber
                            _tagManager.ProcessCode = CByte(CurrentPrintRunRecord.ProcessCode)
                            ProgressBarControl1.Position = 0
                            ProgressBarControl1.Properties.Maximum = CurrentPrintRunRecord.QtyToPrint
                            lblPrintingLabels.Text = String.Format("Printing label {0} of {1}...", CurrentPrintRunRecord.SequenceNumber, CurrentPrintRunRecord.QtyToPrint)
                            _printingLevel = PrintingLevel.Printing
                            PrintNextLabel()
                            UpdateStationStatus()
                        End If
                    Else
                        If _multiPrintRun.IsDone Then
                            _printingLevel = PrintingLevel.PrintComplete
                            lblPrintStatus.ForeColor = Color.Black
                            ShowMultiPrintStatusPanel("Print complete.  Press OK button to print additional labels. ", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
                            btnPrintPause.Enabled = False
                            btnPrintCancel.Enabled = False
                        Else
                            lblPrintStatus.ForeColor = Color.Black
                            HideMultiPrintStatusPanel()
                            ResetControlsToIdle(False)
                        End If
                    End If
                Else
                    'Not complete
                    lblPrintingLabels.Text = String.Format("Printing label {0} of {1}...", CurrentPrintRunRecord.PrintedQty + 1, CurrentPrintRunRecord.QtyToPrint)
                    ' Only a Printing level continues the chain, which is how Pause and Cancel
                    ' stop it after the label in flight.
                    If _printingLevel = PrintingLevel.Printing Then PrintNextLabel()
                End If
            Else
                AppLogger.LogMsg(LogLevel.Debug, "Encoding failed --> {0}", If(PrintLogRecord Is Nothing, "", PrintLogRecord.ToString))
                ' PrintedQty is not increased, so a Retry from the panel sends another label for
                ' the same count.
                _printingLevel = PrintingLevel.EncodingFailed
                lblPrintStatus.ForeColor = Color.Red
                ShowMultiPrintStatusPanel("Encoding failed, check if EPC is already present in the label roll.", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button3, MessageBoxOptions.ServiceNotification)
            End If
        Else
            'Handle Print Failure
            _printingLevel = PrintingLevel.PrinterFailed
            lblPrintStatus.ForeColor = Color.Red
            ShowMultiPrintStatusPanel("Printer has failed, check printer and/or cable connection.", MessageBoxButtons.RetryCancel, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
            btnPrintPause.Enabled = False
            btnPrintCancel.Enabled = False

        End If
        ' The grid shows the same record objects, so it is redrawn to show the new counts and
        ' status.
        gvwRunItems.RefreshData()


    End Sub


#End Region

#Region "MultiPrintControls"
    ''' <summary>
    ''' Stores the message parameters for LoadPanel, then shows the notification panel in front of
    ''' the print controls.
    ''' </summary>
    Private Sub ShowMultiPrintStatusPanel(sMsg As String, eButtons As MessageBoxButtons, eIcon As MessageBoxIcon, eDefBtn As MessageBoxDefaultButton, eOptions As MessageBoxOptions)
        _messageBoxMsg = sMsg
        _messageBoxButtons = eButtons
        _messageBoxIcon = eIcon
        _messageBoxDefaultButton = eDefBtn
        _messageBoxOptions = eOptions

        LoadPanel()
        Me.pnlPrintStatusNotification.BringToFront()
        Me.pnlPrintStatusNotification.Visible = True
    End Sub

    Private Sub HideMultiPrintStatusPanel()
        pnlPrintStatusNotification.Visible = False
    End Sub

#End Region

    ''' <summary>
    ''' Sends one print observation for a good label to the core client, which stages it. The
    ''' warehouse and run come from the current record and the timestamp is local time.
    ''' </summary>
    Private Sub AddTagToStagingTable(tag As IAWCTag)
        ' Needed for the staging tables
        Dim obs As New TagObservation
        obs.Timestamp = DateTime.Now
        obs.Warehouse = CurrentPrintRunRecord.Warehouse
        obs.RunNumber = CurrentPrintRunRecord.RunNumber
        obs.StationName = App.Configuration.StationName
        obs.ObsType = TagObservation.ObservationType.Print
        obs.ReaderId = 1    ' kiosks here always is 1
        obs.Antenna = 1     ' kiosks here always is 1
        ' Cast from the parsed AWC tag, so the tag type must also be an EPCEncoding.
        obs.TagId = CType(tag, EPCEncoding)

        CWSCore.LogTagObservation(obs)
    End Sub

#Region "MessagePanelHandlers"
    Protected Sub LoadPanel()
        lblIcon.ImageIndex = GetIconImageIndex(_messageBoxIcon)
        lblPrintStatus.Text = _messageBoxMsg
        lblPrintStatus.TextAlign = GetTextAlign(_messageBoxOptions)
        SetButtons(_messageBoxButtons, _messageBoxDefaultButton)
    End Sub

    ''' <summary>
    ''' The action comes from the clicked button's DialogResult, not from which button it is,
    ''' because SetButtons gives the buttons different results for each layout. PrintComplete treats
    ''' any button as done and clears the fields. A failure's Cancel keeps the fields for the next
    ''' record, and Retry returns to Printing and sends a label for the current record.
    ''' </summary>
    Private Sub MessagePanelButtonClick(sender As Object, e As EventArgs) Handles btnPrintStatusCancel.Click, btnPrintStatusOK.Click, btnPrintStatusResume.Click
        Dim Result As DialogResult = DirectCast(sender, SimpleButton).DialogResult
        Select Case _printingLevel
            Case PrintingLevel.PrintComplete
                HideMultiPrintStatusPanel()
                ResetControlsToIdle()

            Case PrintingLevel.EncodingFailed
                Select Case Result
                    Case DialogResult.Cancel
                        ResetControlsToIdle(False)
                        HideMultiPrintStatusPanel()
                    Case DialogResult.Retry
                        'reprint same label
                        _printingLevel = PrintingLevel.Printing
                        btnPrintPause.Enabled = True
                        btnPrintCancel.Enabled = True
                        PrintNextLabel()
                        HideMultiPrintStatusPanel()
                End Select

            Case PrintingLevel.PrinterFailed
                Select Case Result
                    Case DialogResult.Cancel
                        ResetControlsToIdle(False)
                        HideMultiPrintStatusPanel()
                    Case DialogResult.Retry
                        _printingLevel = PrintingLevel.Printing
                        btnPrintPause.Enabled = True
                        btnPrintCancel.Enabled = True
                        PrintNextLabel()
                        HideMultiPrintStatusPanel()
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Fills the three button slots from the right. For RetryCancel, 3 - 2 = 1, so the Cancel-named
    ''' button shows "Retry" and the OK-named button shows "Cancel". For OK only, the single slot 2
    ''' is used. The default button index counts from the first visible button.
    ''' </summary>
    Private Sub SetButtons(eButtons As MessageBoxButtons, eDefBtn As MessageBoxDefaultButton)
        Dim Buttons As SimpleButton() = New SimpleButton() {btnPrintStatusResume, btnPrintStatusCancel, btnPrintStatusOK}
        For Each Ctrl In Buttons
            Ctrl.Visible = False
        Next

        Dim liDRs As List(Of DialogResult) = GetDialogResultList(_messageBoxButtons)
        Dim nDefaultButton As Integer = GetDefaultButton(_messageBoxDefaultButton)
        Dim firstCtrlPlaced As Integer = Buttons.Length - liDRs.Count

        For i As Integer = 0 To liDRs.Count - 1
            Dim CurrentBtn As SimpleButton = Buttons(firstCtrlPlaced + i)
            CurrentBtn.Text = GetDialogResultText(liDRs(i))
            CurrentBtn.DialogResult = liDRs(i)
            CurrentBtn.Visible = True
            If i = nDefaultButton Then CurrentBtn.Select()
        Next
    End Sub

    ''' <summary>
    ''' Asterisk has the same value as Information, Warning the same as Exclamation and Error the
    ''' same as Hand and Stop, so each pair maps to one image. Any other icon falls back to the
    ''' error image.
    ''' </summary>
    Private Shared Function GetIconImageIndex(eIcon As MessageBoxIcon) As Integer
        Select Case eIcon
            Case MessageBoxIcon.Asterisk : Return ICON_INFORMATION
            Case MessageBoxIcon.Error : Return ICON_ERROR
            Case MessageBoxIcon.Warning : Return ICON_WARNING
            Case MessageBoxIcon.None : Return ICON_NONE
            Case MessageBoxIcon.Question : Return ICON_QUESTION
            Case Else : Return ICON_ERROR
        End Select
    End Function

    ''' <summary>
    ''' The order of the list is the left-to-right order of the visible buttons; unknown values give
    ''' a single OK.
    ''' </summary>
    Private Shared Function GetDialogResultList(eButtons As MessageBoxButtons) As List(Of DialogResult)
        Dim liDRs As New List(Of DialogResult)
        Select Case eButtons
            Case MessageBoxButtons.YesNoCancel
                liDRs.Add(DialogResult.Yes)
                liDRs.Add(DialogResult.No)
                liDRs.Add(DialogResult.Cancel)
            Case MessageBoxButtons.YesNo
                liDRs.Add(DialogResult.Yes)
                liDRs.Add(DialogResult.No)
            Case MessageBoxButtons.RetryCancel
                liDRs.Add(DialogResult.Retry)
                liDRs.Add(DialogResult.Cancel)
            Case MessageBoxButtons.AbortRetryIgnore
                liDRs.Add(DialogResult.Abort)
                liDRs.Add(DialogResult.Retry)
                liDRs.Add(DialogResult.Cancel)
            Case MessageBoxButtons.OK
                liDRs.Add(DialogResult.OK)
            Case MessageBoxButtons.OKCancel
                liDRs.Add(DialogResult.OK)
                liDRs.Add(DialogResult.Cancel)
            Case Else   'MessageBoxButtons.OK
                liDRs.Add(DialogResult.OK)
        End Select
        Return liDRs
    End Function

    ''' <summary>
    ''' Turns the default button choice into a position among the visible buttons: Button1 is 0,
    ''' Button2 is 1, Button3 is 2, anything else 0.
    ''' </summary>
    Private Shared Function GetDefaultButton(eDefBtn As Integer) As Integer
        Select Case eDefBtn
            Case MessageBoxDefaultButton.Button1 : Return 0
            Case MessageBoxDefaultButton.Button2 : Return 1
            Case MessageBoxDefaultButton.Button3 : Return 2
            Case Else : Return 0
        End Select
    End Function

    Private Shared Function GetDialogResultText(eResult As DialogResult) As String
        Select Case eResult
            Case DialogResult.Abort : Return "Abort"
            Case DialogResult.Cancel : Return "Cancel"
            Case DialogResult.Ignore : Return "Ignore"
            Case DialogResult.No : Return "No"
            Case DialogResult.None : Return ""
            Case DialogResult.OK : Return "OK"
            Case DialogResult.Retry : Return "Retry"
            Case DialogResult.Yes : Return "Yes"
            Case Else : Return ""
        End Select
    End Function

    ''' <summary>
    ''' Right alignment is used only when the RightAlign flag is set; the print code passes
    ''' ServiceNotification, which gives left alignment.
    ''' </summary>
    Private Shared Function GetTextAlign(eOptions As MessageBoxOptions) As ContentAlignment
        If (eOptions And MessageBoxOptions.RightAlign) <> 0 Then
            Return ContentAlignment.TopRight
        Else
            Return ContentAlignment.TopLeft
        End If
    End Function
#End Region

#End Region

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Runs the result handler directly with a fixed reply string, taking the same path as a
        ' result marshalled from the printer.
        HandleSuccessfulPrint(True, "32_H=999999999999:32_F=*CALC-NOS*:34_P=10053919:08_Q=2:04_W=4:16_L=8")
    End Sub

#End Region


    ''' <summary>
    ''' Handler with an empty body; clicking does nothing.
    ''' </summary>
    Private Sub btnValidateTagsStartStop_Click(sender As Object, e As EventArgs) Handles btnValidateTagsStartStop.Click

    End Sub

End Class
