Option Strict On
Option Explicit On


Partial Public Class MTFeeGroupTMS
    
    '''<summary>
    '''Form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    
    '''<summary>
    '''txtMainNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtMainNo As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''txtSubNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtSubNo As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''dtBeginDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtBeginDate As Global.AWWebSvrCtl.CustomControls.CtlDate
    
    '''<summary>
    '''dtOverDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtOverDate As Global.AWWebSvrCtl.CustomControls.CtlDate
    
    '''<summary>
    '''ctSubLevel 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctSubLevel As Global.AWWebSvrCtl.CustomControls.CtlConst
    
    '''<summary>
    '''txtMainName 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtMainName As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''txtSubName 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtSubName As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''ctFeeGroupType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctFeeGroupType As Global.AWWebSvrCtl.CustomControls.CtlConst
    
    '''<summary>
    '''mtMakingPersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtMakingPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    
    '''<summary>
    '''mtCustomerNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtCustomerNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    
    '''<summary>
    '''mtDepartmentNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtDepartmentNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    
    '''<summary>
    '''mtSectionNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtSectionNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    
    '''<summary>
    '''mtAgentNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtAgentNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    
    '''<summary>
    '''ctInnerType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctInnerType As Global.AWWebSvrCtl.CustomControls.CtlConst
    
    '''<summary>
    '''nmSubLevel 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmSubLevel As Global.AWWebSvrCtl.CustomControls.CtlNumber
    
    '''<summary>
    '''mtLinerNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtLinerNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    
    '''<summary>
    '''mtDeliveryPortNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtDeliveryPortNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    
    '''<summary>
    '''ctValidFlag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctValidFlag As Global.AWWebSvrCtl.CustomControls.CtlConst
    
    '''<summary>
    '''dtMakingDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtMakingDate As Global.AWWebSvrCtl.CustomControls.CtlDate
    
    '''<summary>
    '''ctCreditDebitType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctCreditDebitType As Global.AWWebSvrCtl.CustomControls.CtlConst
    
    '''<summary>
    '''ctCurrencyType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctCurrencyType As Global.AWWebSvrCtl.CustomControls.CtlConst
    
    '''<summary>
    '''ctFeeGroupObjType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctFeeGroupObjType As Global.AWWebSvrCtl.CustomControls.CtlConst
    
    '''<summary>
    '''txtStandarCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtStandarCode As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''txtNote 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtNote As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''ctAirSeaType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctAirSeaType As Global.AWWebSvrCtl.CustomControls.CtlConst
    
    '''<summary>
    '''ctImExType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctImExType As Global.AWWebSvrCtl.CustomControls.CtlConst
    
    '''<summary>
    '''txtContractCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtContractCode As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''CtlTabExt1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents CtlTabExt1 As Global.AWWebSvrCtl.CustomControls.CtlTabExt
    
    '''<summary>
    '''BtnSave 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton
End Class
