''' <summary>
''' Touch-style number pad control that builds a numeric entry as a string in _Data. Every button
''' handler changes it only through the Data property, so the display label stays in step. Digit
''' buttons append their Tag value, while the clear, backspace, decimal and sign buttons rewrite the
''' string. The AllowNegatives and AllowDecimals setters show or hide their buttons and strip any
''' sign or fractional part already entered.
''' </summary>
Public Class NumberPad
    Inherits DevExpress.XtraEditors.XtraUserControl

    Private _Data As String = ""
    Private _AllowNegatives As Boolean = False
    Private _AllowDecimals As Boolean = False

    Public Property Data() As String
        Set(value As String)
            _Data = value
            ' An empty entry shows "0" while Data itself stays empty, so the next digit replaces
            ' the zero rather than following it.
            If value = "" Then
                lblDisplay.Text = "0"
            Else
                lblDisplay.Text = value
            End If
        End Set
        Get
            Return _Data
        End Get
    End Property

    ''' <summary>
    ''' Set to true if you want to allow the user to enter negative numbers.
    ''' </summary>
    Public Property AllowNegatives() As Boolean
        Set(value As Boolean)
            _AllowNegatives = value
            btnNegative.Visible = value
            If Data.Contains("-") And Not value Then
                Data = Data.Replace("-", "")
            End If
        End Set
        Get
            Return _AllowNegatives
        End Get
    End Property

    ''' <summary>
    ''' Set to true if you want to allow the user to enter decimal numbers.
    ''' </summary>
    Public Property AllowDecimals() As Boolean
        Set(value As Boolean)
            _AllowDecimals = value
            btnDecimal.Visible = value

            'Here we round the number to 0 decimal places if the user disables the Allow decimals setting.
            If Data.Contains(".") And Not value Then
                ' Val reads the leading number, and Math.Round with no mode rounds halves to even,
                ' so "2.5" becomes "2" and "3.5" becomes "4".
                Data = Math.Round(Val(Data), 0).ToString
            End If
        End Set
        Get
            Return _AllowDecimals
        End Get
    End Property

    Public Sub NumericMouseUp(sender As System.Object, e As System.EventArgs) Handles btn0.MouseUp, btn1.MouseUp, btn2.MouseUp, btn3.MouseUp, btn4.MouseUp, btn5.MouseUp, btn6.MouseUp, btn7.MouseUp, btn8.MouseUp, btn9.MouseUp
        Dim btn As DevExpress.XtraEditors.SimpleButton = TryCast(sender, DevExpress.XtraEditors.SimpleButton)
        If btn IsNot Nothing Then
            ' Zero is refused only when the entry is exactly "0", so "0" cannot become "00", but
            ' other digits still append: "0" then 5 gives "05".
            If (btn IsNot btn0) OrElse ((btn Is btn0) AndAlso (_Data <> "0")) Then
                Data = Data & CStr(btn.Tag)
            End If
        End If
    End Sub

    Private Sub btnClear_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles btnClear.MouseUp
        Data = ""
    End Sub
    Private Sub btnBksp_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles btnBksp.MouseUp
        ' This guard keeps Substring from getting a negative length on an empty entry.
        If Data.Length = 0 Then
            Data = ""
        Else
            Data = Data.Substring(0, Data.Length - 1)
        End If
    End Sub
    Private Sub btnDecimal_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles btnDecimal.MouseUp
        ' Only one decimal point is allowed, and pressing it on an empty entry gives ".", which
        ' Val reads as 0.
        If Not Data.Contains(".") Then
            Data = Data & "."
        End If
    End Sub
    Private Sub btnNegative_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles btnNegative.MouseUp
        If Not Data.Contains("-") Then
            Data = "-" & Data
        Else
            ' This removes the first character, which is the sign when it was added by the branch
            ' above.
            Data = Data.Remove(0, 1)
        End If
    End Sub

    Private Sub btn1_Click(sender As System.Object, e As System.EventArgs) Handles btn1.Click

    End Sub
End Class
