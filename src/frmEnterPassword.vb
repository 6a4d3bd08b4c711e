''' <summary>
''' Asks for the Options password. The text is masked.
''' </summary>
Public Class frmEnterPassword
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a small fixed-size dialog entirely in code. The OK and Cancel buttons set
    ''' DialogResult, so showing it modally closes it with the matching result. The caller then
    ''' reads Password. Enter and Esc press OK and Cancel through AcceptButton and CancelButton.
    ''' </summary>
    Friend WithEvents txtPassword As TextBox
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button

    Public Sub New()
        Me.txtPassword = New TextBox With {.Location = New Point(12, 12), .Size = New Size(260, 26), .UseSystemPasswordChar = True}
        Me.btnOK = New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(116, 50), .Size = New Size(75, 30)}
        Me.btnCancel = New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(197, 50), .Size = New Size(75, 30)}
        Me.Controls.AddRange(New Control() {Me.txtPassword, Me.btnOK, Me.btnCancel})
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New Size(284, 92)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Enter Password"
    End Sub

    ''' <summary>
    ''' What was typed.
    ''' </summary>
    Public ReadOnly Property Password As String
        Get
            ' The text is returned exactly as typed and is not hashed.
            Return Me.txtPassword.Text
        End Get
    End Property

End Class
