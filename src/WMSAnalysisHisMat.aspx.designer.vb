Partial Public Class WMSAnalysisHisMat

    '''<summary>
    '''Form1 Control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''dtDateFrom Control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dtDateFrom As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''dtDateTo Control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dtDateTo As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''txtItemStyleNo Control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtItemStyleNo As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtItemCodeNo Control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtItemCodeNo As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtCustomerNo Control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents mtCustomerNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtWareHouseNo Control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents mtWareHouseNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctInItemStatus Control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ctInItemStatus As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtItemCargoNo Control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents mtItemCargoNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtInItemMatch1No Control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtInItemMatch1No As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtInItemMatch2No Control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtInItemMatch2No As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtInItemMatch7No Control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtInItemMatch7No As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtMaterialNameC Control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtMaterialNameC As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''CtlListviewGrid1 Control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CtlListviewGrid1 As Global.AWWebSvrCtl.CustomControls.CtlListViewGrid
End Class
