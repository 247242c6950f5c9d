Option Strict On
Option Explicit On


Partial Public Class SysDeskTopItemRec

	'''<summary>
	'''Form1 控件。
	'''</summary>
	'''<remarks>
	'''自动生成的字段。
	'''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
	'''</remarks>
	Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

	'''<summary>
	'''txtItemName 控件。
	'''</summary>
	'''<remarks>
	'''自动生成的字段。
	'''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
	'''</remarks>
	Protected WithEvents txtItemName As Global.AWWebSvrCtl.CustomControls.CtlText

	'''<summary>
	'''nmDefHeight 控件。
	'''</summary>
	'''<remarks>
	'''自动生成的字段。
	'''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
	'''</remarks>
	Protected WithEvents nmDefHeight As Global.AWWebSvrCtl.CustomControls.CtlNumber

	'''<summary>
	'''nmDefWidth 控件。
	'''</summary>
	'''<remarks>
	'''自动生成的字段。
	'''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
	'''</remarks>
	Protected WithEvents nmDefWidth As Global.AWWebSvrCtl.CustomControls.CtlNumber

	'''<summary>
	'''txtDefPrvSQL 控件。
	'''</summary>
	'''<remarks>
	'''自动生成的字段。
	'''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
	'''</remarks>
	Protected WithEvents txtDefPrvSQL As Global.AWWebSvrCtl.CustomControls.CtlText

	'''<summary>
	'''nmPreLevel 控件。
	'''</summary>
	'''<remarks>
	'''自动生成的字段。
	'''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
	'''</remarks>
	Protected WithEvents nmPreLevel As Global.AWWebSvrCtl.CustomControls.CtlNumber

	'''<summary>
	'''BtnSave 控件。
	'''</summary>
	'''<remarks>
	'''自动生成的字段。
	'''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
	'''</remarks>
	Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton

	'''<summary>
	'''txtItemDesc 控件。
	'''</summary>
	'''<remarks>
	'''自动生成的字段。
	'''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
	'''</remarks>
	Protected WithEvents txtItemDesc As Global.AWWebSvrCtl.CustomControls.CtlText

	'''<summary>
	'''txtItemUrl 控件。
	'''</summary>
	'''<remarks>
	'''自动生成的字段。
	'''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
	'''</remarks>
	Protected WithEvents txtItemUrl As Global.AWWebSvrCtl.CustomControls.CtlText

	'''<summary>
	'''nmItemCapIndex 控件。
	'''</summary>
	'''<remarks>
	'''自动生成的字段。
	'''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
	'''</remarks>
	Protected WithEvents nmItemCapIndex As Global.AWWebSvrCtl.CustomControls.CtlNumber

	'''<summary>
	'''nmOrderIndex 控件。
	'''</summary>
	'''<remarks>
	'''自动生成的字段。
	'''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
	'''</remarks>
	Protected WithEvents nmOrderIndex As Global.AWWebSvrCtl.CustomControls.CtlNumber

	'''<summary>
	'''ctValidFlag 控件。
	'''</summary>
	'''<remarks>
	'''自动生成的字段。
	'''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
	'''</remarks>
	Protected WithEvents ctValidFlag As Global.AWWebSvrCtl.CustomControls.CtlConst
End Class
