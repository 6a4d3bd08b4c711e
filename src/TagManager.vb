Imports RenleTro.CabineTRACK.AWC

''' <summary>
''' Hands out the tags to print: an AWC96 from the configured filter value, manufacturer code, plant
''' code and station id, the current item and process code, and a serial.
''' </summary>
''' <remarks>
''' Serials count per shift, item number and process code from 0, and are kept for the whole
''' program, so a TagManager built again in the same shift (after an Options change) goes on where
''' the last one stopped. The serial has 10 bits: after 1024 labels of one item and process code in
''' a shift it starts over at 0. A restart of the program starts the counts again.
''' </remarks>
Public Class TagManager

#Region "Variables"
    ''' <summary>
    ''' The last serial handed out, by shift start, item number and process code.
    ''' </summary>
    Private Shared ReadOnly mLastSerials As New Dictionary(Of String, Integer)

    Private ReadOnly mShift As ShiftManager

    ''' <summary>
    ''' The item number of the tags to print (up to 8 digits).
    ''' </summary>
    Public ItemNumber As String
    ''' <summary>
    ''' The process code of the tags to print.
    ''' </summary>
    Public ProcessCode As Byte
#End Region

#Region "Constructor"
    ''' <summary>
    ''' Creates the tag manager; serials start again with each shift of Shift.
    ''' </summary>
    Public Sub New(Shift As ShiftManager)
        mShift = Shift
    End Sub
#End Region

#Region "Methods"
    ''' <summary>
    ''' Returns the next tag for ItemNumber and ProcessCode, with the next serial of the shift.
    ''' </summary>
    Public Function GetNextTag() As AWC96
        Dim Key As String = String.Format("{0:o}|{1}|{2}", mShift.CurrentStartShiftDateTime, ItemNumber, ProcessCode)
        Dim Serial As Integer
        SyncLock mLastSerials
            If Not mLastSerials.TryGetValue(Key, Serial) Then Serial = -1
            Serial = (Serial + 1) Mod 1024
            mLastSerials(Key) = Serial
        End SyncLock
        With App.Configuration
            Return New AWC96(.AWC96_FilterValue, .AWC96_MfrCode, .AWC96_PlantCode, .AWC96_StationId, CType(ProcessCode, ProcessCodes), ItemNumber, Serial)
        End With
    End Function
#End Region

End Class
