' Converts between RFID print log text lines and six string fields. Parse splits a line on pipe
' separators and picks fields by piece count. TryParse wraps Parse and turns any failure into
' Nothing. ToString writes all six fields joined by " | ".
Imports RenleTro.Logger

Public Class RFIDPrintLogRecord
    Public RFIDOperation As String
    Public ProgramPosition As String
    Public AntennaElement As String
    Public Power As String
    Public RFIDStatus As String
    Public Data As String


    Public Sub New()
    End Sub

    Public Sub New(ByVal RFIDOperation As String, ByVal RFIDStatus As String, ByVal Data As String)
        ' Chains to the six-argument constructor, leaving ProgramPosition, AntennaElement and
        ' Power as Nothing.
        Me.New(RFIDOperation, Nothing, Nothing, Nothing, RFIDStatus, Data)
    End Sub

    Public Sub New(ByVal RFIDOperation As String, ByVal ProgramPosition As String, ByVal antennaelement As String, ByVal Power As String,
                          ByVal RFIDStatus As String, ByVal Data As String)
        MyBase.New()
        Me.RFIDOperation = RFIDOperation
        Me.ProgramPosition = ProgramPosition
        Me.AntennaElement = antennaelement
        Me.Power = Power
        Me.RFIDStatus = RFIDStatus
        Me.Data = Data
    End Sub

    Public Shared Function Parse(ByVal value As String) As RFIDPrintLogRecord
        ' RemoveEmptyEntries drops blank pieces, so the piece count selects the layout. With 8
        ' pieces, pieces 1–6 are used. With 9 pieces, pieces 2–7 are used. With 5 pieces, pieces
        ' 1–3 become operation, status and data.
        Dim values() As String = value.Split(New String() {" | ", " |"}, StringSplitOptions.RemoveEmptyEntries)
        Dim parsed As RFIDPrintLogRecord = Nothing
        'this uses an awkward structure because in most scenarios extra values are not filled in so they will not correctly determin record length
        If values.Length = 8 Then
            parsed = New RFIDPrintLogRecord(values(1), values(2), values(3), values(4), values(5), values(6))
        ElseIf values.Length = 9 Then
            parsed = New RFIDPrintLogRecord(values(2), values(3), values(4), values(5), values(6), values(7))
        ElseIf values.Length = 5 Then
            parsed = New RFIDPrintLogRecord(values(1), values(2), values(3))
        Else
            ' Any other piece count is logged as a caution and then rejected.
            AppLogger.LogMsg(LogLevel.Caution, "RFIDPrintLogRecord.Parse() : Failed to parse following string : {0}", value)
            Throw New ArgumentException("Invalid string format", "value")
        End If
        Return parsed
    End Function

    Public Shared Function TryParse(ByVal value As String) As RFIDPrintLogRecord
        Dim recd As RFIDPrintLogRecord
        Try
            recd = RFIDPrintLogRecord.Parse(value)
        Catch ex As Exception
            recd = Nothing
        End Try
        Return recd
    End Function

    Public Overrides Function ToString() As String
        ' Fields that are Nothing appear as empty text between the separators.
        Return String.Format("{0} | {1} | {2} | {3} | {4} | {5}", RFIDOperation, ProgramPosition, AntennaElement, Power, RFIDStatus, Data)
    End Function


End Class
