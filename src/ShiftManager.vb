Imports System.Threading

''' <summary>
''' Works out the current shift from the three shift start times and raises OnShiftChange when
''' the next shift starts.
''' </summary>
Public Class ShiftManager

#Region "Variables"
    Private ReadOnly mStartTimes As TimeSpan()
    Private ReadOnly mTimer As Timer
    Private mCurrentShiftNum As Integer
    Private mCurrentStartShiftDateTime As DateTime
#End Region

#Region "Events"
    Public Delegate Sub OnShiftChangeDelegate(sender As ShiftManager)
    ''' <summary>
    ''' Occurs, on a timer thread, when the next shift starts.
    ''' </summary>
    Public Event OnShiftChange As OnShiftChangeDelegate
#End Region

#Region "Constructor"
    ''' <summary>
    ''' The start times are times of day in increasing order.
    ''' </summary>
    Public Sub New(Shift1StartTime As TimeSpan, Shift2StartTime As TimeSpan, Shift3StartTime As TimeSpan)
        mStartTimes = {Shift1StartTime, Shift2StartTime, Shift3StartTime}
        mTimer = New Timer(AddressOf ShiftTimerHandler)
        Update(DateTime.Now)
    End Sub
#End Region

#Region "Properties"
    ''' <summary>
    ''' 1, 2 or 3.
    ''' </summary>
    Public ReadOnly Property CurrentShiftNum As Integer
        Get
            Return mCurrentShiftNum
        End Get
    End Property

    Public ReadOnly Property CurrentStartShiftDateTime As DateTime
        Get
            Return mCurrentStartShiftDateTime
        End Get
    End Property
#End Region

#Region "Methods"
    ''' <summary>
    ''' Sets the shift running at Now and arms the timer for the next start. Before the first
    ''' shift of the day, the third shift of the day before is still running.
    ''' </summary>
    Friend Sub Update(Now As DateTime)
        mCurrentShiftNum = 3
        mCurrentStartShiftDateTime = Now.Date.AddDays(-1).Add(mStartTimes(2))
        For i As Integer = 0 To 2
            If Now.TimeOfDay >= mStartTimes(i) Then
                mCurrentShiftNum = i + 1
                mCurrentStartShiftDateTime = Now.Date.Add(mStartTimes(i))
            End If
        Next
        Dim NextStart As DateTime = mCurrentStartShiftDateTime.Date.Add(mStartTimes(mCurrentShiftNum Mod 3))
        If NextStart <= mCurrentStartShiftDateTime Then NextStart = NextStart.AddDays(1)
        mTimer.Change(CLng(Math.Max(0, (NextStart - Now).TotalMilliseconds)), Timeout.Infinite)
    End Sub

    Private Sub ShiftTimerHandler(state As Object)
        Update(DateTime.Now)
        RaiseEvent OnShiftChange(Me)
    End Sub
#End Region

End Class
