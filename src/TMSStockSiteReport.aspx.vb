Imports System.Drawing
Imports AWWebSvrCtl
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data
Imports System.Data.SqlClient

Imports Fennoza.AWSysScript
Imports System.Web.UI.DataVisualization.Charting
Imports System.Web.UI.HtmlControls
Imports Fennoza.AWFMSMain
Imports Fennoza.AWBIViews.BIView

Public Class TMSStockSiteReport
    Inherits AWWebSvrCtl.SysPageBase

#Region "页面验证函数"
    ''' <summary>
    ''' Nine comma-separated entries, one per result column in select order, each with a caption and
    ''' bracketed numbers that are passed to the list control unchanged.
    ''' </summary>
    Private strCaption As String
#End Region

    Protected JsonString As String = ""

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' strAttSQL holds extra filter text that is appended after "Where 1=1"; it must therefore
        ' be empty or start with a connector such as "And".
        Dim strAttSQL As String = G_objService.SB_CheckAttSQL(Request.QueryString("AttSQL"))
        Dim iQueryIndex As Integer = G_objService.SB_MyVal(Request.QueryString("QueryIndex"))
        ' A positive QueryIndex picks which query definition the query control uses; zero leaves
        ' its default.
        If iQueryIndex > 0 Then Me.CtlQuery1.QryIdx = iQueryIndex

        CtlListViewMy1.DoNewUpdate = 936

        strCaption = "产品[1500/0],客户[3500/0],站台名称[1500/0],仓库[3500/0],发货量[2000/1],到货量[2000/1],送货量[2000/1],站台库存[2000/1],在途[2000/1]"

        ' The first GET runs no query and only shows an empty list; on postback the query
        ' control's conditions are appended to the filter.
        If Not IsPostBack Then
            CtlListViewMy1.Running = False
            Exit Sub
        Else
            If Me.CtlQuery1.GetQrySQL.Length > 0 Then
                strAttSQL += Me.CtlQuery1.GetQrySQL()
            End If
        End If
        Dim strSQL As String = ""


        strSQL = ""

        ' The Stock CTE combines three UNION ALL branches into one nine-column shape, each filling
        ' a different quantity column and putting 0 in the others, so the outer SUMs merge
        ' shipment, receipt and delivery figures for the same product, customer, site and
        ' warehouse. WayQty is 0 in all three branches.
        strSQL += vbCrLf & "With Stock(TrkCargoNo,CustomerNo,SiteNo,WarehouseNo,SendDate,PutQty,InQty,OutQty,WayQty)"
        strSQL += vbCrLf & " As ("
        '发货
        strSQL += vbCrLf & "Select"
        ' Shipments come from WMSRailway rows joined to their orders, with tonnage summed into
        ' PutQty. The alias on the sum is ignored because the CTE column list names the columns.
        strSQL += vbCrLf & "    WMSRailway.StockCode"
        strSQL += vbCrLf & "    ,WMSRailway.StockCustomerNo"
        strSQL += vbCrLf & "    ,WMSRailway.ArriveNo"
        strSQL += vbCrLf & "    ,WMSRailway.WarehouseNo"
        strSQL += vbCrLf & "    ,WMSRailway.SendDate"
        strSQL += vbCrLf & "    ,SUM(WMSRailway.TonageCount) AS '预报数量'"
        strSQL += vbCrLf & "    ,0"
        strSQL += vbCrLf & "    ,0"
        strSQL += vbCrLf & "    ,0"
        strSQL += vbCrLf & "From"
        strSQL += vbCrLf & "    OMSLSOrder Inner Join WMSRailway On OMSLSOrder.OMSLSOrderID = WMSRailway.OMSLsOrderID"
        strSQL += vbCrLf & "Group By"
        strSQL += vbCrLf & "    WMSRailway.StockCode,WMSRailway.StockCustomerNo,WMSRailway.ArriveNo ,WMSRailway.SendDate ,WMSRailway.WarehouseNo"
        '到货
        strSQL += vbCrLf & "UNION ALL"
        ' Receipts count only confirmed inbound mains (ConfirmFlag=1) on bills of inner type 200.
        ' The quantity is divided by 1000, cast to decimal(18,4) and turned from null to 0, so
        ' 2500 becomes 2.5000.
        strSQL += vbCrLf & "Select "
        strSQL += vbCrLf & "    InItemCargoNo"
        strSQL += vbCrLf & "    ,InCustomerNo"
        strSQL += vbCrLf & "    ,SvcOrderPort.DeliveryPortNo"
        strSQL += vbCrLf & "    ,SvcOrderStock.StockCompanyNo"
        strSQL += vbCrLf & "    ,WMSInMain.InMainDate"
        strSQL += vbCrLf & "    ,0"
        strSQL += vbCrLf & "    ,ISNULL(Convert(decimal(18,4),SUM(WMSInMain.InMainQty/1000)),0) As 'InItemQty' "
        strSQL += vbCrLf & "    ,0"
        strSQL += vbCrLf & "    ,0"
        strSQL += vbCrLf & "From "
        strSQL += vbCrLf & "    WMSInItem,WMSInMain,SvcOrderBill,OMSLSOrder,SvcOrderPort,SvcOrderStock,SvcOrderQuantity"
        strSQL += vbCrLf & "Where "
        strSQL += vbCrLf & "    WMSInItem.InMainID=WMSInMain.InMainID "
        strSQL += vbCrLf & "    and WMSInMain.OrderBillID=svcorderbill.OrderBillID "
        strSQL += vbCrLf & "    and svcorderbill.OMSLSOrderID =OMSLSOrder.OMSLSOrderID "
        strSQL += vbCrLf & "    And SvcOrderBill.OrderPortID = SvcOrderPort.OrderPortID"
        strSQL += vbCrLf & "    And SvcOrderBill.OrderStockID = SvcOrderStock.OrderStockID"
        strSQL += vbCrLf & "    And SvcOrderBill.OrderQuantityID = SvcOrderQuantity.OrderQuantityID"
        strSQL += vbCrLf & "    and WMSInMain.ConfirmFlag=1  "
        strSQL += vbCrLf & "    And SvcOrderBill.OBLInnerType=200"
        strSQL += vbCrLf & "Group by"
        strSQL += vbCrLf & "    InItemCargoNo,InCustomerNo,SvcOrderPort.DeliveryPortNo,WMSInMain.InMainDate,SvcOrderStock.StockCompanyNo"
        '送货
        strSQL += vbCrLf & "UNION ALL"
        ' Deliveries sum out-weight from stock items at site '0001' whose car bill status is 50 or
        ' more, dated by the car's actual departure.
        strSQL += vbCrLf & "Select"
        strSQL += vbCrLf & "    TrkCargoItem.TrkCargoNo"
        strSQL += vbCrLf & "    ,SvcOrderCustomer.CustomerNo"
        strSQL += vbCrLf & "    ,WMSRailway.ArriveNo"
        strSQL += vbCrLf & "    ,WMSRailway.WarehouseNo"
        strSQL += vbCrLf & "    ,TrkCarBill.CarActDepartDate"
        strSQL += vbCrLf & "    ,0"
        strSQL += vbCrLf & "    ,0"
        strSQL += vbCrLf & "    ,SUM(TrkStockItem.StockItemOutWT)"
        strSQL += vbCrLf & "    ,0"
        strSQL += vbCrLf & "From"
        strSQL += vbCrLf & "    SvcOrderBill"
        strSQL += vbCrLf & "    Inner Join SvcOrderCustomer On SvcOrderBill.OrderCustomerID = SvcOrderCustomer.OrderCustomerID"
        strSQL += vbCrLf & "    Inner Join TrkCargoItem On SvcOrderBill.OrderBillID = TrkCargoItem.OrderBillID"
        strSQL += vbCrLf & "    Inner Join WMSRailway On TrkCargoItem.RailwayID = WMSRailway.RailwayID"
        strSQL += vbCrLf & "    Inner Join TrkStockItem On TrkCargoItem.TrkCargoItemID = TrkStockItem.TrkCargoItemID"
        strSQL += vbCrLf & "    Inner JOin TrkStockDetail On TrkStockItem.TrkStockItemID = TrkStockDetail.TrkStockItemID"
        strSQL += vbCrLf & "    Inner Join TrkStock On TrkStockDetail.TrkStockID = TrkStock.TrkStockID"
        strSQL += vbCrLf & "    And TrkStockItem.TrkStockID = TrkStock.TrkStockID"
        strSQL += vbCrLf & "    And TrkStock.StockSiteNo='0001'"
        strSQL += vbCrLf & "    Inner Join TrkTransItem On TrkStockDetail.TrkTransItemID = TrkTransItem.TrkTransItemID"
        strSQL += vbCrLf & "    Inner Join TrkTransBill On TrkTransItem.TrkTransBillID = TrkTransBill.TrkTransBillID"
        strSQL += vbCrLf & "    Inner Join TrkCarBill On TrkTransBill.TrkCarBillID = TrkCarBill.TrkCarBillID"
        strSQL += vbCrLf & "    And TrkCarBill.CarBillStatus>=50 "
        strSQL += vbCrLf & "Group by"
        strSQL += vbCrLf & "    TrkCargoItem.TrkCargoNo,SvcOrderCustomer.CustomerNo,WMSRailway.ArriveNo,TrkCarBill.CarActDepartDate,WMSRailway.WarehouseNo"
        strSQL += vbCrLf & ")"

        strSQL += vbCrLf & "Select"
        strSQL += vbCrLf & "    MTMaterial.MaterialNameC"
        strSQL += vbCrLf & "    ,MTObject.ObjectNameC"
        strSQL += vbCrLf & "    ,MTSite.SiteNameC"
        strSQL += vbCrLf & "    ,WHObject.ObjectNameC"
        strSQL += vbCrLf & "    ,SUM(PutQty) As 'PutQty'"
        strSQL += vbCrLf & "    ,SUM(InQty) As 'InQty'"
        strSQL += vbCrLf & "    ,SUM(OutQty) As 'OutQty'"
        ' Stock on hand and in-transit are taken from scalar functions per key group rather than
        ' summed from the CTE. Grouping by the four key columns is what lets these functions take
        ' them as arguments.
        strSQL += vbCrLf & "    ,dbo.Fun_WMSInStock(Stock.TrkCargoNo,Stock.SiteNo,Stock.CustomerNo,Stock.WarehouseNo)"
        strSQL += vbCrLf & "    ,dbo.Fun_WMSRailwayInTans(Stock.TrkCargoNo,Stock.SiteNo,Stock.CustomerNo,Stock.WarehouseNo) as 'InTans'"
        strSQL += vbCrLf & "From Stock"
        strSQL += vbCrLf & "    Inner Join MTMaterial On Stock.TrkCargoNo = MTMaterial.MaterialNo"
        ' The site and warehouse joins are left joins, so rows with unknown codes stay with null
        ' names, while rows whose product or customer is missing from the master tables are
        ' dropped.
        strSQL += vbCrLf & "    Left Join MTSite On Stock.SiteNo = MTSite.SiteNo"
        strSQL += vbCrLf & "    Inner Join MTObject On Stock.CustomerNo = MTObject.ObjectNo"
        strSQL += vbCrLf & "    Left Join MTObject AS WHObject On Stock.WarehouseNo = WHObject.ObjectNo"
        strSQL += vbCrLf & "Where"
        strSQL += vbCrLf & "    1=1"
        ' The appended conditions apply before grouping, so they can refer to CTE columns such as
        ' Stock.SendDate that the select does not return.
        strSQL += vbCrLf & " " & strAttSQL
        strSQL += vbCrLf & "Group By"
        strSQL += vbCrLf & "    MTMaterial.MaterialNameC,MTObject.ObjectNameC,MTSite.SiteNameC,WHObject.ObjectNameC,Stock.TrkCargoNo,Stock.SiteNo,Stock.CustomerNo,Stock.WarehouseNo"
        strSQL += vbCrLf & "Order By Stock.TrkCargoNo,Stock.SiteNo,Stock.CustomerNo,Stock.WarehouseNo"

        Dim datSelected As DataTable = G_objService.DB_ExecSelectSQLTable(strSQL, False)

        ' The total row sums columns 4 to 8 after converting each cell with SB_MyVal, so a null
        ' counts as 0 and values 1.5 and 2 give 3.5. It is added last and so follows the ordered
        ' rows. An empty result gets no total row and is not displayed.
        If (datSelected.Rows.Count > 0) Then
            Dim datRow As DataRow = datSelected.NewRow()
            datRow(0) = "Total:"
            datRow(1) = ""
            datRow(2) = ""
            datRow(3) = ""
            datRow(4) = datSelected.AsEnumerable().Sum(Function(r) G_objService.SB_MyVal(r(4)))
            datRow(5) = datSelected.AsEnumerable().Sum(Function(r) G_objService.SB_MyVal(r(5)))
            datRow(6) = datSelected.AsEnumerable().Sum(Function(r) G_objService.SB_MyVal(r(6)))
            datRow(7) = datSelected.AsEnumerable().Sum(Function(r) G_objService.SB_MyVal(r(7)))
            datRow(8) = datSelected.AsEnumerable().Sum(Function(r) G_objService.SB_MyVal(r(8)))

            datSelected.Rows.Add(datRow)
            CtlListViewMy1.SetData(datSelected, True)
        Else
            CtlListViewMy1.Running = False
        End If
        ' Captions are set in both branches so the column headers match the nine selected columns.
        CtlListViewMy1.CaptionString = strCaption

    End Sub

End Class
