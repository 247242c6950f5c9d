Namespace Global.AWFMSMainBase
    ''' <summary>Named values of the trucking orders (SvcTruckBill): their status, kind of operation and whole type.</summary>
    Public Class LgcConst
        ''' <summary>SvcTruckBill.StatusTruckFlag.</summary>
        Public Enum TruckStatusConst
            TK_STATUS_QUOTING_3 = 3
        End Enum

        ''' <summary>SvcTruckBill.TrkOpType.</summary>
        Public Enum TrkOpTypeConst
            TK_OPTYPE_SEA_4 = 4
        End Enum

        ''' <summary>SvcTruckBill.TruckWholeType.</summary>
        Public Enum TruckWholeTypeConst
            SeaWholeType_7 = 7
        End Enum
    End Class
End Namespace
