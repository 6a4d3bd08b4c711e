Imports System.Reflection

''' <summary>
''' The main window's start, menu and shift box, the password and keypad dialogs.
''' </summary>
Public Class ProgramTests

    ''' <summary>
    ''' Answers a modal form for WithDialogs. The password form gets Password typed in and OK. The
    ''' options form has whether its tabGeneral was enabled appended to OptionsEditable, then gets
    ''' Cancel so the test never changes settings. Any other modal form is dismissed with OK.
    ''' </summary>
    Private Shared Function Answer(f As Form, Password As String, OptionsEditable As List(Of Boolean)) As DialogResult
        If TypeOf f Is frmEnterPassword Then
            CType(f, frmEnterPassword).txtPassword.Text = Password
            Return DialogResult.OK
        ElseIf TypeOf f Is frmOptions Then
            OptionsEditable.Add(CType(f, frmOptions).tabGeneral.Enabled)
            Return DialogResult.Cancel
        End If
        Return DialogResult.OK
    End Function

    <Fact>
    Public Sub StartFillsVersionShiftAndStatusBoxes()
        Dim frm As frmMainMultiple = OpenMainForm()
        Try
            ' Builds its own ShiftManager from the same configured start times, so the expected
            ' label text is worked out the same way the form does it.
            Dim Shift As New ShiftManager(App.Configuration.Shift1StartTime, App.Configuration.Shift2StartTime, App.Configuration.Shift3StartTime)
            Assert.StartsWith("Version: ", frm.lblVersion.Text)
            ' The label is the shift number, a dash, and the shift's start DateTime. For example,
            ' shift 1 starting at 06:00 shows "1-" followed by that DateTime's default string.
            Assert.Equal(String.Format("{0}-{1}", Shift.CurrentShiftNum, Shift.CurrentStartShiftDateTime), frm.lblCurrentShift.Text)
            Assert.Equal("Kiosk: Not Connected", frm.lblReaderStatus.Text)
            Assert.Equal("Connected", frm.lblPrinterStatus.Text)
            Assert.Equal("Connected", frm.lblCoreStatus.Text)
        Finally
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub OptionsAsksForThePassword()
        Dim frm As frmMainMultiple = OpenMainForm()
        Try
            Dim Editable As New List(Of Boolean)
            ' This first pass cancels the password prompt. Exactly one dialog appears, the options
            ' form never opens, and Editable stays empty.
            Dim Seen As List(Of String) = WithDialogs(Sub() frm.mnuOptions.PerformClick(), Function(f) DialogResult.Cancel)
            Assert.Single(Seen)
            Assert.Empty(Editable)

            ' A wrong password shows the invalid-password text, yet the options form still opens,
            ' but with tabGeneral disabled, giving {False}.
            Seen = WithDialogs(Sub() frm.mnuOptions.PerformClick(), Function(f) Answer(f, "wrong", Editable))
            Assert.Contains(Seen, Function(s) s.Contains("Invalid password."))
            Assert.Equal({False}, Editable)

            ' Cleared so that the next assert sees only the entry from the following run.
            Editable.Clear()
            ' An empty entry raises no error and opens the options form with tabGeneral enabled,
            ' giving {True}.
            Seen = WithDialogs(Sub() frm.mnuOptions.PerformClick(), Function(f) Answer(f, "", Editable))
            Assert.DoesNotContain(Seen, Function(s) s.Contains("Invalid password."))
            Assert.Equal({True}, Editable)
        Finally
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ExitClosesTheWindowAndItsThreads()
        Dim frm As frmMainMultiple = OpenMainForm()
        ' The private Printer field is read before Exit, because once the form is disposed, only
        ' this reference is left to check the connection.
        Dim Printer As PrinterControl = CType(GetType(frmMainMultiple).GetField("Printer", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(frm), PrinterControl)
        frm.mnuExit.PerformClick()
        ' PerformClick runs the exit handler synchronously, so disposal and the printer disconnect
        ' can be asserted straight away.
        Assert.True(frm.IsDisposed)
        Assert.False(Printer.IsConnected)
    End Sub

    <Fact>
    Public Sub ShiftFollowsTheStartTimes()
        Dim Shift As New ShiftManager(New TimeSpan(6, 0, 0), New TimeSpan(14, 0, 0), New TimeSpan(22, 0, 0))
        Dim Day As New DateTime(2026, 3, 10)
        ' Each row is hour, minute, expected shift, day offset of the shift start, and start hour.
        ' At 05:59 (and at 00:30) the time is before 06:00, so shift 3 still runs from 22:00 the
        ' previous day. Exactly 06:00, 14:00 or 22:00 already counts as the new shift, so each
        ' start is inclusive.
        For Each c In {({5, 59, 3, -1, 22}), ({6, 0, 1, 0, 6}), ({14, 0, 2, 0, 14}), ({22, 0, 3, 0, 22}), ({0, 30, 3, -1, 22})}
            Shift.Update(Day.Add(New TimeSpan(c(0), c(1), 0)))
            Assert.Equal(c(2), Shift.CurrentShiftNum)
            Assert.Equal(Day.AddDays(c(3)).AddHours(c(4)), Shift.CurrentStartShiftDateTime)
        Next
    End Sub

    <Fact>
    Public Sub ShiftChangesAtTheNextStart()
        Dim Start As TimeSpan = DateTime.Now.TimeOfDay.Add(TimeSpan.FromSeconds(1))
        ' Returns early, with nothing asserted, after about 23:54, which keeps all three start
        ' times on the same day.
        If Start.TotalHours > 23.9 Then Return
        Dim Shift As New ShiftManager(Start, Start.Add(TimeSpan.FromMinutes(1)), Start.Add(TimeSpan.FromMinutes(2)))
        Dim Changed As Integer = 0
        AddHandler Shift.OnShiftChange, Sub(s) Changed = s.CurrentShiftNum
        ' Start lies a second in the future, so the current time is before all three starts and
        ' the shift counts as 3, as in the 05:59 row above.
        Assert.Equal(3, Shift.CurrentShiftNum)
        ' WaitFor pumps messages for up to 5 s while the clock passes Start, expecting
        ' OnShiftChange to report shift 1.
        Assert.True(WaitFor(Function() Changed = 1, 5000))
        Assert.Equal(DateTime.Today.Add(Start), Shift.CurrentStartShiftDateTime)
    End Sub

    <Fact>
    Public Sub KeypadReturnsTheNumberTyped()
        Using Keypad As New frmKeypad
            Dim Pad As NumberPad = Keypad.NumberPad1
            ' Simulates a press by calling the control's protected OnMouseUp through reflection
            ' with a left-button click.
            Dim Press As Action(Of Control) = Sub(b) b.GetType().GetMethod("OnMouseUp", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(b, {New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
            Dim AfterBackspace As String = Nothing
            ' ShowDialog blocks, so the key presses happen inside the WithDialogs timer callback
            ' while the keypad is open, and returning OK closes it.
            WithDialogs(Sub() Keypad.ShowDialog(), Function(f)
                                                      ' Pressing 1, 2, 3 and then backspace leaves "12".
                                                      For Each b As Control In {Pad.btn1, Pad.btn2, Pad.btn3, Pad.btnBksp}
                                                          Press(b)
                                                      Next
                                                      AfterBackspace = Pad.Data
                                                      ' Clear empties the pad, then 4 and 2 give "42",
                                                      ' which InputAsInt returns as 42.
                                                      For Each b As Control In {Pad.btnClear, Pad.btn4, Pad.btn2}
                                                          Press(b)
                                                      Next
                                                      Return DialogResult.OK
                                                  End Function)
            Assert.Equal("12", AfterBackspace)
            Assert.Equal(42, Keypad.InputAsInt)
            Pad.Data = "-5"
            Pad.AllowNegatives = True
            Assert.Equal("-5", Pad.Data)
            ' Turning AllowNegatives off drops the sign, so "-5" becomes "5".
            Pad.AllowNegatives = False
            Assert.Equal("5", Pad.Data)
        End Using
    End Sub

End Class
