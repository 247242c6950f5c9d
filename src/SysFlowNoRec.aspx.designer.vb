Partial Public Class SysFlowNoRec

    '''<summary>
    '''Form1 控件
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''nmFlowNoIndex 控件
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmFlowNoIndex As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''ctValidFlag 控件
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctValidFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''txtDescription 控件
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtDescription As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtFlowNoLength 控件
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtFlowNoLength As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''nmCurrentCount 控件
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmCurrentCount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''ctIntervalType 控件
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctIntervalType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''nmStepCount 控件
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmStepCount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''txtConstHead1 控件
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtConstHead1 As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''ctBackFlag 控件
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctBackFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''txtConstHead2 控件
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtConstHead2 As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtConstHead3 控件
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtConstHead3 As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''ctFlowIndex1 控件
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctFlowIndex1 As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctFlowIndex2 控件
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctFlowIndex2 As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctFlowIndex3 控件
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctFlowIndex3 As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctFlowIndex4 控件
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctFlowIndex4 As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctFlowIndex5 控件
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctFlowIndex5 As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctFlowIndex6 控件
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctFlowIndex6 As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctFlowIndex7 控件
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctFlowIndex7 As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctFlowIndex8 控件
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctFlowIndex8 As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctFlowIndex9 控件
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctFlowIndex9 As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctDateFormatType 控件
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctDateFormatType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''ctFlowIndex10 控件
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctFlowIndex10 As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''dtSetDate 控件
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtSetDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''dtLatestDate 控件
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtLatestDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''BtnSave 控件
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton
End Class
