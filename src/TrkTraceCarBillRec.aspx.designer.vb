Partial Public Class TrkTraceCarBillRec

    '''<summary>
    '''Head1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Head1 As Global.System.Web.UI.HtmlControls.HtmlHead

    '''<summary>
    '''Form2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Form2 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''txtCarBillFlowNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtCarBillFlowNo As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''ctCurrCBLStatus 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctCurrCBLStatus As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctTraceVisType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctTraceVisType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''nmTrcLongitude 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmTrcLongitude As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmTrcLatitude 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmTrcLatitude As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''mtMakingPersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtMakingPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtTraceAddress 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtTraceAddress As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''dtMakingDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtMakingDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''dtShowDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtShowDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''txtTraceNote 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtTraceNote As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''CtlTabExt1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlTabExt1 As Global.AWWebSvrCtl.CustomControls.CtlTabExt

    '''<summary>
    '''BtnSave1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnSave1 As Global.AWWebSvrCtl.CustomControls.CtlButton

    '''<summary>
    '''BtnSave 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它需要将声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton
End Class
