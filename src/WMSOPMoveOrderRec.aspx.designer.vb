Option Strict On
Option Explicit On


Partial Public Class WMSOPMoveOrderRec

    '''<summary>
    '''Form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到后面的代码文件。
    '''</remarks>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''txtInventoryCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到后面的代码文件。
    '''</remarks>
    Protected WithEvents txtInventoryCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtDepartmentNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到后面的代码文件。
    '''</remarks>
    Protected WithEvents mtDepartmentNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''dtInventoryDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到后面的代码文件。
    '''</remarks>
    Protected WithEvents dtInventoryDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtInventoryPersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到后面的代码文件。
    '''</remarks>
    Protected WithEvents mtInventoryPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtWareHouseNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到后面的代码文件。
    '''</remarks>
    Protected WithEvents mtWareHouseNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtCustomerNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到后面的代码文件。
    '''</remarks>
    Protected WithEvents mtCustomerNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctOverFlag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到后面的代码文件。
    '''</remarks>
    Protected WithEvents ctOverFlag As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''dtOverDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到后面的代码文件。
    '''</remarks>
    Protected WithEvents dtOverDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''mtOverPersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到后面的代码文件。
    '''</remarks>
    Protected WithEvents mtOverPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtMakingPersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到后面的代码文件。
    '''</remarks>
    Protected WithEvents mtMakingPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtNote 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到后面的代码文件。
    '''</remarks>
    Protected WithEvents txtNote As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtInventoryBarCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到后面的代码文件。
    '''</remarks>
    Protected WithEvents txtInventoryBarCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''dtMakingDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到后面的代码文件。
    '''</remarks>
    Protected WithEvents dtMakingDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''ctlTab1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到后面的代码文件。
    '''</remarks>
    Protected WithEvents ctlTab1 As Global.AWWebSvrCtl.CustomControls.CtlTabExt

    '''<summary>
    '''BtnSave 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到后面的代码文件。
    '''</remarks>
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton
End Class
