Partial Public Class TMSTruckBillRec

    '''<summary>
    '''Form1 控件。
    '''</summary>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''txtTruckBillCode 控件。
    '''</summary>
    Protected WithEvents txtTruckBillCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtBLCode 控件。
    '''</summary>
    Protected WithEvents txtBLCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''ctCargoType 控件。
    '''</summary>
    Protected WithEvents ctCargoType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctStatusTruckFlag 控件。
    '''</summary>
    Protected WithEvents ctStatusTruckFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''nuBadQtyCount 控件。
    '''</summary>
    Protected WithEvents nuBadQtyCount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''ctTransportType 控件。
    '''</summary>
    Protected WithEvents ctTransportType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtMakingPersonNo 控件。
    '''</summary>
    Protected WithEvents mtMakingPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtMakingDate 控件。
    '''</summary>
    Protected WithEvents dtMakingDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtTrkCustomerNo 控件。
    '''</summary>
    Protected WithEvents mtTrkCustomerNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtCargoAddress 控件。
    '''</summary>
    Protected WithEvents txtCargoAddress As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtCusWearHouseNo 控件。
    '''</summary>
    Protected WithEvents mtCusWearHouseNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtCusWHAddress 控件。
    '''</summary>
    Protected WithEvents txtCusWHAddress As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtArrangePersonNo 控件。
    '''</summary>
    Protected WithEvents mtArrangePersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtArrangeDate 控件。
    '''</summary>
    Protected WithEvents dtArrangeDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''dtProcessFrmDate 控件。
    '''</summary>
    Protected WithEvents dtProcessFrmDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''dtProcessToDate 控件。
    '''</summary>
    Protected WithEvents dtProcessToDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''dtOverDate 控件。
    '''</summary>
    Protected WithEvents dtOverDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''nmTrkQtyCount 控件。
    '''</summary>
    Protected WithEvents nmTrkQtyCount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmCarQtyCount 控件。
    '''</summary>
    Protected WithEvents nmCarQtyCount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmTrkVolumnCount 控件。
    '''</summary>
    Protected WithEvents nmTrkVolumnCount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmTrkWeightCount 控件。
    '''</summary>
    Protected WithEvents nmTrkWeightCount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''txtLinkManNo1 控件。
    '''</summary>
    Protected WithEvents txtLinkManNo1 As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtLinkTel1 控件。
    '''</summary>
    Protected WithEvents txtLinkTel1 As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''BtnSave 控件。
    '''</summary>
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''BtnNew 控件。
    '''</summary>
    Protected WithEvents BtnNew As Global.System.Web.UI.HtmlControls.HtmlInputButton
End Class
