'------------------------------------------------------------------------------
' The controls of WMSAnalysisHisInItem.aspx.
'------------------------------------------------------------------------------

Partial Public Class WMSAnalysisHisInItem
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents dtDateFrom As Global.AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents dtDateTo As Global.AWWebSvrCtl.CustomControls.CtlDate
    Protected WithEvents mtCustomerNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtWareHouseNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents mtItemCargoNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    Protected WithEvents txtItemStyleNo As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtItemCodeNo As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtInItemMatch1No As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents txtMaterialNameC As Global.AWWebSvrCtl.CustomControls.CtlText
    Protected WithEvents CtlListviewGrid1 As Global.AWWebSvrCtl.CustomControls.CtlListViewGrid
End Class
