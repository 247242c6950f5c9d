Partial Public Class FMSCustomerRec

    '''<summary>
    '''Form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''ctCustomDestType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctCustomDestType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctCustomType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctCustomType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctCustomResultType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctCustomResultType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''txtReleaseCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtReleaseCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtCustomAgentNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtCustomAgentNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtCheckAgentNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtCheckAgentNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtCustomDocCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtCustomDocCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtCheckDocCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtCheckDocCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtCustomStaffNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtCustomStaffNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtCheckStaffNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtCheckStaffNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtEDISendDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtEDISendDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtCustomDeClearPerNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtCustomDeClearPerNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtCustomDeClearDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtCustomDeClearDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtQuaClearPerNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtQuaClearPerNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtQuaClearDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtQuaClearDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtCustomsInsPerNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtCustomsInsPerNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtCustomsInsDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtCustomsInsDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtQuaCheckPerNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtQuaCheckPerNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtQuaCheckDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtQuaCheckDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtCustomRelPerNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtCustomRelPerNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtCustomRelDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtCustomRelDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtQuaRelPerNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtQuaRelPerNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtQuaRelDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtQuaRelDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtCustomClearPerNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtCustomClearPerNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtCustomClearDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtCustomClearDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtOrdersPersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtOrdersPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtOrdersDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtOrdersDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtChaOrdersPerNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtChaOrdersPerNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtChaOrdersDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtChaOrdersDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtDelOrderPerNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtDelOrderPerNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtDelOrderDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtDelOrderDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtCustomRatePersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtCustomRatePersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtCustomRateDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtCustomRateDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtCustomRatePayPersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtCustomRatePayPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtCustomRatePayDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtCustomRatePayDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''txtCustomsNote 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtCustomsNote As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtInspectionNote 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtInspectionNote As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtElectronRelNews 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtElectronRelNews As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtCustomRequire 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtCustomRequire As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''BtnSave 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton
End Class
