Option Strict On
Option Explicit On


Partial Public Class FMSSvcCusdetail

    '''<summary>
    '''Form1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''txtPOSONo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtPOSONo As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''mtMatnrNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents mtMatnrNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtCargoNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtCargoNo As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''nmOrderQty control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents nmOrderQty As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmOrderNetWT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents nmOrderNetWT As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''mtPackageNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents mtPackageNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''ctCurrencyType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ctCurrencyType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''nmUnitPrice control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents nmUnitPrice As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmAmount control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents nmAmount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmRalUnitPrice control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents nmRalUnitPrice As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmTolAmount control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents nmTolAmount As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''nmOrderVol control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents nmOrderVol As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''txtUNO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtUNO As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''MTOrgCountryNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents MTOrgCountryNo As Global.AWWebSvrCtl.CustomControls.CtlMT

    '''<summary>
    '''txtClassNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtClassNo As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtDNSNNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtDNSNNo As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''ctUnitType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ctUnitType As Global.AWWebSvrCtl.CustomControls.CtlConst

    '''<summary>
    '''txtInvoCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtInvoCode As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''nmShippedQty control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents nmShippedQty As Global.AWWebSvrCtl.CustomControls.CtlNumber

    '''<summary>
    '''txtExemption control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtExemption As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txttariff control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txttariff As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtincrement control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtincrement As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtcertificate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtcertificate As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtCargoNameE control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtCargoNameE As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtCargoName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtCargoName As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''txtGRemarks control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtGRemarks As Global.AWWebSvrCtl.CustomControls.CtlText

    '''<summary>
    '''BtnSave1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BtnSave1 As Global.AWWebSvrCtl.CustomControls.CtlButton

    '''<summary>
    '''BtnBack control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BtnBack As Global.AWWebSvrCtl.CustomControls.CtlButton

    '''<summary>
    '''BtnSave control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton
End Class
