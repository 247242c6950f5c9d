' Edits the header of a pre-customs bill through an AWFMSMain.SvcPreCusBill object. Page_Load
' copies m_lKeyID into the public field lPreCusBillID on every request, postbacks included, so the
' save handler sees the current key. On a first request with a positive key, the bill is loaded
' and shown through ShowData. Saving reloads the stored bill when a key exists, writes the form
' over it with SaveData, calls SaveToDB and passes the saved ID to PageAfterSaveInit. Failures
' leave a message plus the service's ErrorMessage in m_strErrorMsg.
Imports Newtonsoft.Json
Imports AWFMSMainBase
Partial Public Class DeclarePreCustomRec
    Inherits AWWebSvrCtl.SysPageBase

    Private designerPlaceholderDeclaration As System.Object

    ''' <summary>
    ''' Holds the bill key for the current request; zero or less means a new bill.
    ''' </summary>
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

    ''' <summary>Opens the bill of MainKey (a new one without it).</summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The key is copied before the postback check, because ASP.NET runs Load before the click
        ' handler and BtnSave_ServerClick reads this field.
        lPreCusBillID = m_lKeyID
        If IsPostBack OrElse lPreCusBillID <= 0 Then Exit Sub
        Dim objSvcPreCusBill As New AWFMSMain.SvcPreCusBill
        objSvcPreCusBill.SetService(G_objService)
        If objSvcPreCusBill.LoadFromDB(lPreCusBillID) Then
            ShowData(objSvcPreCusBill)
        Else
            m_strErrorMsg = "Load Data Error!" & objSvcPreCusBill.ErrorMessage
        End If
    End Sub

    ''' <summary>Saves the form over the stored bill (a new one when there is none) and opens it again.</summary>
    Private Sub BtnSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSave.ServerClick
        Dim objSvcPreCusBill As New AWFMSMain.SvcPreCusBill
        objSvcPreCusBill.SetService(G_objService)
        ' With no key the load is skipped and a new bill is built from the form alone, with no
        ' parent ID to set. With a key, a failed load ends the save before anything is written.
        If lPreCusBillID > 0 AndAlso Not objSvcPreCusBill.LoadFromDB(lPreCusBillID) Then
            m_strErrorMsg = "Save Data But Load Error!" & objSvcPreCusBill.ErrorMessage
            Exit Sub
        End If
        SaveData(objSvcPreCusBill)
        If objSvcPreCusBill.SaveToDB() Then
            PageAfterSaveInit(objSvcPreCusBill.PreCusBillID)
        Else
            m_strErrorMsg = "Save Data Error!" & objSvcPreCusBill.ErrorMessage
        End If
    End Sub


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
        ' Only PalletQty and GrossWT go through CDec; the text and date fields are assigned as the
        ' controls return them.
        objSvcPreCusBill.PalletQty = CDec(nmPalletQty.Value)
        objSvcPreCusBill.GrossWT = CDec(nmGrossWT.Value)

    End Sub

    Private Sub tem_method(oArrPara As Object(), oRetPara As Object())
    End Sub
End Class
