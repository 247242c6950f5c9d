Option Strict On
Option Explicit On

Partial Public Class CRMVisitRec
    
    '''<summary>
    '''Form1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    
    '''<summary>
    '''txtVisitcode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtVisitcode As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''ctVisitType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ctVisitType As Global.AWWebSvrCtl.CustomControls.CtlConst
    
    '''<summary>
    '''ctVisitStatus control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ctVisitStatus As Global.AWWebSvrCtl.CustomControls.CtlConst
    
    '''<summary>
    '''mtCRMBaseNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents mtCRMBaseNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    
    '''<summary>
    '''txtCRMBaseNameC control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtCRMBaseNameC As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''ctContentWay control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ctContentWay As Global.AWWebSvrCtl.CustomControls.CtlConst
    
    '''<summary>
    '''txtVisitPersonT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtVisitPersonT As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''mtCRMProObjectNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents mtCRMProObjectNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    
    '''<summary>
    '''mtCRMTaskNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents mtCRMTaskNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    
    '''<summary>
    '''dtVisitTime control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dtVisitTime As Global.AWWebSvrCtl.CustomControls.CtlDate
    
    '''<summary>
    '''dtVisitStartDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dtVisitStartDate As Global.AWWebSvrCtl.CustomControls.CtlDate
    
    '''<summary>
    '''dtVisitEndDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dtVisitEndDate As Global.AWWebSvrCtl.CustomControls.CtlDate
    
    '''<summary>
    '''txtVisitPlaces control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtVisitPlaces As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''txtEntourage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtEntourage As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''mtMakingPersonNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents mtMakingPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    
    '''<summary>
    '''dtMakingDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dtMakingDate As Global.AWWebSvrCtl.CustomControls.CtlDate
    
    '''<summary>
    '''mtLastpersonNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents mtLastpersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    
    '''<summary>
    '''dtLastDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dtLastDate As Global.AWWebSvrCtl.CustomControls.CtlDate
    
    '''<summary>
    '''txtVisitContent control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtVisitContent As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''txtVisitResult control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtVisitResult As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''txtPurposeReasonOfVisit control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtPurposeReasonOfVisit As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''txtManagerDiscass control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtManagerDiscass As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''BtnSave control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton
    
    '''<summary>
    '''CtlTabExt1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CtlTabExt1 As Global.AWWebSvrCtl.CustomControls.CtlTabExt
End Class
