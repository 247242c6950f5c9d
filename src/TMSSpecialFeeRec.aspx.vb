Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports AWSysBase
Imports AWWebSvrCtl
Imports AWFMSMainBase
Imports AWFMSMain
Imports Fennoza.AWFinMain
Imports ADODB
Imports Tatium.AWSysPrevlige

''' <summary>
''' Edits one special fee record tied to an order bill or, when a positive CarBillID is passed, to a
''' car bill, with all keys read from the query string. On the first request Page_Load either loads
''' the existing fee named by MainKey or fills a new one with defaults, and shows it through
''' ShowFrObj. On every request it then locks the form when the fee is flagged or internal, or when
''' a type 1 entry targets an order with status 200 or more. The save button runs DoSave, which
''' copies the controls back through SaveToObj and writes with SaveToDBNew. ShowFrObj and SaveToObj
''' map the same twenty fields in opposite directions, so a new field must be added to both.
''' </summary>
Public Class TMSSpecialFeeRec
    Inherits SysPageBase

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

    ''' <summary>
    ''' Holds the fee being edited. Page_Load, DoSave, ShowFrObj and SaveToObj all work on this one
    ''' instance, which is rebuilt on each request.
    ''' </summary>
    Public oFinFee As New FinFee()
    Public oOBill As New SvcCBWholeBill()
    Public omte As New MTEmployee
    ''' <summary>
    ''' Set from MainKey in Page_Load and read again in DoSave within the same postback; a value of
    ''' 0 or less means a new fee is being created.
    ''' </summary>
    Public lMainKey As Integer
    Public lOrdetBillID As Integer
    Public dtETD As Date
    Public Title As String = "订单特殊费用页面"

    Dim lCreditDebitType As Integer
    Dim lAccountType As Integer
    ''' <summary>
    ''' Starts at -1; only a value above 0 switches the page title and makes a new fee attach to a
    ''' car bill instead of an order bill.
    ''' </summary>
    Dim lMyTrkCarBillID As Integer = -1
    Dim lMyAccFeeCategoryType As Integer = 0

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '
        'CODEGEN: Web 窗体设计器要求此调用。
        '
        InitializeComponent()
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lMainKey = G_objService.SB_MyVal(Request("MainKey"))
        lCreditDebitType = G_objService.SB_MyVal(Request("CreditDebitType"))
        lAccountType = G_objService.SB_MyVal(Request("AccountType"))
        lOrdetBillID = G_objService.SB_MyVal(Request("OrdetBillID"))
        lMyTrkCarBillID = G_objService.SB_MyVal(Request("CarBillID"))
        lMyAccFeeCategoryType = G_objService.SB_MyVal(Request("AccFeeCategoryType"))

        If lMyTrkCarBillID > 0 Then
            Title = "运单特殊费用页面"
        End If

        ' The service must be set on each object before its LoadFromDB call below.
        oFinFee.SetService(G_objService)
        oOBill.SetService(G_objService)
        omte.SetService(G_objService)

        ' The order bill is loaded on every request, so its department and customer are available
        ' as defaults for a new fee.
        oOBill.LoadFromDB(lOrdetBillID)

        If Not IsPostBack Then
            If lMainKey > 0 Then
                If oFinFee.LoadFromDB(lMainKey) = True Then

                    ' Replaces the query-string order ID with the one stored on the fee for the
                    ' rest of this request; DoSave reads the query string again.
                    lOrdetBillID = oFinFee.Obj_Acc.OrderBillID
                    ShowFrObj()
                Else
                    m_strErrorMsg = "Load Data Error!" + oFinFee.ErrorMessage
                    Response.Write(Server.HtmlEncode(oFinFee.ErrorMessage))
                End If
            Else
                ' Defaults for a new fee. Creator, department and section come from session
                ' parameters 101, 100 and 111.
                oFinFee.Obj_Acc.ExternalAuthority = 1
                oFinFee.Obj_Acc.MakingDate = Now()
                oFinFee.Obj_Acc.MakingPersonNo = G_objService.LG_GetParaStr(101)
                oFinFee.Obj_Acc.DepartmentNo = G_objService.LG_GetParaStr(100)
                omte.LoadFromDB(G_objService.LG_GetParaStr(101))
                oFinFee.Obj_Acc.SectionNo = G_objService.LG_GetParaStr(111)

                oFinFee.Obj_Acc.CreditDebitType = lCreditDebitType
                oFinFee.Obj_Acc.CostBranchNo = oOBill.Obj_OrderBill.DepartmentNo
                oFinFee.Obj_Acc.AccountType = lAccountType
                oFinFee.Obj_Acc.ExchangeRate = 1
                oFinFee.Obj_Acc.Costcenter = "036"
                ' This fixed value replaces the DepartmentNo taken from parameter 100 above, so a
                ' new fee shows this one.
                oFinFee.Obj_Acc.DepartmentNo = "SGL"
                oFinFee.Obj_Acc.FinItemProjectType = 1
                ' Only type 1 gets the order's customer as fee object; for other types FeeObjectNo
                ' keeps the new object's default.
                If lCreditDebitType = 1 Then
                    oFinFee.Obj_Acc.FeeObjectNo = oOBill.Obj_Customer.CustomerNo
                End If
                ' Limits the section lookup to rows with Innertype 2 under the fee object's
                ' department. Single quotes are doubled so that a quote in the number stays inside
                ' the SQL literal.
                mtSectionNo.AttSQL = "And Innertype=2 And DepartmentNo='" & Replace(oFinFee.Obj_Acc.FeeObjectNo, "'", "''") & "'"
                ShowFrObj()
            End If
        Else
        End If
        ' Runs on postbacks too, so account type 3 stays read-only for both loaded and new fees.
        If oFinFee.Obj_Acc.AccountType = 3 Then
            ctAccountType.Locked = True
        End If
        If oFinFee.Obj_Acc.InnerFeeType <> 0 Then
            PageLockForm()
        End If
        m_lInputChkIdx = 5007
        PrvCheck()

        dtETD = Now()
        ' Attaches the named client-side handlers, so typing in unit price or unit runs
        ' calculate() and a currency change runs GetExchRate().
        nmUnitPrice.AttEvents = "onkeyup|calculate()"
        nmUnit.AttEvents = "onkeyup|calculate()"
        ctCurrencyType.AttEvents = "onchange|GetExchRate()"
        mtDepartmentNo.SelPara = "DepartmentNo"
        Dim strCommand As String
        ' Reads the current user's group. Only the first returned row is checked, and group 29 is
        ' the one case that unlocks the department field.
        strCommand = " select UserGroupNo from SysSetUserGroup" &
                                 " where EmployeeNo ='" & Replace(G_objService.LG_GetParaStr(101), "'", "''") & "' "
        Dim temrs As ADODB.Recordset = G_objService.DB_ExecSelectSQL(strCommand, False)
        If temrs.EOF = False Then
            If G_objService.SB_MyVal(temrs.Fields("UserGroupNo").Value) = 29 Then
                mtDepartmentNo.Locked = False
            End If
        End If

        ' Any one of these seven status flags being non-zero makes the whole form read-only.
        If oFinFee.Obj_Acc.CheckFlag <> 0 Or oFinFee.Obj_Acc.PayFlag <> 0 Or oFinFee.Obj_Acc.PrintFlag <> 0 Or
            oFinFee.Obj_Acc.OverFlag <> 0 Or oFinFee.Obj_Acc.FinOverFlag <> 0 Or oFinFee.Obj_Acc.FinCloseFlag <> 0 Or
        oFinFee.Obj_Acc.ConfirmFlag <> 0 Then
            PageLockForm()
        End If

        Dim sql As String
        sql = "select OrderBillID from SvcOrderBill where StatusOrderBillType>=200 and OrderBillID=" & G_objService.SB_MyVal(Request("OrdetBillID"))
        Dim ddt As DataTable
        ddt = G_objService.DB_ExecSelectSQLTable(sql, False)
        If ddt.Rows.Count > 0 And lCreditDebitType = 1 Then
            PageLockForm()
            Response.Write("<script>alert('订单已签收,无法添加成本费用')</script>")

        End If

    End Sub
    Private Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        DoSave()
    End Sub
    ''' <summary>
    ''' Rereads the bill keys from the query string. It refuses to save when the bill loaded as
    ''' SvcHBill with the order ID has DeleteFlag 1. Otherwise it updates an existing fee or inserts
    ''' a new one, and reports the result through a script alert.
    ''' </summary>
    Private Function DoSave() As Boolean
        lOrdetBillID = G_objService.SB_MyVal(Request("OrdetBillID"))
        lMyTrkCarBillID = G_objService.SB_MyVal(Request("CarBillID"))
        Dim ohbill As New AWFMSMain.SvcHBill()
        ohbill.SetService(G_objService)
        ohbill.LoadFromDB(lOrdetBillID)
        If ohbill.DeleteFlag = 1 Then
            Response.Write("<script>alert('该分单已被人删除，无法添加费用！');</script>")
            Return False
        End If
        If lMainKey > 0 Then
            oFinFee.SetService(G_objService)
            ' Reloading before SaveToObj means any field not on the form keeps its stored value,
            ' and the edited fields overwrite only what the controls hold.
            If oFinFee.LoadFromDB(lMainKey) = True Then
                SaveToObj()
                oFinFee.Obj_Fee.LatestDate = Now()
                oFinFee.Obj_Fee.LatestPersonNo = G_objService.LG_GetParaStr(101)
                oFinFee.Obj_Acc.LatestDate = Now()
                oFinFee.Obj_Acc.LatestPersonNo = G_objService.LG_GetParaStr(101)
                ' Runs after the controls are copied but before writing. Any LockFeeDate other
                ' than the "1900-01-01" value blocks the update.
                If oFinFee.Obj_Acc.LockFeeDate <> "1900-01-01" Then
                    Response.Write("<script>alert('已锁费，无法修改！');</script>")
                    Return False
                End If
                If oFinFee.SaveToDBNew() = False Then
                    m_strErrorMsg = "Save Data Error!" + oFinFee.ErrorMessage
                    ' JavaScriptStringEncode escapes the error text so it cannot end the alert's
                    ' quoted string.
                    Response.Write("<script>alert('" & System.Web.HttpUtility.JavaScriptStringEncode(m_strErrorMsg) & "')</script>")
                Else
                    m_strErrorMsg = "Save Data successfully!"
                    Response.Write("<script>alert('" & m_strErrorMsg & "')</script>")
                    ' Passes the saved fee's OrderFeeID to PageAfterSaveInit.
                    PageAfterSaveInit((oFinFee.Obj_Fee.OrderFeeID), "", 0)
                End If
            Else
            End If
        Else
            oFinFee.SetService(G_objService)
            ' Clears any loaded values and sets the init status before the form values are copied
            ' in, so the save below works from a fresh object.
            oFinFee.ClearData()
            oFinFee.ObjStatus = AWSysBase.SysConst.SysObjStatusConstants.SYS_OBJ_STATUS_INIT

            SaveToObj()
            ' A new fee gets either the car bill link or the order bill link, never both.
            If lMyTrkCarBillID > 0 Then
                oFinFee.Obj_Fee.TrkCarBillID = lMyTrkCarBillID
                oFinFee.Obj_Acc.CarBillID = lMyTrkCarBillID
            Else
                oFinFee.Obj_Fee.OrderBillID = lOrdetBillID
                oFinFee.Obj_Acc.OrderBillID = lOrdetBillID
            End If
            oFinFee.Obj_Acc.AccFeeCategoryType = lMyAccFeeCategoryType
            ' Every fee created from this page gets InnerType 100 and the category type from the
            ' query string.
            oFinFee.Obj_Acc.InnerType = 100
            oFinFee.Obj_Acc.AccFeeCategoryType = lMyAccFeeCategoryType
            If oFinFee.SaveToDBNew() = False Then
                m_strErrorMsg = "Save Data Error!" + oFinFee.ErrorMessage
                Response.Write("<script>alert('" & System.Web.HttpUtility.JavaScriptStringEncode(m_strErrorMsg) & "')</script>")
            Else
                m_strErrorMsg = "Save Data successfully!"
                Response.Write("<script>alert('" & m_strErrorMsg & "')</script>")
                PageAfterSaveInit((oFinFee.Obj_Fee.OrderFeeID), "", 0)
            End If
        End If

        Return Nothing
    End Function
    ''' <summary>
    ''' Copies the fee's account fields into the form controls. It is used both for a loaded fee and
    ''' for the defaults of a new one.
    ''' </summary>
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
        ctFinItemProjectType.Value = oFinFee.Obj_Acc.FinItemProjectType
    End Sub

    ''' <summary>
    ''' Copies the form controls back into the fee's account fields. It must run before SaveToDBNew
    ''' and after any reload, or the edits are lost.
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
        oFinFee.Obj_Acc.FinItemProjectType = ctFinItemProjectType.Value
    End Sub
    Private Sub PrvCheck()

    End Sub

End Class
