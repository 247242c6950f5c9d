' Copies an existing fee into a new fee record linked to an order bill. On first load it reads the
' source fee by OrderFeeID and overrides the fee object, making date, maker, account type and
' credit/debit type with the bill's sub-customer, the current time, a login parameter and request
' values. It then shows the result in the form controls. When the check on account type and
' confirm flag passes, it clears the object; otherwise it alerts and closes the parent dialog. On
' save a fresh object is marked as an addition, filled only from the controls, tied to the bill
' and written to the database.
Imports Fennoza.AWSysInterface
Imports AWSysBase.SysConst
Imports AWWebSvrCtl
Imports AWFMSMainBase
Imports Fennoza.AWFinMain
Imports AWFMSMain

Partial Public Class TMSCopyFeeRec
    Inherits AWWebSvrCtl.SysPageBase
    ''' <summary>
    ''' Holds the fee shown on first load and the new fee built on save; a save refills it from the
    ''' form rather than reusing loaded values.
    ''' </summary>
    Public oFinFee As New Fennoza.AWFinMain.FinFee
    ''' <summary>
    ''' Loaded on every request, but only the first load reads its customer.
    ''' </summary>
    Dim oOBill As New AWFMSMain.SvcCBWholeBill
    Dim lOrderBillID As Integer
    Dim lCreditDebitType As Integer
    Dim lAccountType As Integer
    Dim lOrderFeeID As Integer = 0

#Region " Web Form Designer Generated Code "

    '该调用是 Web 窗体设计器所必需的。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    End Sub

    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '在此处放置用户代码以初始化页面
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '在此处放置用户代码以初始化页面
        lCreditDebitType = G_objService.SB_MyVal(Request("CreditDebitType"))
        lAccountType = G_objService.SB_MyVal(Request("AccountType"))
        lOrderBillID = G_objService.SB_MyVal(Request("OrderBillID"))
        lOrderFeeID = G_objService.SB_MyVal(Request("OrderFeeID"))
        oFinFee.SetService(G_objService)
        oOBill.SetService(G_objService)
        oOBill.LoadFromDB(lOrderBillID)
        If Not IsPostBack Then
            '读入 并显示
            oFinFee.LoadFromDB(lOrderFeeID)
            ' These assignments follow LoadFromDB so the current bill, time, user and request
            ' values replace what the source fee stored.
            oFinFee.Obj_Acc.FeeObjectNo = oOBill.Obj_Customer.SubCustomerNo
            oFinFee.Obj_Acc.MakingDate = Now()
            oFinFee.Obj_Acc.MakingPersonNo = G_objService.LG_GetParaStr(101)
            oFinFee.Obj_Acc.AccountType = lAccountType
            oFinFee.Obj_Acc.CreditDebitType = lCreditDebitType


            ' The controls are filled before the check below, so they hold values even when the
            ' fee is rejected.
            ShowFrObj()
            ' AccountType was just set from the request, so this combines the AccountType
            ' parameter with the stored ConfirmFlag.
            If oFinFee.Obj_Acc.AccountType = 4 And oFinFee.Obj_Acc.ConfirmFlag = 1 Then
                ' After clearing, the form controls are the only copy of the displayed values,
                ' which is what DoSave reads back.
                oFinFee.ClearData()
            Else
                m_strErrorMsg = "该费用不符合代收代付和费用确认的逻辑！"
                Response.Write("<script>alert('" & m_strErrorMsg & "');parent.G_DialogClose();</script>")
            End If
        End If

        m_lInputChkIdx = 5007
        PrvCheck()
        ' Editing price or quantity or changing the tax rate runs calculate(); editing the total
        ' runs Calculation(); changing currency runs GetExchRate().
        nmUnitPrice.AttEvents = "onkeyup|calculate()"
        nmUnit.AttEvents = "onkeyup|calculate()"
        ctTaxRateType.AttEvents = "onchange|calculate()"
        nmTotalFeeAmount.AttEvents = "onkeyup|Calculation()"
        ctCurrencyType.AttEvents = "onchange|GetExchRate()"
        mtDepartmentNo.SelPara = "DepartmentNo"
    End Sub

    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub
    ''' <summary>
    ''' Each save clears the object and marks it as an addition, so a new fee record is created and
    ''' the source fee is left as it was.
    ''' </summary>
    Private Function DoSave() As Boolean
        lOrderBillID = G_objService.SB_MyVal(Request("OrderBillID"))
        oFinFee.SetService(G_objService)
        'Save to Object + SaveDB
        oFinFee.ClearData()
        oFinFee.ObjStatus = AWSysBase.SysConst.SysObjStatusConstants.SysObjStatusAdd
        SaveToObj()
        ' The bill ID is set after SaveToObj, so nothing on the form can change which bill the new
        ' fee belongs to.
        oFinFee.Obj_Fee.OrderBillID = lOrderBillID
        oFinFee.Obj_Acc.OrderBillID = lOrderBillID
        '内部费用默认100
        oFinFee.Obj_Acc.InnerType = 100


        ' A failure shows the fee object's own error text, JavaScript-encoded, and leaves the
        ' dialog open; a success closes it.
        If Not (oFinFee.SaveToDBNew) Then
            m_strErrorMsg = "Save Data Error!" + oFinFee.ErrorMessage
            Response.Write("<script>alert('" + System.Web.HttpUtility.JavaScriptStringEncode(m_strErrorMsg) + "')</script>")
        Else
            m_strErrorMsg = "保存成功！！"
            Response.Write("<script>alert('" & m_strErrorMsg & "');parent.G_DialogClose();</script>")
        End If
    End Function

    '把对象oFinFee的值显示到界面元素
    Private Sub ShowFrObj()
        mtFeeObjectNo.Value = oFinFee.Obj_Acc.FeeObjectNo
        dtFeeMakingDate.Value = oFinFee.Obj_Acc.MakingDate
        mtSectionNo.Value = oFinFee.Obj_Acc.SectionNo
        mtFeeTypeNo.Value = oFinFee.Obj_Acc.FeeTypeNo
        ctAccountType.Value = oFinFee.Obj_Acc.AccountType
        mtFeeMakingPersonNo.Value = oFinFee.Obj_Acc.MakingPersonNo
        ctCreditDebitType.Value = oFinFee.Obj_Acc.CreditDebitType
        ctTaxRateType.Value = oFinFee.Obj_Acc.TaxRateType
        nmUnitPrice.Value = oFinFee.Obj_Acc.UnitPrice
        nmUnit.Value = oFinFee.Obj_Acc.Unit
        nmTotalFeeAmount.Value = oFinFee.Obj_Acc.TotalFeeAmount
        ctCurrencyType.Value = oFinFee.Obj_Acc.CurrencyType
        nmExchangeRate.Value = oFinFee.Obj_Acc.ExchangeRate
        ctInnerFeeType.Value = oFinFee.Obj_Acc.InnerFeeType
        txtOrderFeeNote.Value = oFinFee.Obj_Acc.AccountNote
        mtDepartmentNo.Value = oFinFee.Obj_Acc.DepartmentNo
        mtCostcenter.Value = oFinFee.Obj_Acc.Costcenter
        mtCostBranchNo.Value = oFinFee.Obj_Acc.CostBranchNo
        ctExternalAuthority.Value = oFinFee.Obj_Acc.ExternalAuthority
        ctAccountPayType.Value = oFinFee.Obj_Acc.AccountPayType
        nmTotalTaxAmount.Value = oFinFee.Obj_Acc.TotalTaxAmount
        nmTaxAmount.Value = oFinFee.Obj_Acc.TaxAmount


        ' This overwrites the account note written above, so the note box shows the order fee
        ' note.
        txtOrderFeeNote.Value = oFinFee.Obj_Fee.OrderFeeNote

    End Sub

    ''' <summary>
    ''' Mirrors ShowFrObj field for field; a field added to one must be added to the other or it is
    ''' lost on save.
    ''' </summary>
    Private Sub SaveToObj()
        oFinFee.Obj_Acc.SectionNo = mtSectionNo.Value
        oFinFee.Obj_Acc.FeeObjectNo = mtFeeObjectNo.Value
        oFinFee.Obj_Acc.MakingDate = dtFeeMakingDate.Value
        oFinFee.Obj_Acc.FeeTypeNo = mtFeeTypeNo.Value
        oFinFee.Obj_Acc.AccountType = ctAccountType.Value
        oFinFee.Obj_Acc.MakingPersonNo = mtFeeMakingPersonNo.Value
        oFinFee.Obj_Acc.CreditDebitType = ctCreditDebitType.Value
        oFinFee.Obj_Acc.TaxRateType = ctTaxRateType.Value
        oFinFee.Obj_Acc.UnitPrice = nmUnitPrice.Value
        oFinFee.Obj_Acc.Unit = nmUnit.Value
        oFinFee.Obj_Acc.TotalFeeAmount = nmTotalFeeAmount.Value
        oFinFee.Obj_Acc.CurrencyType = ctCurrencyType.Value
        oFinFee.Obj_Acc.ExchangeRate = nmExchangeRate.Value
        oFinFee.Obj_Acc.InnerFeeType = ctInnerFeeType.Value
        oFinFee.Obj_Acc.AccountNote = txtOrderFeeNote.Value
        oFinFee.Obj_Acc.DepartmentNo = mtDepartmentNo.Value
        oFinFee.Obj_Acc.Costcenter = mtCostcenter.Value
        oFinFee.Obj_Acc.CostBranchNo = mtCostBranchNo.Value
        oFinFee.Obj_Acc.ExternalAuthority = ctExternalAuthority.Value
        oFinFee.Obj_Acc.AccountPayType = ctAccountPayType.Value
        oFinFee.Obj_Acc.TotalTaxAmount = nmTotalTaxAmount.Value
        oFinFee.Obj_Acc.TaxAmount = nmTaxAmount.Value

        ' One note box feeds both notes, so after a save the fee note and account note are equal.
        oFinFee.Obj_Fee.OrderFeeNote = txtOrderFeeNote.Value
        oFinFee.Obj_Acc.AccountNote = txtOrderFeeNote.Value
    End Sub

    Private Sub PrvCheck()

    End Sub
End Class
