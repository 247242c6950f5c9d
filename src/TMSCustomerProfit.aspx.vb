' Builds a page that lists order bills in a sortable list view, showing each order's customer,
' cargo, address, fee, cost and profit figures alongside its carrier details. Page_Load reads two
' query-string indexes and has oMonth supply the list caption. On postback it fills the list from
' MakeDatble, which runs a single SQL statement. AddColorFun then loads the per-column color rules
' stored for the same month-group index. That one index therefore drives the caption, the print
' template index and the color rules together.
Option Strict Off
Option Explicit On
Imports System.Web.UI
Imports AWSysMonthGrp
Partial Class TMSCustomerProfit
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Shared by Page_Load, which must call SetService before LoadMonthList so the loaded month
    ''' list comes from the same service the page uses for its queries.
    ''' </summary>
    Public oMonth As New SysMonthGrpRun
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The query-string value is passed through SB_MyVal and its result is stored as an
        ' Integer.
        Dim lQueryIndex As Integer = G_objService.SB_MyVal(Request.QueryString("QueryIndex"))
        ' Only a positive index replaces the query control's index, so zero or a negative value
        ' leaves CtlQuery1 at whatever it already holds.
        If lQueryIndex > 0 Then
            CtlQuery1.QryIdx = lQueryIndex
        End If
        ' Unlike QueryIndex, this value is used as it comes, including zero, for the month list,
        ' the print template index and the color-rule lookup.
        Dim lMonthGrpIdx As Integer = G_objService.SB_MyVal(Request.QueryString("MonthGrpIdx"))
        oMonth.SetService(G_objService)
        oMonth.LoadMonthList(lMonthGrpIdx)
        ' The caption comes from oMonth entry 0, so it depends on LoadMonthList having run just
        ' above.
        Ctllistview1.CaptionString = oMonth.GetListviewCaption(0)
        Ctllistview1.IsSort = True
        ' On the first request the list only has Running set to False and no query runs. The
        ' order-bill query runs only on postback, so each postback re-reads the database.
        If Not IsPostBack Then
            Ctllistview1.Running = False
        Else
            Ctllistview1.SetData(MakeDatble, False)
        End If
        Ctllistview1.DoNewUpdate = 672
        Ctllistview1.PrtTempletIdx = lMonthGrpIdx
        ' Color rules are added on every request, including the first load, whether or not data
        ' was set.
        AddColorFun(lMonthGrpIdx)
    End Sub
    ''' <summary>
    ''' Runs in two stages. The CTE first collapses each order bill and its SvcAccount fee rows into
    ''' one row of totals. The outer query then attaches the short-haul and trunk carriers to that
    ''' row. Summing before the carrier joins keeps the totals from being counted once per matching
    ''' transport bill.
    ''' </summary>
    Private Function MakeDatble() As DataTable
        Dim sSQL = ""
        Dim dt As DataTable
        dt = Nothing
        sSQL = ";With tem_SvcOrderBill As("
        sSQL = sSQL & vbCrLf & "select"
        sSQL = sSQL & vbCrLf & "    SvcOrderBill.OrderBillID            "
        sSQL = sSQL & vbCrLf & "    ,SvcOrderBill.SectionNo             部门"
        sSQL = sSQL & vbCrLf & "    ,SvcOrderBill.OrderBillCode" & vbTab & vbTab & vbTab & "订单编号"
        sSQL = sSQL & vbCrLf & "    ,SvcOrderBill.StatusOrderBillType" & vbTab & "订单状态"
        sSQL = sSQL & vbCrLf & "    ,MTObject.ObjectNameC" & vbTab & vbTab & vbTab & vbTab & "客户名称"
        sSQL = sSQL & vbCrLf & "    ,SvcOrderBill.VANtype" & vbTab & vbTab & vbTab & vbTab & "业务类型"
        sSQL = sSQL & vbCrLf & "    ,SvcOrderBill.SubPayModeType" & vbTab & vbTab & "普货危险品"
        sSQL = sSQL & vbCrLf & "    ,SvcOrderQuantity.QuantityCount" & vbTab & vbTab & "件数"
        sSQL = sSQL & vbCrLf & "    ,SvcOrderQuantity.WeightCount" & vbTab & vbTab & "重量"
        sSQL = sSQL & vbCrLf & "    ,SvcOrderQuantity.VolumnCount" & vbTab & vbTab & "体积"
        sSQL = sSQL & vbCrLf & "    ,SvcOrderBill.WebMBLFlag" & vbTab & vbTab & vbTab & "是否回单"
        sSQL = sSQL & vbCrLf & "    ,SvcOrderCustomer.FixShippingDate" & vbTab & "发货时间"
        sSQL = sSQL & vbCrLf & "    ,SvcOrderCustomer.FixArriveDate" & vbTab & vbTab & "收货时间"
        sSQL = sSQL & vbCrLf & "    ,ShipperNo.AddressName" & vbTab & vbTab & vbTab & vbTab & "提货点名称"
        sSQL = sSQL & vbCrLf & "    ,SvcOrderShipper.Shipper" & vbTab & vbTab & vbTab & "提货地址"
        sSQL = sSQL & vbCrLf & "    ,ConsigneeNo.AddressName" & vbTab & vbTab & vbTab & "收货点名称"
        sSQL = sSQL & vbCrLf & "    ,SvcOrderShipper.Consignee" & vbTab & vbTab & vbTab & "收货点地址"
        sSQL = sSQL & vbCrLf & "    ,MTProvince.ProvinceNameC" & vbTab & vbTab & vbTab & "收货省"
        sSQL = sSQL & vbCrLf & "    ,MTCity.CityNameC" & vbTab & vbTab & vbTab & vbTab & vbTab & "收货市"
        sSQL = sSQL & vbCrLf & "    ,SvcOrderShipper.ConsigneePerson" & vbTab & "收货人"
        sSQL = sSQL & vbCrLf & "    ,SvcOrderShipper.ConsigneeTel" & vbTab & vbTab & "收货电话"
        sSQL = sSQL & vbCrLf & "    ,SvcOrderShipper.ConsigneeTax" & vbTab & vbTab & "收货邮件"
        ' Each fee column is a conditional SUM over the left-joined SvcAccount rows. ISNULL turns
        ' the NULL sum of an order with no account rows, or no matching rows, into 0.
        sSQL = sSQL & vbCrLf & "    ,ISNULL(sum(case when SvcAccount.FeeTypeNo='398' then TotalFeeAmount end),0) 托运费"
        sSQL = sSQL & vbCrLf & "    ,ISNULL(sum( TotalFeeAmount),0) 合计" & vbTab
        sSQL = sSQL & vbCrLf & "    ,SvcOrderBill.MBLNote" & vbTab & vbTab & vbTab & vbTab & "收货备注"
        sSQL = sSQL & vbCrLf & "    ,LoadCityNo.CityNameC" & vbTab & vbTab & vbTab & vbTab & "提货城市"
        sSQL = sSQL & vbCrLf & "    ,MTEmployee.EmployeeNameC" & vbTab & vbTab & vbTab & "客服" & vbTab
        sSQL = sSQL & vbCrLf & "    ,ISNULL(sum(case when SvcAccount.FeeTypeNo='384' then TotalFeeAmount end),0) 短驳费" & vbTab
        ' Cost is the sum of rows with CreditDebitType 0. Profit counts those rows as negative and
        ' all other rows as positive. Example: fees of 100 with type 0 and 300 with type 1 give 合计
        ' 400, 成本合计 100 and 利润 200.
        sSQL = sSQL & vbCrLf & "    ,ISNULL(sum(case when SvcAccount.CreditDebitType=0 then TotalFeeAmount end),0) 成本合计"
        sSQL = sSQL & vbCrLf & "    ,ISNULL(sum(case when SvcAccount.CreditDebitType=0 then -TotalFeeAmount else TotalFeeAmount end),0) 利润"
        sSQL = sSQL & vbCrLf & "From"
        ' The inner joins drop any order bill that lacks a customer, quantity, port or shipper
        ' row. The left joins keep the bill and leave missing names NULL.
        sSQL = sSQL & vbCrLf & "    SvcOrderBill inner Join SvcOrderCustomer on SvcOrderBill.OrderCustomerID=SvcOrderCustomer.OrderCustomerID"
        sSQL = sSQL & vbCrLf & "    Inner join SvcOrderQuantity On SvcOrderBill.OrderQuantityID=SvcOrderQuantity.OrderQuantityID"
        sSQL = sSQL & vbCrLf & "    inner join SvcOrderPort on SvcOrderBill.OrderPortID=SvcOrderPort.OrderPortID"
        sSQL = sSQL & vbCrLf & "    inner join SvcOrderShipper On SvcOrderBill.OrderShipperID=SvcOrderShipper.OrderShipperID"
        sSQL = sSQL & vbCrLf & "    left join MTObject On SvcOrderCustomer.CustomerNo=MTObject.ObjectNo"
        sSQL = sSQL & vbCrLf & "    left join TsObjAddress As ShipperNo on SvcOrderShipper.ShipperNo=ShipperNo.ObjAddressID"
        sSQL = sSQL & vbCrLf & "    left join TsObjAddress As ConsigneeNo on SvcOrderShipper.ConsigneeNo=ConsigneeNo.ObjAddressID"
        sSQL = sSQL & vbCrLf & "    left join MTProvince on SvcOrderPort.DestProvinceNo=MTProvince.ProvinceNo"
        sSQL = sSQL & vbCrLf & "    left join MTCity on SvcOrderPort.DestCityNo=MTCity.CityNo "
        sSQL = sSQL & vbCrLf & "    left join MTCity as LoadCityNo on SvcOrderPort.LoadCityNo=LoadCityNo.CityNo"
        sSQL = sSQL & vbCrLf & "    left join MTEmployee on SvcOrderBill.OpNo=MTEmployee.EmployeeNo"
        sSQL = sSQL & vbCrLf & "    left join SvcAccount on SvcOrderBill.OrderBillID=SvcAccount.OrderBillID" & vbTab
        sSQL = sSQL & vbCrLf & "Where "
        sSQL = sSQL & vbCrLf & vbTab & "SvcOrderBill.OBLInnerType=182 "
        ' Every non-aggregated selected column is listed here, and OrderBillID is among them, so
        ' each output row is one order bill. A column added to the SELECT above must also be added
        ' to this list, or SQL Server rejects the statement.
        sSQL = sSQL & vbCrLf & "Group by "
        sSQL = sSQL & vbCrLf & vbTab & "SvcOrderBill.OrderBillID,SvcOrderBill.SectionNo,SvcOrderBill.OrderBillCode,MTObject.ObjectNameC,SvcOrderBill.StatusOrderBillType,SvcOrderBill.VANtype" & vbTab & vbTab & vbTab
        sSQL = sSQL & vbCrLf & vbTab & ",SvcOrderBill.SubPayModeType,SvcOrderQuantity.QuantityCount,SvcOrderQuantity.VolumnCount,SvcOrderQuantity.WeightCount" & vbTab & vbTab
        sSQL = sSQL & vbCrLf & vbTab & ",SvcOrderBill.WebMBLFlag,SvcOrderCustomer.FixShippingDate,SvcOrderCustomer.FixArriveDate,ShipperNo.AddressName,SvcOrderShipper.Shipper"
        sSQL = sSQL & vbCrLf & vbTab & ",ConsigneeNo.AddressName,SvcOrderShipper.Consignee,MTProvince.ProvinceNameC,MTCity.CityNameC,SvcOrderShipper.ConsigneePerson" & vbTab
        sSQL = sSQL & vbCrLf & vbTab & ",SvcOrderShipper.ConsigneeTel,SvcOrderShipper.ConsigneeTax,SvcOrderBill.MBLNote,LoadCityNo.CityNameC,MTEmployee.EmployeeNameC" & vbTab & vbTab & vbTab
        sSQL = sSQL & vbCrLf & ")"
        ' The outer query selects the CTE columns in a new order and places the carrier columns
        ' between them. The list view receives this column order.
        sSQL = sSQL & vbCrLf & "Select "
        sSQL = sSQL & vbCrLf & "    a.OrderBillID            "
        sSQL = sSQL & vbCrLf & "    ,a.部门"
        sSQL = sSQL & vbCrLf & "    ,a.订单编号"
        sSQL = sSQL & vbCrLf & "    ,a.订单状态"
        sSQL = sSQL & vbCrLf & "    ,a.客户名称"
        sSQL = sSQL & vbCrLf & "    ,a.业务类型"
        sSQL = sSQL & vbCrLf & "    ,a.普货危险品"
        sSQL = sSQL & vbCrLf & "    ,a.件数"
        sSQL = sSQL & vbCrLf & "    ,a.重量"
        sSQL = sSQL & vbCrLf & "    ,a.体积"
        sSQL = sSQL & vbCrLf & "    ,a.是否回单"
        sSQL = sSQL & vbCrLf & "    ,a.发货时间"
        sSQL = sSQL & vbCrLf & "    ,a.收货时间"
        sSQL = sSQL & vbCrLf & "    ,a.提货点名称"
        sSQL = sSQL & vbCrLf & "    ,a.提货地址"
        sSQL = sSQL & vbCrLf & "    ,a.收货点名称"
        sSQL = sSQL & vbCrLf & "    ,a.收货点地址"
        sSQL = sSQL & vbCrLf & "    ,a.收货省"
        sSQL = sSQL & vbCrLf & "    ,a.收货市"
        sSQL = sSQL & vbCrLf & "    ,a.收货人"
        sSQL = sSQL & vbCrLf & "    ,a.收货电话"
        sSQL = sSQL & vbCrLf & "    ,a.收货邮件"
        sSQL = sSQL & vbCrLf & "    ,a.收货备注"
        sSQL = sSQL & vbCrLf & "    ,a.托运费"
        sSQL = sSQL & vbCrLf & "    ,a.合计" & vbTab
        sSQL = sSQL & vbCrLf & vbTab & ",ShortBarge_Car.DriverNo    短驳司机"
        sSQL = sSQL & vbCrLf & vbTab & ",ShortBarge_Car.CarCode     短驳车辆"
        sSQL = sSQL & vbCrLf & vbTab & ",ShortBarge_CarrierNo.ObjectNameC 短驳承运商"
        sSQL = sSQL & vbCrLf & "    ,a.短驳费" & vbTab
        sSQL = sSQL & vbCrLf & vbTab & ",LongDistance_CarrierNo.ObjectNameC 承运单位"
        sSQL = sSQL & vbCrLf & "    ,a.成本合计"
        sSQL = sSQL & vbCrLf & "    ,a.利润"
        sSQL = sSQL & vbCrLf & "    ,a.客服" & vbTab
        sSQL = sSQL & vbCrLf & "    ,a.提货城市"
        sSQL = sSQL & vbCrLf & "From "
        ' 短驳 rows are TrkTransBill rows with type 10, and 干线 rows are those with type 12. Because
        ' these are left joins, an order without either still appears with NULL carrier columns.
        ' An order with several transport bills of one type yields one row per bill, each
        ' repeating the same totals.
        sSQL = sSQL & vbCrLf & vbTab & "tem_SvcOrderBill                    a"
        sSQL = sSQL & vbCrLf & vbTab & "/*短驳*/"
        sSQL = sSQL & vbCrLf & vbTab & "Left Join TrkTransBill As ShortBarge_Trans On ShortBarge_Trans.OrderBillID=a.OrderBillID"
        sSQL = sSQL & vbCrLf & vbTab & "And ShortBarge_Trans.TransBillType = 10"
        sSQL = sSQL & vbCrLf & vbTab & "LEFT Join TrkCarBill As ShortBarge_Car On ShortBarge_Trans.TrkCarBillID=ShortBarge_Car.TrkCarBillID"
        sSQL = sSQL & vbCrLf & vbTab & "Left Join MTObject As ShortBarge_CarrierNo On ShortBarge_Car.TruckCarrierNo = ShortBarge_CarrierNo.ObjectNo"
        sSQL = sSQL & vbCrLf & vbTab & "left join MTDriver on ShortBarge_Car.DriverNo=MTDriver.DriverNo"
        sSQL = sSQL & vbCrLf & vbTab & "/*干线*/"
        sSQL = sSQL & vbCrLf & vbTab & "Left Join TrkTransBill As LongDistance_Trans On LongDistance_Trans.OrderBillID=a.OrderBillID"
        sSQL = sSQL & vbCrLf & vbTab & "And LongDistance_Trans.TransBillType = 12"
        sSQL = sSQL & vbCrLf & vbTab & "LEFT Join TrkCarBill As LongDistance_Car On LongDistance_Trans.TrkCarBillID=LongDistance_Car.TrkCarBillID"
        sSQL = sSQL & vbCrLf & vbTab & "Left Join MTObject As LongDistance_CarrierNo On LongDistance_Car.TruckCarrierNo = LongDistance_CarrierNo.ObjectNo"
        ' The finished statement is sent to DB_ExecSelectSQLTable in a single call, and its
        ' DataTable is returned as is.
        dt = G_objService.DB_ExecSelectSQLTable(sSQL, False)
        MakeDatble = dt
    End Function
    ''' <summary>
    ''' Reads every SysMonthColorFun row for the month-group index and registers each one with the
    ''' list view as a column index, a color type and a color expression.
    ''' </summary>
    Private Sub AddColorFun(ByVal lMonthGrpIdx As Integer)
        Dim rs As ADODB.Recordset
        rs = G_objService.DB_ExecSelectSQL("Select * from SysMonthColorFun Where MonthGrpIdx=" & lMonthGrpIdx.ToString, False)
        ' MoveNext advances to the next row, so the loop ends at EOF. An index with no stored rows
        ' adds no color rules.
        Do While rs.EOF = False
            Ctllistview1.ColorFunCellAdd(CInt(G_objService.SB_MyVal(rs.Fields("ColIndex").Value)), CInt(G_objService.SB_MyVal(rs.Fields("ColorType").Value)), G_objService.SB_MyTrim(rs.Fields("ColorFun").Value))
            rs.MoveNext()
        Loop
    End Sub
End Class
