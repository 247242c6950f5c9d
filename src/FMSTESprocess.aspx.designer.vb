Partial Public Class FMSTESprocess

    '''<summary>
    '''Form1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''ctAirSeaType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ctAirSeaType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctImExType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ctImExType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctSupplyType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ctSupplyType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctStatusHBillType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ctStatusHBillType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctCashFlag control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ctCashFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''dtCashDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dtCashDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''ctLockFeeFlag control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ctLockFeeFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''dtLockFeeDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dtLockFeeDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtLockFeePersonNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents mtLockFeePersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctIOType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ctIOType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''dtIODate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dtIODate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtIOPerNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents mtIOPerNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctChFlag control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ctChFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''dtChDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dtChDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtChPerNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents mtChPerNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctCustomRateFlag control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ctCustomRateFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''dtCustomRateDate1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dtCustomRateDate1 As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtCustomRatePersonNo1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents mtCustomRatePersonNo1 As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctCustomRatePayFlag control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ctCustomRatePayFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''dtCustomRatePayDate1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dtCustomRatePayDate1 As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtCustomRatePayPersonNo1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents mtCustomRatePayPersonNo1 As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctCusChkFlag1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ctCusChkFlag1 As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''dtCustomsInsDate1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dtCustomsInsDate1 As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtCustomsInsPerNo1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents mtCustomsInsPerNo1 As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctCustomRelFlag control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ctCustomRelFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''dtCustomRelDate1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dtCustomRelDate1 As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtCustomRelPerNo1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents mtCustomRelPerNo1 As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctOverFlag control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ctOverFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''dtOverDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dtOverDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtOverPerNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents mtOverPerNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctStockOutFlag control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ctStockOutFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''dtStockOutDate1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dtStockOutDate1 As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtStockOutPerNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents mtStockOutPerNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctFinFlag control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ctFinFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''dtFinDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dtFinDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtFinPerNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents mtFinPerNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctMBLCloseFlag control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ctMBLCloseFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''dtMBLCloseDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dtMBLCloseDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtMBLClosePerNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents mtMBLClosePerNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''Ctlconst59 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Ctlconst59 As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''CtlDate64 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CtlDate64 As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''CtlMT77 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CtlMT77 As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''Ctlconst60 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Ctlconst60 As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''CtlDate65 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CtlDate65 As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''CtlMT78 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CtlMT78 As Global.AWWebSvrCtl.CustomControls.CtlMT
End Class
