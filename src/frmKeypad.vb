''' <summary>
''' A dialog that hosts the NumberPad for entering a quantity.
''' </summary>
Public Class frmKeypad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds, in code, a dialog around a NumberPad that takes only non-negative whole numbers. The
    ''' caller sets Caption, shows the dialog modally and reads InputAsInt once OK has closed it.
    ''' </summary>
    Friend WithEvents lblCaption As Label
    Friend WithEvents NumberPad1 As NumberPad
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button

    Public Sub New()
        Me.lblCaption = New Label With {.Dock = DockStyle.Top, .Height = 50, .Font = New Font("Tahoma", 12.0!), .TextAlign = ContentAlignment.MiddleCenter}
        Me.NumberPad1 = New NumberPad With {.Location = New Point(0, 50), .AllowNegatives = False, .AllowDecimals = False}
        Me.btnOK = New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Size = New Size(100, 40)}
        Me.btnCancel = New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Size = New Size(100, 40)}
        ' ClientSize must be set before the buttons are placed, because their positions come from
        ' it. Example: a pad 300 wide with its bottom at 350 gives a 300 by 400 client area, with
        ' buttons at x 90 and 195 and y 355.
        Me.ClientSize = New Size(Math.Max(Me.NumberPad1.Width, 220), Me.NumberPad1.Bottom + 50)
        Me.btnOK.Location = New Point(Me.ClientSize.Width - 210, Me.NumberPad1.Bottom + 5)
        Me.btnCancel.Location = New Point(Me.ClientSize.Width - 105, Me.NumberPad1.Bottom + 5)
        Me.Controls.AddRange(New Control() {Me.NumberPad1, Me.lblCaption, Me.btnOK, Me.btnCancel})
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Keypad"
    End Sub

    ''' <summary>
    ''' The text shown above the keypad.
    ''' </summary>
    Public WriteOnly Property Caption As String
        Set(value As String)
            Me.lblCaption.Text = value
        End Set
    End Property

    ''' <summary>
    ''' The number typed, as a whole number; 0 when nothing was typed.
    ''' </summary>
    Public ReadOnly Property InputAsInt As Integer
        Get
            ' Val reads the leading number and stops at the first character it cannot use, so
            ' "12a" gives 12 and an empty entry gives 0. CInt throws an OverflowException above
            ' Integer.MaxValue.
            Return CInt(Val(Me.NumberPad1.Data))
        End Get
    End Property

End Class
