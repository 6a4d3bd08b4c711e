' Loads the application configuration into the options form, checks the edited values and writes
' them back. PopulateConfigToForm fills the controls, hands the checked text boxes to mValidator
' and records a baseline connection string in _TempSnapshotConnectionString. ValidateForm asks
' mValidator about each control and compares that baseline with a freshly built string. SaveForm
' then copies the controls into App.Configuration, so it expects ValidateForm to have passed. The
' buttons in tlpMenu pick tab pages through a shared name pattern, and mCurrentProcCode carries
' the chosen menu code from display to save.
Imports System.Data.SqlClient
Imports RenleTro
Imports RenleTro.Windows.Forms

Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

#Region "Company Tab"

    Private Sub PopulateConfigToForm()
        mValidator.AddNotBlank(txtCoreEndpointName, App.Configuration.CoreEndpointName)
        mValidator.AddNotBlank(txtStationName, App.Configuration.StationName)

        cbUMILabels.Checked = App.Configuration.LabelTagUMIBitSet
        ' The configured filter value is used directly as the list index, so the combo items must
        ' be ordered to match the values from 0 upward.
        cboFilterValue.SelectedIndex = App.Configuration.AWC96_FilterValue
        txtMfrCode.Text = App.Configuration.AWC96_MfrCode.ToString
        ' Plant code and station id are given an allowed range of 1 to 31 through mValidator;
        ' ValidateForm later asks it whether each is valid.
        mValidator.AddUInteger(txtPlantCode, App.Configuration.AWC96_PlantCode, 1, 31, False, False)
        mValidator.AddUInteger(txtStationId, App.Configuration.AWC96_StationId, 1, 31, False, False)
        ' The code is kept in a field because the button only shows a label, and
        ' UpdateProcCodeDisplay may reset an unknown value to 0.
        mCurrentProcCode = App.Configuration.AWC96_ProcCode
        Me.UpdateProcCodeDisplay(mCurrentProcCode)
        ' Only the time of day matters, so today's date is added to make a DateTime the picker can
        ' show; ValidateForm and SaveForm read back only TimeOfDay.
        dtpShift1StartTime.Value = DateTime.Now.Date.Add(App.Configuration.Shift1StartTime)
        dtpShift2StartTime.Value = DateTime.Now.Date.Add(App.Configuration.Shift2StartTime)
        dtpShift3StartTime.Value = DateTime.Now.Date.Add(App.Configuration.Shift3StartTime)
        ' FindString returns -1 when no entry starts with the stored serial number, which leaves
        ' nothing selected.
        cboRG900SerialNumber.SelectedIndex = cboRG900SerialNumber.FindString(App.Configuration.RG900_SerialNumber)
        mValidator.AddDouble(txtRFIDPower, App.Configuration.RG900_TxPower_dBm, 5.0, 23.0, 5, False, False)
        mValidator.AddIPAddress(txtZebraPrinterIPAddress, App.Configuration.PrinterIPAddress)
        ' A model other than the two handled here leaves both options as they were.
        If App.Configuration.PrinterModel = "ZT410" Then
            optZT410.Checked = True
            optZT411.Checked = False
        ElseIf App.Configuration.PrinterModel = "ZT411" Then
            optZT410.Checked = False
            optZT411.Checked = True
        End If

        mValidator.AddNotBlank(txtSnapShotSQLDataSource, App.Configuration.SQLDataSource)
        mValidator.AddNotBlank(txtSnapshotInitialCatalog, App.Configuration.SQLInitialCatalog)
        ' The pattern allows only an identifier that starts with a letter or underscore: "Snap_1"
        ' passes, while "1Snap" and "dbo.Snap" fail.
        mValidator.AddCustomRegEx(txtSnapshotTableName, App.Configuration.SQLTableName, "^[A-Za-z_][A-Za-z0-9_]*$", False)
        ' The checkbox is the inverse of integrated security. When its value changes,
        ' HandleUseSQLLoginChanged runs and registers or removes the user and password boxes.
        cbSnapshotUseSQLLogin.Checked = (Not App.Configuration.SQLIntegratedSecurity)
        ' This must come after every snapshot control is filled, so the baseline matches the
        ' loaded values and ValidateForm only reacts to later edits or an untested change.
        _TempSnapshotConnectionString = BuildSnapshotConnectionString()
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure, which shows a message, switches
    ''' to the tab holding the control and focuses it. Returns True only when every check passes.
    ''' </summary>
    Private Function ValidateForm() As Boolean
        ' Start times must rise strictly within one day, with no wrap past midnight. For example,
        ' 06:00, 14:00 and 22:00 pass, but a third shift at 02:00 fails because 14:00 >= 02:00.
        If dtpShift1StartTime.Value.TimeOfDay >= dtpShift2StartTime.Value.TimeOfDay Then
            BigMessageBox.Show("Shift 2 must start after Shift 1", "Company", MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1, 0)
            dtpShift2StartTime.Focus()
            Return False
        ElseIf dtpShift2StartTime.Value.TimeOfDay >= dtpShift3StartTime.Value.TimeOfDay Then
            BigMessageBox.Show("Shift 3 must start after Shift 2", "Company", MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1, 0)
            dtpShift3StartTime.Focus()
            Return False
        End If

        If Not mValidator.IsControlValid(txtCoreEndpointName) Then
            BigMessageBox.Show("Facility must be specified", "Company", MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1, 0)
            tbcPanels.SelectedTab = tbcPanels.TabPages("tabGeneral")
            txtCoreEndpointName.Select()
            Return False
        ElseIf Not mValidator.IsControlValid(txtPlantCode) Then
            BigMessageBox.Show("Plant Code must be valid", "Company", MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1, 0)
            tbcPanels.SelectedTab = tbcPanels.TabPages("tabTagData")
            txtPlantCode.Select()
            Return False
        ElseIf Not mValidator.IsControlValid(txtStationId) Then
            BigMessageBox.Show("Station ID must be valid", "Company", MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1, 0)
            tbcPanels.SelectedTab = tbcPanels.TabPages("tabTagData")
            txtStationId.Select()
            Return False
        ElseIf Not mValidator.IsControlValid(txtZebraPrinterIPAddress) Then
            BigMessageBox.Show("Zebra Printer IP Address must be valid", "Company", MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1, 0)
            tbcPanels.SelectedTab = tbcPanels.TabPages("tabZebra")
            txtZebraPrinterIPAddress.Select()
            Return False
        ElseIf Not mValidator.IsControlValid(txtRFIDPower) Then
            BigMessageBox.Show("RF-ID Power must be valid", "Company", MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1, 0)
            tbcPanels.SelectedTab = tbcPanels.TabPages("tabRG900")
            txtRFIDPower.Select()
            Return False
        End If

        ' A bad server or database name is only a warning. The dialog appears only when the
        ' control is invalid, answering Yes lets the chain go on, and any other answer returns
        ' False.
        If Not mValidator.IsControlValid(txtSnapShotSQLDataSource) AndAlso MessageBox.Show("Snapshot SQL Server is invalid." & Environment.NewLine & "Data will not be sent to CabinetTRACK.", _
                           "Snapshot", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> DialogResult.Yes Then
            tbcPanels.SelectedTab = tbcPanels.TabPages("tabDatabase")
            txtSnapShotSQLDataSource.Select()
            Return False
        ElseIf Not mValidator.IsControlValid(txtSnapshotInitialCatalog) AndAlso MessageBox.Show("Snapshot SQL Database name is invalid." & Environment.NewLine & "Data will not be sent to CabinetTRACK.", _
                           "Snapshot", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> DialogResult.Yes Then
            tbcPanels.SelectedTab = tbcPanels.TabPages("tabDatabase")
            txtSnapshotInitialCatalog.Select()
            Return False
        ElseIf Not mValidator.IsControlValid(txtSnapshotTableName) Then
            MessageBox.Show("Snapshot SQL Table name is invalid.", "Company", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            tbcPanels.SelectedTab = tbcPanels.TabPages("tabDatabase")
            txtSnapshotTableName.Select()
            Return False
        Else
            ' User and password are checked only for SQL login, matching HandleUseSQLLoginChanged,
            ' which registers them with mValidator only in that case.
            If cbSnapshotUseSQLLogin.Checked Then
                If Not mValidator.IsControlValid(txtSnapshotSQLUser) Then
                    MessageBox.Show("Snapshot SQL User is invalid.", "Company", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                    tbcPanels.SelectedTab = tbcPanels.TabPages("tabDatabase")
                    txtSnapshotSQLUser.Select()
                    Return False
                ElseIf Not mValidator.IsControlValid(txtSnapshotSQLPassword) Then
                    MessageBox.Show("Snapshot SQL Password is invalid.", "Company", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                    tbcPanels.SelectedTab = tbcPanels.TabPages("tabDatabase")
                    txtSnapshotSQLPassword.Select()
                    Return False
                End If
            End If
            ' A changed connection string needs confirmation unless TestSqlConnectionString
            ' succeeded with the current values, because a successful test replaces the baseline
            ' and this comparison then finds no difference.
            If _TempSnapshotConnectionString <> BuildSnapshotConnectionString() AndAlso BigMessageBox.Show("Some of the Snapshot parameters have changed." & Environment.NewLine & "Do you wish to save and proceed?", _
                               "Snapshot", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, 0) <> DialogResult.Yes Then
                tbcPanels.SelectedTab = tbcPanels.TabPages("tabDatabase")
                txtSnapShotSQLDataSource.Select()
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' The CByte and CDbl conversions rely on ValidateForm having run first; text that is not
    ''' numeric, or outside 0–255 for CByte, would throw here.
    ''' </summary>
    Private Sub SaveForm()
        App.Configuration.CoreEndpointName = Me.txtCoreEndpointName.Text
        App.Configuration.StationName = Me.txtStationName.Text

        App.Configuration.LabelTagUMIBitSet = Me.cbUMILabels.Checked
        App.Configuration.AWC96_FilterValue = CByte(cboFilterValue.SelectedIndex)
        App.Configuration.AWC96_PlantCode = CByte(txtPlantCode.Text)
        App.Configuration.AWC96_StationId = CByte(txtStationId.Text)
        App.Configuration.AWC96_ProcCode = mCurrentProcCode

        ' Seconds are dropped before storing, so a picker showing 06:30:45 saves 06:30:00.
        App.Configuration.Shift1StartTime = GetHoursAndMinutes(dtpShift1StartTime.Value.TimeOfDay)
        App.Configuration.Shift2StartTime = GetHoursAndMinutes(dtpShift2StartTime.Value.TimeOfDay)
        App.Configuration.Shift3StartTime = GetHoursAndMinutes(dtpShift3StartTime.Value.TimeOfDay)
        App.Configuration.RG900_SerialNumber = cboRG900SerialNumber.Text
        App.Configuration.RG900_TxPower_dBm = CDbl(txtRFIDPower.Text)
        App.Configuration.PrinterIPAddress = Me.txtZebraPrinterIPAddress.Text

        ' If neither option is checked, PrinterModel keeps its previous value.
        If optZT410.Checked Then
            App.Configuration.PrinterModel = "ZT410"
        End If
        If Me.optZT411.Checked Then
            App.Configuration.PrinterModel = "ZT411"
        End If

        App.Configuration.SQLDataSource = Me.txtSnapShotSQLDataSource.Text
        App.Configuration.SQLInitialCatalog = Me.txtSnapshotInitialCatalog.Text
        App.Configuration.SQLIntegratedSecurity = Not Me.cbSnapshotUseSQLLogin.Checked
        App.Configuration.SQLTableName = Me.txtSnapshotTableName.Text
        ' Integrated security stores empty credentials, so no earlier user or password is kept
        ' with it.
        If Me.cbSnapshotUseSQLLogin.Checked Then
            App.Configuration.SQLUser = Me.txtSnapshotSQLUser.Text
            App.Configuration.SQLPassword = Me.txtSnapshotSQLPassword.Text
        Else
            App.Configuration.SQLUser = ""
            App.Configuration.SQLPassword = ""
        End If

        App.Configuration.Write()
    End Sub

#End Region

#Region "Tab Panel"

    Private Sub ShowSelectedTabPage(b As System.Windows.Forms.Button)
        If b IsNot Nothing Then
            ' Buttons map to pages by name. The first three characters are replaced with "tab", so
            ' btnZebra selects tabZebra.
            Dim tp As TabPage = TryCast(FindControl(tbcPanels, "tab" & b.Name.Substring(3)), TabPage)
            Me.ShowSelectedTabPage(tp, b)
        End If
    End Sub

    ''' <summary>
    ''' Does nothing for a null page or the page already shown. When called without a button, it
    ''' finds the button through the reverse name mapping; the heading falls back to "Options" if no
    ''' button is found.
    ''' </summary>
    Private Sub ShowSelectedTabPage(tp As TabPage, b As System.Windows.Forms.Button)
        If tp IsNot Nothing AndAlso Not tp.Equals(CurrentTabPage) Then
            Me.tbcPanels.SelectedTab = tp
            CurrentTabPage = tp
            If b Is Nothing Then
                b = GetTabButton(tlpMenu, GetTabButtonName(tp))
            End If
            If b IsNot Nothing Then
                Me.lblOptionName.Text = b.Text & " Options"
            Else
                Me.lblOptionName.Text = "Options"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns Nothing both for a missing panel and when no Button of that name exists.
    ''' </summary>
    Private Function GetTabButton(l As TableLayoutPanel, Name As String) As Button
        If l Is Nothing Then Return Nothing
        Return TryCast(FindControl(l, Name), Button)
    End Function

    ''' <summary>
    ''' Checks all direct children first, then searches each child's subtree in order, returning the
    ''' first match or Nothing. A direct child therefore wins over a deeper control with the same
    ''' name.
    ''' </summary>
    Private Function FindControl(c As Control, Name As String) As Control
        For Each ctl As Control In c.Controls
            If (ctl.Name = Name) Then
                Return ctl
            End If
        Next
        For Each ctl As Control In c.Controls
            Dim r As Control = FindControl(ctl, Name)
            If r IsNot Nothing Then Return r
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' This is the reverse of the button-to-page mapping, so tabZebra gives btnZebra; the page name
    ''' must have at least three characters.
    ''' </summary>
    Private Function GetTabButtonName(tp As TabPage) As String
        Return "btn" & tp.Name.Substring(3)
    End Function

    ''' <summary>
    ''' All menu buttons share this handler; sender is the clicked button.
    ''' </summary>
    Private Sub HandleTabButtonClick(sender As Object, e As EventArgs) Handles btnGeneral.Click, btnDatabase.Click, btnZebra.Click, btnSecurity.Click,
        btnTagData.Click, btnShifts.Click, btnRG900.Click
        SelectTabButton(TryCast(sender, Button))
    End Sub

    ''' <summary>
    ''' Every control in tlpMenu is reset to the default colour before the chosen one is
    ''' highlighted. DirectCast requires that panel to hold only buttons, otherwise it throws
    ''' InvalidCastException.
    ''' </summary>
    Private Sub SelectTabButton(b As Button)
        For Each c In tlpMenu.Controls
            DirectCast(c, Button).BackColor = SystemColors.Control
        Next
        If b IsNot Nothing Then
            b.BackColor = Color.LightGreen
            ShowSelectedTabPage(b)
        End If
    End Sub

#End Region

#Region "Connection Test"

    ''' <summary>
    ''' Opening and closing the connection proves the string works. Only on success does it become
    ''' the new baseline, so ValidateForm stops asking about those parameters. Failures show the
    ''' message without changing the baseline.
    ''' </summary>
    Private Sub TestSqlConnectionString(ConnectionString As String)
        Try
            Using sc As New SqlConnection
                sc.ConnectionString = ConnectionString
                sc.Open()
                sc.Close()
            End Using
            _TempSnapshotConnectionString = ConnectionString
            MessageBox.Show("Connection succeeded",
                            "Test Connection", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As SqlException
            MessageBox.Show(ex.Message, "Error Connecting to Database", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region "Controls"

    ''' <summary>
    ''' Keeps hours and minutes and drops seconds and fractions, so 22:15:59.5 becomes 22:15:00.
    ''' </summary>
    Private Shared Function GetHoursAndMinutes(v As TimeSpan) As TimeSpan
        Return New TimeSpan(v.Hours, v.Minutes, 0)
    End Function


    ''' <summary>
    ''' Going past the maximum wraps around to the minimum. For example, with a range of 1 to 60,
    ''' pressing up at 60 gives 1.
    ''' </summary>
    Private Sub HandleScanTimeUp(sender As Object, e As EventArgs) Handles btnUpActivityTimeout.Click
        Dim newValue As Decimal = nudScanTime.Value + 1
        If newValue > nudScanTime.Properties.MaxValue Then
            nudScanTime.Value = nudScanTime.Properties.MinValue
        Else
            nudScanTime.Value = newValue
        End If
    End Sub

    ''' <summary>
    ''' This mirrors the up button: going below the minimum wraps to the maximum.
    ''' </summary>
    Private Sub HandleScanTimeDown(sender As Object, e As EventArgs) Handles btnDownActivityTimeout.Click
        Dim newValue As Decimal = nudScanTime.Value - 1
        If newValue < nudScanTime.Properties.MinValue Then
            nudScanTime.Value = nudScanTime.Properties.MaxValue
        Else
            nudScanTime.Value = newValue
        End If
    End Sub

    Private Sub ShowProcCodeMenu(sender As Object, e As EventArgs) Handles btnExpProcCode.Click
        ' The button's bottom-left corner is converted to screen coordinates so the menu opens
        ' just below the button.
        cmsMenu.Show(btnExpProcCode.PointToScreen(New Point(0, btnExpProcCode.Height)), ToolStripDropDownDirection.BelowRight)
    End Sub

    Private Sub SelectWhiteWood(sender As Object, e As EventArgs) Handles WhiteWoodToolStripMenuItem.Click
        ' Each menu item sets its code and refreshes the button text; SaveForm stores this field.
        mCurrentProcCode = 0
        UpdateProcCodeDisplay(mCurrentProcCode)
    End Sub

    Private Sub SelectStained(sender As Object, e As EventArgs) Handles StainedToolStripMenuItem.Click
        mCurrentProcCode = 1
        UpdateProcCodeDisplay(mCurrentProcCode)
    End Sub

    Private Sub SelectFinished(sender As Object, e As EventArgs) Handles FinishedToolStripMenuItem.Click
        mCurrentProcCode = 2
        UpdateProcCodeDisplay(mCurrentProcCode)
    End Sub

    Private Sub SelectGlazed(sender As Object, e As EventArgs) Handles GlazedToolStripMenuItem.Click
        mCurrentProcCode = 3
        UpdateProcCodeDisplay(mCurrentProcCode)
    End Sub

    Private Sub SelectInsertPanel(sender As Object, e As EventArgs) Handles InsertPanelToolStripMenuItem.Click
        mCurrentProcCode = 7
        UpdateProcCodeDisplay(mCurrentProcCode)
    End Sub

    ''' <summary>
    ''' Turns the code into the button label. Codes other than 0, 1, 2, 3 and 7 show "White Wood"
    ''' and reset mCurrentProcCode to 0, so a stored 5 is saved back as 0.
    ''' </summary>
    Private Sub UpdateProcCodeDisplay(ProcCode As Byte)
        Select Case ProcCode
            Case 0
                btnExpProcCode.Text = "White Wood"
            Case 1
                btnExpProcCode.Text = "Stained"
            Case 2
                btnExpProcCode.Text = "Finished"
            Case 3
                btnExpProcCode.Text = "Glazed"
            Case 7
                btnExpProcCode.Text = "Insert Panel"
            Case Else
                btnExpProcCode.Text = "White Wood"
                mCurrentProcCode = 0
        End Select

    End Sub

    Private Sub PingPrinter(sender As Object, e As EventArgs) Handles btnPrinterPing.Click
        ' Ping runs on the UI thread and can block for up to its 5000 ms timeout, so the button is
        ' disabled for that time and re-enabled afterwards.
        btnPrinterPing.Enabled = False
        Ping(txtZebraPrinterIPAddress.Text)
        btnPrinterPing.Enabled = True
    End Sub

#End Region

#Region "SnapShot"

    ''' <summary>
    ''' The login panel is enabled only for SQL login, and the user and password boxes are checked
    ''' by mValidator only while it is selected.
    ''' </summary>
    Private Sub HandleUseSQLLoginChanged(sender As Object, e As EventArgs) Handles cbSnapshotUseSQLLogin.CheckedChanged
        pnlSnapshotSQLLogin.Enabled = cbSnapshotUseSQLLogin.Checked
        If cbSnapshotUseSQLLogin.Checked Then
            mValidator.AddNotBlank(txtSnapshotSQLUser, App.Configuration.SQLUser)
            mValidator.AddNotBlank(txtSnapshotSQLPassword, App.Configuration.SQLPassword)
        Else
            mValidator.RemoveControl(txtSnapshotSQLUser)
            mValidator.RemoveControl(txtSnapshotSQLPassword)
        End If
    End Sub

    ''' <summary>
    ''' The string is built from the current control text on each call, so any edit, even to user or
    ''' password, changes it. A 5-second connect timeout keeps the connection test short.
    ''' </summary>
    Private Function BuildSnapshotConnectionString() As String
        Dim builder As New SqlConnectionStringBuilder
        builder.ApplicationName = My.Application.Info.ProductName
        builder.ConnectTimeout = 5
        builder.DataSource = Me.txtSnapShotSQLDataSource.Text
        builder.InitialCatalog = Me.txtSnapshotInitialCatalog.Text
        If Not Me.cbSnapshotUseSQLLogin.Checked Then
            builder.IntegratedSecurity = True
        Else
            builder.IntegratedSecurity = False
            builder.UserID = Me.txtSnapshotSQLUser.Text
            builder.Password = Me.txtSnapshotSQLPassword.Text
        End If
        Return builder.ConnectionString
    End Function

#End Region

    ''' <summary>
    ''' The address is trimmed before sending. A non-success status reports the reply, and any
    ''' exception, such as a bad address, is shown in a message box instead of propagating.
    ''' </summary>
    Private Shared Sub Ping(TargetIP As String)
        Try
            Dim reply As System.Net.NetworkInformation.PingReply
            Using pingSender As New System.Net.NetworkInformation.Ping
                reply = pingSender.Send(TargetIP.Trim, 5000)
            End Using
            If reply.Status = System.Net.NetworkInformation.IPStatus.Success Then
                BigMessageBox.Show("Ping successful", "Ping", _
                           MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, 0)
            Else
                BigMessageBox.Show("Ping failed : " & reply.ToString, "Ping", _
                           MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, 0)
            End If
        Catch ex As Exception
            BigMessageBox.Show(ex.Message, "Error", _
                           MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, 0)
        End Try

    End Sub

    Private Sub OpenConfigFile(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles llbConfigFileName.LinkClicked
        ' The link text is treated as a file path and opened with the program the shell associates
        ' with it.
        Process.Start(llbConfigFileName.Text)
    End Sub

End Class
