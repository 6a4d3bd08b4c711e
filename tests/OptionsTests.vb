Imports System.IO
Imports System.Reflection

''' <summary>
''' The Options form: load, refuse, save and the password change. Each test puts the
''' configuration back and removes the file it wrote.
''' </summary>
Public Class OptionsTests
    Implements IDisposable

    Private ReadOnly mSaved As New Dictionary(Of FieldInfo, Object)

    Public Sub New()
        StartStandIns()
        For Each f As FieldInfo In GetType(AppConfiguration).GetFields()
            mSaved(f) = f.GetValue(App.Configuration)
        Next
        App.Configuration.SQLDataSource = "127.0.0.1,11433"
        App.Configuration.SQLInitialCatalog = "Talvonia"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each kv In mSaved
            kv.Key.SetValue(App.Configuration, kv.Value)
        Next
        File.Delete(App.Configuration.ConfigurationFileName)
    End Sub

    Private Shared Function Open() As frmOptions
        Dim frm As New frmOptions(False)
        frm.Show()
        Return frm
    End Function

    Private Shared Function PressOK(frm As frmOptions) As List(Of String)
        Return WithDialogs(Sub() frm.btnOK.PerformClick(), Function(f) DialogResult.Yes)
    End Function

    <Fact>
    Public Sub LoadsTheConfigurationAndShowsEachTab()
        Using frm As frmOptions = Open()
            Assert.Equal("127.0.0.1", frm.txtZebraPrinterIPAddress.Text)
            Assert.Equal(App.Configuration.AWC96_PlantCode.ToString, frm.txtPlantCode.Text)
            Assert.Equal(App.Configuration.Shift2StartTime, frm.dtpShift2StartTime.Value.TimeOfDay)
            Assert.True(frm.optZT410.Checked)
            Assert.Same(frm.tabGeneral, frm.tbcPanels.SelectedTab)

            frm.btnZebra.PerformClick()
            Assert.Same(frm.tabZebra, frm.tbcPanels.SelectedTab)
            Assert.Equal(Color.LightGreen, frm.btnZebra.BackColor)
            Assert.Equal("Zebra Options", frm.lblOptionName.Text)

            frm.InsertPanelToolStripMenuItem.PerformClick()
            Assert.Equal("Insert Panel", frm.btnExpProcCode.Text)
        End Using
    End Sub

    <Fact>
    Public Sub OkRefusesInvalidValuesAndShowsTheirTab()
        Using frm As frmOptions = Open()
            frm.dtpShift2StartTime.Value = frm.dtpShift1StartTime.Value.AddHours(-1)
            Assert.Contains(PressOK(frm), Function(s) s.Contains("Shift 2 must start after Shift 1"))
            frm.dtpShift2StartTime.Value = DateTime.Today.Add(App.Configuration.Shift2StartTime)

            For Each c In {(frm.txtPlantCode, "0", "Plant Code must be valid", frm.tabTagData),
                           (frm.txtZebraPrinterIPAddress, "127.0.0", "Zebra Printer IP Address must be valid", frm.tabZebra),
                           (frm.txtRFIDPower, "30", "RF-ID Power must be valid", frm.tabRG900)}
                Dim Original As String = c.Item1.Text
                c.Item1.Text = c.Item2
                Assert.Contains(PressOK(frm), Function(s) s.Contains(c.Item3))
                Assert.Same(c.Item4, frm.tbcPanels.SelectedTab)
                c.Item1.Text = Original
            Next
            Assert.False(File.Exists(App.Configuration.ConfigurationFileName))
        End Using
    End Sub

    <Fact>
    Public Sub OkSavesValuesThatLoadAgain()
        Using frm As frmOptions = Open()
            frm.txtStationId.Text = "7"
            frm.optZT411.Checked = True
            frm.dtpShift3StartTime.Value = DateTime.Today.Add(New TimeSpan(23, 15, 42))
            Assert.Equal(RenleTro.RFID.ThingMagic.MercuryComm.SimulatedSerialNumber, frm.cboRG900SerialNumber.Text)
            PressOK(frm)
            Assert.Equal(DialogResult.OK, frm.DialogResult)
        End Using
        Dim Loaded As New AppConfiguration
        Assert.Equal(7, Loaded.AWC96_StationId)
        Assert.Equal("ZT411", Loaded.PrinterModel)
        Assert.Equal(New TimeSpan(23, 15, 0), Loaded.Shift3StartTime)
        Assert.Equal("127.0.0.1", Loaded.PrinterIPAddress)
        Assert.Equal(RenleTro.RFID.ThingMagic.MercuryComm.SimulatedSerialNumber, Loaded.RG900_SerialNumber)
    End Sub

    <Fact>
    Public Sub SecurityTabChangesThePassword()
        Using frm As frmOptions = Open()
            frm.btnSecurity.PerformClick()
            frm.txtCurrentPassword.Text = "wrong"
            Assert.Contains(WithDialogs(Sub() frm.btnSetNewPassword.PerformClick(), Function(f) DialogResult.OK), Function(s) s.Contains(App.SharedResource.GetString(4626)))

            frm.txtCurrentPassword.Text = ""
            frm.txtNewPassword1.Text = "new"
            frm.txtNewPassword2.Text = "other"
            Assert.Contains(WithDialogs(Sub() frm.btnSetNewPassword.PerformClick(), Function(f) DialogResult.OK), Function(s) s.Contains(App.SharedResource.GetString(11852)))

            frm.txtNewPassword2.Text = "new"
            frm.btnSetNewPassword.PerformClick()
        End Using
        Assert.Equal(RenleTro.Utility.Security.EncryptStringSHA256("new"), New AppConfiguration().InstalledResourceCode)
    End Sub

    <Fact>
    Public Sub OkRestartsThePrinterOnANewAddressAndRebuildsTheShiftBox()
        Dim frm As frmMainMultiple = OpenMainForm()
        Try
            Dim Times As TimeSpan() = {New TimeSpan(0, 1, 0), New TimeSpan(0, 2, 0), New TimeSpan(0, 3, 0)}
            WithDialogs(Sub() frm.mnuOptions.PerformClick(),
                        Function(f)
                            Dim Options As frmOptions = TryCast(f, frmOptions)
                            If Options IsNot Nothing Then
                                Options.txtZebraPrinterIPAddress.Text = "127.0.0.2"
                                Options.dtpShift1StartTime.Value = DateTime.Today.Add(Times(0))
                                Options.dtpShift2StartTime.Value = DateTime.Today.Add(Times(1))
                                Options.dtpShift3StartTime.Value = DateTime.Today.Add(Times(2))
                                Options.btnOK.PerformClick()
                            End If
                            Return DialogResult.OK
                        End Function)
            Dim Shift As New ShiftManager(Times(0), Times(1), Times(2))
            Assert.Equal(String.Format("{0}-{1}", Shift.CurrentShiftNum, Shift.CurrentStartShiftDateTime), frm.lblCurrentShift.Text)
            Dim Printer As PrinterControl = CType(GetType(frmMainMultiple).GetField("Printer", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(frm), PrinterControl)
            Assert.Equal("127.0.0.2", Printer.PrinterAddress)
            Assert.True(WaitFor(Function() frm.lblPrinterStatus.Text = "Not Connected"))
        Finally
            frm.Close()
        End Try
    End Sub

End Class
