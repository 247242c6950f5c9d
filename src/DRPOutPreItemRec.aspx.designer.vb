Partial Public Class DRPOutPreItemRec

    '''<summary>
    '''Form1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''mtOutPreItemCargoNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents mtOutPreItemCargoNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtOutPreItemCargoNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtOutPreItemCargoNo As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtOutPreItemStyleNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtOutPreItemStyleNo As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtOutPreItemCodeNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtOutPreItemCodeNo As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''nmOutPrePackageQty control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents nmOutPrePackageQty As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmOutPreQtyPerPackage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents nmOutPreQtyPerPackage As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmOutPreItemQty control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents nmOutPreItemQty As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmOutPreItemPri control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents nmOutPreItemPri As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmOutPreItemAmount control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents nmOutPreItemAmount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''txtOutPreItemCargoModel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtOutPreItemCargoModel As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtPackageName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtPackageName As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''nmInStockPkgQty control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents nmInStockPkgQty As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmInStockItemQty control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents nmInStockItemQty As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmOutPreItemOutQty control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents nmOutPreItemOutQty As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''txtOutPreItemCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtOutPreItemCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''nmReadyPkgQty control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents nmReadyPkgQty As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmReadyItemQty control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents nmReadyItemQty As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''txtOutPreItemColor control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtOutPreItemColor As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtOutPreItemHSCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtOutPreItemHSCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtOutPreItemDesc control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtOutPreItemDesc As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtOutPreItemNote control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtOutPreItemNote As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''ctOutPreItemTye control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ctOutPreItemTye As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''BtnSave1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BtnSave1 As Global.AWWebSvrCtl.CustomControls.CtlButton

    '''<summary>
    '''BtnNew1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BtnNew1 As Global.AWWebSvrCtl.CustomControls.CtlButton

    '''<summary>
    '''BtnBack control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BtnBack As Global.AWWebSvrCtl.CustomControls.CtlButton

    '''<summary>
    '''BtnSave control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''BtnNew control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BtnNew As Global.System.Web.UI.HtmlControls.HtmlInputButton
End Class
