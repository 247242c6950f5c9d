Namespace Global.AWFMSMainBase
    ''' <summary>Kinds of voucher that open on their own pages (FinVoucher.VoucherType, constant type 9001805).</summary>
    Public Enum VoucherTypeDef
        EnuSFInvoice = 3
        EnuCarrierInvoice = 4
    End Enum
End Namespace
