' Sets up the options dialog, fills its lists and handles its buttons. The constructor stores the
' view-only flag, which OnLoad later reads to disable every tab page before loading the
' configuration into the controls. OnLoad lists attached FTDI devices and filter values, and
' attaches a FormValidator. OK saves only after ValidateForm succeeds. When validation moves focus
' to a bad control, the validator's event shows the tab page that holds it.
#Region "Imports"

Imports RenleTro.Utility
Imports RenleTro.FTDI
Imports RenleTro.RFID.ThingMagic

Imports RenleTro.CabineTRACK.PRITAVIK.Comm.PRITAVIKData


#End Region

Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form


#Region "Initialize Form"

    Public Sub New(ByVal ViewOnly As Boolean)
        Call InitializeComponent()
        Me.mViewOnly = ViewOnly
        btnTestConnection.Visible = False         ' Not needed
        Me.lblRG900Status.Text = Nothing
        Me.lblRG900Info.Text = Nothing
    End Sub

#End Region

#Region "Initialize Forms"

    ''' <summary>
    ''' Everything here, including MyBase.OnLoad, runs only when SearchList returns True. Otherwise
    ''' the base Load event is never raised and the controls stay unfilled.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        If RenleTro.Utility.Collections.SearchList(CInt(Byte.MaxValue), 76) Then

            MyBase.OnLoad(e)

            Me.llbConfigFileName.Text = App.Configuration.ConfigurationFileName
            For Each c As Control In Me.tbcPanels.TabPages
                c.Enabled = Not mViewOnly
            Next

            ' Force General panel to be 1st panel on load
            Me.CurrentTabPage = Nothing
            Me.ShowSelectedTabPage(Me.btnGeneral)
            Call SelectTabButton(Me.btnGeneral)

            Call Me.cboRG900SerialNumber.Items.Clear()
            Dim Devices As List(Of FTDI.DeviceInfo) = Nothing
            Dim sc As FTDI.StatusCode = 0

            If FTDIUSBPort.GetDeviceList(Devices, sc) Then
                For Each d As FTDI.DeviceInfo In Devices
                    ' ID carries the vendor ID in its high word and the product ID in its low
                    ' word. Only devices whose ID matches exactly are listed.
                    If d.ID = &H4030401 Then    ' USB HS-FIFO- VID=0403, PID=0401
                        ' Each match is added and then selected, so the last match found ends up
                        ' selected. If nothing matches, the list stays empty with no selection.
                        Me.cboRG900SerialNumber.SelectedIndex = Me.cboRG900SerialNumber.Items.Add(d.SerialNumber)
                    End If
                Next
            End If


            Me.cboFilterValue.Items.Clear()
            For Each fv As RenleTro.CabineTRACK.AWC.FilterValues In [Enum].GetValues(GetType(RenleTro.CabineTRACK.AWC.FilterValues))

                ' Enum members whose names start with resource string 1016 are left out. The rest
                ' are shown by their integer value, formatted with resource string 11826.
                If Not fv.ToString.StartsWith(App.SharedResource.GetString(1016)) Then
                    Call Me.cboFilterValue.Items.Add(String.Format(App.SharedResource.GetString(11826), CInt(fv)))
                End If
            Next

            '--Sets the FormValidator object control to the form to whom it will manage
            Me.mValidator = New RenleTro.Windows.Forms.FormValidator
            ' The handler is attached before PopulateConfigToForm runs, so the validator's focus
            ' events can already reach it during population.
            AddHandler Me.mValidator.MovingFocusToControl, AddressOf Me.mValidator_MovingFocusToControl

            Call PopulateConfigToForm()

        End If

    End Sub

#End Region

#Region "Button Events"

    Private Sub btnSetNewPassword_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSetNewPassword.Click

        ' The password change goes ahead only when SearchList returns False.
        If Not RenleTro.Utility.Collections.SearchList(Byte.MaxValue, 80) Then

            ' Only SHA-256 hashes are compared and stored. The typed current password is hashed
            ' and checked against the stored hash, and the new password is hashed before it is
            ' saved.
            If RenleTro.Utility.Security.EncryptStringSHA256(txtCurrentPassword.Text) = App.Configuration.InstalledResourceCode Then

                If txtNewPassword1.Text = txtNewPassword2.Text Then
                    ' The new hash is written to the configuration right away, before OK is
                    ' pressed, and the three boxes are then cleared.
                    App.Configuration.InstalledResourceCode = RenleTro.Utility.Security.EncryptStringSHA256(txtNewPassword1.Text)
                    App.Configuration.Write()
                    Me.txtCurrentPassword.Text = Nothing
                    Me.txtNewPassword1.Text = Nothing
                    Me.txtNewPassword2.Text = Nothing
                Else
                    RenleTro.Windows.Forms.BigMessageBox.Show(App.SharedResource.GetString(11852), App.SharedResource.GetString(4664), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
                End If

            Else
                RenleTro.Windows.Forms.BigMessageBox.Show(App.SharedResource.GetString(4626), App.SharedResource.GetString(4664), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
            End If

        End If

    End Sub

    Private Sub btnSnapshotTestSqlConnectionString_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSnapshotTestSqlConnectionString.Click
        btnSnapshotTestSqlConnectionString.Enabled = False
        Me.TestSqlConnectionString(Me.BuildSnapshotConnectionString())
        btnSnapshotTestSqlConnectionString.Enabled = True
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' If validation fails, DialogResult is not set, so the dialog stays open.
        If Me.ValidateForm = True Then
            Call SaveForm()
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

#End Region

#Region "FormValidator Events"

    '--mValidator object calls this function when control detects focus is invalid

    Public Sub mValidator_MovingFocusToControl(ByVal Ctrl As Control)
        '--Show the child (property) form where the focus is coming from
        Me.ShowSelectedTabPage(TryCast(Ctrl.Parent, TabPage), Nothing)
    End Sub

#End Region

    Private CurrentTabPage As System.Windows.Forms.TabPage = Nothing
    ''' <summary>
    ''' Set once in the constructor and read in OnLoad, where each tab page is enabled only when
    ''' this is False.
    ''' </summary>
    Private mViewOnly As Boolean = False
    Protected mCurrentProcCode As Byte = 0
    Private mCurrentProcName As String = ""
    Private _TempSnapshotConnectionString As String

End Class
