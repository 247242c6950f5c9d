Namespace Global.Fennoza.AWFinMain
    ''' <summary>Saving of the lines of a voucher edited in a grid (TMSFeeVoucherRec); it works through the login's service.</summary>
    Public Class FunEditGrid
        Private m_objService As AWSysBase.SysServer

        Public Sub SetService(ByVal oService As AWSysBase.SysServer)
            m_objService = oService
        End Sub
    End Class
End Namespace
