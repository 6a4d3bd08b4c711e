' Declares the controls of an options form, covering tag data codes, three shift start times, a
' printer address and model choice, a serial-number picker and a snapshot SQL connection, plus a
' few private state fields. Dispose releases the designer's component container before the base
' form tears down its own handle and child controls.
Imports System.IO.Ports
Imports CabineTRACK.Talvonia.Core
Imports DevExpress.XtraEditors
Imports RenleTro
Imports RenleTro.CabineTRACK.CWS

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose call (disposing True). On the
        ' finalizer path, other managed objects may already be gone and must not be touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths, so the form's window handle and child controls are
        ' freed even when there is no component container.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach to these controls with Handles clauses. Assigning a new
    ''' control to one of these fields moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents tabTagData As TabPage
    Friend WithEvents txtMfrCode As TextBox
    Friend WithEvents txtStationId As TextBox
    Friend WithEvents txtPlantCode As TextBox
    Friend WithEvents lblStationId As Label
    Friend WithEvents lblPlantCode As Label
    Friend WithEvents lblMfrCode As Label
    Friend WithEvents cboFilterValue As ComboBox
    Friend WithEvents lblFilterValue As Label
    Friend WithEvents btnSecurity As Button
    Friend WithEvents btnTagData As Button
    Friend WithEvents btnShifts As Button
    Friend WithEvents tabShifts As TabPage
    Friend WithEvents lblShift1StartTime As Label
    Friend WithEvents dtpShift1StartTime As DateTimePicker
    Friend WithEvents lblShift2StartTime As Label
    Friend WithEvents dtpShift2StartTime As DateTimePicker
    Friend WithEvents lblShift3StartTime As Label
    Friend WithEvents dtpShift3StartTime As DateTimePicker
    Friend WithEvents cbUMILabels As CheckBox
    Friend WithEvents txtZebraPrinterIPAddress As TextBox
    Friend WithEvents lblRG900SerialNumber As Label
    Friend WithEvents cboRG900SerialNumber As ComboBox
    Friend WithEvents btnPrinterPing As Button
    Friend WithEvents lblHostIPAdrs As Label
    Friend WithEvents txtCoreEndpointName As TextBox
    Friend WithEvents txtStationName As TextBox
    Friend WithEvents lblStationName As Label
    Friend WithEvents btnExpProcCode As Button
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents pnlSnapshotSQLLogin As Panel
    Friend WithEvents txtSnapshotSQLUser As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents txtSnapshotSQLPassword As TextBox
    Friend WithEvents btnSnapshotTestSqlConnectionString As Button
    Friend WithEvents cbSnapshotUseSQLLogin As CheckBox
    Friend WithEvents txtSnapshotInitialCatalog As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents txtSnapShotSQLDataSource As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents llbConfigFileName As LinkLabel
    Friend WithEvents txtSnapshotTableName As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents gbPrinterModel As GroupBox
    Friend WithEvents optZT411 As RadioButton
    Friend WithEvents optZT410 As RadioButton

    ''' <summary>
    ''' These plain Private fields are not WithEvents, so no Handles clause can bind to events
    ''' raised by tabHidden.
    ''' </summary>
    Private tabHidden As System.Windows.Forms.TabPage
    Private sOriginalValue As Boolean
    Private mValidator As RenleTro.Windows.Forms.FormValidator

    ''' <summary>
    ''' Protected rather than Private, so classes that inherit this form can reach the reader
    ''' control.
    ''' </summary>
    Protected mReaderCtrl As M5eControl
    Private mCultureInfo As String

End Class
