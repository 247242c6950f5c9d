Namespace Global.Fennoza.AWFinMain
    ''' <summary>
    ''' Makes the fees a fee group prices (MTFeeGroup, its rules in TsInputFee) for a document: one item per
    ''' rule, in PriceFeeItems, with the quantity the rule charges by taken from the document.
    ''' </summary>
    Public Class FunMakeFee
        Private m_objService As AWSysBase.SysServer

        ''' <summary>A fee a rule prices: who pays or is paid, for what, how much.</summary>
        Public Class PriceFeeItem
            Public Property FeeTypeNo As String = ""
            Public Property FeeObjectNo As String = ""
            Public Property CreditDebitType As Integer
            Public Property AccountType As Integer
            Public Property FeePayType As Integer
            Public Property CurrencyType As Integer
            Public Property UnitPrice As Decimal
            Public Property Unit As Decimal
            Public Property UnitType As Integer
            Public Property FeeAmount As Decimal
            Public Property TaxAmount As Decimal
            Public Property ClassNo As String = ""
            Public Property DepartmentNo As String = ""
            Public Property FeeNote As String = ""
        End Class

        ''' <summary>Kinds of quantity a rule charges by (TsInputFee.UnitType, constant type 9000702).</summary>
        Public Enum UnitTypeConst
            PerBill = 0
            Pieces = 10
            Volume = 11
            Weight = 12
            ChargeWeight = 13
        End Enum

        Public ReadOnly Property PriceFeeItems As New List(Of PriceFeeItem)
        Public Property ErrorMessage As String = ""

        Public Sub SetService(ByVal oService As AWSysBase.SysServer)
            m_objService = oService
        End Sub

        ''' <summary>
        ''' The fees of group strFeeGroupNo for house bill lHBillID: quantities are the bill's pieces, volume,
        ''' weight and chargeable weight, a rule without a party charges the bill's customer. lShareType
        ''' Domestic (a truck order's fees): lHBillID is an order, priced by its quantity part (its
        ''' chargeable weight NewWtCount); lFlag is the callers' mode.
        ''' </summary>
        Public Function LoadFromFMSFeeGroup(ByVal strFeeGroupNo As String, ByVal lShareType As Integer, ByVal lHBillID As Integer, ByVal lFlag As Integer) As Boolean
            Dim dt As DataTable = m_objService.DB_CmdTable("select coalesce(h.PreQty, 0), coalesce(h.PreVol, 0), coalesce(h.PreWT, 0), coalesce(h.PreFeeWeightCount, 0), coalesce(c.CustomerNo, '') from SvcHBill h left join SvcOrderCustomer c on c.OrderCustomerID = h.OrderCustomerID where h.HBillID = ?", lHBillID)
            If lShareType = AWSysBase.SysConst.SvcTabShareTypeConstants.Domestic Then
                dt = m_objService.DB_CmdTable("select coalesce(q.QuantityCount, 0), coalesce(q.VolumnCount, 0), coalesce(q.WeightCount, 0), coalesce(q.NewWtCount, 0), coalesce(c.CustomerNo, '') from SvcOrderBill b left join SvcOrderQuantity q on q.OrderQuantityID = b.OrderQuantityID left join SvcOrderCustomer c on c.OrderCustomerID = b.OrderCustomerID where b.OrderBillID = ?", lHBillID)
            End If
            Dim oQty As New Dictionary(Of Integer, Decimal)
            Dim strCustomerNo As String = ""
            If dt.Rows.Count > 0 Then
                oQty(UnitTypeConst.Pieces) = CDec(dt.Rows(0)(0))
                oQty(UnitTypeConst.Volume) = CDec(dt.Rows(0)(1))
                oQty(UnitTypeConst.Weight) = CDec(dt.Rows(0)(2))
                oQty(UnitTypeConst.ChargeWeight) = CDec(dt.Rows(0)(3))
                strCustomerNo = CStr(dt.Rows(0)(4))
            End If
            Return LoadRules(strFeeGroupNo, oQty, strCustomerNo)
        End Function

        ''' <summary>The fees of group strFeeGroupNo for document lID of kind lFromType, one unit each (the
        ''' quantity is entered on the page); a rule without a party charges the group's customer.</summary>
        Public Function LoadFromFeeGroup(ByVal strFeeGroupNo As String, ByVal lFromType As Integer, ByVal lID As Integer, ByVal lFlag As Integer) As Boolean
            Return LoadRules(strFeeGroupNo, New Dictionary(Of Integer, Decimal), "")
        End Function

        ''' <summary>
        ''' One item per rule of the group, in rule order: quantity by the rule's unit (1 for a unit the document
        ''' does not count), amount = unit price x quantity x discount (when set), at least the minimum fee,
        ''' rounded to cents; the party is the rule's, else strDefObjectNo, else the group's customer.
        ''' </summary>
        Private Function LoadRules(ByVal strFeeGroupNo As String, ByVal oQty As Dictionary(Of Integer, Decimal), ByVal strDefObjectNo As String) As Boolean
            PriceFeeItems.Clear()
            ErrorMessage = ""
            Dim dtGrp As DataTable = m_objService.DB_CmdTable("select coalesce(ClassNo, ''), coalesce(CustomerNo, ''), coalesce(DepartmentNo, '') from MTFeeGroup where FeeGroupNo = ?", strFeeGroupNo & "")
            If dtGrp.Rows.Count = 0 Then
                ErrorMessage = "费用组不存在！"
                Return False
            End If
            If strDefObjectNo = "" Then strDefObjectNo = CStr(dtGrp.Rows(0)(1))
            For Each r As DataRow In m_objService.DB_CmdTable("select * from TsInputFee where FeeGroupNo = ? order by InputFeeID", strFeeGroupNo & "").Rows
                Dim o As New PriceFeeItem
                o.FeeTypeNo = m_objService.SB_MyTrim(r("FeeTypeNo"))
                o.FeeObjectNo = m_objService.SB_MyTrim(r("DefObjectNo"))
                If o.FeeObjectNo = "" Then o.FeeObjectNo = strDefObjectNo
                o.CreditDebitType = CInt(m_objService.SB_MyVal(r("CreditDebitType")))
                o.AccountType = CInt(m_objService.SB_MyVal(r("AccountType")))
                o.FeePayType = CInt(m_objService.SB_MyVal(r("FeePayType")))
                o.CurrencyType = CInt(m_objService.SB_MyVal(r("CurrencyType")))
                o.UnitPrice = CDec(m_objService.SB_MyVal(r("UnitPrice")))
                o.UnitType = CInt(m_objService.SB_MyVal(r("UnitType")))
                o.Unit = If(oQty.ContainsKey(o.UnitType), oQty(o.UnitType), 1D)
                o.TaxAmount = CDec(m_objService.SB_MyVal(r("TaxAmount")))
                Dim dDiscount As Decimal = CDec(m_objService.SB_MyVal(r("Discount")))
                o.FeeAmount = o.UnitPrice * o.Unit * If(dDiscount > 0, dDiscount, 1D)
                o.FeeAmount = Math.Round(Math.Max(o.FeeAmount, CDec(m_objService.SB_MyVal(r("MinFee")))), 2)
                o.ClassNo = CStr(dtGrp.Rows(0)(0))
                o.DepartmentNo = m_objService.SB_MyTrim(r("DepartmentNo"))
                If o.DepartmentNo = "" Then o.DepartmentNo = CStr(dtGrp.Rows(0)(2))
                o.FeeNote = m_objService.SB_MyTrim(r("Note"))
                PriceFeeItems.Add(o)
            Next
            Return True
        End Function
    End Class
End Namespace
