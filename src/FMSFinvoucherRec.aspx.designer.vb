Partial Public Class FMSFinvoucherRec
    
    '''<summary>
    '''Form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码后台文件。
    '''</remarks>
    Protected WithEvents Form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    
    '''<summary>
    '''txtVoucherCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码后台文件。
    '''</remarks>
    Protected WithEvents txtVoucherCode As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''ctVoucherType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码后台文件。
    '''</remarks>
    Protected WithEvents ctVoucherType As Global.AWWebSvrCtl.CustomControls.CtlConst
    
    '''<summary>
    '''dtMakingDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码后台文件。
    '''</remarks>
    Protected WithEvents dtMakingDate As Global.AWWebSvrCtl.CustomControls.CtlDate
    
    '''<summary>
    '''mtMakingPersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码后台文件。
    '''</remarks>
    Protected WithEvents mtMakingPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    
    '''<summary>
    '''txtSubVoucherCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码后台文件。
    '''</remarks>
    Protected WithEvents txtSubVoucherCode As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''ctVoucherStatus 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码后台文件。
    '''</remarks>
    Protected WithEvents ctVoucherStatus As Global.AWWebSvrCtl.CustomControls.CtlConst
    
    '''<summary>
    '''mtVoucherObjNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码后台文件。
    '''</remarks>
    Protected WithEvents mtVoucherObjNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    
    '''<summary>
    '''mtVoucherBankNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码后台文件。
    '''</remarks>
    Protected WithEvents mtVoucherBankNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    
    '''<summary>
    '''ctVCdtDbtType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码后台文件。
    '''</remarks>
    Protected WithEvents ctVCdtDbtType As Global.AWWebSvrCtl.CustomControls.CtlConst
    
    '''<summary>
    '''txtVInitFeeAmount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码后台文件。
    '''</remarks>
    Protected WithEvents txtVInitFeeAmount As Global.AWWebSvrCtl.CustomControls.CtlNumber
    
    '''<summary>
    '''ctVInitCurrType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码后台文件。
    '''</remarks>
    Protected WithEvents ctVInitCurrType As Global.AWWebSvrCtl.CustomControls.CtlConst
    
    '''<summary>
    '''nmUSDExchangRate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码后台文件。
    '''</remarks>
    Protected WithEvents nmUSDExchangRate As Global.AWWebSvrCtl.CustomControls.CtlNumber
    
    '''<summary>
    '''ctVoucherFinType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码后台文件。
    '''</remarks>
    Protected WithEvents ctVoucherFinType As Global.AWWebSvrCtl.CustomControls.CtlConst
    
    '''<summary>
    '''nmVPayFeeAmount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码后台文件。
    '''</remarks>
    Protected WithEvents nmVPayFeeAmount As Global.AWWebSvrCtl.CustomControls.CtlNumber
    
    '''<summary>
    '''ctVoucherBizType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码后台文件。
    '''</remarks>
    Protected WithEvents ctVoucherBizType As Global.AWWebSvrCtl.CustomControls.CtlConst
    
    '''<summary>
    '''nmPrePayAmount1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码后台文件。
    '''</remarks>
    Protected WithEvents nmPrePayAmount1 As Global.AWWebSvrCtl.CustomControls.CtlNumber
    
    '''<summary>
    '''nmVOverFeeAmount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码后台文件。
    '''</remarks>
    Protected WithEvents nmVOverFeeAmount As Global.AWWebSvrCtl.CustomControls.CtlNumber
    
    '''<summary>
    '''nmVPayMakeAmount1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码后台文件。
    '''</remarks>
    Protected WithEvents nmVPayMakeAmount1 As Global.AWWebSvrCtl.CustomControls.CtlNumber
    
    '''<summary>
    '''txtVPayMakeCreditAmount1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码后台文件。
    '''</remarks>
    Protected WithEvents txtVPayMakeCreditAmount1 As Global.AWWebSvrCtl.CustomControls.CtlNumber
    
    '''<summary>
    '''nmVBankFeeAmount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码后台文件。
    '''</remarks>
    Protected WithEvents nmVBankFeeAmount As Global.AWWebSvrCtl.CustomControls.CtlNumber
    
    '''<summary>
    '''ctVBankFeeCurrType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码后台文件。
    '''</remarks>
    Protected WithEvents ctVBankFeeCurrType As Global.AWWebSvrCtl.CustomControls.CtlConst
    
    '''<summary>
    '''dtVoucherDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码后台文件。
    '''</remarks>
    Protected WithEvents dtVoucherDate As Global.AWWebSvrCtl.CustomControls.CtlDate
    
    '''<summary>
    '''ctBalanceType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码后台文件。
    '''</remarks>
    Protected WithEvents ctBalanceType As Global.AWWebSvrCtl.CustomControls.CtlConst
    
    '''<summary>
    '''mtSessionNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码后台文件。
    '''</remarks>
    Protected WithEvents mtSessionNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    
    '''<summary>
    '''ctVTaxRate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码后台文件。
    '''</remarks>
    Protected WithEvents ctVTaxRate As Global.AWWebSvrCtl.CustomControls.CtlConst
    
    '''<summary>
    '''txtVoucherNote 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码后台文件。
    '''</remarks>
    Protected WithEvents txtVoucherNote As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''ctVOverFlag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码后台文件。
    '''</remarks>
    Protected WithEvents ctVOverFlag As Global.AWWebSvrCtl.CustomControls.CtlConst
    
    '''<summary>
    '''dtVOverDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码后台文件。
    '''</remarks>
    Protected WithEvents dtVOverDate As Global.AWWebSvrCtl.CustomControls.CtlDate
    
    '''<summary>
    '''mtDepartmentNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码后台文件。
    '''</remarks>
    Protected WithEvents mtDepartmentNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    
    '''<summary>
    '''nmAdvanceBalance 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码后台文件。
    '''</remarks>
    Protected WithEvents nmAdvanceBalance As Global.AWWebSvrCtl.CustomControls.CtlNumber
    
    '''<summary>
    '''nmPrepaidAmount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码后台文件。
    '''</remarks>
    Protected WithEvents nmPrepaidAmount As Global.AWWebSvrCtl.CustomControls.CtlNumber
    
    '''<summary>
    '''mtVOverPersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码后台文件。
    '''</remarks>
    Protected WithEvents mtVOverPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    
    '''<summary>
    '''nmTaxpayment 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码后台文件。
    '''</remarks>
    Protected WithEvents nmTaxpayment As Global.AWWebSvrCtl.CustomControls.CtlNumber
    
    '''<summary>
    '''nmVPayMakeAmount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码后台文件。
    '''</remarks>
    Protected WithEvents nmVPayMakeAmount As Global.AWWebSvrCtl.CustomControls.CtlNumber
    
    '''<summary>
    '''nmVPayMakeCreditAmount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码后台文件。
    '''</remarks>
    Protected WithEvents nmVPayMakeCreditAmount As Global.AWWebSvrCtl.CustomControls.CtlNumber
    
    '''<summary>
    '''nmDifference 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码后台文件。
    '''</remarks>
    Protected WithEvents nmDifference As Global.AWWebSvrCtl.CustomControls.CtlNumber
    
    '''<summary>
    '''nmPrePayAmount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码后台文件。
    '''</remarks>
    Protected WithEvents nmPrePayAmount As Global.AWWebSvrCtl.CustomControls.CtlNumber
    
    '''<summary>
    '''ctVConfirmFlag 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码后台文件。
    '''</remarks>
    Protected WithEvents ctVConfirmFlag As Global.AWWebSvrCtl.CustomControls.CtlConst
    
    '''<summary>
    '''dtVConfirmDate 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码后台文件。
    '''</remarks>
    Protected WithEvents dtVConfirmDate As Global.AWWebSvrCtl.CustomControls.CtlDate
    
    '''<summary>
    '''mtVConfirmPersonNo 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码后台文件。
    '''</remarks>
    Protected WithEvents mtVConfirmPersonNo As Global.AWWebSvrCtl.CustomControls.CtlMT
    
    '''<summary>
    '''ctVPayType 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码后台文件。
    '''</remarks>
    Protected WithEvents ctVPayType As Global.AWWebSvrCtl.CustomControls.CtlConst
    
    '''<summary>
    '''nmExchLostAmount 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码后台文件。
    '''</remarks>
    Protected WithEvents nmExchLostAmount As Global.AWWebSvrCtl.CustomControls.CtlNumber
    
    '''<summary>
    '''txtVOverCode 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码后台文件。
    '''</remarks>
    Protected WithEvents txtVOverCode As Global.AWWebSvrCtl.CustomControls.CtlText
    
    '''<summary>
    '''CtlTabExt1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码后台文件。
    '''</remarks>
    Protected WithEvents CtlTabExt1 As Global.AWWebSvrCtl.CustomControls.CtlTabExt
    
    '''<summary>
    '''BtnOK 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码后台文件。
    '''</remarks>
    Protected WithEvents BtnOK As Global.System.Web.UI.HtmlControls.HtmlInputButton
    
    '''<summary>
    '''BtnSave 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码后台文件。
    '''</remarks>
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton
End Class
