Option Strict On
Option Explicit On


Partial Public Class JXCInItemRec

    '''<summary>
    '''Form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

	'''<summary>
	'''mtInItemCargoNo 控件。
	'''</summary>
	'''<remarks>
	'''自动生成的字段。
	'''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
	'''</remarks>
	Protected WithEvents mtInItemCargoNo As Global.AWWebSvrCtl.CustomControls.CtlMT

	'''<summary>
	'''txtInItemColor 控件。
	'''</summary>
	'''<remarks>
	'''自动生成的字段。
	'''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
	'''</remarks>
	Protected WithEvents txtInItemColor As Global.AWWebSvrCtl.CustomControls.CtlText

	'''<summary>
	'''nmInItemQty 控件。
	'''</summary>
	'''<remarks>
	'''自动生成的字段。
	'''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
	'''</remarks>
	Protected WithEvents nmInItemQty As Global.AWWebSvrCtl.CustomControls.CtlNumber

	'''<summary>
	'''nmInItemPri 控件。
	'''</summary>
	'''<remarks>
	'''自动生成的字段。
	'''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
	'''</remarks>
	Protected WithEvents nmInItemPri As Global.AWWebSvrCtl.CustomControls.CtlNumber

	'''<summary>
	'''nmInItemAmount 控件。
	'''</summary>
	'''<remarks>
	'''自动生成的字段。
	'''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
	'''</remarks>
	Protected WithEvents nmInItemAmount As Global.AWWebSvrCtl.CustomControls.CtlNumber

	'''<summary>
	'''nmInItemOutQty 控件。
	'''</summary>
	'''<remarks>
	'''自动生成的字段。
	'''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
	'''</remarks>
	Protected WithEvents nmInItemOutQty As Global.AWWebSvrCtl.CustomControls.CtlNumber

	'''<summary>
	'''nmInPackageQty 控件。
	'''</summary>
	'''<remarks>
	'''自动生成的字段。
	'''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
	'''</remarks>
	Protected WithEvents nmInPackageQty As Global.AWWebSvrCtl.CustomControls.CtlNumber

	'''<summary>
	'''nmInQtyPerPackage 控件。
	'''</summary>
	'''<remarks>
	'''自动生成的字段。
	'''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
	'''</remarks>
	Protected WithEvents nmInQtyPerPackage As Global.AWWebSvrCtl.CustomControls.CtlNumber

	'''<summary>
	'''mtInItemPkgPackge 控件。
	'''</summary>
	'''<remarks>
	'''自动生成的字段。
	'''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
	'''</remarks>
	Protected WithEvents mtInItemPkgPackge As Global.AWWebSvrCtl.CustomControls.CtlMT

	'''<summary>
	'''txtInItemNote 控件。
	'''</summary>
	'''<remarks>
	'''自动生成的字段。
	'''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
	'''</remarks>
	Protected WithEvents txtInItemNote As Global.AWWebSvrCtl.CustomControls.CtlText

	'''<summary>
	'''nmInItemOutPkgQty 控件。
	'''</summary>
	'''<remarks>
	'''自动生成的字段。
	'''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
	'''</remarks>
	Protected WithEvents nmInItemOutPkgQty As Global.AWWebSvrCtl.CustomControls.CtlNumber

	'''<summary>
	'''txtInItemPackge 控件。
	'''</summary>
	'''<remarks>
	'''自动生成的字段。
	'''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
	'''</remarks>
	Protected WithEvents txtInItemPackge As Global.AWWebSvrCtl.CustomControls.CtlText

	'''<summary>
	'''BtnSave1 控件。
	'''</summary>
	'''<remarks>
	'''自动生成的字段。
	'''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
	'''</remarks>
	Protected WithEvents BtnSave1 As Global.AWWebSvrCtl.CustomControls.CtlButton

	'''<summary>
	'''BtnBack 控件。
	'''</summary>
	'''<remarks>
	'''自动生成的字段。
	'''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
	'''</remarks>
	Protected WithEvents BtnBack As Global.AWWebSvrCtl.CustomControls.CtlButton

	'''<summary>
	'''BtnSave 控件。
	'''</summary>
	'''<remarks>
	'''自动生成的字段。
	'''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
	'''</remarks>
	Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton

	'''<summary>
	'''BtnNew 控件。
	'''</summary>
	'''<remarks>
	'''自动生成的字段。
	'''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
	'''</remarks>
    Protected WithEvents BtnNew As Global.System.Web.UI.HtmlControls.HtmlInputButton
End Class
