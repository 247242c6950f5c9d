Imports Newtonsoft.Json
Imports AWFMSMainBase
Partial Public Class DeclarePreCustomRec
    Inherits AWWebSvrCtl.SysPageBase

    Private designerPlaceholderDeclaration As System.Object

    Public lPreCusBillID As Integer 

#Region "Html Control"

#End Region


    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    End Sub
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: 此方法呼叫是 ASP.NET Web 表單設計工具所必要的
        '請勿使用程式碼編輯器修改它。
        InitializeComponent()
    End Sub


    ''' <summary>
    ''' Fills the header controls from one pre-declaration bill. Keep this field list matched with
    ''' SaveData.
    ''' </summary>
    Private Sub ShowData(objSvcPreCusBill As AWFMSMain.SvcPreCusBill)
        txtPreCustomsCode.Value = objSvcPreCusBill.PreCustomsCode
        dtOrderIssueDate.Value = objSvcPreCusBill.OrderIssueDate
        txtTermsOfTrade.Value = objSvcPreCusBill.TermsOfTrade
        txtPaymentTerms.Value = objSvcPreCusBill.PaymentTerms
        mtSupplierNo.Value = objSvcPreCusBill.SupplierNo
        mtCountryOfOrigin.Value = objSvcPreCusBill.CountryOfOrigin
        dtPreShippingDate.Value = objSvcPreCusBill.PreShippingDate
        txtInvoiceCode.Value = objSvcPreCusBill.InvoiceCode
        dtInvoiceDate.Value = objSvcPreCusBill.InvoiceDate
        nmPalletQty.Value = objSvcPreCusBill.PalletQty
        nmGrossWT.Value = objSvcPreCusBill.GrossWT

    End Sub

    ''' <summary>
    ''' Copies the header controls onto the given bill. Dates pass through as the controls return
    ''' them, while pallet count and gross weight go through CDec.
    ''' </summary>
    Private Sub SaveData(objSvcPreCusBill As AWFMSMain.SvcPreCusBill)
        objSvcPreCusBill.PreCustomsCode = txtPreCustomsCode.Value
        objSvcPreCusBill.OrderIssueDate = dtOrderIssueDate.Value
        objSvcPreCusBill.TermsOfTrade = txtTermsOfTrade.Value
        objSvcPreCusBill.PaymentTerms = txtPaymentTerms.Value
        objSvcPreCusBill.SupplierNo = mtSupplierNo.Value
        objSvcPreCusBill.CountryOfOrigin = mtCountryOfOrigin.Value
        objSvcPreCusBill.PreShippingDate = dtPreShippingDate.Value
        objSvcPreCusBill.InvoiceCode = txtInvoiceCode.Value
        objSvcPreCusBill.InvoiceDate = dtInvoiceDate.Value
        ' If CDec throws here, the code, dates, terms, supplier, origin and invoice fields are
        ' already overwritten, so the bill is left partly updated.
        objSvcPreCusBill.PalletQty = CDec(nmPalletQty.Value)
        objSvcPreCusBill.GrossWT = CDec(nmGrossWT.Value)

    End Sub

    Private Sub tem_method(oArrPara As Object(), oRetPara As Object())
    End Sub
End Class
