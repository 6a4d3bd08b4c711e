' Stand-in for the maker's RenleTro library: the Windows Forms part (a field validator and a
' large-text message box), written from the program's callers.
Imports System.Globalization
Imports System.Net
Imports System.Text.RegularExpressions

Namespace Windows.Forms

    ''' <summary>
    ''' Keeps registered controls with one rule each. A control is validated when it is
    ''' registered, whenever its text changes, and when it is left with text not yet validated;
    ''' each validation raises <see cref="ControlValidated"/>.
    ''' </summary>
    ''' <remarks>
    ''' The last Boolean of every Add method is AllowLeaveInvalid: True lets focus leave the
    ''' control while it is invalid (the main window's scan boxes); False, and every Add without
    ''' it, sends focus back to the control, raising <see cref="MovingFocusToControl"/> first (the
    ''' Options form shows the control's page). Focus is not taken back when it went to another
    ''' invalid control of this validator or to a control whose CausesValidation is False.
    ''' AddUInteger and AddDouble have a Boolean before it, AllowBlank: True makes empty text valid.
    ''' </remarks>
    Public Class FormValidator

#Region " Types "
        Private Class Rule
            Public Check As Func(Of Control, Boolean)
            Public AllowLeaveInvalid As Boolean
            Public Valid As Boolean
            Public LastText As String
            Public Validating As Boolean
        End Class
#End Region

#Region " Fields "
        Private ReadOnly mRules As New Dictionary(Of Control, Rule)
#End Region

#Region " Events "
        ''' <summary>
        ''' Raised after each validation of a control, with its result.
        ''' </summary>
        Public Event ControlValidated(Ctrl As Control, Passed As Boolean)

        ''' <summary>
        ''' Raised just before focus is sent back to an invalid control that was left.
        ''' </summary>
        Public Event MovingFocusToControl(Ctrl As Control)
#End Region

#Region " Properties "
        ''' <summary>
        ''' True when every registered control passed its last validation.
        ''' </summary>
        Public ReadOnly Property AllControlsAreValid As Boolean
            Get
                Return Me.mRules.Values.All(Function(r) r.Valid)
            End Get
        End Property
#End Region

#Region " Add / Remove "
        ''' <summary>
        ''' Registers Ctrl with the caller's rule, called with the control.
        ''' </summary>
        ''' <param name="Value">Put into Ctrl.Text unless Nothing.</param>
        ''' <param name="AllowLeaveInvalid">True lets focus leave the control while invalid.</param>
        Public Sub AddCustom(Ctrl As Control, Value As Object, Validator As Func(Of Control, Boolean), AllowLeaveInvalid As Boolean)
            Me.Register(Ctrl, Value, Validator, AllowLeaveInvalid)
        End Sub

        ''' <summary>
        ''' Registers Ctrl as valid when its text is not blank. Focus returns to it when invalid.
        ''' </summary>
        Public Sub AddNotBlank(Ctrl As Control, Value As String)
            Me.Register(Ctrl, Value, Function(c) Not String.IsNullOrWhiteSpace(c.Text), False)
        End Sub

        ''' <summary>
        ''' Registers Ctrl as valid when its text is a whole number from Min to Max.
        ''' </summary>
        ''' <param name="AllowBlank">True makes empty text valid.</param>
        ''' <param name="AllowLeaveInvalid">True lets focus leave the control while invalid.</param>
        Public Sub AddUInteger(Ctrl As Control, Value As Object, Min As Long, Max As Long, AllowBlank As Boolean, AllowLeaveInvalid As Boolean)
            Me.Register(Ctrl, Value,
                        Function(c)
                            Dim n As ULong
                            If c.Text.Trim() = "" Then Return AllowBlank
                            Return ULong.TryParse(c.Text.Trim(), NumberStyles.None, CultureInfo.InvariantCulture, n) AndAlso n >= Min AndAlso n <= Max
                        End Function, AllowLeaveInvalid)
        End Sub

        ''' <summary>
        ''' Registers Ctrl as valid when its text is a number (current culture) from Min to Max
        ''' with at most Decimals digits after the decimal separator.
        ''' </summary>
        ''' <param name="AllowBlank">True makes empty text valid.</param>
        ''' <param name="AllowLeaveInvalid">True lets focus leave the control while invalid.</param>
        Public Sub AddDouble(Ctrl As Control, Value As Double, Min As Double, Max As Double, Decimals As Integer, AllowBlank As Boolean, AllowLeaveInvalid As Boolean)
            Me.Register(Ctrl, Value,
                        Function(c)
                            Dim t As String = c.Text.Trim()
                            Dim d As Double
                            If t = "" Then Return AllowBlank
                            Dim Sep As Integer = t.IndexOf(CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator, StringComparison.Ordinal)
                            If Sep >= 0 AndAlso t.Length - Sep - 1 > Decimals Then Return False
                            Return Double.TryParse(t, NumberStyles.Float, CultureInfo.CurrentCulture, d) AndAlso d >= Min AndAlso d <= Max
                        End Function, AllowLeaveInvalid)
        End Sub

        ''' <summary>
        ''' Registers Ctrl as valid when its text is a dotted IPv4 address (four numbers 0-255).
        ''' Focus returns to it when invalid.
        ''' </summary>
        Public Sub AddIPAddress(Ctrl As Control, Value As String)
            Me.Register(Ctrl, Value,
                        Function(c)
                            Dim a As IPAddress = Nothing
                            Dim t As String = c.Text.Trim()
                            Return t.Split("."c).Length = 4 AndAlso IPAddress.TryParse(t, a) AndAlso a.AddressFamily = Sockets.AddressFamily.InterNetwork
                        End Function, False)
        End Sub

        ''' <summary>
        ''' Registers Ctrl as valid when its whole text matches the regular expression Pattern.
        ''' </summary>
        ''' <param name="AllowLeaveInvalid">True lets focus leave the control while invalid.</param>
        Public Sub AddCustomRegEx(Ctrl As Control, Value As String, Pattern As String, AllowLeaveInvalid As Boolean)
            Me.Register(Ctrl, Value, Function(c) Regex.IsMatch(c.Text, Pattern), AllowLeaveInvalid)
        End Sub

        ''' <summary>
        ''' Stops validating Ctrl; it no longer counts in AllControlsAreValid.
        ''' </summary>
        Public Sub RemoveControl(Ctrl As Control)
            If Ctrl Is Nothing OrElse Not Me.mRules.Remove(Ctrl) Then Return
            RemoveHandler Ctrl.TextChanged, AddressOf Me.Ctrl_TextChanged
            RemoveHandler Ctrl.Leave, AddressOf Me.Ctrl_Leave
        End Sub

        ''' <summary>
        ''' True when Ctrl passed its last validation (or is not registered).
        ''' </summary>
        Public Function IsControlValid(Ctrl As Control) As Boolean
            Dim r As Rule = Nothing
            Return Not Me.mRules.TryGetValue(Ctrl, r) OrElse r.Valid
        End Function

        Private Sub Register(Ctrl As Control, Value As Object, Check As Func(Of Control, Boolean), AllowLeaveInvalid As Boolean)
            Me.RemoveControl(Ctrl)
            If Value IsNot Nothing Then Ctrl.Text = CStr(Value)
            Me.mRules(Ctrl) = New Rule With {.Check = Check, .AllowLeaveInvalid = AllowLeaveInvalid}
            AddHandler Ctrl.TextChanged, AddressOf Me.Ctrl_TextChanged
            AddHandler Ctrl.Leave, AddressOf Me.Ctrl_Leave
            Me.ValidateControl(Ctrl)
        End Sub
#End Region

#Region " Validation "
        Private Sub ValidateControl(Ctrl As Control)
            Dim r As Rule = Nothing
            If Not Me.mRules.TryGetValue(Ctrl, r) OrElse r.Validating Then Return
            ' Validating stops a rule that changes its own control's text from re-entering.
            r.Validating = True
            Try
                r.LastText = Ctrl.Text
                r.Valid = r.Check(Ctrl)
            Finally
                r.Validating = False
            End Try
            RaiseEvent ControlValidated(Ctrl, r.Valid)
        End Sub

        Private Sub Ctrl_TextChanged(sender As Object, e As EventArgs)
            Me.ValidateControl(DirectCast(sender, Control))
        End Sub

        Private Sub Ctrl_Leave(sender As Object, e As EventArgs)
            Dim Ctrl As Control = DirectCast(sender, Control)
            Dim r As Rule = Nothing
            If Not Me.mRules.TryGetValue(Ctrl, r) OrElse r.Validating Then Return
            If r.LastText <> Ctrl.Text Then Me.ValidateControl(Ctrl)
            ' Focus is taken back after the move has finished, never from inside Leave.
            If Not r.Valid AndAlso Not r.AllowLeaveInvalid AndAlso Ctrl.IsHandleCreated Then
                Ctrl.BeginInvoke(New Action(Of Control)(AddressOf Me.ReturnFocus), Ctrl)
            End If
        End Sub

        Private Sub ReturnFocus(Ctrl As Control)
            Dim r As Rule = Nothing
            If Ctrl.IsDisposed OrElse Not Me.mRules.TryGetValue(Ctrl, r) OrElse r.Valid OrElse Ctrl.Focused Then Return
            Dim Form As Form = Ctrl.FindForm()
            If Form Is Nothing OrElse Not Form.Visible Then Return
            ' Where focus went: an invalid control of this validator keeps it (no ping-pong),
            ' and so does a control that opts out of validation, such as a Cancel button.
            Dim Target As Control = Form.ActiveControl
            While TypeOf Target Is ContainerControl AndAlso DirectCast(Target, ContainerControl).ActiveControl IsNot Nothing
                Target = DirectCast(Target, ContainerControl).ActiveControl
            End While
            If Target IsNot Nothing AndAlso (Not Target.CausesValidation OrElse Not Me.IsControlValid(Target)) Then Return
            RaiseEvent MovingFocusToControl(Ctrl)
            Ctrl.Focus()
        End Sub
#End Region

    End Class

    ''' <summary>
    ''' A message box with large text.
    ''' </summary>
    Public Class BigMessageBox

        ''' <summary>
        ''' Shows Text in a large font with the buttons of Buttons and waits for one to be pressed.
        ''' Options is accepted like MessageBox's but not applied.
        ''' </summary>
        ''' <returns>The DialogResult of the button pressed (Cancel when closed otherwise).</returns>
        Public Shared Function Show(Text As String, Caption As String, Buttons As MessageBoxButtons, Icon As MessageBoxIcon, DefaultButton As MessageBoxDefaultButton, Options As MessageBoxOptions) As DialogResult
            Dim Results As DialogResult()
            Select Case Buttons
                Case MessageBoxButtons.OKCancel : Results = {DialogResult.OK, DialogResult.Cancel}
                Case MessageBoxButtons.AbortRetryIgnore : Results = {DialogResult.Abort, DialogResult.Retry, DialogResult.Ignore}
                Case MessageBoxButtons.YesNoCancel : Results = {DialogResult.Yes, DialogResult.No, DialogResult.Cancel}
                Case MessageBoxButtons.YesNo : Results = {DialogResult.Yes, DialogResult.No}
                Case MessageBoxButtons.RetryCancel : Results = {DialogResult.Retry, DialogResult.Cancel}
                Case Else : Results = {DialogResult.OK}
            End Select

            Using f As New Form()
                f.Text = Caption
                f.FormBorderStyle = FormBorderStyle.FixedDialog
                f.StartPosition = FormStartPosition.CenterScreen
                f.MinimizeBox = False
                f.MaximizeBox = False
                f.ShowInTaskbar = False
                f.AutoSize = True
                f.AutoSizeMode = AutoSizeMode.GrowAndShrink
                f.Font = New Font(FontFamily.GenericSansSerif, 16.0F)

                Dim Layout As New TableLayoutPanel With {.AutoSize = True, .ColumnCount = 2, .Padding = New Padding(12)}
                Dim Img As System.Drawing.Icon = Nothing
                Select Case Icon
                    Case MessageBoxIcon.Hand : Img = SystemIcons.Error
                    Case MessageBoxIcon.Question : Img = SystemIcons.Question
                    Case MessageBoxIcon.Exclamation : Img = SystemIcons.Warning
                    Case MessageBoxIcon.Asterisk : Img = SystemIcons.Information
                End Select
                If Img IsNot Nothing Then
                    Layout.Controls.Add(New PictureBox With {.Image = Img.ToBitmap(), .SizeMode = PictureBoxSizeMode.AutoSize, .Margin = New Padding(6)}, 0, 0)
                End If
                Layout.Controls.Add(New Label With {.Text = Text, .AutoSize = True, .MaximumSize = New Size(700, 0), .Margin = New Padding(6)}, 1, 0)

                Dim Bar As New FlowLayoutPanel With {.AutoSize = True, .FlowDirection = FlowDirection.RightToLeft, .Dock = DockStyle.Fill}
                Dim Pressable As New List(Of Button)
                For i As Integer = Results.Length - 1 To 0 Step -1
                    Dim b As New Button With {.Text = Results(i).ToString(), .DialogResult = Results(i), .AutoSize = True, .MinimumSize = New Size(110, 44)}
                    Bar.Controls.Add(b)
                    Pressable.Insert(0, b)
                Next
                Layout.Controls.Add(Bar, 0, 1)
                Layout.SetColumnSpan(Bar, 2)
                f.Controls.Add(Layout)

                ' Button1..Button3 are 0, &H100, &H200: the index of the default button.
                Dim Def As Integer = Math.Min(CInt(DefaultButton) \ &H100, Pressable.Count - 1)
                f.AcceptButton = Pressable(Def)
                f.ActiveControl = Pressable(Def)
                Dim CancelIdx As Integer = Array.IndexOf(Results, DialogResult.Cancel)
                If CancelIdx >= 0 Then
                    f.CancelButton = Pressable(CancelIdx)
                ElseIf Results.Length = 1 Then
                    f.CancelButton = Pressable(0)
                Else
                    f.ControlBox = False
                End If
                Return f.ShowDialog()
            End Using
        End Function

    End Class

End Namespace
