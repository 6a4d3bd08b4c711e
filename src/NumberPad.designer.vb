<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NumberPad
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NumberPad))
        Me.lblDisplay = New DevExpress.XtraEditors.LabelControl()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnDecimal = New DevExpress.XtraEditors.SimpleButton()
        Me.btnNegative = New DevExpress.XtraEditors.SimpleButton()
        Me.btnBksp = New DevExpress.XtraEditors.SimpleButton()
        Me.btn0 = New DevExpress.XtraEditors.SimpleButton()
        Me.btnClear = New DevExpress.XtraEditors.SimpleButton()
        Me.btn9 = New DevExpress.XtraEditors.SimpleButton()
        Me.btn8 = New DevExpress.XtraEditors.SimpleButton()
        Me.btn7 = New DevExpress.XtraEditors.SimpleButton()
        Me.btn6 = New DevExpress.XtraEditors.SimpleButton()
        Me.btn5 = New DevExpress.XtraEditors.SimpleButton()
        Me.btn4 = New DevExpress.XtraEditors.SimpleButton()
        Me.btn3 = New DevExpress.XtraEditors.SimpleButton()
        Me.btn2 = New DevExpress.XtraEditors.SimpleButton()
        Me.btn1 = New DevExpress.XtraEditors.SimpleButton()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblDisplay
        '
        Me.lblDisplay.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDisplay.Appearance.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblDisplay.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDisplay.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lblDisplay.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblDisplay.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lblDisplay.Location = New System.Drawing.Point(5, 5)
        Me.lblDisplay.Name = "lblDisplay"
        Me.lblDisplay.Size = New System.Drawing.Size(322, 75)
        Me.lblDisplay.TabIndex = 0
        Me.lblDisplay.Text = "0"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnDecimal, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.btnNegative, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.btnBksp, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btn0, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.btnClear, 3, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.btn9, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btn8, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btn7, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btn6, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btn5, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btn4, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btn3, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btn2, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btn1, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(5, 86)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(322, 328)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'btnDecimal
        '
        Me.btnDecimal.AllowFocus = False
        Me.btnDecimal.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDecimal.Appearance.Options.UseFont = True
        Me.btnDecimal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnDecimal.Location = New System.Drawing.Point(165, 251)
        Me.btnDecimal.Margin = New System.Windows.Forms.Padding(5)
        Me.btnDecimal.Name = "btnDecimal"
        Me.btnDecimal.Size = New System.Drawing.Size(70, 72)
        Me.btnDecimal.TabIndex = 13
        Me.btnDecimal.Tag = "."
        Me.btnDecimal.Text = "."
        '
        'btnNegative
        '
        Me.btnNegative.AllowFocus = False
        Me.btnNegative.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNegative.Appearance.Options.UseFont = True
        Me.btnNegative.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnNegative.Location = New System.Drawing.Point(5, 251)
        Me.btnNegative.Margin = New System.Windows.Forms.Padding(5)
        Me.btnNegative.Name = "btnNegative"
        Me.btnNegative.Size = New System.Drawing.Size(70, 72)
        Me.btnNegative.TabIndex = 12
        Me.btnNegative.Tag = "-"
        Me.btnNegative.Text = "-"
        '
        'btnBksp
        '
        Me.btnBksp.AllowFocus = False
        Me.btnBksp.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBksp.Appearance.Options.UseFont = True
        Me.btnBksp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnBksp.Image = Global.CabineTRACK.Talvonia.LabelPrinter.My.Resources.Resources._112_LeftArrowLong_Blue_32x32_72
        Me.btnBksp.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnBksp.Location = New System.Drawing.Point(245, 5)
        Me.btnBksp.Margin = New System.Windows.Forms.Padding(5)
        Me.btnBksp.Name = "btnBksp"
        Me.btnBksp.Size = New System.Drawing.Size(72, 72)
        Me.btnBksp.TabIndex = 11
        '
        'btn0
        '
        Me.btn0.AllowFocus = False
        Me.btn0.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn0.Appearance.Options.UseFont = True
        Me.btn0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn0.Location = New System.Drawing.Point(85, 251)
        Me.btn0.Margin = New System.Windows.Forms.Padding(5)
        Me.btn0.Name = "btn0"
        Me.btn0.Size = New System.Drawing.Size(70, 72)
        Me.btn0.TabIndex = 10
        Me.btn0.Tag = "0"
        Me.btn0.Text = "0"
        '
        'btnClear
        '
        Me.btnClear.AllowFocus = False
        Me.btnClear.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClear.Appearance.Options.UseFont = True
        Me.btnClear.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnClear.Image = CType(resources.GetObject("btnClear.Image"), System.Drawing.Image)
        Me.btnClear.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnClear.Location = New System.Drawing.Point(245, 251)
        Me.btnClear.Margin = New System.Windows.Forms.Padding(5)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(72, 72)
        Me.btnClear.TabIndex = 9
        '
        'btn9
        '
        Me.btn9.AllowFocus = False
        Me.btn9.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn9.Appearance.Options.UseFont = True
        Me.btn9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn9.Location = New System.Drawing.Point(165, 169)
        Me.btn9.Margin = New System.Windows.Forms.Padding(5)
        Me.btn9.Name = "btn9"
        Me.btn9.Size = New System.Drawing.Size(70, 72)
        Me.btn9.TabIndex = 8
        Me.btn9.Tag = "9"
        Me.btn9.Text = "9"
        '
        'btn8
        '
        Me.btn8.AllowFocus = False
        Me.btn8.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn8.Appearance.Options.UseFont = True
        Me.btn8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn8.Location = New System.Drawing.Point(85, 169)
        Me.btn8.Margin = New System.Windows.Forms.Padding(5)
        Me.btn8.Name = "btn8"
        Me.btn8.Size = New System.Drawing.Size(70, 72)
        Me.btn8.TabIndex = 7
        Me.btn8.Tag = "8"
        Me.btn8.Text = "8"
        '
        'btn7
        '
        Me.btn7.AllowFocus = False
        Me.btn7.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn7.Appearance.Options.UseFont = True
        Me.btn7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn7.Location = New System.Drawing.Point(5, 169)
        Me.btn7.Margin = New System.Windows.Forms.Padding(5)
        Me.btn7.Name = "btn7"
        Me.btn7.Size = New System.Drawing.Size(70, 72)
        Me.btn7.TabIndex = 6
        Me.btn7.Tag = "7"
        Me.btn7.Text = "7"
        '
        'btn6
        '
        Me.btn6.AllowFocus = False
        Me.btn6.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn6.Appearance.Options.UseFont = True
        Me.btn6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn6.Location = New System.Drawing.Point(165, 87)
        Me.btn6.Margin = New System.Windows.Forms.Padding(5)
        Me.btn6.Name = "btn6"
        Me.btn6.Size = New System.Drawing.Size(70, 72)
        Me.btn6.TabIndex = 5
        Me.btn6.Tag = "6"
        Me.btn6.Text = "6"
        '
        'btn5
        '
        Me.btn5.AllowFocus = False
        Me.btn5.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn5.Appearance.Options.UseFont = True
        Me.btn5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn5.Location = New System.Drawing.Point(85, 87)
        Me.btn5.Margin = New System.Windows.Forms.Padding(5)
        Me.btn5.Name = "btn5"
        Me.btn5.Size = New System.Drawing.Size(70, 72)
        Me.btn5.TabIndex = 4
        Me.btn5.Tag = "5"
        Me.btn5.Text = "5"
        '
        'btn4
        '
        Me.btn4.AllowFocus = False
        Me.btn4.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn4.Appearance.Options.UseFont = True
        Me.btn4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn4.Location = New System.Drawing.Point(5, 87)
        Me.btn4.Margin = New System.Windows.Forms.Padding(5)
        Me.btn4.Name = "btn4"
        Me.btn4.Size = New System.Drawing.Size(70, 72)
        Me.btn4.TabIndex = 3
        Me.btn4.Tag = "4"
        Me.btn4.Text = "4"
        '
        'btn3
        '
        Me.btn3.AllowFocus = False
        Me.btn3.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn3.Appearance.Options.UseFont = True
        Me.btn3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn3.Location = New System.Drawing.Point(165, 5)
        Me.btn3.Margin = New System.Windows.Forms.Padding(5)
        Me.btn3.Name = "btn3"
        Me.btn3.Size = New System.Drawing.Size(70, 72)
        Me.btn3.TabIndex = 2
        Me.btn3.Tag = "3"
        Me.btn3.Text = "3"
        '
        'btn2
        '
        Me.btn2.AllowFocus = False
        Me.btn2.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn2.Appearance.Options.UseFont = True
        Me.btn2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn2.Location = New System.Drawing.Point(85, 5)
        Me.btn2.Margin = New System.Windows.Forms.Padding(5)
        Me.btn2.Name = "btn2"
        Me.btn2.Size = New System.Drawing.Size(70, 72)
        Me.btn2.TabIndex = 1
        Me.btn2.Tag = "2"
        Me.btn2.Text = "2"
        '
        'btn1
        '
        Me.btn1.AllowFocus = False
        Me.btn1.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn1.Appearance.Options.UseFont = True
        Me.btn1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn1.Location = New System.Drawing.Point(5, 5)
        Me.btn1.Margin = New System.Windows.Forms.Padding(5)
        Me.btn1.Name = "btn1"
        Me.btn1.Size = New System.Drawing.Size(70, 72)
        Me.btn1.TabIndex = 0
        Me.btn1.Tag = "1"
        Me.btn1.Text = "1"
        '
        'NumberPad
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.lblDisplay)
        Me.Name = "NumberPad"
        Me.Size = New System.Drawing.Size(330, 417)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblDisplay As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnBksp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn0 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnClear As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn9 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn8 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn7 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn6 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn5 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn4 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn3 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn2 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnDecimal As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnNegative As DevExpress.XtraEditors.SimpleButton

End Class
