Partial Public Class OMSLogiItemRec

    '''<summary>
    '''Form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    ''' 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''mtLogiItemCargoNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    ''' 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtLogiItemCargoNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtLogiItemStyleNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    ''' 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtLogiItemStyleNo As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtLogiItemCodeNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    ''' 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtLogiItemCodeNo As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtLogiItemRow 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    ''' 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtLogiItemRow As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''nmLogiItemQty 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    ''' 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmLogiItemQty As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmLogiPkgQty 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    ''' 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmLogiPkgQty As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmLogiQtyPerPkg 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    ''' 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmLogiQtyPerPkg As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''txtLogiItemPackage 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    ''' 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtLogiItemPackage As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''nmLogiItemPri 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    ''' 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmLogiItemPri As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmLogiItemAmount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    ''' 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmLogiItemAmount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''ctLogiItemStatus 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    ''' 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctLogiItemStatus As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''txtLogiItemCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    ''' 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtLogiItemCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtLogiItemHSCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    ''' 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtLogiItemHSCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''dtProductionDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    ''' 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtProductionDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''dtExpiryDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    ''' 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents dtExpiryDate As Global.AWWebSvrCtl.CustomControls.CtlDate

    '''<summary>
    '''txtLogiItemColor 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    ''' 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtLogiItemColor As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtLogiItemCargoModel 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    ''' 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtLogiItemCargoModel As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtLogiItemDesc 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    ''' 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtLogiItemDesc As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtLogiItemNote 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    ''' 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtLogiItemNote As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''nmLogiItemVol 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    ''' 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmLogiItemVol As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmLogiItemWT 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    ''' 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmLogiItemWT As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmLogiItemPerWT 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    ''' 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmLogiItemPerWT As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmLogiItemPerNetWT 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    ''' 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmLogiItemPerNetWT As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmLogiItemPerVol 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    ''' 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmLogiItemPerVol As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmLogiItemLen 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    ''' 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmLogiItemLen As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmLogiItemWid 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    ''' 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmLogiItemWid As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmLogiItemHei 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    ''' 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents nmLogiItemHei As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''mtLoadingAddrNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    ''' 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtLoadingAddrNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''mtDeliveryAddrNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    ''' 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents mtDeliveryAddrNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctLogiItemType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    ''' 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents ctLogiItemType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''txtLocationNote 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    ''' 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtLocationNote As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtLogiItemMatch1No 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    ''' 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtLogiItemMatch1No As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtLogiItemMatch2No 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    ''' 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtLogiItemMatch2No As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtLogiItemMatch3No 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    ''' 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtLogiItemMatch3No As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtLogiItemMatch4No 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    ''' 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtLogiItemMatch4No As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtLogiItemMatch5No 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    ''' 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtLogiItemMatch5No As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtLogiItemMatch6No 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    ''' 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtLogiItemMatch6No As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtLogiItemMatch7No 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    ''' 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtLogiItemMatch7No As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''BtnSave1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    ''' 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnSave1 As Global.AWWebSvrCtl.CustomControls.CtlButton

    '''<summary>
    '''BtnNew1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    ''' 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnNew1 As Global.AWWebSvrCtl.CustomControls.CtlButton

    '''<summary>
    '''BtnBack 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    ''' 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnBack As Global.AWWebSvrCtl.CustomControls.CtlButton

    '''<summary>
    '''BtnSave 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    ''' 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''BtnNew 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    ''' 若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents BtnNew As Global.System.Web.UI.HtmlControls.HtmlInputButton
End Class
