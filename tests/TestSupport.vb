Imports System.IO
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the printer and Core stand-ins in this process, points the configuration at them and
''' drives the forms.
''' </summary>
Friend Module TestSupport

    Friend Const CorePort As Integer = 18080
    Friend Printer As ZebraPrinter.PrinterStandIn
    Friend Core As CoreServer.CoreStandIn

    ''' <summary>
    ''' Starts both stand-ins once and points App.Configuration at them.
    ''' </summary>
    Friend Sub StartStandIns()
        If Printer Is Nothing Then
            Printer = New ZebraPrinter.PrinterStandIn(9100)
            Printer.Start()
            Core = New CoreServer.CoreStandIn(CorePort, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "runs.xml"))
            Core.Start()
        End If
        App.Configuration.PrinterModel = "ZT410"
        App.Configuration.PrinterIPAddress = "127.0.0.1"
        App.Configuration.CoreEndpointName = String.Format("http://127.0.0.1:{0}/", CorePort)
        App.Configuration.StationName = "STATION-1"
        App.Configuration.SQLTableName = "TagObservations"
        App.Configuration.LabelTagUMIBitSet = False
    End Sub

    ''' <summary>
    ''' Pumps the message loop until Condition holds or Timeout_ms pass.
    ''' </summary>
    Friend Function WaitFor(Condition As Func(Of Boolean), Optional Timeout_ms As Integer = 15000) As Boolean
        Dim Until As DateTime = DateTime.Now.AddMilliseconds(Timeout_ms)
        While Not Condition() AndAlso DateTime.Now < Until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Return Condition()
    End Function

    ''' <summary>
    ''' Shows a main window on the stand-ins and waits until its printer is connected.
    ''' </summary>
    Friend Function OpenMainForm() As frmMainMultiple
        StartStandIns()
        Dim frm As New frmMainMultiple
        frm.Show()
        WaitFor(Function() frm.lblPrinterStatus.Text = "Connected" AndAlso frm.lblCoreStatus.Text.StartsWith("Connected"))
        Return frm
    End Function

    ''' <summary>
    ''' Runs Action while every modal dialog that opens is answered by Answer, and returns the
    ''' texts each dialog showed.
    ''' </summary>
    Friend Function WithDialogs(Action As Action, Answer As Func(Of Form, DialogResult)) As List(Of String)
        Dim Seen As New List(Of String)
        Using t As New Timer With {.Interval = 200}
            AddHandler t.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       If f.Modal AndAlso f.Visible Then
                                           Seen.Add(TextOf(f))
                                           f.DialogResult = Answer(f)
                                       End If
                                   Next
                               End Sub
            t.Start()
            Action()
        End Using
        Return Seen
    End Function

    ''' <summary>
    ''' The caption, the controls' texts and the text fields of a dialog, one string.
    ''' </summary>
    Private Function TextOf(c As Control) As String
        Dim s As String = c.Text
        For Each f As FieldInfo In c.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic)
            If f.FieldType Is GetType(String) Then s &= "|" & CStr(f.GetValue(c))
        Next
        For Each child As Control In c.Controls
            s &= "|" & TextOf(child)
        Next
        Return s
    End Function

End Module
