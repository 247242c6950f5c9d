Option Strict On
Option Explicit On


Partial Public Class FMSOpRec

    '''<summary>
    '''Form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''Ctlconst1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Ctlconst1 As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''CtlDate2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlDate2 As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''CtlMT5 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlMT5 As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''Ctlconst2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Ctlconst2 As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''CtlDate3 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlDate3 As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''CtlMT1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlMT1 As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''Ctlconst4 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Ctlconst4 As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''CtlDate4 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlDate4 As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''CtlMT2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlMT2 As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''Ctlconst5 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Ctlconst5 As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''CtlDate5 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlDate5 As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''CtlMT3 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlMT3 As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''Ctlconst3 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Ctlconst3 As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''CtlDate1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlDate1 As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''CtlMT4 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlMT4 As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''Ctlconst6 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Ctlconst6 As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''CtlDate6 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlDate6 As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''CtlMT6 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlMT6 As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''Ctlconst7 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Ctlconst7 As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''CtlDate7 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlDate7 As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''CtlMT7 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlMT7 As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''Ctlconst8 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Ctlconst8 As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''CtlDate8 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlDate8 As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''CtlMT8 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlMT8 As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''Ctlconst9 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Ctlconst9 As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''CtlDate9 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlDate9 As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''CtlMT9 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlMT9 As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''Ctlconst10 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Ctlconst10 As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''CtlDate10 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlDate10 As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''CtlMT10 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlMT10 As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''Ctlconst11 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Ctlconst11 As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''CtlDate11 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlDate11 As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''CtlMT11 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlMT11 As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''Ctlconst12 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Ctlconst12 As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''CtlDate12 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlDate12 As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''CtlMT12 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlMT12 As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''BtnSave 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton
End Class
