<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMainMultiple
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim GridFormatRule1 As DevExpress.XtraGrid.GridFormatRule = New DevExpress.XtraGrid.GridFormatRule()
        Dim FormatConditionRuleValue4 As DevExpress.XtraEditors.FormatConditionRuleValue = New DevExpress.XtraEditors.FormatConditionRuleValue()
        Dim GridFormatRule2 As DevExpress.XtraGrid.GridFormatRule = New DevExpress.XtraGrid.GridFormatRule()
        Dim FormatConditionRuleValue1 As DevExpress.XtraEditors.FormatConditionRuleValue = New DevExpress.XtraEditors.FormatConditionRuleValue()
        Dim GridFormatRule3 As DevExpress.XtraGrid.GridFormatRule = New DevExpress.XtraGrid.GridFormatRule()
        Dim FormatConditionRuleValue2 As DevExpress.XtraEditors.FormatConditionRuleValue = New DevExpress.XtraEditors.FormatConditionRuleValue()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMainMultiple))
        Me.gcStatus = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblCoreStatus = New System.Windows.Forms.Label()
        Me.lblReaderStatus = New System.Windows.Forms.Label()
        Me.lblPrinterStatus = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.lblCurrentShift = New System.Windows.Forms.Label()
        Me.btnMenu = New System.Windows.Forms.Button()
        Me.XtraTabControl1 = New DevExpress.XtraTab.XtraTabControl()
        Me.tbpPrintLabels = New DevExpress.XtraTab.XtraTabPage()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.txtMfgNumber = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnPrintNext = New DevExpress.XtraEditors.SimpleButton()
        Me.gcRunNumbers = New DevExpress.XtraGrid.GridControl()
        Me.gvwRunItems = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colSequenceNumber = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMfgNumber = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colItemNumber = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPanelSize = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colOrderQty = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPrintQty = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtPrintRunNumber = New System.Windows.Forms.TextBox()
        Me.btnPrintAll = New DevExpress.XtraEditors.SimpleButton()
        Me.pnlPrintStatus = New System.Windows.Forms.Panel()
        Me.btnPrintCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.btnPrintPause = New DevExpress.XtraEditors.SimpleButton()
        Me.lblPrintingLabels = New System.Windows.Forms.Label()
        Me.ProgressBarControl1 = New DevExpress.XtraEditors.ProgressBarControl()
        Me.pnlPrintStatusNotification = New System.Windows.Forms.Panel()
        Me.btnPrintStatusOK = New DevExpress.XtraEditors.SimpleButton()
        Me.btnPrintStatusCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.btnPrintStatusResume = New DevExpress.XtraEditors.SimpleButton()
        Me.lblIcon = New System.Windows.Forms.Label()
        Me.lblPrintStatus = New System.Windows.Forms.Label()
        Me.tbpValidationScan = New DevExpress.XtraTab.XtraTabPage()
        Me.lblScanning = New System.Windows.Forms.Label()
        Me.lblValidateItemDescription = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtValidateRunNumber = New System.Windows.Forms.TextBox()
        Me.btnValidateTagsStartStop = New System.Windows.Forms.Button()
        Me.pnlObsInfo = New System.Windows.Forms.Panel()
        Me.lblValidateFullTagData = New System.Windows.Forms.Label()
        Me.lblTagData = New System.Windows.Forms.Label()
        Me.lblValidateFailCount = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblValidatePassCount = New System.Windows.Forms.Label()
        Me.lblCurPalletCount = New System.Windows.Forms.Label()
        Me.cmsMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabControl1.SuspendLayout()
        Me.tbpPrintLabels.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.gcRunNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvwRunItems, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPrintStatus.SuspendLayout()
        CType(Me.ProgressBarControl1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPrintStatusNotification.SuspendLayout()
        Me.tbpValidationScan.SuspendLayout()
        Me.pnlObsInfo.SuspendLayout()
        Me.cmsMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'gcStatus
        '
        Me.gcStatus.Caption = "Status"
        Me.gcStatus.FieldName = "Status"
        Me.gcStatus.Name = "gcStatus"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblCoreStatus, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblReaderStatus, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblPrinterStatus, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(5, 5)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 37.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 37.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(548, 37)
        Me.TableLayoutPanel1.TabIndex = 10
        '
        'lblCoreStatus
        '
        Me.lblCoreStatus.AutoSize = True
        Me.lblCoreStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCoreStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCoreStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCoreStatus.Location = New System.Drawing.Point(367, 0)
        Me.lblCoreStatus.Name = "lblCoreStatus"
        Me.lblCoreStatus.Size = New System.Drawing.Size(178, 37)
        Me.lblCoreStatus.TabIndex = 2
        Me.lblCoreStatus.Text = "lblCoreStatus"
        Me.lblCoreStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblReaderStatus
        '
        Me.lblReaderStatus.AutoSize = True
        Me.lblReaderStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblReaderStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblReaderStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReaderStatus.Location = New System.Drawing.Point(185, 0)
        Me.lblReaderStatus.Name = "lblReaderStatus"
        Me.lblReaderStatus.Size = New System.Drawing.Size(176, 37)
        Me.lblReaderStatus.TabIndex = 1
        Me.lblReaderStatus.Text = "lblReaderStatus"
        Me.lblReaderStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPrinterStatus
        '
        Me.lblPrinterStatus.AutoSize = True
        Me.lblPrinterStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPrinterStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPrinterStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrinterStatus.Location = New System.Drawing.Point(3, 0)
        Me.lblPrinterStatus.Name = "lblPrinterStatus"
        Me.lblPrinterStatus.Size = New System.Drawing.Size(176, 37)
        Me.lblPrinterStatus.TabIndex = 0
        Me.lblPrinterStatus.Text = "lblPrinterStatus"
        Me.lblPrinterStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.Location = New System.Drawing.Point(576, 27)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(60, 13)
        Me.lblVersion.TabIndex = 14
        Me.lblVersion.Text = "lblVersion"
        '
        'lblCurrentShift
        '
        Me.lblCurrentShift.AutoSize = True
        Me.lblCurrentShift.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCurrentShift.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrentShift.Location = New System.Drawing.Point(573, 5)
        Me.lblCurrentShift.Name = "lblCurrentShift"
        Me.lblCurrentShift.Size = New System.Drawing.Size(180, 18)
        Me.lblCurrentShift.TabIndex = 13
        Me.lblCurrentShift.Text = "lblCurrentShift"
        Me.lblCurrentShift.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnMenu
        '
        Me.btnMenu.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMenu.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnMenu.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMenu.Image = My.Resources.Resources.navigate_down
        Me.btnMenu.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMenu.Location = New System.Drawing.Point(837, 5)
        Me.btnMenu.Name = "btnMenu"
        Me.btnMenu.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnMenu.Size = New System.Drawing.Size(164, 44)
        Me.btnMenu.TabIndex = 12
        Me.btnMenu.Text = "MENU"
        Me.btnMenu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMenu.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnMenu.UseVisualStyleBackColor = False
        '
        'XtraTabControl1
        '
        Me.XtraTabControl1.Appearance.Options.UseTextOptions = True
        Me.XtraTabControl1.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.XtraTabControl1.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.XtraTabControl1.AppearancePage.Header.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.XtraTabControl1.AppearancePage.Header.Options.UseFont = True
        Me.XtraTabControl1.AppearancePage.Header.Options.UseTextOptions = True
        Me.XtraTabControl1.AppearancePage.Header.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.XtraTabControl1.AppearancePage.PageClient.Options.UseBackColor = True
        Me.XtraTabControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.XtraTabControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.XtraTabControl1.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Right
        Me.XtraTabControl1.Location = New System.Drawing.Point(0, 54)
        Me.XtraTabControl1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Style3D
        Me.XtraTabControl1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.XtraTabControl1.MultiLine = DevExpress.Utils.DefaultBoolean.[False]
        Me.XtraTabControl1.Name = "XtraTabControl1"
        Me.XtraTabControl1.SelectedTabPage = Me.tbpPrintLabels
        Me.XtraTabControl1.Size = New System.Drawing.Size(1008, 668)
        Me.XtraTabControl1.TabIndex = 15
        Me.XtraTabControl1.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tbpPrintLabels, Me.tbpValidationScan})
        Me.XtraTabControl1.TabPageWidth = 220
        '
        'tbpPrintLabels
        '
        Me.tbpPrintLabels.Appearance.PageClient.BackColor = System.Drawing.Color.White
        Me.tbpPrintLabels.Appearance.PageClient.Options.UseBackColor = True
        Me.tbpPrintLabels.Controls.Add(Me.Panel2)
        Me.tbpPrintLabels.Controls.Add(Me.pnlPrintStatus)
        Me.tbpPrintLabels.Name = "tbpPrintLabels"
        Me.tbpPrintLabels.Size = New System.Drawing.Size(1004, 636)
        Me.tbpPrintLabels.Text = "Print Labels"
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.txtMfgNumber)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.btnPrintNext)
        Me.Panel2.Controls.Add(Me.gcRunNumbers)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.txtPrintRunNumber)
        Me.Panel2.Controls.Add(Me.btnPrintAll)
        Me.Panel2.Location = New System.Drawing.Point(10, 7)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(984, 407)
        Me.Panel2.TabIndex = 5
        '
        'txtMfgNumber
        '
        Me.txtMfgNumber.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtMfgNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMfgNumber.Location = New System.Drawing.Point(506, 9)
        Me.txtMfgNumber.Name = "txtMfgNumber"
        Me.txtMfgNumber.Size = New System.Drawing.Size(173, 40)
        Me.txtMfgNumber.TabIndex = 13
        Me.txtMfgNumber.Text = "999999999999"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(405, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(95, 33)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "MFG #:"
        '
        'btnPrintNext
        '
        Me.btnPrintNext.Appearance.Font = New System.Drawing.Font("Tahoma", 18.0!)
        Me.btnPrintNext.Appearance.Options.UseFont = True
        Me.btnPrintNext.Location = New System.Drawing.Point(836, 6)
        Me.btnPrintNext.Name = "btnPrintNext"
        Me.btnPrintNext.Size = New System.Drawing.Size(145, 47)
        Me.btnPrintNext.TabIndex = 11
        Me.btnPrintNext.Text = "Print Next"
        '
        'gcRunNumbers
        '
        Me.gcRunNumbers.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gcRunNumbers.Location = New System.Drawing.Point(3, 56)
        Me.gcRunNumbers.MainView = Me.gvwRunItems
        Me.gcRunNumbers.Name = "gcRunNumbers"
        Me.gcRunNumbers.Size = New System.Drawing.Size(978, 346)
        Me.gcRunNumbers.TabIndex = 10
        Me.gcRunNumbers.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvwRunItems})
        '
        'gvwRunItems
        '
        Me.gvwRunItems.Appearance.HeaderPanel.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gvwRunItems.Appearance.HeaderPanel.Options.UseFont = True
        Me.gvwRunItems.Appearance.Row.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gvwRunItems.Appearance.Row.Options.UseFont = True
        Me.gvwRunItems.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colSequenceNumber, Me.colMfgNumber, Me.colItemNumber, Me.colPanelSize, Me.colOrderQty, Me.colPrintQty, Me.gcStatus})
        GridFormatRule1.ApplyToRow = True
        GridFormatRule1.Column = Me.gcStatus
        GridFormatRule1.Name = "New Rule: Cell value is NOT 999999999999 then Format"
        FormatConditionRuleValue4.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        FormatConditionRuleValue4.Appearance.Options.UseBackColor = True
        FormatConditionRuleValue4.Condition = DevExpress.XtraEditors.FormatCondition.Equal
        FormatConditionRuleValue4.Value1 = CType(1S, Short)
        GridFormatRule1.Rule = FormatConditionRuleValue4
        GridFormatRule2.ApplyToRow = True
        GridFormatRule2.Column = Me.gcStatus
        GridFormatRule2.Name = "New Rule: Cell value = 100 then Format"
        FormatConditionRuleValue1.Appearance.BackColor = System.Drawing.Color.LimeGreen
        FormatConditionRuleValue1.Appearance.Options.UseBackColor = True
        FormatConditionRuleValue1.Condition = DevExpress.XtraEditors.FormatCondition.Equal
        FormatConditionRuleValue1.Value1 = CType(2S, Short)
        GridFormatRule2.Rule = FormatConditionRuleValue1
        GridFormatRule3.ApplyToRow = True
        GridFormatRule3.Column = Me.gcStatus
        GridFormatRule3.Name = "New Rule: Cell value = 0 then Format"
        FormatConditionRuleValue2.Appearance.BackColor = System.Drawing.Color.White
        FormatConditionRuleValue2.Appearance.Options.UseBackColor = True
        FormatConditionRuleValue2.Condition = DevExpress.XtraEditors.FormatCondition.Equal
        FormatConditionRuleValue2.Value1 = CType(0S, Short)
        GridFormatRule3.Rule = FormatConditionRuleValue2
        Me.gvwRunItems.FormatRules.Add(GridFormatRule1)
        Me.gvwRunItems.FormatRules.Add(GridFormatRule2)
        Me.gvwRunItems.FormatRules.Add(GridFormatRule3)
        Me.gvwRunItems.GridControl = Me.gcRunNumbers
        Me.gvwRunItems.Name = "gvwRunItems"
        Me.gvwRunItems.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvwRunItems.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvwRunItems.OptionsBehavior.Editable = False
        Me.gvwRunItems.OptionsCustomization.AllowColumnMoving = False
        Me.gvwRunItems.OptionsCustomization.AllowFilter = False
        Me.gvwRunItems.OptionsCustomization.AllowSort = False
        Me.gvwRunItems.OptionsMenu.EnableColumnMenu = False
        Me.gvwRunItems.OptionsMenu.EnableFooterMenu = False
        Me.gvwRunItems.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvwRunItems.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvwRunItems.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.gvwRunItems.OptionsView.ShowGroupPanel = False
        Me.gvwRunItems.SortInfo.AddRange(New DevExpress.XtraGrid.Columns.GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.colSequenceNumber, DevExpress.Data.ColumnSortOrder.Ascending)})
        '
        'colSequenceNumber
        '
        Me.colSequenceNumber.AppearanceCell.Options.UseTextOptions = True
        Me.colSequenceNumber.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colSequenceNumber.AppearanceHeader.Options.UseTextOptions = True
        Me.colSequenceNumber.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colSequenceNumber.Caption = "Seq #"
        Me.colSequenceNumber.FieldName = "SequenceNumber"
        Me.colSequenceNumber.MinWidth = 72
        Me.colSequenceNumber.Name = "colSequenceNumber"
        Me.colSequenceNumber.Visible = True
        Me.colSequenceNumber.VisibleIndex = 0
        Me.colSequenceNumber.Width = 72
        '
        'colMfgNumber
        '
        Me.colMfgNumber.AppearanceCell.Options.UseTextOptions = True
        Me.colMfgNumber.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colMfgNumber.AppearanceHeader.Options.UseTextOptions = True
        Me.colMfgNumber.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colMfgNumber.Caption = "Mfg #"
        Me.colMfgNumber.DisplayFormat.FormatString = "f0"
        Me.colMfgNumber.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colMfgNumber.FieldName = "ManufacturerNumber"
        Me.colMfgNumber.MinWidth = 145
        Me.colMfgNumber.Name = "colMfgNumber"
        Me.colMfgNumber.Visible = True
        Me.colMfgNumber.VisibleIndex = 1
        Me.colMfgNumber.Width = 145
        '
        'colItemNumber
        '
        Me.colItemNumber.AppearanceCell.Options.UseTextOptions = True
        Me.colItemNumber.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colItemNumber.AppearanceHeader.Options.UseTextOptions = True
        Me.colItemNumber.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colItemNumber.Caption = "Item #"
        Me.colItemNumber.FieldName = "ItemNumber"
        Me.colItemNumber.MinWidth = 145
        Me.colItemNumber.Name = "colItemNumber"
        Me.colItemNumber.Visible = True
        Me.colItemNumber.VisibleIndex = 2
        Me.colItemNumber.Width = 145
        '
        'colPanelSize
        '
        Me.colPanelSize.Caption = "Panel Size"
        Me.colPanelSize.FieldName = "PanelSize"
        Me.colPanelSize.Name = "colPanelSize"
        Me.colPanelSize.Visible = True
        Me.colPanelSize.VisibleIndex = 3
        Me.colPanelSize.Width = 397
        '
        'colOrderQty
        '
        Me.colOrderQty.AppearanceCell.Options.UseTextOptions = True
        Me.colOrderQty.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colOrderQty.AppearanceHeader.Options.UseTextOptions = True
        Me.colOrderQty.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colOrderQty.Caption = "Order Qty."
        Me.colOrderQty.DisplayFormat.FormatString = "g"
        Me.colOrderQty.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colOrderQty.FieldName = "OrderQty"
        Me.colOrderQty.MinWidth = 120
        Me.colOrderQty.Name = "colOrderQty"
        Me.colOrderQty.Visible = True
        Me.colOrderQty.VisibleIndex = 4
        Me.colOrderQty.Width = 120
        '
        'colPrintQty
        '
        Me.colPrintQty.AppearanceCell.Options.UseTextOptions = True
        Me.colPrintQty.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colPrintQty.AppearanceHeader.Options.UseTextOptions = True
        Me.colPrintQty.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colPrintQty.Caption = "Print Qty."
        Me.colPrintQty.FieldName = "PrintedQty"
        Me.colPrintQty.MinWidth = 120
        Me.colPrintQty.Name = "colPrintQty"
        Me.colPrintQty.Visible = True
        Me.colPrintQty.VisibleIndex = 5
        Me.colPrintQty.Width = 120
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(188, 33)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "RUN NUMBER:"
        '
        'txtPrintRunNumber
        '
        Me.txtPrintRunNumber.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtPrintRunNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrintRunNumber.Location = New System.Drawing.Point(197, 9)
        Me.txtPrintRunNumber.Name = "txtPrintRunNumber"
        Me.txtPrintRunNumber.Size = New System.Drawing.Size(202, 40)
        Me.txtPrintRunNumber.TabIndex = 0
        Me.txtPrintRunNumber.Text = "Z1000000000"
        '
        'btnPrintAll
        '
        Me.btnPrintAll.Appearance.Font = New System.Drawing.Font("Tahoma", 18.0!)
        Me.btnPrintAll.Appearance.Options.UseFont = True
        Me.btnPrintAll.Location = New System.Drawing.Point(685, 6)
        Me.btnPrintAll.Name = "btnPrintAll"
        Me.btnPrintAll.Size = New System.Drawing.Size(145, 47)
        Me.btnPrintAll.TabIndex = 2
        Me.btnPrintAll.Text = "Print All"
        '
        'pnlPrintStatus
        '
        Me.pnlPrintStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlPrintStatus.Controls.Add(Me.btnPrintCancel)
        Me.pnlPrintStatus.Controls.Add(Me.btnPrintPause)
        Me.pnlPrintStatus.Controls.Add(Me.lblPrintingLabels)
        Me.pnlPrintStatus.Controls.Add(Me.ProgressBarControl1)
        Me.pnlPrintStatus.Controls.Add(Me.pnlPrintStatusNotification)
        Me.pnlPrintStatus.Enabled = False
        Me.pnlPrintStatus.Location = New System.Drawing.Point(10, 415)
        Me.pnlPrintStatus.Name = "pnlPrintStatus"
        Me.pnlPrintStatus.Size = New System.Drawing.Size(984, 215)
        Me.pnlPrintStatus.TabIndex = 4
        '
        'btnPrintCancel
        '
        Me.btnPrintCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPrintCancel.Appearance.Font = New System.Drawing.Font("Tahoma", 18.0!)
        Me.btnPrintCancel.Appearance.Options.UseFont = True
        Me.btnPrintCancel.Location = New System.Drawing.Point(836, 133)
        Me.btnPrintCancel.Name = "btnPrintCancel"
        Me.btnPrintCancel.Size = New System.Drawing.Size(126, 48)
        Me.btnPrintCancel.TabIndex = 1
        Me.btnPrintCancel.Text = "Cancel"
        '
        'btnPrintPause
        '
        Me.btnPrintPause.Appearance.Font = New System.Drawing.Font("Tahoma", 18.0!)
        Me.btnPrintPause.Appearance.Options.UseFont = True
        Me.btnPrintPause.Location = New System.Drawing.Point(21, 133)
        Me.btnPrintPause.Name = "btnPrintPause"
        Me.btnPrintPause.Size = New System.Drawing.Size(126, 48)
        Me.btnPrintPause.TabIndex = 0
        Me.btnPrintPause.Text = "Pause"
        '
        'lblPrintingLabels
        '
        Me.lblPrintingLabels.AutoSize = True
        Me.lblPrintingLabels.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrintingLabels.Location = New System.Drawing.Point(15, 24)
        Me.lblPrintingLabels.Name = "lblPrintingLabels"
        Me.lblPrintingLabels.Size = New System.Drawing.Size(406, 33)
        Me.lblPrintingLabels.TabIndex = 1
        Me.lblPrintingLabels.Text = "Printing label 1 of 80..."
        '
        'ProgressBarControl1
        '
        Me.ProgressBarControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBarControl1.EditValue = 70
        Me.ProgressBarControl1.Location = New System.Drawing.Point(21, 60)
        Me.ProgressBarControl1.Name = "ProgressBarControl1"
        Me.ProgressBarControl1.Properties.Maximum = 80
        Me.ProgressBarControl1.Properties.ShowTitle = True
        Me.ProgressBarControl1.Properties.Step = 1
        Me.ProgressBarControl1.Size = New System.Drawing.Size(941, 57)
        Me.ProgressBarControl1.TabIndex = 0
        '
        'pnlPrintStatusNotification
        '
        Me.pnlPrintStatusNotification.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlPrintStatusNotification.Controls.Add(Me.btnPrintStatusOK)
        Me.pnlPrintStatusNotification.Controls.Add(Me.btnPrintStatusCancel)
        Me.pnlPrintStatusNotification.Controls.Add(Me.btnPrintStatusResume)
        Me.pnlPrintStatusNotification.Controls.Add(Me.lblIcon)
        Me.pnlPrintStatusNotification.Controls.Add(Me.lblPrintStatus)
        Me.pnlPrintStatusNotification.Location = New System.Drawing.Point(171, 5)
        Me.pnlPrintStatusNotification.Name = "pnlPrintStatusNotification"
        Me.pnlPrintStatusNotification.Size = New System.Drawing.Size(600, 200)
        Me.pnlPrintStatusNotification.TabIndex = 6
        Me.pnlPrintStatusNotification.Visible = False
        '
        'btnPrintStatusOK
        '
        Me.btnPrintStatusOK.Appearance.Font = New System.Drawing.Font("Tahoma", 18.0!)
        Me.btnPrintStatusOK.Appearance.Options.UseFont = True
        Me.btnPrintStatusOK.Location = New System.Drawing.Point(460, 140)
        Me.btnPrintStatusOK.Name = "btnPrintStatusOK"
        Me.btnPrintStatusOK.Size = New System.Drawing.Size(130, 50)
        Me.btnPrintStatusOK.TabIndex = 9
        Me.btnPrintStatusOK.Text = "OK"
        '
        'btnPrintStatusCancel
        '
        Me.btnPrintStatusCancel.Appearance.Font = New System.Drawing.Font("Tahoma", 18.0!)
        Me.btnPrintStatusCancel.Appearance.Options.UseFont = True
        Me.btnPrintStatusCancel.Location = New System.Drawing.Point(315, 140)
        Me.btnPrintStatusCancel.Name = "btnPrintStatusCancel"
        Me.btnPrintStatusCancel.Size = New System.Drawing.Size(130, 50)
        Me.btnPrintStatusCancel.TabIndex = 8
        Me.btnPrintStatusCancel.Text = "Cancel"
        '
        'btnPrintStatusResume
        '
        Me.btnPrintStatusResume.Appearance.Font = New System.Drawing.Font("Tahoma", 18.0!)
        Me.btnPrintStatusResume.Appearance.Options.UseFont = True
        Me.btnPrintStatusResume.Location = New System.Drawing.Point(170, 140)
        Me.btnPrintStatusResume.Name = "btnPrintStatusResume"
        Me.btnPrintStatusResume.Size = New System.Drawing.Size(130, 50)
        Me.btnPrintStatusResume.TabIndex = 7
        Me.btnPrintStatusResume.Text = "Resume"
        '
        'lblIcon
        '
        Me.lblIcon.ImageIndex = 0
        Me.lblIcon.Location = New System.Drawing.Point(10, 10)
        Me.lblIcon.Name = "lblIcon"
        Me.lblIcon.Size = New System.Drawing.Size(48, 48)
        Me.lblIcon.TabIndex = 6
        '
        'lblPrintStatus
        '
        Me.lblPrintStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrintStatus.Location = New System.Drawing.Point(64, 10)
        Me.lblPrintStatus.Name = "lblPrintStatus"
        Me.lblPrintStatus.Size = New System.Drawing.Size(526, 115)
        Me.lblPrintStatus.TabIndex = 5
        Me.lblPrintStatus.Text = "Printer Online"
        '
        'tbpValidationScan
        '
        Me.tbpValidationScan.Appearance.PageClient.BackColor = System.Drawing.Color.White
        Me.tbpValidationScan.Appearance.PageClient.Options.UseBackColor = True
        Me.tbpValidationScan.Controls.Add(Me.lblScanning)
        Me.tbpValidationScan.Controls.Add(Me.lblValidateItemDescription)
        Me.tbpValidationScan.Controls.Add(Me.Label4)
        Me.tbpValidationScan.Controls.Add(Me.txtValidateRunNumber)
        Me.tbpValidationScan.Controls.Add(Me.btnValidateTagsStartStop)
        Me.tbpValidationScan.Controls.Add(Me.pnlObsInfo)
        Me.tbpValidationScan.Name = "tbpValidationScan"
        Me.tbpValidationScan.Size = New System.Drawing.Size(1004, 636)
        Me.tbpValidationScan.Text = "Validate"
        '
        'lblScanning
        '
        Me.lblScanning.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblScanning.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblScanning.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblScanning.Location = New System.Drawing.Point(814, 572)
        Me.lblScanning.Name = "lblScanning"
        Me.lblScanning.Size = New System.Drawing.Size(180, 45)
        Me.lblScanning.TabIndex = 51
        Me.lblScanning.Text = "Scanning..."
        Me.lblScanning.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblValidateItemDescription
        '
        Me.lblValidateItemDescription.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblValidateItemDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValidateItemDescription.Location = New System.Drawing.Point(10, 586)
        Me.lblValidateItemDescription.Name = "lblValidateItemDescription"
        Me.lblValidateItemDescription.Size = New System.Drawing.Size(477, 25)
        Me.lblValidateItemDescription.TabIndex = 12
        Me.lblValidateItemDescription.Text = "10089495 PLYWOOD 1/4 BC 4'x8'"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(5, 547)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(188, 33)
        Me.Label4.TabIndex = 49
        Me.Label4.Text = "RUN NUMBER:"
        '
        'txtValidateRunNumber
        '
        Me.txtValidateRunNumber.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtValidateRunNumber.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtValidateRunNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValidateRunNumber.Location = New System.Drawing.Point(199, 543)
        Me.txtValidateRunNumber.Name = "txtValidateRunNumber"
        Me.txtValidateRunNumber.Size = New System.Drawing.Size(200, 40)
        Me.txtValidateRunNumber.TabIndex = 50
        Me.txtValidateRunNumber.Text = "Z1000000000"
        '
        'btnValidateTagsStartStop
        '
        Me.btnValidateTagsStartStop.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnValidateTagsStartStop.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnValidateTagsStartStop.Location = New System.Drawing.Point(493, 554)
        Me.btnValidateTagsStartStop.Name = "btnValidateTagsStartStop"
        Me.btnValidateTagsStartStop.Size = New System.Drawing.Size(226, 64)
        Me.btnValidateTagsStartStop.TabIndex = 10
        Me.btnValidateTagsStartStop.Text = "Start"
        Me.btnValidateTagsStartStop.UseVisualStyleBackColor = True
        '
        'pnlObsInfo
        '
        Me.pnlObsInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlObsInfo.Controls.Add(Me.lblValidateFullTagData)
        Me.pnlObsInfo.Controls.Add(Me.lblTagData)
        Me.pnlObsInfo.Controls.Add(Me.lblValidateFailCount)
        Me.pnlObsInfo.Controls.Add(Me.Label7)
        Me.pnlObsInfo.Controls.Add(Me.lblValidatePassCount)
        Me.pnlObsInfo.Controls.Add(Me.lblCurPalletCount)
        Me.pnlObsInfo.Location = New System.Drawing.Point(1, 3)
        Me.pnlObsInfo.Name = "pnlObsInfo"
        Me.pnlObsInfo.Size = New System.Drawing.Size(1003, 394)
        Me.pnlObsInfo.TabIndex = 11
        '
        'lblValidateFullTagData
        '
        Me.lblValidateFullTagData.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblValidateFullTagData.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValidateFullTagData.Location = New System.Drawing.Point(3, 60)
        Me.lblValidateFullTagData.Name = "lblValidateFullTagData"
        Me.lblValidateFullTagData.Size = New System.Drawing.Size(1001, 66)
        Me.lblValidateFullTagData.TabIndex = 25
        Me.lblValidateFullTagData.Text = "999999999999"
        Me.lblValidateFullTagData.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTagData
        '
        Me.lblTagData.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.lblTagData.Font = New System.Drawing.Font("Microsoft Sans Serif", 92.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTagData.Location = New System.Drawing.Point(3, 144)
        Me.lblTagData.Name = "lblTagData"
        Me.lblTagData.Size = New System.Drawing.Size(1000, 246)
        Me.lblTagData.TabIndex = 24
        Me.lblTagData.Text = "999999999999"
        Me.lblTagData.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblValidateFailCount
        '
        Me.lblValidateFailCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblValidateFailCount.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblValidateFailCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValidateFailCount.Location = New System.Drawing.Point(872, 7)
        Me.lblValidateFailCount.Name = "lblValidateFailCount"
        Me.lblValidateFailCount.Size = New System.Drawing.Size(121, 32)
        Me.lblValidateFailCount.TabIndex = 15
        Me.lblValidateFailCount.Text = "0000"
        Me.lblValidateFailCount.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(813, 11)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(53, 25)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "Fail :"
        '
        'lblValidatePassCount
        '
        Me.lblValidatePassCount.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblValidatePassCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValidatePassCount.Location = New System.Drawing.Point(81, 7)
        Me.lblValidatePassCount.Name = "lblValidatePassCount"
        Me.lblValidatePassCount.Size = New System.Drawing.Size(121, 32)
        Me.lblValidatePassCount.TabIndex = 11
        Me.lblValidatePassCount.Text = "0000"
        Me.lblValidatePassCount.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'lblCurPalletCount
        '
        Me.lblCurPalletCount.AutoSize = True
        Me.lblCurPalletCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurPalletCount.Location = New System.Drawing.Point(9, 11)
        Me.lblCurPalletCount.Name = "lblCurPalletCount"
        Me.lblCurPalletCount.Size = New System.Drawing.Size(66, 25)
        Me.lblCurPalletCount.TabIndex = 10
        Me.lblCurPalletCount.Text = "Pass :"
        '
        'cmsMenu
        '
        Me.cmsMenu.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmsMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOptions, Me.mnuSep1, Me.mnuExit})
        Me.cmsMenu.Name = "cmsMenu"
        Me.cmsMenu.Size = New System.Drawing.Size(167, 78)
        '
        'mnuOptions
        '
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Size = New System.Drawing.Size(166, 34)
        Me.mnuOptions.Text = "Options"
        '
        'mnuSep1
        '
        Me.mnuSep1.Name = "mnuSep1"
        Me.mnuSep1.Size = New System.Drawing.Size(163, 6)
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Size = New System.Drawing.Size(166, 34)
        Me.mnuExit.Text = "Exit"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(720, 27)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 16
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'frmMainMultiple
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1008, 722)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.XtraTabControl1)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblCurrentShift)
        Me.Controls.Add(Me.btnMenu)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMainMultiple"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Talvonia Label Printer"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabControl1.ResumeLayout(False)
        Me.tbpPrintLabels.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.gcRunNumbers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvwRunItems, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPrintStatus.ResumeLayout(False)
        Me.pnlPrintStatus.PerformLayout()
        CType(Me.ProgressBarControl1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPrintStatusNotification.ResumeLayout(False)
        Me.tbpValidationScan.ResumeLayout(False)
        Me.tbpValidationScan.PerformLayout()
        Me.pnlObsInfo.ResumeLayout(False)
        Me.pnlObsInfo.PerformLayout()
        Me.cmsMenu.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As Windows.Forms.TableLayoutPanel
    Friend WithEvents lblCoreStatus As Windows.Forms.Label
    Friend WithEvents lblReaderStatus As Windows.Forms.Label
    Friend WithEvents lblPrinterStatus As Windows.Forms.Label
    Friend WithEvents lblVersion As Windows.Forms.Label
    Friend WithEvents lblCurrentShift As Windows.Forms.Label
    Friend WithEvents btnMenu As Windows.Forms.Button
    Friend WithEvents XtraTabControl1 As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tbpPrintLabels As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents Panel2 As Windows.Forms.Panel
    Friend WithEvents Label1 As Windows.Forms.Label
    Friend WithEvents txtPrintRunNumber As Windows.Forms.TextBox
    Friend WithEvents btnPrintAll As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pnlPrintStatus As Windows.Forms.Panel
    Friend WithEvents btnPrintCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnPrintPause As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblPrintingLabels As Windows.Forms.Label
    Friend WithEvents ProgressBarControl1 As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents pnlPrintStatusNotification As Windows.Forms.Panel
    Friend WithEvents btnPrintStatusOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnPrintStatusCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnPrintStatusResume As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblIcon As Windows.Forms.Label
    Friend WithEvents lblPrintStatus As Windows.Forms.Label
    Friend WithEvents tbpValidationScan As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents lblScanning As Windows.Forms.Label
    Friend WithEvents lblValidateItemDescription As Windows.Forms.Label
    Friend WithEvents Label4 As Windows.Forms.Label
    Friend WithEvents txtValidateRunNumber As Windows.Forms.TextBox
    Friend WithEvents btnValidateTagsStartStop As Windows.Forms.Button
    Friend WithEvents pnlObsInfo As Windows.Forms.Panel
    Friend WithEvents lblValidateFullTagData As Windows.Forms.Label
    Friend WithEvents lblTagData As Windows.Forms.Label
    Friend WithEvents lblValidateFailCount As Windows.Forms.Label
    Friend WithEvents Label7 As Windows.Forms.Label
    Friend WithEvents lblValidatePassCount As Windows.Forms.Label
    Friend WithEvents lblCurPalletCount As Windows.Forms.Label
    Friend WithEvents gcRunNumbers As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvwRunItems As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colSequenceNumber As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colItemNumber As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPanelSize As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colOrderQty As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPrintQty As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMfgNumber As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents cmsMenu As Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuOptions As Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSep1 As Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuExit As Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnPrintNext As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents gcStatus As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Button1 As Windows.Forms.Button
    Friend WithEvents txtMfgNumber As Windows.Forms.TextBox
    Friend WithEvents Label2 As Windows.Forms.Label
End Class
