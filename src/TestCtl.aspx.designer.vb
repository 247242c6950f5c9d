Partial Public Class TestCtl

    '''<summary>
    '''Form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''CtlQuery1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlQuery1 As Global.AWWebSvrCtl.CustomControls.CtlQuery

    '''<summary>
    '''CtlQuery2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlQuery2 As Global.AWWebSvrCtl.CustomControls.CtlQuery

    '''<summary>
    '''txtOrderBillCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtOrderBillCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''CtlText2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlText2 As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''chkObjTypeIdx 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents chkObjTypeIdx As Global.AWWebSvrCtl.CustomControls.CtlCheckList

    '''<summary>
    '''CtlMT4 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlMT4 As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtCustomerNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtCustomerNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctStkGetType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctStkGetType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''CtlConst2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlConst2 As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''mtCarCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtCarCode As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''CtlMT5 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlMT5 As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''nmTrkQty 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmTrkQty As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''CtlNumber2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlNumber2 As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''dtTrkParkDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtTrkParkDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''dtTrkRetDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtTrkRetDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''CtlText5 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlText5 As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtOutSaleNote 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtOutSaleNote As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''CtlMT3 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlMT3 As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''CtlText3 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlText3 As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''BtnSave1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnSave1 As Global.AWWebSvrCtl.CustomControls.CtlButton

    '''<summary>
    '''CtlButton1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlButton1 As Global.AWWebSvrCtl.CustomControls.CtlButton

    '''<summary>
    '''CtlButton2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlButton2 As Global.AWWebSvrCtl.CustomControls.CtlButton

    '''<summary>
    '''CtlButton3 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlButton3 As Global.AWWebSvrCtl.CustomControls.CtlButton

    '''<summary>
    '''CtlButton4 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlButton4 As Global.AWWebSvrCtl.CustomControls.CtlButton

    '''<summary>
    '''CtlButton5 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlButton5 As Global.AWWebSvrCtl.CustomControls.CtlButton

    '''<summary>
    '''CtlText1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlText1 As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''CtlConst1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlConst1 As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''CtlMT1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlMT1 As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''CtlMT2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlMT2 As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''CtlNumber1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlNumber1 As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''Ctldate1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Ctldate1 As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''Ctldate2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Ctldate2 As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''BtnSave 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''CtlText4 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlText4 As Global.AWWebSvrCtl.CustomControls.CtlText

End Class
