' Stand-in for the maker's RenleTro library: the EPC Tag Data Standard check of a tag's TID.
Namespace RFID.EPCglobal.TDS

    Public NotInheritable Class Functions

        ''' <summary>
        ''' True when the TID is an EPCglobal class E2 TID with its XTID bit set, so it carries a
        ''' serialised TID (the allocation class in bits 00h-07h, the XTID bit at 08h).
        ''' </summary>
        Public Shared Function VerifySerializedTID(TID As UInt16()) As Boolean
            Return TID IsNot Nothing AndAlso TID.Length > 0 AndAlso (TID(0) >> 8) = &HE2 AndAlso (TID(0) And &H80) <> 0
        End Function

    End Class

End Namespace
