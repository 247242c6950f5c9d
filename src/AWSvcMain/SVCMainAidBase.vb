Namespace Global.AWSvcMain
    ''' <summary>Helpers the freight and warehouse bill pages share.</summary>
    Public Module SVCMainAidBase
        ''' <summary>The house bill of an order: the one the order names (HBillID), else its first house bill; 0 for none.</summary>
        Public Function GetHBLIDFromMBL(ByVal oService As AWSysBase.SysServer, ByVal oOBL As AWFMSMain.SvcCBWholeBill) As Integer
            If oOBL.Obj_OrderBill.HBillID > 0 Then Return oOBL.Obj_OrderBill.HBillID
            Dim oTable As DataTable = oService.DB_CmdTable("Select HBillID From SvcHBill Where OrderBillID=? Order By HBillID", oOBL.Obj_OrderBill.OrderBillID)
            If oTable.Rows.Count = 0 Then Return 0
            Return CInt(oService.SB_MyVal(oTable.Rows(0)(0)))
        End Function

        ''' <summary>The business head of an order's flow numbers: S(ea), A(ir) or T(ruck) and E(xport) or I(mport), "SE", "AI" ...</summary>
        Public Function GetImExHead(ByVal lAirSeaType As Integer, ByVal lImExType As Integer) As String
            Return If(lAirSeaType = 0, "S", If(lAirSeaType = 1, "A", "T")) & If(lImExType = 1, "I", "E")
        End Function
    End Module
End Namespace
